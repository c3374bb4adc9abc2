Partial Class GenerateJobsCtrl
    Inherits Galderia.SAM.Win.WinApp.ListObjectsCtrl

    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents txtDescription As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmdAddDesc As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmbSupplier As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblSupplier As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBy As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbProgressState As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel

    Private Sub InitializeComponent()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdAddDesc = New Infragistics.Win.Misc.UltraButton()
        Me.cmbSupplier = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblSupplier = New Infragistics.Win.Misc.UltraLabel()
        Me.txtBy = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cmbProgressState = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlExtraControls.ClientArea.SuspendLayout()
        Me.pnlExtraControls.SuspendLayout()
        Me.pnlFilter.SuspendLayout()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSupplier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProgressState, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.cmbProgressState)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.UltraLabel10)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.txtBy)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.cmbSupplier)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.lblSupplier)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.cmdAddDesc)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.UltraLabel1)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.txtDescription)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.txtDate)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.UltraLabel4)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.UltraLabel3)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.UltraLabel2)
        Me.pnlExtraControls.Location = New System.Drawing.Point(0, 264)
        Me.pnlExtraControls.Size = New System.Drawing.Size(748, 149)
        Me.pnlExtraControls.Visible = True
        Me.txtDescription.Location = New System.Drawing.Point(121, 58)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(549, 21)
        Me.txtDescription.StyleSetName = "ControlObjectEditor"
        Me.txtDescription.TabIndex = 37
        Me.txtDescription.Tag = "FLD_OM"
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
        Me.UltraLabel4.Location = New System.Drawing.Point(15, 116)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel4.TabIndex = 36
        Me.UltraLabel4.Text = "Datum"
        Me.UltraLabel3.Location = New System.Drawing.Point(15, 89)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(61, 17)
        Me.UltraLabel3.TabIndex = 35
        Me.UltraLabel3.Text = "Door"
        Me.UltraLabel2.Location = New System.Drawing.Point(15, 62)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 34
        Me.UltraLabel2.Text = "Omschrijving"
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(14, 14)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(722, 38)
        Me.UltraLabel1.TabIndex = 39
        Me.UltraLabel1.Text = "Selecteer de voorzieningen waarvoor een nieuwe actie aangemaakt moet worden. Vul hieronder de gegevens van de actie en druk Maak Acties"
        Me.cmdAddDesc.Location = New System.Drawing.Point(676, 58)
        Me.cmdAddDesc.Name = "cmdAddDesc"
        Me.cmdAddDesc.Size = New System.Drawing.Size(21, 22)
        Me.cmdAddDesc.TabIndex = 40
        Me.cmdAddDesc.Text = "+"
        Me.cmdAddDesc.Visible = False
        Me.cmbSupplier.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        UltraGridBand1.ColHeadersVisible = False
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.Caption = "Code"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.Header.Caption = "Omschrijving"
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 211
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3})
        Me.cmbSupplier.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.cmbSupplier.LimitToList = True
        Me.cmbSupplier.Location = New System.Drawing.Point(486, 84)
        Me.cmbSupplier.Name = "cmbSupplier"
        Me.cmbSupplier.Size = New System.Drawing.Size(211, 22)
        Me.cmbSupplier.StyleSetName = "ControlObjectEditor"
        Me.cmbSupplier.TabIndex = 44
        Me.cmbSupplier.Tag = "FLD016"
        Me.cmbSupplier.Visible = False
        Appearance1.TextHAlignAsString = "Right"
        Me.lblSupplier.Appearance = Appearance1
        Me.lblSupplier.Location = New System.Drawing.Point(392, 89)
        Me.lblSupplier.Name = "lblSupplier"
        Me.lblSupplier.Size = New System.Drawing.Size(88, 20)
        Me.lblSupplier.TabIndex = 45
        Me.lblSupplier.Text = "Leverancier"
        Me.lblSupplier.Visible = False
        Me.txtBy.AllowNull = Infragistics.Win.DefaultableBoolean.[True]
        UltraGridBand2.ColHeadersVisible = False
        UltraGridColumn4.Header.VisiblePosition = 0
        UltraGridColumn4.Hidden = True
        UltraGridColumn5.Header.Caption = "Code"
        UltraGridColumn5.Header.VisiblePosition = 1
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Header.Caption = "Omschrijving"
        UltraGridColumn6.Header.VisiblePosition = 2
        UltraGridColumn6.Width = 263
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn4, UltraGridColumn5, UltraGridColumn6})
        Me.txtBy.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.txtBy.LimitToList = True
        Me.txtBy.Location = New System.Drawing.Point(121, 84)
        Me.txtBy.Name = "txtBy"
        Me.txtBy.Size = New System.Drawing.Size(263, 22)
        Me.txtBy.StyleSetName = "ControlObjectEditor"
        Me.txtBy.TabIndex = 46
        Me.txtBy.Tag = "FLD017"
        Me.cmbProgressState.LimitToList = True
        Me.cmbProgressState.Location = New System.Drawing.Point(486, 112)
        Me.cmbProgressState.Name = "cmbProgressState"
        Me.cmbProgressState.Size = New System.Drawing.Size(144, 21)
        Me.cmbProgressState.StyleSetName = "ControlObjectEditor"
        Me.cmbProgressState.TabIndex = 47
        Me.cmbProgressState.Tag = "FLU006"
        Appearance2.TextHAlignAsString = "Right"
        Me.UltraLabel10.Appearance = Appearance2
        Me.UltraLabel10.Location = New System.Drawing.Point(419, 116)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel10.TabIndex = 48
        Me.UltraLabel10.Text = "Status"
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Name = "GenerateJobsCtrl"
        Me.pnlExtraControls.ClientArea.ResumeLayout(False)
        Me.pnlExtraControls.ClientArea.PerformLayout()
        Me.pnlExtraControls.ResumeLayout(False)
        Me.pnlFilter.ResumeLayout(False)
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSupplier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProgressState, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

End Class
