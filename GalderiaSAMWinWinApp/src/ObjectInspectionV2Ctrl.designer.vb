Partial Class ObjectInspectionV2Ctrl
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem17 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem18 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand6 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn146 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn147 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Id")
        Dim UltraGridColumn148 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Description")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand7 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn149 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Id")
        Dim UltraGridColumn150 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Description")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ObjectInspectionV2Ctrl))
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("To Printer")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("To PDF")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Output")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("To PDF")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("To Printer")
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Inspectie opslaan en afsluiten", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Inspectie opslaan", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup6 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup7 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Me.UltraExplorerBarContainerControl2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.ListInspections = New ListCtrl()
        Me.UltraExplorerBarContainerControl3 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtObjectGPSY = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtObjectGPSX = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtObjectWijk = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtObjectStraat = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtObjectPostcode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtObjectPlaats = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtObjectDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtObject = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.cmbStatus = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtRemarks = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbSupplier = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblSupplier = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbPersonel = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtInspectedBy = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.btnReport = New Infragistics.Win.Misc.UltraButton()
        Me.txtInspectionDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtInspection = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraExplorerBarContainerControl4 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraExplorerBarContainerControl5 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.dbtnOutput = New Infragistics.Win.Misc.UltraDropDownButton()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.btnHistorie = New Infragistics.Win.Misc.UltraButton()
        Me.btnCopy = New Infragistics.Win.Misc.UltraButton()
        Me.btnToPDF = New Infragistics.Win.Misc.UltraButton()
        Me.btnPrint = New Infragistics.Win.Misc.UltraButton()
        Me.btnCloseInspection = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddDocument = New Infragistics.Win.Misc.UltraButton()
        Me.btnNew = New Infragistics.Win.Misc.UltraButton()
        Me.btnSave = New Infragistics.Win.Misc.UltraButton()
        Me.btnList = New Infragistics.Win.Misc.UltraButton()
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraExplorerBarContainerControl2.SuspendLayout()
        Me.UltraExplorerBarContainerControl3.SuspendLayout()
        CType(Me.txtObjectGPSY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtObjectGPSX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtObjectWijk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtObjectStraat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtObjectPostcode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtObjectPlaats, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtObjectDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtObject, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBarContainerControl1.SuspendLayout()
        CType(Me.cmbStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemarks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSupplier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPersonel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInspectedBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInspectionDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInspection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraExplorerBarContainerControl2
        '
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.ListInspections)
        Me.UltraExplorerBarContainerControl2.Location = New System.Drawing.Point(28, 47)
        Me.UltraExplorerBarContainerControl2.Name = "UltraExplorerBarContainerControl2"
        Me.UltraExplorerBarContainerControl2.Size = New System.Drawing.Size(1036, 150)
        Me.UltraExplorerBarContainerControl2.TabIndex = 1
        '
        'ListInspections
        '
        Me.ListInspections.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListInspections.Location = New System.Drawing.Point(0, 0)
        Me.ListInspections.Name = "ListInspections"
        Me.ListInspections.Size = New System.Drawing.Size(1036, 150)
        Me.ListInspections.TabIndex = 0
        '
        'UltraExplorerBarContainerControl3
        '
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraLabel11)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.txtObjectGPSY)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraLabel12)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.txtObjectGPSX)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.txtObjectWijk)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraLabel10)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.txtObjectStraat)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraLabel9)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.txtObjectPostcode)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraLabel8)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.txtObjectPlaats)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraLabel5)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraLabel6)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.txtObjectDescription)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraLabel7)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.txtObject)
        Me.UltraExplorerBarContainerControl3.Location = New System.Drawing.Point(28, 254)
        Me.UltraExplorerBarContainerControl3.Name = "UltraExplorerBarContainerControl3"
        Me.UltraExplorerBarContainerControl3.Size = New System.Drawing.Size(1036, 141)
        Me.UltraExplorerBarContainerControl3.TabIndex = 2
        '
        'UltraLabel11
        '
        Appearance13.TextHAlignAsString = "Right"
        Me.UltraLabel11.Appearance = Appearance13
        Me.UltraLabel11.Location = New System.Drawing.Point(364, 115)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(75, 23)
        Me.UltraLabel11.TabIndex = 33
        Me.UltraLabel11.Text = "GPS Y-coord."
        '
        'txtObjectGPSY
        '
        Me.txtObjectGPSY.Location = New System.Drawing.Point(444, 111)
        Me.txtObjectGPSY.Name = "txtObjectGPSY"
        Me.txtObjectGPSY.ReadOnly = True
        Me.txtObjectGPSY.Size = New System.Drawing.Size(103, 21)
        Me.txtObjectGPSY.StyleSetName = "ControlObjectEditor"
        Me.txtObjectGPSY.TabIndex = 7
        Me.txtObjectGPSY.Tag = "FLU004"
        '
        'UltraLabel12
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.UltraLabel12.Appearance = Appearance4
        Me.UltraLabel12.Location = New System.Drawing.Point(364, 88)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(75, 23)
        Me.UltraLabel12.TabIndex = 32
        Me.UltraLabel12.Text = "GPS X-coord."
        '
        'txtObjectGPSX
        '
        Me.txtObjectGPSX.Location = New System.Drawing.Point(445, 84)
        Me.txtObjectGPSX.Name = "txtObjectGPSX"
        Me.txtObjectGPSX.ReadOnly = True
        Me.txtObjectGPSX.Size = New System.Drawing.Size(103, 21)
        Me.txtObjectGPSX.StyleSetName = "ControlObjectEditor"
        Me.txtObjectGPSX.TabIndex = 5
        Me.txtObjectGPSX.Tag = "FLU003"
        '
        'txtObjectWijk
        '
        Me.txtObjectWijk.Location = New System.Drawing.Point(106, 84)
        Me.txtObjectWijk.Name = "txtObjectWijk"
        Me.txtObjectWijk.ReadOnly = True
        Me.txtObjectWijk.Size = New System.Drawing.Size(252, 21)
        Me.txtObjectWijk.StyleSetName = "ControlObjectEditor"
        Me.txtObjectWijk.TabIndex = 4
        Me.txtObjectWijk.Tag = "FLD013"
        '
        'UltraLabel10
        '
        Me.UltraLabel10.Location = New System.Drawing.Point(0, 88)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(68, 23)
        Me.UltraLabel10.TabIndex = 29
        Me.UltraLabel10.Text = "Wijk"
        '
        'txtObjectStraat
        '
        Me.txtObjectStraat.Location = New System.Drawing.Point(106, 111)
        Me.txtObjectStraat.Name = "txtObjectStraat"
        Me.txtObjectStraat.ReadOnly = True
        Me.txtObjectStraat.Size = New System.Drawing.Size(252, 21)
        Me.txtObjectStraat.StyleSetName = "ControlObjectEditor"
        Me.txtObjectStraat.TabIndex = 6
        Me.txtObjectStraat.Tag = "FLD013"
        '
        'UltraLabel9
        '
        Me.UltraLabel9.Location = New System.Drawing.Point(0, 115)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(68, 23)
        Me.UltraLabel9.TabIndex = 27
        Me.UltraLabel9.Text = "Straat"
        '
        'txtObjectPostcode
        '
        Me.txtObjectPostcode.Location = New System.Drawing.Point(445, 57)
        Me.txtObjectPostcode.Name = "txtObjectPostcode"
        Me.txtObjectPostcode.ReadOnly = True
        Me.txtObjectPostcode.Size = New System.Drawing.Size(102, 21)
        Me.txtObjectPostcode.StyleSetName = "ControlObjectEditor"
        Me.txtObjectPostcode.TabIndex = 3
        Me.txtObjectPostcode.Tag = "FLD013"
        '
        'UltraLabel8
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.UltraLabel8.Appearance = Appearance5
        Me.UltraLabel8.Location = New System.Drawing.Point(364, 61)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(75, 23)
        Me.UltraLabel8.TabIndex = 25
        Me.UltraLabel8.Text = "Postcode"
        '
        'txtObjectPlaats
        '
        Me.txtObjectPlaats.Location = New System.Drawing.Point(106, 57)
        Me.txtObjectPlaats.Name = "txtObjectPlaats"
        Me.txtObjectPlaats.ReadOnly = True
        Me.txtObjectPlaats.Size = New System.Drawing.Size(252, 21)
        Me.txtObjectPlaats.StyleSetName = "ControlObjectEditor"
        Me.txtObjectPlaats.TabIndex = 2
        Me.txtObjectPlaats.Tag = "FLD013"
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Location = New System.Drawing.Point(0, 61)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(68, 23)
        Me.UltraLabel5.TabIndex = 23
        Me.UltraLabel5.Text = "Plaats"
        '
        'UltraLabel6
        '
        Me.UltraLabel6.Location = New System.Drawing.Point(0, 34)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel6.TabIndex = 20
        Me.UltraLabel6.Text = "Omschrijving"
        '
        'txtObjectDescription
        '
        Me.txtObjectDescription.Location = New System.Drawing.Point(106, 30)
        Me.txtObjectDescription.Name = "txtObjectDescription"
        Me.txtObjectDescription.ReadOnly = True
        Me.txtObjectDescription.Size = New System.Drawing.Size(442, 21)
        Me.txtObjectDescription.StyleSetName = "ControlObjectEditor"
        Me.txtObjectDescription.TabIndex = 1
        Me.txtObjectDescription.Tag = "FLD_OM"
        '
        'UltraLabel7
        '
        Me.UltraLabel7.Location = New System.Drawing.Point(0, 7)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel7.TabIndex = 19
        Me.UltraLabel7.Text = "Code"
        '
        'txtObject
        '
        Me.txtObject.Location = New System.Drawing.Point(106, 3)
        Me.txtObject.Name = "txtObject"
        Me.txtObject.ReadOnly = True
        Me.txtObject.Size = New System.Drawing.Size(100, 21)
        Me.txtObject.StyleSetName = "ControlObjectEditor"
        Me.txtObject.TabIndex = 0
        Me.txtObject.Tag = "FLD_ID"
        '
        'UltraExplorerBarContainerControl1
        '
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbStatus)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel13)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtRemarks)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel15)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbSupplier)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.lblSupplier)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbPersonel)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel14)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtInspectedBy)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtDescription)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.btnReport)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtInspectionDate)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel4)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel3)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel1)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtInspection)
        Me.UltraExplorerBarContainerControl1.Location = New System.Drawing.Point(28, 452)
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        Me.UltraExplorerBarContainerControl1.Size = New System.Drawing.Size(1036, 237)
        Me.UltraExplorerBarContainerControl1.TabIndex = 3
        '
        'cmbStatus
        '
        Me.cmbStatus.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        ValueListItem16.DataValue = "1"c
        ValueListItem16.DisplayText = "Open"
        ValueListItem17.DataValue = "3"c
        ValueListItem17.DisplayText = "Vervallen"
        ValueListItem18.DataValue = "5"c
        ValueListItem18.DisplayText = "Afgerond"
        Me.cmbStatus.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem16, ValueListItem17, ValueListItem18})
        Me.cmbStatus.LimitToList = True
        Me.cmbStatus.Location = New System.Drawing.Point(687, 0)
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.Size = New System.Drawing.Size(144, 21)
        Me.cmbStatus.StyleSetName = "ControlObjectEditor"
        Me.cmbStatus.TabIndex = 2
        Me.cmbStatus.Tag = "FLU003"
        '
        'UltraLabel13
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.UltraLabel13.Appearance = Appearance2
        Me.UltraLabel13.Location = New System.Drawing.Point(623, 4)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel13.TabIndex = 52
        Me.UltraLabel13.Text = "Status"
        '
        'txtRemarks
        '
        Me.txtRemarks.AcceptsReturn = True
        Me.txtRemarks.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRemarks.Location = New System.Drawing.Point(106, 83)
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(927, 147)
        Me.txtRemarks.StyleSetName = "ControlObjectEditor"
        Me.txtRemarks.TabIndex = 7
        Me.txtRemarks.Tag = "FLD014"
        '
        'UltraLabel15
        '
        Me.UltraLabel15.Location = New System.Drawing.Point(0, 88)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(102, 26)
        Me.UltraLabel15.TabIndex = 50
        Me.UltraLabel15.Text = "Opmerking"
        '
        'cmbSupplier
        '
        Me.cmbSupplier.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        UltraGridBand6.ColHeadersVisible = False
        UltraGridColumn146.Header.VisiblePosition = 0
        UltraGridColumn146.Hidden = True
        UltraGridColumn147.Header.Caption = "Code"
        UltraGridColumn147.Header.VisiblePosition = 1
        UltraGridColumn147.Hidden = True
        UltraGridColumn148.Header.Caption = "Omschrijving"
        UltraGridColumn148.Header.VisiblePosition = 2
        UltraGridColumn148.Width = 277
        UltraGridBand6.Columns.AddRange(New Object() {UltraGridColumn146, UltraGridColumn147, UltraGridColumn148})
        Me.cmbSupplier.DisplayLayout.BandsSerializer.Add(UltraGridBand6)
        Me.cmbSupplier.LimitToList = True
        Me.cmbSupplier.Location = New System.Drawing.Point(554, 54)
        Me.cmbSupplier.Name = "cmbSupplier"
        Me.cmbSupplier.Size = New System.Drawing.Size(277, 22)
        Me.cmbSupplier.StyleSetName = "ControlObjectEditor"
        Me.cmbSupplier.TabIndex = 6
        Me.cmbSupplier.Tag = "FLU007"
        Me.cmbSupplier.Visible = False
        '
        'lblSupplier
        '
        Appearance14.TextHAlignAsString = "Right"
        Me.lblSupplier.Appearance = Appearance14
        Me.lblSupplier.Location = New System.Drawing.Point(449, 59)
        Me.lblSupplier.Name = "lblSupplier"
        Me.lblSupplier.Size = New System.Drawing.Size(99, 17)
        Me.lblSupplier.TabIndex = 46
        Me.lblSupplier.Text = "Leverancier"
        Me.lblSupplier.Visible = False
        '
        'cmbPersonel
        '
        Me.cmbPersonel.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        UltraGridBand7.ColHeadersVisible = False
        UltraGridColumn149.Header.Caption = "Code"
        UltraGridColumn149.Header.VisiblePosition = 0
        UltraGridColumn149.Hidden = True
        UltraGridColumn150.Header.Caption = "Omschrijving"
        UltraGridColumn150.Header.VisiblePosition = 1
        UltraGridColumn150.Width = 333
        UltraGridBand7.Columns.AddRange(New Object() {UltraGridColumn149, UltraGridColumn150})
        Me.cmbPersonel.DisplayLayout.BandsSerializer.Add(UltraGridBand7)
        Me.cmbPersonel.LimitToList = True
        Me.cmbPersonel.Location = New System.Drawing.Point(106, 55)
        Me.cmbPersonel.Name = "cmbPersonel"
        Me.cmbPersonel.Size = New System.Drawing.Size(333, 22)
        Me.cmbPersonel.StyleSetName = "ControlObjectEditor"
        Me.cmbPersonel.TabIndex = 5
        Me.cmbPersonel.Tag = "FLU006"
        '
        'UltraLabel14
        '
        Me.UltraLabel14.Location = New System.Drawing.Point(0, 59)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(61, 17)
        Me.UltraLabel14.TabIndex = 43
        Me.UltraLabel14.Text = "Inspecteur"
        '
        'txtInspectedBy
        '
        Me.txtInspectedBy.Location = New System.Drawing.Point(106, 84)
        Me.txtInspectedBy.Name = "txtInspectedBy"
        Me.txtInspectedBy.Size = New System.Drawing.Size(333, 21)
        Me.txtInspectedBy.StyleSetName = "ControlObjectEditor"
        Me.txtInspectedBy.TabIndex = 14
        Me.txtInspectedBy.Tag = "FLU004"
        Me.txtInspectedBy.Visible = False
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(106, 28)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(441, 21)
        Me.txtDescription.StyleSetName = "ControlObjectEditor"
        Me.txtDescription.TabIndex = 4
        Me.txtDescription.Tag = "FLD_OM"
        '
        'btnReport
        '
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        Me.btnReport.Appearance = Appearance6
        Me.btnReport.ImageSize = New System.Drawing.Size(20, 20)
        Me.btnReport.ImageTransparentColor = System.Drawing.Color.White
        Me.btnReport.Location = New System.Drawing.Point(889, -4)
        Me.btnReport.Name = "btnReport"
        Me.btnReport.Size = New System.Drawing.Size(144, 29)
        Me.btnReport.TabIndex = 3
        Me.btnReport.Visible = False
        '
        'txtInspectionDate
        '
        Me.txtInspectionDate.DateTime = New Date(2016, 9, 16, 0, 0, 0, 0)
        Me.txtInspectionDate.Location = New System.Drawing.Point(449, 0)
        Me.txtInspectionDate.Name = "txtInspectionDate"
        Me.txtInspectionDate.Size = New System.Drawing.Size(98, 21)
        Me.txtInspectionDate.StyleSetName = "ControlObjectEditor"
        Me.txtInspectionDate.TabIndex = 1
        Me.txtInspectionDate.Tag = "FLU002"
        Me.txtInspectionDate.Value = New Date(2016, 9, 16, 0, 0, 0, 0)
        '
        'UltraLabel4
        '
        Appearance15.TextHAlignAsString = "Right"
        Me.UltraLabel4.Appearance = Appearance15
        Me.UltraLabel4.Location = New System.Drawing.Point(341, 4)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(102, 21)
        Me.UltraLabel4.TabIndex = 3
        Me.UltraLabel4.Text = "Inspectiedatum"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Location = New System.Drawing.Point(0, 88)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel3.TabIndex = 8
        Me.UltraLabel3.Text = "Door"
        Me.UltraLabel3.Visible = False
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(0, 33)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 5
        Me.UltraLabel2.Text = "Omschrijving"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(0, 4)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Inspectie"
        '
        'txtInspection
        '
        Me.txtInspection.Location = New System.Drawing.Point(106, 0)
        Me.txtInspection.Name = "txtInspection"
        Me.txtInspection.ReadOnly = True
        Me.txtInspection.Size = New System.Drawing.Size(100, 21)
        Me.txtInspection.StyleSetName = "ControlObjectEditor"
        Me.txtInspection.TabIndex = 0
        Me.txtInspection.TabStop = False
        Me.txtInspection.Tag = "FLD_ID"
        '
        'UltraExplorerBarContainerControl4
        '
        Me.UltraExplorerBarContainerControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl4.Name = "UltraExplorerBarContainerControl4"
        Me.UltraExplorerBarContainerControl4.Size = New System.Drawing.Size(1036, 210)
        Me.UltraExplorerBarContainerControl4.TabIndex = 4
        Me.UltraExplorerBarContainerControl4.Visible = False
        '
        'UltraExplorerBarContainerControl5
        '
        Me.UltraExplorerBarContainerControl5.Location = New System.Drawing.Point(28, 479)
        Me.UltraExplorerBarContainerControl5.Name = "UltraExplorerBarContainerControl5"
        Me.UltraExplorerBarContainerControl5.Size = New System.Drawing.Size(1036, 0)
        Me.UltraExplorerBarContainerControl5.TabIndex = 4
        Me.UltraExplorerBarContainerControl5.Visible = False
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.dbtnOutput)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnHistorie)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnCopy)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnToPDF)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnPrint)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnCloseInspection)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnAddDocument)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnNew)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnSave)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnList)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 654)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1102, 42)
        Me.UltraPanel1.StyleSetName = "ButtonPanel"
        Me.UltraPanel1.TabIndex = 1
        '
        'dbtnOutput
        '
        Me.dbtnOutput.Location = New System.Drawing.Point(310, 6)
        Me.dbtnOutput.Name = "dbtnOutput"
        Me.dbtnOutput.PopupItemKey = "Output"
        Me.dbtnOutput.PopupItemProvider = Me.UltraToolbarsManager1
        Me.dbtnOutput.Size = New System.Drawing.Size(96, 29)
        Me.dbtnOutput.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.DropDownButtonOnly
        Me.dbtnOutput.TabIndex = 3
        Me.dbtnOutput.Text = "Afdrukken"
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        ButtonTool14.SharedPropsInternal.Caption = "Naar printer"
        ButtonTool16.SharedPropsInternal.Caption = "Naar PDF"
        PopupMenuTool3.SharedPropsInternal.Caption = "Afdrukken"
        PopupMenuTool3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool15, ButtonTool17})
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool14, ButtonTool16, PopupMenuTool3})
        '
        'btnHistorie
        '
        Me.btnHistorie.Location = New System.Drawing.Point(637, 6)
        Me.btnHistorie.Name = "btnHistorie"
        Me.btnHistorie.Size = New System.Drawing.Size(86, 29)
        Me.btnHistorie.TabIndex = 6
        Me.btnHistorie.Text = "Historie"
        '
        'btnCopy
        '
        Me.btnCopy.Location = New System.Drawing.Point(412, 6)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(86, 29)
        Me.btnCopy.TabIndex = 4
        Me.btnCopy.Text = "Kopieer"
        Me.btnCopy.Visible = False
        '
        'btnToPDF
        '
        Me.btnToPDF.Location = New System.Drawing.Point(310, 7)
        Me.btnToPDF.Name = "btnToPDF"
        Me.btnToPDF.Size = New System.Drawing.Size(86, 29)
        Me.btnToPDF.TabIndex = 4
        Me.btnToPDF.Text = "Naar PDF"
        Me.btnToPDF.Visible = False
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(310, 6)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(86, 29)
        Me.btnPrint.TabIndex = 3
        Me.btnPrint.Text = "Afdrukken"
        Me.btnPrint.Visible = False
        '
        'btnCloseInspection
        '
        Me.btnCloseInspection.Location = New System.Drawing.Point(198, 6)
        Me.btnCloseInspection.Name = "btnCloseInspection"
        Me.btnCloseInspection.Size = New System.Drawing.Size(106, 29)
        Me.btnCloseInspection.TabIndex = 2
        Me.btnCloseInspection.Text = "Inspectie afsluiten"
        UltraToolTipInfo2.ToolTipText = "Inspectie opslaan en afsluiten"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnCloseInspection, UltraToolTipInfo2)
        Me.btnCloseInspection.Visible = False
        '
        'btnAddDocument
        '
        Me.btnAddDocument.Location = New System.Drawing.Point(504, 6)
        Me.btnAddDocument.Name = "btnAddDocument"
        Me.btnAddDocument.Size = New System.Drawing.Size(126, 29)
        Me.btnAddDocument.TabIndex = 5
        Me.btnAddDocument.Text = "Document toevoegen"
        Me.btnAddDocument.Visible = False
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(14, 6)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(71, 29)
        Me.btnNew.TabIndex = 0
        Me.btnNew.Text = "Nieuw"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(91, 6)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(101, 29)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "Invoer opslaan"
        UltraToolTipInfo1.ToolTipText = "Inspectie opslaan"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnSave, UltraToolTipInfo1)
        '
        'btnList
        '
        Me.btnList.Location = New System.Drawing.Point(637, 6)
        Me.btnList.Name = "btnList"
        Me.btnList.Size = New System.Drawing.Size(86, 29)
        Me.btnList.TabIndex = 9
        Me.btnList.Text = "Lijst"
        Me.btnList.Visible = False
        '
        'UltraExplorerBar1
        '
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl1)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl2)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl3)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl4)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl5)
        Me.UltraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarGroup2.Container = Me.UltraExplorerBarContainerControl2
        UltraExplorerBarGroup2.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup2.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup2.Text = "Inspecties"
        UltraExplorerBarGroup5.Container = Me.UltraExplorerBarContainerControl3
        UltraExplorerBarGroup5.Key = "Object"
        UltraExplorerBarGroup5.Settings.ContainerHeight = 141
        UltraExplorerBarGroup5.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup5.Text = "Voorziening"
        UltraExplorerBarGroup5.Visible = False
        UltraExplorerBarGroup6.Container = Me.UltraExplorerBarContainerControl1
        UltraExplorerBarGroup6.Settings.ContainerHeight = 237
        UltraExplorerBarGroup6.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup6.Tag = " conform BRL 14020/01"
        UltraExplorerBarGroup6.Text = "Inspectie"
        UltraExplorerBarGroup7.Container = Me.UltraExplorerBarContainerControl4
        UltraExplorerBarGroup7.Settings.ContainerHeight = 210
        UltraExplorerBarGroup7.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup7.Text = "Meterstanden"
        UltraExplorerBarGroup7.Visible = False
        UltraExplorerBarGroup3.Container = Me.UltraExplorerBarContainerControl5
        UltraExplorerBarGroup3.Expanded = False
        UltraExplorerBarGroup3.Key = "Documents"
        UltraExplorerBarGroup3.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup3.Text = "Documenten"
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup2, UltraExplorerBarGroup5, UltraExplorerBarGroup6, UltraExplorerBarGroup7, UltraExplorerBarGroup3})
        Me.UltraExplorerBar1.Location = New System.Drawing.Point(0, 0)
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.ShowDefaultContextMenu = False
        Me.UltraExplorerBar1.Size = New System.Drawing.Size(1102, 654)
        Me.UltraExplorerBar1.TabIndex = 0
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        '_ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left
        '
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left.Name = "_ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left"
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 696)
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right
        '
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1102, 0)
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right.Name = "_ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right"
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 696)
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top
        '
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top.Name = "_ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top"
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1102, 0)
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom
        '
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 696)
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom.Name = "_ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom"
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1102, 0)
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'ObjectInspectionV2Ctrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UltraExplorerBar1)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Controls.Add(Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top)
        Me.Name = "ObjectInspectionV2Ctrl"
        Me.Size = New System.Drawing.Size(1102, 696)
        Me.UltraExplorerBarContainerControl2.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl3.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl3.PerformLayout()
        CType(Me.txtObjectGPSY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtObjectGPSX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtObjectWijk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtObjectStraat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtObjectPostcode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtObjectPlaats, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtObjectDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtObject, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBarContainerControl1.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.PerformLayout()
        CType(Me.cmbStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemarks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSupplier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPersonel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInspectedBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInspectionDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInspection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBar1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
