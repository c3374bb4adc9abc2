<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ObjectFailureCtrl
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
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Me.UltraExplorerBarContainerControl2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.ListFailures = New Galderia.SAM.Win.WinApp.ListCtrl()
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.cmbSupplier = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblSupplier = New Infragistics.Win.Misc.UltraLabel()
        Me.txtBy = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cmbProgressState = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbStatus = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtRemarks = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtInternalCosts = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnReport = New Infragistics.Win.Misc.UltraButton()
        Me.lblPomp = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbPump = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtCosts = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtHours = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblId = New Infragistics.Win.Misc.UltraLabel()
        Me.txtID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraExplorerBarContainerControl4 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraExplorerBarContainerControl3 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.btnSave = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddDocument = New Infragistics.Win.Misc.UltraButton()
        Me.btnNew = New Infragistics.Win.Misc.UltraButton()
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraExplorerBarContainerControl2.SuspendLayout()
        Me.UltraExplorerBarContainerControl1.SuspendLayout()
        CType(Me.cmbSupplier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProgressState, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemarks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInternalCosts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPump, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCosts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHours, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.ListFailures)
        Me.UltraExplorerBarContainerControl2.Location = New System.Drawing.Point(28, 47)
        Me.UltraExplorerBarContainerControl2.Name = "UltraExplorerBarContainerControl2"
        Me.UltraExplorerBarContainerControl2.Size = New System.Drawing.Size(693, 158)
        Me.UltraExplorerBarContainerControl2.TabIndex = 1
        '
        'ListFailures
        '
        Me.ListFailures.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListFailures.Location = New System.Drawing.Point(0, 0)
        Me.ListFailures.Name = "ListFailures"
        Me.ListFailures.Size = New System.Drawing.Size(693, 158)
        Me.ListFailures.TabIndex = 0
        '
        'UltraExplorerBarContainerControl1
        '
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbSupplier)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.lblSupplier)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtBy)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbProgressState)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtDescription)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel10)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbStatus)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel9)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtRemarks)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtInternalCosts)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel8)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.btnReport)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.lblPomp)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbPump)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtCosts)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel6)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel5)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtHours)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtDate)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel4)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel3)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.lblId)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtID)
        Me.UltraExplorerBarContainerControl1.Location = New System.Drawing.Point(28, 262)
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        Me.UltraExplorerBarContainerControl1.Size = New System.Drawing.Size(693, 267)
        Me.UltraExplorerBarContainerControl1.TabIndex = 0
        '
        'cmbSupplier
        '
        Me.cmbSupplier.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        UltraGridBand1.ColHeadersVisible = False
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.Caption = "Code"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.Header.Caption = "Omschrijving"
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 211
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3})
        Me.cmbSupplier.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.cmbSupplier.LimitToList = True
        Me.cmbSupplier.Location = New System.Drawing.Point(471, 85)
        Me.cmbSupplier.Name = "cmbSupplier"
        Me.cmbSupplier.Size = New System.Drawing.Size(211, 22)
        Me.cmbSupplier.StyleSetName = "ControlObjectEditor"
        Me.cmbSupplier.TabIndex = 6
        Me.cmbSupplier.Tag = "FLD016"
        Me.cmbSupplier.Visible = False
        '
        'lblSupplier
        '
        Appearance13.TextHAlignAsString = "Right"
        Me.lblSupplier.Appearance = Appearance13
        Me.lblSupplier.Location = New System.Drawing.Point(377, 90)
        Me.lblSupplier.Name = "lblSupplier"
        Me.lblSupplier.Size = New System.Drawing.Size(88, 20)
        Me.lblSupplier.TabIndex = 43
        Me.lblSupplier.Text = "Leverancier"
        Me.lblSupplier.Visible = False
        '
        'txtBy
        '
        Me.txtBy.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        UltraGridBand2.ColHeadersVisible = False
        UltraGridColumn4.Header.VisiblePosition = 0
        UltraGridColumn4.Hidden = True
        UltraGridColumn5.Header.Caption = "Code"
        UltraGridColumn5.Header.VisiblePosition = 1
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Header.Caption = "Omschrijving"
        UltraGridColumn6.Header.VisiblePosition = 2
        UltraGridColumn6.Width = 263
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn4, UltraGridColumn5, UltraGridColumn6})
        Me.txtBy.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.txtBy.LimitToList = True
        Me.txtBy.Location = New System.Drawing.Point(106, 85)
        Me.txtBy.Name = "txtBy"
        Me.txtBy.Size = New System.Drawing.Size(263, 22)
        Me.txtBy.StyleSetName = "ControlObjectEditor"
        Me.txtBy.TabIndex = 5
        Me.txtBy.Tag = "FLD017"
        '
        'cmbProgressState
        '
        Me.cmbProgressState.LimitToList = True
        Me.cmbProgressState.Location = New System.Drawing.Point(538, 3)
        Me.cmbProgressState.Name = "cmbProgressState"
        Me.cmbProgressState.Size = New System.Drawing.Size(144, 21)
        Me.cmbProgressState.StyleSetName = "ControlObjectEditor"
        Me.cmbProgressState.TabIndex = 2
        Me.cmbProgressState.Tag = "FLU006"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(106, 30)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(576, 21)
        Me.txtDescription.StyleSetName = "ControlObjectEditor"
        Me.txtDescription.TabIndex = 3
        Me.txtDescription.Tag = "FLD_OM"
        '
        'UltraLabel10
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.UltraLabel10.Appearance = Appearance1
        Me.UltraLabel10.Location = New System.Drawing.Point(471, 7)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel10.TabIndex = 23
        Me.UltraLabel10.Text = "Status"
        '
        'cmbStatus
        '
        ValueListItem1.DataValue = "1"c
        ValueListItem1.DisplayText = "Nieuw"
        ValueListItem2.DataValue = "2"c
        ValueListItem2.DisplayText = "Klad"
        ValueListItem3.DataValue = "6"c
        ValueListItem3.DisplayText = "In uitvoering"
        ValueListItem4.DataValue = "7"c
        ValueListItem4.DisplayText = "Gereed"
        ValueListItem5.DataValue = "8"c
        ValueListItem5.DisplayText = "Afgehandeld"
        ValueListItem6.DataValue = "A"c
        ValueListItem6.DisplayText = "Vervallen"
        Me.cmbStatus.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6})
        Me.cmbStatus.Location = New System.Drawing.Point(538, 3)
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.Size = New System.Drawing.Size(144, 21)
        Me.cmbStatus.StyleSetName = "ControlObjectEditor"
        Me.cmbStatus.TabIndex = 22
        Me.cmbStatus.Tag = "FLD002"
        Me.cmbStatus.Visible = False
        '
        'UltraLabel9
        '
        Me.UltraLabel9.Location = New System.Drawing.Point(0, 149)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel9.TabIndex = 21
        Me.UltraLabel9.Text = "Opmerking"
        '
        'txtRemarks
        '
        Me.txtRemarks.Location = New System.Drawing.Point(106, 146)
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRemarks.Size = New System.Drawing.Size(576, 83)
        Me.txtRemarks.StyleSetName = "ControlObjectEditor"
        Me.txtRemarks.TabIndex = 10
        Me.txtRemarks.Tag = "FLD025"
        '
        'txtInternalCosts
        '
        Me.txtInternalCosts.Location = New System.Drawing.Point(569, 113)
        Me.txtInternalCosts.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtInternalCosts.Name = "txtInternalCosts"
        Me.txtInternalCosts.Size = New System.Drawing.Size(113, 21)
        Me.txtInternalCosts.StyleSetName = "ControlObjectEditor"
        Me.txtInternalCosts.TabIndex = 9
        Me.txtInternalCosts.Tag = "FLD092"
        '
        'UltraLabel8
        '
        Appearance14.TextHAlignAsString = "Right"
        Me.UltraLabel8.Appearance = Appearance14
        Me.UltraLabel8.Location = New System.Drawing.Point(464, 117)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(99, 23)
        Me.UltraLabel8.TabIndex = 19
        Me.UltraLabel8.Text = "Materiaalkosten"
        '
        'btnReport
        '
        Me.btnReport.Location = New System.Drawing.Point(106, 235)
        Me.btnReport.Name = "btnReport"
        Me.btnReport.Size = New System.Drawing.Size(144, 25)
        Me.btnReport.TabIndex = 11
        Me.btnReport.Visible = False
        '
        'lblPomp
        '
        Me.lblPomp.Location = New System.Drawing.Point(0, 62)
        Me.lblPomp.Name = "lblPomp"
        Me.lblPomp.Size = New System.Drawing.Size(100, 22)
        Me.lblPomp.TabIndex = 17
        Me.lblPomp.Text = "Pomp"
        '
        'cmbPump
        '
        Me.cmbPump.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        UltraGridColumn7.Header.VisiblePosition = 0
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.Header.Caption = "Code"
        UltraGridColumn8.Header.VisiblePosition = 1
        UltraGridColumn8.Hidden = True
        UltraGridColumn9.Header.Caption = "Omschrijving"
        UltraGridColumn9.Header.VisiblePosition = 2
        UltraGridColumn9.Width = 263
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn7, UltraGridColumn8, UltraGridColumn9})
        Me.cmbPump.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.cmbPump.LimitToList = True
        Me.cmbPump.Location = New System.Drawing.Point(106, 57)
        Me.cmbPump.Name = "cmbPump"
        Me.cmbPump.Size = New System.Drawing.Size(263, 22)
        Me.cmbPump.StyleSetName = "ControlObjectEditor"
        Me.cmbPump.TabIndex = 4
        Me.cmbPump.Tag = "FLD005"
        '
        'txtCosts
        '
        Me.txtCosts.Location = New System.Drawing.Point(323, 113)
        Me.txtCosts.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtCosts.Name = "txtCosts"
        Me.txtCosts.Size = New System.Drawing.Size(113, 21)
        Me.txtCosts.StyleSetName = "ControlObjectEditor"
        Me.txtCosts.TabIndex = 8
        Me.txtCosts.Tag = "FLD036"
        '
        'UltraLabel6
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.UltraLabel6.Appearance = Appearance2
        Me.UltraLabel6.Location = New System.Drawing.Point(218, 117)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(99, 23)
        Me.UltraLabel6.TabIndex = 15
        Me.UltraLabel6.Text = "Loonkosten Extern"
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Location = New System.Drawing.Point(0, 117)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel5.TabIndex = 14
        Me.UltraLabel5.Text = "Uren intern"
        '
        'txtHours
        '
        Me.txtHours.Location = New System.Drawing.Point(105, 113)
        Me.txtHours.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtHours.MaskInput = "{double:2.2}"
        Me.txtHours.Name = "txtHours"
        Me.txtHours.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtHours.Size = New System.Drawing.Size(75, 21)
        Me.txtHours.StyleSetName = "ControlObjectEditor"
        Me.txtHours.TabIndex = 7
        Me.txtHours.Tag = "FLD033"
        '
        'txtDate
        '
        Me.txtDate.DateTime = New Date(2012, 10, 12, 0, 0, 0, 0)
        Me.txtDate.Location = New System.Drawing.Point(323, 3)
        Me.txtDate.MaskInput = "{date}"
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(113, 21)
        Me.txtDate.StyleSetName = "ControlObjectEditor"
        Me.txtDate.TabIndex = 1
        Me.txtDate.Tag = "FLD029"
        Me.txtDate.Value = New Date(2012, 10, 12, 0, 0, 0, 0)
        '
        'UltraLabel4
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.UltraLabel4.Appearance = Appearance4
        Me.UltraLabel4.Location = New System.Drawing.Point(256, 7)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel4.TabIndex = 10
        Me.UltraLabel4.Text = "Datum"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Location = New System.Drawing.Point(0, 90)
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
        Me.lblId.Text = "Storing"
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
        'UltraExplorerBarContainerControl4
        '
        Me.UltraExplorerBarContainerControl4.Location = New System.Drawing.Point(28, 110)
        Me.UltraExplorerBarContainerControl4.Name = "UltraExplorerBarContainerControl4"
        Me.UltraExplorerBarContainerControl4.Size = New System.Drawing.Size(693, 0)
        Me.UltraExplorerBarContainerControl4.TabIndex = 3
        Me.UltraExplorerBarContainerControl4.Visible = False
        '
        'UltraExplorerBarContainerControl3
        '
        Me.UltraExplorerBarContainerControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl3.Name = "UltraExplorerBarContainerControl3"
        Me.UltraExplorerBarContainerControl3.Size = New System.Drawing.Size(693, 150)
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
        Me.UltraPanel1.Size = New System.Drawing.Size(759, 42)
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
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl4)
        Me.UltraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarGroup1.Container = Me.UltraExplorerBarContainerControl2
        UltraExplorerBarGroup1.Settings.ContainerHeight = 158
        UltraExplorerBarGroup1.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup1.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup1.Text = "Storingen"
        UltraExplorerBarGroup2.Container = Me.UltraExplorerBarContainerControl1
        UltraExplorerBarGroup2.Settings.ContainerHeight = 267
        UltraExplorerBarGroup2.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup2.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup2.Text = "Storingregistratie"
        UltraExplorerBarGroup3.Container = Me.UltraExplorerBarContainerControl4
        UltraExplorerBarGroup3.Expanded = False
        UltraExplorerBarGroup3.Key = "Measurements"
        UltraExplorerBarGroup3.Settings.ContainerHeight = 209
        UltraExplorerBarGroup3.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup3.Text = "Meter- & tellerstanden"
        UltraExplorerBarGroup4.Container = Me.UltraExplorerBarContainerControl3
        UltraExplorerBarGroup4.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup4.Text = "Documenten"
        UltraExplorerBarGroup4.Visible = False
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2, UltraExplorerBarGroup3, UltraExplorerBarGroup4})
        Me.UltraExplorerBar1.Location = New System.Drawing.Point(0, 0)
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.ShowDefaultContextMenu = False
        Me.UltraExplorerBar1.Size = New System.Drawing.Size(759, 413)
        Me.UltraExplorerBar1.StyleSetName = "ControlObjectEditor"
        Me.UltraExplorerBar1.TabIndex = 51
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'ObjectFailureCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UltraExplorerBar1)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Name = "ObjectFailureCtrl"
        Me.Size = New System.Drawing.Size(759, 455)
        Me.UltraExplorerBarContainerControl2.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.PerformLayout()
        CType(Me.cmbSupplier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProgressState, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemarks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInternalCosts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPump, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCosts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHours, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents txtHours As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents txtDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblId As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraExplorerBarContainerControl2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents ListFailures As ListCtrl
    Friend WithEvents lblPomp As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbPump As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents btnReport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtRemarks As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtInternalCosts As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraExplorerBarContainerControl3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents txtDescription As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents btnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbStatus As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraExplorerBarContainerControl4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents cmbProgressState As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtBy As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbSupplier As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblSupplier As Infragistics.Win.Misc.UltraLabel

End Class
