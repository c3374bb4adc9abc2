' Stand-in for GMap.NET (not available here): the map provider's projection, spherical
' (Web) Mercator with 256-pixel tiles, which places markers and turns screen points into positions.
Namespace GMap.NET.MapProviders

    Public NotInheritable Class MercatorProjection
        Public Const TileSize As Integer = 256
        Public Const MinLatitude As Double = -85.05112878
        Public Const MaxLatitude As Double = 85.05112878

        Private Sub New()
        End Sub

        ''' <summary>Width and height in pixels of the whole world at a (fractional) zoom level.</summary>
        Public Shared Function MapSize(zoom As Double) As Double
            Return TileSize * Math.Pow(2, zoom)
        End Function

        Public Shared Function FromLatLngToPixel(p As PointLatLng, zoom As Double) As GPoint
            Dim lat As Double = Math.Min(Math.Max(p.Lat, MinLatitude), MaxLatitude)
            Dim x As Double = (p.Lng + 180) / 360
            Dim sinLat As Double = Math.Sin(lat * Math.PI / 180)
            Dim y As Double = 0.5 - Math.Log((1 + sinLat) / (1 - sinLat)) / (4 * Math.PI)
            Dim size As Double = MapSize(zoom)
            Return New GPoint(CLng(Math.Round(x * size)), CLng(Math.Round(y * size)))
        End Function

        Public Shared Function FromPixelToLatLng(x As Double, y As Double, zoom As Double) As PointLatLng
            Dim size As Double = MapSize(zoom)
            Dim lng As Double = x / size * 360 - 180
            Dim lat As Double = 90 - 360 * Math.Atan(Math.Exp((y / size - 0.5) * 2 * Math.PI)) / Math.PI
            Return New PointLatLng(lat, lng)
        End Function
    End Class

End Namespace
