<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ObjectFormCiviel
    Inherits System.Windows.Forms.UserControl


    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.AppStylistRuntime1 = New Infragistics.Win.AppStyling.Runtime.AppStylistRuntime(Me.components)
        Me.upMain = New Infragistics.Win.Misc.UltraPanel()
        Me.lblTop = New Infragistics.Win.Misc.UltraLabel()
        Me.MainTabStrip = New Infragistics.Win.UltraWinTabControl.UltraTabStripControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.IViewBrowser = New System.Windows.Forms.WebBrowser()
        Me.ObjectDetailsCivielCtrl1 = New Galderia.SAM.Win.WinApp.ObjectDetailsCivielCtrl()
        Me.upMain.ClientArea.SuspendLayout()
        Me.upMain.SuspendLayout()
        CType(Me.MainTabStrip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainTabStrip.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'upMain
        '
        Appearance1.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.upMain.Appearance = Appearance1
        '
        'upMain.ClientArea
        '
        Me.upMain.ClientArea.Controls.Add(Me.lblTop)
        Me.upMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.upMain.Location = New System.Drawing.Point(0, 0)
        Me.upMain.Name = "upMain"
        Me.upMain.Size = New System.Drawing.Size(846, 42)
        Me.upMain.TabIndex = 2
        '
        'lblTop
        '
        Appearance2.FontData.BoldAsString = "True"
        Appearance2.FontData.SizeInPoints = 16.0!
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblTop.Appearance = Appearance2
        Me.lblTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTop.Location = New System.Drawing.Point(0, 0)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(846, 42)
        Me.lblTop.StyleSetName = "ObjectHeader"
        Me.lblTop.TabIndex = 0
        Me.lblTop.Text = "Gemaal: 01 - Brouwersdijk Zuid"
        '
        'MainTabStrip
        '
        Me.MainTabStrip.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.MainTabStrip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTabStrip.Location = New System.Drawing.Point(0, 42)
        Me.MainTabStrip.Name = "MainTabStrip"
        Me.MainTabStrip.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.IViewBrowser, Me.ObjectDetailsCivielCtrl1})
        Me.MainTabStrip.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.MainTabStrip.ShowButtonSeparators = True
        Me.MainTabStrip.Size = New System.Drawing.Size(846, 418)
        Me.MainTabStrip.SpaceAfterTabs = New Infragistics.Win.DefaultableInteger(8)
        Me.MainTabStrip.SpaceBeforeTabs = New Infragistics.Win.DefaultableInteger(8)
        Me.MainTabStrip.StyleSetName = "ControlTabStripObject"
        Me.MainTabStrip.TabIndex = 3
        Me.MainTabStrip.TabPadding = New System.Drawing.Size(5, 5)
        UltraTab6.FixedWidth = 100
        UltraTab6.Key = "Main"
        UltraTab6.Text = "Paspoort"
        UltraTab7.FixedWidth = 90
        UltraTab7.Key = "Inspection"
        UltraTab7.Text = "Inspectie"
        UltraTab8.FixedWidth = 100
        UltraTab8.Key = "Failures"
        UltraTab8.Text = "Onderhoud"
        UltraTab9.FixedWidth = 110
        UltraTab9.Key = "Docs"
        UltraTab9.Text = "Documenten"
        UltraTab10.FixedWidth = 150
        UltraTab10.Key = "OHP"
        UltraTab10.Text = "Meerjaren planning"
        Me.MainTabStrip.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab6, UltraTab7, UltraTab8, UltraTab9, UltraTab10})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.ObjectDetailsCivielCtrl1)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.IViewBrowser)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(1, 31)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(842, 384)
        '
        'IViewBrowser
        '
        Me.IViewBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IViewBrowser.Location = New System.Drawing.Point(0, 0)
        Me.IViewBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.IViewBrowser.Name = "IViewBrowser"
        Me.IViewBrowser.Size = New System.Drawing.Size(842, 384)
        Me.IViewBrowser.TabIndex = 14
        Me.IViewBrowser.Visible = False
        '
        'ObjectDetailsCivielCtrl1
        '
        Me.ObjectDetailsCivielCtrl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ObjectDetailsCivielCtrl1.Location = New System.Drawing.Point(0, 0)
        Me.ObjectDetailsCivielCtrl1.Name = "ObjectDetailsCivielCtrl1"
        Me.ObjectDetailsCivielCtrl1.Size = New System.Drawing.Size(842, 384)
        Me.ObjectDetailsCivielCtrl1.TabIndex = 15
        '
        'ObjectFormCiviel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MainTabStrip)
        Me.Controls.Add(Me.upMain)
        Me.Name = "ObjectFormCiviel"
        Me.Size = New System.Drawing.Size(846, 460)
        Me.upMain.ClientArea.ResumeLayout(False)
        Me.upMain.ResumeLayout(False)
        CType(Me.MainTabStrip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainTabStrip.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AppStylistRuntime1 As Infragistics.Win.AppStyling.Runtime.AppStylistRuntime
    Friend WithEvents upMain As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents lblTop As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents MainTabStrip As Infragistics.Win.UltraWinTabControl.UltraTabStripControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents IViewBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents ObjectDetailsCivielCtrl1 As Galderia.SAM.Win.WinApp.ObjectDetailsCivielCtrl

End Class
