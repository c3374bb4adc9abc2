Partial Class ListInspectionsCtrl
    Inherits ListCtrl

    Private Sub InitializeComponent()
        Me.pnlExtraControls.SuspendLayout()
        Me.pnlFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListInspectionsCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Name = "ListInspectionsCtrl"
        Me.pnlExtraControls.ResumeLayout(False)
        Me.pnlFilter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
