<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ObjectFailureCivielCtrl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("OmscEen monteur toevoegen aan lijst met standaard monteurs", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Omschrijving toevoegen aan lijst met standaards", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Me.UltraExplorerBarContainerControl2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.ListCtrl1 = New Galderia.SAM.Win.WinApp.ListCtrl
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.txtTotalCosts = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.cmbEenheid = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblWs = New Infragistics.Win.Misc.UltraLabel
        Me.cmbWerksoort = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmdAddPersonel = New Infragistics.Win.Misc.UltraButton
        Me.txtBy = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.cmdAddDesc = New Infragistics.Win.Misc.UltraButton
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel
        Me.cmbStatus = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel
        Me.txtRemarks = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtExpectedCosts = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel
        Me.btnReport = New Infragistics.Win.Misc.UltraButton
        Me.txtCosts = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.txtAmount = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.txtDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblId = New Infragistics.Win.Misc.UltraLabel
        Me.txtID = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraExplorerBarContainerControl3 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel
        Me.btnSave = New Infragistics.Win.Misc.UltraButton
        Me.btnAddDocument = New Infragistics.Win.Misc.UltraButton
        Me.btnNew = New Infragistics.Win.Misc.UltraButton
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraExplorerBarContainerControl2.SuspendLayout()
        Me.UltraExplorerBarContainerControl1.SuspendLayout()
        CType(Me.txtTotalCosts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEenheid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbWerksoort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemarks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExpectedCosts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCosts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraExplorerBarContainerControl2
        '
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.ListCtrl1)
        Me.UltraExplorerBarContainerControl2.Location = New System.Drawing.Point(28, 47)
        Me.UltraExplorerBarContainerControl2.Name = "UltraExplorerBarContainerControl2"
        Me.UltraExplorerBarContainerControl2.Size = New System.Drawing.Size(682, 201)
        Me.UltraExplorerBarContainerControl2.TabIndex = 1
        '
        'ListCtrl1
        '
        Me.ListCtrl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListCtrl1.Location = New System.Drawing.Point(0, 0)
        Me.ListCtrl1.Name = "ListCtrl1"
        Me.ListCtrl1.Size = New System.Drawing.Size(679, 198)
        Me.ListCtrl1.TabIndex = 0
        '
        'UltraExplorerBarContainerControl1
        '
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtTotalCosts)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel7)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel1)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbEenheid)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.lblWs)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbWerksoort)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmdAddPersonel)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtBy)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmdAddDesc)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtDescription)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel10)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbStatus)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel9)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtRemarks)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtExpectedCosts)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel8)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.btnReport)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtCosts)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel6)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel5)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtAmount)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtDate)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel4)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel3)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.lblId)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtID)
        Me.UltraExplorerBarContainerControl1.Location = New System.Drawing.Point(28, 305)
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        Me.UltraExplorerBarContainerControl1.Size = New System.Drawing.Size(682, 279)
        Me.UltraExplorerBarContainerControl1.TabIndex = 0
        '
        'txtTotalCosts
        '
        Me.txtTotalCosts.Location = New System.Drawing.Point(542, 139)
        Me.txtTotalCosts.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtTotalCosts.Name = "txtTotalCosts"
        Me.txtTotalCosts.Size = New System.Drawing.Size(113, 21)
        Me.txtTotalCosts.StyleSetName = "ControlObjectEditor"
        Me.txtTotalCosts.TabIndex = 38
        Me.txtTotalCosts.Tag = "FLD036"
        '
        'UltraLabel7
        '
        Me.UltraLabel7.Location = New System.Drawing.Point(412, 143)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(124, 23)
        Me.UltraLabel7.TabIndex = 39
        Me.UltraLabel7.Text = "Werkelijke kosten"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(0, 144)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(100, 22)
        Me.UltraLabel1.TabIndex = 37
        Me.UltraLabel1.Text = "Eenheid"
        '
        'cmbEenheid
        '
        UltraGridColumn5.Header.VisiblePosition = 0
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Header.Caption = "Code"
        UltraGridColumn6.Header.VisiblePosition = 1
        UltraGridColumn7.Header.Caption = "Omschrijving"
        UltraGridColumn7.Header.VisiblePosition = 2
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn5, UltraGridColumn6, UltraGridColumn7})
        Me.cmbEenheid.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.cmbEenheid.Location = New System.Drawing.Point(106, 139)
        Me.cmbEenheid.Name = "cmbEenheid"
        Me.cmbEenheid.Size = New System.Drawing.Size(300, 22)
        Me.cmbEenheid.StyleSetName = "ControlObjectEditor"
        Me.cmbEenheid.TabIndex = 36
        Me.cmbEenheid.Tag = "FLD052"
        '
        'lblWs
        '
        Me.lblWs.Location = New System.Drawing.Point(0, 62)
        Me.lblWs.Name = "lblWs"
        Me.lblWs.Size = New System.Drawing.Size(100, 22)
        Me.lblWs.TabIndex = 35
        Me.lblWs.Text = "Werksoort"
        '
        'cmbWerksoort
        '
        UltraGridColumn12.Header.VisiblePosition = 0
        UltraGridColumn12.Hidden = True
        UltraGridColumn13.Header.Caption = "Code"
        UltraGridColumn13.Header.VisiblePosition = 1
        UltraGridColumn14.Header.Caption = "Omschrijving"
        UltraGridColumn14.Header.VisiblePosition = 2
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn12, UltraGridColumn13, UltraGridColumn14})
        Me.cmbWerksoort.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.cmbWerksoort.Location = New System.Drawing.Point(106, 57)
        Me.cmbWerksoort.Name = "cmbWerksoort"
        Me.cmbWerksoort.Size = New System.Drawing.Size(300, 22)
        Me.cmbWerksoort.StyleSetName = "ControlObjectEditor"
        Me.cmbWerksoort.TabIndex = 34
        Me.cmbWerksoort.Tag = "FLD024"
        '
        'cmdAddPersonel
        '
        Me.cmdAddPersonel.Location = New System.Drawing.Point(412, 85)
        Me.cmdAddPersonel.Name = "cmdAddPersonel"
        Me.cmdAddPersonel.Size = New System.Drawing.Size(21, 22)
        Me.cmdAddPersonel.TabIndex = 33
        Me.cmdAddPersonel.Text = "+"
        UltraToolTipInfo1.ToolTipText = "OmscEen monteur toevoegen aan lijst met standaard monteurs"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cmdAddPersonel, UltraToolTipInfo1)
        '
        'txtBy
        '
        Me.txtBy.Location = New System.Drawing.Point(106, 85)
        Me.txtBy.Name = "txtBy"
        Me.txtBy.Size = New System.Drawing.Size(300, 21)
        Me.txtBy.StyleSetName = "ControlObjectEditor"
        Me.txtBy.TabIndex = 32
        Me.txtBy.Tag = "FLD003"
        '
        'cmdAddDesc
        '
        Me.cmdAddDesc.Location = New System.Drawing.Point(661, 29)
        Me.cmdAddDesc.Name = "cmdAddDesc"
        Me.cmdAddDesc.Size = New System.Drawing.Size(21, 22)
        Me.cmdAddDesc.TabIndex = 31
        Me.cmdAddDesc.Text = "+"
        UltraToolTipInfo2.ToolTipText = "Omschrijving toevoegen aan lijst met standaards"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cmdAddDesc, UltraToolTipInfo2)
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(106, 30)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(549, 21)
        Me.txtDescription.StyleSetName = "ControlObjectEditor"
        Me.txtDescription.TabIndex = 24
        Me.txtDescription.Tag = "FLD_OM"
        '
        'UltraLabel10
        '
        Me.UltraLabel10.Location = New System.Drawing.Point(444, 7)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel10.TabIndex = 23
        Me.UltraLabel10.Text = "Status"
        '
        'cmbStatus
        '
        ValueListItem1.DataValue = CType("1"c, Char)
        ValueListItem1.DisplayText = "Nieuw"
        ValueListItem2.DataValue = CType("2"c, Char)
        ValueListItem2.DisplayText = "Klad"
        ValueListItem3.DataValue = CType("6"c, Char)
        ValueListItem3.DisplayText = "In uitvoering"
        ValueListItem4.DataValue = CType("7"c, Char)
        ValueListItem4.DisplayText = "Gereed"
        ValueListItem5.DataValue = CType("A"c, Char)
        ValueListItem5.DisplayText = "Vervallen"
        ValueListItem6.DataValue = "4"
        ValueListItem6.DisplayText = "In aanvraag"
        Me.cmbStatus.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6})
        Me.cmbStatus.Location = New System.Drawing.Point(511, 3)
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.Size = New System.Drawing.Size(144, 21)
        Me.cmbStatus.StyleSetName = "ControlObjectEditor"
        Me.cmbStatus.TabIndex = 22
        Me.cmbStatus.Tag = "FLD002"
        '
        'UltraLabel9
        '
        Me.UltraLabel9.Location = New System.Drawing.Point(0, 173)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel9.TabIndex = 21
        Me.UltraLabel9.Text = "Opmerking"
        '
        'txtRemarks
        '
        Me.txtRemarks.Location = New System.Drawing.Point(106, 169)
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRemarks.Size = New System.Drawing.Size(549, 83)
        Me.txtRemarks.StyleSetName = "ControlObjectEditor"
        Me.txtRemarks.TabIndex = 20
        Me.txtRemarks.Tag = "FLD025"
        '
        'txtExpectedCosts
        '
        Me.txtExpectedCosts.Location = New System.Drawing.Point(542, 112)
        Me.txtExpectedCosts.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtExpectedCosts.Name = "txtExpectedCosts"
        Me.txtExpectedCosts.Size = New System.Drawing.Size(113, 21)
        Me.txtExpectedCosts.StyleSetName = "ControlObjectEditor"
        Me.txtExpectedCosts.TabIndex = 18
        Me.txtExpectedCosts.Tag = "FLD042"
        '
        'UltraLabel8
        '
        Me.UltraLabel8.Location = New System.Drawing.Point(412, 116)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(124, 23)
        Me.UltraLabel8.TabIndex = 19
        Me.UltraLabel8.Text = "Verwachtte kosten"
        '
        'btnReport
        '
        Me.btnReport.Location = New System.Drawing.Point(511, 57)
        Me.btnReport.Name = "btnReport"
        Me.btnReport.Size = New System.Drawing.Size(144, 25)
        Me.btnReport.TabIndex = 7
        Me.btnReport.Visible = False
        '
        'txtCosts
        '
        Me.txtCosts.Location = New System.Drawing.Point(293, 112)
        Me.txtCosts.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtCosts.Name = "txtCosts"
        Me.txtCosts.Size = New System.Drawing.Size(113, 21)
        Me.txtCosts.StyleSetName = "ControlObjectEditor"
        Me.txtCosts.TabIndex = 5
        Me.txtCosts.Tag = "FLD042"
        '
        'UltraLabel6
        '
        Me.UltraLabel6.Location = New System.Drawing.Point(186, 116)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(101, 23)
        Me.UltraLabel6.TabIndex = 15
        Me.UltraLabel6.Text = "Kosten/eenh."
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Location = New System.Drawing.Point(0, 116)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel5.TabIndex = 14
        Me.UltraLabel5.Text = "Aantal"
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(106, 112)
        Me.txtAmount.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtAmount.MaskInput = "{double:2.2}"
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtAmount.Size = New System.Drawing.Size(75, 21)
        Me.txtAmount.StyleSetName = "ControlObjectEditor"
        Me.txtAmount.TabIndex = 4
        Me.txtAmount.Tag = "FLD051"
        '
        'txtDate
        '
        Me.txtDate.DateTime = New Date(2012, 10, 12, 0, 0, 0, 0)
        Me.txtDate.Location = New System.Drawing.Point(293, 3)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(113, 21)
        Me.txtDate.StyleSetName = "ControlObjectEditor"
        Me.txtDate.TabIndex = 2
        Me.txtDate.Tag = "FLD029"
        Me.txtDate.Value = New Date(2012, 10, 12, 0, 0, 0, 0)
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Location = New System.Drawing.Point(226, 7)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel4.TabIndex = 10
        Me.UltraLabel4.Text = "Datum"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Location = New System.Drawing.Point(0, 89)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(61, 17)
        Me.UltraLabel3.TabIndex = 8
        Me.UltraLabel3.Text = "Door"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(0, 34)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 7
        Me.UltraLabel2.Text = "Omschrijving"
        '
        'lblId
        '
        Me.lblId.Location = New System.Drawing.Point(0, 7)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(100, 23)
        Me.lblId.TabIndex = 5
        Me.lblId.Text = "Schade"
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(106, 3)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(100, 21)
        Me.txtID.StyleSetName = "ControlObjectEditor"
        Me.txtID.TabIndex = 0
        Me.txtID.Tag = "FLD_ID"
        '
        'UltraExplorerBarContainerControl3
        '
        Me.UltraExplorerBarContainerControl3.Location = New System.Drawing.Point(28, 238)
        Me.UltraExplorerBarContainerControl3.Name = "UltraExplorerBarContainerControl3"
        Me.UltraExplorerBarContainerControl3.Size = New System.Drawing.Size(683, 0)
        Me.UltraExplorerBarContainerControl3.TabIndex = 2
        Me.UltraExplorerBarContainerControl3.Visible = False
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnSave)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnAddDocument)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnNew)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 413)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(748, 42)
        Me.UltraPanel1.StyleSetName = "ButtonPanel"
        Me.UltraPanel1.TabIndex = 50
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(106, 6)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(86, 29)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "Opslaan"
        '
        'btnAddDocument
        '
        Me.btnAddDocument.Location = New System.Drawing.Point(198, 6)
        Me.btnAddDocument.Name = "btnAddDocument"
        Me.btnAddDocument.Size = New System.Drawing.Size(126, 29)
        Me.btnAddDocument.TabIndex = 1
        Me.btnAddDocument.Text = "Document toevoegen"
        Me.btnAddDocument.Visible = False
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(14, 6)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(86, 29)
        Me.btnNew.TabIndex = 0
        Me.btnNew.Text = "Nieuw"
        '
        'UltraExplorerBar1
        '
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl1)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl2)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl3)
        Me.UltraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarGroup1.Container = Me.UltraExplorerBarContainerControl2
        UltraExplorerBarGroup1.Settings.ContainerHeight = 201
        UltraExplorerBarGroup1.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup1.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup1.Text = "Onderhoud"
        UltraExplorerBarGroup2.Container = Me.UltraExplorerBarContainerControl1
        UltraExplorerBarGroup2.Settings.ContainerHeight = 279
        UltraExplorerBarGroup2.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup2.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup2.Text = "Detail"
        UltraExplorerBarGroup3.Container = Me.UltraExplorerBarContainerControl3
        UltraExplorerBarGroup3.Expanded = False
        UltraExplorerBarGroup3.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup3.Text = "Documenten"
        UltraExplorerBarGroup3.Visible = False
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2, UltraExplorerBarGroup3})
        Me.UltraExplorerBar1.Location = New System.Drawing.Point(0, 0)
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.ShowDefaultContextMenu = False
        Me.UltraExplorerBar1.Size = New System.Drawing.Size(748, 413)
        Me.UltraExplorerBar1.StyleSetName = "ControlObjectEditor"
        Me.UltraExplorerBar1.TabIndex = 51
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'ObjectFailureCivielCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UltraExplorerBar1)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Name = "ObjectFailureCivielCtrl"
        Me.Size = New System.Drawing.Size(748, 455)
        Me.UltraExplorerBarContainerControl2.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.PerformLayout()
        CType(Me.txtTotalCosts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEenheid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbWerksoort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemarks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExpectedCosts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCosts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBar1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents btnAddDocument As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNew As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraExplorerBar1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents UltraExplorerBarContainerControl1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents txtCosts As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAmount As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents txtDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblId As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraExplorerBarContainerControl2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents ListCtrl1 As Galderia.SAM.Win.WinApp.ListCtrl
    Friend WithEvents btnReport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtRemarks As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtExpectedCosts As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraExplorerBarContainerControl3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents txtDescription As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmdAddDesc As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtBy As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmdAddPersonel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbStatus As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblWs As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbWerksoort As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbEenheid As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents txtTotalCosts As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel

End Class
