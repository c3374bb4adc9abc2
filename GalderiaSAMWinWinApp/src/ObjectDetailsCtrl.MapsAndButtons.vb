' Runs the map, Street View, component, relation, notes and delete actions of the object details
' control, and defines small tag classes that are stored on controls' Tag properties. The Street
' View actions take a heading from the selected compass tab of utscStreetview and coordinates from
' gpsx/gpsy. They then either load a static image into UltraPictureBox2 or open a page through
' Main.OpenBrowserPage. Record actions go through SW.GetRecord (load or add, PutField, Save) and
' refresh the UI only when that call succeeds. Handlers share the state editMode, copyPumpMode,
' dataIsLoading, _addMode and _key.
Imports Galderia.SAM.Win.WinApp.Main
Imports Galderia.SAM.Win.WinApp.Helper
Imports Infragistics
Imports System
Imports System.Data
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library
Imports Galderia.SAM.Watpump.Cache

Imports System.Globalization

Partial Public Class ObjectDetailsCtrl 'Partial deel voor het maken maps/streetview/streetview van voorziening
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Opens interactive Street View in a browser at the stored coordinates, facing the direction
    ''' of the selected compass tab.
    ''' </summary>
    Private Sub btnShowInStreetView_Click(sender As Object, e As EventArgs)
        Dim StreetViewUrl As String = "http://maps.google.com/maps?q=&layer=c&cbll={0},{1}&cbp=1,{2},0,0,0"

        ' Heading starts at "0" so the URL is still complete if reading the selected tab throws,
        ' since the Catch below swallows it; a tab key other than N, W, Z or O also leaves it at
        ' 0.
        Dim Heading As String = "0"
        Try
            Dim tab = utscStreetview.SelectedTab.Key
            Select Case tab
                Case "N"
                    Heading = "0"
                Case "W"
                    Heading = "270"
                Case "Z"
                    Heading = "180"
                Case "O"
                    Heading = "90"
            End Select

        Catch ex As Exception

        End Try

        ' gpsx/gpsy may format with a comma decimal separator, which would break the URL's
        ' comma-separated coordinate pair; e.g. "52,37" becomes "52.37".
        StreetViewUrl = String.Format(StreetViewUrl, gpsx.ToString.Replace(",", "."), gpsy.ToString.Replace(",", "."), Heading)
        ' The last argument is True unless Ctrl alone is held while clicking, so Ctrl+click
        ' changes how the page is opened.
        Main.OpenBrowserPage(StreetViewUrl, String.Format("Streetview {0}", txtKey.Text), StreetViewUrl, (Windows.Forms.Control.ModifierKeys <> Keys.Control))
    End Sub

    ''' <summary>
    ''' Shows the location-picking dialog modally; a location chosen there reaches ObjectConnected
    ''' through the LocationSelected event.
    ''' </summary>
    Private Sub Connect2Maps()
        Dim form As New FormConnect2Map
        AddHandler form.LocationSelected, AddressOf ObjectConnected
        Dim CultureValue As CultureInfo
        ' The coordinate text boxes and the admin POSLAT/POSLNG values are parsed with Dutch
        ' number rules, so "52,37" reads as 52.37.
        CultureValue = CultureInfo.CreateSpecificCulture("nl-NL")

        Dim gpsLat As Double
        Dim gpsLng As Double
        ' The stored coordinates are used only when both fields have text that parses as a number.
        ' Otherwise the map opens at the admin POSLAT/POSLNG values, which default to "0".
        If txtGPSX.Text.Length > 0 And txtGPSY.Text.Length > 0 AndAlso Double.TryParse(txtGPSX.Text, System.Globalization.NumberStyles.Number, CultureValue, gpsLat) AndAlso Double.TryParse(txtGPSY.Text, System.Globalization.NumberStyles.Number, CultureValue, gpsLng) Then
            form.GotoPosition(gpsLat, gpsLng)
        Else
            form.GotoPosition(Double.Parse(GetAdminInfo("POSLAT", "0", False), System.Globalization.NumberStyles.Number, CultureValue), Double.Parse(GetAdminInfo("POSLNG", "0", False), System.Globalization.NumberStyles.Number, CultureValue))
        End If

        ' ShowDialog blocks until the dialog closes, so the handler is attached only while the
        ' dialog is open and is detached before disposal.
        form.ShowDialog()
        RemoveHandler form.LocationSelected, AddressOf ObjectConnected
        form.Dispose()
    End Sub

    ''' <summary>
    ''' A double-click on the map opens the location picker only in edit mode; otherwise it has no
    ''' effect.
    ''' </summary>
    Private Sub MapControl1_MapDoubleClick1() Handles MapControl1.MapDoubleClick
        If editMode Then
            Connect2Maps()
        End If
    End Sub

    Private Sub btnCopy_Click(sender As Object, e As System.EventArgs) Handles btnCopy.Click
        Dim waiter As New WaitCursor(Me)
        ' Reloads the same object through LoadData with the flag set to True and 0 as the last
        ' argument.
        LoadData(_key, True, 0)
    End Sub

    ''' <summary>
    ''' The clicked button's Tag carries the TAB034 row id to delete and the explorer-bar group to
    ''' redraw; the group is refilled only if the delete succeeds.
    ''' </summary>
    Private Sub btnDeleteComponent_Click(sender As Object, e As System.EventArgs)
        Dim RecordTAB034 As SWRecord = SW.GetRecord("TAB034", "")
        If RecordTAB034.Delete(CType(sender.tag, DeleteComponentTag).ObjectDetailId, "") Then
            FillGroup(CType(sender.tag, DeleteComponentTag).Group)
        End If
    End Sub
    ''' <summary>
    ''' Links a component to this object by adding a TAB034 row: FLD001 is the object key, FLU004
    ''' the component id from the button's Tag, FLU001 the group's caption text.
    ''' </summary>
    Private Sub btnAddComponent_Click(sender As Object, e As System.EventArgs)
        Dim Key As String = ""
        Dim RecordTAB034 As SWRecord = SW.GetRecord("TAB034", "")
        If RecordTAB034.Add Then
            RecordTAB034.PutField("FLD001", _key)
            RecordTAB034.PutField("FLU004", CType(sender.tag, AddComponentTag).ComponentId)
            RecordTAB034.PutField("FLU001", CType(sender.tag, AddComponentTag).Group.Text)
            ' Key is passed in empty; other handlers in this control show it as the error text
            ' when Save fails. Here a failure leaves the group unchanged.
            If RecordTAB034.Save(Key) Then
                FillGroup(CType(sender.tag, AddComponentTag).Group)
            End If
        End If
    End Sub

    Private Sub btnCopyPump_Click(sender As Object, e As System.EventArgs)
        SwitchCopyPumpMode()
    End Sub

    ''' <summary>
    ''' With visible True, the copy-pump controls toggle outside edit mode and are forced off in
    ''' edit mode; with visible False they are always turned off. Nothing happens when comboCopy has
    ''' not been created.
    ''' </summary>
    Private Sub SwitchCopyPumpMode(Optional ByVal visible As Boolean = True)
        If comboCopy Is Nothing = False Then
            If visible Then
                If editMode = False Then
                    copyPumpMode = Not copyPumpMode
                Else
                    copyPumpMode = False
                End If
            Else
                copyPumpMode = visible
            End If
            ' The Pumps group is made taller (90 instead of 40) in copy mode so the extra combos
            ' and button fit.
            If ebPassPort.Groups.Exists("Pumps") Then
                If copyPumpMode Then
                    ebPassPort.Groups("Pumps").Settings.ContainerHeight = 90
                Else
                    ebPassPort.Groups("Pumps").Settings.ContainerHeight = 40
                End If
            End If
            comboCopy.Visible = copyPumpMode
            comboFrom.Visible = copyPumpMode
            comboTo.Visible = copyPumpMode
            btnPumpCopy.Visible = copyPumpMode
        End If
    End Sub


    ''' <summary>
    ''' Swaps the map for the Street View tabs and loads the image for the current tab before
    ''' showing the Map button.
    ''' </summary>
    Private Sub btnShowStreetView_Click(sender As Object, e As EventArgs) Handles btnShowStreetView.Click
        utscStreetview.Visible = True
        MapControl1.Visible = False
        utscStreetview.BringToFront()
        FillStreetView()
        btnShowMap.Visible = True
        btnShowStreetView.Visible = False
        MapControl1.Visible = False
        utscStreetview.BringToFront()
    End Sub

    ''' <summary>
    ''' Reverses btnShowStreetView_Click: hides the Street View tabs, shows the map again and swaps
    ''' the two buttons back.
    ''' </summary>
    Private Sub btnShowMap_Click(sender As Object, e As EventArgs) Handles btnShowMap.Click
        utscStreetview.Visible = False
        MapControl1.Visible = True
        MapControl1.BringToFront()
        btnShowMap.Visible = False
        btnShowStreetView.Visible = True
    End Sub

    ''' <summary>
    ''' Fetches a static Street View image sized to the picture box, e.g. a 400x300 client area
    ''' requests size=400x300.
    ''' </summary>
    Private Sub FillStreetView()
        Dim StreetViewUrl As String = "https://maps.googleapis.com/maps/api/streetview?size={0}&location={1},{2}&sensor=false&heading={3}"
        Dim GrootteTxt As String = (UltraPictureBox2.ClientSize.Width.ToString() & "x") + UltraPictureBox2.ClientSize.Height.ToString()
        Dim Heading As String

        Dim tab = utscStreetview.SelectedTab.Key
        ' Compass tab keys map to headings in degrees: N 0, O 90, Z 180, W 270.
        Select Case tab
            Case "N"
                Heading = "0"
            Case "W"
                Heading = "270"
            Case "Z"
                Heading = "180"
            Case "O"
                Heading = "90"
        End Select

        StreetViewUrl = String.Format(StreetViewUrl, GrootteTxt, gpsx.ToString.Replace(",", "."), gpsy.ToString.Replace(",", "."), Heading)
        ' Any failure to download or decode the image is swallowed, so the picture box keeps its
        ' previous image.
        Try
            UltraPictureBox2.Image = GetImageFromUrl(StreetViewUrl)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each tab switch fetches a new image so the picture matches the chosen direction.
    ''' </summary>
    Private Sub utscStreetview_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles utscStreetview.SelectedTabChanged
        FillStreetView()
    End Sub

    ''' <summary>
    ''' Opens the current view as a fixed 640x640 static image in a browser page whose title
    ''' includes the object key and the tab caption.
    ''' </summary>
    Private Sub UltraPictureBox2_DoubleClick(sender As Object, e As System.EventArgs) Handles UltraPictureBox2.DoubleClick
        Dim StreetViewUrl As String = "https://maps.googleapis.com/maps/api/streetview?size=640x640&location={0},{1}&sensor=false&heading={2}"
        Dim Heading As String
        Dim tab = utscStreetview.SelectedTab.Key
        Select Case tab
            Case "N"
                Heading = "0"
            Case "W"
                Heading = "270"
            Case "Z"
                Heading = "180"
            Case "O"
                Heading = "90"
        End Select

        StreetViewUrl = String.Format(StreetViewUrl, gpsx.ToString.Replace(",", "."), gpsy.ToString.Replace(",", "."), Heading)
        Main.OpenBrowserPage(StreetViewUrl, String.Format("Streetview {0} ({1})", txtKey.Text, utscStreetview.SelectedTab.Text), StreetViewUrl, (Windows.Forms.Control.ModifierKeys <> Keys.Control))
    End Sub

    ''' <summary>
    ''' The SV tab is never actually selected: choosing it opens interactive Street View in a
    ''' browser and cancels the tab change.
    ''' </summary>
    Private Sub utscStreetview_SelectedTabChanging(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangingEventArgs) Handles utscStreetview.SelectedTabChanging
        If e.Tab.Key = "SV" Then 'Google streetview tab disabled in widnows
            Dim StreetViewUrl As String = "https://maps.google.com/maps?q=&layer=c&cbll={0},{1}&cbp=1,{2},0,0,0"
            Dim Heading As String = "0"
            Try
                ' During SelectedTabChanging the selection has not moved yet, so this is the tab
                ' being left, and its direction is used for the browser view.
                Dim tab = utscStreetview.SelectedTab.Key
                Select Case tab
                    Case "N"
                        Heading = "0"
                    Case "W"
                        Heading = "270"
                    Case "Z"
                        Heading = "180"
                    Case "O"
                        Heading = "90"
                End Select
            Catch ex As Exception

            End Try
            StreetViewUrl = String.Format(StreetViewUrl, gpsx.ToString.Replace(",", "."), gpsy.ToString.Replace(",", "."), Heading)
            Main.OpenBrowserPage(StreetViewUrl, String.Format("Streetview {0}", txtKey.Text), StreetViewUrl, False)
            ' Cancelling keeps the previous compass tab selected, so the picture box still shows a
            ' matching image.
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' After confirmation the object is not removed from the table; its TAB033 row gets FLU060 set
    ''' to "2" and is saved. If the row cannot be loaded, nothing happens and no message is shown.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As System.EventArgs) Handles btnDelete.Click
        Dim Key As String = ""

        If MsgBox(String.Format("Weet u zeker dat u deze voorziening wilt verwijderen?"), vbCritical Or vbQuestion Or vbYesNo, Nothing) = vbYes Then
            Dim waiter As New WaitCursor(Me)
            Dim RecordTAB033 As SWRecord = SW.GetRecord("TAB033")
            If RecordTAB033.Load(_key) Then
                RecordTAB033.PutField("FLU060", "2")
                ' The tree is rebuilt from FLD006 and FLD001 of the saved row, and any open
                ' windows for this object key are closed. On failure Key holds the text shown in
                ' the error box.
                If RecordTAB033.Save(Key) Then
                    'Rebuiding navigation tree
                    MainForm.RebuildNavigationTree(RecordTAB033.GetField("FLD006"), RecordTAB033.GetField("FLD001"))

                    'Closing windows for this voorziening
                    MainForm.CloseObjectWindow(_key)

                Else
                    MsgBox(Key, MsgBoxStyle.Critical, "Fout bij opslaan")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A Tag of 0 means no pump is linked to the button, so the rename dialog opens only for a real
    ''' pump id.
    ''' </summary>
    Private Sub AddPumpBRLName(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPumpBRL.Click
        If sender.tag <> 0 Then
            Dim NewBRLNameForm As New RenameBRLPump
            NewBRLNameForm.PumpID = sender.tag
            NewBRLNameForm.ShowDialog()
        End If
    End Sub

    Private Sub btnDefault_Click(sender As Object, e As System.EventArgs) Handles btnDefault.Click
        SetDefaultImage(sender)
    End Sub

    ''' <summary>
    ''' After the relation dialog returns OK, reads the new TBU037 row with both linked TAB033
    ''' objects and adds a button for it.
    ''' </summary>
    Private Sub btnAddRelation_Click(sender As System.Object, e As System.EventArgs) Handles btnAddRelation.Click
        Dim AddRelation As New AddObjectRelation
        AddRelation.ObjectID = CInt(_key)
        Dim R_Dt As DataRow = Nothing
        Dim SQL As String
        If AddRelation.ShowDialog() = DialogResult.OK Then
            ' Left joins keep the row when a label or linked object is missing; ISNULL makes each
            ' label fall back to TBU037.FLD_OM when TBU036 has no text.
            SQL = "SELECT TBU037.KEYID, TBU037.FLU001 as R1_KEY, TBU037.FLU002 as R2_KEY, " & _
                "T33_1.FLD_ID as R1_ID, T33_1.FLD_OM as R1_OM, " & _
                "T33_2.FLD_ID as R2_ID, T33_2.FLD_OM as R2_OM, " & _
                "ISNULL(TBU036.FLU001, TBU037.FLD_OM) as R1_LABEL, " & _
                "ISNULL(TBU036.FLU002, TBU037.FLD_OM) as R2_LABEL " & _
                "FROM TBU037 " & _
                "LEFT JOIN TBU036 ON TBU037.FLU003 = TBU036.KEYID " & _
                "LEFT JOIN TAB033 AS T33_1 ON TBU037.FLU001 = T33_1.KEYID " & _
                "LEFT JOIN TAB033 AS T33_2 ON TBU037.FLU002 = T33_2.KEYID " & _
                "WHERE TBU037.KEYID = {0}"
            ' The query is keyed by the new RelationID; a button is added only when the call
            ' reports success.
            If GetDataDBFromCache(R_Dt, String.Format(SQL, AddRelation.RelationID), "TBU037") Then
                addRelationButton(R_Dt)
            End If
        End If

        AddRelation.Dispose()
        AddRelation = Nothing
    End Sub

    ''' <summary>
    ''' Saves the service desk note when the text box loses focus, but not while data is loading or
    ''' a new object is being added.
    ''' </summary>
    Private Sub txtNotesServiceDesk_Validated(sender As Object, e As System.EventArgs) Handles txtNotesServiceDesk.Validated
        Dim waiter As New WaitCursor(Me)
        If dataIsLoading Or _addMode Then Return
        Dim succes As Boolean
        Dim RecordTBU045 As SWRecord = SW.GetRecord("TBU045", "")
        ' A Tag of 0 means no TBU045 note row exists for this object yet, so one is added and
        ' linked through FLU001; otherwise the row with id Tag is loaded.
        If txtNotesServiceDesk.Tag = 0 Then
            succes = RecordTBU045.Add()
            RecordTBU045.PutField("FLU001", _key)
        Else
            succes = RecordTBU045.Load(txtNotesServiceDesk.Tag)
        End If

        If succes Then
            RecordTBU045.PutField("FLU002", txtNotesServiceDesk.Value)
            Dim Key As String = ""
            If RecordTBU045.Save(Key) Then
                ' Storing the new KEYID in Tag makes later edits update this row instead of adding
                ' another one.
                If txtNotesServiceDesk.Tag = 0 Then
                    txtNotesServiceDesk.Tag = RecordTBU045.GetField("KEYID")
                End If
            Else
                MsgBox(Key, MsgBoxStyle.Critical, "Fout bij opslaan")
            End If
        End If
    End Sub
#Region "Tool Clicks - voornamelijk menubuttons klik"
    ''' <summary>
    ''' Only the StationEdit tool is handled; it toggles edit mode. Tools with any other key are
    ''' ignored.
    ''' </summary>
    Public Sub ToolClick(ByRef tool As Infragistics.Win.UltraWinToolbars.ToolBase)
        Select Case tool.Key
            Case "StationEdit"
                Dim waiter As New WaitCursor(Me)
                changeEditMode()
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Stored on an add-component button's Tag: the component to link and the group that
    ''' btnAddComponent_Click refills afterwards.
    ''' </summary>
    Private Class AddComponentTag
        Public ComponentId As Integer
        Public Group As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup

        Public Sub New(ByVal ComponentId As Integer)
            Me.ComponentId = ComponentId
        End Sub

        Public Sub New(ByVal ComponentId As Integer, ByVal Group As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup)
            Me.ComponentId = ComponentId
            Me.Group = Group
        End Sub
    End Class

    ''' <summary>
    ''' Stored on a delete-component button's Tag: the TAB034 row id to delete and the group that is
    ''' refilled after the delete.
    ''' </summary>
    Private Class DeleteComponentTag
        Public ObjectDetailId As Integer
        Public Group As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup

        Public Sub New(ByVal objectDetailId As Integer)
            Me.ObjectDetailId = objectDetailId
        End Sub

        Public Sub New(ByVal objectDetailId As Integer, ByVal Group As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup)
            Me.ObjectDetailId = objectDetailId
            Me.Group = Group
        End Sub
    End Class

    ''' <summary>
    ''' Common flags for editor tags: whether the value was edited and whether the editor is
    ''' read-only.
    ''' </summary>
    Private Class BaseEditorTag
        Public IsChanged As Boolean
        Public [ReadOnly] As Boolean
    End Class

    ''' <summary>
    ''' Editor tag that carries only an id.
    ''' </summary>
    Private Class ConditionEditorTag
        Inherits BaseEditorTag
        Public Id As Integer

        Public Sub New(ByVal Id As Integer)
            Me.Id = Id
        End Sub
    End Class

    ''' <summary>
    ''' Editor tag for a component value: built either with an existing value id or with an object
    ''' detail id and value type (and optionally an editor type) for a value that has no row yet.
    ''' </summary>
    Private Class ComponentValueBaseEditorTag
        Inherits BaseEditorTag
        Public Filter As String
        Public ObjectDetailId As Integer
        Public ValueTypeId As Integer
        Public ObjectDetailValueId As Integer
        Public EditorType As Integer

        Public Sub New(ByVal ObjectDetailValueId As Integer)
            Me.ObjectDetailValueId = ObjectDetailValueId
        End Sub

        Public Sub New(ByVal ObjectDetailId As Integer, ByVal ValueTypeId As Integer)
            Me.ObjectDetailId = ObjectDetailId
            Me.ValueTypeId = ValueTypeId
        End Sub

        Public Sub New(ByVal ObjectDetailId As Integer, ByVal ValueTypeId As Integer, ByVal editorType As Integer)
            Me.ObjectDetailId = ObjectDetailId
            Me.ValueTypeId = ValueTypeId
            Me.EditorType = editorType
        End Sub
    End Class

    ''' <summary>
    ''' Tag for a component's title field: the TAB034 row id and the label object to update.
    ''' </summary>
    Private Class ComponentTitleFieldTag
        Inherits BaseEditorTag
        Public TAB034Id As Integer
        Public TitleLabel As Object

        Public Sub New(ByVal Id As Integer, ByRef TitleLabel As Object, ByVal IsReadOnly As Boolean)
            TAB034Id = Id
            Me.TitleLabel = TitleLabel
            [ReadOnly] = IsReadOnly
        End Sub

        Public Sub New(ByVal Id As Integer, ByRef TitleLabel As Object)
            TAB034Id = Id
            Me.TitleLabel = TitleLabel
        End Sub
    End Class

    ''' <summary>
    ''' Editor tag carrying an OHP id and the name of the field it edits.
    ''' </summary>
    Private Class OHPEditorTag
        Inherits BaseEditorTag
        Public OHPId As Integer
        Public OHPField As String

        Public Sub New(ByVal OHPId As Integer, ByVal OHPField As String, ByVal IsReadOnly As Boolean)
            Me.OHPId = OHPId
            Me.OHPField = OHPField
            [ReadOnly] = IsReadOnly
        End Sub

        Public Sub New(ByVal OhpID As Integer, ByVal OHPField As String)
            Me.OHPId = OhpID
            Me.OHPField = OHPField
        End Sub
    End Class

    ''' <summary>
    ''' Tag for an explorer-bar group; Filled tells whether its contents were already built. The
    ''' (pumpId, Soort) constructor is the only one that sets isPump.
    ''' </summary>
    Private Class groupTag
        Public Soort As String
        Public Filled As Boolean
        Public isPump As Boolean
        Public isPumps As Boolean
        Public isConditions As Boolean
        Public pumpId As Integer

        Public Sub New(ByVal Soort As String)
            Me.Soort = Soort
        End Sub

        Public Sub New(ByVal isPumps As Boolean)
            Me.isPumps = isPumps
        End Sub

        Public Sub New(ByVal isPumps As Boolean, ByVal isConditions As Boolean)
            Me.isPumps = isPumps
            Me.isConditions = isConditions
        End Sub

        Public Sub New(ByVal pumpId As Integer, ByVal Soort As String)
            Me.pumpId = pumpId
            Me.Soort = Soort
            isPump = True
        End Sub
    End Class
End Class 'Partial deel voor het maken maps/streetview/streetview van voorziening
