' Runs the configuration screen for one configuration group. loadData stores the group id, sets
' the header text, switches on only the tabs that the group (and, for some groups, the user's
' rights) allows, and then opens the first selectable tab. Every tab shares one page,
' UltraTabSharedControlsPage1, so each tab's editor control is created on first use, added to that
' page docked to fill it, and shown by making it visible and bringing it to the front over the
' others. Tab switches go from MainTabStrip_ActiveTabChanged into activateTab, which picks a
' loader by tab key. The stored configID decides the title, the tab set, the settings loaded and
' the description type.
Imports Infragistics.Win.UltraWinTabControl
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library

Public Class ConfigForm

    ''' <summary>
    ''' While this is False, each record loader refreshes its control through LoadData before
    ''' showing it. When True, the control is only shown with whatever data it already holds.
    ''' </summary>
    Private doNotLoadTabPageData As Boolean
    ''' <summary>
    ''' Editor controls start as Nothing and are created by their loaders on first use. They are
    ''' then kept for the form's lifetime, so a control keeps its state across tab switches and
    ''' across later loadData calls.
    ''' </summary>
    Private PersonelCtrl1 As ConfigPersonelCtrl
    Private SupplierCtrl1 As ConfigSupplierCtrl
    Private DescriptionCtrl1 As ConfigDescriptionCtrl
    Private ConditionCtrl1 As ConfigConditionCtrl
    Private SettingsCtrl1 As ConfigSettingsCtrl
    Private AreaCtrl1 As ConfigAreaCtrl
    Private StreetCtrl1 As ConfigStreetCtrl
    Private CityCtrl1 As ConfigCityCtrl
    Private FunctionCtrl1 As ConfigFunctionCtrl
    Private UserCtrl1 As ConfigUserCtrl

    ''' <summary>
    ''' Job and inspection controls are not constructed here but taken from the getControl of a
    ''' separate form the first time their tab opens.
    ''' </summary>
    Private GenerateJobCtrl1 As GenerateJobsCtrl
    Private BatchJobCtrl1 As BatchJobsCtrl

    Private GenerateInspectionsCtrl1 As GenerateInspectionsCtrl
    ''' <summary>
    ''' BatchInspections and ResetInspections have the same control type but separate instances,
    ''' each taken from a different form.
    ''' </summary>
    Private BatchInspectionsCtrl1 As ListInspectionsCtrl
    Private ResetInspectionsCtrl1 As ListInspectionsCtrl

    Private CauseCtrl1 As ConfigCausesCtrl
    Private SolutionsCtrl1 As ConfigSolutionsCtrl

    ''' <summary>
    ''' Group currently shown, set by loadData. Loaders, loadTitle and loadTabPages compare it with
    ''' ConfigurationGroups values, so it must be set before any of them run.
    ''' </summary>
    Private configID As Integer
    ''' <summary>
    ''' Returns whatever loadTitle last wrote into the header label, so it reflects the group only
    ''' after loadData has run.
    ''' </summary>
    Public Function GetTitle() As String
        Return Me.lblTop.Text
    End Function

    ''' <summary>
    ''' Settings is the only editor loaded with the group id instead of a record id, so the one
    ''' control shows different settings for each group.
    ''' </summary>
    Private Sub loadSettings()
        If SettingsCtrl1 Is Nothing Then
            SettingsCtrl1 = New ConfigSettingsCtrl
            Me.UltraTabSharedControlsPage1.Controls.Add(SettingsCtrl1)
            SettingsCtrl1.Dock = DockStyle.Fill
        End If

        If doNotLoadTabPageData = False Then
            SettingsCtrl1.LoadData(configID)
        End If

        ' Visible is set again on every call because loadData may have hidden the control, and
        ' BringToFront puts it above the other editors stacked on the shared page.
        SettingsCtrl1.Visible = True
        SettingsCtrl1.BringToFront()
    End Sub

    ''' <summary>
    ''' The record loaders share one pattern: create and dock on the first call, reload unless
    ''' doNotLoadTabPageData is True, then show on top. An id of 0, as passed by the parameterless
    ''' overload, reaches LoadData as 0 in either branch.
    ''' </summary>
    Private Sub loadSupplier(ByVal supplierId As Int64)
        If SupplierCtrl1 Is Nothing Then
            SupplierCtrl1 = New ConfigSupplierCtrl
            Me.UltraTabSharedControlsPage1.Controls.Add(SupplierCtrl1)
            SupplierCtrl1.Dock = DockStyle.Fill
        End If

        If doNotLoadTabPageData = False Then
            If supplierId <> 0 Then
                SupplierCtrl1.LoadData(supplierId)
            Else
                SupplierCtrl1.LoadData(0)
            End If
        End If

        SupplierCtrl1.Visible = True
        SupplierCtrl1.BringToFront()
    End Sub

    ''' <summary>
    ''' activateTab calls this overload, so opening the Supplier tab passes id 0 to LoadData.
    ''' </summary>
    Private Sub loadSupplier()
        loadSupplier(0)
    End Sub

    Private Sub loadDescription()
        loadDescription(0)
    End Sub

    Private Sub loadDescription(ByVal descriptionId As Int64)
        If DescriptionCtrl1 Is Nothing Then
            DescriptionCtrl1 = New ConfigDescriptionCtrl
            Me.UltraTabSharedControlsPage1.Controls.Add(DescriptionCtrl1)
            DescriptionCtrl1.Dock = DockStyle.Fill
        End If

        ' DescType is set on every call, before LoadData, so the description kind follows the
        ' current group. For a group not matched here, such as General, the reused control keeps
        ' the type from the last group it served, or its default if it was just created.
        Select Case configID
            Case ConfigurationGroups.Notifications
                DescriptionCtrl1.DescType = GaldeRiaDescriptionTypes.DefectDescription
            Case ConfigurationGroups.Inspections
                DescriptionCtrl1.DescType = GaldeRiaDescriptionTypes.InspectionDescription
            Case ConfigurationGroups.Jobs
                DescriptionCtrl1.DescType = GaldeRiaDescriptionTypes.JobDescription
        End Select

        If doNotLoadTabPageData = False Then
            If descriptionId <> 0 Then
                DescriptionCtrl1.LoadData(descriptionId)
            Else
                DescriptionCtrl1.LoadData(0)
            End If
        End If

        DescriptionCtrl1.Visible = True
        DescriptionCtrl1.BringToFront()
    End Sub

    Private Sub loadCondition()
        loadCondition(0)
    End Sub

    Private Sub loadCondition(ByVal id As Int64)
        If ConditionCtrl1 Is Nothing Then
            ConditionCtrl1 = New ConfigConditionCtrl
            Me.UltraTabSharedControlsPage1.Controls.Add(ConditionCtrl1)
            ConditionCtrl1.Dock = DockStyle.Fill
        End If

        If doNotLoadTabPageData = False Then
            If id <> 0 Then
                ConditionCtrl1.LoadData(id)
            Else
                ConditionCtrl1.LoadData(0)
            End If
        End If

        ConditionCtrl1.Visible = True
        ConditionCtrl1.BringToFront()
    End Sub

    Private Sub loadPersonel(ByVal personelId As Int64)
        If PersonelCtrl1 Is Nothing Then
            PersonelCtrl1 = New ConfigPersonelCtrl
            Me.UltraTabSharedControlsPage1.Controls.Add(PersonelCtrl1)
            PersonelCtrl1.Dock = DockStyle.Fill
        End If

        If doNotLoadTabPageData = False Then
            If personelId <> 0 Then
                PersonelCtrl1.LoadData(personelId)
            Else
                PersonelCtrl1.LoadData(0)
            End If
        End If

        PersonelCtrl1.Visible = True
        PersonelCtrl1.BringToFront()
    End Sub

    Private Sub loadPersonel()
        loadPersonel(0)
    End Sub

    Private Sub loadArea()
        loadArea(0)
    End Sub

    Private Sub loadArea(ByVal AreaId As Int64)
        If AreaCtrl1 Is Nothing Then
            AreaCtrl1 = New ConfigAreaCtrl
            Me.UltraTabSharedControlsPage1.Controls.Add(AreaCtrl1)
            AreaCtrl1.Dock = DockStyle.Fill
        End If

        If doNotLoadTabPageData = False Then
            If AreaId <> 0 Then
                AreaCtrl1.LoadData(AreaId)
            Else
                AreaCtrl1.LoadData(0)
            End If
        End If

        AreaCtrl1.Visible = True
        AreaCtrl1.BringToFront()
    End Sub

    Private Sub loadStreet()
        loadStreet(0)
    End Sub

    Private Sub loadStreet(ByVal id As Int64)
        If StreetCtrl1 Is Nothing Then
            StreetCtrl1 = New ConfigStreetCtrl
            Me.UltraTabSharedControlsPage1.Controls.Add(StreetCtrl1)
            StreetCtrl1.Dock = DockStyle.Fill
        End If

        If doNotLoadTabPageData = False Then
            If id <> 0 Then
                StreetCtrl1.LoadData(id)
            Else
                StreetCtrl1.LoadData(0)
            End If
        End If

        StreetCtrl1.Visible = True
        StreetCtrl1.BringToFront()
    End Sub

    Private Sub loadUser()
        loadUser(0)
    End Sub

    Private Sub loadUser(ByVal id As Int64)
        If UserCtrl1 Is Nothing Then
            UserCtrl1 = New ConfigUserCtrl
            Me.UltraTabSharedControlsPage1.Controls.Add(UserCtrl1)
            UserCtrl1.Dock = DockStyle.Fill
        End If

        If doNotLoadTabPageData = False Then
            If id <> 0 Then
                UserCtrl1.LoadData(id)
            Else
                UserCtrl1.LoadData(0)
            End If
        End If

        UserCtrl1.Visible = True
        UserCtrl1.BringToFront()
    End Sub

    Private Sub loadFunction()
        loadFunction(0)
    End Sub

    Private Sub loadFunction(ByVal id As Int64)
        If FunctionCtrl1 Is Nothing Then
            FunctionCtrl1 = New ConfigFunctionCtrl
            Me.UltraTabSharedControlsPage1.Controls.Add(FunctionCtrl1)
            FunctionCtrl1.Dock = DockStyle.Fill
        End If

        If doNotLoadTabPageData = False Then
            If id <> 0 Then
                FunctionCtrl1.LoadData(id)
            Else
                FunctionCtrl1.LoadData(0)
            End If
        End If

        FunctionCtrl1.Visible = True
        FunctionCtrl1.BringToFront()
    End Sub

    Private Sub loadCity()
        loadCity(0)
    End Sub

    Private Sub loadCity(ByVal id As Int64)
        If CityCtrl1 Is Nothing Then
            CityCtrl1 = New ConfigCityCtrl
            Me.UltraTabSharedControlsPage1.Controls.Add(CityCtrl1)
            CityCtrl1.Dock = DockStyle.Fill
        End If

        If doNotLoadTabPageData = False Then
            If id <> 0 Then
                CityCtrl1.LoadData(id)
            Else
                CityCtrl1.LoadData(0)
            End If
        End If

        CityCtrl1.Visible = True
        CityCtrl1.BringToFront()
    End Sub

    Private Sub loadCause()
        loadCause(0)
    End Sub

    Private Sub loadCause(ByVal id As Int64)
        If CauseCtrl1 Is Nothing Then
            CauseCtrl1 = New ConfigCausesCtrl
            Me.UltraTabSharedControlsPage1.Controls.Add(CauseCtrl1)
            CauseCtrl1.Dock = DockStyle.Fill
        End If

        If doNotLoadTabPageData = False Then
            If id <> 0 Then
                CauseCtrl1.LoadData(id)
            Else
                CauseCtrl1.LoadData(0)
            End If
        End If

        CauseCtrl1.Visible = True
        CauseCtrl1.BringToFront()
    End Sub

    Private Sub loadSolution()
        loadSolution(0)
    End Sub

    Private Sub loadSolution(ByVal id As Int64)
        If SolutionsCtrl1 Is Nothing Then
            SolutionsCtrl1 = New ConfigSolutionsCtrl
            Me.UltraTabSharedControlsPage1.Controls.Add(SolutionsCtrl1)
            SolutionsCtrl1.Dock = DockStyle.Fill
        End If

        If doNotLoadTabPageData = False Then
            If id <> 0 Then
                SolutionsCtrl1.LoadData(id)
            Else
                SolutionsCtrl1.LoadData(0)
            End If
        End If

        SolutionsCtrl1.Visible = True
        SolutionsCtrl1.BringToFront()
    End Sub

    ''' <summary>
    ''' A control whose tab was never opened is still Nothing and is skipped, so every editor field
    ''' can be passed here regardless of which tabs were used.
    ''' </summary>
    Private Sub HideControl(ByRef ctl As Control)
        If ctl IsNot Nothing Then ctl.Visible = False
    End Sub

    ''' <summary>
    ''' Order matters here: configID must be stored before loadTitle and loadTabPages read it, and
    ''' loadTabPages must set tab visibility before FirstSelectableTab is looked up.
    ''' </summary>
    Public Sub loadData(ByVal configID As Int32)
        Dim w As New WaitCursor(Me)
        Me.configID = configID

        loadTitle()
        loadTabPages()

        ' Hides the listed editors left on the shared page from an earlier group, so the loader
        ' that runs next shows only its own control. Editors not listed here keep their current
        ' visibility.
        Me.HideControl(SupplierCtrl1)
        Me.HideControl(PersonelCtrl1)
        Me.HideControl(StreetCtrl1)
        Me.HideControl(AreaCtrl1)
        Me.HideControl(ConditionCtrl1)
        Me.HideControl(DescriptionCtrl1)
        Me.HideControl(CityCtrl1)

        ' Loads the first visible, selectable tab directly instead of waiting for
        ' ActiveTabChanged, so the new group's first editor is shown and loaded right away.
        activateTab(Me.MainTabStrip.VisibleTabs.FirstSelectableTab.Key)

    End Sub

    Private Sub loadTitle()
        ' Default header text. Groups not matched below, such as General, keep it.
        Me.lblTop.Text = "Configuratie"
        Select Case configID
            Case ConfigurationGroups.Passport
                lblTop.Text = String.Format("Beheer {0}", "Algemeen")
            Case ConfigurationGroups.Addresses
                lblTop.Text = String.Format("Beheer {0}", "Paspoort")
            Case ConfigurationGroups.Inspections
                lblTop.Text = String.Format("Beheer {0}", "Inspecties")
            Case ConfigurationGroups.Notifications
                lblTop.Text = String.Format("Beheer {0}", "Meldingen")
            Case ConfigurationGroups.Jobs
                lblTop.Text = String.Format("Beheer {0}", "Acties")
            Case ConfigurationGroups.MJOP
                lblTop.Text = String.Format("Beheer {0}", "MJOP")
        End Select
    End Sub

    Public Sub New()

        ' Dit vereist de Windows Formulierontwerper.
        InitializeComponent()

        ' Voeg initialisaties toe na de aanroep van InitializeComponent().

    End Sub

    ''' <summary>
    ''' All tabs start hidden in the designer and are hidden again here, so only the tabs that
    ''' belong to the group are switched on. A group not listed here, such as
    ''' ConfigurationGroups.General's neighbours outside the Select, gets no tab switched on.
    ''' </summary>
    Private Sub loadTabPages()
        ' Every tab is switched off first, so tabs from the group shown earlier do not stay
        ' visible when the form is reused for another group.
        For Each tab As UltraTab In MainTabStrip.Tabs
            tab.Visible = False
        Next
        Select Case configID
            Case ConfigurationGroups.General
                MainTabStrip.Tabs.Item("Settings").Visible = True
                MainTabStrip.Tabs.Item("Personel").Visible = True
                MainTabStrip.Tabs.Item("Supplier").Visible = True
                MainTabStrip.Tabs.Item("User").Visible = True
                MainTabStrip.Tabs.Item("Area").Visible = True
                MainTabStrip.Tabs.Item("City").Visible = True
                MainTabStrip.Tabs.Item("Street").Visible = True
                MainTabStrip.Tabs.Item("Condition").Visible = True
                MainTabStrip.Tabs.Item("Description").Visible = True
                MainTabStrip.Tabs.Item("Solutions").Visible = True
                MainTabStrip.Tabs.Item("Causes").Visible = True
                MainTabStrip.Tabs.Item("GenerateJobs").Visible = False
                MainTabStrip.Tabs.Item("BatchJobs").Visible = False
            Case ConfigurationGroups.Passport
                MainTabStrip.Tabs.Item("Settings").Visible = True
                MainTabStrip.Tabs.Item("Personel").Visible = True
                MainTabStrip.Tabs.Item("Supplier").Visible = True
                MainTabStrip.Tabs.Item("Functions").Visible = True
                MainTabStrip.Tabs.Item("User").Visible = True
            Case ConfigurationGroups.Addresses
                MainTabStrip.Tabs.Item("Settings").Visible = True
                MainTabStrip.Tabs.Item("Area").Visible = True
                MainTabStrip.Tabs.Item("City").Visible = True
                MainTabStrip.Tabs.Item("Street").Visible = True

            Case ConfigurationGroups.Inspections
                ' For Inspections, the settings and description tabs depend on
                ' IsMemberOf("Configuration", 0). The three inspection action tabs depend on
                ' HasWinAuthorizationFromCache(4, "FRU005"). A user may therefore see only some of
                ' these tabs, or none.
                MainTabStrip.Tabs.Item("Settings").Visible = IsMemberOf("Configuration", 0)
                MainTabStrip.Tabs.Item("Description").Visible = IsMemberOf("Configuration", 0)
                MainTabStrip.Tabs.Item("GenerateInspections").Visible = HasWinAuthorizationFromCache(4, "FRU005")
                MainTabStrip.Tabs.Item("BatchInspections").Visible = HasWinAuthorizationFromCache(4, "FRU005")
                MainTabStrip.Tabs.Item("ResetInspections").Visible = HasWinAuthorizationFromCache(4, "FRU005")
            Case ConfigurationGroups.Notifications
                MainTabStrip.Tabs.Item("Settings").Visible = True
                MainTabStrip.Tabs.Item("Description").Visible = True
            Case ConfigurationGroups.Jobs
                ' Jobs follows the same rule as Inspections, but its two job action tabs depend on
                ' the "FRA057" authorization.
                MainTabStrip.Tabs.Item("Settings").Visible = IsMemberOf("Configuration", 0)
                MainTabStrip.Tabs.Item("Description").Visible = IsMemberOf("Configuration", 0)
                MainTabStrip.Tabs.Item("GenerateJobs").Visible = HasWinAuthorizationFromCache(4, "FRA057")
                MainTabStrip.Tabs.Item("BatchJobs").Visible = HasWinAuthorizationFromCache(4, "FRA057")
            Case ConfigurationGroups.MJOP
                MainTabStrip.Tabs.Item("Settings").Visible = True
                MainTabStrip.Tabs.Item("Condition").Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Runs when the user picks another tab; it creates a WaitCursor for the form, as loadData
    ''' does, and passes the new tab's key to activateTab.
    ''' </summary>
    Private Sub MainTabStrip_ActiveTabChanged(ByVal sender As Object, ByVal e As ActiveTabChangedEventArgs) Handles MainTabStrip.ActiveTabChanged
        Dim w As New WaitCursor(Me)
        activateTab(e.Tab.Key)
    End Sub

    ''' <summary>
    ''' Maps each tab key to its loader. A key with no case here does nothing, so a tab added in the
    ''' designer needs both a case here and a visibility rule in loadTabPages before its editor can
    ''' appear.
    ''' </summary>
    Private Sub activateTab(ByRef tabKey As String)
        Select Case tabKey
            Case "Settings"
                loadSettings()
            Case "Personel"
                loadPersonel()
            Case "Supplier"
                loadSupplier()
            Case "Description"
                loadDescription()
            Case "Condition"
                loadCondition()
            Case "Area"
                loadArea()
            Case "Street"
                loadStreet()
            Case "Causes"
                loadCause()
            Case "Solutions"
                loadSolution()
            Case "City"
                loadCity()
            Case "Functions"
                loadFunction()
            Case "User"
                loadUser()
            Case "GenerateJobs"
                loadGenerateJobs()
            Case "BatchJobs"
                loadBatchJobs()
            Case "GenerateInspections"
                loadGenerateInspections()
            Case "BatchInspections"
                loadBatchInspections()
            Case "ResetInspections"
                loadResetInspections()
        End Select
    End Sub

#Region "Job Tabs"

    ''' <summary>
    ''' Job and inspection loaders build their host form on every call but take its control only the
    ''' first time. Later calls just show the existing control. They never call LoadData, so
    ''' doNotLoadTabPageData does not affect them.
    ''' </summary>
    Private Sub loadGenerateJobs()
        Dim generateJobsForm As New GenerateJobForm
        If Me.GenerateJobCtrl1 Is Nothing Then
            Me.GenerateJobCtrl1 = generateJobsForm.getControl
            Me.UltraTabSharedControlsPage1.Controls.Add(Me.GenerateJobCtrl1)
            Me.GenerateJobCtrl1.Dock = DockStyle.Fill
        End If
        Me.GenerateJobCtrl1.Visible = True
        Me.GenerateJobCtrl1.BringToFront()
    End Sub

    ''' <summary>
    ''' Same pattern as loadGenerateJobs, with the control taken from a BatchJobForm.
    ''' </summary>
    Private Sub loadBatchJobs()
        Dim batchJobsForm As New BatchJobForm
        If Me.BatchJobCtrl1 Is Nothing Then
            Me.BatchJobCtrl1 = batchJobsForm.getControl
            Me.UltraTabSharedControlsPage1.Controls.Add(Me.BatchJobCtrl1)
            Me.BatchJobCtrl1.Dock = DockStyle.Fill
        End If
        Me.BatchJobCtrl1.Visible = True
        Me.BatchJobCtrl1.BringToFront()
    End Sub

#End Region

#Region "Inspection Tabs"

    ''' <summary>
    ''' On the first call the control comes from a GenerateInspectionForm, and it is reused on every
    ''' later call.
    ''' </summary>
    Private Sub loadGenerateInspections()
        Dim generateInspectionsForm As New GenerateInspectionForm
        If Me.GenerateInspectionsCtrl1 Is Nothing Then
            Me.GenerateInspectionsCtrl1 = generateInspectionsForm.getControl
            Me.UltraTabSharedControlsPage1.Controls.Add(Me.GenerateInspectionsCtrl1)
            Me.GenerateInspectionsCtrl1.Dock = DockStyle.Fill
        End If
        Me.GenerateInspectionsCtrl1.Visible = True
        Me.GenerateInspectionsCtrl1.BringToFront()
    End Sub

    ''' <summary>
    ''' Takes its ListInspectionsCtrl from a CloseInspectionsForm, separate from the reset tab's
    ''' instance.
    ''' </summary>
    Private Sub loadBatchInspections()
        Dim batchInspectionsForm As New CloseInspectionsForm
        If Me.BatchInspectionsCtrl1 Is Nothing Then
            Me.BatchInspectionsCtrl1 = batchInspectionsForm.getControl
            Me.UltraTabSharedControlsPage1.Controls.Add(Me.BatchInspectionsCtrl1)
            Me.BatchInspectionsCtrl1.Dock = DockStyle.Fill
        End If
        Me.BatchInspectionsCtrl1.Visible = True
        Me.BatchInspectionsCtrl1.BringToFront()
    End Sub

    ''' <summary>
    ''' The reset tab's ListInspectionsCtrl comes from a ResetOfflineInspectionsForm and is held in
    ''' its own field, so this tab and the BatchInspections tab never show the same list control.
    ''' </summary>
    Private Sub loadResetInspections()
        Dim resetInspectionsForm As New ResetOfflineInspectionsForm
        If Me.ResetInspectionsCtrl1 Is Nothing Then
            Me.ResetInspectionsCtrl1 = resetInspectionsForm.getControl
            Me.UltraTabSharedControlsPage1.Controls.Add(Me.ResetInspectionsCtrl1)
            Me.ResetInspectionsCtrl1.Dock = DockStyle.Fill
        End If
        Me.ResetInspectionsCtrl1.Visible = True
        Me.ResetInspectionsCtrl1.BringToFront()
    End Sub

#End Region

End Class
