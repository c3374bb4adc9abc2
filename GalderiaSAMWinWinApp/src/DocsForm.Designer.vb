<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DocsForm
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
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.AppStylistRuntime1 = New Infragistics.Win.AppStyling.Runtime.AppStylistRuntime(Me.components)
        Me.upMain = New Infragistics.Win.Misc.UltraPanel()
        Me.lblTop = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.btnAddDocument = New Infragistics.Win.Misc.UltraButton()
        Me.upMain.ClientArea.SuspendLayout()
        Me.upMain.SuspendLayout()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'upMain
        '
        Appearance3.BorderAlpha = Infragistics.Win.Alpha.Opaque
        Me.upMain.Appearance = Appearance3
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
        Me.lblTop.Text = "Documenten"
        '
        'UltraExplorerBar1
        '
        Me.UltraExplorerBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExplorerBar1.Location = New System.Drawing.Point(0, 42)
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.ShowDefaultContextMenu = False
        Me.UltraExplorerBar1.Size = New System.Drawing.Size(846, 418)
        Me.UltraExplorerBar1.TabIndex = 53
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
        Me.UltraPanel1.ClientArea.Controls.Add(Me.btnAddDocument)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 418)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(846, 42)
        Me.UltraPanel1.StyleSetName = "ButtonPanel"
        Me.UltraPanel1.TabIndex = 54
        '
        'btnAddDocument
        '
        Me.btnAddDocument.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010ButtonSeries
        Me.btnAddDocument.Location = New System.Drawing.Point(14, 6)
        Me.btnAddDocument.Name = "btnAddDocument"
        Me.btnAddDocument.Size = New System.Drawing.Size(126, 29)
        Me.btnAddDocument.TabIndex = 1
        Me.btnAddDocument.Text = "Document toevoegen"
        '
        'DocsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UltraPanel1)
        Me.Controls.Add(Me.UltraExplorerBar1)
        Me.Controls.Add(Me.upMain)
        Me.Name = "DocsForm"
        Me.Size = New System.Drawing.Size(846, 460)
        Me.upMain.ClientArea.ResumeLayout(False)
        Me.upMain.ResumeLayout(False)
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AppStylistRuntime1 As Infragistics.Win.AppStyling.Runtime.AppStylistRuntime
    Friend WithEvents upMain As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents lblTop As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraExplorerBar1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents btnAddDocument As Infragistics.Win.Misc.UltraButton
End Class
