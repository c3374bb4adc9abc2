<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigSupplierCtrl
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
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Geef hier het ID in van de externe service leverancier, dit ID zal door hen verstrekt" & _
                    " worden. ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Me.UltraExplorerBarContainerControl2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbStatus = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblServiceId = New Infragistics.Win.Misc.UltraLabel()
        Me.txtServiceID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraExplorerBarContainerControl3 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.lblFunctions = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbFunctions = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblTicketState = New Infragistics.Win.Misc.UltraLabel()
        Me.lvTicketStates = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.lblJobState = New Infragistics.Win.Misc.UltraLabel()
        Me.lvJobStates = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.UltraExplorerBarContainerControl4 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.lvObjectSoort = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbFilterInspections = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbFilterTickets = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbFilterJobs = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.btnDelete = New Infragistics.Win.Misc.UltraButton()
        Me.btnSave = New Infragistics.Win.Misc.UltraButton()
        Me.btnNew = New Infragistics.Win.Misc.UltraButton()
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.ListSupplier = New Galderia.SAM.Win.WinApp.ListCtrl()
        Me.UltraExplorerBarContainerControl2.SuspendLayout()
        Me.UltraExplorerBarContainerControl1.SuspendLayout()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtServiceID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBarContainerControl3.SuspendLayout()
        CType(Me.cmbFunctions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvTicketStates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvJobStates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBarContainerControl4.SuspendLayout()
        CType(Me.lvObjectSoort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFilterInspections, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFilterTickets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFilterJobs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraExplorerBarContainerControl2
        '
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.ListSupplier)
        Me.UltraExplorerBarContainerControl2.Location = New System.Drawing.Point(28, 47)
        Me.UltraExplorerBarContainerControl2.Name = "UltraExplorerBarContainerControl2"
        Me.UltraExplorerBarContainerControl2.Size = New System.Drawing.Size(968, 201)
        Me.UltraExplorerBarContainerControl2.TabIndex = 1
        '
        'UltraExplorerBarContainerControl1
        '
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtDescription)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel10)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbStatus)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtDate)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel4)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.lblServiceId)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtServiceID)
        Me.UltraExplorerBarContainerControl1.Location = New System.Drawing.Point(28, 305)
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        Me.UltraExplorerBarContainerControl1.Size = New System.Drawing.Size(968, 67)
        Me.UltraExplorerBarContainerControl1.TabIndex = 0
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(106, 3)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(399, 21)
        Me.txtDescription.StyleSetName = "ControlObjectEditor"
        Me.txtDescription.TabIndex = 0
        Me.txtDescription.Tag = "FLD_OM"
        '
        'UltraLabel10
        '
        Me.UltraLabel10.Location = New System.Drawing.Point(521, 7)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel10.TabIndex = 23
        Me.UltraLabel10.Text = "Status"
        '
        'cmbStatus
        '
        ValueListItem1.DataValue = "1"c
        ValueListItem1.DisplayText = "Aktief"
        ValueListItem2.DataValue = "2"c
        ValueListItem2.DisplayText = "Niet Aktief"
        Me.cmbStatus.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.cmbStatus.Location = New System.Drawing.Point(588, 3)
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.Size = New System.Drawing.Size(144, 21)
        Me.cmbStatus.StyleSetName = "ControlObjectEditor"
        Me.cmbStatus.TabIndex = 1
        Me.cmbStatus.Tag = "FLU008"
        '
        'txtDate
        '
        Me.txtDate.DateTime = New Date(2012, 10, 12, 0, 0, 0, 0)
        Me.txtDate.Location = New System.Drawing.Point(392, 30)
        Me.txtDate.MaskInput = "{date}"
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(113, 21)
        Me.txtDate.StyleSetName = "ControlObjectEditor"
        Me.txtDate.TabIndex = 3
        Me.txtDate.Tag = ""
        Me.txtDate.Value = New Date(2012, 10, 12, 0, 0, 0, 0)
        Me.txtDate.Visible = False
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Location = New System.Drawing.Point(325, 34)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel4.TabIndex = 10
        Me.UltraLabel4.Text = "Datum"
        Me.UltraLabel4.Visible = False
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(0, 7)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 7
        Me.UltraLabel2.Text = "Naam leverancier"
        '
        'lblServiceId
        '
        Me.lblServiceId.Location = New System.Drawing.Point(0, 34)
        Me.lblServiceId.Name = "lblServiceId"
        Me.lblServiceId.Size = New System.Drawing.Size(100, 23)
        Me.lblServiceId.TabIndex = 5
        Me.lblServiceId.Text = "ID Service partij"
        Me.lblServiceId.Visible = False
        '
        'txtServiceID
        '
        Me.txtServiceID.Location = New System.Drawing.Point(106, 30)
        Me.txtServiceID.Name = "txtServiceID"
        Me.txtServiceID.Size = New System.Drawing.Size(78, 21)
        Me.txtServiceID.StyleSetName = "ControlObjectEditor"
        Me.txtServiceID.TabIndex = 2
        Me.txtServiceID.Tag = "FLU001"
        UltraToolTipInfo1.ToolTipText = "Geef hier het ID in van de externe service leverancier, dit ID zal door hen verst" & _
            "rekt worden. "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtServiceID, UltraToolTipInfo1)
        Me.txtServiceID.Visible = False
        '
        'UltraExplorerBarContainerControl3
        '
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.lblFunctions)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.cmbFunctions)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.lblTicketState)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.lvTicketStates)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.lblJobState)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.lvJobStates)
        Me.UltraExplorerBarContainerControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl3.Name = "UltraExplorerBarContainerControl3"
        Me.UltraExplorerBarContainerControl3.Size = New System.Drawing.Size(968, 188)
        Me.UltraExplorerBarContainerControl3.TabIndex = 2
        Me.UltraExplorerBarContainerControl3.Visible = False
        '
        'lblFunctions
        '
        Appearance1.TextHAlignAsString = "Left"
        Me.lblFunctions.Appearance = Appearance1
        Me.lblFunctions.Location = New System.Drawing.Point(0, 0)
        Me.lblFunctions.Name = "lblFunctions"
        Me.lblFunctions.Size = New System.Drawing.Size(61, 23)
        Me.lblFunctions.TabIndex = 58
        Me.lblFunctions.Text = "Functie"
        '
        'cmbFunctions
        '
        ValueListItem3.DataValue = CType(1, Short)
        ValueListItem3.DisplayText = "Monteur"
        ValueListItem4.DataValue = CType(2, Short)
        ValueListItem4.DisplayText = "Planner"
        ValueListItem5.DataValue = CType(3, Short)
        ValueListItem5.DisplayText = "Beheerder"
        Me.cmbFunctions.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4, ValueListItem5})
        Me.cmbFunctions.Location = New System.Drawing.Point(0, 23)
        Me.cmbFunctions.Name = "cmbFunctions"
        Me.cmbFunctions.Size = New System.Drawing.Size(113, 21)
        Me.cmbFunctions.StyleSetName = "ControlObjectEditor"
        Me.cmbFunctions.TabIndex = 57
        Me.cmbFunctions.Tag = ""
        '
        'lblTicketState
        '
        Me.lblTicketState.Location = New System.Drawing.Point(365, 0)
        Me.lblTicketState.Name = "lblTicketState"
        Me.lblTicketState.Size = New System.Drawing.Size(100, 17)
        Me.lblTicketState.TabIndex = 56
        Me.lblTicketState.Text = "Melding statussen"
        Me.lblTicketState.Visible = False
        '
        'lvTicketStates
        '
        Me.lvTicketStates.Location = New System.Drawing.Point(365, 23)
        Me.lvTicketStates.Name = "lvTicketStates"
        Me.lvTicketStates.Size = New System.Drawing.Size(209, 155)
        Me.lvTicketStates.TabIndex = 54
        Me.lvTicketStates.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.SmallIcon
        '
        'UltraListViewDetailsViewSettings1
        '
        Me.lvTicketStates.ViewSettingsDetails.CheckBoxStyle = Infragistics.Win.UltraWinListView.CheckBoxStyle.CheckBox
        '
        'UltraListViewItemSettings1
        '
        Me.lvTicketStates.ViewSettingsList.CheckBoxStyle = Infragistics.Win.UltraWinListView.CheckBoxStyle.CheckBox
        Me.lvTicketStates.ViewSettingsList.ImageSize = New System.Drawing.Size(0, 0)
        Me.lvTicketStates.ViewSettingsList.MultiColumn = False
        Me.lvTicketStates.Visible = False
        '
        'lblJobState
        '
        Me.lblJobState.Location = New System.Drawing.Point(150, 0)
        Me.lblJobState.Name = "lblJobState"
        Me.lblJobState.Size = New System.Drawing.Size(100, 17)
        Me.lblJobState.TabIndex = 55
        Me.lblJobState.Text = "Actie statussen"
        Me.lblJobState.Visible = False
        '
        'lvJobStates
        '
        Me.lvJobStates.Location = New System.Drawing.Point(150, 23)
        Me.lvJobStates.Name = "lvJobStates"
        Me.lvJobStates.ShowGroups = False
        Me.lvJobStates.Size = New System.Drawing.Size(209, 155)
        Me.lvJobStates.StyleSetName = "ControlObjectEditor"
        Me.lvJobStates.TabIndex = 53
        Me.lvJobStates.Text = "lvJobStates"
        Me.lvJobStates.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.SmallIcon
        '
        'UltraListViewDetailsViewSettings4
        '
        Me.lvJobStates.ViewSettingsDetails.AllowColumnMoving = False
        Me.lvJobStates.ViewSettingsDetails.AllowColumnSizing = False
        Me.lvJobStates.ViewSettingsDetails.AllowColumnSorting = False
        Me.lvJobStates.ViewSettingsDetails.CheckBoxStyle = Infragistics.Win.UltraWinListView.CheckBoxStyle.CheckBox
        Me.lvJobStates.ViewSettingsDetails.ColumnsShowSortIndicators = False
        '
        'UltraListViewItemSettings3
        '
        Me.lvJobStates.ViewSettingsList.CheckBoxStyle = Infragistics.Win.UltraWinListView.CheckBoxStyle.CheckBox
        Me.lvJobStates.ViewSettingsList.ImageSize = New System.Drawing.Size(0, 0)
        Me.lvJobStates.ViewSettingsList.MultiColumn = False
        Me.lvJobStates.Visible = False
        '
        'UltraExplorerBarContainerControl4
        '
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.UltraLabel6)
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.lvObjectSoort)
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.UltraLabel5)
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.cmbFilterInspections)
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.UltraLabel3)
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.cmbFilterTickets)
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.UltraLabel1)
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.cmbFilterJobs)
        Me.UltraExplorerBarContainerControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl4.Name = "UltraExplorerBarContainerControl4"
        Me.UltraExplorerBarContainerControl4.Size = New System.Drawing.Size(968, 82)
        Me.UltraExplorerBarContainerControl4.TabIndex = 3
        Me.UltraExplorerBarContainerControl4.Visible = False
        '
        'UltraLabel6
        '
        Me.UltraLabel6.Location = New System.Drawing.Point(444, 4)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(86, 23)
        Me.UltraLabel6.TabIndex = 55
        Me.UltraLabel6.Text = "Objectsoorten"
        '
        'lvObjectSoort
        '
        Me.lvObjectSoort.Location = New System.Drawing.Point(536, 0)
        Me.lvObjectSoort.Name = "lvObjectSoort"
        Me.lvObjectSoort.ShowGroups = False
        Me.lvObjectSoort.Size = New System.Drawing.Size(396, 75)
        Me.lvObjectSoort.StyleSetName = "ControlObjectEditor"
        Me.lvObjectSoort.TabIndex = 54
        Me.lvObjectSoort.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.SmallIcon
        '
        'UltraListViewDetailsViewSettings2
        '
        Me.lvObjectSoort.ViewSettingsDetails.AllowColumnMoving = False
        Me.lvObjectSoort.ViewSettingsDetails.AllowColumnSizing = False
        Me.lvObjectSoort.ViewSettingsDetails.AllowColumnSorting = False
        Me.lvObjectSoort.ViewSettingsDetails.CheckBoxStyle = Infragistics.Win.UltraWinListView.CheckBoxStyle.CheckBox
        Me.lvObjectSoort.ViewSettingsDetails.ColumnsShowSortIndicators = False
        '
        'UltraListViewItemSettings2
        '
        Me.lvObjectSoort.ViewSettingsList.CheckBoxStyle = Infragistics.Win.UltraWinListView.CheckBoxStyle.CheckBox
        Me.lvObjectSoort.ViewSettingsList.ImageSize = New System.Drawing.Size(0, 0)
        Me.lvObjectSoort.ViewSettingsList.MultiColumn = False
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Location = New System.Drawing.Point(11, 58)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel5.TabIndex = 29
        Me.UltraLabel5.Text = "Inspecties"
        '
        'cmbFilterInspections
        '
        ValueListItem6.DataValue = "1"c
        ValueListItem6.DisplayText = "Alles"
        ValueListItem7.DataValue = "2"c
        ValueListItem7.DisplayText = "Alle niet gekoppelde en voor leverancier"
        ValueListItem8.DataValue = "3"c
        ValueListItem8.DisplayText = "Alleen voor leverancier"
        Me.cmbFilterInspections.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem6, ValueListItem7, ValueListItem8})
        Me.cmbFilterInspections.Location = New System.Drawing.Point(78, 54)
        Me.cmbFilterInspections.Name = "cmbFilterInspections"
        Me.cmbFilterInspections.Size = New System.Drawing.Size(281, 21)
        Me.cmbFilterInspections.StyleSetName = "ControlObjectEditor"
        Me.cmbFilterInspections.TabIndex = 28
        Me.cmbFilterInspections.Tag = "FLU007"
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Location = New System.Drawing.Point(11, 31)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel3.TabIndex = 27
        Me.UltraLabel3.Text = "Meldingen"
        '
        'cmbFilterTickets
        '
        ValueListItem9.DataValue = "1"c
        ValueListItem9.DisplayText = "Alles"
        ValueListItem10.DataValue = "2"c
        ValueListItem10.DisplayText = "Alle niet gekoppelde en voor leverancier"
        ValueListItem11.DataValue = "3"c
        ValueListItem11.DisplayText = "Alleen voor leverancier"
        Me.cmbFilterTickets.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem9, ValueListItem10, ValueListItem11})
        Me.cmbFilterTickets.Location = New System.Drawing.Point(78, 27)
        Me.cmbFilterTickets.Name = "cmbFilterTickets"
        Me.cmbFilterTickets.Size = New System.Drawing.Size(281, 21)
        Me.cmbFilterTickets.StyleSetName = "ControlObjectEditor"
        Me.cmbFilterTickets.TabIndex = 26
        Me.cmbFilterTickets.Tag = "FLU006"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(11, 4)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel1.TabIndex = 25
        Me.UltraLabel1.Text = "Acties"
        '
        'cmbFilterJobs
        '
        ValueListItem12.DataValue = "1"c
        ValueListItem12.DisplayText = "Alles"
        ValueListItem13.DataValue = "2"c
        ValueListItem13.DisplayText = "Alle niet gekoppelde en voor leverancier"
        ValueListItem14.DataValue = "3"c
        ValueListItem14.DisplayText = "Alleen voor leverancier"
        Me.cmbFilterJobs.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem12, ValueListItem13, ValueListItem14})
        Me.cmbFilterJobs.Location = New System.Drawing.Point(78, 0)
        Me.cmbFilterJobs.Name = "cmbFilterJobs"
        Me.cmbFilterJobs.Size = New System.Drawing.Size(281, 21)
        Me.cmbFilterJobs.StyleSetName = "ControlObjectEditor"
        Me.cmbFilterJobs.TabIndex = 24
        Me.cmbFilterJobs.Tag = "FLU005"
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnDelete)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnSave)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnNew)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 573)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1034, 42)
        Me.UltraPanel1.StyleSetName = "ButtonPanel"
        Me.UltraPanel1.TabIndex = 50
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(198, 6)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(86, 29)
        Me.btnDelete.TabIndex = 4
        Me.btnDelete.Text = "Verwijder"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(106, 6)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(86, 29)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "Opslaan"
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
        UltraExplorerBarGroup1.Settings.ContainerHeight = 201
        UltraExplorerBarGroup1.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup1.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup1.Text = "Leveranciers"
        UltraExplorerBarGroup2.Container = Me.UltraExplorerBarContainerControl1
        UltraExplorerBarGroup2.Settings.ContainerHeight = 67
        UltraExplorerBarGroup2.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup2.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup2.Text = "Leverancier"
        UltraExplorerBarGroup3.Container = Me.UltraExplorerBarContainerControl3
        UltraExplorerBarGroup3.Key = "authorizations"
        UltraExplorerBarGroup3.Settings.ContainerHeight = 188
        UltraExplorerBarGroup3.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup3.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup3.Text = "Rechten"
        UltraExplorerBarGroup3.Visible = False
        UltraExplorerBarGroup4.Container = Me.UltraExplorerBarContainerControl4
        UltraExplorerBarGroup4.Key = "filters"
        UltraExplorerBarGroup4.Settings.ContainerHeight = 82
        UltraExplorerBarGroup4.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup4.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup4.Text = "Filters"
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2, UltraExplorerBarGroup3, UltraExplorerBarGroup4})
        Me.UltraExplorerBar1.Location = New System.Drawing.Point(0, 0)
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.ShowDefaultContextMenu = False
        Me.UltraExplorerBar1.Size = New System.Drawing.Size(1034, 573)
        Me.UltraExplorerBar1.StyleSetName = "ControlObjectEditor"
        Me.UltraExplorerBar1.TabIndex = 51
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'ListSupplier
        '
        Me.ListSupplier.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListSupplier.Location = New System.Drawing.Point(0, 0)
        Me.ListSupplier.Name = "ListSupplier"
        Me.ListSupplier.Size = New System.Drawing.Size(965, 198)
        Me.ListSupplier.TabIndex = 0
        '
        'ConfigSupplierCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UltraExplorerBar1)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Name = "ConfigSupplierCtrl"
        Me.Size = New System.Drawing.Size(1034, 615)
        Me.UltraExplorerBarContainerControl2.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.PerformLayout()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtServiceID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBarContainerControl3.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl3.PerformLayout()
        CType(Me.cmbFunctions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvTicketStates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvJobStates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBarContainerControl4.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl4.PerformLayout()
        CType(Me.lvObjectSoort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFilterInspections, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFilterTickets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFilterJobs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBar1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents btnNew As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraExplorerBar1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents UltraExplorerBarContainerControl1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents txtDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblServiceId As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtServiceID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraExplorerBarContainerControl2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents ListSupplier As Galderia.SAM.Win.WinApp.ListCtrl
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents btnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbStatus As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnDelete As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblTicketState As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblJobState As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lvTicketStates As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents lvJobStates As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents UltraExplorerBarContainerControl3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents lblFunctions As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbFunctions As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraExplorerBarContainerControl4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbFilterInspections As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbFilterTickets As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbFilterJobs As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lvObjectSoort As Infragistics.Win.UltraWinListView.UltraListView
End Class
