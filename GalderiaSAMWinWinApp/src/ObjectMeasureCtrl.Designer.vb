<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ObjectMeasureCtrl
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
        Dim DateButton1 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim PaintElement1 As Infragistics.UltraChart.Resources.Appearance.PaintElement = New Infragistics.UltraChart.Resources.Appearance.PaintElement()
        Dim GradientEffect1 As Infragistics.UltraChart.Resources.Appearance.GradientEffect = New Infragistics.UltraChart.Resources.Appearance.GradientEffect()
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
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
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbType = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblPomp = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbPump = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraExplorerBarContainerControl4 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpChartDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.btnChartNext = New Infragistics.Win.Misc.UltraButton()
        Me.cmbChartType = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.btnChartPrev = New Infragistics.Win.Misc.UltraButton()
        Me.nmeChartQuantity = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraExplorerBarContainerControl5 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.ListCtrl2 = New Galderia.SAM.Win.WinApp.ListCtrl()
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraChart1 = New Infragistics.Win.UltraWinChart.UltraChart()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.btnSave = New Infragistics.Win.Misc.UltraButton()
        Me.ebIView = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.UltraExplorerBarContainerControl2.SuspendLayout()
        Me.UltraExplorerBarContainerControl3.SuspendLayout()
        CType(Me.uccDatumBeginStand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBeginStand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEenheid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSensorSoort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPump, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBarContainerControl4.SuspendLayout()
        CType(Me.dtpChartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbChartType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmeChartQuantity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBarContainerControl5.SuspendLayout()
        Me.UltraExplorerBarContainerControl1.SuspendLayout()
        CType(Me.UltraChart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.ebIView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ebIView.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraExplorerBarContainerControl2
        '
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.ListCtrl1)
        Me.UltraExplorerBarContainerControl2.Location = New System.Drawing.Point(28, 47)
        Me.UltraExplorerBarContainerControl2.Name = "UltraExplorerBarContainerControl2"
        Me.UltraExplorerBarContainerControl2.Size = New System.Drawing.Size(1121, 150)
        Me.UltraExplorerBarContainerControl2.TabIndex = 0
        '
        'ListCtrl1
        '
        Me.ListCtrl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListCtrl1.Location = New System.Drawing.Point(0, 0)
        Me.ListCtrl1.Name = "ListCtrl1"
        Me.ListCtrl1.Size = New System.Drawing.Size(1121, 150)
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
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.UltraLabel10)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.cmbType)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.lblPomp)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.cmbPump)
        Me.UltraExplorerBarContainerControl3.Location = New System.Drawing.Point(28, 250)
        Me.UltraExplorerBarContainerControl3.Name = "UltraExplorerBarContainerControl3"
        Me.UltraExplorerBarContainerControl3.Size = New System.Drawing.Size(1121, 0)
        Me.UltraExplorerBarContainerControl3.TabIndex = 1
        Me.UltraExplorerBarContainerControl3.Visible = False
        '
        'UltraLabel9
        '
        Me.UltraLabel9.Location = New System.Drawing.Point(427, 140)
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
        Me.UltraLabel8.Location = New System.Drawing.Point(427, 31)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(108, 23)
        Me.UltraLabel8.TabIndex = 37
        Me.UltraLabel8.Text = "Waarde"
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(541, 27)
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
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.Caption = "Code"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn3.Header.Caption = "Omschrijving"
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3})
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
        Me.UltraLabel5.Location = New System.Drawing.Point(3, 56)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(108, 22)
        Me.UltraLabel5.TabIndex = 31
        Me.UltraLabel5.Text = "Metersoort"
        '
        'cmbSensorSoort
        '
        UltraGridColumn4.Header.VisiblePosition = 0
        UltraGridColumn4.Hidden = True
        UltraGridColumn5.Header.Caption = "Code"
        UltraGridColumn5.Header.VisiblePosition = 1
        UltraGridColumn6.Header.Caption = "Omschrijving"
        UltraGridColumn6.Header.VisiblePosition = 2
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn4, UltraGridColumn5, UltraGridColumn6})
        Me.cmbSensorSoort.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.cmbSensorSoort.Location = New System.Drawing.Point(128, 56)
        Me.cmbSensorSoort.Name = "cmbSensorSoort"
        Me.cmbSensorSoort.Size = New System.Drawing.Size(293, 22)
        Me.cmbSensorSoort.StyleSetName = "ControlObjectEditor"
        Me.cmbSensorSoort.TabIndex = 30
        Me.cmbSensorSoort.Tag = "FLD005"
        '
        'UltraLabel10
        '
        Me.UltraLabel10.Location = New System.Drawing.Point(427, 4)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(108, 23)
        Me.UltraLabel10.TabIndex = 25
        Me.UltraLabel10.Text = "Type"
        '
        'cmbType
        '
        ValueListItem1.DataValue = "1"c
        ValueListItem1.DisplayText = "Teller"
        ValueListItem2.DataValue = "2"c
        ValueListItem2.DisplayText = "Niveau"
        Me.cmbType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.cmbType.Location = New System.Drawing.Point(541, 0)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(124, 21)
        Me.cmbType.StyleSetName = "ControlObjectEditor"
        Me.cmbType.TabIndex = 24
        Me.cmbType.Tag = "FLD002"
        '
        'lblPomp
        '
        Me.lblPomp.Location = New System.Drawing.Point(3, 28)
        Me.lblPomp.Name = "lblPomp"
        Me.lblPomp.Size = New System.Drawing.Size(119, 22)
        Me.lblPomp.TabIndex = 19
        Me.lblPomp.Text = "Pomp"
        '
        'cmbPump
        '
        UltraGridColumn7.Header.VisiblePosition = 0
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.Header.Caption = "Code"
        UltraGridColumn8.Header.VisiblePosition = 1
        UltraGridColumn9.Header.Caption = "Omschrijving"
        UltraGridColumn9.Header.VisiblePosition = 2
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn7, UltraGridColumn8, UltraGridColumn9})
        Me.cmbPump.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.cmbPump.Location = New System.Drawing.Point(128, 28)
        Me.cmbPump.Name = "cmbPump"
        Me.cmbPump.Size = New System.Drawing.Size(293, 22)
        Me.cmbPump.StyleSetName = "ControlObjectEditor"
        Me.cmbPump.TabIndex = 18
        Me.cmbPump.Tag = "FLD005"
        '
        'UltraExplorerBarContainerControl4
        '
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.UltraLabel4)
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.UltraLabel3)
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.UltraLabel1)
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.dtpChartDate)
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.btnChartNext)
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.cmbChartType)
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.btnChartPrev)
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.nmeChartQuantity)
        Me.UltraExplorerBarContainerControl4.Location = New System.Drawing.Point(28, 292)
        Me.UltraExplorerBarContainerControl4.Name = "UltraExplorerBarContainerControl4"
        Me.UltraExplorerBarContainerControl4.Size = New System.Drawing.Size(1121, 43)
        Me.UltraExplorerBarContainerControl4.TabIndex = 2
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Location = New System.Drawing.Point(303, 0)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(118, 17)
        Me.UltraLabel4.TabIndex = 38
        Me.UltraLabel4.Text = "Datum"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Location = New System.Drawing.Point(161, 0)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(70, 17)
        Me.UltraLabel3.TabIndex = 37
        Me.UltraLabel3.Text = "Aantal"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(4, 0)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(119, 17)
        Me.UltraLabel1.TabIndex = 36
        Me.UltraLabel1.Text = "Periode"
        '
        'dtpChartDate
        '
        Me.dtpChartDate.Location = New System.Drawing.Point(303, 19)
        Me.dtpChartDate.MaskInput = "{date}"
        Me.dtpChartDate.MaxDate = New Date(2050, 12, 31, 0, 0, 0, 0)
        Me.dtpChartDate.Name = "dtpChartDate"
        Me.dtpChartDate.Size = New System.Drawing.Size(118, 21)
        Me.dtpChartDate.TabIndex = 13
        '
        'btnChartNext
        '
        Me.btnChartNext.Location = New System.Drawing.Point(427, 18)
        Me.btnChartNext.Name = "btnChartNext"
        Me.btnChartNext.Size = New System.Drawing.Size(45, 23)
        Me.btnChartNext.TabIndex = 12
        Me.btnChartNext.Text = ">>"
        '
        'cmbChartType
        '
        ValueListItem3.DataValue = CType(0, Byte)
        ValueListItem3.DisplayText = "Dag"
        ValueListItem4.DataValue = CType(1, Byte)
        ValueListItem4.DisplayText = "Week"
        ValueListItem5.DataValue = CType(2, Byte)
        ValueListItem5.DisplayText = "Maand"
        ValueListItem6.DataValue = CType(3, Byte)
        ValueListItem6.DisplayText = "Kwartaal"
        ValueListItem7.DataValue = CType(4, Byte)
        ValueListItem7.DisplayText = "Jaar"
        Me.cmbChartType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7})
        Me.cmbChartType.LimitToList = True
        Me.cmbChartType.Location = New System.Drawing.Point(4, 18)
        Me.cmbChartType.Name = "cmbChartType"
        Me.cmbChartType.Nullable = False
        Me.cmbChartType.Size = New System.Drawing.Size(151, 21)
        Me.cmbChartType.StyleSetName = "ControlObjectEditor"
        Me.cmbChartType.TabIndex = 9
        '
        'btnChartPrev
        '
        Me.btnChartPrev.Location = New System.Drawing.Point(252, 18)
        Me.btnChartPrev.Name = "btnChartPrev"
        Me.btnChartPrev.Size = New System.Drawing.Size(45, 23)
        Me.btnChartPrev.TabIndex = 11
        Me.btnChartPrev.Text = "<<"
        '
        'nmeChartQuantity
        '
        Me.nmeChartQuantity.Location = New System.Drawing.Point(161, 18)
        Me.nmeChartQuantity.MaskInput = "nnn"
        Me.nmeChartQuantity.MaxValue = 1000
        Me.nmeChartQuantity.MinValue = 1
        Me.nmeChartQuantity.Name = "nmeChartQuantity"
        Me.nmeChartQuantity.Size = New System.Drawing.Size(70, 21)
        Me.nmeChartQuantity.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.nmeChartQuantity.SpinWrap = True
        Me.nmeChartQuantity.TabIndex = 10
        Me.nmeChartQuantity.Value = 1
        '
        'UltraExplorerBarContainerControl5
        '
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.ListCtrl2)
        Me.UltraExplorerBarContainerControl5.Location = New System.Drawing.Point(28, 223)
        Me.UltraExplorerBarContainerControl5.Name = "UltraExplorerBarContainerControl5"
        Me.UltraExplorerBarContainerControl5.Size = New System.Drawing.Size(1121, 0)
        Me.UltraExplorerBarContainerControl5.TabIndex = 4
        Me.UltraExplorerBarContainerControl5.Visible = False
        '
        'ListCtrl2
        '
        Me.ListCtrl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListCtrl2.Location = New System.Drawing.Point(0, 0)
        Me.ListCtrl2.Name = "ListCtrl2"
        Me.ListCtrl2.Size = New System.Drawing.Size(1121, 0)
        Me.ListCtrl2.TabIndex = 5
        '
        'UltraExplorerBarContainerControl1
        '
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraChart1)
        Me.UltraExplorerBarContainerControl1.Location = New System.Drawing.Point(28, 430)
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        Me.UltraExplorerBarContainerControl1.Size = New System.Drawing.Size(1121, 355)
        Me.UltraExplorerBarContainerControl1.TabIndex = 3
        '
        'UltraChart1
        '
        Me.UltraChart1.ChartType = CType(31, Infragistics.UltraChart.Shared.Styles.ChartType)
        Me.UltraChart1.Axis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        PaintElement1.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.None
        PaintElement1.Fill = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UltraChart1.Axis.PE = PaintElement1
        Me.UltraChart1.Axis.X.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.X.Labels.FontColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Axis.X.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.UltraChart1.Axis.X.Labels.ItemFormatString = "<ITEM_LABEL>"
        Me.UltraChart1.Axis.X.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.X.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.FormatString = ""
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.Visible = True
        Me.UltraChart1.Axis.X.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.X.Labels.Visible = True
        Me.UltraChart1.Axis.X.LineThickness = 1
        Me.UltraChart1.Axis.X.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.X.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.UltraChart1.Axis.X.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.X.MajorGridLines.Visible = True
        Me.UltraChart1.Axis.X.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.X.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.UltraChart1.Axis.X.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.X.MinorGridLines.Visible = False
        Me.UltraChart1.Axis.X.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.UltraChart1.Axis.X.Visible = True
        Me.UltraChart1.Axis.X2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.X2.Labels.FontColor = System.Drawing.Color.Gray
        Me.UltraChart1.Axis.X2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.UltraChart1.Axis.X2.Labels.ItemFormatString = "<ITEM_LABEL>"
        Me.UltraChart1.Axis.X2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.X2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.FormatString = ""
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.Visible = True
        Me.UltraChart1.Axis.X2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.X2.Labels.Visible = False
        Me.UltraChart1.Axis.X2.LineThickness = 1
        Me.UltraChart1.Axis.X2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.X2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.UltraChart1.Axis.X2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.X2.MajorGridLines.Visible = True
        Me.UltraChart1.Axis.X2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.X2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.UltraChart1.Axis.X2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.X2.MinorGridLines.Visible = False
        Me.UltraChart1.Axis.X2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.UltraChart1.Axis.X2.Visible = False
        Me.UltraChart1.Axis.Y.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Y.Labels.FontColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Axis.Y.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.UltraChart1.Axis.Y.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.UltraChart1.Axis.Y.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.Y.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.FormatString = ""
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.Visible = True
        Me.UltraChart1.Axis.Y.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Y.Labels.Visible = True
        Me.UltraChart1.Axis.Y.LineThickness = 1
        Me.UltraChart1.Axis.Y.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Y.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.UltraChart1.Axis.Y.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.Y.MajorGridLines.Visible = True
        Me.UltraChart1.Axis.Y.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Y.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.UltraChart1.Axis.Y.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.Y.MinorGridLines.Visible = False
        Me.UltraChart1.Axis.Y.TickmarkInterval = 50.0R
        Me.UltraChart1.Axis.Y.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.UltraChart1.Axis.Y.Visible = True
        Me.UltraChart1.Axis.Y2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Y2.Labels.FontColor = System.Drawing.Color.Gray
        Me.UltraChart1.Axis.Y2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.UltraChart1.Axis.Y2.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.UltraChart1.Axis.Y2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.Y2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.FormatString = ""
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.Visible = True
        Me.UltraChart1.Axis.Y2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Y2.Labels.Visible = False
        Me.UltraChart1.Axis.Y2.LineThickness = 1
        Me.UltraChart1.Axis.Y2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Y2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.UltraChart1.Axis.Y2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.Y2.MajorGridLines.Visible = True
        Me.UltraChart1.Axis.Y2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Y2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.UltraChart1.Axis.Y2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.Y2.MinorGridLines.Visible = False
        Me.UltraChart1.Axis.Y2.TickmarkInterval = 50.0R
        Me.UltraChart1.Axis.Y2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.UltraChart1.Axis.Y2.Visible = False
        Me.UltraChart1.Axis.Z.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Z.Labels.FontColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Axis.Z.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.UltraChart1.Axis.Z.Labels.ItemFormatString = ""
        Me.UltraChart1.Axis.Z.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.Z.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.Visible = True
        Me.UltraChart1.Axis.Z.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Z.Labels.Visible = True
        Me.UltraChart1.Axis.Z.LineThickness = 1
        Me.UltraChart1.Axis.Z.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Z.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.UltraChart1.Axis.Z.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.Z.MajorGridLines.Visible = True
        Me.UltraChart1.Axis.Z.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Z.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.UltraChart1.Axis.Z.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.Z.MinorGridLines.Visible = False
        Me.UltraChart1.Axis.Z.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.UltraChart1.Axis.Z.Visible = False
        Me.UltraChart1.Axis.Z2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Z2.Labels.FontColor = System.Drawing.Color.Gray
        Me.UltraChart1.Axis.Z2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.UltraChart1.Axis.Z2.Labels.ItemFormatString = ""
        Me.UltraChart1.Axis.Z2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.Z2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.Visible = True
        Me.UltraChart1.Axis.Z2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Z2.Labels.Visible = False
        Me.UltraChart1.Axis.Z2.LineThickness = 1
        Me.UltraChart1.Axis.Z2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Z2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.UltraChart1.Axis.Z2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.Z2.MajorGridLines.Visible = True
        Me.UltraChart1.Axis.Z2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Z2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.UltraChart1.Axis.Z2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        Me.UltraChart1.Axis.Z2.MinorGridLines.Visible = False
        Me.UltraChart1.Axis.Z2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
        Me.UltraChart1.Axis.Z2.Visible = False
        Me.UltraChart1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.UltraChart1.ColorModel.AlphaLevel = CType(150, Byte)
        Me.UltraChart1.ColorModel.ColorBegin = System.Drawing.Color.Pink
        Me.UltraChart1.ColorModel.ColorEnd = System.Drawing.Color.DarkRed
        Me.UltraChart1.ColorModel.ModelStyle = Infragistics.UltraChart.Shared.Styles.ColorModels.CustomLinear
        Me.UltraChart1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraChart1.Effects.Effects.Add(GradientEffect1)
        Me.UltraChart1.Location = New System.Drawing.Point(0, 0)
        Me.UltraChart1.Name = "UltraChart1"
        Me.UltraChart1.Size = New System.Drawing.Size(1121, 355)
        Me.UltraChart1.TabIndex = 8
        Me.UltraChart1.Tooltips.HighlightFillColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Tooltips.HighlightOutlineColor = System.Drawing.Color.DarkGray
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
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnSave)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 715)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1187, 42)
        Me.UltraPanel1.TabIndex = 48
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
        'ebIView
        '
        Me.ebIView.Controls.Add(Me.UltraExplorerBarContainerControl2)
        Me.ebIView.Controls.Add(Me.UltraExplorerBarContainerControl3)
        Me.ebIView.Controls.Add(Me.UltraExplorerBarContainerControl4)
        Me.ebIView.Controls.Add(Me.UltraExplorerBarContainerControl1)
        Me.ebIView.Controls.Add(Me.UltraExplorerBarContainerControl5)
        Me.ebIView.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarGroup1.Container = Me.UltraExplorerBarContainerControl2
        UltraExplorerBarGroup1.Key = "Measurepoints"
        UltraExplorerBarGroup1.Settings.ContainerHeight = 150
        UltraExplorerBarGroup1.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup1.Text = "Meters en tellers"
        UltraExplorerBarGroup2.Container = Me.UltraExplorerBarContainerControl3
        UltraExplorerBarGroup2.Expanded = False
        UltraExplorerBarGroup2.Key = "MeasurePointInfo"
        UltraExplorerBarGroup2.Settings.ContainerHeight = 177
        UltraExplorerBarGroup2.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup2.Text = "Meter informatie"
        UltraExplorerBarGroup3.Container = Me.UltraExplorerBarContainerControl4
        UltraExplorerBarGroup3.Key = "Measurements"
        UltraExplorerBarGroup3.Settings.ContainerHeight = 43
        UltraExplorerBarGroup3.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup3.Text = "Meter- & tellerstanden"
        UltraExplorerBarGroup4.Container = Me.UltraExplorerBarContainerControl5
        UltraExplorerBarGroup4.Expanded = False
        UltraExplorerBarGroup4.Key = "Overview"
        UltraExplorerBarGroup4.Settings.ContainerHeight = 289
        UltraExplorerBarGroup4.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup4.Text = "Overzicht"
        UltraExplorerBarGroup5.Container = Me.UltraExplorerBarContainerControl1
        UltraExplorerBarGroup5.Key = "Chart5"
        UltraExplorerBarGroup5.Settings.ContainerHeight = 355
        UltraExplorerBarGroup5.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup5.Text = "Grafiek"
        Me.ebIView.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2, UltraExplorerBarGroup3, UltraExplorerBarGroup4, UltraExplorerBarGroup5})
        Me.ebIView.Location = New System.Drawing.Point(0, 0)
        Me.ebIView.Name = "ebIView"
        Me.ebIView.ShowDefaultContextMenu = False
        Me.ebIView.Size = New System.Drawing.Size(1187, 715)
        Me.ebIView.StyleSetName = "ControlObjectEditor"
        Me.ebIView.TabIndex = 49
        '
        'ObjectMeasureCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ebIView)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Name = "ObjectMeasureCtrl"
        Me.Size = New System.Drawing.Size(1187, 757)
        Me.UltraExplorerBarContainerControl2.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl3.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl3.PerformLayout()
        CType(Me.uccDatumBeginStand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBeginStand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEenheid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSensorSoort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPump, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBarContainerControl4.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl4.PerformLayout()
        CType(Me.dtpChartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbChartType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmeChartQuantity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBarContainerControl5.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.ResumeLayout(False)
        CType(Me.UltraChart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.ebIView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ebIView.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents ebIView As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents UltraExplorerBarContainerControl2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents btnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCopyPump As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ListCtrl1 As ListCtrl

    Friend WithEvents UltraExplorerBarContainerControl3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents lblPomp As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbPump As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbType As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbEenheid As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbSensorSoort As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtValue As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraExplorerBarContainerControl4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents uccDatumBeginStand As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBeginStand As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraExplorerBarContainerControl1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents btnChartNext As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnChartPrev As Infragistics.Win.Misc.UltraButton
    Friend WithEvents nmeChartQuantity As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cmbChartType As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Private WithEvents UltraChart1 As Infragistics.Win.UltraWinChart.UltraChart
    Friend WithEvents dtpChartDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraExplorerBarContainerControl5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents ListCtrl2 As ListCtrl
End Class
