' Stand-in for GMap.NET (not available here): the map marker of the old API. The map sets
' LocalPosition (top-left on screen, Offset included) and ToolTipPosition (the spot itself) before it
' calls OnRender.
Imports GMap.NET.WindowsForms.ToolTips

Namespace GMap.NET.WindowsForms

    Public MustInherit Class GMapMarker
        Private _position As PointLatLng
        Private _size As Size

        Protected Sub New(pos As PointLatLng)
            _position = pos
            ToolTip = New GMapToolTip(Me)
        End Sub

        ''' <summary>The overlay that holds the marker, set when it is added to its Markers.</summary>
        Public Property Overlay As GMapOverlay

        Public Property Position As PointLatLng
            Get
                Return _position
            End Get
            Set(value As PointLatLng)
                _position = value
                Refresh()
            End Set
        End Property

        Public Property Size As Size
            Get
                Return _size
            End Get
            Set(value As Size)
                _size = value
                Refresh()
            End Set
        End Property

        ''' <summary>Shift from the marked spot to the top-left of the drawing.</summary>
        Public Property Offset As Point
        Public Property Tag As Object
        Public Property ToolTipText As String
        Public Property ToolTip As GMapToolTip

        ''' <summary>Top-left of the marker on the map control, in pixels.</summary>
        Public Property LocalPosition As Point

        ''' <summary>The marked spot on the map control, in pixels.</summary>
        Public ReadOnly Property ToolTipPosition As Point
            Get
                Return New Point(LocalPosition.X - Offset.X, LocalPosition.Y - Offset.Y)
            End Get
        End Property

        ''' <summary>The area on the map control that answers the mouse.</summary>
        Public ReadOnly Property LocalArea As Rectangle
            Get
                Return New Rectangle(LocalPosition, Size)
            End Get
        End Property

        Public Overridable Sub OnRender(g As Graphics)
        End Sub

        Private Sub Refresh()
            If Overlay IsNot Nothing AndAlso Overlay.Control IsNot Nothing Then Overlay.Control.Invalidate()
        End Sub
    End Class

End Namespace

Namespace GMap.NET.WindowsForms.Markers

    ''' <summary>A green pin drawn with GDI+; the spot lies under its point.</summary>
    Public Class GMapMarkerGoogleGreen
        Inherits GMapMarker

        Public Sub New(p As PointLatLng)
            MyBase.New(p)
            Size = New Size(20, 34)
            Offset = New Point(-10, -34)
        End Sub

        Public Overrides Sub OnRender(g As Graphics)
            Dim x As Integer = LocalPosition.X
            Dim y As Integer = LocalPosition.Y
            Dim pin() As Point = {New Point(x + 2, y + 14), New Point(x + 10, y + 34), New Point(x + 18, y + 14)}
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Using fill As New SolidBrush(Color.FromArgb(0, 200, 0))
                g.FillPolygon(fill, pin)
                g.FillEllipse(fill, x, y, 20, 20)
            End Using
            g.DrawEllipse(Pens.DarkGreen, x, y, 20, 20)
            g.FillEllipse(Brushes.DarkGreen, x + 7, y + 7, 6, 6)
        End Sub
    End Class

End Namespace
