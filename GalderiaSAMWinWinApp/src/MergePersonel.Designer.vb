<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MergePersonel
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Cancel = New Infragistics.Win.Misc.UltraButton()
        Me.Ok = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.ListPersonel = New Galderia.SAM.Win.WinApp.ListCtrl()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(12, 12)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.Size = New System.Drawing.Size(519, 21)
        Me.txtDescription.TabIndex = 15
        Me.txtDescription.Tag = "FLD_OM"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(448, 347)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(86, 24)
        Me.Cancel.TabIndex = 19
        Me.Cancel.Text = "Annuleer"
        '
        'Ok
        '
        Me.Ok.Location = New System.Drawing.Point(356, 347)
        Me.Ok.Name = "Ok"
        Me.Ok.Size = New System.Drawing.Size(86, 24)
        Me.Ok.TabIndex = 18
        Me.Ok.Text = "OK"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(12, 48)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(519, 13)
        Me.UltraLabel1.TabIndex = 21
        Me.UltraLabel1.Text = "Selecteer medewerkers die vervangen moeten worden door bovenstaande medewerker:"
        '
        'ListPersonel
        '
        Me.ListPersonel.Location = New System.Drawing.Point(12, 77)
        Me.ListPersonel.Name = "ListPersonel"
        Me.ListPersonel.Size = New System.Drawing.Size(519, 264)
        Me.ListPersonel.TabIndex = 20
        '
        'MergePersonel
        '
        Me.AcceptButton = Me.Ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(546, 383)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.ListPersonel)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Ok)
        Me.Controls.Add(Me.txtDescription)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MergePersonel"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Medewerkers samenvoegen"
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Cancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Ok As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ListPersonel As Galderia.SAM.Win.WinApp.ListCtrl
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
End Class
