Partial Class ListOHPCtrl
    Inherits ListCtrl

    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel

    Private Sub InitializeComponent()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlExtraControls.SuspendLayout()
        Me.pnlFilter.ClientArea.SuspendLayout()
        Me.pnlFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFilter.ClientArea
        '
        Me.pnlFilter.ClientArea.Controls.Add(Me.UltraLabel1)
        Me.pnlFilter.Visible = True
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(16, 13)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(84, 18)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "UltraLabel1"
        '
        'ListOHPCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Name = "ListOHPCtrl"
        Me.pnlExtraControls.ResumeLayout(False)
        Me.pnlFilter.ClientArea.ResumeLayout(False)
        Me.pnlFilter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
