' Wraps a GMap.NET map with a zoom slider and builds pin markers for it. Callers pass coordinates
' to AddMarker, which turns an RD position (longitude above 290000) into degrees through
' RDLatLong, then returns a GMapMarkerLabel, or Nothing when the conversion rejects the input;
' adding the marker to an overlay is left to the caller. Each GMapMarkerLabel takes its pin image
' from the embedded resource or from Main.GetMapMarker for a chart URL, and draws it over a
' shadow. The ZoomAndCenter methods move the map and then copy the resulting zoom into
' ZoomTracker, while the slider and map zoom handlers keep each other in step.
Imports Infragistics
Imports BelmeDex.Shared.Library.Extensions.StringExtensions
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports System.Globalization.NumberStyles


Public Class MapControl


    Private Polygons As GMap.NET.WindowsForms.GMapOverlay
    Public Event MapDoubleClick()
    Public IsRD As Boolean

    ''' <summary>
    ''' Six-digit hex RGB strings accepted as the fill or label colour arguments of AddMarker and
    ''' GMapMarkerLabel.
    ''' </summary>
    Public Class MarkerColors
        Public Const green As String = "00FF00"
        Public Const red As String = "FF0000"
        Public Const bleu As String = "0000FF"
        Public Const black As String = "000000"
        Public Const white As String = "FFFFFF"
    End Class

    ''' <summary>
    ''' Icon names passed as the icon argument of the icon-style constructor, where they become the
    ''' first parameter of the chart URL.
    ''' </summary>
    Public Class MarkerIcons
        Public Const home As String = "home"
        Public Const flag As String = "flag"
        Public Const repair As String = "repair"
    End Class

    ''' <summary>
    ''' Map marker whose image is either the embedded marker resource or a pin image fetched for a
    ''' chart URL; the constructor overload chosen decides which.
    ''' </summary>
    Public Class GMapMarkerLabel
        Inherits GMap.NET.WindowsForms.GMapMarker

        Private img As Image
        ''' <summary>
        ''' {0} receives the chart style and {1} the pipe-separated parameters.
        ''' </summary>
        Private Const baseUrl = "http://chart.apis.google.com/chart?chst={0}&chld={1}"
        Shared ReadOnly Arrow() As Point = New Point() {New Point(-7, 7), New Point(0, -22), New Point(7, 7), New Point(0, 2)}

        ''' <summary>
        ''' Plain marker: the image is the embedded resource, so Size is set from it without any
        ''' fetch.
        ''' </summary>
        Public Sub New(ByVal p As PointLatLng)
            MyBase.New(p)
            img = My.Resources.marker
            Size = New Size(img.Width, img.Height)
            ' Offset shifts the drawn image 10 pixels left and 34 up from the marker's local
            ' position; the other constructors use the same shift when they get an image.
            Offset = New Point(-10, -34)
        End Sub

        ''' <summary>
        ''' Icon pin: for icon "home" and colour "FF0000" the parameters become "home|FF0000".
        ''' </summary>
        Public Sub New(ByVal p As PointLatLng, ByVal fillColor As String, ByVal icon As String)
            MyBase.New(p)


            Dim fmt As String = "d_map_pin_icon"
            Dim parms As String = "{0}|{1}"
            parms = String.Format(parms, icon, fillColor)
            Dim url As String = String.Format(baseUrl, fmt, parms)
            img = Main.GetMapMarker(url)
            ' If no image comes back, Size and Offset keep their defaults and OnRender draws only
            ' the shadow.
            If Not img Is Nothing Then
                Size = New Size(img.Width, img.Height)
                Offset = New Point(-10, -34)
            End If

        End Sub

        ''' <summary>
        ''' Letter pin: the label is trimmed and cut to its first character, so " Pump " with
        ''' colours "FF0000" and "000000" gives parameters "P|FF0000|000000"; an empty label leaves
        ''' the letter slot empty.
        ''' </summary>
        Public Sub New(ByVal p As PointLatLng, ByVal fillColor As String, ByVal label As String, ByVal labelColor As String)
            MyBase.New(p)


            Dim fmt As String = "d_map_pin_letter"
            Dim parms As String = "{0}|{1}|{2}"
            label = label.Trim

            If label.Length = 0 Then
                label = ""
            Else
                label = label.Left(1)
            End If
            parms = String.Format(parms, label.ToString.Trim, fillColor, labelColor).Trim
            Dim url As String = String.Format(baseUrl, fmt, parms)

            img = Main.GetMapMarker(url)
            If Not img Is Nothing Then
                Size = New Size(img.Width, img.Height)
                Offset = New Point(-10, -34)
            End If

        End Sub
        ''' <summary>
        ''' Draws the shadow resource and then the pin at the same local position; the translate is
        ''' undone by ResetTransform before the pin is drawn, and any exception is swallowed so a
        ''' failed draw does not propagate out of the map's render.
        ''' </summary>
        Public Overrides Sub OnRender(ByVal g As System.Drawing.Graphics)

            Try
                g.DrawImageUnscaled(My.Resources.shadow50, LocalPosition.X, LocalPosition.Y)
                g.TranslateTransform(ToolTipPosition.X, ToolTipPosition.Y)
                g.ResetTransform()
                If Not img Is Nothing Then
                    g.DrawImageUnscaled(img, LocalPosition.X, LocalPosition.Y)
                End If

            Catch ex As Exception
            End Try
        End Sub



    End Class

    ''' <summary>
    ''' Exposes the inner GMapControl so a hosting control can attach handlers and overlays
    ''' directly.
    ''' </summary>
    Public ReadOnly Property l() As GMap.NET.WindowsForms.GMapControl
        Get
            Return Map
        End Get
    End Property

    ''' <summary>
    ''' Fits the view to the markers of the named overlay, then copies the resulting zoom into the
    ''' slider.
    ''' </summary>
    Public Sub ZoomAndCenterMarkers(overlayId As String)
        Map.ZoomAndCenterMarkers(overlayId)
        ZoomTracker.Value = CInt(Map.Zoom)
    End Sub

    Public Sub ZoomAndCenterPoint(lat As Double, lng As Double, Zoomlevel As Integer)
        Dim center As PointLatLng = New PointLatLng(lat, lng)
        ZoomAndCenterPoint(center, Zoomlevel)
    End Sub

    Public Sub ZoomAndCenterMarker(marker As GMap.NET.WindowsForms.GMapMarker)
        ZoomAndCenterPoint(marker.Position)
    End Sub

    ''' <summary>
    ''' A negative Zoomlevel counts down from MaxZoom: with MaxZoom 18 and -3 the zoom becomes 15;
    ''' zero or more is used as given.
    ''' </summary>
    Public Sub ZoomAndCenterPoint(ByRef point As PointLatLng, Optional Zoomlevel As Integer = ZoomCorrection.Subtract)
        Map.Position = point
        If Zoomlevel < 0 Then
            Map.Zoom = Map.MaxZoom + Zoomlevel
        Else
            Map.Zoom = Zoomlevel
        End If
        ZoomTracker.Value = CInt(Map.Zoom)
    End Sub

    Private Sub MapControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        ZoomTracker.Value = Map.Zoom
    End Sub

    ''' <summary>
    ''' Slider and map zoom mirror each other: moving the slider sets the map zoom, and
    ''' OnMapZoomChanged writes the map zoom back to the slider.
    ''' </summary>
    Private Sub ZoomTracker_ValueChanged(sender As Object, e As EventArgs) Handles ZoomTracker.ValueChanged
        Map.Zoom = ZoomTracker.Value
    End Sub
    Private Sub Map_DoubleClick(sender As Object, e As EventArgs) Handles Map.DoubleClick
        RaiseEvent MapDoubleClick()
    End Sub

    Private Sub GMapControl1_OnMapZoomChanged() Handles Map.OnMapZoomChanged
        ' Int drops the fraction of a fractional zoom, so 12.7 shows as 12.
        ZoomTracker.Value = Int(Map.Zoom)
    End Sub

    Private Sub Map_Load(sender As Object, e As EventArgs) Handles Map.Load

    End Sub


    ''' <summary>
    ''' lat is ByVal but lng is ByRef, so after an RD conversion the caller's longitude variable
    ''' holds the converted longitude while its latitude variable is unchanged. A Nothing return
    ''' means RDLatLong rejected the position.
    ''' </summary>
    Public Function AddMarker(lat As Double, ByRef lng As Double, color As String, label As String, labelColor As String) As GMap.NET.WindowsForms.GMapMarker
        Dim Rdok As Boolean = True
        'check if RD position
        If lng > 290000 Then
            Rdok = RDLatLong(lat, lng, lat, lng)
        End If
        ' An empty colour falls back to green.
        If color.Length = 0 Then color = "00FF00"
        If Rdok Then Return New GMapMarkerLabel(New PointLatLng(lat, lng), color, label, labelColor)
        Return Nothing
    End Function

    Public Function AddMarker(lat As Double, ByRef lng As Double, color As String, icon As String) As GMap.NET.WindowsForms.GMapMarker
        Dim Rdok As Boolean = True
        'check if RD position
        If lng > 290000 Then
            Rdok = RDLatLong(lat, lng, lat, lng)
        End If
        If color.Length = 0 Then color = "00FF00"
        If Rdok Then Return New GMapMarkerLabel(New PointLatLng(lat, lng), color, icon)
        Return Nothing
    End Function

    ''' <summary>
    ''' Letter pin with no letter and a black label colour.
    ''' </summary>
    Public Function AddMarker(lat As Double, ByRef lng As Double, color As String) As GMap.NET.WindowsForms.GMapMarker

        Return AddMarker(lat, lng, color, "", "000000")

    End Function

    ''' <summary>
    ''' Plain resource marker; the same RD check and Nothing return apply.
    ''' </summary>
    Public Function AddMarker(lat As Double, ByRef lng As Double) As GMap.NET.WindowsForms.GMapMarker
        Dim Rdok As Boolean = True
        'check if RD position
        If lng > 290000 Then
            Rdok = RDLatLong(lat, lng, lat, lng)
        End If
        If Rdok Then Return New GMapMarkerLabel(New PointLatLng(lat, lng))
        Return Nothing
    End Function


    ''' <summary>
    ''' Treats x and y as grid coordinates and writes degrees into fWgs and lWgs. Both are divided
    ''' by 10 until at most 630000, so 4630000 becomes 463000; then x must lie in 0..290000 and y in
    ''' 290000..630000, otherwise False is returned and the outputs are left unwritten.
    ''' </summary>
    Private Function RDLatLong(x As Double, y As Double, ByRef fWgs As Double, ByRef lWgs As Double) As Boolean
        Dim Phi As Double, Lam As Double


        'Check input value's
        Do Until x <= 630000
            x = x / 10
        Loop

        Do Until y <= 630000
            y = y / 10
        Loop

        If x < 0 Or x > 290000 Then
            Return False
        ElseIf y < 290000 Or y > 630000 Then
            Return False
        Else
            'Calculate polynom
            Dim strF_0 As Double = 155000 '(m)
            Dim strL_0 As Double = 463000 '(m)
            Dim strFi_0 As Double = 52.156160556 '(degr)
            Dim strLa_0 As Double = 5.387638889 '(degr)
            Dim strK_pq As Double = 3236.0331637

            'poly functions:
            Dim strX_pq As Double = 5261.3028966
            Dim strR_pq As Double = -32.5915821
            Dim strS_pq As Double = 105.9780241
            Dim strT_pq As Double = -0.2472814
            Dim strU_pq As Double = 2.4576469
            Dim strV_pq As Double = -0.8501341
            Dim strW_pq As Double = -0.8192156
            Dim strX00_pq As Double = -0.0655238
            Dim str10_pq As Double = -0.0560092
            Dim str01_pq As Double = -0.0171137
            Dim str20_pq As Double = 0.0560089
            Dim str11_pq As Double = 0.0052771
            Dim str02_pq As Double = -0.0025614
            Dim str30_pq As Double = -0.0003859
            Dim str21_pq As Double = 0.001277
            Dim str12_pq As Double = 0.0003314
            Dim str40_pq As Double = 0.0002574
            Dim str31_pq As Double = 0.0000371
            Dim str22_pq As Double = -0.0000973
            Dim str13_pq As Double = 0.0000143
            Dim str50_pq As Double = 0.0000293
            Dim str41_pq As Double = -0.000009
            Dim str32_pq As Double = 0.0000291

            ' Offsets from the reference point, scaled by 0.00001 so the polynomial works on small
            ' values; the two sums are in arc-seconds, hence the division by 3600 when adding them
            ' to the reference degrees.
            Dim strDX_pq As Double = (x - strF_0) * 0.00001
            Dim strDY_pq As Double = (y - strL_0) * 0.00001

            Dim strSOMN_pq As Double = strK_pq * strDY_pq + strR_pq * Math.Pow(strDX_pq, 2) + strT_pq * Math.Pow(strDY_pq, 2) + strV_pq * Math.Pow(strDX_pq, 2) * strDY_pq + strX00_pq * Math.Pow(strDY_pq, 3)
            strSOMN_pq += str11_pq * Math.Pow(strDX_pq, 4) + str01_pq * Math.Pow(strDX_pq, 2) * Math.Pow(strDY_pq, 2) + str31_pq * Math.Pow(strDY_pq, 4) + str12_pq * Math.Pow(strDX_pq, 4) * strDY_pq
            strSOMN_pq += str30_pq * Math.Pow(strDX_pq, 2) * Math.Pow(strDY_pq, 3) + str13_pq * Math.Pow(strDX_pq, 4) * Math.Pow(strDY_pq, 2) + str41_pq * Math.Pow(strDX_pq, 2) * Math.Pow(strDY_pq, 4)

            Phi = strFi_0 + strSOMN_pq / 3600

            Dim strSOML_pq As Double = strX_pq * strDX_pq + strS_pq * strDX_pq * strDY_pq + strW_pq * Math.Pow(strDX_pq, 3) + strU_pq * strDX_pq * Math.Pow(strDY_pq, 2) + str10_pq * Math.Pow(strDX_pq, 3) * strDY_pq
            strSOML_pq += str20_pq * strDX_pq * Math.Pow(strDY_pq, 3) + str40_pq * Math.Pow(strDX_pq, 5) + str02_pq * Math.Pow(strDX_pq, 3) * Math.Pow(strDY_pq, 2) + str21_pq * strDX_pq * Math.Pow(strDY_pq, 4)
            strSOML_pq += str50_pq * Math.Pow(strDX_pq, 5) * strDY_pq + str22_pq * Math.Pow(strDX_pq, 3) * Math.Pow(strDY_pq, 3) + str32_pq * strDX_pq * Math.Pow(strDY_pq, 5)

            Lam = strLa_0 + strSOML_pq / 3600

            ' A small linear correction depending on Phi and Lam. Worked: x=155000, y=463000 gives
            ' zero offsets, Phi=52.156160556 and Lam=5.387638889, then fWgs about 52.155173 and
            ' lWgs about 5.387204.
            fWgs = Phi + (-96.862 - (Phi - 52) * 11.714 - (Lam - 5) * 0.125) * 0.00001
            lWgs = Lam + ((Phi - 52) * 0.329 - 37.902 - (Lam - 5) * 14.667) * 0.00001

            Return True

        End If
    End Function


End Class
