Partial Class ListObjectOHPCtrl
    Inherits ListCtrl

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'ListObjectOHPCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Name = "ListObjectOHPCtrl"
        Me.ResumeLayout(False)

    End Sub

End Class
