Partial Class ListBRLDetailsCtrl
    Private Sub InitializeComponent()
        pnlExtraControls.SuspendLayout()
        pnlFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBRLDetailsCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Name = "ListBRLDetailsCtrl"
        pnlExtraControls.ResumeLayout(False)
        pnlFilter.ResumeLayout(False)
        Me.ResumeLayout(False)

        openCustomizable()
    End Sub
End Class
