' Shows one civil object as a title label, a details control and tab pages whose controls are
' created on first use and docked into a single shared tab page, with the active one brought to
' the front. loadData stores the object id, refreshes the title, hides every created tab control
' and loads the details, then either shows the details or opens one failure or inspection. While
' loadData selects that tab itself it sets doNotLoadTabPageData, so the ActiveTabChanged handler
' shows the control without reloading it. LoadTabPages sets tab visibility from authorization
' results, and leaving the Main tab is refused while the details control is adding or editing.
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions
Imports Infragistics.Win.UltraWinTabControl
Imports BelmeDex.AldeNor.Library
Public Class ObjectFormCiviel
    ''' <summary>
    ''' Kept as a string and converted where used: Long.TryParse for the title, CLng for documents
    ''' and CInt for the maintenance plan.
    ''' </summary>
    Private ObjectId As String
    ''' <summary>
    ''' True only while loadData selects a tab; the load helpers still create and show their control
    ''' but skip LoadData, so the record loadData just loaded is not replaced.
    ''' </summary>
    Private doNotLoadTabPageData As Boolean

    Public Function GetTitle() As String
        Return lblTop.Text
    End Function

    Private ObjectInspectionCivielCtrl1 As ObjectInspectionCivielCtrl
    Private ObjectOHPCtrl1 As ObjectOHPCtrl
    Private ObjectFailureCivielCtrl1 As ObjectFailureCivielCtrl
    Private ObjectDocumentsCtrl1 As ObjectDocumentsCtrl

    Private Sub loadFailureCiviel()
        _loadFailureCiviel(0)
    End Sub
    Private Sub loadFailureCiviel(failureId As Long)
        _loadFailureCiviel(failureId)
    End Sub

    ''' <summary>
    ''' The control is created once and reused on later calls. A failureId of 0 loads the object's
    ''' failures after setting Broncode; any other value loads that single failure.
    ''' </summary>
    Private Sub _loadFailureCiviel(failureId As Int64)
        If ObjectFailureCivielCtrl1 Is Nothing Then
            ObjectFailureCivielCtrl1 = New ObjectFailureCivielCtrl()
            UltraTabSharedControlsPage1.Controls.Add(ObjectFailureCivielCtrl1)
            ObjectFailureCivielCtrl1.Dock = DockStyle.Fill
        End If
        If Not doNotLoadTabPageData Then
            If failureId <> 0 Then
                ObjectFailureCivielCtrl1.LoadData(ObjectId, failureId)
            Else
                ObjectFailureCivielCtrl1.Broncode = "3"
                ObjectFailureCivielCtrl1.LoadData(ObjectId)
            End If

        End If
        ObjectFailureCivielCtrl1.Visible = True
        ObjectFailureCivielCtrl1.BringToFront()
    End Sub

    Private Sub loadInspectionCiviel(inspectionId As Int64)
        _loadInspectionCiviel(inspectionId)
    End Sub
    Private Sub loadInspectionCiviel()
        _loadInspectionCiviel(0)
    End Sub

    ''' <summary>
    ''' Same pattern as failures: 0 loads the object's inspections, a nonzero id loads that one
    ''' inspection.
    ''' </summary>
    Private Sub _loadInspectionCiviel(inspectionID As Int64)
        If ObjectInspectionCivielCtrl1 Is Nothing Then
            ObjectInspectionCivielCtrl1 = New ObjectInspectionCivielCtrl()
            UltraTabSharedControlsPage1.Controls.Add(ObjectInspectionCivielCtrl1)
            ObjectInspectionCivielCtrl1.Dock = DockStyle.Fill
        End If
        If Not doNotLoadTabPageData Then
            If inspectionID <> 0 Then
                ObjectInspectionCivielCtrl1.LoadData(ObjectId, inspectionID)
            Else
                ObjectInspectionCivielCtrl1.LoadData(ObjectId)
            End If

        End If
        ObjectInspectionCivielCtrl1.Visible = True
        ObjectInspectionCivielCtrl1.BringToFront()
    End Sub

    Private Sub loadDocuments()
        _loadDocuments()
    End Sub

    Private Sub _loadDocuments()
        If ObjectDocumentsCtrl1 Is Nothing Then
            ObjectDocumentsCtrl1 = New ObjectDocumentsCtrl()
            UltraTabSharedControlsPage1.Controls.Add(ObjectDocumentsCtrl1)
            ObjectDocumentsCtrl1.Dock = DockStyle.Fill
        End If
        ' CLng throws InvalidCastException when ObjectId is not numeric.
        If Not doNotLoadTabPageData Then ObjectDocumentsCtrl1.LoadData(CLng(ObjectId))
        ObjectDocumentsCtrl1.Visible = True
        ObjectDocumentsCtrl1.BringToFront()
    End Sub


    Private Sub loadOHP()
        _loadOHP()
    End Sub

    Private Sub _loadOHP()
        If ObjectOHPCtrl1 Is Nothing Then
            ObjectOHPCtrl1 = New ObjectOHPCtrl()
            UltraTabSharedControlsPage1.Controls.Add(ObjectOHPCtrl1)
            ObjectOHPCtrl1.Dock = DockStyle.Fill
        End If
        If Not doNotLoadTabPageData Then ObjectOHPCtrl1.LoadData(CInt(ObjectId))
        ObjectOHPCtrl1.Visible = True
        ObjectOHPCtrl1.BringToFront()
    End Sub

    ''' <summary>
    ''' Controls that have not been created yet are Nothing and are skipped.
    ''' </summary>
    Private Sub HideControl(ByRef ctl As Control)
        If Not IsNothing(ctl) Then ctl.Visible = False
    End Sub

    ''' <summary>
    ''' FailureId wins when both ids are given, so 5 and 7 open failure 5 only. A negative id with
    ''' the other 0 matches no branch, which leaves every control hidden.
    ''' </summary>
    Public Sub loadData(Id As String, Optional ByVal FailureId As Integer = 0, Optional inspectionID As Integer = 0)

        Dim w As New WaitCursor(Me)

        Dim t As Diagnostics.Stopwatch = New Diagnostics.Stopwatch()
        t.Start()
        ObjectId = Id
        loadTitle()
        ObjectDetailsCivielCtrl1.Visible = False
        HideControl(ObjectDocumentsCtrl1)
        HideControl(ObjectInspectionCivielCtrl1)
        HideControl(ObjectFailureCivielCtrl1)
        HideControl(ObjectOHPCtrl1)
        ObjectDetailsCivielCtrl1.LoadData(ObjectId)
        If FailureId = 0 And inspectionID = 0 Then
            ObjectDetailsCivielCtrl1.Visible = True
            ObjectDetailsCivielCtrl1.BringToFront()
            MainTabStrip.Tabs("Main").Selected = True
        ElseIf FailureId > 0 Then
            ' The failure is loaded here with its id before the tab is selected.
            loadFailureCiviel(FailureId)
            ' Selecting the tab raises ActiveTabChanged, which calls loadFailureCiviel with 0.
            ' Without the flag, that call would reload all failures over the one just loaded.
            doNotLoadTabPageData = True
            MainTabStrip.Tabs("Failures").Selected = True
            doNotLoadTabPageData = False
        ElseIf inspectionID > 0 Then
            loadInspectionCiviel(inspectionID)
            ' Same guard as above for the inspection tab.
            doNotLoadTabPageData = True
            MainTabStrip.Tabs("Inspection").Selected = True
            doNotLoadTabPageData = False
        End If
        t.Stop()
    End Sub

    ''' <summary>
    ''' The text "Voorziening toevoegen" stays when ObjectId is empty, is not numeric, or the query
    ''' finds no row. The RIGHT JOIN keeps the TAB033 row even without a TAB002 match, and VZ then
    ''' prints as empty. Only the parsed number goes into the SQL, so "12" gives WHERE TAB033.KEYID
    ''' = 12.
    ''' </summary>
    Private Sub loadTitle()
        Dim drTitle As DataRow = Nothing
        Dim keyId As Long
        lblTop.Text = "Voorziening toevoegen"
        If ObjectId.Length > 0 AndAlso Long.TryParse(ObjectId, keyId) Then
            If Main.SW.GetDataDB(drTitle, String.Format("SELECT TAB002.FLD_OM AS VZ, TAB033.FLD_ID AS ID, TAB033.FLD_OM AS [DESC] FROM TAB002 RIGHT JOIN TAB033 ON TAB002.KEYID = TAB033.FLD006 WHERE TAB033.KEYID = {0}", keyId), "TAB033") Then
                lblTop.Text = String.Format("{0}: {1} - {2}", drTitle("VZ"), drTitle("ID"), drTitle("DESC"))
            End If
        End If
    End Sub

    Sub New()
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' The four codes at indexes 0 to 3 are paired with result slots in l, and the loop maps pos 1
    ''' to 4 onto those indexes. OHP and Docs visibility depend on the returned value. Failures and
    ''' Inspection are shown, and Failures is relabelled, whenever the call succeeds. If it fails,
    ''' every tab keeps its current visibility.
    ''' </summary>
    Public Sub LoadTabPages()
        Dim l(3) As Integer
        Dim i(3) As String
        Dim p(3) As String
        i(0) = "FRA028" 'Onderhoudsplan
        p(0) = ""
        i(1) = "FRA050"
        p(1) = ""
        i(2) = "FRU005"
        p(2) = ""
        i(3) = "FRU013" 'Documentenoverzicht
        p(3) = ""

        If Main.SW.GetAuthorizations(l, 1, i, p) Then
            For pos As Integer = 1 To l.Count
                Select Case i(pos - 1)
                    Case "FRA028"
                        MainTabStrip.Tabs("OHP").Visible = l(pos - 1).BitWiseAnd(1)
                    Case "FRA050"
                        MainTabStrip.Tabs("Failures").Text = "Onderhoud"
                        MainTabStrip.Tabs("Failures").Visible = True
                    Case "FRU005"
                        MainTabStrip.Tabs("Inspection").Visible = True
                    Case "FRU013"
                        MainTabStrip.Tabs("Docs").Visible = l(pos - 1).BitWiseAnd(1)
                End Select
            Next
        End If
    End Sub

    ''' <summary>
    ''' The no-argument loaders load object-level data unless doNotLoadTabPageData is set.
    ''' </summary>
    Private Sub MainTabStrip_ActiveTabChanged(sender As Object, e As ActiveTabChangedEventArgs) Handles MainTabStrip.ActiveTabChanged
        Dim w As New WaitCursor(Me)
        Select Case e.Tab.Key
            Case "OHP"
                loadOHP()
            Case "Docs"
                loadDocuments()
            Case "Main"
                ObjectDetailsCivielCtrl1.Visible = True
                ObjectDetailsCivielCtrl1.BringToFront()
            Case "Failures"
                loadFailureCiviel()
            Case "Inspection"
                loadInspectionCiviel()
        End Select

    End Sub


    ''' <summary>
    ''' This runs before the switch. Cancelling keeps the user on Main so unsaved details are not
    ''' left behind; Main itself is always allowed.
    ''' </summary>
    Private Sub MainTabStrip_ActiveTabChanging(sender As Object, e As ActiveTabChangingEventArgs) Handles MainTabStrip.ActiveTabChanging
        Dim w As New WaitCursor(Me)
        If e.Tab.Key <> "Main" Then
            If ObjectDetailsCivielCtrl1.IsAddMode Or ObjectDetailsCivielCtrl1.IsEditMode Then
                MsgBox("Het object moet eerst worden opgeslagen voordat je een ander tabblad kan kiezen.")
                e.Cancel = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Keeps ObjectId and the title in line with the id the details control reports, so tabs opened
    ''' later load for that object.
    ''' </summary>
    Private Sub ObjectDetailsCivielCtrl1_DataChanged(Id As String) Handles ObjectDetailsCivielCtrl1.DataChanged
        ObjectId = Id
        loadTitle()
    End Sub
End Class
