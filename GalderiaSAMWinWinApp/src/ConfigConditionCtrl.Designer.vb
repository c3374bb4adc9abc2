<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigConditionCtrl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConfigConditionCtrl))
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraExplorerBarGroup4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Me.UltraExplorerBarContainerControl2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.ListData = New Galderia.SAM.Win.WinApp.ListCtrl()
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraFormattedLinkLabel1 = New Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel()
        Me.txtCorrection = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbModule = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblId = New Infragistics.Win.Misc.UltraLabel()
        Me.txtID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.btnDelete = New Infragistics.Win.Misc.UltraButton()
        Me.btnSave = New Infragistics.Win.Misc.UltraButton()
        Me.btnNew = New Infragistics.Win.Misc.UltraButton()
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraExplorerBarContainerControl2.SuspendLayout()
        Me.UltraExplorerBarContainerControl1.SuspendLayout()
        CType(Me.txtCorrection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbModule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraExplorerBarContainerControl2
        '
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.ListData)
        Me.UltraExplorerBarContainerControl2.Location = New System.Drawing.Point(28, 47)
        Me.UltraExplorerBarContainerControl2.Name = "UltraExplorerBarContainerControl2"
        Me.UltraExplorerBarContainerControl2.Size = New System.Drawing.Size(682, 201)
        Me.UltraExplorerBarContainerControl2.TabIndex = 1
        '
        'ListData
        '
        Me.ListData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListData.Location = New System.Drawing.Point(0, 0)
        Me.ListData.Name = "ListData"
        Me.ListData.Size = New System.Drawing.Size(679, 198)
        Me.ListData.TabIndex = 0
        '
        'UltraExplorerBarContainerControl1
        '
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraFormattedLinkLabel1)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtCorrection)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel1)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtDescription)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel10)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbModule)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtDate)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel4)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.lblId)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtID)
        Me.UltraExplorerBarContainerControl1.Location = New System.Drawing.Point(28, 305)
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        Me.UltraExplorerBarContainerControl1.Size = New System.Drawing.Size(682, 279)
        Me.UltraExplorerBarContainerControl1.TabIndex = 0
        Me.UltraExplorerBarContainerControl1.Tag = "FLU001"
        '
        'UltraFormattedLinkLabel1
        '
        Me.UltraFormattedLinkLabel1.Location = New System.Drawing.Point(106, 59)
        Me.UltraFormattedLinkLabel1.Name = "UltraFormattedLinkLabel1"
        Me.UltraFormattedLinkLabel1.Size = New System.Drawing.Size(541, 177)
        Me.UltraFormattedLinkLabel1.TabIndex = 38
        Me.UltraFormattedLinkLabel1.TabStop = True
        Me.UltraFormattedLinkLabel1.Value = resources.GetString("UltraFormattedLinkLabel1.Value")
        '
        'txtCorrection
        '
        Me.txtCorrection.Location = New System.Drawing.Point(106, 32)
        Me.txtCorrection.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtCorrection.MaskInput = "+nn"
        Me.txtCorrection.MaxValue = 99
        Me.txtCorrection.MinValue = -10
        Me.txtCorrection.Name = "txtCorrection"
        Me.txtCorrection.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtCorrection.Size = New System.Drawing.Size(30, 21)
        Me.txtCorrection.StyleSetName = "ControlObjectEditor"
        Me.txtCorrection.TabIndex = 37
        Me.txtCorrection.Tag = "FLU001"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(3, 36)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel1.TabIndex = 36
        Me.UltraLabel1.Text = "Correctie"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(106, 3)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(399, 21)
        Me.txtDescription.StyleSetName = "ControlObjectEditor"
        Me.txtDescription.TabIndex = 34
        Me.txtDescription.Tag = "FLD_OM"
        '
        'UltraLabel10
        '
        Me.UltraLabel10.Location = New System.Drawing.Point(14, 182)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel10.TabIndex = 23
        Me.UltraLabel10.Text = "Module"
        Me.UltraLabel10.Visible = False
        '
        'cmbModule
        '
        ValueListItem1.DataValue = "1"c
        ValueListItem1.DisplayText = "Meldingen"
        ValueListItem2.DataValue = "2"c
        ValueListItem2.DisplayText = "Inspecties"
        ValueListItem3.DataValue = "3"c
        ValueListItem3.DisplayText = "Acties"
        Me.cmbModule.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.cmbModule.Location = New System.Drawing.Point(117, 178)
        Me.cmbModule.Name = "cmbModule"
        Me.cmbModule.Size = New System.Drawing.Size(144, 21)
        Me.cmbModule.StyleSetName = "ControlObjectEditor"
        Me.cmbModule.TabIndex = 22
        Me.cmbModule.Tag = "FLU001"
        Me.cmbModule.Visible = False
        '
        'txtDate
        '
        Me.txtDate.DateTime = New Date(2012, 10, 12, 0, 0, 0, 0)
        Me.txtDate.Location = New System.Drawing.Point(334, 178)
        Me.txtDate.MaskInput = "{date}"
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(113, 21)
        Me.txtDate.StyleSetName = "ControlObjectEditor"
        Me.txtDate.TabIndex = 2
        Me.txtDate.Tag = ""
        Me.txtDate.Value = New Date(2012, 10, 12, 0, 0, 0, 0)
        Me.txtDate.Visible = False
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Location = New System.Drawing.Point(267, 182)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel4.TabIndex = 10
        Me.UltraLabel4.Text = "Datum"
        Me.UltraLabel4.Visible = False
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(3, 7)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 7
        Me.UltraLabel2.Text = "Omschrijving"
        '
        'lblId
        '
        Me.lblId.Location = New System.Drawing.Point(441, 176)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(100, 23)
        Me.lblId.TabIndex = 5
        Me.lblId.Text = "Leverancier"
        Me.lblId.Visible = False
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(547, 172)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(100, 21)
        Me.txtID.StyleSetName = "ControlObjectEditor"
        Me.txtID.TabIndex = 0
        Me.txtID.Tag = "FLD_ID"
        Me.txtID.Visible = False
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnDelete)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnSave)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnNew)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 413)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(748, 42)
        Me.UltraPanel1.StyleSetName = "ButtonPanel"
        Me.UltraPanel1.TabIndex = 50
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(198, 6)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(86, 29)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "Verwijder"
        Me.btnDelete.Visible = False
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(106, 6)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(86, 29)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "Opslaan"
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(14, 6)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(86, 29)
        Me.btnNew.TabIndex = 0
        Me.btnNew.Text = "Nieuw"
        Me.btnNew.Visible = False
        '
        'UltraExplorerBar1
        '
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl1)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl2)
        Me.UltraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarGroup4.Container = Me.UltraExplorerBarContainerControl2
        UltraExplorerBarGroup4.Settings.ContainerHeight = 201
        UltraExplorerBarGroup4.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup4.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.SlimHeader
        UltraExplorerBarGroup4.Text = "Condities"
        UltraExplorerBarGroup5.Container = Me.UltraExplorerBarContainerControl1
        UltraExplorerBarGroup5.Settings.ContainerHeight = 279
        UltraExplorerBarGroup5.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup5.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.SlimHeader
        UltraExplorerBarGroup5.Text = "Conditie"
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup4, UltraExplorerBarGroup5})
        Me.UltraExplorerBar1.Location = New System.Drawing.Point(0, 0)
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.ShowDefaultContextMenu = False
        Me.UltraExplorerBar1.Size = New System.Drawing.Size(748, 413)
        Me.UltraExplorerBar1.StyleSetName = "ControlObjectEditor"
        Me.UltraExplorerBar1.TabIndex = 51
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'ConfigConditionCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UltraExplorerBar1)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Name = "ConfigConditionCtrl"
        Me.Size = New System.Drawing.Size(748, 455)
        Me.UltraExplorerBarContainerControl2.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.PerformLayout()
        CType(Me.txtCorrection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbModule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBar1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents btnNew As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraExplorerBar1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents UltraExplorerBarContainerControl1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents txtDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblId As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraExplorerBarContainerControl2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents ListData As Galderia.SAM.Win.WinApp.ListCtrl
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents btnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbModule As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnDelete As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtCorrection As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraFormattedLinkLabel1 As Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel

End Class
