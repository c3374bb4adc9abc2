' Stand-in for GMap.NET (not available here): the marker's tooltip, drawn by the map while the
' mouse is over a marker that has a ToolTipText.
Imports GMap.NET.WindowsForms

Namespace GMap.NET.WindowsForms.ToolTips

    Public Class GMapToolTip
        Public ReadOnly Marker As GMapMarker
        Public Property Font As Font = SystemFonts.DefaultFont

        Public Sub New(marker As GMapMarker)
            Me.Marker = marker
        End Sub

        Public Overridable Sub OnRender(g As Graphics)
            If String.IsNullOrEmpty(Marker.ToolTipText) Then Return
            Dim text As SizeF = g.MeasureString(Marker.ToolTipText, Font)
            Dim box As New Rectangle(Marker.ToolTipPosition.X + 14, Marker.ToolTipPosition.Y - CInt(text.Height) - 14, CInt(text.Width) + 10, CInt(text.Height) + 8)
            g.DrawLine(Pens.DimGray, Marker.ToolTipPosition, New Point(box.Left, box.Bottom))
            g.FillRectangle(Brushes.LightYellow, box)
            g.DrawRectangle(Pens.DimGray, box)
            g.DrawString(Marker.ToolTipText, Font, Brushes.Black, box.Left + 5, box.Top + 4)
        End Sub
    End Class

End Namespace
