Partial Class ListJobsCtrl
    Inherits ListCtrl

    Private Sub InitializeComponent()
        Me.pnlExtraControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListJobsCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Name = "ListJobsCtrl"
        Me.pnlExtraControls.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
