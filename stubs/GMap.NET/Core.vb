' Stand-in for GMap.NET (not available here): the core types of the old API that the program uses
' (PointLatLng, GPoint, RectLatLng, MapType, MouseWheelZoomType and GMaps with its Proxy).
' The map draws no tiles, so MapType and Proxy are only kept.
Namespace GMap.NET

    ''' <summary>A position in degrees (WGS84).</summary>
    <Serializable>
    Public Structure PointLatLng
        Private _lat As Double
        Private _lng As Double

        Public Sub New(lat As Double, lng As Double)
            _lat = lat
            _lng = lng
        End Sub

        Public Property Lat As Double
            Get
                Return _lat
            End Get
            Set(value As Double)
                _lat = value
            End Set
        End Property

        Public Property Lng As Double
            Get
                Return _lng
            End Get
            Set(value As Double)
                _lng = value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "{{Lat={0}, Lng={1}}}", _lat, _lng)
        End Function
    End Structure

    ''' <summary>A point in pixels of the whole projected world at one zoom level.</summary>
    Public Structure GPoint
        Public X As Long
        Public Y As Long

        Public Sub New(x As Long, y As Long)
            Me.X = x
            Me.Y = y
        End Sub
    End Structure

    ''' <summary>An area in degrees, given by its top-left corner and its size.</summary>
    Public Structure RectLatLng
        Public Lat As Double
        Public Lng As Double
        Public WidthLng As Double
        Public HeightLat As Double

        Public Sub New(lat As Double, lng As Double, widthLng As Double, heightLat As Double)
            Me.Lat = lat
            Me.Lng = lng
            Me.WidthLng = widthLng
            Me.HeightLat = heightLat
        End Sub

        ''' <summary>The smallest area holding all points; Nothing when there are none.</summary>
        Public Shared Function FromPoints(points As IEnumerable(Of PointLatLng)) As RectLatLng?
            If Not points.Any Then Return Nothing
            Dim top As Double = points.Max(Function(p) p.Lat)
            Dim bottom As Double = points.Min(Function(p) p.Lat)
            Dim left As Double = points.Min(Function(p) p.Lng)
            Dim right As Double = points.Max(Function(p) p.Lng)
            Return New RectLatLng(top, left, right - left, top - bottom)
        End Function

        Public ReadOnly Property LocationTopLeft As PointLatLng
            Get
                Return New PointLatLng(Lat, Lng)
            End Get
        End Property

        Public ReadOnly Property LocationRightBottom As PointLatLng
            Get
                Return New PointLatLng(Lat - HeightLat, Lng + WidthLng)
            End Get
        End Property
    End Structure

    ''' <summary>The tile source of the map (kept only; the stand-in draws no tiles).</summary>
    Public Enum MapType
        None = 0
        OpenStreetMap = 32
    End Enum

    Public Enum MouseWheelZoomType
        ''' <summary>Zooms in or out and centres the map on the mouse position.</summary>
        MousePositionAndCenter
    End Enum

    ''' <summary>The map manager: holds the proxy through which tiles would be fetched.</summary>
    Public Class GMaps
        Public Shared ReadOnly Instance As New GMaps()

        Public Property Proxy As System.Net.IWebProxy
    End Class

End Namespace
