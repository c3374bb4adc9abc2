<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigForm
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab11 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab12 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab13 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab14 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab15 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab16 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab17 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.AppStylistRuntime1 = New Infragistics.Win.AppStyling.Runtime.AppStylistRuntime(Me.components)
        Me.upMain = New Infragistics.Win.Misc.UltraPanel()
        Me.lblTop = New Infragistics.Win.Misc.UltraLabel()
        Me.MainTabStrip = New Infragistics.Win.UltraWinTabControl.UltraTabStripControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.upMain.ClientArea.SuspendLayout()
        Me.upMain.SuspendLayout()
        CType(Me.MainTabStrip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainTabStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'upMain
        '
        Appearance1.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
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
        Appearance4.FontData.BoldAsString = "True"
        Appearance4.FontData.SizeInPoints = 16.0!
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblTop.Appearance = Appearance4
        Me.lblTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTop.Location = New System.Drawing.Point(0, 0)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(846, 42)
        Me.lblTop.StyleSetName = "ObjectHeader"
        Me.lblTop.TabIndex = 0
        Me.lblTop.Text = "Configuratie"
        '
        'MainTabStrip
        '
        Me.MainTabStrip.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.MainTabStrip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTabStrip.Location = New System.Drawing.Point(0, 42)
        Me.MainTabStrip.Name = "MainTabStrip"
        Me.MainTabStrip.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.MainTabStrip.ShowButtonSeparators = True
        Me.MainTabStrip.Size = New System.Drawing.Size(846, 418)
        Me.MainTabStrip.SpaceAfterTabs = New Infragistics.Win.DefaultableInteger(8)
        Me.MainTabStrip.SpaceBeforeTabs = New Infragistics.Win.DefaultableInteger(8)
        Me.MainTabStrip.StyleSetName = "ControlTabStripObject"
        Me.MainTabStrip.TabIndex = 3
        Me.MainTabStrip.TabPadding = New System.Drawing.Size(5, 5)
        UltraTab1.FixedWidth = 100
        UltraTab1.Key = "Settings"
        UltraTab1.Text = "Instellingen"
        UltraTab1.Visible = False
        UltraTab2.FixedWidth = 90
        UltraTab2.Key = "Personel"
        UltraTab2.Text = "Medewerkers"
        UltraTab2.Visible = False
        UltraTab3.Key = "Supplier"
        UltraTab3.Text = "Leveranciers"
        UltraTab3.Visible = False
        UltraTab4.Key = "Description"
        UltraTab4.Text = "Omschrijvingen"
        UltraTab4.Visible = False
        UltraTab5.Key = "Condition"
        UltraTab5.Text = "Condities"
        UltraTab5.Visible = False
        UltraTab6.Key = "City"
        UltraTab6.Text = "Plaatsen"
        UltraTab6.Visible = False
        UltraTab7.Key = "Area"
        UltraTab7.Text = "Wijken"
        UltraTab7.Visible = False
        UltraTab8.Key = "Street"
        UltraTab8.Text = "Straten"
        UltraTab8.Visible = False
        UltraTab9.Key = "User"
        UltraTab9.Text = "Gebruikers"
        UltraTab9.Visible = False
        UltraTab10.Key = "GenerateJobs"
        UltraTab10.Text = "Acties genereren"
        UltraTab10.Visible = False
        UltraTab11.Key = "BatchJobs"
        UltraTab11.Text = "Acties bewerken"
        UltraTab11.Visible = False
        UltraTab12.Key = "GenerateInspections"
        UltraTab12.Text = "Inspecties genereren"
        UltraTab12.Visible = False
        UltraTab13.Key = "BatchInspections"
        UltraTab13.Text = "Inspecties afsluiten"
        UltraTab13.Visible = False
        UltraTab14.Key = "ResetInspections"
        UltraTab14.Text = "Offline inspecties"
        UltraTab14.Visible = False
        UltraTab15.Key = "Causes"
        UltraTab15.Text = "Oorzaken"
        UltraTab15.Visible = False
        UltraTab16.Key = "Solutions"
        UltraTab16.Text = "Oplossingen"
        UltraTab16.Visible = False
        UltraTab17.Key = "Functions"
        UltraTab17.Text = "Functies"
        UltraTab17.Visible = False
        Me.MainTabStrip.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5, UltraTab6, UltraTab7, UltraTab8, UltraTab9, UltraTab10, UltraTab11, UltraTab12, UltraTab13, UltraTab14, UltraTab15, UltraTab16, UltraTab17})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(1, 31)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(842, 384)
        '
        'ConfigForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MainTabStrip)
        Me.Controls.Add(Me.upMain)
        Me.Name = "ConfigForm"
        Me.Size = New System.Drawing.Size(846, 460)
        Me.upMain.ClientArea.ResumeLayout(False)
        Me.upMain.ResumeLayout(False)
        CType(Me.MainTabStrip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainTabStrip.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AppStylistRuntime1 As Infragistics.Win.AppStyling.Runtime.AppStylistRuntime
    Friend WithEvents upMain As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents lblTop As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents MainTabStrip As Infragistics.Win.UltraWinTabControl.UltraTabStripControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
End Class
