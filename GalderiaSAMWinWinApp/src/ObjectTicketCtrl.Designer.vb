<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ObjectTicketCtrl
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
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim UltraGridBand4 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand5 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand6 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand7 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup8 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup9 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup10 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup11 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup12 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup13 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("To Printer")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("To PDF")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Output")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("To PDF")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("To Printer")
        Me.UltraExplorerBarContainerControl2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.cmbProgressState = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtRemark = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTelephoneRequester = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTelephoneRequester = New Infragistics.Win.Misc.UltraLabel()
        Me.txtEmailRequester = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblEmailRequester = New Infragistics.Win.Misc.UltraLabel()
        Me.txtRequester = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbStatus = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblRequester = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblId = New Infragistics.Win.Misc.UltraLabel()
        Me.txtID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraExplorerBarContainerControl5 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.cmbSolution = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblSolution = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbCause = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblCause = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbComponentType = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblComponent = New Infragistics.Win.Misc.UltraLabel()
        Me.udtEndDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.udtStartDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbSupplier = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblSupplier = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbPersonel = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblPump = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbPump = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblSummary = New Infragistics.Win.Misc.UltraLabel()
        Me.txtSummary = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraExplorerBarContainerControl6 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.lblTotalHours = New Infragistics.Win.Misc.UltraLabel()
        Me.txtTotalHours = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtOverruledHours = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblExtraHours = New Infragistics.Win.Misc.UltraLabel()
        Me.txtHoursExtra = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblHoursWO = New Infragistics.Win.Misc.UltraLabel()
        Me.txtHoursWO = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtLoanCosts = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.lblLoanCosts = New Infragistics.Win.Misc.UltraLabel()
        Me.txtTotalCosts = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.lblTotalCosts = New Infragistics.Win.Misc.UltraLabel()
        Me.txtOverruledCosts = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.lblOverruledCosts = New Infragistics.Win.Misc.UltraLabel()
        Me.txtExtraCosts = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.lblExtraCosts = New Infragistics.Win.Misc.UltraLabel()
        Me.txtCostsWO = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.lblCostsWO = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraExplorerBarContainerControl7 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraExplorerBarContainerControl4 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraExplorerBarContainerControl3 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraExplorerBarContainerControl8 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.dbtnOutput = New Infragistics.Win.Misc.UltraDropDownButton()
        Me.btnSave = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddDocument = New Infragistics.Win.Misc.UltraButton()
        Me.btnNew = New Infragistics.Win.Misc.UltraButton()
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.ListTickets = New Galderia.SAM.Win.WinApp.ListCtrl()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.UltraExplorerBarContainerControl2.SuspendLayout()
        Me.UltraExplorerBarContainerControl1.SuspendLayout()
        CType(Me.cmbProgressState, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemark, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelephoneRequester, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmailRequester, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRequester, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBarContainerControl5.SuspendLayout()
        CType(Me.cmbSolution, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCause, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbComponentType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udtEndDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udtStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSupplier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPersonel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPump, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBarContainerControl6.SuspendLayout()
        CType(Me.txtTotalHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOverruledHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHoursExtra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHoursWO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLoanCosts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalCosts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOverruledCosts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExtraCosts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCostsWO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBar1.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraExplorerBarContainerControl2
        '
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.ListTickets)
        Me.UltraExplorerBarContainerControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl2.Name = "UltraExplorerBarContainerControl2"
        Me.UltraExplorerBarContainerControl2.Size = New System.Drawing.Size(682, 158)
        Me.UltraExplorerBarContainerControl2.TabIndex = 1
        Me.UltraExplorerBarContainerControl2.Visible = False
        '
        'UltraExplorerBarContainerControl1
        '
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbProgressState)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtDescription)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel11)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtRemark)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtTelephoneRequester)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.lblTelephoneRequester)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtEmailRequester)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.lblEmailRequester)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtRequester)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel10)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbStatus)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtDate)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel4)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.lblRequester)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.lblId)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtID)
        Me.UltraExplorerBarContainerControl1.Location = New System.Drawing.Point(28, -21)
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        Me.UltraExplorerBarContainerControl1.Size = New System.Drawing.Size(682, 145)
        Me.UltraExplorerBarContainerControl1.TabIndex = 2
        '
        'cmbProgressState
        '
        Me.cmbProgressState.Location = New System.Drawing.Point(511, 3)
        Me.cmbProgressState.Name = "cmbProgressState"
        Me.cmbProgressState.Size = New System.Drawing.Size(144, 21)
        Me.cmbProgressState.StyleSetName = "ControlObjectEditor"
        Me.cmbProgressState.TabIndex = 3
        Me.cmbProgressState.Tag = "FLU024"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(106, 30)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(549, 21)
        Me.txtDescription.StyleSetName = "ControlObjectEditor"
        Me.txtDescription.TabIndex = 4
        Me.txtDescription.Tag = "FLD_OM"
        '
        'UltraLabel11
        '
        Me.UltraLabel11.Location = New System.Drawing.Point(0, 61)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel11.TabIndex = 2
        Me.UltraLabel11.Text = "Opmerking"
        '
        'txtRemark
        '
        Me.txtRemark.Location = New System.Drawing.Point(106, 57)
        Me.txtRemark.Multiline = True
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRemark.Size = New System.Drawing.Size(549, 83)
        Me.txtRemark.StyleSetName = "ControlObjectEditor"
        Me.txtRemark.TabIndex = 5
        Me.txtRemark.Tag = "FLU010"
        '
        'txtTelephoneRequester
        '
        Me.txtTelephoneRequester.Location = New System.Drawing.Point(106, 200)
        Me.txtTelephoneRequester.Name = "txtTelephoneRequester"
        Me.txtTelephoneRequester.Size = New System.Drawing.Size(549, 21)
        Me.txtTelephoneRequester.StyleSetName = "ControlObjectEditor"
        Me.txtTelephoneRequester.TabIndex = 8
        Me.txtTelephoneRequester.Tag = "FLU009"
        Me.txtTelephoneRequester.Visible = False
        '
        'lblTelephoneRequester
        '
        Me.lblTelephoneRequester.Location = New System.Drawing.Point(0, 204)
        Me.lblTelephoneRequester.Name = "lblTelephoneRequester"
        Me.lblTelephoneRequester.Size = New System.Drawing.Size(100, 17)
        Me.lblTelephoneRequester.TabIndex = 7
        Me.lblTelephoneRequester.Text = "Telefoon melder"
        Me.lblTelephoneRequester.Visible = False
        '
        'txtEmailRequester
        '
        Me.txtEmailRequester.Location = New System.Drawing.Point(106, 173)
        Me.txtEmailRequester.Name = "txtEmailRequester"
        Me.txtEmailRequester.Size = New System.Drawing.Size(549, 21)
        Me.txtEmailRequester.StyleSetName = "ControlObjectEditor"
        Me.txtEmailRequester.TabIndex = 7
        Me.txtEmailRequester.Tag = "FLU008"
        Me.txtEmailRequester.Visible = False
        '
        'lblEmailRequester
        '
        Me.lblEmailRequester.Location = New System.Drawing.Point(0, 177)
        Me.lblEmailRequester.Name = "lblEmailRequester"
        Me.lblEmailRequester.Size = New System.Drawing.Size(100, 17)
        Me.lblEmailRequester.TabIndex = 6
        Me.lblEmailRequester.Text = "Email melder"
        Me.lblEmailRequester.Visible = False
        '
        'txtRequester
        '
        Me.txtRequester.Location = New System.Drawing.Point(106, 146)
        Me.txtRequester.Name = "txtRequester"
        Me.txtRequester.Size = New System.Drawing.Size(549, 21)
        Me.txtRequester.StyleSetName = "ControlObjectEditor"
        Me.txtRequester.TabIndex = 6
        Me.txtRequester.Tag = "FLU007"
        Me.txtRequester.Visible = False
        '
        'UltraLabel10
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.UltraLabel10.Appearance = Appearance1
        Me.UltraLabel10.Location = New System.Drawing.Point(444, 7)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel10.TabIndex = 4
        Me.UltraLabel10.Text = "Status"
        '
        'cmbStatus
        '
        ValueListItem1.DataValue = Global.Microsoft.VisualBasic.ChrW(49)
        ValueListItem1.DisplayText = "Nieuw"
        ValueListItem2.DataValue = Global.Microsoft.VisualBasic.ChrW(50)
        ValueListItem2.DisplayText = "In behandeling"
        ValueListItem3.DataValue = Global.Microsoft.VisualBasic.ChrW(51)
        ValueListItem3.DisplayText = "Gereed"
        ValueListItem4.DataValue = Global.Microsoft.VisualBasic.ChrW(52)
        ValueListItem4.DisplayText = "Afgehandeld"
        ValueListItem5.DataValue = Global.Microsoft.VisualBasic.ChrW(53)
        ValueListItem5.DisplayText = "Geannuleerd"
        ValueListItem6.DataValue = Global.Microsoft.VisualBasic.ChrW(54)
        ValueListItem6.DisplayText = "Vervallen"
        Me.cmbStatus.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6})
        Me.cmbStatus.Location = New System.Drawing.Point(511, 3)
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.Size = New System.Drawing.Size(144, 21)
        Me.cmbStatus.StyleSetName = "ControlObjectEditor"
        Me.cmbStatus.TabIndex = 2
        Me.cmbStatus.Tag = "FLU002"
        Me.cmbStatus.Visible = False
        '
        'txtDate
        '
        Me.txtDate.DateTime = New Date(2012, 10, 12, 0, 0, 0, 0)
        Me.txtDate.Location = New System.Drawing.Point(323, 3)
        Me.txtDate.MaskInput = "{date} {time}"
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(113, 21)
        Me.txtDate.StyleSetName = "ControlObjectEditor"
        Me.txtDate.TabIndex = 2
        Me.txtDate.Tag = "FLU001"
        Me.txtDate.Value = New Date(2012, 10, 12, 0, 0, 0, 0)
        '
        'UltraLabel4
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.UltraLabel4.Appearance = Appearance2
        Me.UltraLabel4.Location = New System.Drawing.Point(256, 7)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel4.TabIndex = 3
        Me.UltraLabel4.Text = "Melddatum"
        '
        'lblRequester
        '
        Me.lblRequester.Location = New System.Drawing.Point(0, 150)
        Me.lblRequester.Name = "lblRequester"
        Me.lblRequester.Size = New System.Drawing.Size(61, 17)
        Me.lblRequester.TabIndex = 5
        Me.lblRequester.Text = "Melder"
        Me.lblRequester.Visible = False
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(0, 34)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 1
        Me.UltraLabel2.Text = "Omschrijving"
        '
        'lblId
        '
        Me.lblId.Location = New System.Drawing.Point(0, 7)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(100, 23)
        Me.lblId.TabIndex = 0
        Me.lblId.Text = "Melding"
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(106, 3)
        Me.txtID.Name = "txtID"
        Me.txtID.ReadOnly = True
        Me.txtID.Size = New System.Drawing.Size(100, 21)
        Me.txtID.StyleSetName = "ControlObjectEditor"
        Me.txtID.TabIndex = 1
        Me.txtID.Tag = "FLD_ID"
        '
        'UltraExplorerBarContainerControl5
        '
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.cmbSolution)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.lblSolution)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.cmbCause)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.lblCause)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.cmbComponentType)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.lblComponent)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.udtEndDate)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.UltraLabel3)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.udtStartDate)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.UltraLabel1)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.cmbSupplier)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.lblSupplier)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.cmbPersonel)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.lblPump)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.cmbPump)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.UltraLabel13)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.lblSummary)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.txtSummary)
        Me.UltraExplorerBarContainerControl5.Location = New System.Drawing.Point(28, 181)
        Me.UltraExplorerBarContainerControl5.Name = "UltraExplorerBarContainerControl5"
        Me.UltraExplorerBarContainerControl5.Size = New System.Drawing.Size(682, 296)
        Me.UltraExplorerBarContainerControl5.TabIndex = 3
        '
        'cmbSolution
        '
        Me.cmbSolution.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        UltraGridBand3.ColHeadersVisible = False
        UltraGridColumn4.Header.VisiblePosition = 0
        UltraGridColumn4.Hidden = True
        UltraGridColumn5.Header.Caption = "Code"
        UltraGridColumn5.Header.VisiblePosition = 1
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Header.Caption = "Omschrijving"
        UltraGridColumn6.Header.VisiblePosition = 2
        UltraGridColumn6.Width = 537
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn4, UltraGridColumn5, UltraGridColumn6})
        Me.cmbSolution.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.cmbSolution.LimitToList = True
        Me.cmbSolution.Location = New System.Drawing.Point(106, 114)
        Me.cmbSolution.Name = "cmbSolution"
        Me.cmbSolution.Size = New System.Drawing.Size(573, 22)
        Me.cmbSolution.StyleSetName = "ControlObjectEditor"
        Me.cmbSolution.TabIndex = 7
        Me.cmbSolution.Tag = "FLU029"
        '
        'lblSolution
        '
        Me.lblSolution.Location = New System.Drawing.Point(0, 118)
        Me.lblSolution.Name = "lblSolution"
        Me.lblSolution.Size = New System.Drawing.Size(61, 17)
        Me.lblSolution.TabIndex = 1
        Me.lblSolution.Text = "Oplossing"
        '
        'cmbCause
        '
        Me.cmbCause.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        UltraGridBand4.ColHeadersVisible = False
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.Caption = "Code"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.Header.Caption = "Omschrijving"
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 537
        UltraGridBand4.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3})
        Me.cmbCause.DisplayLayout.BandsSerializer.Add(UltraGridBand4)
        Me.cmbCause.LimitToList = True
        Me.cmbCause.Location = New System.Drawing.Point(106, 86)
        Me.cmbCause.Name = "cmbCause"
        Me.cmbCause.Size = New System.Drawing.Size(573, 22)
        Me.cmbCause.StyleSetName = "ControlObjectEditor"
        Me.cmbCause.TabIndex = 6
        Me.cmbCause.Tag = "FLU028"
        '
        'lblCause
        '
        Me.lblCause.Location = New System.Drawing.Point(0, 90)
        Me.lblCause.Name = "lblCause"
        Me.lblCause.Size = New System.Drawing.Size(61, 17)
        Me.lblCause.TabIndex = 0
        Me.lblCause.Text = "Oorzaak"
        '
        'cmbComponentType
        '
        ValueListItem7.DataValue = "1"
        ValueListItem7.DisplayText = "Algemeen"
        ValueListItem8.DataValue = "2"
        ValueListItem8.DisplayText = "Pomp"
        ValueListItem9.DataValue = "3"
        ValueListItem9.DisplayText = "Mechanisch"
        ValueListItem10.DataValue = "4"
        ValueListItem10.DisplayText = "Elektrisch"
        ValueListItem11.DataValue = "5"
        ValueListItem11.DisplayText = "Bouwkundig"
        Me.cmbComponentType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem7, ValueListItem8, ValueListItem9, ValueListItem10, ValueListItem11})
        Me.cmbComponentType.LimitToList = True
        Me.cmbComponentType.Location = New System.Drawing.Point(106, 59)
        Me.cmbComponentType.Name = "cmbComponentType"
        Me.cmbComponentType.Nullable = False
        Me.cmbComponentType.Size = New System.Drawing.Size(144, 21)
        Me.cmbComponentType.StyleSetName = "ControlObjectEditor"
        Me.cmbComponentType.TabIndex = 4
        Me.cmbComponentType.Tag = "FLU030"
        '
        'lblComponent
        '
        Me.lblComponent.Location = New System.Drawing.Point(0, 63)
        Me.lblComponent.Name = "lblComponent"
        Me.lblComponent.Size = New System.Drawing.Size(100, 23)
        Me.lblComponent.TabIndex = 45
        Me.lblComponent.Text = "Componentsoort"
        '
        'udtEndDate
        '
        Me.udtEndDate.DateTime = New Date(2012, 10, 12, 0, 0, 0, 0)
        Me.udtEndDate.Location = New System.Drawing.Point(463, 30)
        Me.udtEndDate.MaskInput = "{date} {time}"
        Me.udtEndDate.Name = "udtEndDate"
        Me.udtEndDate.Size = New System.Drawing.Size(113, 21)
        Me.udtEndDate.StyleSetName = "ControlObjectEditor"
        Me.udtEndDate.TabIndex = 3
        Me.udtEndDate.Tag = "FLU027"
        Me.udtEndDate.Value = New Date(2012, 10, 12, 0, 0, 0, 0)
        '
        'UltraLabel3
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.UltraLabel3.Appearance = Appearance3
        Me.UltraLabel3.Location = New System.Drawing.Point(396, 34)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(61, 17)
        Me.UltraLabel3.TabIndex = 44
        Me.UltraLabel3.Text = "Einddatum"
        '
        'udtStartDate
        '
        Me.udtStartDate.DateTime = New Date(2012, 10, 12, 0, 0, 0, 0)
        Me.udtStartDate.Location = New System.Drawing.Point(106, 30)
        Me.udtStartDate.MaskInput = "{date} {time}"
        Me.udtStartDate.Name = "udtStartDate"
        Me.udtStartDate.Size = New System.Drawing.Size(113, 21)
        Me.udtStartDate.StyleSetName = "ControlObjectEditor"
        Me.udtStartDate.TabIndex = 2
        Me.udtStartDate.Tag = "FLU026"
        Me.udtStartDate.Value = New Date(2012, 10, 12, 0, 0, 0, 0)
        '
        'UltraLabel1
        '
        Appearance4.TextHAlignAsString = "Left"
        Me.UltraLabel1.Appearance = Appearance4
        Me.UltraLabel1.Location = New System.Drawing.Point(0, 34)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(72, 23)
        Me.UltraLabel1.TabIndex = 3
        Me.UltraLabel1.Text = "Start datum"
        '
        'cmbSupplier
        '
        Me.cmbSupplier.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        UltraGridBand5.ColHeadersVisible = False
        UltraGridColumn7.Header.VisiblePosition = 0
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.Header.Caption = "Code"
        UltraGridColumn8.Header.VisiblePosition = 1
        UltraGridColumn8.Hidden = True
        UltraGridColumn9.Header.Caption = "Omschrijving"
        UltraGridColumn9.Header.VisiblePosition = 2
        UltraGridColumn9.Width = 216
        UltraGridBand5.Columns.AddRange(New Object() {UltraGridColumn7, UltraGridColumn8, UltraGridColumn9})
        Me.cmbSupplier.DisplayLayout.BandsSerializer.Add(UltraGridBand5)
        Me.cmbSupplier.LimitToList = True
        Me.cmbSupplier.Location = New System.Drawing.Point(463, 1)
        Me.cmbSupplier.Name = "cmbSupplier"
        Me.cmbSupplier.Size = New System.Drawing.Size(216, 22)
        Me.cmbSupplier.StyleSetName = "ControlObjectEditor"
        Me.cmbSupplier.TabIndex = 1
        Me.cmbSupplier.Tag = "FLU025"
        Me.cmbSupplier.Visible = False
        '
        'lblSupplier
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.lblSupplier.Appearance = Appearance5
        Me.lblSupplier.Location = New System.Drawing.Point(357, 5)
        Me.lblSupplier.Name = "lblSupplier"
        Me.lblSupplier.Size = New System.Drawing.Size(100, 17)
        Me.lblSupplier.TabIndex = 40
        Me.lblSupplier.Text = "Leverancier"
        Me.lblSupplier.Visible = False
        '
        'cmbPersonel
        '
        Me.cmbPersonel.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        UltraGridBand6.ColHeadersVisible = False
        UltraGridColumn10.Header.VisiblePosition = 0
        UltraGridColumn10.Hidden = True
        UltraGridColumn11.Header.Caption = "Code"
        UltraGridColumn11.Header.VisiblePosition = 1
        UltraGridColumn11.Hidden = True
        UltraGridColumn12.Header.Caption = "Omschrijving"
        UltraGridColumn12.Header.VisiblePosition = 2
        UltraGridColumn12.Width = 248
        UltraGridBand6.Columns.AddRange(New Object() {UltraGridColumn10, UltraGridColumn11, UltraGridColumn12})
        Me.cmbPersonel.DisplayLayout.BandsSerializer.Add(UltraGridBand6)
        Me.cmbPersonel.LimitToList = True
        Me.cmbPersonel.Location = New System.Drawing.Point(106, 1)
        Me.cmbPersonel.Name = "cmbPersonel"
        Me.cmbPersonel.Size = New System.Drawing.Size(248, 22)
        Me.cmbPersonel.StyleSetName = "ControlObjectEditor"
        Me.cmbPersonel.TabIndex = 0
        Me.cmbPersonel.Tag = "FLU004"
        '
        'lblPump
        '
        Appearance6.TextHAlignAsString = "Right"
        Me.lblPump.Appearance = Appearance6
        Me.lblPump.Location = New System.Drawing.Point(396, 64)
        Me.lblPump.Name = "lblPump"
        Me.lblPump.Size = New System.Drawing.Size(61, 22)
        Me.lblPump.TabIndex = 36
        Me.lblPump.Text = "Pomp"
        '
        'cmbPump
        '
        Me.cmbPump.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        UltraGridBand7.ColHeadersVisible = False
        UltraGridColumn13.Header.VisiblePosition = 0
        UltraGridColumn13.Hidden = True
        UltraGridColumn14.Header.Caption = "Code"
        UltraGridColumn14.Header.VisiblePosition = 1
        UltraGridColumn14.Hidden = True
        UltraGridColumn15.Header.Caption = "Omschrijving"
        UltraGridColumn15.Header.VisiblePosition = 2
        UltraGridColumn15.Width = 248
        UltraGridBand7.Columns.AddRange(New Object() {UltraGridColumn13, UltraGridColumn14, UltraGridColumn15})
        Me.cmbPump.DisplayLayout.BandsSerializer.Add(UltraGridBand7)
        Me.cmbPump.LimitToList = True
        Me.cmbPump.Location = New System.Drawing.Point(463, 59)
        Me.cmbPump.Name = "cmbPump"
        Me.cmbPump.Size = New System.Drawing.Size(216, 22)
        Me.cmbPump.StyleSetName = "ControlObjectEditor"
        Me.cmbPump.TabIndex = 5
        Me.cmbPump.Tag = "FLU022"
        '
        'UltraLabel13
        '
        Me.UltraLabel13.Location = New System.Drawing.Point(0, 5)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(61, 17)
        Me.UltraLabel13.TabIndex = 2
        Me.UltraLabel13.Text = "Door"
        '
        'lblSummary
        '
        Me.lblSummary.Location = New System.Drawing.Point(0, 148)
        Me.lblSummary.Name = "lblSummary"
        Me.lblSummary.Size = New System.Drawing.Size(100, 17)
        Me.lblSummary.TabIndex = 4
        Me.lblSummary.Text = "Samenvatting"
        '
        'txtSummary
        '
        Me.txtSummary.Location = New System.Drawing.Point(106, 144)
        Me.txtSummary.Multiline = True
        Me.txtSummary.Name = "txtSummary"
        Me.txtSummary.ReadOnly = True
        Me.txtSummary.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSummary.Size = New System.Drawing.Size(573, 146)
        Me.txtSummary.StyleSetName = "ControlObjectEditor"
        Me.txtSummary.TabIndex = 8
        Me.txtSummary.Tag = "FLU011"
        '
        'UltraExplorerBarContainerControl6
        '
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.lblTotalHours)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.txtTotalHours)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.UltraLabel8)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.txtOverruledHours)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.lblExtraHours)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.txtHoursExtra)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.lblHoursWO)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.txtHoursWO)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.txtLoanCosts)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.lblLoanCosts)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.txtTotalCosts)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.lblTotalCosts)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.txtOverruledCosts)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.lblOverruledCosts)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.txtExtraCosts)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.lblExtraCosts)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.txtCostsWO)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.lblCostsWO)
        Me.UltraExplorerBarContainerControl6.Location = New System.Drawing.Point(28, 534)
        Me.UltraExplorerBarContainerControl6.Name = "UltraExplorerBarContainerControl6"
        Me.UltraExplorerBarContainerControl6.Size = New System.Drawing.Size(682, 81)
        Me.UltraExplorerBarContainerControl6.TabIndex = 4
        '
        'lblTotalHours
        '
        Appearance7.TextHAlignAsString = "Right"
        Me.lblTotalHours.Appearance = Appearance7
        Me.lblTotalHours.Location = New System.Drawing.Point(279, 113)
        Me.lblTotalHours.Name = "lblTotalHours"
        Me.lblTotalHours.Size = New System.Drawing.Size(100, 23)
        Me.lblTotalHours.TabIndex = 52
        Me.lblTotalHours.Text = "Totale uren"
        '
        'txtTotalHours
        '
        Me.txtTotalHours.Location = New System.Drawing.Point(385, 109)
        Me.txtTotalHours.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtTotalHours.MaskInput = "{double:2.2}"
        Me.txtTotalHours.Name = "txtTotalHours"
        Me.txtTotalHours.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtTotalHours.ReadOnly = True
        Me.txtTotalHours.Size = New System.Drawing.Size(75, 21)
        Me.txtTotalHours.StyleSetName = "ControlObjectEditor"
        Me.txtTotalHours.TabIndex = 8
        Me.txtTotalHours.Tag = "FLU020"
        '
        'UltraLabel8
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.UltraLabel8.Appearance = Appearance8
        Me.UltraLabel8.Location = New System.Drawing.Point(279, 7)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel8.TabIndex = 50
        Me.UltraLabel8.Text = "Uren"
        '
        'txtOverruledHours
        '
        Me.txtOverruledHours.Location = New System.Drawing.Point(385, 3)
        Me.txtOverruledHours.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtOverruledHours.MaskInput = "{double:2.2}"
        Me.txtOverruledHours.Name = "txtOverruledHours"
        Me.txtOverruledHours.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtOverruledHours.Size = New System.Drawing.Size(75, 21)
        Me.txtOverruledHours.StyleSetName = "ControlObjectEditor"
        Me.txtOverruledHours.TabIndex = 1
        Me.txtOverruledHours.Tag = "FLU019"
        '
        'lblExtraHours
        '
        Appearance9.TextHAlignAsString = "Right"
        Me.lblExtraHours.Appearance = Appearance9
        Me.lblExtraHours.Location = New System.Drawing.Point(279, 87)
        Me.lblExtraHours.Name = "lblExtraHours"
        Me.lblExtraHours.Size = New System.Drawing.Size(100, 23)
        Me.lblExtraHours.TabIndex = 48
        Me.lblExtraHours.Text = "Extra uren"
        Me.lblExtraHours.Visible = False
        '
        'txtHoursExtra
        '
        Me.txtHoursExtra.Location = New System.Drawing.Point(385, 83)
        Me.txtHoursExtra.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtHoursExtra.MaskInput = "{double:2.2}"
        Me.txtHoursExtra.Name = "txtHoursExtra"
        Me.txtHoursExtra.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtHoursExtra.Size = New System.Drawing.Size(75, 21)
        Me.txtHoursExtra.StyleSetName = "ControlObjectEditor"
        Me.txtHoursExtra.TabIndex = 6
        Me.txtHoursExtra.Tag = "FLU018"
        Me.txtHoursExtra.Visible = False
        '
        'lblHoursWO
        '
        Appearance10.TextHAlignAsString = "Right"
        Me.lblHoursWO.Appearance = Appearance10
        Me.lblHoursWO.Location = New System.Drawing.Point(279, 59)
        Me.lblHoursWO.Name = "lblHoursWO"
        Me.lblHoursWO.Size = New System.Drawing.Size(100, 23)
        Me.lblHoursWO.TabIndex = 46
        Me.lblHoursWO.Text = "Uren werkorders"
        Me.lblHoursWO.Visible = False
        '
        'txtHoursWO
        '
        Me.txtHoursWO.Location = New System.Drawing.Point(385, 55)
        Me.txtHoursWO.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtHoursWO.MaskInput = "{double:2.2}"
        Me.txtHoursWO.Name = "txtHoursWO"
        Me.txtHoursWO.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtHoursWO.ReadOnly = True
        Me.txtHoursWO.Size = New System.Drawing.Size(75, 21)
        Me.txtHoursWO.StyleSetName = "ControlObjectEditor"
        Me.txtHoursWO.TabIndex = 4
        Me.txtHoursWO.Tag = "FLU017"
        Me.txtHoursWO.Visible = False
        '
        'txtLoanCosts
        '
        Me.txtLoanCosts.Location = New System.Drawing.Point(106, 30)
        Me.txtLoanCosts.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtLoanCosts.Name = "txtLoanCosts"
        Me.txtLoanCosts.Size = New System.Drawing.Size(113, 21)
        Me.txtLoanCosts.StyleSetName = "ControlObjectEditor"
        Me.txtLoanCosts.TabIndex = 2
        Me.txtLoanCosts.Tag = "FLU021"
        '
        'lblLoanCosts
        '
        Me.lblLoanCosts.Location = New System.Drawing.Point(0, 34)
        Me.lblLoanCosts.Name = "lblLoanCosts"
        Me.lblLoanCosts.Size = New System.Drawing.Size(102, 23)
        Me.lblLoanCosts.TabIndex = 44
        Me.lblLoanCosts.Tag = ""
        Me.lblLoanCosts.Text = "Loonkosten"
        '
        'txtTotalCosts
        '
        Me.txtTotalCosts.Location = New System.Drawing.Point(106, 109)
        Me.txtTotalCosts.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtTotalCosts.Name = "txtTotalCosts"
        Me.txtTotalCosts.ReadOnly = True
        Me.txtTotalCosts.Size = New System.Drawing.Size(113, 21)
        Me.txtTotalCosts.StyleSetName = "ControlObjectEditor"
        Me.txtTotalCosts.TabIndex = 7
        Me.txtTotalCosts.Tag = "FLU015"
        '
        'lblTotalCosts
        '
        Me.lblTotalCosts.Location = New System.Drawing.Point(0, 113)
        Me.lblTotalCosts.Name = "lblTotalCosts"
        Me.lblTotalCosts.Size = New System.Drawing.Size(102, 23)
        Me.lblTotalCosts.TabIndex = 42
        Me.lblTotalCosts.Text = "Totale kosten"
        '
        'txtOverruledCosts
        '
        Me.txtOverruledCosts.Location = New System.Drawing.Point(106, 3)
        Me.txtOverruledCosts.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtOverruledCosts.Name = "txtOverruledCosts"
        Me.txtOverruledCosts.Size = New System.Drawing.Size(113, 21)
        Me.txtOverruledCosts.StyleSetName = "ControlObjectEditor"
        Me.txtOverruledCosts.TabIndex = 0
        Me.txtOverruledCosts.Tag = "FLU014"
        '
        'lblOverruledCosts
        '
        Me.lblOverruledCosts.Location = New System.Drawing.Point(0, 7)
        Me.lblOverruledCosts.Name = "lblOverruledCosts"
        Me.lblOverruledCosts.Size = New System.Drawing.Size(102, 23)
        Me.lblOverruledCosts.TabIndex = 41
        Me.lblOverruledCosts.Tag = ""
        Me.lblOverruledCosts.Text = "Materiaalkosten"
        '
        'txtExtraCosts
        '
        Me.txtExtraCosts.Location = New System.Drawing.Point(106, 83)
        Me.txtExtraCosts.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtExtraCosts.Name = "txtExtraCosts"
        Me.txtExtraCosts.Size = New System.Drawing.Size(113, 21)
        Me.txtExtraCosts.StyleSetName = "ControlObjectEditor"
        Me.txtExtraCosts.TabIndex = 5
        Me.txtExtraCosts.Tag = "FLU013"
        Me.txtExtraCosts.Visible = False
        '
        'lblExtraCosts
        '
        Me.lblExtraCosts.Location = New System.Drawing.Point(0, 87)
        Me.lblExtraCosts.Name = "lblExtraCosts"
        Me.lblExtraCosts.Size = New System.Drawing.Size(102, 23)
        Me.lblExtraCosts.TabIndex = 38
        Me.lblExtraCosts.Text = "Extra kosten"
        Me.lblExtraCosts.Visible = False
        '
        'txtCostsWO
        '
        Me.txtCostsWO.Location = New System.Drawing.Point(106, 55)
        Me.txtCostsWO.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtCostsWO.Name = "txtCostsWO"
        Me.txtCostsWO.ReadOnly = True
        Me.txtCostsWO.Size = New System.Drawing.Size(113, 21)
        Me.txtCostsWO.StyleSetName = "ControlObjectEditor"
        Me.txtCostsWO.TabIndex = 3
        Me.txtCostsWO.Tag = "FLU012"
        Me.txtCostsWO.Visible = False
        '
        'lblCostsWO
        '
        Me.lblCostsWO.Location = New System.Drawing.Point(0, 59)
        Me.lblCostsWO.Name = "lblCostsWO"
        Me.lblCostsWO.Size = New System.Drawing.Size(102, 23)
        Me.lblCostsWO.TabIndex = 37
        Me.lblCostsWO.Tag = ""
        Me.lblCostsWO.Text = "Kosten werkorders"
        Me.lblCostsWO.Visible = False
        '
        'UltraExplorerBarContainerControl7
        '
        Me.UltraExplorerBarContainerControl7.Location = New System.Drawing.Point(28, 394)
        Me.UltraExplorerBarContainerControl7.Name = "UltraExplorerBarContainerControl7"
        Me.UltraExplorerBarContainerControl7.Size = New System.Drawing.Size(682, 0)
        Me.UltraExplorerBarContainerControl7.TabIndex = 0
        Me.UltraExplorerBarContainerControl7.Visible = False
        '
        'UltraExplorerBarContainerControl4
        '
        Me.UltraExplorerBarContainerControl4.Location = New System.Drawing.Point(28, 373)
        Me.UltraExplorerBarContainerControl4.Name = "UltraExplorerBarContainerControl4"
        Me.UltraExplorerBarContainerControl4.Size = New System.Drawing.Size(682, 0)
        Me.UltraExplorerBarContainerControl4.TabIndex = 6
        Me.UltraExplorerBarContainerControl4.Visible = False
        '
        'UltraExplorerBarContainerControl3
        '
        Me.UltraExplorerBarContainerControl3.Location = New System.Drawing.Point(28, 470)
        Me.UltraExplorerBarContainerControl3.Name = "UltraExplorerBarContainerControl3"
        Me.UltraExplorerBarContainerControl3.Size = New System.Drawing.Size(682, 0)
        Me.UltraExplorerBarContainerControl3.TabIndex = 7
        Me.UltraExplorerBarContainerControl3.Visible = False
        '
        'UltraExplorerBarContainerControl8
        '
        Me.UltraExplorerBarContainerControl8.Location = New System.Drawing.Point(28, 508)
        Me.UltraExplorerBarContainerControl8.Name = "UltraExplorerBarContainerControl8"
        Me.UltraExplorerBarContainerControl8.Size = New System.Drawing.Size(682, 0)
        Me.UltraExplorerBarContainerControl8.TabIndex = 8
        Me.UltraExplorerBarContainerControl8.Visible = False
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.dbtnOutput)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnSave)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnAddDocument)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnNew)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 683)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(748, 42)
        Me.UltraPanel1.StyleSetName = "ButtonPanel"
        Me.UltraPanel1.TabIndex = 50
        '
        'dbtnOutput
        '
        Me.dbtnOutput.Location = New System.Drawing.Point(198, 6)
        Me.dbtnOutput.Name = "dbtnOutput"
        Me.dbtnOutput.PopupItemKey = "Output"
        Me.dbtnOutput.PopupItemProvider = Me.UltraToolbarsManager1
        Me.dbtnOutput.Size = New System.Drawing.Size(96, 29)
        Me.dbtnOutput.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.DropDownButtonOnly
        Me.dbtnOutput.TabIndex = 4
        Me.dbtnOutput.Text = "Afdrukken"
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
        Me.btnAddDocument.Location = New System.Drawing.Point(300, 6)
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
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl4)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl5)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl6)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl7)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl8)
        Me.UltraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarGroup8.Container = Me.UltraExplorerBarContainerControl2
        UltraExplorerBarGroup8.Settings.ContainerHeight = 158
        UltraExplorerBarGroup8.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup8.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup8.Text = "Meldingen"
        UltraExplorerBarGroup9.Container = Me.UltraExplorerBarContainerControl1
        UltraExplorerBarGroup9.Settings.ContainerHeight = 145
        UltraExplorerBarGroup9.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup9.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup9.Text = "Meldingsregistratie"
        UltraExplorerBarGroup10.Container = Me.UltraExplorerBarContainerControl5
        UltraExplorerBarGroup10.Settings.ContainerHeight = 296
        UltraExplorerBarGroup10.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup10.Text = "Afhandeling"
        UltraExplorerBarGroup11.Container = Me.UltraExplorerBarContainerControl6
        UltraExplorerBarGroup11.Key = "Financial"
        UltraExplorerBarGroup11.Settings.ContainerHeight = 81
        UltraExplorerBarGroup11.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup11.Text = "Kosten en uren"
        UltraExplorerBarGroup12.Container = Me.UltraExplorerBarContainerControl7
        UltraExplorerBarGroup12.Expanded = False
        UltraExplorerBarGroup12.Key = "Measurements"
        UltraExplorerBarGroup12.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup12.Text = "Meter- & tellerstanden"
        UltraExplorerBarGroup13.Container = Me.UltraExplorerBarContainerControl4
        UltraExplorerBarGroup13.Expanded = False
        UltraExplorerBarGroup13.Settings.ContainerHeight = 209
        UltraExplorerBarGroup13.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup13.Text = "Werkorders"
        UltraExplorerBarGroup13.Visible = False
        UltraExplorerBarGroup1.Container = Me.UltraExplorerBarContainerControl3
        UltraExplorerBarGroup1.Expanded = False
        UltraExplorerBarGroup1.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup1.Text = "Berichten"
        UltraExplorerBarGroup1.Visible = False
        UltraExplorerBarGroup2.Container = Me.UltraExplorerBarContainerControl8
        UltraExplorerBarGroup2.Expanded = False
        UltraExplorerBarGroup2.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup2.Text = "Documenten"
        UltraExplorerBarGroup2.Visible = False
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup8, UltraExplorerBarGroup9, UltraExplorerBarGroup10, UltraExplorerBarGroup11, UltraExplorerBarGroup12, UltraExplorerBarGroup13, UltraExplorerBarGroup1, UltraExplorerBarGroup2})
        Me.UltraExplorerBar1.Location = New System.Drawing.Point(0, 0)
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.ShowDefaultContextMenu = False
        Me.UltraExplorerBar1.Size = New System.Drawing.Size(748, 683)
        Me.UltraExplorerBar1.StyleSetName = "ControlObjectEditor"
        Me.UltraExplorerBar1.TabIndex = 0
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        '_ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top
        '
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top.Name = "_ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top"
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(748, 0)
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom
        '
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 725)
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom.Name = "_ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom"
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(748, 0)
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left
        '
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left.Name = "_ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left"
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 725)
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right
        '
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(748, 0)
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right.Name = "_ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right"
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 725)
        Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'ListTickets
        '
        Me.ListTickets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListTickets.Location = New System.Drawing.Point(0, 0)
        Me.ListTickets.Name = "ListTickets"
        Me.ListTickets.Size = New System.Drawing.Size(682, 158)
        Me.ListTickets.TabIndex = 0
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        ButtonTool1.SharedPropsInternal.Caption = "Naar printer"
        ButtonTool2.SharedPropsInternal.Caption = "Naar PDF"
        PopupMenuTool1.SharedPropsInternal.Caption = "Afdrukken"
        PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, PopupMenuTool1})
        '
        'ObjectTicketCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UltraExplorerBar1)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Controls.Add(Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top)
        Me.Name = "ObjectTicketCtrl"
        Me.Size = New System.Drawing.Size(748, 725)
        Me.UltraExplorerBarContainerControl2.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.PerformLayout()
        CType(Me.cmbProgressState, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemark, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelephoneRequester, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmailRequester, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRequester, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBarContainerControl5.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl5.PerformLayout()
        CType(Me.cmbSolution, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCause, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbComponentType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udtEndDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udtStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSupplier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPersonel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPump, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBarContainerControl6.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl6.PerformLayout()
        CType(Me.txtTotalHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOverruledHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHoursExtra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHoursWO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLoanCosts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalCosts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOverruledCosts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExtraCosts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCostsWO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBar1.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents btnAddDocument As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNew As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraExplorerBar1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents UltraExplorerBarContainerControl1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents txtDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblRequester As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblId As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraExplorerBarContainerControl2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents ListTickets As Galderia.SAM.Win.WinApp.ListCtrl
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraExplorerBarContainerControl3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents btnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbStatus As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraExplorerBarContainerControl4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtRemark As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtTelephoneRequester As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTelephoneRequester As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEmailRequester As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblEmailRequester As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtRequester As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraExplorerBarContainerControl5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents lblSummary As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSummary As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraExplorerBarContainerControl6 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents txtLoanCosts As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents lblLoanCosts As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTotalCosts As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents lblTotalCosts As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtOverruledCosts As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents lblOverruledCosts As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtExtraCosts As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents lblExtraCosts As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCostsWO As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents lblCostsWO As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTotalHours As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTotalHours As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtOverruledHours As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblExtraHours As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtHoursExtra As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblHoursWO As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtHoursWO As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraExplorerBarContainerControl7 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents lblPump As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbPump As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDescription As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraExplorerBarContainerControl8 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents cmbProgressState As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbPersonel As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbSupplier As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblSupplier As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents udtEndDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents udtStartDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbComponentType As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblComponent As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbSolution As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblSolution As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbCause As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblCause As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents _ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ObjectInspectionV2Ctrl_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents dbtnOutput As Infragistics.Win.Misc.UltraDropDownButton
End Class
