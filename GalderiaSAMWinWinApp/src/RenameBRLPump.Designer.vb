<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RenameBRLPump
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
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtBRLName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPumpName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Cancel = New Infragistics.Win.Misc.UltraButton()
        Me.Ok = New Infragistics.Win.Misc.UltraButton()
        CType(Me.txtBRLName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPumpName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(4, 42)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 17
        Me.UltraLabel2.Text = "BRL Naam"
        '
        'txtBRLName
        '
        Me.txtBRLName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBRLName.Location = New System.Drawing.Point(137, 38)
        Me.txtBRLName.Name = "txtBRLName"
        Me.txtBRLName.Size = New System.Drawing.Size(394, 21)
        Me.txtBRLName.TabIndex = 15
        Me.txtBRLName.Tag = ""
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(4, 14)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel1.TabIndex = 16
        Me.UltraLabel1.Text = "Pompnaam"
        '
        'txtPumpName
        '
        Me.txtPumpName.Location = New System.Drawing.Point(137, 10)
        Me.txtPumpName.Name = "txtPumpName"
        Me.txtPumpName.ReadOnly = True
        Me.txtPumpName.Size = New System.Drawing.Size(394, 21)
        Me.txtPumpName.TabIndex = 14
        Me.txtPumpName.TabStop = False
        Me.txtPumpName.Tag = ""
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(445, 73)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(86, 24)
        Me.Cancel.TabIndex = 19
        Me.Cancel.Text = "Annuleer"
        '
        'Ok
        '
        Me.Ok.Location = New System.Drawing.Point(353, 73)
        Me.Ok.Name = "Ok"
        Me.Ok.Size = New System.Drawing.Size(86, 24)
        Me.Ok.TabIndex = 18
        Me.Ok.Text = "OK"
        '
        'RenameBRLPump
        '
        Me.AcceptButton = Me.Ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(546, 109)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Ok)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.txtBRLName)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.txtPumpName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RenameBRLPump"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Hernoem BRL benaming pomp"
        CType(Me.txtBRLName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPumpName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBRLName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPumpName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Cancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Ok As Infragistics.Win.Misc.UltraButton
End Class
