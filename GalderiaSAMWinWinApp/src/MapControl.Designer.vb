<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MapControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MapControl))
        Me.ZoomTracker = New Infragistics.Win.UltraWinEditors.UltraTrackBar()
        Me.Map = New GMap.NET.WindowsForms.GMapControl()
        CType(Me.ZoomTracker, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ZoomTracker
        '
        Me.ZoomTracker.Dock = System.Windows.Forms.DockStyle.Left
        Me.ZoomTracker.LargeChange = 2
        Me.ZoomTracker.Location = New System.Drawing.Point(0, 0)
        Me.ZoomTracker.MaxValue = 17
        Me.ZoomTracker.MinValue = 2
        Me.ZoomTracker.Name = "ZoomTracker"
        Me.ZoomTracker.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.ZoomTracker.Size = New System.Drawing.Size(31, 381)
        Me.ZoomTracker.TabIndex = 8
        Me.ZoomTracker.Value = 2
        Me.ZoomTracker.ValueObject = 2
        '
        'Map
        '
        Me.Map.Bearing = 0!
        Me.Map.CanDragMap = True
        Me.Map.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Map.GrayScaleMode = False
        Me.Map.LevelsKeepInMemmory = 5
        Me.Map.Location = New System.Drawing.Point(31, 0)
        Me.Map.MapType = GMap.NET.MapType.OpenStreetMap
        Me.Map.MarkersEnabled = True
        Me.Map.MaxZoom = 17
        Me.Map.MinZoom = 2
        Me.Map.MouseWheelZoomType = GMap.NET.MouseWheelZoomType.MousePositionAndCenter
        Me.Map.Name = "Map"
        Me.Map.PolygonsEnabled = True
        Me.Map.Position = CType(resources.GetObject("Map.Position"), GMap.NET.PointLatLng)
        Me.Map.RetryLoadTile = 0
        Me.Map.RoutesEnabled = True
        Me.Map.ShowTileGridLines = False
        Me.Map.Size = New System.Drawing.Size(655, 381)
        Me.Map.TabIndex = 10
        Me.Map.Zoom = 13.0R
        '
        'MapControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Map)
        Me.Controls.Add(Me.ZoomTracker)
        Me.Name = "MapControl"
        Me.Size = New System.Drawing.Size(686, 381)
        CType(Me.ZoomTracker, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ZoomTracker As Infragistics.Win.UltraWinEditors.UltraTrackBar
    Friend WithEvents Map As GMap.NET.WindowsForms.GMapControl

End Class
