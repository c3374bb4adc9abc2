<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigUserCtrl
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
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarGroup18 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarGroup19 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarGroup20 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarGroup26 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarGroup27 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarGroup28 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarGroup29 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Me.UltraExplorerBarContainerControl2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.ListDescription = New ListCtrl
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.chkIsMemberOfConfiguration = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.txtPassword = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblPassword = New Infragistics.Win.Misc.UltraLabel
        Me.txtName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraExplorerBarContainerControl3 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.chkPassportAddImage = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkPassportDelete = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkPassportEdit = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkPassportView = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkPassportNew = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraExplorerBarContainerControl4 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.chkInspectionAddDocument = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkInspectionEdit = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkInspectionView = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkInspectionNew = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraExplorerBarContainerControl5 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.chkTicketAddDocument = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkTicketEdit = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkTicketView = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkTicketNew = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraExplorerBarContainerControl6 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.chkJobAddDocument = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkJobEdit = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkJobView = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkJobNew = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraExplorerBarContainerControl7 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.chkMJOPEdit = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkMJOPView = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraExplorerBarContainerControl8 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Me.chkDocumentClassified = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkDocumentDelete = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkDocumentView = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkDocumentAdd = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel
        Me.btnDelete = New Infragistics.Win.Misc.UltraButton
        Me.btnNew = New Infragistics.Win.Misc.UltraButton
        Me.btnSave = New Infragistics.Win.Misc.UltraButton
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraExplorerBarContainerControl2.SuspendLayout()
        Me.UltraExplorerBarContainerControl1.SuspendLayout()
        CType(Me.chkIsMemberOfConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBarContainerControl3.SuspendLayout()
        CType(Me.chkPassportAddImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPassportDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPassportEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPassportView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPassportNew, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBarContainerControl4.SuspendLayout()
        CType(Me.chkInspectionAddDocument, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInspectionEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInspectionView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInspectionNew, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBarContainerControl5.SuspendLayout()
        CType(Me.chkTicketAddDocument, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTicketEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTicketView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTicketNew, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBarContainerControl6.SuspendLayout()
        CType(Me.chkJobAddDocument, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkJobEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkJobView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkJobNew, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBarContainerControl7.SuspendLayout()
        CType(Me.chkMJOPEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMJOPView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBarContainerControl8.SuspendLayout()
        CType(Me.chkDocumentClassified, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDocumentDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDocumentView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDocumentAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraExplorerBarContainerControl2
        '
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.ListDescription)
        Me.UltraExplorerBarContainerControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl2.Name = "UltraExplorerBarContainerControl2"
        Me.UltraExplorerBarContainerControl2.Size = New System.Drawing.Size(682, 176)
        Me.UltraExplorerBarContainerControl2.TabIndex = 1
        Me.UltraExplorerBarContainerControl2.Visible = False
        '
        'ListDescription
        '
        Me.ListDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ListDescription.Location = New System.Drawing.Point(0, 0)
        Me.ListDescription.Name = "ListDescription"
        Me.ListDescription.Size = New System.Drawing.Size(679, 176)
        Me.ListDescription.TabIndex = 0
        '
        'UltraExplorerBarContainerControl1
        '
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.chkIsMemberOfConfiguration)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtPassword)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.lblPassword)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtName)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel1)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtDescription)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraExplorerBarContainerControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        Me.UltraExplorerBarContainerControl1.Size = New System.Drawing.Size(682, 88)
        Me.UltraExplorerBarContainerControl1.TabIndex = 0
        Me.UltraExplorerBarContainerControl1.Visible = False
        '
        'chkIsMemberOfConfiguration
        '
        Me.chkIsMemberOfConfiguration.Location = New System.Drawing.Point(378, 4)
        Me.chkIsMemberOfConfiguration.Name = "chkIsMemberOfConfiguration"
        Me.chkIsMemberOfConfiguration.Size = New System.Drawing.Size(127, 20)
        Me.chkIsMemberOfConfiguration.TabIndex = 57
        Me.chkIsMemberOfConfiguration.Text = "Applicatiebeheerder"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(106, 59)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.ReadOnly = True
        Me.txtPassword.Size = New System.Drawing.Size(111, 21)
        Me.txtPassword.StyleSetName = "ControlObjectEditor"
        Me.txtPassword.TabIndex = 38
        Me.txtPassword.Tag = "Password"
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(3, 63)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(100, 23)
        Me.lblPassword.TabIndex = 37
        Me.lblPassword.Text = "Wachtwoord"
        '
        'txtName
        '
        Me.txtName.Enabled = False
        Me.txtName.Location = New System.Drawing.Point(106, 3)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(111, 21)
        Me.txtName.StyleSetName = "ControlObjectEditor"
        Me.txtName.TabIndex = 36
        Me.txtName.Tag = "Name"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(3, 7)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel1.TabIndex = 35
        Me.UltraLabel1.Text = "Gebruikersnaam"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(106, 30)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(399, 21)
        Me.txtDescription.StyleSetName = "ControlObjectEditor"
        Me.txtDescription.TabIndex = 34
        Me.txtDescription.Tag = "Description"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(3, 34)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 7
        Me.UltraLabel2.Text = "Omschrijving"
        '
        'UltraExplorerBarContainerControl3
        '
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.chkPassportAddImage)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.chkPassportDelete)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.chkPassportEdit)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.chkPassportView)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.chkPassportNew)
        Me.UltraExplorerBarContainerControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl3.Name = "UltraExplorerBarContainerControl3"
        Me.UltraExplorerBarContainerControl3.Size = New System.Drawing.Size(682, 103)
        Me.UltraExplorerBarContainerControl3.TabIndex = 2
        Me.UltraExplorerBarContainerControl3.Visible = False
        '
        'chkPassportAddImage
        '
        Me.chkPassportAddImage.Location = New System.Drawing.Point(353, 0)
        Me.chkPassportAddImage.Name = "chkPassportAddImage"
        Me.chkPassportAddImage.Size = New System.Drawing.Size(287, 20)
        Me.chkPassportAddImage.TabIndex = 53
        Me.chkPassportAddImage.Text = "Foto's toevoegen"
        '
        'chkPassportDelete
        '
        Me.chkPassportDelete.Location = New System.Drawing.Point(3, 78)
        Me.chkPassportDelete.Name = "chkPassportDelete"
        Me.chkPassportDelete.Size = New System.Drawing.Size(287, 20)
        Me.chkPassportDelete.TabIndex = 52
        Me.chkPassportDelete.Text = "Verwijderen"
        '
        'chkPassportEdit
        '
        Me.chkPassportEdit.Location = New System.Drawing.Point(3, 26)
        Me.chkPassportEdit.Name = "chkPassportEdit"
        Me.chkPassportEdit.Size = New System.Drawing.Size(287, 20)
        Me.chkPassportEdit.TabIndex = 50
        Me.chkPassportEdit.Text = "Wijzigen"
        '
        'chkPassportView
        '
        Me.chkPassportView.Location = New System.Drawing.Point(3, 0)
        Me.chkPassportView.Name = "chkPassportView"
        Me.chkPassportView.Size = New System.Drawing.Size(287, 20)
        Me.chkPassportView.TabIndex = 49
        Me.chkPassportView.Text = "Bekijken"
        '
        'chkPassportNew
        '
        Me.chkPassportNew.Location = New System.Drawing.Point(3, 52)
        Me.chkPassportNew.Name = "chkPassportNew"
        Me.chkPassportNew.Size = New System.Drawing.Size(287, 20)
        Me.chkPassportNew.TabIndex = 48
        Me.chkPassportNew.Text = "Toevoegen"
        '
        'UltraExplorerBarContainerControl4
        '
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.chkInspectionAddDocument)
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.chkInspectionEdit)
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.chkInspectionView)
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.chkInspectionNew)
        Me.UltraExplorerBarContainerControl4.Location = New System.Drawing.Point(28, 47)
        Me.UltraExplorerBarContainerControl4.Name = "UltraExplorerBarContainerControl4"
        Me.UltraExplorerBarContainerControl4.Size = New System.Drawing.Size(682, 0)
        Me.UltraExplorerBarContainerControl4.TabIndex = 3
        Me.UltraExplorerBarContainerControl4.Visible = False
        '
        'chkInspectionAddDocument
        '
        Me.chkInspectionAddDocument.Location = New System.Drawing.Point(353, 0)
        Me.chkInspectionAddDocument.Name = "chkInspectionAddDocument"
        Me.chkInspectionAddDocument.Size = New System.Drawing.Size(287, 20)
        Me.chkInspectionAddDocument.TabIndex = 56
        Me.chkInspectionAddDocument.Text = "Document toevoegen"
        '
        'chkInspectionEdit
        '
        Me.chkInspectionEdit.Location = New System.Drawing.Point(3, 26)
        Me.chkInspectionEdit.Name = "chkInspectionEdit"
        Me.chkInspectionEdit.Size = New System.Drawing.Size(287, 20)
        Me.chkInspectionEdit.TabIndex = 54
        Me.chkInspectionEdit.Text = "Wijzigen"
        '
        'chkInspectionView
        '
        Me.chkInspectionView.Location = New System.Drawing.Point(3, 0)
        Me.chkInspectionView.Name = "chkInspectionView"
        Me.chkInspectionView.Size = New System.Drawing.Size(287, 20)
        Me.chkInspectionView.TabIndex = 53
        Me.chkInspectionView.Text = "Bekijken"
        '
        'chkInspectionNew
        '
        Me.chkInspectionNew.Location = New System.Drawing.Point(3, 52)
        Me.chkInspectionNew.Name = "chkInspectionNew"
        Me.chkInspectionNew.Size = New System.Drawing.Size(287, 20)
        Me.chkInspectionNew.TabIndex = 52
        Me.chkInspectionNew.Text = "Toevoegen/afsluiten"
        '
        'UltraExplorerBarContainerControl5
        '
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.chkTicketAddDocument)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.chkTicketEdit)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.chkTicketView)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.chkTicketNew)
        Me.UltraExplorerBarContainerControl5.Location = New System.Drawing.Point(28, -82)
        Me.UltraExplorerBarContainerControl5.Name = "UltraExplorerBarContainerControl5"
        Me.UltraExplorerBarContainerControl5.Size = New System.Drawing.Size(682, 79)
        Me.UltraExplorerBarContainerControl5.TabIndex = 4
        '
        'chkTicketAddDocument
        '
        Me.chkTicketAddDocument.Location = New System.Drawing.Point(353, 3)
        Me.chkTicketAddDocument.Name = "chkTicketAddDocument"
        Me.chkTicketAddDocument.Size = New System.Drawing.Size(287, 20)
        Me.chkTicketAddDocument.TabIndex = 59
        Me.chkTicketAddDocument.Text = "Document toevoegen"
        '
        'chkTicketEdit
        '
        Me.chkTicketEdit.Location = New System.Drawing.Point(3, 29)
        Me.chkTicketEdit.Name = "chkTicketEdit"
        Me.chkTicketEdit.Size = New System.Drawing.Size(287, 20)
        Me.chkTicketEdit.TabIndex = 58
        Me.chkTicketEdit.Text = "Wijzigen"
        '
        'chkTicketView
        '
        Me.chkTicketView.Location = New System.Drawing.Point(3, 3)
        Me.chkTicketView.Name = "chkTicketView"
        Me.chkTicketView.Size = New System.Drawing.Size(287, 20)
        Me.chkTicketView.TabIndex = 57
        Me.chkTicketView.Text = "Bekijken"
        '
        'chkTicketNew
        '
        Me.chkTicketNew.Location = New System.Drawing.Point(3, 55)
        Me.chkTicketNew.Name = "chkTicketNew"
        Me.chkTicketNew.Size = New System.Drawing.Size(287, 20)
        Me.chkTicketNew.TabIndex = 56
        Me.chkTicketNew.Text = "Toevoegen"
        '
        'UltraExplorerBarContainerControl6
        '
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.chkJobAddDocument)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.chkJobEdit)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.chkJobView)
        Me.UltraExplorerBarContainerControl6.Controls.Add(Me.chkJobNew)
        Me.UltraExplorerBarContainerControl6.Location = New System.Drawing.Point(28, 54)
        Me.UltraExplorerBarContainerControl6.Name = "UltraExplorerBarContainerControl6"
        Me.UltraExplorerBarContainerControl6.Size = New System.Drawing.Size(682, 88)
        Me.UltraExplorerBarContainerControl6.TabIndex = 5
        '
        'chkJobAddDocument
        '
        Me.chkJobAddDocument.Location = New System.Drawing.Point(353, 3)
        Me.chkJobAddDocument.Name = "chkJobAddDocument"
        Me.chkJobAddDocument.Size = New System.Drawing.Size(287, 20)
        Me.chkJobAddDocument.TabIndex = 63
        Me.chkJobAddDocument.Text = "Document toevoegen"
        '
        'chkJobEdit
        '
        Me.chkJobEdit.Location = New System.Drawing.Point(3, 29)
        Me.chkJobEdit.Name = "chkJobEdit"
        Me.chkJobEdit.Size = New System.Drawing.Size(287, 20)
        Me.chkJobEdit.TabIndex = 62
        Me.chkJobEdit.Text = "Wijzigen"
        '
        'chkJobView
        '
        Me.chkJobView.Location = New System.Drawing.Point(3, 3)
        Me.chkJobView.Name = "chkJobView"
        Me.chkJobView.Size = New System.Drawing.Size(287, 20)
        Me.chkJobView.TabIndex = 61
        Me.chkJobView.Text = "Bekijken"
        '
        'chkJobNew
        '
        Me.chkJobNew.Location = New System.Drawing.Point(3, 55)
        Me.chkJobNew.Name = "chkJobNew"
        Me.chkJobNew.Size = New System.Drawing.Size(287, 20)
        Me.chkJobNew.TabIndex = 60
        Me.chkJobNew.Text = "Toevoegen"
        '
        'UltraExplorerBarContainerControl7
        '
        Me.UltraExplorerBarContainerControl7.Controls.Add(Me.chkMJOPEdit)
        Me.UltraExplorerBarContainerControl7.Controls.Add(Me.chkMJOPView)
        Me.UltraExplorerBarContainerControl7.Location = New System.Drawing.Point(28, 199)
        Me.UltraExplorerBarContainerControl7.Name = "UltraExplorerBarContainerControl7"
        Me.UltraExplorerBarContainerControl7.Size = New System.Drawing.Size(682, 53)
        Me.UltraExplorerBarContainerControl7.TabIndex = 6
        '
        'chkMJOPEdit
        '
        Me.chkMJOPEdit.Location = New System.Drawing.Point(3, 29)
        Me.chkMJOPEdit.Name = "chkMJOPEdit"
        Me.chkMJOPEdit.Size = New System.Drawing.Size(287, 20)
        Me.chkMJOPEdit.TabIndex = 64
        Me.chkMJOPEdit.Text = "Wijzigen"
        '
        'chkMJOPView
        '
        Me.chkMJOPView.Location = New System.Drawing.Point(3, 3)
        Me.chkMJOPView.Name = "chkMJOPView"
        Me.chkMJOPView.Size = New System.Drawing.Size(287, 20)
        Me.chkMJOPView.TabIndex = 63
        Me.chkMJOPView.Text = "Bekijken"
        '
        'UltraExplorerBarContainerControl8
        '
        Me.UltraExplorerBarContainerControl8.Controls.Add(Me.chkDocumentClassified)
        Me.UltraExplorerBarContainerControl8.Controls.Add(Me.chkDocumentDelete)
        Me.UltraExplorerBarContainerControl8.Controls.Add(Me.chkDocumentView)
        Me.UltraExplorerBarContainerControl8.Controls.Add(Me.chkDocumentAdd)
        Me.UltraExplorerBarContainerControl8.Location = New System.Drawing.Point(28, 309)
        Me.UltraExplorerBarContainerControl8.Name = "UltraExplorerBarContainerControl8"
        Me.UltraExplorerBarContainerControl8.Size = New System.Drawing.Size(682, 79)
        Me.UltraExplorerBarContainerControl8.TabIndex = 7
        '
        'chkDocumentClassified
        '
        Me.chkDocumentClassified.Location = New System.Drawing.Point(353, 3)
        Me.chkDocumentClassified.Name = "chkDocumentClassified"
        Me.chkDocumentClassified.Size = New System.Drawing.Size(287, 20)
        Me.chkDocumentClassified.TabIndex = 60
        Me.chkDocumentClassified.Text = "Vertrouwlijke documenten tonen"
        '
        'chkDocumentDelete
        '
        Me.chkDocumentDelete.Location = New System.Drawing.Point(3, 55)
        Me.chkDocumentDelete.Name = "chkDocumentDelete"
        Me.chkDocumentDelete.Size = New System.Drawing.Size(287, 20)
        Me.chkDocumentDelete.TabIndex = 59
        Me.chkDocumentDelete.Text = "Verwijderen"
        '
        'chkDocumentView
        '
        Me.chkDocumentView.Location = New System.Drawing.Point(3, 3)
        Me.chkDocumentView.Name = "chkDocumentView"
        Me.chkDocumentView.Size = New System.Drawing.Size(287, 20)
        Me.chkDocumentView.TabIndex = 57
        Me.chkDocumentView.Text = "Bekijken"
        '
        'chkDocumentAdd
        '
        Me.chkDocumentAdd.Location = New System.Drawing.Point(3, 29)
        Me.chkDocumentAdd.Name = "chkDocumentAdd"
        Me.chkDocumentAdd.Size = New System.Drawing.Size(287, 20)
        Me.chkDocumentAdd.TabIndex = 56
        Me.chkDocumentAdd.Text = "Toevoegen"
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnDelete)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnNew)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnSave)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 413)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(748, 42)
        Me.UltraPanel1.StyleSetName = "ButtonPanel"
        Me.UltraPanel1.TabIndex = 50
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(198, 6)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(86, 29)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "Verwijder"
        Me.btnDelete.Visible = False
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(106, 6)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(86, 29)
        Me.btnNew.TabIndex = 0
        Me.btnNew.Text = "Nieuw"
        Me.btnNew.Visible = False
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(14, 6)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(86, 29)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "Opslaan"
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
        UltraExplorerBarGroup1.Container = Me.UltraExplorerBarContainerControl2
        UltraExplorerBarGroup1.Settings.ContainerHeight = 176
        UltraExplorerBarGroup1.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup1.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup1.Text = "Gebruikers"
        UltraExplorerBarGroup18.Container = Me.UltraExplorerBarContainerControl1
        UltraExplorerBarGroup18.Settings.ContainerHeight = 88
        UltraExplorerBarGroup18.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup18.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup18.Text = "Gebruiker"
        UltraExplorerBarGroup19.Container = Me.UltraExplorerBarContainerControl3
        UltraExplorerBarGroup19.Key = "PassportAuthorization"
        UltraExplorerBarGroup19.Settings.ContainerHeight = 103
        UltraExplorerBarGroup19.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup19.Text = "Paspoort rechten"
        UltraExplorerBarGroup20.Container = Me.UltraExplorerBarContainerControl4
        UltraExplorerBarGroup20.Expanded = False
        UltraExplorerBarGroup20.Settings.ContainerHeight = 76
        UltraExplorerBarGroup20.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup20.Text = "Inspectie rechten"
        UltraExplorerBarGroup26.Container = Me.UltraExplorerBarContainerControl5
        UltraExplorerBarGroup26.Settings.ContainerHeight = 79
        UltraExplorerBarGroup26.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup26.Text = "Melding rechten"
        UltraExplorerBarGroup27.Container = Me.UltraExplorerBarContainerControl6
        UltraExplorerBarGroup27.Settings.ContainerHeight = 88
        UltraExplorerBarGroup27.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup27.Text = "Actie rechten"
        UltraExplorerBarGroup28.Container = Me.UltraExplorerBarContainerControl7
        UltraExplorerBarGroup28.Settings.ContainerHeight = 53
        UltraExplorerBarGroup28.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup28.Text = "MJOP rechten"
        UltraExplorerBarGroup29.Container = Me.UltraExplorerBarContainerControl8
        UltraExplorerBarGroup29.Settings.ContainerHeight = 79
        UltraExplorerBarGroup29.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup29.Text = "Documenten rechten"
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup18, UltraExplorerBarGroup19, UltraExplorerBarGroup20, UltraExplorerBarGroup26, UltraExplorerBarGroup27, UltraExplorerBarGroup28, UltraExplorerBarGroup29})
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
        'ConfigUserCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UltraExplorerBar1)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Name = "ConfigUserCtrl"
        Me.Size = New System.Drawing.Size(748, 455)
        Me.UltraExplorerBarContainerControl2.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.PerformLayout()
        CType(Me.chkIsMemberOfConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBarContainerControl3.ResumeLayout(False)
        CType(Me.chkPassportAddImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPassportDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPassportEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPassportView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPassportNew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBarContainerControl4.ResumeLayout(False)
        CType(Me.chkInspectionAddDocument, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInspectionEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInspectionView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInspectionNew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBarContainerControl5.ResumeLayout(False)
        CType(Me.chkTicketAddDocument, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTicketEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTicketView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTicketNew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBarContainerControl6.ResumeLayout(False)
        CType(Me.chkJobAddDocument, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkJobEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkJobView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkJobNew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBarContainerControl7.ResumeLayout(False)
        CType(Me.chkMJOPEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMJOPView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBarContainerControl8.ResumeLayout(False)
        CType(Me.chkDocumentClassified, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDocumentDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDocumentView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDocumentAdd, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraExplorerBarContainerControl2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents ListDescription As ListCtrl
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents btnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnDelete As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraExplorerBarContainerControl3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents chkPassportNew As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkPassportEdit As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkPassportView As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkPassportDelete As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkPassportAddImage As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraExplorerBarContainerControl4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents chkInspectionEdit As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkInspectionView As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkInspectionNew As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkInspectionAddDocument As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraExplorerBarContainerControl5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents chkTicketEdit As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTicketView As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTicketNew As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTicketAddDocument As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraExplorerBarContainerControl6 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents chkJobAddDocument As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkJobEdit As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkJobView As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkJobNew As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraExplorerBarContainerControl7 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents chkMJOPEdit As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkMJOPView As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraExplorerBarContainerControl8 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents chkDocumentDelete As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDocumentView As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDocumentAdd As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtPassword As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblPassword As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkDocumentClassified As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIsMemberOfConfiguration As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
