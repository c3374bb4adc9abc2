Partial Class GenerateInspectionsCtrl
    Inherits Galderia.SAM.Win.WinApp.ListObjectsCtrl

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GenerateInspectionsCtrl))
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_ID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdAddDesc = New Infragistics.Win.Misc.UltraButton()
        Me.cmbSupplier = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblSupplier = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlExtraControls.ClientArea.SuspendLayout()
        Me.pnlExtraControls.SuspendLayout()
        Me.pnlFilter.SuspendLayout()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSupplier, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlExtraControls
        '
        '
        'pnlExtraControls.ClientArea
        '
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.cmbSupplier)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.lblSupplier)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.cmdAddDesc)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.UltraLabel1)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.txtDescription)
        Me.pnlExtraControls.ClientArea.Controls.Add(Me.UltraLabel2)
        Me.pnlExtraControls.Location = New System.Drawing.Point(0, 290)
        Me.pnlExtraControls.Size = New System.Drawing.Size(748, 123)
        Me.pnlExtraControls.Visible = True
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(117, 53)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(442, 21)
        Me.txtDescription.StyleSetName = "ControlObjectEditor"
        Me.txtDescription.TabIndex = 10
        Me.txtDescription.Tag = "FLD_OM"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(11, 58)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 9
        Me.UltraLabel2.Text = "Omschrijving"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(14, 9)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(722, 38)
        Me.UltraLabel1.TabIndex = 40
        Me.UltraLabel1.Text = resources.GetString("UltraLabel1.Text")
        '
        'cmdAddDesc
        '
        Me.cmdAddDesc.Location = New System.Drawing.Point(565, 53)
        Me.cmdAddDesc.Name = "cmdAddDesc"
        Me.cmdAddDesc.Size = New System.Drawing.Size(21, 22)
        Me.cmdAddDesc.TabIndex = 41
        Me.cmdAddDesc.TabStop = False
        Me.cmdAddDesc.Text = "+"
        Me.cmdAddDesc.Visible = False
        '
        'cmbSupplier
        '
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
        Me.cmbSupplier.Location = New System.Drawing.Point(117, 82)
        Me.cmbSupplier.Name = "cmbSupplier"
        Me.cmbSupplier.Size = New System.Drawing.Size(211, 22)
        Me.cmbSupplier.StyleSetName = "ControlObjectEditor"
        Me.cmbSupplier.TabIndex = 46
        Me.cmbSupplier.Tag = "FLD016"
        Me.cmbSupplier.Visible = False
        '
        'lblSupplier
        '
        Appearance12.TextHAlignAsString = "Left"
        Me.lblSupplier.Appearance = Appearance12
        Me.lblSupplier.Location = New System.Drawing.Point(11, 82)
        Me.lblSupplier.Name = "lblSupplier"
        Me.lblSupplier.Size = New System.Drawing.Size(88, 20)
        Me.lblSupplier.TabIndex = 47
        Me.lblSupplier.Text = "Leverancier"
        Me.lblSupplier.Visible = False
        '
        'GenerateInspectionsCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Name = "GenerateInspectionsCtrl"
        Me.pnlExtraControls.ClientArea.ResumeLayout(False)
        Me.pnlExtraControls.ClientArea.PerformLayout()
        Me.pnlExtraControls.ResumeLayout(False)
        Me.pnlFilter.ResumeLayout(False)
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSupplier, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdAddDesc As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmbSupplier As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblSupplier As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDescription As Infragistics.Win.UltraWinEditors.UltraComboEditor
End Class
