Partial Class ListPumpsCtrl
    Inherits ListCtrl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.pnlExtraControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListPumpsCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Name = "ListPumpsCtrl"
        Me.pnlExtraControls.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
