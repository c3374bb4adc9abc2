' Shows one object's details together with a strip of tabs. Each tab creates its child control the
' first time it is opened, docks it on the shared tab page and brings it to the front. LoadData
' sets the object id, refreshes the title and loads the details control, then opens the tab that
' matches the first positive id passed in. doNotLoadTabPageData lets LoadData select a tab without
' the tab-change handler reloading a record that was just loaded by id. LoadTabPages sets tab
' visibility from authorization bits and admin settings. The changing and closing handlers guard
' unsaved edits and inspections, and the ribbon on Main.MainForm follows the selected tab.
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions
Imports BelmeDex.AldeNor.Library


Public Class ObjectForm

    ''' <summary>
    ''' Key of the current object, kept as a string. LoadData and the DataChanged handler set it,
    ''' every child LoadData receives it, and loadTitle and the IView tab parse it as Long.
    ''' </summary>
    Dim ObjectId As String
    ''' <summary>
    ''' Set to True only while LoadData selects a tab itself. The load routines then show their
    ''' control without calling LoadData again, so the specific record LoadData opened stays in
    ''' place.
    ''' </summary>
    Dim doNotLoadTabPageData As Boolean

    ''' <summary>
    ''' Each of these stays Nothing until its tab is first shown. After that the instance is reused
    ''' for the form's lifetime and reloaded on each later visit.
    ''' </summary>
    Dim ObjectFailureCtrl1 As ObjectFailureCtrl
    Dim ObjectIViewCtrl1 As ObjectIViewCtrl
    Dim ObjectMeasurementsCtrl1 As ObjectMeasureCtrl
    Dim ObjectOHPCtrl1 As ObjectOHPCtrl
    Dim ObjectEnergyCtrl1 As ObjectEnergyCtrl
    Dim ObjectInspectionV2Ctrl1 As ObjectInspectionV2Ctrl
    Dim ObjectAquaViewCtrl1 As ObjectAquaViewCtrl
    Dim ObjectDocumentsCtrl1 As ObjectDocumentsCtrl
    Dim ObjectTicketCtrl1 As ObjectTicketCtrl


    Public Function GetTitle() As String
        Return lblTop.Text
    End Function

    ''' <summary>
    ''' A ticketId of 0 loads the object's tickets without opening a particular one. All child
    ''' controls fill the same page, so BringToFront is what makes this one the visible layer.
    ''' </summary>
    Private Sub loadTicket(ByVal ticketId As Long)
        If ObjectTicketCtrl1 Is Nothing Then
            ObjectTicketCtrl1 = New ObjectTicketCtrl
            UltraTabSharedControlsPage1.Controls.Add(ObjectTicketCtrl1)
            ObjectTicketCtrl1.Dock = DockStyle.Fill
        End If

        If Not doNotLoadTabPageData Then
            If ticketId <> 0 Then
                ObjectTicketCtrl1.LoadData(ObjectId, ticketId)
            Else
                ObjectTicketCtrl1.LoadData(ObjectId)
            End If
        End If

        ObjectTicketCtrl1.Visible = True
        ObjectTicketCtrl1.BringToFront()
    End Sub

    Private Sub loadTicket()
        Call loadTicket(0)
    End Sub

    ''' <summary>
    ''' Used by the tab handler, which passes "3" for the Failures tab and "1" for the Actions tab.
    ''' A failureId of 0 forces the broncode branch.
    ''' </summary>
    Private Sub loadFailure(ByRef broncode As String)
        Call _loadFailure(0, broncode)
    End Sub

    Private Sub loadFailure(ByVal failureId As Long)
        Call _loadFailure(failureId)
    End Sub

    ''' <summary>
    ''' A non-zero failureId opens that record, and broncode is ignored. Otherwise the broncode
    ''' filters the list before loading. For example, the Actions tab sets Broncode "1" and then
    ''' calls LoadData(ObjectId).
    ''' </summary>
    Private Sub _loadFailure(ByVal failureId As Long, Optional ByVal broncode As String = "")
        If ObjectFailureCtrl1 Is Nothing Then
            ObjectFailureCtrl1 = New ObjectFailureCtrl
            UltraTabSharedControlsPage1.Controls.Add(ObjectFailureCtrl1)
            ObjectFailureCtrl1.Dock = DockStyle.Fill
        End If
        If Not doNotLoadTabPageData Then
            If failureId <> 0 Then
                ObjectFailureCtrl1.LoadData(ObjectId, failureId)
            Else
                ' An empty broncode leaves the control's previous Broncode unchanged.
                If broncode.Length > 0 Then
                    ObjectFailureCtrl1.Broncode = broncode
                End If

                ObjectFailureCtrl1.LoadData(ObjectId)
            End If
        End If

        ObjectFailureCtrl1.Visible = True
        ObjectFailureCtrl1.BringToFront()
    End Sub

    Private Sub loadInspectionV2(ByVal inspectionId As Long)
        Call _loadInspectionV2(inspectionId)
    End Sub

    Private Sub loadInspectionV2()
        Call _loadInspectionV2()
    End Sub

    ''' <summary>
    ''' A non-zero id opens that inspection; 0 loads the object's inspections in general.
    ''' </summary>
    Private Sub _loadInspectionV2(Optional ByVal inspectionID As Long = 0)
        If ObjectInspectionV2Ctrl1 Is Nothing Then
            ObjectInspectionV2Ctrl1 = New ObjectInspectionV2Ctrl
            UltraTabSharedControlsPage1.Controls.Add(ObjectInspectionV2Ctrl1)
            ObjectInspectionV2Ctrl1.Dock = DockStyle.Fill
        End If

        If Not doNotLoadTabPageData Then
            If inspectionID <> 0 Then
                ObjectInspectionV2Ctrl1.LoadData(ObjectId, inspectionID)
            Else
                ObjectInspectionV2Ctrl1.LoadData(ObjectId)
            End If
        End If

        ObjectInspectionV2Ctrl1.Visible = True
        ObjectInspectionV2Ctrl1.BringToFront()
    End Sub

    Private Sub loadAquaView()
        Call _loadAquaView()
    End Sub

    ''' <summary>
    ''' Follows the same create-once, load, show pattern as the other tab loaders, with the object
    ''' id as the only input.
    ''' </summary>
    Private Sub _loadAquaView()
        If ObjectAquaViewCtrl1 Is Nothing Then
            ObjectAquaViewCtrl1 = New ObjectAquaViewCtrl
            UltraTabSharedControlsPage1.Controls.Add(ObjectAquaViewCtrl1)
            ObjectAquaViewCtrl1.Dock = DockStyle.Fill
        End If

        If Not doNotLoadTabPageData Then
            ObjectAquaViewCtrl1.LoadData(ObjectId)
        End If

        ObjectAquaViewCtrl1.Visible = True
        ObjectAquaViewCtrl1.BringToFront()
    End Sub

    Private Sub loadIView()
        Call _loadIView()
    End Sub

    Private Sub _loadIView()

        If ObjectIViewCtrl1 Is Nothing Then
            ObjectIViewCtrl1 = New ObjectIViewCtrl
            UltraTabSharedControlsPage1.Controls.Add(ObjectIViewCtrl1)
            ObjectIViewCtrl1.Dock = DockStyle.Fill
        End If

        If Not doNotLoadTabPageData Then
            ObjectIViewCtrl1.LoadData(ObjectId)
        End If

        ObjectIViewCtrl1.Visible = True
        ObjectIViewCtrl1.BringToFront()
    End Sub

    Private Sub loadDocuments()
        _loadDocuments()
    End Sub

    Private Sub _loadDocuments()
        If ObjectDocumentsCtrl1 Is Nothing Then
            ObjectDocumentsCtrl1 = New ObjectDocumentsCtrl
            UltraTabSharedControlsPage1.Controls.Add(ObjectDocumentsCtrl1)
            ObjectDocumentsCtrl1.Dock = DockStyle.Fill
        End If

        If Not doNotLoadTabPageData Then
            ObjectDocumentsCtrl1.LoadData(ObjectId)
        End If

        ObjectDocumentsCtrl1.Visible = True
        ObjectDocumentsCtrl1.BringToFront()
    End Sub

    Private Sub loadEnergy()
        _loadEnergy()
    End Sub

    Private Sub _loadEnergy()
        If ObjectEnergyCtrl1 Is Nothing Then
            ObjectEnergyCtrl1 = New ObjectEnergyCtrl
            UltraTabSharedControlsPage1.Controls.Add(ObjectEnergyCtrl1)
            ObjectEnergyCtrl1.Dock = DockStyle.Fill
        End If

        If Not doNotLoadTabPageData Then
            ObjectEnergyCtrl1.LoadData(ObjectId)
        End If

        ObjectEnergyCtrl1.Visible = True
        ObjectEnergyCtrl1.BringToFront()
    End Sub

    Private Sub loadMeasurements()
        Call _loadMeasurements()
    End Sub

    Private Sub _loadMeasurements()
        If ObjectMeasurementsCtrl1 Is Nothing Then
            ObjectMeasurementsCtrl1 = New ObjectMeasureCtrl
            UltraTabSharedControlsPage1.Controls.Add(ObjectMeasurementsCtrl1)
            ObjectMeasurementsCtrl1.Dock = DockStyle.Fill
        End If

        If Not doNotLoadTabPageData Then
            ObjectMeasurementsCtrl1.LoadData(ObjectId)
        End If

        ObjectMeasurementsCtrl1.Visible = True
        ObjectMeasurementsCtrl1.BringToFront()
    End Sub

    Private Sub loadOHP()
        Call _loadOHP()
    End Sub

    ''' <summary>
    ''' Always passes 0 as the second argument, so no specific record is opened.
    ''' </summary>
    Private Sub _loadOHP()
        If ObjectOHPCtrl1 Is Nothing Then
            ObjectOHPCtrl1 = New ObjectOHPCtrl
            UltraTabSharedControlsPage1.Controls.Add(ObjectOHPCtrl1)
            ObjectOHPCtrl1.Dock = DockStyle.Fill
        End If

        If Not doNotLoadTabPageData Then
            ObjectOHPCtrl1.LoadData(ObjectId, 0)
        End If

        ObjectOHPCtrl1.Visible = True
        ObjectOHPCtrl1.BringToFront()
    End Sub

    ''' <summary>
    ''' Accepts Nothing, because controls for tabs that were never opened do not exist yet.
    ''' </summary>
    Private Sub HideControl(ByRef ctl As Control)
        If Not ctl Is Nothing Then
            ctl.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Returns False only when the details control fails to load. In that case the details control
    ''' stays hidden. Only the first positive id in the order FailureId, inspectionID, ticketID is
    ''' used; for example, LoadData("42", 0, 7) opens inspection 7 on the Inspection tab.
    ''' </summary>
    Public Function LoadData(ByVal Id As String, Optional ByVal FailureId As Integer = 0, Optional ByVal inspectionID As Integer = 0, Optional pumpID As Integer = 0, Optional ticketID As Integer = 0) As Boolean

        Dim WaitCursor As New WaitCursor(Me)
        Dim sw As New Stopwatch

        ' ObjectId must be set before loadTitle and every child load, since they all read it.
        ObjectId = Id

        loadTitle()

        ObjectDetailsCtrl1.Visible = False

        ' ObjectIViewCtrl1 and ObjectAquaViewCtrl1 are not in this list.
        HideControl(ObjectDocumentsCtrl1)
        HideControl(ObjectFailureCtrl1)
        HideControl(ObjectInspectionV2Ctrl1)
        HideControl(ObjectOHPCtrl1)
        HideControl(ObjectEnergyCtrl1)
        HideControl(ObjectTicketCtrl1)
        HideControl(ObjectMeasurementsCtrl1)

        ' pumpID goes only to the details control.
        If ObjectDetailsCtrl1.LoadData(ObjectId, False, pumpID) = True Then
            If FailureId > 0 Then
                ' The Broncode of the loaded failure decides which tab is selected: "3" selects
                ' Failures, and any other value selects Actions.
                loadFailure(FailureId)

                ' Selecting a tab raises ActiveTabChanged, which would call loadFailure("3") or
                ' loadFailure("1") and replace the record just opened. The flag suppresses that
                ' reload and is reset right after.
                doNotLoadTabPageData = True
                If ObjectFailureCtrl1.Broncode = "3" Then
                    MainTabStrip.Tabs("Failures").Selected = True
                Else
                    MainTabStrip.Tabs("Actions").Selected = True
                End If
                doNotLoadTabPageData = False
            ElseIf inspectionID > 0 Then
                loadInspectionV2(inspectionID)

                doNotLoadTabPageData = True
                MainTabStrip.Tabs("Inspection").Selected = True
                doNotLoadTabPageData = False
            ElseIf ticketID > 0 Then
                loadTicket(ticketID)
                doNotLoadTabPageData = True
                MainTabStrip.Tabs("Tickets").Selected = True
                doNotLoadTabPageData = False
            Else


                ' With no id given, the form opens on the details view.
                ObjectDetailsCtrl1.Visible = True
                ObjectDetailsCtrl1.BringToFront()


                MainTabStrip.Tabs("Main").Selected = True
            End If
            ' Called without a key, so the ribbon follows whichever tab ended up selected.
            setRibbonVisible()

        Else
            Return False
        End If


        Return True
    End Function

    ''' <summary>
    ''' The default caption stays when ObjectId is empty, is not numeric, or the query returns no
    ''' row. Otherwise the caption reads "VZ: ID - DESC". Because ObjectId is parsed to Long first,
    ''' only a number is formatted into the SQL text.
    ''' </summary>
    Private Sub loadTitle()
        Dim _row As DataRow = Nothing
        Dim objText As String

        lblTop.Text = "Voorziening toevoegen"

        If ObjectId.Length > 0 Then
            objText = ""
            Dim objKey As Long
            If Long.TryParse(ObjectId, objKey) AndAlso Main.SW.GetDataDB(_row, String.Format("SELECT TAB002.FLD_OM AS VZ, TAB033.FLD_ID AS ID, TAB033.FLD_OM AS [DESC] FROM TAB002 RIGHT JOIN TAB033 ON TAB002.KEYID = TAB033.FLD006 WHERE TAB033.KEYID = {0}", objKey), "TAB033", objText) Then
                lblTop.Text = String.Format("{0}: {1} - {2}", _row("VZ"), _row("ID"), _row("DESC"))
            End If
        End If
    End Sub

    Public Sub New()
        Call InitializeComponent()
    End Sub

    ''' <summary>
    ''' Requests ten authorization codes at once. Bit 1 of each returned id decides whether the
    ''' matching tab is visible. If GetAuthorizations returns False, every tab keeps its current
    ''' visibility.
    ''' </summary>
    Public Sub LoadTabPages()


        Dim authsId(9) As Integer
        Dim authsCode(9), authsDetails(9) As String

        authsCode(0) = "FRA028" : authsDetails(0) = ""
        authsCode(1) = "FRA050" : authsDetails(1) = ""
        authsCode(2) = "FRA057" : authsDetails(2) = ""
        authsCode(3) = "FRU005" : authsDetails(3) = ""
        authsCode(4) = "FRU013" : authsDetails(4) = ""
        authsCode(5) = "FRU021" : authsDetails(5) = ""
        authsCode(6) = "FRA026" : authsDetails(6) = ""
        authsCode(7) = "FRU033" : authsDetails(7) = ""
        authsCode(8) = "FRA027" : authsDetails(8) = ""
        authsCode(9) = "FRU044" : authsDetails(9) = ""


        If Main.SW.GetAuthorizations(authsId, 1, authsCode, authsDetails) Then
            ' Runs from 1 to Count and indexes with i - 1, so codes and ids are read at positions
            ' 0 to 9.
            For i As Integer = 1 To authsId.Count
                Select Case authsCode(i - 1)
                    Case "FRA028"
                        MainTabStrip.Tabs("OHP").Visible = authsId(i - 1).BitWiseAnd(1)
                    Case "FRA050"
                        ' The TICKETS setting splits failures and tickets. A value of "1" hides
                        ' Failures and allows Tickets, while "0" allows Failures and hides
                        ' Tickets. The Tickets test is a string comparison against "1".
                        MainTabStrip.Tabs("Failures").Visible = Main.GetAdminInfo("TICKETS", "0") <> "1" And authsId(i - 1).BitWiseAnd(1)
                    Case "FRA057"
                        MainTabStrip.Tabs("Actions").Visible = authsId(i - 1).BitWiseAnd(1)
                    Case "FRU005"
                        MainTabStrip.Tabs("Inspection").Visible = authsId(i - 1).BitWiseAnd(1)
                    Case "FRU013"
                        MainTabStrip.Tabs("Docs").Visible = authsId(i - 1).BitWiseAnd(1)
                    Case "FRU021"
                        ' Both IView tabs also need a non-empty IViewPrefix and a loaded IView.
                        MainTabStrip.Tabs("IView").Visible = authsId(i - 1).BitWiseAnd(1) And Not Main.IViewPrefix.Length = 0 And Main.IView.IsLoaded
                        MainTabStrip.Tabs("IViewData").Visible = authsId(i - 1).BitWiseAnd(1) And Not Main.IViewPrefix.Length = 0 And Main.IView.IsLoaded
                    Case "FRU033"
                        MainTabStrip.Tabs("AquaView").Visible = authsId(i - 1).BitWiseAnd(1) And Main.AView
                    Case "FRA027"
                        ' This tab depends only on the METERSTAND setting; its authorization bit
                        ' is not read.
                        MainTabStrip.Tabs("Measurements").Visible = Main.GetAdminInfo("METERSTAND", "0") = "1"
                    Case "FRA026"
                        MainTabStrip.Tabs("Energy").Visible = authsId(i - 1).BitWiseAnd(1)
                    Case "FRU044"
                        MainTabStrip.Tabs("Tickets").Visible = Main.GetAdminInfo("TICKETS", "0") >= "1" And authsId(i - 1).BitWiseAnd(1)
                End Select
            Next
        End If

    End Sub

    ''' <summary>
    ''' Clears the main form's ribbon, and AfterSelected restores it from the current tab.
    ''' </summary>
    Public Sub AfterDeSelected()
        Main.MainForm.SetRibbonVisible("")
    End Sub


    Public Sub AfterSelected()
        setRibbonVisible()
    End Sub

    ''' <summary>
    ''' An empty key falls back to the selected tab's key. Only "Main" and "Inspection" make a call;
    ''' any other key leaves the ribbon as it was. Nothing happens at all when Main.MainForm is
    ''' Nothing.
    ''' </summary>
    Private Sub setRibbonVisible(Optional ByVal key As String = "")
        If key.Length = 0 AndAlso MainTabStrip.SelectedTab Is Nothing = False Then
            key = MainTabStrip.SelectedTab.Key
        End If

        If Not Main.MainForm Is Nothing Then

            Select Case key
                Case "OHP"

                Case "Docs"

                Case "Main"
                    Main.MainForm.SetRibbonVisible("Station", ObjectDetailsCtrl1)
                Case "Failures"

                Case "Actions"

                Case "Inspection"
                    Main.MainForm.SetRibbonVisible("Inspection", ObjectInspectionV2Ctrl1)
                Case "Tickets"

                Case "Energy"

                Case "Measurements"

                Case "IViewData"

                Case "AquaView"

                Case "IView"

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Routes each tab key to its loader; "Main" only re-shows the details control. The key is
    ''' passed to setRibbonVisible explicitly, because the event already names the new tab.
    ''' </summary>
    Private Sub MainTabStrip_ActiveTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs) Handles MainTabStrip.ActiveTabChanged

        Dim WaitCursor As New WaitCursor(Me)

        Select Case e.Tab.Key
            Case "OHP"
                loadOHP()
            Case "Docs"
                loadDocuments()
            Case "Main"
                ObjectDetailsCtrl1.Visible = True
                ObjectDetailsCtrl1.BringToFront()
            Case "Failures"
                Call loadFailure("3")
            Case "Actions"
                Call loadFailure("1")
            Case "Inspection"
                Call loadInspectionV2()
            Case "Tickets"
                Call loadTicket()
            Case "Energy"
                Call loadEnergy()
            Case "Measurements"
                Call loadMeasurements()
            Case "IViewData"
                Call loadIView()
            Case "AquaView"
                Call loadAquaView()
            Case "IView"
                ' The browser comes to the front even when no URL is found, in which case it keeps
                ' its previous page.
                IViewBrowser.Visible = True
                IViewBrowser.BringToFront()
                Dim _row As DataRow
                Dim objKey As Long

                ' Takes the first TBU020 row for this object and the IView prefix where FLU002 is
                ' set and FLU003 is empty. Single quotes in the prefix are doubled because the
                ' prefix is placed inside a quoted SQL literal.
                If Long.TryParse(ObjectId, objKey) AndAlso Main.SW.GetDataDB(_row, String.Format("SELECT TOP 1 FLU002 FROM TBU020 WHERE FLU004 = {0} AND FLU001 = '{1}' AND NOT FLU002 IS NULL AND FLU003 IS NULL", objKey, Replace(Main.IViewPrefix, "'", "''")), "TBU020") Then
                    IViewBrowser.Navigate(Main.IView.GetIViewUrl(_row("FLU002")))
                End If

        End Select

        setRibbonVisible(e.Tab.Key)
    End Sub

    Private Sub MainTabStrip_ActiveTabChanging(sender As Object, e As Infragistics.Win.UltraWinTabControl.ActiveTabChangingEventArgs) Handles MainTabStrip.ActiveTabChanging
        Dim WaitCursor As New WaitCursor(Me)

        ' Als fOp  AddMode2 dan niet wisselen van Tabblad:
        If Not e.Tab.Key = "Main" AndAlso ObjectDetailsCtrl1.IsAddMode Or ObjectDetailsCtrl1.IsEditMode Then
            MsgBox("Het object moet eerst worden opgeslagen voordat je een ander tabblad" & ChrW(160) & "kan kiezen.")
            e.Cancel = True

        End If

        ' This applies only when leaving the Inspection tab for another tab. Answering Yes cancels
        ' the change so the user can save; No lets the switch happen and the changes stay unsaved.
        If Not MainTabStrip.SelectedTab Is Nothing AndAlso Not e.Tab.Key = "Inspection" AndAlso MainTabStrip.SelectedTab.Key = "Inspection" Then

            If Not ObjectInspectionV2Ctrl1.Inspection Is Nothing AndAlso ObjectInspectionV2Ctrl1.Inspection.IsChanged = True Then
                If MsgBox("De inspectie is nog NIET opgeslagen, wilt u teruggaan om de gegevens alsnog op te slaan?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = vbYes Then
                    e.Cancel = True
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' The details control reports an id, for example after a new object is saved. Later tabs then
    ''' load for that id, and the title is refreshed.
    ''' </summary>
    Private Sub ObjectDetailsCtrl1_DataChanged(Id As String) Handles ObjectDetailsCtrl1.DataChanged
        ObjectId = Id
        loadTitle()
    End Sub

    ''' <summary>
    ''' Only ever sets cancel to True, so a True set by the caller is kept. The same
    ''' unsaved-inspection prompt applies when the Inspection tab is selected.
    ''' </summary>
    Public Sub BeforeClosing(ByRef cancel As Boolean)
        If Not MainTabStrip.SelectedTab Is Nothing AndAlso MainTabStrip.SelectedTab.Key = "Inspection" Then

            If Not ObjectInspectionV2Ctrl1.Inspection Is Nothing AndAlso ObjectInspectionV2Ctrl1.Inspection.IsChanged = True Then
                If MsgBox("De inspectie is nog NIET opgeslagen, wilt u teruggaan om de gegevens alsnog op te slaan?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = vbYes Then
                    cancel = True
                End If
            End If

        End If

        ' The ribbon is cleared only when the close goes ahead.
        If cancel = False Then
            If Not Main.MainForm Is Nothing Then
                Main.MainForm.SetRibbonVisible("")
            End If

        End If

    End Sub

    Private Sub ObjectDetailsCtrl1_Load(sender As Object, e As EventArgs) Handles ObjectDetailsCtrl1.Load

    End Sub
End Class
