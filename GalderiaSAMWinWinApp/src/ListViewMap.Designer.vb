<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ListViewMap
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
        Me.lvAssets = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.MapControl1 = New Galderia.SAM.Win.WinApp.MapControl()
        CType(Me.lvAssets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lvAssets
        '
        Me.lvAssets.Dock = System.Windows.Forms.DockStyle.Left
        Me.lvAssets.Location = New System.Drawing.Point(0, 0)
        Me.lvAssets.Name = "lvAssets"
        Me.lvAssets.Size = New System.Drawing.Size(128, 595)
        Me.lvAssets.TabIndex = 0
        Me.lvAssets.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.List
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.Location = New System.Drawing.Point(128, 0)
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 0
        Me.UltraSplitter1.Size = New System.Drawing.Size(6, 595)
        Me.UltraSplitter1.TabIndex = 1
        '
        'MapControl1
        '
        Me.MapControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MapControl1.Location = New System.Drawing.Point(134, 0)
        Me.MapControl1.Name = "MapControl1"
        Me.MapControl1.Size = New System.Drawing.Size(596, 595)
        Me.MapControl1.TabIndex = 2
        '
        'ListViewMap
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MapControl1)
        Me.Controls.Add(Me.UltraSplitter1)
        Me.Controls.Add(Me.lvAssets)
        Me.Name = "ListViewMap"
        Me.Size = New System.Drawing.Size(730, 595)
        CType(Me.lvAssets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvAssets As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents UltraSplitter1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents MapControl1 As MapControl

End Class
