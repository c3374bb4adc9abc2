<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigDescriptionCtrl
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
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Me.UltraExplorerBarContainerControl2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.ListDescription = New Galderia.SAM.Win.WinApp.ListCtrl()
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblModule = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbModule = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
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
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbModule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraExplorerBarContainerControl2
        '
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.ListDescription)
        Me.UltraExplorerBarContainerControl2.Location = New System.Drawing.Point(28, -102)
        Me.UltraExplorerBarContainerControl2.Name = "UltraExplorerBarContainerControl2"
        Me.UltraExplorerBarContainerControl2.Size = New System.Drawing.Size(682, 370)
        Me.UltraExplorerBarContainerControl2.TabIndex = 1
        '
        'ListDescription
        '
        Me.ListDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListDescription.Location = New System.Drawing.Point(0, 0)
        Me.ListDescription.Name = "ListDescription"
        Me.ListDescription.Size = New System.Drawing.Size(679, 370)
        Me.ListDescription.TabIndex = 0
        '
        'UltraExplorerBarContainerControl1
        '
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtDescription)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.lblModule)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.cmbModule)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.lblId)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtID)
        Me.UltraExplorerBarContainerControl1.Location = New System.Drawing.Point(28, 325)
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        Me.UltraExplorerBarContainerControl1.Size = New System.Drawing.Size(682, 63)
        Me.UltraExplorerBarContainerControl1.TabIndex = 0
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(106, 30)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(399, 21)
        Me.txtDescription.StyleSetName = "ControlObjectEditor"
        Me.txtDescription.TabIndex = 34
        Me.txtDescription.Tag = "FLD_OM"
        '
        'lblModule
        '
        Me.lblModule.Location = New System.Drawing.Point(3, 7)
        Me.lblModule.Name = "lblModule"
        Me.lblModule.Size = New System.Drawing.Size(61, 23)
        Me.lblModule.TabIndex = 23
        Me.lblModule.Text = "Module"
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
        Me.cmbModule.Location = New System.Drawing.Point(106, 3)
        Me.cmbModule.Name = "cmbModule"
        Me.cmbModule.Size = New System.Drawing.Size(144, 21)
        Me.cmbModule.StyleSetName = "ControlObjectEditor"
        Me.cmbModule.TabIndex = 22
        Me.cmbModule.Tag = "FLU001"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(3, 34)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 7
        Me.UltraLabel2.Text = "Omschrijving"
        '
        'lblId
        '
        Me.lblId.Location = New System.Drawing.Point(405, 95)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(100, 23)
        Me.lblId.TabIndex = 5
        Me.lblId.Text = "Leverancier"
        Me.lblId.Visible = False
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(511, 91)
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
        '
        'UltraExplorerBar1
        '
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl1)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl2)
        Me.UltraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarGroup1.Container = Me.UltraExplorerBarContainerControl2
        UltraExplorerBarGroup1.Settings.ContainerHeight = 370
        UltraExplorerBarGroup1.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup1.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.SidebarFolder
        UltraExplorerBarGroup1.Text = "Omschrijvingen"
        UltraExplorerBarGroup2.Container = Me.UltraExplorerBarContainerControl1
        UltraExplorerBarGroup2.Settings.ContainerHeight = 63
        UltraExplorerBarGroup2.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup2.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.SidebarFolder
        UltraExplorerBarGroup2.Text = "Omschrijving"
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2})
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
        'ConfigDescriptionCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UltraExplorerBar1)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Name = "ConfigDescriptionCtrl"
        Me.Size = New System.Drawing.Size(748, 455)
        Me.UltraExplorerBarContainerControl2.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.PerformLayout()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbModule, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblId As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraExplorerBarContainerControl2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents ListDescription As ListCtrl
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents btnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblModule As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbModule As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnDelete As Infragistics.Win.Misc.UltraButton

End Class
