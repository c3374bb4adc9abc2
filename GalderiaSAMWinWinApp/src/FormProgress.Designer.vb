<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormProgress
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
		Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
		Me.UltraProgressBar1 = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar
		Me.btnClose = New Infragistics.Win.Misc.UltraButton
		Me.lblText = New Infragistics.Win.Misc.UltraLabel
		Me.SuspendLayout()
		'
		'UltraProgressBar1
		'
		Me.UltraProgressBar1.Location = New System.Drawing.Point(12, 94)
		Me.UltraProgressBar1.Name = "UltraProgressBar1"
		Me.UltraProgressBar1.Size = New System.Drawing.Size(332, 23)
		Me.UltraProgressBar1.TabIndex = 0
		Me.UltraProgressBar1.Text = "[Formatted]"
		'
		'btnClose
		'
		Me.btnClose.Location = New System.Drawing.Point(124, 129)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.Size = New System.Drawing.Size(107, 21)
		Me.btnClose.TabIndex = 1
		Me.btnClose.Text = "Annuleren"
		'
		'lblText
		'
		Appearance1.TextHAlignAsString = "Center"
		Appearance1.TextVAlignAsString = "Middle"
		Me.lblText.Appearance = Appearance1
		Me.lblText.Location = New System.Drawing.Point(12, 15)
		Me.lblText.Name = "lblText"
		Me.lblText.Size = New System.Drawing.Size(332, 73)
		Me.lblText.TabIndex = 2
		Me.lblText.Text = "UltraLabel1"
		'
		'FormProgress
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(356, 162)
		Me.ControlBox = False
		Me.Controls.Add(Me.lblText)
		Me.Controls.Add(Me.btnClose)
		Me.Controls.Add(Me.UltraProgressBar1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormProgress"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents UltraProgressBar1 As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
	Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
	Friend WithEvents lblText As Infragistics.Win.Misc.UltraLabel
End Class
