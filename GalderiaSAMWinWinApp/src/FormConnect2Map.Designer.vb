<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormConnect2Map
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormConnect2Map))
		Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel
		Me.UltraButton1 = New Infragistics.Win.Misc.UltraButton
		Me.MapControl1 = New MapControl
		Me.UltraPanel1.ClientArea.SuspendLayout()
		Me.UltraPanel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'UltraPanel1
		'
		Me.UltraPanel1.ClientArea.Controls.Add(Me.UltraButton1)
		Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Right
		Me.UltraPanel1.Location = New System.Drawing.Point(627, 0)
		Me.UltraPanel1.Name = "UltraPanel1"
		Me.UltraPanel1.Size = New System.Drawing.Size(110, 514)
		Me.UltraPanel1.TabIndex = 2
		'
		'UltraButton1
		'
		Me.UltraButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.UltraButton1.Location = New System.Drawing.Point(13, 467)
		Me.UltraButton1.Name = "UltraButton1"
		Me.UltraButton1.Size = New System.Drawing.Size(85, 35)
		Me.UltraButton1.TabIndex = 0
		Me.UltraButton1.Text = "Koppel locatie"
		'
		'MapControl1
		'
		Me.MapControl1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.MapControl1.Location = New System.Drawing.Point(0, 0)
		Me.MapControl1.Name = "MapControl1"
		Me.MapControl1.Size = New System.Drawing.Size(627, 514)
		Me.MapControl1.TabIndex = 3
		'
		'FormConnect2Map
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(737, 514)
		Me.Controls.Add(Me.MapControl1)
		Me.Controls.Add(Me.UltraPanel1)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "FormConnect2Map"
		Me.Text = "Selecteer locatie op de kaart"
		Me.UltraPanel1.ClientArea.ResumeLayout(False)
		Me.UltraPanel1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
	Friend WithEvents UltraButton1 As Infragistics.Win.Misc.UltraButton
	Friend WithEvents MapControl1 As MapControl
End Class
