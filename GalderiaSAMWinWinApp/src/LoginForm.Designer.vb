<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoginForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LoginForm))
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.chkPassword = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.OrgCombo = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UserNameTextBox = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.PassWordTextBox = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.Ok = New Infragistics.Win.Misc.UltraButton()
        Me.Cancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnOffline = New Infragistics.Win.Misc.UltraButton()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OrgCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UserNameTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PassWordTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Image = CType(resources.GetObject("LogoPictureBox.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.Size = New System.Drawing.Size(166, 193)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.LogoPictureBox.TabIndex = 0
        Me.LogoPictureBox.TabStop = False
        '
        'chkPassword
        '
        Me.chkPassword.Location = New System.Drawing.Point(174, 132)
        Me.chkPassword.Name = "chkPassword"
        Me.chkPassword.Size = New System.Drawing.Size(211, 17)
        Me.chkPassword.TabIndex = 8
        Me.chkPassword.Text = "Wachtwoord bewaren"
        Me.chkPassword.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(174, 6)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(217, 17)
        Me.UltraLabel1.TabIndex = 9
        Me.UltraLabel1.Text = "Organisatie"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(174, 47)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(217, 17)
        Me.UltraLabel2.TabIndex = 10
        Me.UltraLabel2.Text = "Gebruikersnaam"
        '
        'OrgCombo
        '
        Me.OrgCombo.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.OrgCombo.Location = New System.Drawing.Point(172, 22)
        Me.OrgCombo.Name = "OrgCombo"
        Me.OrgCombo.Size = New System.Drawing.Size(257, 21)
        Me.OrgCombo.TabIndex = 11
        Me.OrgCombo.Text = "UltraComboEditor1"
        '
        'UserNameTextBox
        '
        Me.UserNameTextBox.Location = New System.Drawing.Point(172, 63)
        Me.UserNameTextBox.Name = "UserNameTextBox"
        Me.UserNameTextBox.Size = New System.Drawing.Size(257, 21)
        Me.UserNameTextBox.TabIndex = 12
        '
        'PassWordTextBox
        '
        Me.PassWordTextBox.Location = New System.Drawing.Point(172, 105)
        Me.PassWordTextBox.Name = "PassWordTextBox"
        Me.PassWordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PassWordTextBox.Size = New System.Drawing.Size(257, 21)
        Me.PassWordTextBox.TabIndex = 13
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Location = New System.Drawing.Point(174, 89)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(217, 17)
        Me.UltraLabel3.TabIndex = 14
        Me.UltraLabel3.Text = "Wachtwoord"
        '
        'Ok
        '
        Me.Ok.Location = New System.Drawing.Point(286, 157)
        Me.Ok.Name = "Ok"
        Me.Ok.Size = New System.Drawing.Size(68, 24)
        Me.Ok.TabIndex = 15
        Me.Ok.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(360, 157)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(69, 24)
        Me.Cancel.TabIndex = 16
        Me.Cancel.Text = "Annuleer"
        '
        'btnOffline
        '
        Me.btnOffline.Location = New System.Drawing.Point(172, 157)
        Me.btnOffline.Name = "btnOffline"
        Me.btnOffline.Size = New System.Drawing.Size(68, 24)
        Me.btnOffline.TabIndex = 17
        Me.btnOffline.Text = "Offline"
        Me.btnOffline.Visible = False
        '
        'LoginForm
        '
        Me.AcceptButton = Me.Ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(437, 189)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnOffline)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Ok)
        Me.Controls.Add(Me.PassWordTextBox)
        Me.Controls.Add(Me.UserNameTextBox)
        Me.Controls.Add(Me.OrgCombo)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.chkPassword)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.UltraLabel3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LoginForm"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OrgCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UserNameTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PassWordTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkPassword As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents OrgCombo As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UserNameTextBox As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents PassWordTextBox As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Ok As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Cancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOffline As Infragistics.Win.Misc.UltraButton
End Class
