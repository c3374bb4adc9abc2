<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ObjectIViewCtrl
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
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance128 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance129 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance130 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance131 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance132 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance133 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance134 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance135 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance136 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance137 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance138 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DateButton1 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn64 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn65 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn66 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn88 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn89 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn90 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim ValueListItem113 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem114 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem115 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem116 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem117 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem118 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim DateButton2 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim UltraListViewSubItemColumn1 As Infragistics.Win.UltraWinListView.UltraListViewSubItemColumn = New Infragistics.Win.UltraWinListView.UltraListViewSubItemColumn("Value")
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.cmbIViewStation = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraExplorerBarContainerControl2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.ListCtrl1 = New Galderia.SAM.Win.WinApp.ListCtrl()
        Me.UltraExplorerBarContainerControl3 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.uccDatumBeginStand = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtBeginStand = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtValue = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbEenheid = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbSensorSoort = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbActions = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblId = New Infragistics.Win.Misc.UltraLabel()
        Me.txtStoringsTekst = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbType = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblPomp = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbPump = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.uccHistorySince = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.lvHistory = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraExplorerBarContainerControl4 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.uceShowHistory = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.ListCtrl2 = New Galderia.SAM.Win.WinApp.ListCtrl()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.btnAddFromIView = New Infragistics.Win.Misc.UltraButton()
        Me.btnSave = New Infragistics.Win.Misc.UltraButton()
        Me.btnLoadHistoryFromIView = New Infragistics.Win.Misc.UltraButton()
        Me.ebIView = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.UltraExplorerBarContainerControl1.SuspendLayout()
        CType(Me.cmbIViewStation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBarContainerControl2.SuspendLayout()
        Me.UltraExplorerBarContainerControl3.SuspendLayout()
        CType(Me.uccDatumBeginStand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBeginStand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEenheid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSensorSoort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStoringsTekst, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPump, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uccHistorySince, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBarContainerControl4.SuspendLayout()
        CType(Me.uceShowHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.ebIView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ebIView.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraExplorerBarContainerControl1
        '
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbIViewStation)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel1)
        Me.UltraExplorerBarContainerControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        Me.UltraExplorerBarContainerControl1.Size = New System.Drawing.Size(1121, 28)
        Me.UltraExplorerBarContainerControl1.TabIndex = 0
        Me.UltraExplorerBarContainerControl1.Visible = False
        '
        'cmbIViewStation
        '
        Me.cmbIViewStation.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        Appearance98.BackColor = System.Drawing.SystemColors.Window
        Appearance98.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cmbIViewStation.DisplayLayout.Appearance = Appearance98
        Me.cmbIViewStation.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbIViewStation.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance128.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance128.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance128.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance128.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbIViewStation.DisplayLayout.GroupByBox.Appearance = Appearance128
        Appearance129.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbIViewStation.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance129
        Me.cmbIViewStation.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance130.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance130.BackColor2 = System.Drawing.SystemColors.Control
        Appearance130.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance130.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbIViewStation.DisplayLayout.GroupByBox.PromptAppearance = Appearance130
        Me.cmbIViewStation.DisplayLayout.MaxColScrollRegions = 1
        Me.cmbIViewStation.DisplayLayout.MaxRowScrollRegions = 1
        Appearance131.BackColor = System.Drawing.SystemColors.Window
        Appearance131.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbIViewStation.DisplayLayout.Override.ActiveCellAppearance = Appearance131
        Appearance132.BackColor = System.Drawing.SystemColors.Highlight
        Appearance132.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmbIViewStation.DisplayLayout.Override.ActiveRowAppearance = Appearance132
        Me.cmbIViewStation.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.cmbIViewStation.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmbIViewStation.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbIViewStation.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmbIViewStation.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cmbIViewStation.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance133.BackColor = System.Drawing.SystemColors.Window
        Me.cmbIViewStation.DisplayLayout.Override.CardAreaAppearance = Appearance133
        Appearance134.BorderColor = System.Drawing.Color.Silver
        Appearance134.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cmbIViewStation.DisplayLayout.Override.CellAppearance = Appearance134
        Me.cmbIViewStation.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.cmbIViewStation.DisplayLayout.Override.CellPadding = 0
        Me.cmbIViewStation.DisplayLayout.Override.ColumnAutoSizeMode = Infragistics.Win.UltraWinGrid.ColumnAutoSizeMode.AllRowsInBand
        Me.cmbIViewStation.DisplayLayout.Override.FilterEvaluationTrigger = Infragistics.Win.UltraWinGrid.FilterEvaluationTrigger.OnCellValueChange
        Appearance135.BackColor = System.Drawing.SystemColors.Control
        Appearance135.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance135.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance135.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance135.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbIViewStation.DisplayLayout.Override.GroupByRowAppearance = Appearance135
        Appearance136.TextHAlignAsString = "Left"
        Me.cmbIViewStation.DisplayLayout.Override.HeaderAppearance = Appearance136
        Me.cmbIViewStation.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cmbIViewStation.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance137.BackColor = System.Drawing.SystemColors.Window
        Appearance137.BorderColor = System.Drawing.Color.Silver
        Me.cmbIViewStation.DisplayLayout.Override.RowAppearance = Appearance137
        Me.cmbIViewStation.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmbIViewStation.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.cmbIViewStation.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.cmbIViewStation.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Appearance138.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmbIViewStation.DisplayLayout.Override.TemplateAddRowAppearance = Appearance138
        Me.cmbIViewStation.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cmbIViewStation.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cmbIViewStation.DisplayLayout.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControl
        Me.cmbIViewStation.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.cmbIViewStation.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cmbIViewStation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbIViewStation.LimitToList = True
        Me.cmbIViewStation.Location = New System.Drawing.Point(128, 0)
        Me.cmbIViewStation.Name = "cmbIViewStation"
        Me.cmbIViewStation.Size = New System.Drawing.Size(301, 22)
        Me.cmbIViewStation.StyleSetName = "ControlObjectEditor"
        Me.cmbIViewStation.TabIndex = 13
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(0, 4)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(122, 23)
        Me.UltraLabel1.TabIndex = 11
        Me.UltraLabel1.Text = "Code"
        '
        'UltraExplorerBarContainerControl2
        '
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.ListCtrl1)
        Me.UltraExplorerBarContainerControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl2.Name = "UltraExplorerBarContainerControl2"
        Me.UltraExplorerBarContainerControl2.Size = New System.Drawing.Size(1121, 208)
        Me.UltraExplorerBarContainerControl2.TabIndex = 0
        Me.UltraExplorerBarContainerControl2.Visible = False
        '
        'ListCtrl1
        '
        Me.ListCtrl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListCtrl1.Location = New System.Drawing.Point(3, 0)
        Me.ListCtrl1.Name = "ListCtrl1"
        Me.ListCtrl1.Size = New System.Drawing.Size(1115, 205)
        Me.ListCtrl1.TabIndex = 3
        '
        'UltraExplorerBarContainerControl3
        '
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraLabel9)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.uccDatumBeginStand)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraLabel2)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.txtBeginStand)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraLabel8)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.txtValue)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraLabel7)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.txtDescription)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraLabel6)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.cmbEenheid)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraLabel5)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.cmbSensorSoort)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraLabel4)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.cmbActions)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.lblId)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.txtStoringsTekst)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraLabel10)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.cmbType)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.lblPomp)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.cmbPump)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.uccHistorySince)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.lvHistory)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraLabel3)
        Me.UltraExplorerBarContainerControl3.Location = New System.Drawing.Point(28, -106)
        Me.UltraExplorerBarContainerControl3.Name = "UltraExplorerBarContainerControl3"
        Me.UltraExplorerBarContainerControl3.Size = New System.Drawing.Size(1121, 177)
        Me.UltraExplorerBarContainerControl3.TabIndex = 1
        '
        'UltraLabel9
        '
        Me.UltraLabel9.Location = New System.Drawing.Point(427, 141)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(108, 22)
        Me.UltraLabel9.TabIndex = 41
        Me.UltraLabel9.Text = "Datum beginstand"
        '
        'uccDatumBeginStand
        '
        Me.uccDatumBeginStand.DateButtons.Add(DateButton1)
        Me.uccDatumBeginStand.Location = New System.Drawing.Point(541, 138)
        Me.uccDatumBeginStand.Name = "uccDatumBeginStand"
        Me.uccDatumBeginStand.NonAutoSizeHeight = 21
        Me.uccDatumBeginStand.Size = New System.Drawing.Size(124, 21)
        Me.uccDatumBeginStand.StyleSetName = "ControlObjectEditor"
        Me.uccDatumBeginStand.TabIndex = 40
        Me.uccDatumBeginStand.Value = New Date(2012, 3, 7, 0, 0, 0, 0)
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(3, 142)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(119, 23)
        Me.UltraLabel2.TabIndex = 39
        Me.UltraLabel2.Text = "Beginstand meter"
        '
        'txtBeginStand
        '
        Me.txtBeginStand.Location = New System.Drawing.Point(128, 138)
        Me.txtBeginStand.Name = "txtBeginStand"
        Me.txtBeginStand.Size = New System.Drawing.Size(182, 21)
        Me.txtBeginStand.StyleSetName = "ControlObjectEditor"
        Me.txtBeginStand.TabIndex = 38
        Me.txtBeginStand.Tag = "FLD_ID"
        '
        'UltraLabel8
        '
        Me.UltraLabel8.Location = New System.Drawing.Point(427, 5)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(108, 23)
        Me.UltraLabel8.TabIndex = 37
        Me.UltraLabel8.Text = "Waarde"
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(541, 1)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.ReadOnly = True
        Me.txtValue.Size = New System.Drawing.Size(124, 21)
        Me.txtValue.StyleSetName = "ControlObjectEditor"
        Me.txtValue.TabIndex = 36
        Me.txtValue.Tag = "FLD_ID"
        '
        'UltraLabel7
        '
        Me.UltraLabel7.Location = New System.Drawing.Point(3, 5)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(119, 23)
        Me.UltraLabel7.TabIndex = 35
        Me.UltraLabel7.Text = "Beschrijving"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(128, 1)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(293, 21)
        Me.txtDescription.StyleSetName = "ControlObjectEditor"
        Me.txtDescription.TabIndex = 34
        Me.txtDescription.Tag = "FLD_ID"
        '
        'UltraLabel6
        '
        Me.UltraLabel6.Location = New System.Drawing.Point(3, 111)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(119, 22)
        Me.UltraLabel6.TabIndex = 33
        Me.UltraLabel6.Text = "Eenheid"
        '
        'cmbEenheid
        '
        UltraGridColumn64.Header.VisiblePosition = 0
        UltraGridColumn64.Hidden = True
        UltraGridColumn65.Header.Caption = "Code"
        UltraGridColumn65.Header.VisiblePosition = 1
        UltraGridColumn66.Header.Caption = "Omschrijving"
        UltraGridColumn66.Header.VisiblePosition = 2
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn64, UltraGridColumn65, UltraGridColumn66})
        Me.cmbEenheid.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.cmbEenheid.Location = New System.Drawing.Point(128, 110)
        Me.cmbEenheid.Name = "cmbEenheid"
        Me.cmbEenheid.Size = New System.Drawing.Size(182, 22)
        Me.cmbEenheid.StyleSetName = "ControlObjectEditor"
        Me.cmbEenheid.TabIndex = 32
        Me.cmbEenheid.Tag = "FLD005"
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Location = New System.Drawing.Point(427, 61)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(108, 22)
        Me.UltraLabel5.TabIndex = 31
        Me.UltraLabel5.Text = "Sensorsoort"
        '
        'cmbSensorSoort
        '
        UltraGridColumn88.Header.VisiblePosition = 0
        UltraGridColumn88.Hidden = True
        UltraGridColumn89.Header.Caption = "Code"
        UltraGridColumn89.Header.VisiblePosition = 1
        UltraGridColumn90.Header.Caption = "Omschrijving"
        UltraGridColumn90.Header.VisiblePosition = 2
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn88, UltraGridColumn89, UltraGridColumn90})
        Me.cmbSensorSoort.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.cmbSensorSoort.Location = New System.Drawing.Point(541, 57)
        Me.cmbSensorSoort.Name = "cmbSensorSoort"
        Me.cmbSensorSoort.Size = New System.Drawing.Size(124, 22)
        Me.cmbSensorSoort.StyleSetName = "ControlObjectEditor"
        Me.cmbSensorSoort.TabIndex = 30
        Me.cmbSensorSoort.Tag = "FLD005"
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Location = New System.Drawing.Point(3, 60)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(119, 23)
        Me.UltraLabel4.TabIndex = 29
        Me.UltraLabel4.Text = "Actie"
        '
        'cmbActions
        '
        ValueListItem113.DataValue = Global.Microsoft.VisualBasic.ChrW(49)
        ValueListItem113.DisplayText = "Geen actie"
        ValueListItem114.DataValue = Global.Microsoft.VisualBasic.ChrW(50)
        ValueListItem114.DisplayText = "Storing maken"
        ValueListItem115.DataValue = "3"
        ValueListItem115.DisplayText = "Meterstand opslaan"
        Me.cmbActions.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem113, ValueListItem114, ValueListItem115})
        Me.cmbActions.Location = New System.Drawing.Point(128, 56)
        Me.cmbActions.Name = "cmbActions"
        Me.cmbActions.Size = New System.Drawing.Size(151, 21)
        Me.cmbActions.StyleSetName = "ControlObjectEditor"
        Me.cmbActions.TabIndex = 28
        Me.cmbActions.Tag = "FLD002"
        '
        'lblId
        '
        Me.lblId.Location = New System.Drawing.Point(3, 88)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(119, 23)
        Me.lblId.TabIndex = 27
        Me.lblId.Text = "Beschrijving meter"
        '
        'txtStoringsTekst
        '
        Me.txtStoringsTekst.Location = New System.Drawing.Point(128, 84)
        Me.txtStoringsTekst.Name = "txtStoringsTekst"
        Me.txtStoringsTekst.Size = New System.Drawing.Size(455, 21)
        Me.txtStoringsTekst.StyleSetName = "ControlObjectEditor"
        Me.txtStoringsTekst.TabIndex = 26
        Me.txtStoringsTekst.Tag = "FLD_ID"
        '
        'UltraLabel10
        '
        Me.UltraLabel10.Location = New System.Drawing.Point(427, 35)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(108, 23)
        Me.UltraLabel10.TabIndex = 25
        Me.UltraLabel10.Text = "Sensortype"
        '
        'cmbType
        '
        ValueListItem116.DataValue = Global.Microsoft.VisualBasic.ChrW(50)
        ValueListItem116.DisplayText = "Alarm sensor"
        ValueListItem117.DataValue = Global.Microsoft.VisualBasic.ChrW(51)
        ValueListItem117.DisplayText = "Waarde sensor"
        ValueListItem118.DataValue = "4"
        ValueListItem118.DisplayText = "Uit/Aan sensor"
        Me.cmbType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem116, ValueListItem117, ValueListItem118})
        Me.cmbType.Location = New System.Drawing.Point(541, 31)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(124, 21)
        Me.cmbType.StyleSetName = "ControlObjectEditor"
        Me.cmbType.TabIndex = 24
        Me.cmbType.Tag = "FLD002"
        '
        'lblPomp
        '
        Me.lblPomp.Location = New System.Drawing.Point(3, 34)
        Me.lblPomp.Name = "lblPomp"
        Me.lblPomp.Size = New System.Drawing.Size(119, 22)
        Me.lblPomp.TabIndex = 19
        Me.lblPomp.Text = "Pomp"
        '
        'cmbPump
        '
        UltraGridColumn9.Header.VisiblePosition = 0
        UltraGridColumn9.Hidden = True
        UltraGridColumn10.Header.Caption = "Code"
        UltraGridColumn10.Header.VisiblePosition = 1
        UltraGridColumn19.Header.Caption = "Omschrijving"
        UltraGridColumn19.Header.VisiblePosition = 2
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn9, UltraGridColumn10, UltraGridColumn19})
        Me.cmbPump.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.cmbPump.Location = New System.Drawing.Point(128, 28)
        Me.cmbPump.Name = "cmbPump"
        Me.cmbPump.Size = New System.Drawing.Size(151, 22)
        Me.cmbPump.StyleSetName = "ControlObjectEditor"
        Me.cmbPump.TabIndex = 18
        Me.cmbPump.Tag = "FLD005"
        '
        'uccHistorySince
        '
        Me.uccHistorySince.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uccHistorySince.DateButtons.Add(DateButton2)
        Me.uccHistorySince.Location = New System.Drawing.Point(986, 1)
        Me.uccHistorySince.Name = "uccHistorySince"
        Me.uccHistorySince.NonAutoSizeHeight = 21
        Me.uccHistorySince.Size = New System.Drawing.Size(135, 21)
        Me.uccHistorySince.StyleSetName = "ControlObjectEditor"
        Me.uccHistorySince.TabIndex = 17
        Me.uccHistorySince.Value = New Date(2012, 3, 7, 0, 0, 0, 0)
        Me.uccHistorySince.Visible = False
        '
        'lvHistory
        '
        Me.lvHistory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvHistory.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[False]
        Me.lvHistory.Location = New System.Drawing.Point(809, 28)
        Me.lvHistory.MainColumn.Text = "Datum"
        Me.lvHistory.Name = "lvHistory"
        Me.lvHistory.Size = New System.Drawing.Size(312, 139)
        UltraListViewSubItemColumn1.Key = "Value"
        UltraListViewSubItemColumn1.Text = "Waarde"
        Me.lvHistory.SubItemColumns.AddRange(New Infragistics.Win.UltraWinListView.UltraListViewSubItemColumn() {UltraListViewSubItemColumn1})
        Me.lvHistory.TabIndex = 15
        Me.lvHistory.Text = "UltraListView1"
        Me.lvHistory.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        Me.lvHistory.Visible = False
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel3.Location = New System.Drawing.Point(809, 4)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(171, 23)
        Me.UltraLabel3.TabIndex = 16
        Me.UltraLabel3.Text = "Historie uit i-View vanaf:"
        Me.UltraLabel3.Visible = False
        '
        'UltraExplorerBarContainerControl4
        '
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.uceShowHistory)
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.ListCtrl2)
        Me.UltraExplorerBarContainerControl4.Location = New System.Drawing.Point(28, 128)
        Me.UltraExplorerBarContainerControl4.Name = "UltraExplorerBarContainerControl4"
        Me.UltraExplorerBarContainerControl4.Size = New System.Drawing.Size(1121, 401)
        Me.UltraExplorerBarContainerControl4.TabIndex = 2
        '
        'uceShowHistory
        '
        ValueListItem1.DataValue = CType(0, Byte)
        ValueListItem1.DisplayText = "Vandaag"
        ValueListItem2.DataValue = CType(1, Byte)
        ValueListItem2.DisplayText = "Laatste 3 dagen"
        ValueListItem3.DataValue = CType(2, Byte)
        ValueListItem3.DisplayText = "Laatste week"
        ValueListItem4.DataValue = CType(3, Byte)
        ValueListItem4.DisplayText = "Laatste 2 weken"
        Me.uceShowHistory.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.uceShowHistory.Location = New System.Drawing.Point(3, 1)
        Me.uceShowHistory.Name = "uceShowHistory"
        Me.uceShowHistory.Size = New System.Drawing.Size(276, 21)
        Me.uceShowHistory.StyleSetName = "ControlObjectEditor"
        Me.uceShowHistory.TabIndex = 6
        Me.uceShowHistory.Text = "Vandaag"
        '
        'ListCtrl2
        '
        Me.ListCtrl2.Location = New System.Drawing.Point(3, 28)
        Me.ListCtrl2.Name = "ListCtrl2"
        Me.ListCtrl2.Size = New System.Drawing.Size(276, 367)
        Me.ListCtrl2.TabIndex = 4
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
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnAddFromIView)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnSave)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnLoadHistoryFromIView)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 554)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1187, 42)
        Me.UltraPanel1.TabIndex = 48
        '
        'btnAddFromIView
        '
        Me.btnAddFromIView.Location = New System.Drawing.Point(106, 6)
        Me.btnAddFromIView.Name = "btnAddFromIView"
        Me.btnAddFromIView.Size = New System.Drawing.Size(130, 29)
        Me.btnAddFromIView.TabIndex = 1
        Me.btnAddFromIView.Text = "Koppelen met IView"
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
        'btnLoadHistoryFromIView
        '
        Me.btnLoadHistoryFromIView.Location = New System.Drawing.Point(106, 6)
        Me.btnLoadHistoryFromIView.Name = "btnLoadHistoryFromIView"
        Me.btnLoadHistoryFromIView.Size = New System.Drawing.Size(114, 29)
        Me.btnLoadHistoryFromIView.TabIndex = 5
        Me.btnLoadHistoryFromIView.Text = "Historie uit IView"
        Me.btnLoadHistoryFromIView.Visible = False
        '
        'ebIView
        '
        Me.ebIView.Controls.Add(Me.UltraExplorerBarContainerControl1)
        Me.ebIView.Controls.Add(Me.UltraExplorerBarContainerControl2)
        Me.ebIView.Controls.Add(Me.UltraExplorerBarContainerControl3)
        Me.ebIView.Controls.Add(Me.UltraExplorerBarContainerControl4)
        Me.ebIView.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarGroup1.Container = Me.UltraExplorerBarContainerControl1
        UltraExplorerBarGroup1.Enabled = False
        Appearance17.BorderAlpha = Infragistics.Win.Alpha.Transparent
        UltraExplorerBarGroup1.Settings.AppearancesSmall.Appearance = Appearance17
        UltraExplorerBarGroup1.Settings.ContainerHeight = 28
        UltraExplorerBarGroup1.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup1.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlBar
        UltraExplorerBarGroup1.Text = "Station"
        UltraExplorerBarGroup2.Container = Me.UltraExplorerBarContainerControl2
        UltraExplorerBarGroup2.Key = "Sensors"
        UltraExplorerBarGroup2.Settings.ContainerHeight = 208
        UltraExplorerBarGroup2.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlBar
        UltraExplorerBarGroup2.Text = "Sensoren"
        UltraExplorerBarGroup3.Container = Me.UltraExplorerBarContainerControl3
        UltraExplorerBarGroup3.Key = "SensorInfo"
        UltraExplorerBarGroup3.Settings.ContainerHeight = 177
        UltraExplorerBarGroup3.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlBar
        UltraExplorerBarGroup3.Text = "Sensor informatie"
        UltraExplorerBarGroup4.Container = Me.UltraExplorerBarContainerControl4
        UltraExplorerBarGroup4.Settings.ContainerHeight = 401
        UltraExplorerBarGroup4.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlBar
        UltraExplorerBarGroup4.Text = "Sensor historie data"
        Me.ebIView.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2, UltraExplorerBarGroup3, UltraExplorerBarGroup4})
        Me.ebIView.Location = New System.Drawing.Point(0, 0)
        Me.ebIView.Name = "ebIView"
        Me.ebIView.ShowDefaultContextMenu = False
        Me.ebIView.Size = New System.Drawing.Size(1187, 554)
        Me.ebIView.StyleSetName = "ControlObjectEditor"
        Me.ebIView.TabIndex = 49
        '
        'ObjectIViewCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ebIView)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Name = "ObjectIViewCtrl"
        Me.Size = New System.Drawing.Size(1187, 596)
        Me.UltraExplorerBarContainerControl1.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.PerformLayout()
        CType(Me.cmbIViewStation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBarContainerControl2.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl3.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl3.PerformLayout()
        CType(Me.uccDatumBeginStand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBeginStand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEenheid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSensorSoort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbActions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStoringsTekst, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPump, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uccHistorySince, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBarContainerControl4.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl4.PerformLayout()
        CType(Me.uceShowHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.ebIView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ebIView.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents btnAddFromIView As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ebIView As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents UltraExplorerBarContainerControl1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraExplorerBarContainerControl2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents btnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCopyPump As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmbIViewStation As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents ListCtrl1 As ListCtrl
    Friend WithEvents UltraExplorerBarContainerControl3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents uccHistorySince As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lvHistory As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents lblPomp As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbPump As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbType As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblId As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtStoringsTekst As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbEenheid As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbSensorSoort As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbActions As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtValue As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnLoadHistoryFromIView As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraExplorerBarContainerControl4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents ListCtrl2 As ListCtrl
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents uccDatumBeginStand As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBeginStand As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents uceShowHistory As Infragistics.Win.UltraWinEditors.UltraComboEditor
End Class
