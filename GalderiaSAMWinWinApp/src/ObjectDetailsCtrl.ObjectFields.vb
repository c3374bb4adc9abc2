' Handles editing of an object record. Each edited control writes its single field straight to the
' TAB033 row through ChangeField, which reloads the row by _key, stores the value, saves, and
' rebuilds navigation tree nodes when an identifying field changed. Entering a postcode looks up
' TBU019 to fill street, city and GPS, and opens a dialog when street or city is not yet known.
' Uploaded images are linked through TBU013 rows, where FLU002 '2' marks the default and the rest
' are reset to '1'. Combo add-dialogs, report output and map linking complete the control.
Imports System.Deployment.Application
Imports Infragistics.Win.UltraWinGrid
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions
Imports BelmeDex.AldeNor.Library

Imports Infragistics.Win.UltraWinEditors

Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

Partial Public Class ObjectDetailsCtrl
    Inherits System.Windows.Forms.UserControl

#Region "Private Proeprties"
    Dim stationPropertyBinder As New BasePropertyBinder
    Private editMode As Boolean = False
    Private copyPumpMode As Boolean = False
    Private documentAddMode As Boolean = False

#End Region

#Region "Object Build is done programmatically"
    Private btnPumpCopy As New Infragistics.Win.Misc.UltraButton
#End Region

#Region "ComboBox populate routines"
    ''' <summary>
    ''' A read-only combo gives up focus on an unknown entry, so the validation error does not keep
    ''' the user stuck in a field they cannot change.
    ''' </summary>
    Private Sub cmbObjectSoort_ItemNotInList(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.ValidationErrorEventArgs) Handles cmbObjectSoort.ItemNotInList
        If cmbObjectSoort.ReadOnly Then
            e.RetainFocus = False
        End If
    End Sub

    ''' <summary>
    ''' Uses the sender's Name to look up the matching add button. Adding is offered only when that
    ''' button is both enabled and visible; any other sender leaves addAllowed False.
    ''' </summary>
    Private Sub ItemNotInListEvent(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.ValidationErrorEventArgs) Handles cmbGemeente.ItemNotInList, cmbWijk.ItemNotInList, cmbStraat.ItemNotInList
        Dim addAllowed As Boolean

        Select Case sender.Name
            Case "cmbGemeente"
                addAllowed = btnAddGemeente.Enabled And btnAddGemeente.Visible
            Case "cmbWijk"
                addAllowed = btnAddWijk.Enabled And btnAddWijk.Visible
            Case "cmbStraat"
                addAllowed = btnAddStraat.Enabled And btnAddStraat.Visible
        End Select

        If addAllowed Then
            ' On Yes, the typed text becomes the proposed description in the add dialog. On No, or
            ' when adding is not allowed, the combo reverts to its last valid value.
            If MsgBox("De opgegeven waarde komt niet in de lijst voor, deze toevoegen aan de lijst", vbYesNo) = vbYes Then
                AddSubRecord(sender, e.InvalidText)
            Else
                sender.value = e.LastValidValue
            End If
        Else
            MsgBox("De opgegeven waarde komt niet in de lijst voor, selecteer een waarde uit de lijst")
            sender.value = e.LastValidValue
        End If
    End Sub

#End Region

