<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigPersonelCtrl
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
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim UltraGridBand4 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Me.UltraExplorerBarContainerControl2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.ListPersonel = New Galderia.SAM.Win.WinApp.ListCtrl()
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbFunction = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtMobile = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkAllPersons = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.lvTicketStates = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.lvJobStates = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.lblSupplier = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbSupplier = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtUsername = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtDate1 = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtEmail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtLastName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtMiddleName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtSurname = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbStatus = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.btnStartMerge = New Infragistics.Win.Misc.UltraButton()
        Me.btnSave = New Infragistics.Win.Misc.UltraButton()
        Me.btnNew = New Infragistics.Win.Misc.UltraButton()
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraExplorerBarContainerControl2.SuspendLayout()
        Me.UltraExplorerBarContainerControl1.SuspendLayout()
        CType(Me.cmbFunction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMobile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllPersons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvTicketStates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvJobStates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSupplier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUsername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLastName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMiddleName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSurname, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraExplorerBarContainerControl2
        '
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.ListPersonel)
        Me.UltraExplorerBarContainerControl2.Location = New System.Drawing.Point(28, -258)
        Me.UltraExplorerBarContainerControl2.Name = "UltraExplorerBarContainerControl2"
        Me.UltraExplorerBarContainerControl2.Size = New System.Drawing.Size(882, 336)
        Me.UltraExplorerBarContainerControl2.TabIndex = 1
        '
        'ListPersonel
        '
        Me.ListPersonel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ListPersonel.Location = New System.Drawing.Point(0, 0)
        Me.ListPersonel.Name = "ListPersonel"
        Me.ListPersonel.Size = New System.Drawing.Size(879, 333)
        Me.ListPersonel.TabIndex = 0
        '
        'UltraExplorerBarContainerControl1
        '
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel13)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbFunction)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtMobile)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel12)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.chkAllPersons)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel11)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel9)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.lvTicketStates)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.lvJobStates)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.lblSupplier)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbSupplier)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtUsername)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel8)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtDate1)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel7)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtEmail)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel6)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtLastName)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel5)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtMiddleName)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel3)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtSurname)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel1)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtDescription)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel10)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbStatus)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtDate)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel4)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraExplorerBarContainerControl1.Location = New System.Drawing.Point(28, 135)
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        Me.UltraExplorerBarContainerControl1.Size = New System.Drawing.Size(882, 253)
        Me.UltraExplorerBarContainerControl1.TabIndex = 0
        '
        'UltraLabel13
        '
        Appearance28.TextHAlignAsString = "Right"
        Me.UltraLabel13.Appearance = Appearance28
        Me.UltraLabel13.Location = New System.Drawing.Point(212, 115)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(100, 22)
        Me.UltraLabel13.TabIndex = 57
        Me.UltraLabel13.Text = "Functie"
        '
        'cmbFunction
        '
        Me.cmbFunction.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        UltraGridColumn11.Header.VisiblePosition = 0
        UltraGridColumn11.Hidden = True
        UltraGridColumn12.Header.Caption = "Code"
        UltraGridColumn12.Header.VisiblePosition = 1
        UltraGridColumn13.Header.Caption = "Omschrijving"
        UltraGridColumn13.Header.VisiblePosition = 2
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn11, UltraGridColumn12, UltraGridColumn13})
        Me.cmbFunction.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.cmbFunction.LimitToList = True
        Me.cmbFunction.Location = New System.Drawing.Point(318, 111)
        Me.cmbFunction.Name = "cmbFunction"
        Me.cmbFunction.Size = New System.Drawing.Size(137, 22)
        Me.cmbFunction.StyleSetName = "ControlObjectEditor"
        Me.cmbFunction.TabIndex = 56
        Me.cmbFunction.Tag = "FLD011"
        '
        'txtMobile
        '
        Me.txtMobile.Location = New System.Drawing.Point(111, 111)
        Me.txtMobile.Name = "txtMobile"
        Me.txtMobile.Size = New System.Drawing.Size(95, 21)
        Me.txtMobile.StyleSetName = "ControlObjectEditor"
        Me.txtMobile.TabIndex = 4
        Me.txtMobile.Tag = "FLD003"
        '
        'UltraLabel12
        '
        Me.UltraLabel12.Location = New System.Drawing.Point(5, 115)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel12.TabIndex = 55
        Me.UltraLabel12.Text = "Mobiel"
        '
        'chkAllPersons
        '
        Me.chkAllPersons.Location = New System.Drawing.Point(111, 197)
        Me.chkAllPersons.Name = "chkAllPersons"
        Me.chkAllPersons.Size = New System.Drawing.Size(344, 20)
        Me.chkAllPersons.TabIndex = 54
        Me.chkAllPersons.Tag = "FLU005"
        Me.chkAllPersons.Text = "Deze gebruiker mag uit alle medewerkers selecteren"
        '
        'UltraLabel11
        '
        Me.UltraLabel11.Location = New System.Drawing.Point(676, 7)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(100, 17)
        Me.UltraLabel11.TabIndex = 52
        Me.UltraLabel11.Text = "Melding statussen"
        '
        'UltraLabel9
        '
        Me.UltraLabel9.Location = New System.Drawing.Point(461, 7)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(100, 17)
        Me.UltraLabel9.TabIndex = 51
        Me.UltraLabel9.Text = "Actie statussen"
        '
        'lvTicketStates
        '
        Me.lvTicketStates.Location = New System.Drawing.Point(676, 30)
        Me.lvTicketStates.Name = "lvTicketStates"
        Me.lvTicketStates.Size = New System.Drawing.Size(209, 155)
        Me.lvTicketStates.TabIndex = 11
        Me.lvTicketStates.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.List
        Me.lvTicketStates.ViewSettingsDetails.CheckBoxStyle = Infragistics.Win.UltraWinListView.CheckBoxStyle.CheckBox
        Me.lvTicketStates.ViewSettingsList.CheckBoxStyle = Infragistics.Win.UltraWinListView.CheckBoxStyle.CheckBox
        Me.lvTicketStates.ViewSettingsList.ImageSize = New System.Drawing.Size(0, 0)
        Me.lvTicketStates.ViewSettingsList.MultiColumn = False
        '
        'lvJobStates
        '
        Me.lvJobStates.Location = New System.Drawing.Point(461, 30)
        Me.lvJobStates.Name = "lvJobStates"
        Me.lvJobStates.ShowGroups = False
        Me.lvJobStates.Size = New System.Drawing.Size(209, 155)
        Me.lvJobStates.StyleSetName = "ControlObjectEditor"
        Me.lvJobStates.TabIndex = 10
        Me.lvJobStates.Text = "lvJobStates"
        Me.lvJobStates.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.List
        Me.lvJobStates.ViewSettingsDetails.AllowColumnMoving = False
        Me.lvJobStates.ViewSettingsDetails.AllowColumnSizing = False
        Me.lvJobStates.ViewSettingsDetails.AllowColumnSorting = False
        Me.lvJobStates.ViewSettingsDetails.CheckBoxStyle = Infragistics.Win.UltraWinListView.CheckBoxStyle.CheckBox
        Me.lvJobStates.ViewSettingsDetails.ColumnsShowSortIndicators = False
        Me.lvJobStates.ViewSettingsList.CheckBoxStyle = Infragistics.Win.UltraWinListView.CheckBoxStyle.CheckBox
        Me.lvJobStates.ViewSettingsList.ImageSize = New System.Drawing.Size(0, 0)
        Me.lvJobStates.ViewSettingsList.MultiColumn = False
        '
        'lblSupplier
        '
        Me.lblSupplier.Location = New System.Drawing.Point(5, 227)
        Me.lblSupplier.Name = "lblSupplier"
        Me.lblSupplier.Size = New System.Drawing.Size(100, 22)
        Me.lblSupplier.TabIndex = 48
        Me.lblSupplier.Text = "Leverancier"
        Me.lblSupplier.Visible = False
        '
        'cmbSupplier
        '
        Me.cmbSupplier.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        UltraGridColumn14.Header.VisiblePosition = 0
        UltraGridColumn14.Hidden = True
        UltraGridColumn8.Header.Caption = "Code"
        UltraGridColumn8.Header.VisiblePosition = 1
        UltraGridColumn9.Header.Caption = "Omschrijving"
        UltraGridColumn9.Header.VisiblePosition = 2
        UltraGridBand4.Columns.AddRange(New Object() {UltraGridColumn14, UltraGridColumn8, UltraGridColumn9})
        Me.cmbSupplier.DisplayLayout.BandsSerializer.Add(UltraGridBand4)
        Me.cmbSupplier.LimitToList = True
        Me.cmbSupplier.Location = New System.Drawing.Point(111, 223)
        Me.cmbSupplier.Name = "cmbSupplier"
        Me.cmbSupplier.Size = New System.Drawing.Size(344, 22)
        Me.cmbSupplier.StyleSetName = "ControlObjectEditor"
        Me.cmbSupplier.TabIndex = 9
        Me.cmbSupplier.Tag = "FLU001"
        Me.cmbSupplier.Visible = False
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(111, 164)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(95, 21)
        Me.txtUsername.StyleSetName = "ControlObjectEditor"
        Me.txtUsername.TabIndex = 7
        Me.txtUsername.Tag = "FLD_KS"
        '
        'UltraLabel8
        '
        Me.UltraLabel8.Location = New System.Drawing.Point(5, 168)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel8.TabIndex = 45
        Me.UltraLabel8.Text = "Gebruikersnaam"
        '
        'txtDate1
        '
        Me.txtDate1.DateTime = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.txtDate1.Location = New System.Drawing.Point(318, 137)
        Me.txtDate1.MaskInput = "{date}"
        Me.txtDate1.Name = "txtDate1"
        Me.txtDate1.Size = New System.Drawing.Size(137, 21)
        Me.txtDate1.StyleSetName = "ControlObjectEditor"
        Me.txtDate1.TabIndex = 6
        Me.txtDate1.Tag = "FLD005"
        Me.txtDate1.Value = Nothing
        '
        'UltraLabel7
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.UltraLabel7.Appearance = Appearance1
        Me.UltraLabel7.Location = New System.Drawing.Point(251, 141)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel7.TabIndex = 44
        Me.UltraLabel7.Text = "Uit dienst"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(111, 84)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(344, 21)
        Me.txtEmail.StyleSetName = "ControlObjectEditor"
        Me.txtEmail.TabIndex = 3
        Me.txtEmail.Tag = "FLD017"
        '
        'UltraLabel6
        '
        Me.UltraLabel6.Location = New System.Drawing.Point(5, 88)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel6.TabIndex = 41
        Me.UltraLabel6.Text = "Email"
        '
        'txtLastName
        '
        Me.txtLastName.Location = New System.Drawing.Point(111, 57)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(344, 21)
        Me.txtLastName.StyleSetName = "ControlObjectEditor"
        Me.txtLastName.TabIndex = 2
        Me.txtLastName.Tag = "FLD012"
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Location = New System.Drawing.Point(5, 61)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel5.TabIndex = 39
        Me.UltraLabel5.Text = "Achternaam"
        '
        'txtMiddleName
        '
        Me.txtMiddleName.Location = New System.Drawing.Point(318, 30)
        Me.txtMiddleName.Name = "txtMiddleName"
        Me.txtMiddleName.Size = New System.Drawing.Size(137, 21)
        Me.txtMiddleName.StyleSetName = "ControlObjectEditor"
        Me.txtMiddleName.TabIndex = 1
        Me.txtMiddleName.Tag = "FLD010"
        '
        'UltraLabel3
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.UltraLabel3.Appearance = Appearance2
        Me.UltraLabel3.Location = New System.Drawing.Point(212, 34)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel3.TabIndex = 37
        Me.UltraLabel3.Text = "Tussenvoegsel"
        '
        'txtSurname
        '
        Me.txtSurname.Location = New System.Drawing.Point(111, 30)
        Me.txtSurname.Name = "txtSurname"
        Me.txtSurname.Size = New System.Drawing.Size(95, 21)
        Me.txtSurname.StyleSetName = "ControlObjectEditor"
        Me.txtSurname.TabIndex = 0
        Me.txtSurname.Tag = "FLD001"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(5, 34)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel1.TabIndex = 35
        Me.UltraLabel1.Text = "Voornaam"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(111, 3)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.NullText = "Achternaam, Voornaam Tussenvoegsel"
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.Size = New System.Drawing.Size(344, 21)
        Me.txtDescription.StyleSetName = "ControlObjectEditor"
        Me.txtDescription.TabIndex = 34
        Me.txtDescription.Tag = "FLD_OM"
        '
        'UltraLabel10
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.UltraLabel10.Appearance = Appearance3
        Me.UltraLabel10.Location = New System.Drawing.Point(212, 168)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(100, 32)
        Me.UltraLabel10.TabIndex = 23
        Me.UltraLabel10.Text = "Externe autorisatie rol"
        '
        'cmbStatus
        '
        ValueListItem1.DataValue = "1"c
        ValueListItem1.DisplayText = "Nvt"
        ValueListItem2.DataValue = "2"c
        ValueListItem2.DisplayText = "Monteur*"
        ValueListItem3.DataValue = "3"c
        ValueListItem3.DisplayText = "Planner*"
        ValueListItem4.DataValue = "4"c
        ValueListItem4.DisplayText = "Beheerder*"
        Me.cmbStatus.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.cmbStatus.Location = New System.Drawing.Point(318, 164)
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.Size = New System.Drawing.Size(137, 21)
        Me.cmbStatus.StyleSetName = "ControlObjectEditor"
        Me.cmbStatus.TabIndex = 8
        Me.cmbStatus.Tag = "FLD021"
        '
        'txtDate
        '
        Me.txtDate.DateTime = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.txtDate.Location = New System.Drawing.Point(111, 137)
        Me.txtDate.MaskInput = "{date}"
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(95, 21)
        Me.txtDate.StyleSetName = "ControlObjectEditor"
        Me.txtDate.TabIndex = 5
        Me.txtDate.Tag = "FLD004"
        Me.txtDate.Value = Nothing
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Location = New System.Drawing.Point(5, 141)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel4.TabIndex = 10
        Me.UltraLabel4.Text = "In dienst"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(5, 7)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 7
        Me.UltraLabel2.Text = "Naam"
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnStartMerge)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnSave)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnNew)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 413)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(948, 42)
        Me.UltraPanel1.StyleSetName = "ButtonPanel"
        Me.UltraPanel1.TabIndex = 50
        '
        'btnStartMerge
        '
        Me.btnStartMerge.Location = New System.Drawing.Point(198, 6)
        Me.btnStartMerge.Name = "btnStartMerge"
        Me.btnStartMerge.Size = New System.Drawing.Size(102, 29)
        Me.btnStartMerge.TabIndex = 3
        Me.btnStartMerge.Text = "Samenvoegen"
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
        Me.UltraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarGroup1.Container = Me.UltraExplorerBarContainerControl2
        UltraExplorerBarGroup1.Settings.ContainerHeight = 336
        UltraExplorerBarGroup1.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup1.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ListView
        UltraExplorerBarGroup1.Text = "Medewerkers"
        UltraExplorerBarGroup2.Container = Me.UltraExplorerBarContainerControl1
        UltraExplorerBarGroup2.Settings.ContainerHeight = 253
        UltraExplorerBarGroup2.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup2.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ListView
        UltraExplorerBarGroup2.Text = "Medewerker"
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2})
        Me.UltraExplorerBar1.Location = New System.Drawing.Point(0, 0)
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.ShowDefaultContextMenu = False
        Me.UltraExplorerBar1.Size = New System.Drawing.Size(948, 413)
        Me.UltraExplorerBar1.StyleSetName = "ControlObjectEditor"
        Me.UltraExplorerBar1.TabIndex = 51
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'ConfigPersonelCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UltraExplorerBar1)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Name = "ConfigPersonelCtrl"
        Me.Size = New System.Drawing.Size(948, 455)
        Me.UltraExplorerBarContainerControl2.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.PerformLayout()
        CType(Me.cmbFunction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMobile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllPersons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvTicketStates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvJobStates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSupplier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUsername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLastName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMiddleName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSurname, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDate, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents UltraExplorerBarContainerControl2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents ListPersonel As Galderia.SAM.Win.WinApp.ListCtrl
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents btnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbStatus As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtUsername As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDate1 As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEmail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtLastName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtMiddleName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSurname As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblSupplier As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbSupplier As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lvJobStates As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lvTicketStates As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents btnStartMerge As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkAllPersons As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtMobile As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbFunction As Infragistics.Win.UltraWinGrid.UltraCombo

End Class
