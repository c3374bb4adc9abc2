<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ObjectOHPCtrl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim ListTool1 As Infragistics.Win.UltraWinToolbars.ListTool = New Infragistics.Win.UltraWinToolbars.ListTool("OHPYEARS")
        Dim ListToolItem1 As Infragistics.Win.UltraWinToolbars.ListToolItem = New Infragistics.Win.UltraWinToolbars.ListToolItem("5")
        Dim ListToolItem2 As Infragistics.Win.UltraWinToolbars.ListToolItem = New Infragistics.Win.UltraWinToolbars.ListToolItem("10")
        Dim ListToolItem3 As Infragistics.Win.UltraWinToolbars.ListToolItem = New Infragistics.Win.UltraWinToolbars.ListToolItem("15")
        Dim ListToolItem4 As Infragistics.Win.UltraWinToolbars.ListToolItem = New Infragistics.Win.UltraWinToolbars.ListToolItem("20")
        Dim ListToolItem5 As Infragistics.Win.UltraWinToolbars.ListToolItem = New Infragistics.Win.UltraWinToolbars.ListToolItem("25")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("OHPYearsPopUp")
        Dim ListTool2 As Infragistics.Win.UltraWinToolbars.ListTool = New Infragistics.Win.UltraWinToolbars.ListTool("OHPYEARS")
        Me.UltraExplorerBarContainerControl2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraExplorerBarContainerControl4 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.txtCosts = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtInterval = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.btnSave = New Infragistics.Win.Misc.UltraButton()
        Me.btnEdit = New Infragistics.Win.Misc.UltraButton()
        Me.dbtnYears = New Infragistics.Win.Misc.UltraDropDownButton()
        Me.ebObjectOHP = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.ListObjectOHPCtrl1 = New Galderia.SAM.Win.WinApp.ListObjectOHPCtrl()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.UltraExplorerBarContainerControl2.SuspendLayout()
        Me.UltraExplorerBarContainerControl1.SuspendLayout()
        CType(Me.txtCosts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.ebObjectOHP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ebObjectOHP.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraExplorerBarContainerControl2
        '
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.ListObjectOHPCtrl1)
        Me.UltraExplorerBarContainerControl2.Location = New System.Drawing.Point(28, -196)
        Me.UltraExplorerBarContainerControl2.Name = "UltraExplorerBarContainerControl2"
        Me.UltraExplorerBarContainerControl2.Size = New System.Drawing.Size(1121, 209)
        Me.UltraExplorerBarContainerControl2.TabIndex = 0
        '
        'UltraExplorerBarContainerControl4
        '
        Me.UltraExplorerBarContainerControl4.Location = New System.Drawing.Point(28, 70)
        Me.UltraExplorerBarContainerControl4.Name = "UltraExplorerBarContainerControl4"
        Me.UltraExplorerBarContainerControl4.Size = New System.Drawing.Size(1121, 401)
        Me.UltraExplorerBarContainerControl4.TabIndex = 2
        '
        'UltraExplorerBarContainerControl1
        '
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtCosts)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel6)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.UltraLabel5)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.txtInterval)
        Me.UltraExplorerBarContainerControl1.Location = New System.Drawing.Point(28, 528)
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        Me.UltraExplorerBarContainerControl1.Size = New System.Drawing.Size(1121, 62)
        Me.UltraExplorerBarContainerControl1.TabIndex = 3
        '
        'txtCosts
        '
        Me.txtCosts.Location = New System.Drawing.Point(136, 35)
        Me.txtCosts.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtCosts.Name = "txtCosts"
        Me.txtCosts.Size = New System.Drawing.Size(113, 21)
        Me.txtCosts.StyleSetName = "ControlObjectEditor"
        Me.txtCosts.TabIndex = 17
        Me.txtCosts.Tag = "FLD036"
        '
        'UltraLabel6
        '
        Me.UltraLabel6.Location = New System.Drawing.Point(-1, 39)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(131, 23)
        Me.UltraLabel6.TabIndex = 19
        Me.UltraLabel6.Text = "Kosten"
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Location = New System.Drawing.Point(-1, 5)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(131, 23)
        Me.UltraLabel5.TabIndex = 18
        Me.UltraLabel5.Text = "Interval"
        '
        'txtInterval
        '
        Me.txtInterval.Location = New System.Drawing.Point(136, 1)
        Me.txtInterval.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.Size = New System.Drawing.Size(75, 21)
        Me.txtInterval.StyleSetName = "ControlObjectEditor"
        Me.txtInterval.TabIndex = 16
        Me.txtInterval.Tag = "FLD033"
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnSave)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnEdit)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.dbtnYears)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 554)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1187, 42)
        Me.UltraPanel1.TabIndex = 48
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(133, 6)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(86, 29)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "Opslaan"
        Me.btnSave.Visible = False
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(14, 6)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(113, 29)
        Me.btnEdit.TabIndex = 4
        Me.btnEdit.Text = "Bewerken"
        Me.btnEdit.Visible = False
        '
        'dbtnYears
        '
        Me.dbtnYears.Location = New System.Drawing.Point(225, 6)
        Me.dbtnYears.Name = "dbtnYears"
        Me.dbtnYears.PopupItemKey = "OHPYearsPopUp"
        Me.dbtnYears.PopupItemProvider = Me.UltraToolbarsManager1
        Me.dbtnYears.Size = New System.Drawing.Size(86, 29)
        Me.dbtnYears.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.DropDownButtonAttached
        Me.dbtnYears.TabIndex = 0
        Me.dbtnYears.Text = "Aantal jaar"
        Me.dbtnYears.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'ebObjectOHP
        '
        Me.ebObjectOHP.Controls.Add(Me.UltraExplorerBarContainerControl2)
        Me.ebObjectOHP.Controls.Add(Me.UltraExplorerBarContainerControl4)
        Me.ebObjectOHP.Controls.Add(Me.UltraExplorerBarContainerControl1)
        Me.ebObjectOHP.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarGroup1.Container = Me.UltraExplorerBarContainerControl2
        UltraExplorerBarGroup1.Key = "List"
        UltraExplorerBarGroup1.Settings.ContainerHeight = 209
        UltraExplorerBarGroup1.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.Office2007CaptionAndClientAreaRounded
        UltraExplorerBarGroup1.Text = "Overzicht"
        UltraExplorerBarGroup2.Container = Me.UltraExplorerBarContainerControl4
        UltraExplorerBarGroup2.Key = "Chart"
        UltraExplorerBarGroup2.Settings.ContainerHeight = 401
        UltraExplorerBarGroup2.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.Office2007CaptionAndClientAreaRounded
        UltraExplorerBarGroup2.Text = "Grafiek"
        UltraExplorerBarGroup3.Container = Me.UltraExplorerBarContainerControl1
        UltraExplorerBarGroup3.Key = "Edit"
        UltraExplorerBarGroup3.Settings.ContainerHeight = 62
        UltraExplorerBarGroup3.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup3.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.Office2007CaptionAndClientAreaRounded
        UltraExplorerBarGroup3.Text = "Bewerken"
        UltraExplorerBarGroup3.Visible = False
        Me.ebObjectOHP.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2, UltraExplorerBarGroup3})
        Me.ebObjectOHP.Location = New System.Drawing.Point(0, 0)
        Me.ebObjectOHP.Name = "ebObjectOHP"
        Me.ebObjectOHP.ShowDefaultContextMenu = False
        Me.ebObjectOHP.Size = New System.Drawing.Size(1187, 554)
        Me.ebObjectOHP.StyleSetName = "ControlObjectEditor"
        Me.ebObjectOHP.TabIndex = 49
        '
        '_ObjectOHPCtrl_Toolbars_Dock_Area_Left
        '
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Left.Name = "_ObjectOHPCtrl_Toolbars_Dock_Area_Left"
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 596)
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ObjectOHPCtrl_Toolbars_Dock_Area_Right
        '
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1187, 0)
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Right.Name = "_ObjectOHPCtrl_Toolbars_Dock_Area_Right"
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 596)
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ObjectOHPCtrl_Toolbars_Dock_Area_Top
        '
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Top.Name = "_ObjectOHPCtrl_Toolbars_Dock_Area_Top"
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1187, 0)
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_ObjectOHPCtrl_Toolbars_Dock_Area_Bottom
        '
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 596)
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Bottom.Name = "_ObjectOHPCtrl_Toolbars_Dock_Area_Bottom"
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1187, 0)
        Me._ObjectOHPCtrl_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'ListObjectOHPCtrl1
        '
        Me.ListObjectOHPCtrl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListObjectOHPCtrl1.Location = New System.Drawing.Point(0, 0)
        Me.ListObjectOHPCtrl1.Name = "ListObjectOHPCtrl1"
        Me.ListObjectOHPCtrl1.Size = New System.Drawing.Size(1121, 209)
        Me.ListObjectOHPCtrl1.TabIndex = 0
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.ShowFullMenusDelay = 500
        ListToolItem1.Key = "5"
        ListToolItem1.Text = "5 jaren"
        ListToolItem1.Value = CType(5, Short)
        ListToolItem2.Key = "10"
        ListToolItem2.Text = "10 jaren"
        ListToolItem2.Value = CType(10, Short)
        ListToolItem3.Key = "15"
        ListToolItem3.Text = "15 jaren"
        ListToolItem3.Value = CType(15, Short)
        ListToolItem4.Key = "20"
        ListToolItem4.Text = "20 jaren"
        ListToolItem4.Value = CType(20, Short)
        ListToolItem5.Key = "25"
        ListToolItem5.Text = "25 jaren"
        ListToolItem5.Value = CType(25, Short)
        ListTool1.ListToolItemsInternal.Add(ListToolItem1)
        ListTool1.ListToolItemsInternal.Add(ListToolItem2)
        ListTool1.ListToolItemsInternal.Add(ListToolItem3)
        ListTool1.ListToolItemsInternal.Add(ListToolItem4)
        ListTool1.ListToolItemsInternal.Add(ListToolItem5)
        ListTool1.SharedPropsInternal.Caption = "OHP Jaren"
        PopupMenuTool1.SharedPropsInternal.Caption = "Aantal jaren"
        PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ListTool2})
        Me.UltraToolbarsManager1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ListTool1, PopupMenuTool1})
        '
        'ObjectOHPCtrl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ebObjectOHP)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Controls.Add(Me._ObjectOHPCtrl_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._ObjectOHPCtrl_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._ObjectOHPCtrl_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._ObjectOHPCtrl_Toolbars_Dock_Area_Top)
        Me.Name = "ObjectOHPCtrl"
        Me.Size = New System.Drawing.Size(1187, 596)
        Me.UltraExplorerBarContainerControl2.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl1.PerformLayout()
        CType(Me.txtCosts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.ebObjectOHP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ebObjectOHP.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents ebObjectOHP As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents UltraExplorerBarContainerControl2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents btnCopyPump As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraExplorerBarContainerControl4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents dbtnYears As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents _ObjectOHPCtrl_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _ObjectOHPCtrl_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ObjectOHPCtrl_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _ObjectOHPCtrl_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraExplorerBarContainerControl1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents txtCosts As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtInterval As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents btnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnEdit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ListObjectOHPCtrl1 As ListObjectOHPCtrl
End Class
