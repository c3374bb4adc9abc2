' Stand-in for GMap.NET (not available here): the map control of the old API. It fetches no
' tiles: it keeps position, zoom, overlays and markers, draws the markers at their Web Mercator
' positions on a blank background, turns screen points into positions, zooms with the mouse wheel,
' drags the map and raises the marker events. Tile settings (MapType, GrayScaleMode,
' LevelsKeepInMemmory, RetryLoadTile), Bearing and the polygon and route switches are only kept.
Imports System.Collections.ObjectModel
Imports GMap.NET.MapProviders

Namespace GMap.NET.WindowsForms

    Public Class GMapControl
        Inherits UserControl

        Public Event OnMarkerClick(item As GMapMarker, e As MouseEventArgs)
        Public Event OnMapZoomChanged()

        Private _position As PointLatLng
        Private _zoom As Double = 2
        Private _maxZoom As Integer = 17
        Private _minZoom As Integer = 2
        Private _showTileGridLines As Boolean
        Private hoverMarker As GMapMarker
        Private dragStart As Point
        Private dragCenter As GPoint
        Private dragged As Boolean

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.WhiteSmoke
            Overlays = New OverlayCollection(Me)
        End Sub

        Public ReadOnly Property Overlays As OverlayCollection

        Public ReadOnly Property Manager As GMaps
            Get
                Return GMaps.Instance
            End Get
        End Property

        Public Property MapType As MapType
        Public Property Bearing As Single
        Public Property CanDragMap As Boolean = True
        Public Property GrayScaleMode As Boolean
        Public Property LevelsKeepInMemmory As Integer
        Public Property MarkersEnabled As Boolean = True
        Public Property MouseWheelZoomType As MouseWheelZoomType
        Public Property PolygonsEnabled As Boolean = True
        Public Property RetryLoadTile As Integer
        Public Property RoutesEnabled As Boolean = True

        Public Property ShowTileGridLines As Boolean
            Get
                Return _showTileGridLines
            End Get
            Set(value As Boolean)
                _showTileGridLines = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The position in the centre of the map.</summary>
        Public Property Position As PointLatLng
            Get
                Return _position
            End Get
            Set(value As PointLatLng)
                _position = value
                Invalidate()
            End Set
        End Property

        Public Property MaxZoom As Integer
            Get
                Return _maxZoom
            End Get
            Set(value As Integer)
                _maxZoom = value
            End Set
        End Property

        Public Property MinZoom As Integer
            Get
                Return _minZoom
            End Get
            Set(value As Integer)
                _minZoom = value
            End Set
        End Property

        ''' <summary>The zoom level, kept between MinZoom and MaxZoom; a change raises OnMapZoomChanged.</summary>
        Public Property Zoom As Double
            Get
                Return _zoom
            End Get
            Set(value As Double)
                value = Math.Min(Math.Max(value, _minZoom), _maxZoom)
                If value = _zoom Then Return
                _zoom = value
                Invalidate()
                RaiseEvent OnMapZoomChanged()
            End Set
        End Property

        ''' <summary>The position under a point of the control.</summary>
        Public Function FromLocalToLatLng(x As Integer, y As Integer) As PointLatLng
            Dim center As GPoint = MercatorProjection.FromLatLngToPixel(_position, _zoom)
            Return MercatorProjection.FromPixelToLatLng(center.X + x - Width \ 2, center.Y + y - Height \ 2, _zoom)
        End Function

        ''' <summary>The point of the control where a position lies.</summary>
        Public Function FromLatLngToLocal(p As PointLatLng) As Point
            Dim center As GPoint = MercatorProjection.FromLatLngToPixel(_position, _zoom)
            Dim pixel As GPoint = MercatorProjection.FromLatLngToPixel(p, _zoom)
            Return New Point(CInt(pixel.X - center.X + Width \ 2), CInt(pixel.Y - center.Y + Height \ 2))
        End Function

        ''' <summary>
        ''' Centres the map on the markers of the overlay with this id (of all overlays when Nothing)
        ''' and sets the highest zoom at which they all fit. False when there are no markers.
        ''' </summary>
        Public Function ZoomAndCenterMarkers(overlayId As String) As Boolean
            Dim points As New List(Of PointLatLng)
            For Each o As GMapOverlay In Overlays
                If overlayId Is Nothing OrElse o.Id = overlayId Then points.AddRange(o.Markers.Select(Function(m) m.Position))
            Next
            Dim area As RectLatLng? = RectLatLng.FromPoints(points)
            If Not area.HasValue Then Return False

            Dim level As Integer = _maxZoom
            Do While level > _minZoom
                Dim topLeft As GPoint = MercatorProjection.FromLatLngToPixel(area.Value.LocationTopLeft, level)
                Dim rightBottom As GPoint = MercatorProjection.FromLatLngToPixel(area.Value.LocationRightBottom, level)
                If rightBottom.X - topLeft.X <= Width AndAlso rightBottom.Y - topLeft.Y <= Height Then Exit Do
                level -= 1
            Loop
            Position = New PointLatLng(area.Value.Lat - area.Value.HeightLat / 2, area.Value.Lng + area.Value.WidthLng / 2)
            Zoom = level
            Return True
        End Function

        ''' <summary>The marker under a point of the control, the last drawn first.</summary>
        Private Function MarkerAt(p As Point) As GMapMarker
            If Not MarkersEnabled Then Return Nothing
            For i As Integer = Overlays.Count - 1 To 0 Step -1
                For j As Integer = Overlays(i).Markers.Count - 1 To 0 Step -1
                    Dim m As GMapMarker = Overlays(i).Markers(j)
                    Place(m)
                    If m.LocalArea.Contains(p) Then Return m
                Next
            Next
            Return Nothing
        End Function

        Private Sub Place(m As GMapMarker)
            Dim spot As Point = FromLatLngToLocal(m.Position)
            m.LocalPosition = New Point(spot.X + m.Offset.X, spot.Y + m.Offset.Y)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _showTileGridLines Then DrawTileGrid(e.Graphics)
            If Not MarkersEnabled Then Return
            For Each o As GMapOverlay In Overlays
                For Each m As GMapMarker In o.Markers
                    Place(m)
                    m.OnRender(e.Graphics)
                    e.Graphics.ResetTransform()
                Next
            Next
            If hoverMarker IsNot Nothing AndAlso hoverMarker.ToolTip IsNot Nothing Then
                Place(hoverMarker)
                hoverMarker.ToolTip.OnRender(e.Graphics)
            End If
        End Sub

        Private Sub DrawTileGrid(g As Graphics)
            Dim center As GPoint = MercatorProjection.FromLatLngToPixel(_position, _zoom)
            Dim tile As Double = MercatorProjection.MapSize(_zoom) / Math.Pow(2, Math.Floor(_zoom))
            Dim left As Double = center.X - Width \ 2
            Dim top As Double = center.Y - Height \ 2
            Dim x As Double = Math.Ceiling(left / tile) * tile - left
            Do While x < Width
                g.DrawLine(Pens.LightGray, CSng(x), 0, CSng(x), Height)
                x += tile
            Loop
            Dim y As Double = Math.Ceiling(top / tile) * tile - top
            Do While y < Height
                g.DrawLine(Pens.LightGray, 0, CSng(y), Width, CSng(y))
                y += tile
            Loop
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            dragStart = e.Location
            dragCenter = MercatorProjection.FromLatLngToPixel(_position, _zoom)
            dragged = False
            Focus()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            If e.Button = MouseButtons.Left AndAlso CanDragMap Then
                Dim dx As Integer = e.X - dragStart.X
                Dim dy As Integer = e.Y - dragStart.Y
                If dragged OrElse Math.Abs(dx) > 3 OrElse Math.Abs(dy) > 3 Then
                    dragged = True
                    Position = MercatorProjection.FromPixelToLatLng(dragCenter.X - dx, dragCenter.Y - dy, _zoom)
                End If
            ElseIf e.Button = MouseButtons.None Then
                Dim m As GMapMarker = MarkerAt(e.Location)
                If m IsNot Nothing AndAlso String.IsNullOrEmpty(m.ToolTipText) Then m = Nothing
                If m IsNot hoverMarker Then
                    hoverMarker = m
                    Cursor = If(m Is Nothing, Cursors.Default, Cursors.Hand)
                    Invalidate()
                End If
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            If hoverMarker IsNot Nothing Then
                hoverMarker = Nothing
                Invalidate()
            End If
            MyBase.OnMouseLeave(e)
        End Sub

        ''' <summary>A click on a marker raises OnMarkerClick; the end of a drag is no click.</summary>
        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            If dragged Then Return
            Dim m As GMapMarker = MarkerAt(e.Location)
            If m IsNot Nothing Then RaiseEvent OnMarkerClick(m, e)
            MyBase.OnMouseClick(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            If MouseWheelZoomType = MouseWheelZoomType.MousePositionAndCenter Then Position = FromLocalToLatLng(e.X, e.Y)
            Zoom = Math.Round(_zoom) + Math.Sign(e.Delta)
            MyBase.OnMouseWheel(e)
        End Sub

        ''' <summary>The overlays of the map; adding, removing or clearing redraws it.</summary>
        Public Class OverlayCollection
            Inherits Collection(Of GMapOverlay)

            Private ReadOnly owner As GMapControl

            Friend Sub New(owner As GMapControl)
                Me.owner = owner
            End Sub

            Protected Overrides Sub InsertItem(index As Integer, item As GMapOverlay)
                MyBase.InsertItem(index, item)
                owner.Invalidate()
            End Sub

            Protected Overrides Sub SetItem(index As Integer, item As GMapOverlay)
                MyBase.SetItem(index, item)
                owner.Invalidate()
            End Sub

            Protected Overrides Sub RemoveItem(index As Integer)
                MyBase.RemoveItem(index)
                owner.Invalidate()
            End Sub

            Protected Overrides Sub ClearItems()
                MyBase.ClearItems()
                owner.Invalidate()
            End Sub
        End Class
    End Class

End Namespace
