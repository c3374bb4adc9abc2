<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigSettingsCtrl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup6 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup7 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup8 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Me.UltraExplorerBarContainerControl5 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.txtNameSupplier = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraExplorerBarContainerControl2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.chkPassportRemarks = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCompactPassport = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraExplorerBarContainerControl3 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.chkSolutionTicket = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkBlockFinishedTicket = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkShowTicketRequester = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraExplorerBarContainerControl4 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.chkBlockFinishedJob = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.numIndexatie = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblId = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.btnConnectionSettings = New Infragistics.Win.Misc.UltraButton()
        Me.btnUploadDocument = New Infragistics.Win.Misc.UltraButton()
        Me.btnSave = New Infragistics.Win.Misc.UltraButton()
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraExplorerBarContainerControl5.SuspendLayout
        CType(Me.txtNameSupplier,System.ComponentModel.ISupportInitialize).BeginInit
        Me.UltraExplorerBarContainerControl2.SuspendLayout
        CType(Me.chkPassportRemarks,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkCompactPassport,System.ComponentModel.ISupportInitialize).BeginInit
        Me.UltraExplorerBarContainerControl3.SuspendLayout
        CType(Me.chkSolutionTicket,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkBlockFinishedTicket,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkShowTicketRequester,System.ComponentModel.ISupportInitialize).BeginInit
        Me.UltraExplorerBarContainerControl4.SuspendLayout
        CType(Me.chkBlockFinishedJob,System.ComponentModel.ISupportInitialize).BeginInit
        Me.UltraExplorerBarContainerControl1.SuspendLayout
        CType(Me.numIndexatie,System.ComponentModel.ISupportInitialize).BeginInit
        Me.UltraPanel1.ClientArea.SuspendLayout
        Me.UltraPanel1.SuspendLayout
        CType(Me.UltraExplorerBar1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.UltraExplorerBar1.SuspendLayout
        Me.SuspendLayout
        '
        'UltraExplorerBarContainerControl5
        '
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.txtNameSupplier)
        Me.UltraExplorerBarContainerControl5.Controls.Add(Me.UltraLabel5)
        Me.UltraExplorerBarContainerControl5.Location = New System.Drawing.Point(28, 47)
        Me.UltraExplorerBarContainerControl5.Name = "UltraExplorerBarContainerControl5"
        Me.UltraExplorerBarContainerControl5.Size = New System.Drawing.Size(682, 33)
        Me.UltraExplorerBarContainerControl5.TabIndex = 4
        '
        'txtNameSupplier
        '
        Me.txtNameSupplier.Location = New System.Drawing.Point(125, 0)
        Me.txtNameSupplier.Name = "txtNameSupplier"
        Me.txtNameSupplier.NullText = "Leverancier"
        Me.txtNameSupplier.Size = New System.Drawing.Size(325, 21)
        Me.txtNameSupplier.StyleSetName = "ControlObjectEditor"
        Me.txtNameSupplier.TabIndex = 44
        Me.txtNameSupplier.Tag = ""
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Location = New System.Drawing.Point(0, 4)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(119, 23)
        Me.UltraLabel5.TabIndex = 43
        Me.UltraLabel5.Text = "Benaming leverancier"
        '
        'UltraExplorerBarContainerControl2
        '
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.chkPassportRemarks)
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.chkCompactPassport)
        Me.UltraExplorerBarContainerControl2.Location = New System.Drawing.Point(28, 137)
        Me.UltraExplorerBarContainerControl2.Name = "UltraExplorerBarContainerControl2"
        Me.UltraExplorerBarContainerControl2.Size = New System.Drawing.Size(682, 21)
        Me.UltraExplorerBarContainerControl2.TabIndex = 1
        '
        'chkPassportRemarks
        '
        Me.chkPassportRemarks.Location = New System.Drawing.Point(376, 0)
        Me.chkPassportRemarks.Name = "chkPassportRemarks"
        Me.chkPassportRemarks.Size = New System.Drawing.Size(248, 20)
        Me.chkPassportRemarks.TabIndex = 45
        Me.chkPassportRemarks.Text = "Opmerkingen veld altijd geopend"
        '
        'chkCompactPassport
        '
        Me.chkCompactPassport.Location = New System.Drawing.Point(125, 0)
        Me.chkCompactPassport.Name = "chkCompactPassport"
        Me.chkCompactPassport.Size = New System.Drawing.Size(248, 20)
        Me.chkCompactPassport.TabIndex = 44
        Me.chkCompactPassport.Text = "Gebruik compacte versie van paspoort"
        '
        'UltraExplorerBarContainerControl3
        '
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.chkSolutionTicket)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.chkBlockFinishedTicket)
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.chkShowTicketRequester)
        Me.UltraExplorerBarContainerControl3.Location = New System.Drawing.Point(28, 253)
        Me.UltraExplorerBarContainerControl3.Name = "UltraExplorerBarContainerControl3"
        Me.UltraExplorerBarContainerControl3.Size = New System.Drawing.Size(682, 57)
        Me.UltraExplorerBarContainerControl3.TabIndex = 2
        '
        'chkSolutionTicket
        '
        Me.chkSolutionTicket.Location = New System.Drawing.Point(376, 7)
        Me.chkSolutionTicket.Name = "chkSolutionTicket"
        Me.chkSolutionTicket.Size = New System.Drawing.Size(287, 20)
        Me.chkSolutionTicket.TabIndex = 49
        Me.chkSolutionTicket.Text = "Registreer component en Oorzaak/oplossing"
        '
        'chkBlockFinishedTicket
        '
        Me.chkBlockFinishedTicket.Location = New System.Drawing.Point(125, 3)
        Me.chkBlockFinishedTicket.Name = "chkBlockFinishedTicket"
        Me.chkBlockFinishedTicket.Size = New System.Drawing.Size(287, 20)
        Me.chkBlockFinishedTicket.TabIndex = 47
        Me.chkBlockFinishedTicket.Text = "Blokkeer afgehandelde  meldingen"
        '
        'chkShowTicketRequester
        '
        Me.chkShowTicketRequester.Location = New System.Drawing.Point(125, 33)
        Me.chkShowTicketRequester.Name = "chkShowTicketRequester"
        Me.chkShowTicketRequester.Size = New System.Drawing.Size(287, 20)
        Me.chkShowTicketRequester.TabIndex = 48
        Me.chkShowTicketRequester.Text = "Registreer melder bij meldingen"
        '
        'UltraExplorerBarContainerControl4
        '
        Me.UltraExplorerBarContainerControl4.Controls.Add(Me.chkBlockFinishedJob)
        Me.UltraExplorerBarContainerControl4.Location = New System.Drawing.Point(28, 367)
        Me.UltraExplorerBarContainerControl4.Name = "UltraExplorerBarContainerControl4"
        Me.UltraExplorerBarContainerControl4.Size = New System.Drawing.Size(682, 26)
        Me.UltraExplorerBarContainerControl4.TabIndex = 3
        '
        'chkBlockFinishedJob
        '
        Me.chkBlockFinishedJob.Location = New System.Drawing.Point(125, 3)
        Me.chkBlockFinishedJob.Name = "chkBlockFinishedJob"
        Me.chkBlockFinishedJob.Size = New System.Drawing.Size(287, 20)
        Me.chkBlockFinishedJob.TabIndex = 46
        Me.chkBlockFinishedJob.Text = "Blokkeer afgehandelde acties/werkorders"
        '
        'UltraExplorerBarContainerControl1
        '
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.numIndexatie)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.lblId)
        Me.UltraExplorerBarContainerControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        Me.UltraExplorerBarContainerControl1.Size = New System.Drawing.Size(682, 33)
        Me.UltraExplorerBarContainerControl1.TabIndex = 0
        Me.UltraExplorerBarContainerControl1.Visible = false
        '
        'numIndexatie
        '
        Me.numIndexatie.Location = New System.Drawing.Point(125, 3)
        Me.numIndexatie.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.numIndexatie.Name = "numIndexatie"
        Me.numIndexatie.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.numIndexatie.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.numIndexatie.Size = New System.Drawing.Size(100, 21)
        Me.numIndexatie.StyleSetName = "ControlObjectEditor"
        Me.numIndexatie.TabIndex = 6
        '
        'lblId
        '
        Me.lblId.Location = New System.Drawing.Point(0, 7)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(100, 23)
        Me.lblId.TabIndex = 5
        Me.lblId.Text = "Index percentage"
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnConnectionSettings)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnUploadDocument)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnSave)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 413)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(748, 42)
        Me.UltraPanel1.StyleSetName = "ButtonPanel"
        Me.UltraPanel1.TabIndex = 50
        '
        'btnConnectionSettings
        '
        Me.btnConnectionSettings.Location = New System.Drawing.Point(251, 7)
        Me.btnConnectionSettings.Name = "btnConnectionSettings"
        Me.btnConnectionSettings.Size = New System.Drawing.Size(133, 26)
        Me.btnConnectionSettings.TabIndex = 23
        Me.btnConnectionSettings.Text = "Verbindingsinstellingen"
        '
        'btnUploadDocument
        '
        Me.btnUploadDocument.Location = New System.Drawing.Point(106, 7)
        Me.btnUploadDocument.Name = "btnUploadDocument"
        Me.btnUploadDocument.Size = New System.Drawing.Size(139, 26)
        Me.btnUploadDocument.TabIndex = 22
        Me.btnUploadDocument.Text = "Documenten uploaden"
        Me.btnUploadDocument.Visible = false
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(14, 6)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(86, 29)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "Opslaan"
        '
        'UltraExplorerBar1
        '
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl1)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl2)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl3)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl4)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl5)
        Me.UltraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarGroup1.Container = Me.UltraExplorerBarContainerControl5
        UltraExplorerBarGroup1.Key = "General"
        UltraExplorerBarGroup1.Settings.ContainerHeight = 33
        UltraExplorerBarGroup1.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup1.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup1.Text = "Algemeen"
        UltraExplorerBarGroup1.Visible = false
        UltraExplorerBarGroup2.Container = Me.UltraExplorerBarContainerControl2
        UltraExplorerBarGroup2.Key = "Passport"
        UltraExplorerBarGroup2.Settings.ContainerHeight = 21
        UltraExplorerBarGroup2.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup2.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup2.Text = "Paspoort"
        UltraExplorerBarGroup2.Visible = false
        UltraExplorerBarGroup3.Key = "Inspections"
        UltraExplorerBarGroup3.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup3.Text = "Inspecties"
        UltraExplorerBarGroup3.Visible = false
        UltraExplorerBarGroup4.Container = Me.UltraExplorerBarContainerControl3
        UltraExplorerBarGroup4.Key = "Tickets"
        UltraExplorerBarGroup4.Settings.ContainerHeight = 57
        UltraExplorerBarGroup4.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup4.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup4.Text = "Meldingen"
        UltraExplorerBarGroup4.Visible = false
        UltraExplorerBarGroup5.Container = Me.UltraExplorerBarContainerControl4
        UltraExplorerBarGroup5.Key = "Jobs"
        UltraExplorerBarGroup5.Settings.ContainerHeight = 26
        UltraExplorerBarGroup5.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup5.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup5.Text = "Acties"
        UltraExplorerBarGroup5.Visible = false
        UltraExplorerBarGroup6.Key = "Documents"
        UltraExplorerBarGroup6.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup6.Text = "Documenten"
        UltraExplorerBarGroup6.Visible = false
        UltraExplorerBarGroup7.Container = Me.UltraExplorerBarContainerControl1
        UltraExplorerBarGroup7.Key = "MJOP"
        UltraExplorerBarGroup7.Settings.ContainerHeight = 33
        UltraExplorerBarGroup7.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup7.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup7.Text = "Meerjarenplanning"
        UltraExplorerBarGroup7.Visible = false
        UltraExplorerBarGroup8.Key = "Energy"
        UltraExplorerBarGroup8.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup8.Text = "Energiebeheer"
        UltraExplorerBarGroup8.Visible = false
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2, UltraExplorerBarGroup3, UltraExplorerBarGroup4, UltraExplorerBarGroup5, UltraExplorerBarGroup6, UltraExplorerBarGroup7, UltraExplorerBarGroup8})
        Me.UltraExplorerBar1.Location = New System.Drawing.Point(0, 0)
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.ShowDefaultContextMenu = false
        Me.UltraExplorerBar1.Size = New System.Drawing.Size(748, 413)
        Me.UltraExplorerBar1.StyleSetName = "ControlObjectEditor"
        Me.UltraExplorerBar1.TabIndex = 51
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'ConfigSettingsCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UltraExplorerBar1)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Name = "ConfigSettingsCtrl"
        Me.Size = New System.Drawing.Size(748, 455)
        Me.UltraExplorerBarContainerControl5.ResumeLayout(false)
        Me.UltraExplorerBarContainerControl5.PerformLayout
        CType(Me.txtNameSupplier,System.ComponentModel.ISupportInitialize).EndInit
        Me.UltraExplorerBarContainerControl2.ResumeLayout(false)
        CType(Me.chkPassportRemarks,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkCompactPassport,System.ComponentModel.ISupportInitialize).EndInit
        Me.UltraExplorerBarContainerControl3.ResumeLayout(false)
        CType(Me.chkSolutionTicket,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkBlockFinishedTicket,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkShowTicketRequester,System.ComponentModel.ISupportInitialize).EndInit
        Me.UltraExplorerBarContainerControl4.ResumeLayout(false)
        CType(Me.chkBlockFinishedJob,System.ComponentModel.ISupportInitialize).EndInit
        Me.UltraExplorerBarContainerControl1.ResumeLayout(false)
        Me.UltraExplorerBarContainerControl1.PerformLayout
        CType(Me.numIndexatie,System.ComponentModel.ISupportInitialize).EndInit
        Me.UltraPanel1.ClientArea.ResumeLayout(false)
        Me.UltraPanel1.ResumeLayout(false)
        CType(Me.UltraExplorerBar1,System.ComponentModel.ISupportInitialize).EndInit
        Me.UltraExplorerBar1.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraExplorerBar1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents UltraExplorerBarContainerControl1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents lblId As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraExplorerBarContainerControl2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents btnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents numIndexatie As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents chkCompactPassport As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkBlockFinishedTicket As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkBlockFinishedJob As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkShowTicketRequester As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraExplorerBarContainerControl3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents UltraExplorerBarContainerControl4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents UltraExplorerBarContainerControl5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents txtNameSupplier As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnUploadDocument As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnConnectionSettings As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkSolutionTicket As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkPassportRemarks As Infragistics.Win.UltraWinEditors.UltraCheckEditor

End Class
