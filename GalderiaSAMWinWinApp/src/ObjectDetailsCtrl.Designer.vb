Partial Class ObjectDetailsCtrl
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Markeer huidige foto als default", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraGridBand16 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn95 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn96 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn97 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim UltraGridBand17 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn98 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn99 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn100 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim Tab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ObjectDetailsCtrl))
        Dim UltraGridBand18 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn101 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn102 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn103 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim UltraGridBand19 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn104 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn105 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn106 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim UltraGridBand20 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn107 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn108 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn109 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("BRL benaming van een pomp kan worden aangepast,  als dat noodzakelijk is voor koppelingen me" & _
                "t leveranciers", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("BRL benaming van een pomp kan worden aangepast,  als dat noodzakelijk is voor koppelingen me" & _
                "t leveranciers", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Print")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("To Printer")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("To PDF")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("To Map")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("To PDF")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("To Printer")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("To Map")
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.txtType = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnDefault = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbObjectSoort = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.btnPrevious = New Infragistics.Win.Misc.UltraButton()
        Me.btnNext = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddImage = New Infragistics.Win.Misc.UltraButton()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.txtBouwjaar = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbObjectType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtKey = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraExplorerBarContainerControl2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.utscStreetview = New Infragistics.Win.UltraWinTabControl.UltraTabStripControl()
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.txtHuisnr = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnShowStreetView = New Infragistics.Win.Misc.UltraButton()
        Me.btnShowMap = New Infragistics.Win.Misc.UltraButton()
        Me.txtPostcode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnAddStraat = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddWijk = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddGemeente = New Infragistics.Win.Misc.UltraButton()
        Me.txtGPSZ = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtGPSY = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtGPSX = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cmbStraat = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbWijk = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbGemeente = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnMaps = New Infragistics.Win.Misc.UltraButton()
        Me.UltraExplorerBarContainerControl4 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraExplorerBarContainerControl3 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.txtRemarks = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraExplorerBarContainerControl5 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.txtNotesServiceDesk = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.btnPumpBRL = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddRelation = New Infragistics.Win.Misc.UltraButton()
        Me.pnlButtons = New Infragistics.Win.Misc.UltraPanel()
        Me.dbtnOutput = New Infragistics.Win.Misc.UltraDropDownButton()
        Me.btnDelete = New Infragistics.Win.Misc.UltraButton()
        Me.btnToPDF = New Infragistics.Win.Misc.UltraButton()
        Me.btnCopy = New Infragistics.Win.Misc.UltraButton()
        Me.btnViewMap = New Infragistics.Win.Misc.UltraButton()
        Me.btnPrint = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddDocuments = New Infragistics.Win.Misc.UltraButton()
        Me.btnEditStart = New Infragistics.Win.Misc.UltraButton()
        Me.btnSave = New Infragistics.Win.Misc.UltraButton()
        Me.btnEditFinish = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddDocumentsFinish = New Infragistics.Win.Misc.UltraButton()
        Me.ebPassPort = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.MapControl1 = New MapControl()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.UltraExplorerBarContainerControl1.SuspendLayout()
        CType(Me.txtType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbObjectSoort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBouwjaar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbObjectType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBarContainerControl2.SuspendLayout()
        CType(Me.utscStreetview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utscStreetview.SuspendLayout()
        Me.UltraTabSharedControlsPage2.SuspendLayout()
        CType(Me.txtHuisnr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPostcode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGPSZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGPSY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGPSX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStraat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbWijk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbGemeente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBarContainerControl3.SuspendLayout()
        CType(Me.txtRemarks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBarContainerControl5.SuspendLayout()
        CType(Me.txtNotesServiceDesk, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButtons.ClientArea.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        CType(Me.ebPassPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ebPassPort.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraExplorerBarContainerControl1
        '
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtType)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.btnDefault)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel8)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbObjectSoort)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.btnPrevious)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.btnNext)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.btnAddImage)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraPictureBox1)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtBouwjaar)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel5)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbObjectType)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel4)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtDescription)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel1)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtKey)
        Me.UltraExplorerBarContainerControl1.Location = New System.Drawing.Point(28, -15)
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        Me.UltraExplorerBarContainerControl1.Size = New System.Drawing.Size(935, 109)
        Me.UltraExplorerBarContainerControl1.TabIndex = 0
        '
        'txtType
        '
        Me.txtType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtType.Location = New System.Drawing.Point(133, 84)
        Me.txtType.Name = "txtType"
        Me.txtType.Size = New System.Drawing.Size(478, 21)
        Me.txtType.StyleSetName = "ControlObjectEditor"
        Me.txtType.TabIndex = 26
        Me.txtType.Tag = "FLU062"
        Me.txtType.Visible = False
        '
        'btnDefault
        '
        Me.btnDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDefault.Location = New System.Drawing.Point(908, 86)
        Me.btnDefault.Name = "btnDefault"
        Me.btnDefault.Size = New System.Drawing.Size(21, 22)
        Me.btnDefault.TabIndex = 25
        Me.btnDefault.Text = "D"
        UltraToolTipInfo5.ToolTipText = "Markeer huidige foto als default"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnDefault, UltraToolTipInfo5)
        '
        'UltraLabel8
        '
        Me.UltraLabel8.Location = New System.Drawing.Point(0, 59)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(100, 18)
        Me.UltraLabel8.TabIndex = 24
        Me.UltraLabel8.Text = "Soort"
        '
        'cmbObjectSoort
        '
        Me.cmbObjectSoort.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbObjectSoort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        UltraGridColumn95.Header.VisiblePosition = 0
        UltraGridColumn95.Hidden = True
        UltraGridColumn96.Header.Caption = "Code"
        UltraGridColumn96.Header.VisiblePosition = 1
        UltraGridColumn97.Header.Caption = "Omschrijving"
        UltraGridColumn97.Header.VisiblePosition = 2
        UltraGridBand16.Columns.AddRange(New Object() {UltraGridColumn95, UltraGridColumn96, UltraGridColumn97})
        Me.cmbObjectSoort.DisplayLayout.BandsSerializer.Add(UltraGridBand16)
        Me.cmbObjectSoort.LimitToList = True
        Me.cmbObjectSoort.Location = New System.Drawing.Point(133, 55)
        Me.cmbObjectSoort.Name = "cmbObjectSoort"
        Me.cmbObjectSoort.Size = New System.Drawing.Size(478, 22)
        Me.cmbObjectSoort.StyleSetName = "ControlObjectEditor"
        Me.cmbObjectSoort.TabIndex = 3
        Me.cmbObjectSoort.Tag = "FLD006"
        '
        'btnPrevious
        '
        Me.btnPrevious.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrevious.Location = New System.Drawing.Point(907, 59)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(21, 22)
        Me.btnPrevious.TabIndex = 7
        Me.btnPrevious.Text = "<"
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.Location = New System.Drawing.Point(907, 32)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(21, 22)
        Me.btnNext.TabIndex = 6
        Me.btnNext.Text = ">"
        '
        'btnAddImage
        '
        Me.btnAddImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddImage.Location = New System.Drawing.Point(907, 5)
        Me.btnAddImage.Name = "btnAddImage"
        Me.btnAddImage.Size = New System.Drawing.Size(21, 22)
        Me.btnAddImage.TabIndex = 5
        Me.btnAddImage.Text = "+"
        '
        'UltraPictureBox1
        '
        Me.UltraPictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(644, 0)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(258, 106)
        Me.UltraPictureBox1.TabIndex = 8
        '
        'txtBouwjaar
        '
        Me.txtBouwjaar.Location = New System.Drawing.Point(314, 0)
        Me.txtBouwjaar.Name = "txtBouwjaar"
        Me.txtBouwjaar.Size = New System.Drawing.Size(93, 21)
        Me.txtBouwjaar.StyleSetName = "ControlObjectEditor"
        Me.txtBouwjaar.TabIndex = 1
        Me.txtBouwjaar.Tag = "FLD013"
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Location = New System.Drawing.Point(0, 87)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(100, 18)
        Me.UltraLabel5.TabIndex = 17
        Me.UltraLabel5.Text = "Type"
        '
        'cmbObjectType
        '
        Me.cmbObjectType.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbObjectType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        UltraGridColumn98.Header.VisiblePosition = 0
        UltraGridColumn98.Hidden = True
        UltraGridColumn99.Header.Caption = "Code"
        UltraGridColumn99.Header.VisiblePosition = 1
        UltraGridColumn99.Hidden = True
        UltraGridColumn100.Header.Caption = "Omschrijving"
        UltraGridColumn100.Header.VisiblePosition = 2
        UltraGridBand17.Columns.AddRange(New Object() {UltraGridColumn98, UltraGridColumn99, UltraGridColumn100})
        Me.cmbObjectType.DisplayLayout.BandsSerializer.Add(UltraGridBand17)
        Me.cmbObjectType.LimitToList = True
        Me.cmbObjectType.Location = New System.Drawing.Point(133, 83)
        Me.cmbObjectType.Name = "cmbObjectType"
        Me.cmbObjectType.ReadOnly = True
        Me.cmbObjectType.Size = New System.Drawing.Size(478, 22)
        Me.cmbObjectType.StyleSetName = "ControlObjectEditor"
        Me.cmbObjectType.TabIndex = 4
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Location = New System.Drawing.Point(240, 4)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(68, 23)
        Me.UltraLabel4.TabIndex = 15
        Me.UltraLabel4.Text = "Bouwjaar"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(0, 32)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 13
        Me.UltraLabel2.Text = "Omschrijving"
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(133, 28)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(478, 21)
        Me.txtDescription.StyleSetName = "ControlObjectEditor"
        Me.txtDescription.TabIndex = 2
        Me.txtDescription.Tag = "FLD_OM"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(0, 4)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel1.TabIndex = 11
        Me.UltraLabel1.Text = "Code"
        '
        'txtKey
        '
        Me.txtKey.Location = New System.Drawing.Point(133, 0)
        Me.txtKey.Name = "txtKey"
        Me.txtKey.Size = New System.Drawing.Size(100, 21)
        Me.txtKey.StyleSetName = "ControlObjectEditor"
        Me.txtKey.TabIndex = 0
        Me.txtKey.Tag = "FLD_ID"
        '
        'UltraExplorerBarContainerControl2
        '
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.utscStreetview)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.txtHuisnr)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.UltraLabel14)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.btnShowStreetView)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.btnShowMap)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.txtPostcode)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.UltraLabel13)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.btnAddStraat)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.btnAddWijk)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.btnAddGemeente)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.txtGPSZ)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.UltraLabel10)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.txtGPSY)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.UltraLabel9)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.txtGPSX)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.cmbStraat)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.UltraLabel7)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.cmbWijk)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.UltraLabel6)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.cmbGemeente)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.UltraLabel3)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.UltraLabel12)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.btnMaps)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.MapControl1)
        Me.UltraExplorerBarContainerControl2.Location = New System.Drawing.Point(28, 151)
        Me.UltraExplorerBarContainerControl2.Name = "UltraExplorerBarContainerControl2"
        Me.UltraExplorerBarContainerControl2.Size = New System.Drawing.Size(935, 201)
        Me.UltraExplorerBarContainerControl2.TabIndex = 0
        '
        'utscStreetview
        '
        Me.utscStreetview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utscStreetview.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.utscStreetview.Location = New System.Drawing.Point(644, 0)
        Me.utscStreetview.Name = "utscStreetview"
        Me.utscStreetview.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.UltraPictureBox2})
        Me.utscStreetview.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.utscStreetview.Size = New System.Drawing.Size(284, 193)
        Me.utscStreetview.StyleSetName = "ControlTabStripObject"
        Me.utscStreetview.TabIndex = 35
        Tab1.Key = "N"
        Tab1.Text = "Noord"
        Tab2.Key = "O"
        Tab2.Text = "Oost"
        Tab3.Key = "Z"
        Tab3.Text = "Zuid"
        Tab4.Key = "W"
        Tab4.Text = "West"
        Tab5.Key = "SV"
        Tab5.Text = "Street View"
        Me.utscStreetview.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Tab1, Tab2, Tab3, Tab4, Tab5})
        Me.utscStreetview.Visible = False
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Controls.Add(Me.UltraPictureBox2)
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(280, 167)
        '
        'UltraPictureBox2
        '
        Me.UltraPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraPictureBox2.Image = CType(resources.GetObject("UltraPictureBox2.Image"), Object)
        Me.UltraPictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.UltraPictureBox2.Name = "UltraPictureBox2"
        Me.UltraPictureBox2.Size = New System.Drawing.Size(280, 167)
        Me.UltraPictureBox2.TabIndex = 9
        '
        'txtHuisnr
        '
        Me.txtHuisnr.Location = New System.Drawing.Point(314, 0)
        Me.txtHuisnr.Name = "txtHuisnr"
        Me.txtHuisnr.Size = New System.Drawing.Size(93, 21)
        Me.txtHuisnr.StyleSetName = "ControlObjectEditor"
        Me.txtHuisnr.TabIndex = 1
        Me.txtHuisnr.Tag = "FLU001"
        '
        'UltraLabel14
        '
        Me.UltraLabel14.Location = New System.Drawing.Point(240, 4)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(68, 23)
        Me.UltraLabel14.TabIndex = 39
        Me.UltraLabel14.Text = "Huisnummer"
        '
        'btnShowStreetView
        '
        Me.btnShowStreetView.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnShowStreetView.Location = New System.Drawing.Point(545, 1)
        Me.btnShowStreetView.Name = "btnShowStreetView"
        Me.btnShowStreetView.Size = New System.Drawing.Size(93, 22)
        Me.btnShowStreetView.TabIndex = 37
        Me.btnShowStreetView.Text = "Street View"
        Me.btnShowStreetView.Visible = False
        '
        'btnShowMap
        '
        Me.btnShowMap.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnShowMap.Location = New System.Drawing.Point(545, 1)
        Me.btnShowMap.Name = "btnShowMap"
        Me.btnShowMap.Size = New System.Drawing.Size(93, 22)
        Me.btnShowMap.TabIndex = 36
        Me.btnShowMap.Text = "Kaart"
        Me.btnShowMap.Visible = False
        '
        'txtPostcode
        '
        Me.txtPostcode.Location = New System.Drawing.Point(133, 0)
        Me.txtPostcode.Name = "txtPostcode"
        Me.txtPostcode.Size = New System.Drawing.Size(93, 21)
        Me.txtPostcode.StyleSetName = "ControlObjectEditor"
        Me.txtPostcode.TabIndex = 0
        Me.txtPostcode.Tag = "FLU006"
        '
        'UltraLabel13
        '
        Me.UltraLabel13.Location = New System.Drawing.Point(0, 3)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel13.TabIndex = 26
        Me.UltraLabel13.Text = "Postcode"
        '
        'btnAddStraat
        '
        Me.btnAddStraat.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddStraat.Location = New System.Drawing.Point(617, 84)
        Me.btnAddStraat.Name = "btnAddStraat"
        Me.btnAddStraat.Size = New System.Drawing.Size(21, 22)
        Me.btnAddStraat.TabIndex = 32
        Me.btnAddStraat.Text = "+"
        '
        'btnAddWijk
        '
        Me.btnAddWijk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddWijk.Location = New System.Drawing.Point(617, 55)
        Me.btnAddWijk.Name = "btnAddWijk"
        Me.btnAddWijk.Size = New System.Drawing.Size(21, 22)
        Me.btnAddWijk.TabIndex = 31
        Me.btnAddWijk.Text = "+"
        '
        'btnAddGemeente
        '
        Me.btnAddGemeente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddGemeente.Location = New System.Drawing.Point(617, 27)
        Me.btnAddGemeente.Name = "btnAddGemeente"
        Me.btnAddGemeente.Size = New System.Drawing.Size(21, 22)
        Me.btnAddGemeente.TabIndex = 30
        Me.btnAddGemeente.Text = "+"
        '
        'txtGPSZ
        '
        Me.txtGPSZ.Location = New System.Drawing.Point(538, 113)
        Me.txtGPSZ.Name = "txtGPSZ"
        Me.txtGPSZ.Size = New System.Drawing.Size(100, 21)
        Me.txtGPSZ.StyleSetName = "ControlObjectEditor"
        Me.txtGPSZ.TabIndex = 7
        Me.txtGPSZ.Tag = "FLU005"
        Me.txtGPSZ.Visible = False
        '
        'UltraLabel10
        '
        Me.UltraLabel10.Location = New System.Drawing.Point(265, 117)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(71, 23)
        Me.UltraLabel10.TabIndex = 25
        Me.UltraLabel10.Text = "GPS Y (Lon.)"
        '
        'txtGPSY
        '
        Me.txtGPSY.Location = New System.Drawing.Point(339, 113)
        Me.txtGPSY.Name = "txtGPSY"
        Me.txtGPSY.Size = New System.Drawing.Size(126, 21)
        Me.txtGPSY.StyleSetName = "ControlObjectEditor"
        Me.txtGPSY.TabIndex = 6
        Me.txtGPSY.Tag = "FLU004"
        '
        'UltraLabel9
        '
        Me.UltraLabel9.Location = New System.Drawing.Point(0, 117)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(75, 23)
        Me.UltraLabel9.TabIndex = 23
        Me.UltraLabel9.Text = "GPS X (Lat.)"
        '
        'txtGPSX
        '
        Me.txtGPSX.Location = New System.Drawing.Point(133, 113)
        Me.txtGPSX.Name = "txtGPSX"
        Me.txtGPSX.Size = New System.Drawing.Size(126, 21)
        Me.txtGPSX.StyleSetName = "ControlObjectEditor"
        Me.txtGPSX.TabIndex = 5
        Me.txtGPSX.Tag = "FLU003"
        '
        'cmbStraat
        '
        Me.cmbStraat.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbStraat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        UltraGridColumn101.Header.VisiblePosition = 0
        UltraGridColumn101.Hidden = True
        UltraGridColumn102.Header.Caption = "Code"
        UltraGridColumn102.Header.VisiblePosition = 1
        UltraGridColumn103.Header.Caption = "Omschrijving"
        UltraGridColumn103.Header.VisiblePosition = 2
        UltraGridBand18.Columns.AddRange(New Object() {UltraGridColumn101, UltraGridColumn102, UltraGridColumn103})
        Me.cmbStraat.DisplayLayout.BandsSerializer.Add(UltraGridBand18)
        Me.cmbStraat.LimitToList = True
        Me.cmbStraat.Location = New System.Drawing.Point(133, 84)
        Me.cmbStraat.Name = "cmbStraat"
        Me.cmbStraat.Size = New System.Drawing.Size(478, 22)
        Me.cmbStraat.StyleSetName = "ControlObjectEditor"
        Me.cmbStraat.TabIndex = 4
        Me.cmbStraat.Tag = "FLD003"
        '
        'UltraLabel7
        '
        Me.UltraLabel7.Location = New System.Drawing.Point(0, 88)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel7.TabIndex = 20
        Me.UltraLabel7.Text = "Straat"
        '
        'cmbWijk
        '
        Me.cmbWijk.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbWijk.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        UltraGridColumn104.Header.VisiblePosition = 0
        UltraGridColumn104.Hidden = True
        UltraGridColumn105.Header.Caption = "Code"
        UltraGridColumn105.Header.VisiblePosition = 1
        UltraGridColumn106.Header.Caption = "Omschrijving"
        UltraGridColumn106.Header.VisiblePosition = 2
        UltraGridBand19.Columns.AddRange(New Object() {UltraGridColumn104, UltraGridColumn105, UltraGridColumn106})
        Me.cmbWijk.DisplayLayout.BandsSerializer.Add(UltraGridBand19)
        Me.cmbWijk.LimitToList = True
        Me.cmbWijk.Location = New System.Drawing.Point(133, 55)
        Me.cmbWijk.Name = "cmbWijk"
        Me.cmbWijk.Size = New System.Drawing.Size(478, 22)
        Me.cmbWijk.StyleSetName = "ControlObjectEditor"
        Me.cmbWijk.TabIndex = 3
        Me.cmbWijk.Tag = "FLD002"
        '
        'UltraLabel6
        '
        Me.UltraLabel6.Location = New System.Drawing.Point(0, 59)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel6.TabIndex = 18
        Me.UltraLabel6.Text = "Wijk"
        '
        'cmbGemeente
        '
        Me.cmbGemeente.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbGemeente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        UltraGridColumn107.Header.VisiblePosition = 0
        UltraGridColumn107.Hidden = True
        UltraGridColumn108.Header.Caption = "Code"
        UltraGridColumn108.Header.VisiblePosition = 1
        UltraGridColumn109.Header.Caption = "Omschrijving"
        UltraGridColumn109.Header.VisiblePosition = 2
        UltraGridBand20.Columns.AddRange(New Object() {UltraGridColumn107, UltraGridColumn108, UltraGridColumn109})
        Me.cmbGemeente.DisplayLayout.BandsSerializer.Add(UltraGridBand20)
        Me.cmbGemeente.LimitToList = True
        Me.cmbGemeente.Location = New System.Drawing.Point(133, 27)
        Me.cmbGemeente.Name = "cmbGemeente"
        Me.cmbGemeente.Size = New System.Drawing.Size(478, 22)
        Me.cmbGemeente.StyleSetName = "ControlObjectEditor"
        Me.cmbGemeente.TabIndex = 2
        Me.cmbGemeente.Tag = "FLD001"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Location = New System.Drawing.Point(0, 31)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel3.TabIndex = 16
        Me.UltraLabel3.Text = "Plaats"
        '
        'UltraLabel12
        '
        Me.UltraLabel12.Location = New System.Drawing.Point(474, 117)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(68, 23)
        Me.UltraLabel12.TabIndex = 29
        Me.UltraLabel12.Text = "GPS Z"
        Me.UltraLabel12.Visible = False
        '
        'btnMaps
        '
        Me.btnMaps.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMaps.Location = New System.Drawing.Point(741, 89)
        Me.btnMaps.Name = "btnMaps"
        Me.btnMaps.Size = New System.Drawing.Size(120, 22)
        Me.btnMaps.TabIndex = 33
        Me.btnMaps.Text = "Kies locatie op kaart"
        Me.btnMaps.Visible = False
        '
        'UltraExplorerBarContainerControl4
        '
        Me.UltraExplorerBarContainerControl4.Location = New System.Drawing.Point(28, 409)
        Me.UltraExplorerBarContainerControl4.Name = "UltraExplorerBarContainerControl4"
        Me.UltraExplorerBarContainerControl4.Size = New System.Drawing.Size(935, 87)
        Me.UltraExplorerBarContainerControl4.TabIndex = 2
        '
        'UltraExplorerBarContainerControl3
        '
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.txtRemarks)
        Me.UltraExplorerBarContainerControl3.Location = New System.Drawing.Point(28, 414)
        Me.UltraExplorerBarContainerControl3.Name = "UltraExplorerBarContainerControl3"
        Me.UltraExplorerBarContainerControl3.Size = New System.Drawing.Size(935, 0)
        Me.UltraExplorerBarContainerControl3.TabIndex = 1
        Me.UltraExplorerBarContainerControl3.Visible = False
        '
        'txtRemarks
        '
        Me.txtRemarks.AcceptsReturn = True
        Me.txtRemarks.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRemarks.Location = New System.Drawing.Point(0, 3)
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(928, 117)
        Me.txtRemarks.StyleSetName = "ControlObjectEditor"
        Me.txtRemarks.TabIndex = 27
        Me.txtRemarks.Tag = "FLD014"
        '
        'UltraExplorerBarContainerControl5
        '
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.txtNotesServiceDesk)
        Me.UltraExplorerBarContainerControl5.Location = New System.Drawing.Point(28, 453)
        Me.UltraExplorerBarContainerControl5.Name = "UltraExplorerBarContainerControl5"
        Me.UltraExplorerBarContainerControl5.Size = New System.Drawing.Size(935, 0)
        Me.UltraExplorerBarContainerControl5.TabIndex = 3
        Me.UltraExplorerBarContainerControl5.Visible = False
        '
        'txtNotesServiceDesk
        '
        Me.txtNotesServiceDesk.AcceptsReturn = True
        Me.txtNotesServiceDesk.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNotesServiceDesk.Location = New System.Drawing.Point(0, 3)
        Me.txtNotesServiceDesk.Multiline = True
        Me.txtNotesServiceDesk.Name = "txtNotesServiceDesk"
        Me.txtNotesServiceDesk.Size = New System.Drawing.Size(928, 116)
        Me.txtNotesServiceDesk.StyleSetName = "ControlObjectEditor"
        Me.txtNotesServiceDesk.TabIndex = 29
        Me.txtNotesServiceDesk.Tag = ""
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'btnPumpBRL
        '
        Me.btnPumpBRL.Location = New System.Drawing.Point(676, 6)
        Me.btnPumpBRL.Name = "btnPumpBRL"
        Me.btnPumpBRL.Size = New System.Drawing.Size(97, 29)
        Me.btnPumpBRL.TabIndex = 11
        Me.btnPumpBRL.Text = "BRL benaming"
        UltraToolTipInfo14.ToolTipText = "BRL benaming van een pomp kan worden aangepast,  als dat noodzakelijk is voor kop" & _
            "pelingen met leveranciers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnPumpBRL, UltraToolTipInfo14)
        Me.btnPumpBRL.Visible = False
        '
        'btnAddRelation
        '
        Me.btnAddRelation.Location = New System.Drawing.Point(779, 6)
        Me.btnAddRelation.Name = "btnAddRelation"
        Me.btnAddRelation.Size = New System.Drawing.Size(110, 29)
        Me.btnAddRelation.TabIndex = 12
        Me.btnAddRelation.Text = "Relatie toevoegen"
        UltraToolTipInfo15.ToolTipText = "BRL benaming van een pomp kan worden aangepast,  als dat noodzakelijk is voor kop" & _
            "pelingen met leveranciers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnAddRelation, UltraToolTipInfo15)
        Me.btnAddRelation.Visible = False
        '
        'pnlButtons
        '
        '
        'pnlButtons.ClientArea
        '
        Me.pnlButtons.ClientArea.Controls.Add(Me.dbtnOutput)
        Me.pnlButtons.ClientArea.Controls.Add(Me.btnAddRelation)
        Me.pnlButtons.ClientArea.Controls.Add(Me.btnPumpBRL)
        Me.pnlButtons.ClientArea.Controls.Add(Me.btnDelete)
        Me.pnlButtons.ClientArea.Controls.Add(Me.btnToPDF)
        Me.pnlButtons.ClientArea.Controls.Add(Me.btnCopy)
        Me.pnlButtons.ClientArea.Controls.Add(Me.btnViewMap)
        Me.pnlButtons.ClientArea.Controls.Add(Me.btnPrint)
        Me.pnlButtons.ClientArea.Controls.Add(Me.btnAddDocuments)
        Me.pnlButtons.ClientArea.Controls.Add(Me.btnEditStart)
        Me.pnlButtons.ClientArea.Controls.Add(Me.btnSave)
        Me.pnlButtons.ClientArea.Controls.Add(Me.btnEditFinish)
        Me.pnlButtons.ClientArea.Controls.Add(Me.btnAddDocumentsFinish)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(0, 597)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(1001, 42)
        Me.pnlButtons.TabIndex = 48
        '
        'dbtnOutput
        '
        Me.dbtnOutput.Location = New System.Drawing.Point(290, 6)
        Me.dbtnOutput.Name = "dbtnOutput"
        Me.dbtnOutput.PopupItemKey = "Print"
        Me.dbtnOutput.PopupItemProvider = Me.UltraToolbarsManager1
        Me.dbtnOutput.Size = New System.Drawing.Size(96, 29)
        Me.dbtnOutput.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.DropDownButtonOnly
        Me.dbtnOutput.TabIndex = 15
        Me.dbtnOutput.Text = "Afdrukken"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(198, 6)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(86, 29)
        Me.btnDelete.TabIndex = 9
        Me.btnDelete.Text = "Verwijderen"
        '
        'btnToPDF
        '
        Me.btnToPDF.Location = New System.Drawing.Point(290, 6)
        Me.btnToPDF.Name = "btnToPDF"
        Me.btnToPDF.Size = New System.Drawing.Size(86, 29)
        Me.btnToPDF.TabIndex = 8
        Me.btnToPDF.Text = "Naar PDF"
        Me.btnToPDF.Visible = False
        '
        'btnCopy
        '
        Me.btnCopy.Location = New System.Drawing.Point(106, 6)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(86, 29)
        Me.btnCopy.TabIndex = 7
        Me.btnCopy.Text = "Kopieëren"
        '
        'btnViewMap
        '
        Me.btnViewMap.Location = New System.Drawing.Point(290, 6)
        Me.btnViewMap.Name = "btnViewMap"
        Me.btnViewMap.Size = New System.Drawing.Size(96, 29)
        Me.btnViewMap.TabIndex = 6
        Me.btnViewMap.Text = "Bekijk op kaart"
        Me.btnViewMap.Visible = False
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(290, 6)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(86, 29)
        Me.btnPrint.TabIndex = 5
        Me.btnPrint.Text = "Afdrukken"
        Me.btnPrint.Visible = False
        '
        'btnAddDocuments
        '
        Me.btnAddDocuments.Location = New System.Drawing.Point(392, 6)
        Me.btnAddDocuments.Name = "btnAddDocuments"
        Me.btnAddDocuments.Size = New System.Drawing.Size(136, 29)
        Me.btnAddDocuments.TabIndex = 2
        Me.btnAddDocuments.Text = "Documenten toevoegen"
        '
        'btnEditStart
        '
        Me.btnEditStart.Location = New System.Drawing.Point(14, 6)
        Me.btnEditStart.Name = "btnEditStart"
        Me.btnEditStart.Size = New System.Drawing.Size(86, 29)
        Me.btnEditStart.TabIndex = 1
        Me.btnEditStart.Text = "Wijzigen"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(14, 6)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(86, 29)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = "Opslaan"
        Me.btnSave.Visible = False
        '
        'btnEditFinish
        '
        Me.btnEditFinish.Location = New System.Drawing.Point(14, 6)
        Me.btnEditFinish.Name = "btnEditFinish"
        Me.btnEditFinish.Size = New System.Drawing.Size(86, 29)
        Me.btnEditFinish.TabIndex = 13
        Me.btnEditFinish.Text = "Gereed"
        Me.btnEditFinish.Visible = False
        '
        'btnAddDocumentsFinish
        '
        Me.btnAddDocumentsFinish.Location = New System.Drawing.Point(534, 6)
        Me.btnAddDocumentsFinish.Name = "btnAddDocumentsFinish"
        Me.btnAddDocumentsFinish.Size = New System.Drawing.Size(136, 29)
        Me.btnAddDocumentsFinish.TabIndex = 14
        Me.btnAddDocumentsFinish.Text = "Documenten gereed"
        '
        'ebPassPort
        '
        Me.ebPassPort.Controls.Add(Me.UltraExplorerBarContainerControl1)
        Me.ebPassPort.Controls.Add(Me.UltraExplorerBarContainerControl2)
        Me.ebPassPort.Controls.Add(Me.UltraExplorerBarContainerControl3)
        Me.ebPassPort.Controls.Add(Me.UltraExplorerBarContainerControl4)
        Me.ebPassPort.Controls.Add(Me.UltraExplorerBarContainerControl5)
        Me.ebPassPort.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarGroup1.Container = Me.UltraExplorerBarContainerControl1
        UltraExplorerBarGroup1.Key = "Object"
        Appearance21.BorderAlpha = Infragistics.Win.Alpha.Transparent
        UltraExplorerBarGroup1.Settings.AppearancesSmall.Appearance = Appearance21
        UltraExplorerBarGroup1.Settings.ContainerHeight = 109
        UltraExplorerBarGroup1.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup1.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup1.Text = "Voorziening"
        UltraExplorerBarGroup2.Container = Me.UltraExplorerBarContainerControl2
        UltraExplorerBarGroup2.Key = "Location"
        UltraExplorerBarGroup2.Settings.ContainerHeight = 201
        UltraExplorerBarGroup2.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup2.Text = "Locatie"
        UltraExplorerBarGroup3.Container = Me.UltraExplorerBarContainerControl4
        UltraExplorerBarGroup3.Key = "Relations"
        UltraExplorerBarGroup3.Settings.ContainerHeight = 87
        UltraExplorerBarGroup3.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup3.Text = "Relaties met"
        UltraExplorerBarGroup4.Container = Me.UltraExplorerBarContainerControl3
        UltraExplorerBarGroup4.Expanded = False
        UltraExplorerBarGroup4.Key = "Remarks"
        UltraExplorerBarGroup4.Settings.ContainerHeight = 120
        UltraExplorerBarGroup4.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup4.Text = "Opmerkingen"
        UltraExplorerBarGroup5.Container = Me.UltraExplorerBarContainerControl5
        UltraExplorerBarGroup5.Expanded = False
        UltraExplorerBarGroup5.Key = "Servicedesk"
        UltraExplorerBarGroup5.Settings.ContainerHeight = 124
        UltraExplorerBarGroup5.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup5.Text = "Opmerkingen Servicedesk"
        UltraExplorerBarGroup5.Visible = False
        Me.ebPassPort.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2, UltraExplorerBarGroup3, UltraExplorerBarGroup4, UltraExplorerBarGroup5})
        Me.ebPassPort.Location = New System.Drawing.Point(0, 0)
        Me.ebPassPort.Name = "ebPassPort"
        Me.ebPassPort.ShowDefaultContextMenu = False
        Me.ebPassPort.Size = New System.Drawing.Size(1001, 597)
        Me.ebPassPort.TabIndex = 49
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(254, 165)
        '
        '_ObjectDetailsCtrl_Toolbars_Dock_Area_Left
        '
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Left.Name = "_ObjectDetailsCtrl_Toolbars_Dock_Area_Left"
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 639)
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ObjectDetailsCtrl_Toolbars_Dock_Area_Right
        '
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1001, 0)
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Right.Name = "_ObjectDetailsCtrl_Toolbars_Dock_Area_Right"
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 639)
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ObjectDetailsCtrl_Toolbars_Dock_Area_Top
        '
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Top.Name = "_ObjectDetailsCtrl_Toolbars_Dock_Area_Top"
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1001, 0)
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ObjectDetailsCtrl_Toolbars_Dock_Area_Bottom
        '
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 639)
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Bottom.Name = "_ObjectDetailsCtrl_Toolbars_Dock_Area_Bottom"
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1001, 0)
        Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'MapControl1
        '
        Me.MapControl1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MapControl1.Location = New System.Drawing.Point(644, 0)
        Me.MapControl1.Name = "MapControl1"
        Me.MapControl1.Size = New System.Drawing.Size(284, 193)
        Me.MapControl1.TabIndex = 34
        Me.MapControl1.Visible = False
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        PopupMenuTool1.SharedPropsInternal.Caption = "Afdrukken"
        PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool6, ButtonTool7, ButtonTool8})
        ButtonTool9.SharedPropsInternal.Caption = "Naar PDF"
        ButtonTool10.SharedPropsInternal.Caption = "Naar printer"
        ButtonTool11.SharedPropsInternal.Caption = "Op kaart"
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, ButtonTool9, ButtonTool10, ButtonTool11})
        '
        'ObjectDetailsCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ebPassPort)
        Me.Controls.Add(Me.pnlButtons)
        Me.Controls.Add(Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._ObjectDetailsCtrl_Toolbars_Dock_Area_Top)
        Me.Name = "ObjectDetailsCtrl"
        Me.Size = New System.Drawing.Size(1001, 639)
        Me.UltraExplorerBarContainerControl1.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.PerformLayout()
        CType(Me.txtType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbObjectSoort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBouwjaar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbObjectType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBarContainerControl2.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl2.PerformLayout()
        CType(Me.utscStreetview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utscStreetview.ResumeLayout(False)
        Me.UltraTabSharedControlsPage2.ResumeLayout(False)
        CType(Me.txtHuisnr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPostcode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGPSZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGPSY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGPSX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStraat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbWijk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbGemeente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBarContainerControl3.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl3.PerformLayout()
        CType(Me.txtRemarks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBarContainerControl5.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl5.PerformLayout()
        CType(Me.txtNotesServiceDesk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButtons.ClientArea.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        CType(Me.ebPassPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ebPassPort.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
