Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinTabControl

Partial Class ObjectDetailsCivielCtrl
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ObjectDetailsCtrl))
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim UltraGridBand4 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim UltraGridBand5 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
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
        Me.MapControl1 = New MapControl()
        Me.utscStreetview = New Infragistics.Win.UltraWinTabControl.UltraTabStripControl()
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraExplorerBarContainerControl3 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.txtRemarks = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.btnDelete = New Infragistics.Win.Misc.UltraButton()
        Me.btnToPDF = New Infragistics.Win.Misc.UltraButton()
        Me.btnCopy = New Infragistics.Win.Misc.UltraButton()
        Me.btnViewMap = New Infragistics.Win.Misc.UltraButton()
        Me.btnPrint = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddDocuments = New Infragistics.Win.Misc.UltraButton()
        Me.btnChange = New Infragistics.Win.Misc.UltraButton()
        Me.btnSave = New Infragistics.Win.Misc.UltraButton()
        Me.ebPassPort = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraExplorerBarContainerControl1.SuspendLayout()
        CType(Me.cmbObjectSoort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBouwjaar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbObjectType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBarContainerControl2.SuspendLayout()
        CType(Me.txtHuisnr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPostcode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGPSZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGPSY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGPSX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStraat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbWijk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbGemeente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utscStreetview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utscStreetview.SuspendLayout()
        Me.UltraTabSharedControlsPage2.SuspendLayout()
        Me.UltraExplorerBarContainerControl3.SuspendLayout()
        CType(Me.txtRemarks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.ebPassPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ebPassPort.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraExplorerBarContainerControl1
        '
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
        Me.UltraExplorerBarContainerControl1.Location = New System.Drawing.Point(28, 47)
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        Me.UltraExplorerBarContainerControl1.Size = New System.Drawing.Size(935, 109)
        Me.UltraExplorerBarContainerControl1.TabIndex = 0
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
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.Caption = "Code"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn3.Header.Caption = "Omschrijving"
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3})
        Me.cmbObjectSoort.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.cmbObjectSoort.LimitToList = True
        Me.cmbObjectSoort.Location = New System.Drawing.Point(133, 55)
        Me.cmbObjectSoort.Name = "cmbObjectSoort"
        Me.cmbObjectSoort.Size = New System.Drawing.Size(478, 22)
        Me.cmbObjectSoort.StyleSetName = "ControlObjectEditor"
        Me.cmbObjectSoort.TabIndex = 4
        Me.cmbObjectSoort.Tag = "FLD006"
        '
        'btnPrevious
        '
        Me.btnPrevious.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrevious.Location = New System.Drawing.Point(907, 64)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(21, 22)
        Me.btnPrevious.TabIndex = 7
        Me.btnPrevious.Text = "<"
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.Location = New System.Drawing.Point(907, 36)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(21, 22)
        Me.btnNext.TabIndex = 6
        Me.btnNext.Text = ">"
        '
        'btnAddImage
        '
        Me.btnAddImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddImage.Location = New System.Drawing.Point(907, 11)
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
        UltraGridColumn4.Header.VisiblePosition = 0
        UltraGridColumn4.Hidden = True
        UltraGridColumn5.Header.Caption = "Code"
        UltraGridColumn5.Header.VisiblePosition = 1
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Header.Caption = "Omschrijving"
        UltraGridColumn6.Header.VisiblePosition = 2
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn4, UltraGridColumn5, UltraGridColumn6})
        Me.cmbObjectType.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.cmbObjectType.LimitToList = True
        Me.cmbObjectType.Location = New System.Drawing.Point(133, 83)
        Me.cmbObjectType.Name = "cmbObjectType"
        Me.cmbObjectType.ReadOnly = True
        Me.cmbObjectType.Size = New System.Drawing.Size(478, 22)
        Me.cmbObjectType.StyleSetName = "ControlObjectEditor"
        Me.cmbObjectType.TabIndex = 3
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
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.utscStreetview)
        Me.UltraExplorerBarContainerControl2.Location = New System.Drawing.Point(28, 213)
        Me.UltraExplorerBarContainerControl2.Name = "UltraExplorerBarContainerControl2"
        Me.UltraExplorerBarContainerControl2.Size = New System.Drawing.Size(935, 201)
        Me.UltraExplorerBarContainerControl2.TabIndex = 0
        '
        'txtHuisnr
        '
        Me.txtHuisnr.Location = New System.Drawing.Point(314, 0)
        Me.txtHuisnr.Name = "txtHuisnr"
        Me.txtHuisnr.Size = New System.Drawing.Size(93, 21)
        Me.txtHuisnr.StyleSetName = "ControlObjectEditor"
        Me.txtHuisnr.TabIndex = 38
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
        Me.btnShowStreetView.Location = New System.Drawing.Point(546, 1)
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
        Me.txtPostcode.TabIndex = 2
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
        Me.txtGPSZ.TabIndex = 5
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
        Me.txtGPSY.TabIndex = 4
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
        Me.txtGPSX.TabIndex = 3
        Me.txtGPSX.Tag = "FLU003"
        '
        'cmbStraat
        '
        Me.cmbStraat.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbStraat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        UltraGridColumn7.Header.VisiblePosition = 0
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.Header.Caption = "Code"
        UltraGridColumn8.Header.VisiblePosition = 1
        UltraGridColumn9.Header.Caption = "Omschrijving"
        UltraGridColumn9.Header.VisiblePosition = 2
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn7, UltraGridColumn8, UltraGridColumn9})
        Me.cmbStraat.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.cmbStraat.LimitToList = True
        Me.cmbStraat.Location = New System.Drawing.Point(133, 84)
        Me.cmbStraat.Name = "cmbStraat"
        Me.cmbStraat.Size = New System.Drawing.Size(478, 22)
        Me.cmbStraat.StyleSetName = "ControlObjectEditor"
        Me.cmbStraat.TabIndex = 2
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
        UltraGridColumn10.Header.VisiblePosition = 0
        UltraGridColumn10.Hidden = True
        UltraGridColumn11.Header.Caption = "Code"
        UltraGridColumn11.Header.VisiblePosition = 1
        UltraGridColumn12.Header.Caption = "Omschrijving"
        UltraGridColumn12.Header.VisiblePosition = 2
        UltraGridBand4.Columns.AddRange(New Object() {UltraGridColumn10, UltraGridColumn11, UltraGridColumn12})
        Me.cmbWijk.DisplayLayout.BandsSerializer.Add(UltraGridBand4)
        Me.cmbWijk.LimitToList = True
        Me.cmbWijk.Location = New System.Drawing.Point(133, 55)
        Me.cmbWijk.Name = "cmbWijk"
        Me.cmbWijk.Size = New System.Drawing.Size(478, 22)
        Me.cmbWijk.StyleSetName = "ControlObjectEditor"
        Me.cmbWijk.TabIndex = 1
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
        UltraGridColumn13.Header.VisiblePosition = 0
        UltraGridColumn13.Hidden = True
        UltraGridColumn14.Header.Caption = "Code"
        UltraGridColumn14.Header.VisiblePosition = 1
        UltraGridColumn15.Header.Caption = "Omschrijving"
        UltraGridColumn15.Header.VisiblePosition = 2
        UltraGridBand5.Columns.AddRange(New Object() {UltraGridColumn13, UltraGridColumn14, UltraGridColumn15})
        Me.cmbGemeente.DisplayLayout.BandsSerializer.Add(UltraGridBand5)
        Me.cmbGemeente.LimitToList = True
        Me.cmbGemeente.Location = New System.Drawing.Point(133, 27)
        Me.cmbGemeente.Name = "cmbGemeente"
        Me.cmbGemeente.Size = New System.Drawing.Size(478, 22)
        Me.cmbGemeente.StyleSetName = "ControlObjectEditor"
        Me.cmbGemeente.TabIndex = 0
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
        'MapControl1
        '
        Me.MapControl1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MapControl1.Location = New System.Drawing.Point(644, 0)
        Me.MapControl1.Name = "MapControl1"
        Me.MapControl1.Size = New System.Drawing.Size(284, 193)
        Me.MapControl1.TabIndex = 34
        Me.MapControl1.Visible = False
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
        UltraTab6.Key = "N"
        UltraTab6.Text = "Noord"
        UltraTab1.Key = "O"
        UltraTab1.Text = "Oost"
        UltraTab2.Key = "Z"
        UltraTab2.Text = "Zuid"
        UltraTab3.Key = "W"
        UltraTab3.Text = "West"
        UltraTab4.Key = "SV"
        UltraTab4.Text = "Street View"
        Me.utscStreetview.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab6, UltraTab1, UltraTab2, UltraTab3, UltraTab4})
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
        'UltraExplorerBarContainerControl3
        '
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.txtRemarks)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraLabel11)
        Me.UltraExplorerBarContainerControl3.Location = New System.Drawing.Point(28, 325)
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
        Me.txtRemarks.Location = New System.Drawing.Point(133, 3)
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(795, 117)
        Me.txtRemarks.StyleSetName = "ControlObjectEditor"
        Me.txtRemarks.TabIndex = 27
        Me.txtRemarks.Tag = "FLD014"
        '
        'UltraLabel11
        '
        Me.UltraLabel11.Location = New System.Drawing.Point(0, 7)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(390, 58)
        Me.UltraLabel11.TabIndex = 28
        Me.UltraLabel11.Text = "Opmerking"
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnDelete)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnToPDF)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnCopy)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnViewMap)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnPrint)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnAddDocuments)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnChange)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnSave)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 331)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1001, 42)
        Me.UltraPanel1.TabIndex = 48
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(198, 6)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(86, 29)
        Me.btnDelete.TabIndex = 9
        Me.btnDelete.Text = "Verwijderen"
        Me.btnDelete.Visible = False
        '
        'btnToPDF
        '
        Me.btnToPDF.Location = New System.Drawing.Point(382, 6)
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
        Me.btnViewMap.Location = New System.Drawing.Point(474, 6)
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
        Me.btnAddDocuments.Location = New System.Drawing.Point(576, 6)
        Me.btnAddDocuments.Name = "btnAddDocuments"
        Me.btnAddDocuments.Size = New System.Drawing.Size(136, 29)
        Me.btnAddDocuments.TabIndex = 2
        Me.btnAddDocuments.Text = "Documenten toevoegen"
        '
        'btnChange
        '
        Me.btnChange.Location = New System.Drawing.Point(14, 6)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(86, 29)
        Me.btnChange.TabIndex = 1
        Me.btnChange.Text = "Wijzigen"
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
        'ebPassPort
        '
        Me.ebPassPort.Controls.Add(Me.UltraExplorerBarContainerControl1)
        Me.ebPassPort.Controls.Add(Me.UltraExplorerBarContainerControl2)
        Me.ebPassPort.Controls.Add(Me.UltraExplorerBarContainerControl3)
        Me.ebPassPort.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarGroup2.Container = Me.UltraExplorerBarContainerControl1
        UltraExplorerBarGroup2.Key = "Object"
        Appearance14.BorderAlpha = CType(3, Infragistics.Win.Alpha)
        UltraExplorerBarGroup2.Settings.AppearancesSmall.Appearance = Appearance14
        UltraExplorerBarGroup2.Settings.ContainerHeight = 109
        UltraExplorerBarGroup2.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup2.Settings.Style = CType(6, Infragistics.Win.UltraWinExplorerBar.GroupStyle)
        UltraExplorerBarGroup2.Text = "Voorziening"
        UltraExplorerBarGroup3.Container = Me.UltraExplorerBarContainerControl2
        UltraExplorerBarGroup3.Key = "Location"
        UltraExplorerBarGroup3.Settings.ContainerHeight = 201
        UltraExplorerBarGroup3.Settings.Style = CType(6, Infragistics.Win.UltraWinExplorerBar.GroupStyle)
        UltraExplorerBarGroup3.Text = "Locatie"
        UltraExplorerBarGroup4.Container = Me.UltraExplorerBarContainerControl3
        UltraExplorerBarGroup4.Expanded = False
        UltraExplorerBarGroup4.Settings.ContainerHeight = 120
        UltraExplorerBarGroup4.Settings.Style = CType(6, Infragistics.Win.UltraWinExplorerBar.GroupStyle)
        UltraExplorerBarGroup4.Text = "Opmerkingen"
        Me.ebPassPort.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup2, UltraExplorerBarGroup3, UltraExplorerBarGroup4})
        Me.ebPassPort.Location = New System.Drawing.Point(0, 0)
        Me.ebPassPort.Name = "ebPassPort"
        Me.ebPassPort.ShowDefaultContextMenu = False
        Me.ebPassPort.Size = New System.Drawing.Size(1001, 331)
        Me.ebPassPort.TabIndex = 49
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(254, 165)
        '
        'ObjectDetailsCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ebPassPort)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Name = "ObjectDetailsCtrl"
        Me.Size = New System.Drawing.Size(1001, 373)
        Me.UltraExplorerBarContainerControl1.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.PerformLayout()
        CType(Me.cmbObjectSoort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBouwjaar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbObjectType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBarContainerControl2.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl2.PerformLayout()
        CType(Me.txtHuisnr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPostcode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGPSZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGPSY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGPSX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStraat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbWijk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbGemeente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utscStreetview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utscStreetview.ResumeLayout(False)
        Me.UltraTabSharedControlsPage2.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl3.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl3.PerformLayout()
        CType(Me.txtRemarks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.ebPassPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ebPassPort.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
