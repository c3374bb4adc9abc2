' Handles the edit-time events of an object detail control and writes each edited value straight
' to the object's TAB033 record through ChangeField, which reloads the record by _key, saves one
' field, rebuilds the navigation tree for tree-relevant fields and raises DataChanged. Postcode
' validation looks the code up in TBU019 and fills street, city and GPS fields, opening a
' CheckPostcode dialog when the street or city is not yet known. Image and document uploads add
' TBU013 link rows and mark older rows of the same owner '1' instead of '2'. Map actions open
' FormConnect2Map and save the chosen coordinates. Most handlers do nothing while dataIsLoading or
' _addMode is set.
Imports Infragistics.Win.UltraWinExplorerBar
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions
Imports BelmeDex.AldeNor.Library
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports System.Globalization

Partial Public Class ObjectDetailsCivielCtrl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Gates MapControl1_MapDoubleClick1, so double-clicking the map opens the location picker only
    ''' while this is True.
    ''' </summary>
    Private editMode As Boolean = False
    Private documentAddMode As Boolean = False

    ''' <summary>
    ''' The confirmation is only shown outside loading and add mode. Once the user confirms and
    ''' FLD005 saves, the whole control is reloaded so the details match the new type.
    ''' </summary>
    Private Sub cmbObjectType_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbObjectType.ValueChanged
        Dim wc As New WaitCursor(Me)
        If Not dataIsLoading And Not _addMode AndAlso MsgBox("Het wijzigen van het type resulteert in het wijzigen van alle details. Doorgaan?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Waarschuwing") = MsgBoxResult.Yes AndAlso ChangeField("FLD005", cmbObjectType.Value) Then
            LoadData(_key, False)
        End If
    End Sub

    ''' <summary>
    ''' A read-only combo lets focus leave even when its text is not in the list, so the user is not
    ''' trapped in it.
    ''' </summary>
    Private Sub cmbObjectSoort_ItemNotInList(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.ValidationErrorEventArgs) Handles cmbObjectSoort.ItemNotInList
        If cmbObjectSoort.ReadOnly Then
            e.RetainFocus = False
        End If
    End Sub

    ''' <summary>
    ''' Adding a new entry is offered only when the matching add button is both enabled and visible.
    ''' Load hides all three buttons, so with that state the user gets the select-from-list message
    ''' and the last valid value back.
    ''' </summary>
    Private Sub ItemNotInListEvent(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.ValidationErrorEventArgs) Handles cmbStraat.ItemNotInList, cmbWijk.ItemNotInList, cmbGemeente.ItemNotInList
        Dim canAdd As Boolean

        Select Case sender.Name
            Case "cmbGemeente"
                canAdd = btnAddGemeente.Enabled And btnAddGemeente.Visible
            Case "cmbWijk"
                canAdd = btnAddWijk.Enabled And btnAddWijk.Visible
            Case "cmbStraat"
                canAdd = btnAddStraat.Enabled And btnAddStraat.Visible
        End Select

        If canAdd Then
            If MsgBox("De opgegeven waarde komt niet in de lijst voor, deze toevoegen aan de lijst", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' AddSubRecord prefills the dialog with the rejected text. Return skips the reset
                ' so the newly added value stays selected.
                AddSubRecord(sender, e.InvalidText)
                Return
            End If
            ' Declining the add restores the previous valid selection rather than keeping the
            ' typed text.
            sender.value = e.LastValidValue
            Return
        End If

        MsgBox("De opgegeven waarde komt niet in de lijst voor, selecteer een waarde uit de lijst", MsgBoxStyle.OkOnly)
        sender.value = e.LastValidValue
    End Sub

    ''' <summary>
    ''' The control's Tag holds the record field name to write, so one handler serves all four
    ''' combos.
    ''' </summary>
    Private Sub ComboObjectFieldChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbObjectSoort.ValueChanged, cmbStraat.ValueChanged, cmbWijk.ValueChanged, cmbGemeente.ValueChanged
        Dim fieldName As String
        Dim value As Object
        Dim wc As New WaitCursor(Me)

        If Not dataIsLoading And Not _addMode AndAlso IsEditMode Then
            fieldName = CStr(sender.tag)
            value = sender.value
            ' Only numeric values are saved, so a picked key such as 42 is written, while typed
            ' text that matched no list entry is ignored.
            If CStr(value).IsNumeric() Then
                ChangeField(fieldName, value)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on Validated, so a text field is saved only when focus leaves it, again using the
    ''' control Tag as the field name.
    ''' </summary>
    Private Sub ObjectFieldChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtBouwjaar.Validated, txtDescription.Validated, txtKey.Validated, txtGPSZ.Validated, txtGPSY.Validated, txtGPSX.Validated, txtRemarks.Validated, txtHuisnr.Validated
        Dim fieldName As String
        Dim value As Object
        Dim wc As New WaitCursor(Me)

        If Not dataIsLoading And Not _addMode AndAlso IsEditMode Then
            fieldName = CStr(sender.tag)
            value = sender.value
            ChangeField(fieldName, value)
        End If
    End Sub

    Private Sub PostcodeFieldChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPostcode.Validated
        Dim fieldName As String
        Dim value As Object
        Dim sql As String
        Dim row As DataRow = Nothing
        Dim cityId As Integer
        Dim streetId As Integer
        Dim wc As New WaitCursor(Me)

        If Not dataIsLoading And Not _addMode AndAlso IsEditMode Then
            fieldName = CStr(sender.tag)
            value = sender.value

            ' The lookup runs only after the postcode itself has been saved and is not Nothing.
            If ChangeField(fieldName, value) AndAlso value IsNot Nothing Then
                ' The postcode is uppercased, stripped of spaces and has quotes doubled, so "1234
                ' ab" is searched as "1234AB". Street (FLU004) and city (FLU005) names are joined
                ' by name to TAB008 and TAB023 for the current organisation, and ISNULL turns a
                ' missing match into id 0.
                sql = String.Format("SELECT TOP 1 TBU019.*, ISNULL(TAB023.KEYID, 0) as CityID, ISNULL(TAB008.KEYID, 0) as StreetID FROM TAB008 RIGHT JOIN (TAB023 RIGHT JOIN TBU019 ON TAB023.FLD_OM = TBU019.FLU005 AND TAB023.FLD_AD = {1}) ON TAB008.FLD_OM = TBU019.FLU004 AND TAB008.FLD_AD = {1} WHERE TBU019.FLU001 = '{0}'", value.ToString.ToUpper.Replace(" ", "").Replace("'", "''"), Main.SAMConfig.CurrentOrganisation.Id)

                If Main.SW.GetDataDB(row, sql, "TBU019", "") Then
                    cityId = CInt(row("CityId"))
                    streetId = CInt(row("StreetId"))

                    ' An id of 0 means the street or city from the postcode table has no row yet,
                    ' so the user confirms or creates it in the CheckPostcode dialog.
                    If streetId = 0 Or cityId = 0 Then
                        If processPostcode(value.ToString, CStr(row("FLU004")), CStr(row("FLU005")), streetId, cityId) Then
                            If streetId > 0 Then
                                ' The combo is refreshed before the value is set because the
                                ' dialog may have just added the row. Setting Value raises
                                ' ValueChanged, so ComboObjectFieldChanged saves the id.
                                refreshCombo(cmbStraat, "TAB008")
                                cmbStraat.Value = streetId
                            End If
                            If cityId > 0 Then
                                refreshCombo(cmbGemeente, "TAB023")
                                cmbGemeente.Value = cityId
                            End If
                            ' GPS values are only filled into empty boxes. ObjectFieldChanged is
                            ' called directly because setting Value from code does not raise
                            ' Validated, and without the call nothing would be saved.
                            If txtGPSX.Text = "" Then
                                txtGPSX.Value = row("FLU007")
                                ObjectFieldChanged(txtGPSX, Nothing)
                            End If
                            If txtGPSY.Text = "" Then
                                txtGPSY.Value = row("FLU008")
                                ObjectFieldChanged(txtGPSY, Nothing)
                            End If
                        End If
                    Else
                        ' Both ids are known here, so they are set without a dialog, and the
                        ' ValueChanged handler saves them.
                        cmbStraat.Value = streetId
                        cmbGemeente.Value = cityId
                        If txtGPSX.Text = "" Then
                            txtGPSX.Value = row("FLU007")
                            ObjectFieldChanged(txtGPSX, Nothing)
                        End If
                        If txtGPSY.Text = "" Then
                            txtGPSY.Value = row("FLU008")
                            ObjectFieldChanged(txtGPSY, Nothing)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Seeds the dialog with the postcode data and the current ids. On OK the ByRef ids take the
    ''' dialog's values and True is returned. On cancel both ids become 0, so the caller fills
    ''' nothing.
    ''' </summary>
    Private Function processPostcode(ByVal postcode As String, ByVal street As String, ByVal city As String, ByRef streetId As Integer, ByRef cityId As Integer) As Boolean
        Dim result As Boolean = False
        Dim frm As New CheckPostcode

        frm.PostCode = postcode
        frm.StreetId = streetId
        frm.Street = street
        frm.City = city
        frm.CityId = cityId

        If frm.ShowDialog = DialogResult.OK Then
            streetId = frm.StreetId
            cityId = frm.CityId
            result = True
        Else
            streetId = 0
            cityId = 0
        End If

        frm.Dispose()
        Return result
    End Function

    ''' <summary>
    ''' Loads the TAB033 row for _key again on every call and saves a single field. It returns False
    ''' if the load or the save fails, and a save error is shown to the user. DataChanged is raised
    ''' only after a successful save.
    ''' </summary>
    Private Function ChangeField(ByVal fieldName As String, ByVal value As Object) As Boolean
        Dim result As Boolean = False
        Dim errMsg As String = ""
        Dim oldValue As Object
        Dim rec As SWRecord
        Dim wc As New WaitCursor(Me)

        rec = Main.SW.GetRecord("TAB033", "")

        If rec.Load(_key) Then
            oldValue = rec.GetField(fieldName)
            rec.PutField(fieldName, value)

            If Not rec.Save(errMsg) Then
                MsgBox(errMsg, MsgBoxStyle.Critical, "Fout bij opslaan")
            Else
                Select Case fieldName
                    ' A change of FLD006 moves the object between tree branches, so the branches
                    ' for both the old and the new value are rebuilt.
                    Case "FLD006"
                        Main.MainForm.RebuildNavigationTree(CStr(oldValue), "")
                        Main.MainForm.RebuildNavigationTree(CStr(value), "")
                    Case "FLD001", "FLD002", "FLD003", "FLD_OM"
                        ' These fields change how the object appears in the tree, so only its
                        ' current FLD006 branch is rebuilt.
                        Main.MainForm.RebuildNavigationTree(CStr(rec.GetField("FLD006")), "")
                End Select

                RaiseEvent DataChanged(_key)
                result = True
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Shared by every lookup combo. Before each drop-down it hides column 1 and widens column 2 to
    ''' the combo's width, so that column fills the list.
    ''' </summary>
    Private Sub BeforeDropDown(ByVal sender As Object, ByVal e As CancelEventArgs) Handles cmbObjectSoort.BeforeDropDown, cmbObjectType.BeforeDropDown, cmbStraat.BeforeDropDown, cmbWijk.BeforeDropDown, cmbGemeente.BeforeDropDown
        Dim wc As New WaitCursor(Me)
        sender.DisplayLayout.Bands(0).Columns(1).Hidden = True
        sender.DisplayLayout.Bands(0).Columns(2).Width = sender.Width
    End Sub

    ''' <summary>
    ''' Allows several .jpg files at once. Each finished upload goes to
    ''' uploadDocuments_ImageUploaded, which links the image to this object.
    ''' </summary>
    Private Sub btnAddImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddImage.Click
        Dim wc As New WaitCursor(Me)

        uploadDocuments = New Document(Me.Cursor)
        AddHandler uploadDocuments.DocumentUploaded, AddressOf uploadDocuments_ImageUploaded
        uploadDocuments.Title = "Selecteer afbeelding"
        uploadDocuments.Filter = "Image Files|*.jpg"
        uploadDocuments.InitialDirectory = "C:\Temp"
        uploadDocuments.MultipleFiles = True
        uploadDocuments.Show()
        uploadDocuments = Nothing
    End Sub

    ''' <summary>
    ''' The sending uploader's Tag holds the button, and the last token of that button's Tag is the
    ''' object detail id that the document is linked to through FLU004.
    ''' </summary>
    Private Sub uploadDocuments_DocumentUploaded(ByVal sender As Object, ByVal document As String, ByVal documentId As Integer)
        Dim rec As SWRecord
        Dim errMsg As String = ""
        Dim btn As UltraButton
        Dim row As DataRow = Nothing
        Dim detailId As String
        Dim wc As New WaitCursor(Me)

        btn = sender.tag
        detailId = btn.Tag.ToString.GetLastToken()
        rec = Main.SW.GetRecord("TBU013", "")

        If rec.Add Then
            rec.PutField("FLU001", documentId)
            rec.PutField("FLU002", "2")
            rec.PutField("FLU004", detailId)

            If rec.Save(errMsg) Then
                ' The new link is marked '2'. Every other link of the same detail with no FLU003
                ' is set to '1', so only the newest one stays '2'. The cache is cleared so later
                ' cached reads see the change.
                Main.SW.ExecuteDB(String.Format("UPDATE TBU013 SET FLU002 = '1' WHERE FLU003 IS NULL AND FLU004 = {0} AND KEYID <> {1}", rec.GetField("FLU004"), rec.GetField("KEYID")), False)
                Main.Cache.ClearWithTag("TBU013")

                ' The document type comes from TBU012 by documentId and is used to add a button
                ' for the new document next to the existing one.
                If Main.GetDataDBFromCache(row, "SELECT TBU012.FLU001 AS DocType FROM TBU012 WHERE KEYID = " & documentId, "TBU012") Then
                    AddDocumentButton(btn, CStr(documentId), CStr(row("DocType")), document.ToString.GetLastToken("\"c))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same linking as uploadDocuments_DocumentUploaded, but the owner is the object itself (FLU003
    ''' = _key) and the rows demoted to '1' are those with no FLU004. The image view is then
    ''' reloaded from position 0.
    ''' </summary>
    Private Sub uploadDocuments_ImageUploaded(ByVal sender As Object, ByVal document As String, ByVal documentId As Integer)
        Dim rec As SWRecord
        Dim errMsg As String = ""
        Dim wc As New WaitCursor(Me)

        rec = Main.SW.GetRecord("TBU013", "")

        If rec.Add Then
            rec.PutField("FLU001", documentId)
            rec.PutField("FLU002", "2")
            rec.PutField("FLU003", _key)

            If rec.Save(errMsg) Then
                Main.SW.ExecuteDB(String.Format("UPDATE TBU013 SET FLU002 = '1' WHERE FLU004 IS NULL AND FLU003 = {0} AND KEYID <> {1}", rec.GetField("FLU003"), rec.GetField("KEYID")), False)
                Main.Cache.ClearWithTag("TBU013")
                LoadImage(0, Nothing)
            End If
        End If
    End Sub

    Private Sub uploadDocuments_AllDocumentsUploaded(ByVal documents As Integer) Handles uploadDocuments.AllDocumentsUploaded
        MsgBox(String.Format("Er zijn {0} bestand(en) geupload.", documents), MsgBoxStyle.OkOnly)
    End Sub

    ''' <summary>
    ''' Previous and Next share this handler. Each button's Tag is converted to an integer and
    ''' passed as the first argument to LoadImage.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrevious.Click, btnNext.Click
        Dim wc As New WaitCursor(Me)
        LoadImage(CInt(sender.tag), Nothing)
    End Sub

    ''' <summary>
    ''' InitControls runs after InitializeComponent because it works on the designer-created
    ''' controls.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InitControls()

    End Sub

    ''' <summary>
    ''' Groups are filled lazily when first expanded. The Location group fills the map only when no
    ''' copy is in progress (_copyKey empty). Other groups with a groupTag are filled once and then
    ''' flagged, so expanding them again does not query again.
    ''' </summary>
    Private Sub ebPassPort_GroupExpanding(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.CancelableGroupEventArgs) Handles ebPassPort.GroupExpanding
        If e.Group.Key = "Location" Then
            If _copyKey = "" Then
                FillMap()
            End If
        Else
            If e.Group.Tag IsNot Nothing AndAlso Not CType(e.Group.Tag, groupTag).Filled Then
                FillGroup(e.Group)
                CType(e.Group.Tag, groupTag).Filled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' During preloading it returns at once, before the add buttons are hidden and before the
    ''' marker overlay exists.
    ''' </summary>
    Private Sub ObjectDetailsCtrl_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Main.IsPreloading Then Return
        btnAddGemeente.Visible = False
        btnAddWijk.Visible = False
        btnAddStraat.Visible = False
        ' markersOvl must be registered on the map layer here, because ObjectConnected clears it
        ' and adds markers to it.
        markersOvl = New GMap.NET.WindowsForms.GMapOverlay(MapControl1.l, "markers")
        MapControl1.l.Overlays.Add(markersOvl)

        ' The Copy and Delete buttons follow the cached authorisations for FRA033 and are only
        ' evaluated at run time.
        If Not Me.DesignMode Then
            btnCopy.Visible = Main.HasWinAuthorizationFromCache(Main.ActionFlag.Copy, "FRA033")
            btnDelete.Visible = Main.HasWinAuthorizationFromCache(Main.ActionFlag.Delete, "FRA033")
        End If
    End Sub

    ''' <summary>
    ''' Each add button's Tag names its lookup table, which selects the combo to add to.
    ''' </summary>
    Private Sub ButtonAddEvent(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddStraat.Click, btnAddWijk.Click, btnAddGemeente.Click
        Dim cmb As UltraCombo = Nothing

        Select Case sender.Tag
            Case "TAB023"
                cmb = cmbGemeente
            Case "TAB009"
                cmb = cmbWijk
            Case "TAB008"
                cmb = cmbStraat
        End Select

        AddSubRecord(cmb, "")
    End Sub

    ''' <summary>
    ''' Chooses the caption and table from the combo's name. On OK the combo list is refreshed first
    ''' so the new key exists, and then it is selected. Setting Value raises ValueChanged, which
    ''' saves it when in edit mode.
    ''' </summary>
    Private Sub AddSubRecord(ByVal sender As Object, Optional ByVal newDesc As String = "")
        Dim cmb As UltraCombo = Nothing
        Dim addRec As New ShowSubRecord
        Dim tbl As String = ""

        Select Case sender.Name
            Case "cmbGemeente"
                addRec.Caption = "Plaats toevoegen"
                tbl = "TAB023"
                cmb = DirectCast(sender, UltraCombo)
            Case "cmbWijk"
                addRec.Caption = "Wijk toevoegen"
                tbl = "TAB009"
                cmb = DirectCast(sender, UltraCombo)
            Case "cmbStraat"
                tbl = "TAB008"
                addRec.Caption = "Straat toevoegen"
                cmb = DirectCast(sender, UltraCombo)
        End Select
        addRec.TableName = tbl
        addRec.NewDesc = newDesc

        If addRec.ShowDialog = DialogResult.OK Then
            refreshCombo(cmb, tbl)
            cmb.Value = addRec.NewValue
        End If

        addRec.Dispose()
        addRec = Nothing
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        CreateReport(1)
    End Sub

    Private Sub btnToPDF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnToPDF.Click
        CreateReport(2)
    End Sub

    ''' <summary>
    ''' An output of 1 prints the report. Any other value publishes it, and the PDF button passes 2.
    ''' </summary>
    Private Sub CreateReport(ByVal output As Integer)
        Dim wc As New WaitCursor(Me)
        Dim pport As New ReportPassPortSAM2

        Select Case output
            Case 1
                pport.PrintReport(_key)
            Case Else
                pport.PublishReport(_key, False, "")
        End Select
    End Sub

    Private Sub btnMaps_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMaps.Click
        Connect2Maps()
    End Sub

    ''' <summary>
    ''' Called by FormConnect2Map when a location is picked. Coordinates are stored with nl-NL "G"
    ''' formatting, so 52.37 is saved as "52,37". The text boxes and the single map marker are
    ''' updated only after a successful save.
    ''' </summary>
    Private Sub ObjectConnected(ByVal lat As Double, ByVal lng As Double)
        Dim errMsg As String = ""
        Using New WaitCursor(Me)
            Dim ci As CultureInfo = CultureInfo.CreateSpecificCulture("nl-NL")
            Dim obj As SWRecord = Main.SW.GetRecord(Main.TABOBJECT, "")

            If obj.Load(_key) Then
                obj.PutField(Main.FLD_GPSX, lat.ToString("G", ci))
                obj.PutField(Main.FLD_GPSZ, lng.ToString("G", ci))

                If obj.Save(errMsg) Then
                    txtGPSX.Text = lat.ToString
                    txtGPSY.Text = lng.ToString
                    Dim p As GMap.NET.WindowsForms.GMapMarker = MapControl1.AddMarker(lat, lng)
                    markersOvl.Markers.Clear()
                    markersOvl.Markers.Add(p)
                    MapControl1.ZoomAndCenterPoint(p.Position)
                    MapControl1.Visible = True
                Else
                    MsgBox(errMsg, MsgBoxStyle.Critical, "Fout bij opslaan")
                End If
            End If
        End Using
    End Sub

    Private Sub btnViewMap_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnViewMap.Click
        ' The object key is converted to an integer for the main form's map view.
        Main.MainForm.OpenMap(_key.ToInteger())
    End Sub

    ''' <summary>
    ''' The selected tab key gives the camera heading: N=0, O=90, Z=180 and W=270. If reading the
    ''' tab throws, the heading stays "0".
    ''' </summary>
    Private Sub btnShowInStreetView_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim output As String = "http://maps.google.com/maps?q=&layer=c&cbll={0},{1}&cbp=1,{2},0,0,0"
        Dim heading As String = "0"

        Try
            Select Case utscStreetview.SelectedTab.Key
                Case "N"
                    heading = "0"
                Case "W"
                    heading = "270"
                Case "Z"
                    heading = "180"
                Case "O"
                    heading = "90"
            End Select
        Catch ex As Exception

        End Try

        ' Commas in the coordinates become dots, so 52,37 is written into the address as 52.37.
        output = String.Format(output, gpsx.ToString.Replace(",", "."), gpsy.ToString.Replace(",", "."), heading)

        ' Holding Control while clicking changes the last argument to False.
        Main.OpenBrowserPage(output, String.Format("Streetview {0}", txtKey.Text), output, Not ModifierKeys = Keys.Control)
    End Sub

    ''' <summary>
    ''' The LocationSelected handler is attached before the modal dialog and removed after it, so a
    ''' selection saves through ObjectConnected while the dialog is open. The form is disposed
    ''' afterwards.
    ''' </summary>
    Private Sub Connect2Maps()
        Dim connForm As New FormConnect2Map

        AddHandler connForm.LocationSelected, AddressOf ObjectConnected

        Dim ci As CultureInfo = CultureInfo.CreateSpecificCulture("nl-NL")
        Dim gpsLat As Double
        Dim gpsLng As Double
        ' Both fields must be non-empty and parse as numbers; otherwise the admin settings
        ' POSLAT/POSLNG are used, defaulting to "0". Parsing uses nl-NL, so the text must use a
        ' comma decimal.
        If txtGPSX.Text.Length > 0 And txtGPSY.Text.Length > 0 AndAlso Double.TryParse(txtGPSX.Text, NumberStyles.Number, ci, gpsLat) AndAlso Double.TryParse(txtGPSY.Text, NumberStyles.Number, ci, gpsLng) Then
            connForm.GotoPosition(gpsLat, gpsLng)
        Else
            connForm.GotoPosition(Double.Parse(Main.GetAdminInfo("POSLAT", "0", False), NumberStyles.Number, ci), Double.Parse(Main.GetAdminInfo("POSLNG", "0", False), NumberStyles.Number, ci))
        End If
        ' Blocks until the user closes the picker.
        connForm.ShowDialog()

        RemoveHandler connForm.LocationSelected, AddressOf ObjectConnected
        connForm.Dispose()
    End Sub

    Private Sub MapControl1_MapDoubleClick1() Handles MapControl1.MapDoubleClick
        If editMode Then
            Connect2Maps()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the same key with the copy flag set.
    ''' </summary>
    Private Sub btnCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCopy.Click
        Dim wc As New WaitCursor(Me)
        LoadData(_key, True)
    End Sub

    ''' <summary>
    ''' The button's Tag carries the detail id to delete from TAB034 and the group it belongs to.
    ''' Only that group is refilled, and only when the delete succeeds.
    ''' </summary>
    Private Sub btnDeleteComponent_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Main.SW.GetRecord("TAB034", "").Delete(CType(sender.tag, DeleteComponentTag).ObjectDetailId, "") Then
            FillGroup(CType(sender.tag, DeleteComponentTag).Group)
        End If
    End Sub

End Class