#Region "Form fields changed handles"

    ''' <summary>
    ''' Each control's Tag holds the TAB033 column name that ChangeField writes.
    ''' </summary>
    Private Sub ComboObjectFieldChanged(sender As Object, e As EventArgs) Handles cmbStraat.ValueChanged, _
        cmbObjectSoort.ValueChanged, cmbGemeente.ValueChanged, cmbWijk.ValueChanged

        Using New WaitCursor(Me)
            ' Skipping while data loads or in add mode stops the program from filling controls and
            ' immediately writing the same values back to the saved record.
            If dataIsLoading Or _addMode Then Exit Sub
            If Not IsEditMode Then Exit Sub

            Dim FieldName As String = sender.tag
            Dim Value As Object = sender.value

            ' Non-numeric text, such as a typed entry not yet resolved to a list key, is not
            ' saved. Nothing passes this check, so a cleared combo stores Nothing.
            If Not CStr(Value).IsNumeric And Value IsNot Nothing Then Exit Sub

            ChangeField(FieldName, Value)
        End Using
    End Sub

    ''' <summary>
    ''' Also called directly from PostcodeFieldChanged with a Nothing EventArgs, to save GPS values
    ''' set in code.
    ''' </summary>
    Private Sub ObjectFieldChanged(sender As Object, e As EventArgs) Handles txtKey.Validated, _
                                                                         txtType.Validated, _
                                                                         txtBouwjaar.Validated, _
                                                                         txtHuisnr.Validated, _
                                                                         txtDescription.Validated, _
                                                                         txtRemarks.Validated

        Using New WaitCursor(Me)
            If dataIsLoading Or _addMode Then Exit Sub
            If Not IsEditMode Then Exit Sub

            Dim FieldName As String = sender.tag
            Dim Value As Object = sender.value

            ChangeField(FieldName, Value)
        End Using
    End Sub

    ''' <summary>
    ''' Runs on Validating rather than Validated, so a failed save sets Cancel and keeps focus in
    ''' the GPS box. On success, the box shows the value read back from the saved record, not the
    ''' raw input.
    ''' </summary>
    Private Sub ObjectFieldChange(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtGPSX.Validating, txtGPSY.Validating

        Using New WaitCursor(Me)
            If dataIsLoading Or _addMode Then Exit Sub
            If Not IsEditMode Then Exit Sub

            Dim FieldName As String = sender.tag
            Dim Value As Object = sender.value
            Dim Result As Object = Value

            If Not ChangeField(FieldName, Value, Result) Then
                e.Cancel = True
            Else
                sender.value = Result
            End If

        End Using
    End Sub

    ''' <summary>
    ''' Saves the postcode first and only does the lookup when that save succeeded and a value is
    ''' present.
    ''' </summary>
    Private Sub PostcodeFieldChanged(sender As Object, e As EventArgs) Handles txtPostcode.Validated

        Using New WaitCursor(Me)
            If dataIsLoading Or _addMode Then Exit Sub
            If Not IsEditMode Then Exit Sub

            Dim fieldName As String = sender.tag
            Dim Value As Object = sender.value


            If ChangeField(fieldName, Value) Then
                If Value Is Nothing Then Exit Sub

                ' Normalises the postcode before matching: it is upper-cased, spaces are removed
                ' and quotes are doubled, so "1234 ab" matches '1234AB'. The RIGHT JOINs keep the
                ' postcode row even when no city or street of the current organisation matches its
                ' names, and ISNULL turns those misses into 0.
                Dim SQLString As String = String.Format("SELECT TOP 1 TBU019.*, ISNULL(TAB023.KEYID, 0) as CityID, " + _
                                                        "ISNULL(TAB008.KEYID, 0) as StreetID " + _
                                                        "FROM TAB008 RIGHT JOIN (TAB023 RIGHT JOIN TBU019 ON TAB023.FLD_OM = " + _
                                                        "TBU019.FLU005 AND TAB023.FLD_AD = {1}) ON TAB008.FLD_OM = TBU019.FLU004 " + _
                                                        "AND TAB008.FLD_AD = {1} WHERE TBU019.FLU001 = '{0}'", _
                                                         Value.ToString.ToUpper.Replace(" ", "").Replace("'", "''"), _
                                                         SAMConfig.CurrentOrganisation.Id)

                Dim dbPostcode As DataRow
                Dim CityId As Integer
                Dim StreetId As Integer

                If SW.GetDataDB(dbPostcode, SQLString, "TBU019", "") Then
                    CityId = CType(dbPostcode.Item("CityId"), Integer)
                    StreetId = CType(dbPostcode.Item("StreetId"), Integer)
                    ' A zero ID means the street or city name from the postcode table is not in
                    ' that organisation's list. The user confirms or adds it in the dialog, and
                    ' the combo is refreshed so a newly added entry can be selected.
                    If StreetId = 0 Or CityId = 0 Then
                        If processPostcode(Value.ToString, dbPostcode.Item("FLU004"), dbPostcode.Item("FLU005"), StreetId, CityId) Then
                            If StreetId > 0 Then
                                refreshCombo(cmbStraat, "TAB008")
                                cmbStraat.Value = StreetId
                            End If
                            If CityId > 0 Then
                                refreshCombo(cmbGemeente, "TAB023")
                                cmbGemeente.Value = CityId
                            End If
                            ' GPS coordinates from the postcode only fill empty boxes, so
                            ' coordinates already entered are kept. ObjectFieldChanged is called
                            ' explicitly because setting Value in code does not go through the
                            ' user's Validated path.
                            If txtGPSX.Text = "" Then
                                txtGPSX.Value = dbPostcode("FLU007")
                                ObjectFieldChanged(txtGPSX, Nothing)
                            End If
                            If txtGPSY.Text = "" Then
                                txtGPSY.Value = dbPostcode("FLU008")
                                ObjectFieldChanged(txtGPSY, Nothing)
                            End If
                        End If
                    Else
                        cmbStraat.Value = StreetId
                        cmbGemeente.Value = CityId

                        If txtGPSX.Text = "" Then
                            txtGPSX.Value = dbPostcode("FLU007")
                            ObjectFieldChanged(txtGPSX, Nothing)
                        End If

                        If txtGPSY.Text = "" Then
                            txtGPSY.Value = dbPostcode("FLU008")
                            ObjectFieldChanged(txtGPSY, Nothing)
                        End If

                    End If
                End If

            End If
        End Using
    End Sub

    ''' <summary>
    ''' Opens the postcode check dialog, pre-filled with the looked-up names and IDs. It returns
    ''' True with the chosen IDs only on OK; on any other result both ByRef IDs are reset to 0, so
    ''' the caller sets no combo. The dialog is disposed on both paths.
    ''' </summary>
    Private Function processPostcode(postcode As String, street As String, city As String, ByRef streetId As Integer, ByRef cityId As Integer) As Boolean
        Dim checkPostcode As New CheckPostcode
        checkPostcode.PostCode = postcode
        checkPostcode.StreetId = streetId
        checkPostcode.Street = street
        checkPostcode.City = city
        checkPostcode.CityId = cityId

        If checkPostcode.ShowDialog = Windows.Forms.DialogResult.OK Then
            streetId = checkPostcode.StreetId
            cityId = checkPostcode.CityId
            checkPostcode.Dispose()
            Return True
        Else
            streetId = 0
            cityId = 0
        End If

        checkPostcode.Dispose()
        Return False
    End Function

    ''' <summary>
    ''' Returns True only when the record loads and saves. A failed load or save falls through to
    ''' the function's default False and leaves result untouched. Callers use the return value to
    ''' keep focus or skip follow-up lookups.
    ''' </summary>
    Private Function ChangeField(fieldName As String,
                                   value As Object,
                                   Optional ByRef result As Object = Nothing) As Boolean
        Dim lastError As String = ""

        Using New WaitCursor(Me)
            Dim recObject As SWRecord = Main.SW.GetRecord("TAB033", "")

            If recObject.Load(_key) Then
                Dim OldValue As Object = recObject.GetField(fieldName)

                recObject.PutField(fieldName, value)

                If Not recObject.Save(lastError) Then
                    MsgBox(lastError, MsgBoxStyle.Critical, "Fout bij opslaan")
                Else
                    result = recObject.GetField(fieldName)

                    ' FLD006 and FLD001 appear to position the object in the navigation tree. When
                    ' either changes, the tree is rebuilt for both the old and the new value, so
                    ' the node leaves its old place and shows in the new one. FLD002, FLD003 and
                    ' FLD_OM only need the current position refreshed.
                    Select Case fieldName
                        Case "FLD006"
                            Main.MainForm.RebuildNavigationTree(OldValue, recObject.GetField("FLD001").ToString)
                            Main.MainForm.RebuildNavigationTree(value, recObject.GetField("FLD001").ToString)
                        Case "FLD001"
                            Main.MainForm.RebuildNavigationTree(recObject.GetField("FLD006").ToString, OldValue)
                            Main.MainForm.RebuildNavigationTree(recObject.GetField("FLD006").ToString, value)
                        Case "FLD002", "FLD003", "FLD_OM"
                            Main.MainForm.RebuildNavigationTree(recObject.GetField("FLD006").ToString, recObject.GetField("FLD001").ToString)
                    End Select
                    RaiseEvent DataChanged(_key)
                    Return True
                End If
            End If
        End Using

    End Function

    ''' <summary>
    ''' Before each dropdown, column 1 is hidden and column 2 is stretched to the combo's width.
    ''' This relies on every listed combo's first band having at least three columns.
    ''' </summary>
    Private Sub BeforeDropDown(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmbObjectSoort.BeforeDropDown, cmbStraat.BeforeDropDown, cmbWijk.BeforeDropDown, cmbGemeente.BeforeDropDown, cmbObjectType.BeforeDropDown
        Using New WaitCursor(Me)
            sender.DisplayLayout.Bands(0).Columns(1).Hidden = True
            sender.DisplayLayout.Bands(0).Columns(2).Width = sender.Width
        End Using
    End Sub
#End Region

#Region "Image Handlers"
    ''' <summary>
    ''' Assigning the WithEvents field hooks AllDocumentsUploaded and ErrorDuringUploading, and
    ''' AddHandler adds the per-file callback. Clearing the field after Show detaches the WithEvents
    ''' handlers.
    ''' </summary>
    Private Sub btnAddImage_Click(sender As System.Object, e As System.EventArgs) Handles btnAddImage.Click
        Using New WaitCursor(Me)
            uploadDocuments = New Document(Cursor)

            AddHandler uploadDocuments.DocumentUploaded, AddressOf uploadDocuments_ImageUploaded

            uploadDocuments.Title = "Selecteer afbeelding"
            uploadDocuments.Filter = "Image Files|*.BMP;*.JPG;*.JPEG;*.PNG"
            uploadDocuments.InitialDirectory = "C:\Temp"
            uploadDocuments.MultipleFiles = True

            uploadDocuments.Show()

            uploadDocuments = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' The sender's Tag is the view button, and that button's Tag string supplies the file name.
    ''' The new TBU013 row is linked by file name (FLU004) rather than by object (FLU003).
    ''' </summary>
    Private Sub uploadDocuments_DocumentUploaded(sender As Object, document As String, documentId As Integer)
        Dim lastError As String = ""

        Using New WaitCursor(Me)
            Dim recObject As SWRecord
            Dim btnViewAttachment As Infragistics.Win.Misc.UltraButton
            Dim dbAttachment As DataRow

            btnViewAttachment = sender.tag
            Dim filename As String = btnViewAttachment.Tag.ToString.GetLastToken()
            recObject = SW.GetRecord("TBU013", "")

            If recObject.Add Then
                recObject.PutField("FLU001", documentId)
                recObject.PutField("FLU002", "2")
                recObject.PutField("FLU004", filename)

                If recObject.Save(lastError) Then
                    ' Keeps one default per file name: every other unlinked row with the same
                    ' FLU004 is set back to '1', so only the new row keeps '2'.
                    SW.ExecuteDB(String.Format("UPDATE TBU013 SET FLU002 = '1' " + _
                                        "WHERE FLU003 IS NULL AND FLU004 = '{0}' AND KEYID <> {1}", _
                                        Convert.ToString(recObject.GetField("FLU004")).Replace("'", "''"), recObject.GetField("KEYID")), False)

                    ' The cache entry is cleared so later cached reads of TBU013 see the new row.
                    Cache.ClearWithTag("TBU013")
                    If Main.GetDataDBFromCache(dbAttachment, "SELECT TBU012.FLU001 AS DocType " + _
                               "FROM TBU012 WHERE KEYID = " & documentId, "TBU012") Then

                        AddDocumentButton(btnViewAttachment, documentId, dbAttachment.Item("DocType"), _
                                          document.ToString.GetLastToken("\"c))
                    End If
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The picture box Tag holds the document ID of the image shown. A single UPDATE marks that
    ''' document '2' and every other image of this object '1'. For example, with images 10, 11 and
    ''' 12 and Tag 11, only 11 becomes the default. The images then reload from position 0.
    ''' </summary>
    Private Sub SetDefaultImage(sender As Object)
        Dim keyId As Integer

        Using New WaitCursor(Me)
            keyId = CType(UltraPictureBox1.Tag, Integer)
            SW.ExecuteDB(String.Format("UPDATE TBU013 SET FLU002 = " +
                                       "CASE WHEN FLU001 = {1} THEN '2' ELSE '1' END " +
                                       "WHERE FLU004 IS NULL AND FLU003 = {0}",
                                       _key, keyId), False)
            Cache.ClearWithTag("TBU013")

            LoadImage(0, Nothing)

        End Using

    End Sub

    ''' <summary>
    ''' Links an uploaded image to this object through FLU003 and makes it the default. The
    ''' following UPDATE demotes all other images of the object. During a multi-file upload, the
    ''' last file processed ends up as the default.
    ''' </summary>
    Private Sub uploadDocuments_ImageUploaded(sender As Object, document As String, documentId As Integer)
        Dim lastError As String = ""

        Using New WaitCursor(Me)
            Dim recObject As SWRecord

            recObject = SW.GetRecord("TBU013", "")

            If recObject.Add Then
                recObject.PutField("FLU001", documentId)
                recObject.PutField("FLU002", "2")
                recObject.PutField("FLU003", _key)

                If recObject.Save(lastError) Then
                    SW.ExecuteDB(String.Format("UPDATE TBU013 SET FLU002 = '1' " + _
                                        "WHERE FLU004 IS NULL AND FLU003 = {0} AND KEYID <> {1}", _
                                        recObject.GetField("FLU003"), recObject.GetField("KEYID")), False)

                    Cache.ClearWithTag("TBU013")
                    LoadImage(0, Nothing)

                End If
            End If
        End Using
    End Sub
#End Region

#Region "Upload Multiple Images"

    Private Sub uploadDocuments_AllDocumentsUploaded(documents As Integer) Handles uploadDocuments.AllDocumentsUploaded
        MsgBox(String.Format("Er zijn {0} bestand(en) geupload.", documents))
    End Sub

    Private Sub uploadDocuments_ErrorDuringUploading(ByVal [error] As String, document As String) Handles uploadDocuments.ErrorDuringUploading
        ' The error text is used as a format string, with the document name filling {0}.
        MsgBox(String.Format([error], document), MsgBoxStyle.Information)
    End Sub

#End Region


#Region "Previous / Next"
    ''' <summary>
    ''' Both buttons share this handler; each button's Tag carries the argument passed to LoadImage.
    ''' </summary>
    Private Sub btnNext_Click(sender As System.Object, e As System.EventArgs) Handles btnPrevious.Click, btnNext.Click
        Using New WaitCursor(Me)
            LoadImage(sender.tag, Nothing)
        End Using
    End Sub
#End Region

#Region "Constructor"

    Public Sub New()

        InitializeComponent()
        ' InitControls runs after InitializeComponent because it works on the designer-created
        ' controls.
        InitControls()

    End Sub

    Private Sub ebPassPort_GroupCollapsing(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.CancelableGroupEventArgs) Handles ebPassPort.GroupCollapsing
        ' The "Pumps" group cannot be collapsed.
        If e.Group.Key = "Pumps" Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Groups are filled lazily. The map loads each time Location expands, unless a copy key is
    ''' set. Other groups, except Relations, are filled once, with groupTag.Filled preventing a
    ''' reload.
    ''' </summary>
    Private Sub ebPassPort_GroupExpanding(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.CancelableGroupEventArgs) Handles ebPassPort.GroupExpanding
        If e.Group.Key = "Location" Then
            If _copyKey = "" Then FillMap()
        ElseIf e.Group.Key <> "Relations" Then
            Dim groupInfo As groupTag = e.Group.Tag

            If groupInfo IsNot Nothing Then
                If Not groupInfo.Filled Then
                    FillGroup(e.Group)
                    groupInfo.Filled = True
                End If
            End If
        End If

    End Sub

    Private Sub documentSaveAs(sender As Object, e As EventArgs)
        ' The Tag is the ID of the document currently shown in the picture box.
        If UltraPictureBox1.Tag IsNot Nothing Then
            Main.DownloadSaveFile(CType(UltraPictureBox1.Tag, Integer))
        End If
    End Sub

#End Region

#Region "Field is not in the list"

    ''' <summary>
    ''' Each add button's Tag names the lookup table, which selects the combo to add to. An
    ''' unmatched Tag leaves uCombo Nothing.
    ''' </summary>
    Private Sub ButtonAddEvent(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddStraat.Click, _
                                                                                     btnAddWijk.Click, _
                                                                                     btnAddGemeente.Click

        Dim uCombo As UltraCombo = Nothing

        Select Case sender.Tag
            Case "TAB023"
                uCombo = cmbGemeente
            Case "TAB009"
                uCombo = cmbWijk
            Case "TAB008"
                uCombo = cmbStraat
        End Select
        AddSubRecord(uCombo)
    End Sub

    ''' <summary>
    ''' The combo's Name picks the table and the dialog caption. newDesc pre-fills the dialog, for
    ''' instance with text typed in ItemNotInListEvent. On OK, the combo is reloaded before
    ''' selecting the new value so that value exists in its list.
    ''' </summary>
    Private Sub AddSubRecord(sender As Object, Optional newDesc As String = "")
        Dim uCombo As UltraCombo = Nothing
        Dim showSubRecord As New ShowSubRecord
        Dim Table As String = ""

        Select Case sender.Name
            Case "cmbGemeente"
                showSubRecord.Caption = "Plaats toevoegen"
                Table = "TAB023"
                uCombo = sender
            Case "cmbWijk"
                showSubRecord.Caption = "Wijk toevoegen"
                Table = "TAB009"
                uCombo = sender

            Case "cmbStraat"
                Table = "TAB008"
                showSubRecord.Caption = "Straat toevoegen"
                uCombo = sender

        End Select
        showSubRecord.TableName = Table
        showSubRecord.NewDesc = newDesc

        If showSubRecord.ShowDialog() = DialogResult.OK Then
            refreshCombo(uCombo, Table)
            uCombo.Value = showSubRecord.NewValue
        End If
        showSubRecord.Dispose()
        showSubRecord = Nothing
    End Sub

#End Region

#Region "Print/Publish Functions"
    Private Sub btnPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnPrint.Click
        CreateReport(1)
    End Sub

    Private Sub btnToPDF_Click(sender As System.Object, e As System.EventArgs) Handles btnToPDF.Click
        CreateReport(2)
    End Sub

    ''' <summary>
    ''' An output of 1 sends the report to the printer; any other value publishes it.
    ''' </summary>
    Private Sub CreateReport(output As Integer)
        Dim reportPassport As ReportPassPort
        Using New WaitCursor(Me)
            reportPassport = New ReportPassPort
            Select Case output
                Case 1

                    reportPassport.PrintReport(_key)
                Case Else
                    reportPassport.PublishReport(_key, False, "")
            End Select
        End Using
    End Sub
#End Region

#Region "Maps Handling"
    Private Sub btnMaps_Click(sender As System.Object, e As System.EventArgs) Handles btnMaps.Click
        Connect2Maps()
    End Sub

    ''' <summary>
    ''' Stores the chosen map position in the object record. The coordinates are written as nl-NL
    ''' text with a comma as the decimal separator, so 52.37 is saved as "52,37". The text boxes
    ''' show current-culture text, and the overlay is cleared so only this one marker remains.
    ''' </summary>
    Private Sub ObjectConnected(ByVal lat As Double, ByVal lng As Double)
        Dim lastError As String = ""

        Using New WaitCursor(Me)
            Dim nl As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("nl-NL")
            Dim recObject As SWRecord = Main.SW.GetRecord("TAB033", "")

            If recObject.Load(_key) Then
                recObject.PutField("FLU003", lat.ToString("G", nl))
                recObject.PutField("FLU004", lng.ToString("G", nl))

                If Not recObject.Save(lastError) Then
                    MsgBox(lastError, MsgBoxStyle.Critical, "Fout bij opslaan")
                Else
                    txtGPSX.Text = lat.ToString
                    txtGPSY.Text = lng.ToString
                    Dim marker As GMap.NET.WindowsForms.GMapMarker = MapControl1.AddMarker(lat, lng)
                    markersOvl.Markers.Clear()
                    markersOvl.Markers.Add(marker)
                    MapControl1.ZoomAndCenterMarker(marker)
                    MapControl1.Visible = True

                End If
            End If
        End Using
    End Sub

    Private Sub btnViewMap_Click(sender As System.Object, e As System.EventArgs) Handles btnViewMap.Click
        Main.MainForm.OpenMap(_key.ToInteger)
    End Sub

    Private Sub UltraToolbarsManager1_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        ' The toolbar keys repeat the map, PDF and print actions of the separate buttons.
        Select Case e.Tool.Key
            Case "To Map"
                Main.MainForm.OpenMap(_key.ToInteger)
                Exit Select
            Case "To PDF"
                CreateReport(2)
                Exit Select
            Case "To Printer"
                CreateReport(1)
                Exit Select
        End Select
    End Sub
#End Region

End Class
