<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarItem1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Stations")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("StationSearch")
        Dim TextBoxTool1 As Infragistics.Win.UltraWinToolbars.TextBoxTool = New Infragistics.Win.UltraWinToolbars.TextBoxTool("StationsSearch")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationsSearchButton")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("StationsLists")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationsList1")
        Dim RibbonTab2 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Tickets")
        Dim RibbonTab3 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Inspections")
        Dim RibbonTab4 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Configuration")
        Dim RibbonTab5 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Station")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("grpStationGeneral")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationEdit")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("stationEditFinish")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationSave")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationDelete")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationCopy")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationAddRelation")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationBRLName")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationPrint")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationPDF")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationShowMap")
        Dim RibbonGroup4 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("grpStationEdit")
        Dim RibbonGroup5 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("grpStationFiles")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationImageAdd")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationDocumentsAdd")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationDocumentsFinish")
        Dim RibbonGroup6 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim RibbonTab6 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Inspection")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuTool1")
        Dim LabelTool1 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("LabelTool1")
        Dim TextBoxTool2 As Infragistics.Win.UltraWinToolbars.TextBoxTool = New Infragistics.Win.UltraWinToolbars.TextBoxTool("StationsSearch")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationSave")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationEdit")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationAddRelation")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationsList1")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationDelete")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationDeleteRelation")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationShowMap")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationBRLName")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationCopy")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationPDF")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationPrint")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationDocumentsAdd")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationDocumentsFinish")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ButtonTool1")
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationImageAdd")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("StationsSearchButton")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("stationEditFinish")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.btnGeneralDocuments = New Infragistics.Win.Misc.UltraButton()
        Me.btnNew = New Infragistics.Win.Misc.UltraButton()
        Me.dbtnShowOnMap = New Infragistics.Win.Misc.UltraDropDownButton()
        Me.btnCloseSearchWindows = New Infragistics.Win.Misc.UltraButton()
        Me.btnObjectsOnMap = New Infragistics.Win.Misc.UltraButton()
        Me.lblSearch = New Infragistics.Win.Misc.UltraLabel()
        Me.txtSearch = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraExplorerBarContainerControl2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraButton1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnSaveOfflineData = New Infragistics.Win.Misc.UltraButton()
        Me.btnOfflineData = New Infragistics.Win.Misc.UltraButton()
        Me.btnConfigOHP = New Infragistics.Win.Misc.UltraButton()
        Me.btnConfigJobs = New Infragistics.Win.Misc.UltraButton()
        Me.btnConfigTickets = New Infragistics.Win.Misc.UltraButton()
        Me.btnConfigInspections = New Infragistics.Win.Misc.UltraButton()
        Me.btnConfigPassport = New Infragistics.Win.Misc.UltraButton()
        Me.btnConfigGeneral = New Infragistics.Win.Misc.UltraButton()
        Me.UltraExplorerBarContainerControl3 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.btnBatchJobs = New Infragistics.Win.Misc.UltraButton()
        Me.btnRestart = New Infragistics.Win.Misc.UltraButton()
        Me.btnConnectionSettings = New Infragistics.Win.Misc.UltraButton()
        Me.btnUploadDocument = New Infragistics.Win.Misc.UltraButton()
        Me.btnGenerateJobs = New Infragistics.Win.Misc.UltraButton()
        Me.btnGenerateInspections = New Infragistics.Win.Misc.UltraButton()
        Me.btnCloseInspections = New Infragistics.Win.Misc.UltraButton()
        Me.btnConfiguration = New Infragistics.Win.Misc.UltraButton()
        Me._MainForm_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._MainForm_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._MainForm_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._MainForm_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.AppStylistRuntime1 = New Infragistics.Win.AppStyling.Runtime.AppStylistRuntime(Me.components)
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.pbLogo = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.NavigatorBar = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.UltraPanel2 = New Infragistics.Win.Misc.UltraPanel()
        Me.Panel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.UltraExplorerBarContainerControl1.SuspendLayout()
        CType(Me.txtSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBarContainerControl2.SuspendLayout()
        Me.UltraExplorerBarContainerControl3.SuspendLayout()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.NavigatorBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NavigatorBar.SuspendLayout()
        Me.UltraPanel2.ClientArea.SuspendLayout()
        Me.UltraPanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraExplorerBarContainerControl1
        '
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.btnGeneralDocuments)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.btnNew)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.dbtnShowOnMap)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.btnCloseSearchWindows)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.btnObjectsOnMap)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.lblSearch)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtSearch)
        Me.UltraExplorerBarContainerControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        Me.UltraExplorerBarContainerControl1.Size = New System.Drawing.Size(251, 277)
        Me.UltraExplorerBarContainerControl1.TabIndex = 0
        Me.UltraExplorerBarContainerControl1.Visible = False
        '
        'btnGeneralDocuments
        '
        Me.btnGeneralDocuments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGeneralDocuments.Location = New System.Drawing.Point(0, 144)
        Me.btnGeneralDocuments.Name = "btnGeneralDocuments"
        Me.btnGeneralDocuments.Size = New System.Drawing.Size(248, 26)
        Me.btnGeneralDocuments.TabIndex = 10
        Me.btnGeneralDocuments.Text = "Algemene documenten"
        '
        'btnNew
        '
        Me.btnNew.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNew.Location = New System.Drawing.Point(0, 112)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(248, 26)
        Me.btnNew.TabIndex = 9
        Me.btnNew.Text = "Voorziening toevoegen"
        '
        'dbtnShowOnMap
        '
        Me.dbtnShowOnMap.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dbtnShowOnMap.Location = New System.Drawing.Point(0, 79)
        Me.dbtnShowOnMap.Name = "dbtnShowOnMap"
        Me.dbtnShowOnMap.PopupItemKey = "PopupMenuTool1"
        Me.dbtnShowOnMap.PopupItemProvider = Me.UltraToolbarsManager1
        Me.dbtnShowOnMap.Size = New System.Drawing.Size(248, 27)
        Me.dbtnShowOnMap.TabIndex = 8
        Me.dbtnShowOnMap.Text = "Alle voorzieningen op kaart weergeven"
        '
        'btnCloseSearchWindows
        '
        Me.btnCloseSearchWindows.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCloseSearchWindows.Location = New System.Drawing.Point(0, 47)
        Me.btnCloseSearchWindows.Name = "btnCloseSearchWindows"
        Me.btnCloseSearchWindows.Size = New System.Drawing.Size(248, 26)
        Me.btnCloseSearchWindows.TabIndex = 5
        Me.btnCloseSearchWindows.Text = "Alle zoekresultaten sluiten"
        '
        'btnObjectsOnMap
        '
        Me.btnObjectsOnMap.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnObjectsOnMap.Location = New System.Drawing.Point(0, 80)
        Me.btnObjectsOnMap.Name = "btnObjectsOnMap"
        Me.btnObjectsOnMap.Size = New System.Drawing.Size(248, 26)
        Me.btnObjectsOnMap.TabIndex = 4
        Me.btnObjectsOnMap.Text = "Alle voorzieningen op kaart weergeven"
        '
        'lblSearch
        '
        Me.lblSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSearch.Location = New System.Drawing.Point(3, 0)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(245, 17)
        Me.lblSearch.TabIndex = 2
        Me.lblSearch.Text = "Voorziening zoeken:"
        '
        'txtSearch
        '
        Me.txtSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance20.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        EditorButton1.Appearance = Appearance20
        EditorButton1.Text = ""
        Me.txtSearch.ButtonsRight.Add(EditorButton1)
        Me.txtSearch.Location = New System.Drawing.Point(0, 19)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.NullText = "Geef zoektem"
        Me.txtSearch.Size = New System.Drawing.Size(248, 21)
        Me.txtSearch.TabIndex = 0
        '
        'UltraExplorerBarContainerControl2
        '
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.UltraButton1)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.btnSaveOfflineData)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.btnOfflineData)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.btnConfigOHP)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.btnConfigJobs)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.btnConfigTickets)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.btnConfigInspections)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.btnConfigPassport)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.btnConfigGeneral)
        Me.UltraExplorerBarContainerControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl2.Name = "UltraExplorerBarContainerControl2"
        Me.UltraExplorerBarContainerControl2.Size = New System.Drawing.Size(251, 377)
        Me.UltraExplorerBarContainerControl2.TabIndex = 1
        Me.UltraExplorerBarContainerControl2.Visible = False
        '
        'UltraButton1
        '
        Me.UltraButton1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraButton1.Location = New System.Drawing.Point(1, 286)
        Me.UltraButton1.Name = "UltraButton1"
        Me.UltraButton1.Size = New System.Drawing.Size(248, 26)
        Me.UltraButton1.TabIndex = 34
        Me.UltraButton1.Text = "Verbindingsinstellingen"
        '
        'btnSaveOfflineData
        '
        Me.btnSaveOfflineData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveOfflineData.Location = New System.Drawing.Point(0, 251)
        Me.btnSaveOfflineData.Name = "btnSaveOfflineData"
        Me.btnSaveOfflineData.Size = New System.Drawing.Size(248, 26)
        Me.btnSaveOfflineData.TabIndex = 33
        Me.btnSaveOfflineData.Text = "Terugzetten offline inspecties"
        Me.btnSaveOfflineData.Visible = False
        '
        'btnOfflineData
        '
        Me.btnOfflineData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOfflineData.Location = New System.Drawing.Point(0, 219)
        Me.btnOfflineData.Name = "btnOfflineData"
        Me.btnOfflineData.Size = New System.Drawing.Size(248, 26)
        Me.btnOfflineData.TabIndex = 32
        Me.btnOfflineData.Text = "Klaarzetten offline inspecties"
        Me.btnOfflineData.Visible = False
        '
        'btnConfigOHP
        '
        Me.btnConfigOHP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConfigOHP.Location = New System.Drawing.Point(0, 163)
        Me.btnConfigOHP.Name = "btnConfigOHP"
        Me.btnConfigOHP.Size = New System.Drawing.Size(248, 26)
        Me.btnConfigOHP.TabIndex = 31
        Me.btnConfigOHP.Text = "MJOP"
        Me.btnConfigOHP.Visible = False
        '
        'btnConfigJobs
        '
        Me.btnConfigJobs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConfigJobs.Location = New System.Drawing.Point(0, 131)
        Me.btnConfigJobs.Name = "btnConfigJobs"
        Me.btnConfigJobs.Size = New System.Drawing.Size(248, 26)
        Me.btnConfigJobs.TabIndex = 30
        Me.btnConfigJobs.Text = "Acties"
        Me.btnConfigJobs.Visible = False
        '
        'btnConfigTickets
        '
        Me.btnConfigTickets.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConfigTickets.Location = New System.Drawing.Point(0, 99)
        Me.btnConfigTickets.Name = "btnConfigTickets"
        Me.btnConfigTickets.Size = New System.Drawing.Size(248, 26)
        Me.btnConfigTickets.TabIndex = 29
        Me.btnConfigTickets.Text = "Meldingen"
        Me.btnConfigTickets.Visible = False
        '
        'btnConfigInspections
        '
        Me.btnConfigInspections.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConfigInspections.Location = New System.Drawing.Point(0, 67)
        Me.btnConfigInspections.Name = "btnConfigInspections"
        Me.btnConfigInspections.Size = New System.Drawing.Size(248, 26)
        Me.btnConfigInspections.TabIndex = 28
        Me.btnConfigInspections.Text = "Inspecties"
        Me.btnConfigInspections.Visible = False
        '
        'btnConfigPassport
        '
        Me.btnConfigPassport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConfigPassport.Location = New System.Drawing.Point(0, 35)
        Me.btnConfigPassport.Name = "btnConfigPassport"
        Me.btnConfigPassport.Size = New System.Drawing.Size(248, 26)
        Me.btnConfigPassport.TabIndex = 27
        Me.btnConfigPassport.Text = "Paspoort"
        Me.btnConfigPassport.Visible = False
        '
        'btnConfigGeneral
        '
        Me.btnConfigGeneral.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConfigGeneral.Location = New System.Drawing.Point(0, 3)
        Me.btnConfigGeneral.Name = "btnConfigGeneral"
        Me.btnConfigGeneral.Size = New System.Drawing.Size(248, 26)
        Me.btnConfigGeneral.TabIndex = 26
        Me.btnConfigGeneral.Text = "Algemeen"
        Me.btnConfigGeneral.Visible = False
        '
        'UltraExplorerBarContainerControl3
        '
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.btnBatchJobs)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.btnRestart)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.btnConnectionSettings)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.btnUploadDocument)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.btnGenerateJobs)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.btnGenerateInspections)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.btnCloseInspections)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.btnConfiguration)
        Me.UltraExplorerBarContainerControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl3.Name = "UltraExplorerBarContainerControl3"
        Me.UltraExplorerBarContainerControl3.Size = New System.Drawing.Size(251, 377)
        Me.UltraExplorerBarContainerControl3.TabIndex = 2
        Me.UltraExplorerBarContainerControl3.Visible = False
        '
        'btnBatchJobs
        '
        Me.btnBatchJobs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBatchJobs.Location = New System.Drawing.Point(3, 247)
        Me.btnBatchJobs.Name = "btnBatchJobs"
        Me.btnBatchJobs.Size = New System.Drawing.Size(248, 26)
        Me.btnBatchJobs.TabIndex = 24
        Me.btnBatchJobs.Text = "Acties bewerken"
        Me.btnBatchJobs.Visible = False
        '
        'btnRestart
        '
        Me.btnRestart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRestart.Location = New System.Drawing.Point(3, 375)
        Me.btnRestart.Name = "btnRestart"
        Me.btnRestart.Size = New System.Drawing.Size(248, 26)
        Me.btnRestart.TabIndex = 23
        Me.btnRestart.Text = "SAM herstarten"
        '
        'btnConnectionSettings
        '
        Me.btnConnectionSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConnectionSettings.Location = New System.Drawing.Point(3, 343)
        Me.btnConnectionSettings.Name = "btnConnectionSettings"
        Me.btnConnectionSettings.Size = New System.Drawing.Size(248, 26)
        Me.btnConnectionSettings.TabIndex = 22
        Me.btnConnectionSettings.Text = "Verbindingsinstellingen"
        '
        'btnUploadDocument
        '
        Me.btnUploadDocument.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUploadDocument.Location = New System.Drawing.Point(3, 311)
        Me.btnUploadDocument.Name = "btnUploadDocument"
        Me.btnUploadDocument.Size = New System.Drawing.Size(248, 26)
        Me.btnUploadDocument.TabIndex = 21
        Me.btnUploadDocument.Text = "Documenten uploaden"
        Me.btnUploadDocument.Visible = False
        '
        'btnGenerateJobs
        '
        Me.btnGenerateJobs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenerateJobs.Location = New System.Drawing.Point(3, 215)
        Me.btnGenerateJobs.Name = "btnGenerateJobs"
        Me.btnGenerateJobs.Size = New System.Drawing.Size(248, 26)
        Me.btnGenerateJobs.TabIndex = 20
        Me.btnGenerateJobs.Text = "Acties genereren"
        Me.btnGenerateJobs.Visible = False
        '
        'btnGenerateInspections
        '
        Me.btnGenerateInspections.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenerateInspections.Location = New System.Drawing.Point(3, 67)
        Me.btnGenerateInspections.Name = "btnGenerateInspections"
        Me.btnGenerateInspections.Size = New System.Drawing.Size(248, 26)
        Me.btnGenerateInspections.TabIndex = 19
        Me.btnGenerateInspections.Text = "Inspecties genereren"
        Me.btnGenerateInspections.Visible = False
        '
        'btnCloseInspections
        '
        Me.btnCloseInspections.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCloseInspections.Location = New System.Drawing.Point(3, 99)
        Me.btnCloseInspections.Name = "btnCloseInspections"
        Me.btnCloseInspections.Size = New System.Drawing.Size(248, 26)
        Me.btnCloseInspections.TabIndex = 18
        Me.btnCloseInspections.Text = "Inspecties afsluiten"
        Me.btnCloseInspections.Visible = False
        '
        'btnConfiguration
        '
        Me.btnConfiguration.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConfiguration.Location = New System.Drawing.Point(3, 279)
        Me.btnConfiguration.Name = "btnConfiguration"
        Me.btnConfiguration.Size = New System.Drawing.Size(248, 26)
        Me.btnConfiguration.TabIndex = 5
        Me.btnConfiguration.Text = "Configuratie"
        Me.btnConfiguration.Visible = False
        '
        '_MainForm_Toolbars_Dock_Area_Left
        '
        Me._MainForm_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._MainForm_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._MainForm_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 8
        Me._MainForm_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._MainForm_Toolbars_Dock_Area_Left.Name = "_MainForm_Toolbars_Dock_Area_Left"
        Me._MainForm_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(8, 569)
        Me._MainForm_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_MainForm_Toolbars_Dock_Area_Right
        '
        Me._MainForm_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._MainForm_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._MainForm_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 8
        Me._MainForm_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1440, 162)
        Me._MainForm_Toolbars_Dock_Area_Right.Name = "_MainForm_Toolbars_Dock_Area_Right"
        Me._MainForm_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(8, 569)
        Me._MainForm_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_MainForm_Toolbars_Dock_Area_Top
        '
        Me._MainForm_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._MainForm_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._MainForm_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._MainForm_Toolbars_Dock_Area_Top.Name = "_MainForm_Toolbars_Dock_Area_Top"
        Me._MainForm_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1448, 162)
        Me._MainForm_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_MainForm_Toolbars_Dock_Area_Bottom
        '
        Me._MainForm_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._MainForm_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._MainForm_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 8
        Me._MainForm_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 731)
        Me._MainForm_Toolbars_Dock_Area_Bottom.Name = "_MainForm_Toolbars_Dock_Area_Bottom"
        Me._MainForm_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1448, 8)
        Me._MainForm_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.pbLogo)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.NavigatorBar)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(269, 569)
        Me.UltraPanel1.TabIndex = 5
        '
        'pbLogo
        '
        Me.pbLogo.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pbLogo.BorderShadowColor = System.Drawing.Color.Empty
        Me.pbLogo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pbLogo.ImageTransparentColor = System.Drawing.Color.White
        Me.pbLogo.Location = New System.Drawing.Point(0, 472)
        Me.pbLogo.Margin = New System.Windows.Forms.Padding(0)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.ScaleImage = Infragistics.Win.ScaleImage.Never
        Me.pbLogo.Size = New System.Drawing.Size(269, 97)
        Me.pbLogo.TabIndex = 4
        '
        'NavigatorBar
        '
        Me.NavigatorBar.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NavigatorBar.Controls.Add(Me.UltraExplorerBarContainerControl1)
        Me.NavigatorBar.Controls.Add(Me.UltraExplorerBarContainerControl2)
        Me.NavigatorBar.Controls.Add(Me.UltraExplorerBarContainerControl3)
        UltraExplorerBarGroup1.Container = Me.UltraExplorerBarContainerControl1
        UltraExplorerBarGroup1.Expanded = False
        UltraExplorerBarGroup1.Settings.ContainerHeight = 72
        UltraExplorerBarGroup1.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.SmoothBoxCaptionArea
        UltraExplorerBarGroup1.Tag = "Object"
        UltraExplorerBarGroup1.Text = "Algemeen"
        UltraExplorerBarGroup2.Container = Me.UltraExplorerBarContainerControl2
        UltraExplorerBarGroup2.Key = "Management"
        UltraExplorerBarGroup2.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.SmoothBoxCaptionArea
        UltraExplorerBarGroup2.Tag = "Inspections"
        UltraExplorerBarGroup2.Text = "Beheer & configuratie"
        UltraExplorerBarGroup2.Visible = False
        UltraExplorerBarGroup3.Container = Me.UltraExplorerBarContainerControl3
        UltraExplorerBarGroup3.Key = "Settings"
        UltraExplorerBarGroup3.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.SmoothBoxCaptionArea
        UltraExplorerBarGroup3.Text = "Beheer"
        UltraExplorerBarGroup4.Expanded = False
        UltraExplorerBarItem1.Key = "EditAppStyle"
        UltraExplorerBarItem1.Text = "Bewerken"
        UltraExplorerBarGroup4.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem1})
        UltraExplorerBarGroup4.Key = "AppStyling"
        UltraExplorerBarGroup4.Text = "Stijlen"
        UltraExplorerBarGroup4.Visible = False
        Me.NavigatorBar.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2, UltraExplorerBarGroup3, UltraExplorerBarGroup4})
        Me.NavigatorBar.GroupSettings.ItemAreaInnerMargins.Left = 3
        Me.NavigatorBar.GroupSettings.ItemAreaInnerMargins.Right = 3
        Me.NavigatorBar.Location = New System.Drawing.Point(0, 0)
        Me.NavigatorBar.Margin = New System.Windows.Forms.Padding(0)
        Me.NavigatorBar.Margins.Left = 3
        Me.NavigatorBar.Margins.Right = 3
        Me.NavigatorBar.Name = "NavigatorBar"
        Me.NavigatorBar.SettingsKey = "FormMain.NavigatorBar"
        Me.NavigatorBar.ShowDefaultContextMenu = False
        Me.NavigatorBar.Size = New System.Drawing.Size(269, 445)
        Me.NavigatorBar.Style = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle.OutlookNavigationPane
        Me.NavigatorBar.StyleSetName = "Navigator"
        Me.NavigatorBar.TabIndex = 0
        Me.NavigatorBar.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.NavigatorBar.ViewStyle = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarViewStyle.Office2000
        '
        'UltraPanel2
        '
        '
        'UltraPanel2.ClientArea
        '
        Me.UltraPanel2.ClientArea.Controls.Add(Me.Panel1)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.UltraSplitter1)
        Me.UltraPanel2.ClientArea.Controls.Add(Me.UltraPanel1)
        Me.UltraPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraPanel2.Location = New System.Drawing.Point(8, 162)
        Me.UltraPanel2.Name = "UltraPanel2"
        Me.UltraPanel2.Size = New System.Drawing.Size(1432, 569)
        Me.UltraPanel2.TabIndex = 17
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(279, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1153, 569)
        Me.Panel1.TabIndex = 8
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.Location = New System.Drawing.Point(269, 0)
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 269
        Me.UltraSplitter1.Size = New System.Drawing.Size(10, 569)
        Me.UltraSplitter1.TabIndex = 7
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        RibbonTab1.Caption = "Voorzieningen"
        RibbonGroup1.Caption = "Zoeken"
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {TextBoxTool1, ButtonTool1})
        RibbonGroup2.Caption = "Overzichten"
        RibbonGroup2.Settings.CanCollapse = Infragistics.Win.DefaultableBoolean.[True]
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2})
        RibbonTab2.Caption = "Meldingen"
        RibbonTab3.Caption = "Inspecties"
        RibbonTab4.Caption = "Beheer"
        RibbonTab5.Caption = "Voorziening"
        RibbonGroup3.Caption = "Object"
        ButtonTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool5.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool6.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool7.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool8.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool9.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool10.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool11.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool12.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool9, ButtonTool10, ButtonTool11, ButtonTool12})
        RibbonGroup4.Caption = "Bewerken"
        RibbonGroup4.Visible = False
        RibbonGroup5.Caption = "Bestanden"
        ButtonTool13.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool14.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool15.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup5.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool13, ButtonTool14, ButtonTool15})
        RibbonGroup6.Caption = "ribbonGroup1"
        RibbonGroup6.Visible = False
        RibbonTab5.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup3, RibbonGroup4, RibbonGroup5, RibbonGroup6})
        RibbonTab5.Visible = False
        RibbonTab6.Caption = "Inspectie"
        RibbonTab6.Visible = False
        Me.UltraToolbarsManager1.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1, RibbonTab2, RibbonTab3, RibbonTab4, RibbonTab5, RibbonTab6})
        Me.UltraToolbarsManager1.Ribbon.Visible = True
        Me.UltraToolbarsManager1.SettingsKey = "FormMain.UltraToolbarsManager1"
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        PopupMenuTool1.SharedPropsInternal.Caption = "PopupMenuTool1"
        LabelTool1.SharedPropsInternal.Caption = "LabelTool1"
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        TextBoxTool2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance1
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        ButtonTool16.SharedPropsInternal.AppearancesLarge.Appearance = Appearance2
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        ButtonTool16.SharedPropsInternal.AppearancesSmall.Appearance = Appearance3
        ButtonTool16.SharedPropsInternal.Caption = "Opslaan"
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        ButtonTool17.SharedPropsInternal.AppearancesLarge.Appearance = Appearance4
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        ButtonTool17.SharedPropsInternal.AppearancesSmall.Appearance = Appearance5
        ButtonTool17.SharedPropsInternal.Caption = "Wijzig"
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        ButtonTool18.SharedPropsInternal.AppearancesLarge.Appearance = Appearance6
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        ButtonTool18.SharedPropsInternal.AppearancesSmall.Appearance = Appearance7
        ButtonTool18.SharedPropsInternal.Caption = "Relatie toevoegen"
        ButtonTool19.SharedPropsInternal.Caption = "Overzicht 1"
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        ButtonTool20.SharedPropsInternal.AppearancesLarge.Appearance = Appearance8
        ButtonTool20.SharedPropsInternal.Caption = "Verwijder"
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        ButtonTool21.SharedPropsInternal.AppearancesLarge.Appearance = Appearance9
        ButtonTool21.SharedPropsInternal.Caption = "Relatie verwijderen"
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        ButtonTool22.SharedPropsInternal.AppearancesLarge.Appearance = Appearance10
        ButtonTool22.SharedPropsInternal.Caption = "Bekijk op kaart"
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        ButtonTool23.SharedPropsInternal.AppearancesLarge.Appearance = Appearance11
        ButtonTool23.SharedPropsInternal.Caption = "BRL benaming"
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        ButtonTool24.SharedPropsInternal.AppearancesLarge.Appearance = Appearance12
        ButtonTool24.SharedPropsInternal.Caption = "Copy"
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        ButtonTool25.SharedPropsInternal.AppearancesLarge.Appearance = Appearance13
        ButtonTool25.SharedPropsInternal.Caption = "Naar PDF"
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        ButtonTool26.SharedPropsInternal.AppearancesLarge.Appearance = Appearance14
        ButtonTool26.SharedPropsInternal.Caption = "Afdrukken"
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        ButtonTool27.SharedPropsInternal.AppearancesLarge.Appearance = Appearance15
        ButtonTool27.SharedPropsInternal.Caption = "Document toevoegen"
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        ButtonTool28.SharedPropsInternal.AppearancesLarge.Appearance = Appearance16
        ButtonTool28.SharedPropsInternal.Caption = "Gereed"
        ButtonTool29.SharedPropsInternal.Caption = "ButtonTool1"
        Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        ButtonTool30.SharedPropsInternal.AppearancesLarge.Appearance = Appearance17
        ButtonTool30.SharedPropsInternal.Caption = "Afbeelding toevoegen"
        Appearance18.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        ButtonTool31.SharedPropsInternal.AppearancesSmall.Appearance = Appearance18
        ButtonTool31.SharedPropsInternal.Caption = "Zoeken"
        Appearance19.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        ButtonTool32.SharedPropsInternal.AppearancesLarge.Appearance = Appearance19
        ButtonTool32.SharedPropsInternal.Caption = "Gereed"
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, LabelTool1, TextBoxTool2, ButtonTool16, ButtonTool17, ButtonTool18, ButtonTool19, ButtonTool20, ButtonTool21, ButtonTool22, ButtonTool23, ButtonTool24, ButtonTool25, ButtonTool26, ButtonTool27, ButtonTool28, ButtonTool29, ButtonTool30, ButtonTool31, ButtonTool32})
        Me.UltraToolbarsManager1.Visible = False
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1448, 739)
        Me.Controls.Add(Me.UltraPanel2)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormMain"
        Me.Text = "GaldeRia SAM"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.UltraExplorerBarContainerControl1.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.PerformLayout()
        CType(Me.txtSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBarContainerControl2.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl3.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.NavigatorBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NavigatorBar.ResumeLayout(False)
        Me.UltraPanel2.ClientArea.ResumeLayout(False)
        Me.UltraPanel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private WithEvents _MainForm_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _MainForm_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _MainForm_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _MainForm_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents AppStylistRuntime1 As Infragistics.Win.AppStyling.Runtime.AppStylistRuntime
    Private WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Private WithEvents UltraPanel2 As Infragistics.Win.Misc.UltraPanel
    Private WithEvents Panel1 As Infragistics.Win.Misc.UltraPanel
    Private WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Private WithEvents pbLogo As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Private WithEvents NavigatorBar As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents UltraExplorerBarContainerControl1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents dbtnShowOnMap As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents btnCloseSearchWindows As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnObjectsOnMap As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblSearch As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSearch As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraExplorerBarContainerControl2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents UltraExplorerBarContainerControl3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents btnConfiguration As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnGenerateJobs As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnGenerateInspections As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCloseInspections As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRestart As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnConnectionSettings As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnUploadDocument As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnBatchJobs As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnConfigGeneral As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnConfigOHP As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnConfigJobs As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnConfigTickets As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnConfigInspections As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnConfigPassport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNew As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSaveOfflineData As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOfflineData As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents btnGeneralDocuments As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraButton1 As Infragistics.Win.Misc.UltraButton
End Class
