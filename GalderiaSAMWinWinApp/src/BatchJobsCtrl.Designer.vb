Partial Public Class BatchJobsCtrl
    Inherits ListJobsCtrl

    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents txtBy As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbProgressState As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel

    Private Sub InitializeComponent()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.txtBy = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbProgressState = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlExtraControls.ClientArea.SuspendLayout()
        Me.pnlExtraControls.SuspendLayout()
        Me.pnlFilter.SuspendLayout()
        CType(Me.txtBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProgressState, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlExtraControls.ClientArea
        '
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.cmbProgressState)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.UltraLabel10)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.UltraLabel1)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.txtBy)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.txtDate)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.UltraLabel4)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.UltraLabel3)
        Me.pnlExtraControls.Location = New System.Drawing.Point(0, 264)
        Me.pnlExtraControls.Size = New System.Drawing.Size(748, 149)
        Me.pnlExtraControls.Visible = True
        '
        'txtBy
        '
        Me.txtBy.Location = New System.Drawing.Point(121, 85)
        Me.txtBy.Name = "txtBy"
        Me.txtBy.Size = New System.Drawing.Size(330, 21)
        Me.txtBy.StyleSetName = "ControlObjectEditor"
        Me.txtBy.TabIndex = 38
        Me.txtBy.Tag = "FLD003"
        Me.txtBy.Visible = False
        '
        'txtDate
        '
        Me.txtDate.AllowDrop = True
        Me.txtDate.DateTime = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.txtDate.Location = New System.Drawing.Point(121, 112)
        Me.txtDate.MaskInput = "{date}"
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(113, 21)
        Me.txtDate.StyleSetName = "ControlObjectEditor"
        Me.txtDate.TabIndex = 33
        Me.txtDate.Tag = "FLD029"
        Me.txtDate.Value = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.txtDate.Visible = False
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Location = New System.Drawing.Point(15, 116)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel4.TabIndex = 36
        Me.UltraLabel4.Text = "Datum"
        Me.UltraLabel4.Visible = False
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Location = New System.Drawing.Point(15, 89)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(61, 17)
        Me.UltraLabel3.TabIndex = 35
        Me.UltraLabel3.Text = "Door"
        Me.UltraLabel3.Visible = False
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(14, 14)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(722, 38)
        Me.UltraLabel1.TabIndex = 39
        Me.UltraLabel1.Text = "Selecteer de acties waarvan status gewijzigd moet worden en druk Wijzig Acties"
        '
        'cmbProgressState
        '
        Me.cmbProgressState.LimitToList = True
        Me.cmbProgressState.Location = New System.Drawing.Point(121, 58)
        Me.cmbProgressState.Name = "cmbProgressState"
        Me.cmbProgressState.Size = New System.Drawing.Size(144, 21)
        Me.cmbProgressState.StyleSetName = "ControlObjectEditor"
        Me.cmbProgressState.TabIndex = 40
        Me.cmbProgressState.Tag = "FLU006"
        '
        'UltraLabel10
        '
        Appearance12.TextHAlignAsString = "Left"
        Me.UltraLabel10.Appearance = Appearance12
        Me.UltraLabel10.Location = New System.Drawing.Point(15, 62)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel10.TabIndex = 41
        Me.UltraLabel10.Text = "Status"
        '
        'BatchJobsCtrl
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Name = "BatchJobsCtrl"
        Me.pnlExtraControls.ClientArea.ResumeLayout(False)
        Me.pnlExtraControls.ClientArea.PerformLayout()
        Me.pnlExtraControls.ResumeLayout(False)
        Me.pnlFilter.ResumeLayout(False)
        CType(Me.txtBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProgressState, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
