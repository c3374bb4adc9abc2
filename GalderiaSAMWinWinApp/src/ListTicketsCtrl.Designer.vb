Partial Class ListTicketsCtrl

    Private Sub InitializeComponent()
        Me.pnlExtraControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListTicketsCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Name = "ListTicketsCtrl"
        Me.pnlExtraControls.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
