' Stand-in for the Infragistics UltraGauge control and its radial gauge object model (not available
' here): a plain control that draws each radial gauge with GDI+: the dial, the ranges, the tick
' marks and labels of its scales and the needles at their values. Brush elements give their main
' colour; gradients, shapes and shadows are kept and drawn plain.
Imports System.Drawing.Drawing2D
Imports Infragistics.UltraGauge.Resources

Namespace Infragistics.UltraGauge.Resources

    Public Enum Measure
        Pixels
        Percent
    End Enum

    Public Enum DialShape
        Circular
        Spline
    End Enum

    Public Enum Gradient
        Horizontal
        Vertical
        Diagonal
    End Enum

    Public Enum RadialLabelOrientation
        Horizontal
        Aligned
    End Enum

    Public MustInherit Class BrushElement
        ''' <summary>The colour the stand-in paints this brush with.</summary>
        Friend MustOverride Function MainColor() As Color
    End Class

    Public Class BrushElementCollection
        Inherits List(Of BrushElement)

        Friend Function MainColor(fallback As Color) As Color
            Return If(Count = 0, fallback, Me(0).MainColor())
        End Function
    End Class

    Public Class SolidFillBrushElement
        Inherits BrushElement
        Public Property Color As Color = Color.Black
        Friend Overrides Function MainColor() As Color
            Return Color
        End Function
    End Class

    Public Class ColorStop
        Public Property Color As Color
        Public Property [Stop] As Double
    End Class

    Public Class MultiStopLinearGradientBrushElement
        Inherits BrushElement
        Public ReadOnly Property ColorStops As New List(Of ColorStop)
        Public Property Angle As Double
        Public Property RelativeBounds As Rectangle
        Public Property RelativeBoundsMeasure As Measure
        Friend Overrides Function MainColor() As Color
            Return If(ColorStops.Count = 0, Color.Gray, ColorStops(ColorStops.Count \ 2).Color)
        End Function
    End Class

    Public Class SimpleGradientBrushElement
        Inherits BrushElement
        Public Property StartColor As Color
        Public Property EndColor As Color
        Public Property GradientStyle As Gradient
        Friend Overrides Function MainColor() As Color
            Return EndColor
        End Function
    End Class

    Public Class RadialGradientBrushElement
        Inherits BrushElement
        Public Property CenterColor As Color
        Public Property SurroundColor As Color
        Public Property CenterPoint As PointF
        Public Property FocusScales As PointF
        Friend Overrides Function MainColor() As Color
            Return SurroundColor
        End Function
    End Class

    Public Class BrushElementGroup
        Inherits BrushElement
        Public ReadOnly Property BrushElements As New BrushElementCollection
        Friend Overrides Function MainColor() As Color
            Return BrushElements.MainColor(Color.Gray)
        End Function
    End Class

    ''' <summary>An outline (or a shadow): its brushes and thickness.</summary>
    Public Class StrokeElement
        Public ReadOnly Property BrushElements As New BrushElementCollection
        Public Property Thickness As Double
    End Class

    Public Class RadialGaugeDial
        Public ReadOnly Property BrushElements As New BrushElementCollection
        Public ReadOnly Property StrokeElement As New StrokeElement
        Public Property CornerExtent As Double
        Public Property CornerSplineTension As Double
        Public Property Expansion As Double
        Public Property InnerExtent As Double
        Public Property Shape As DialShape
        Public Property StartAngle As Double
    End Class

    Public Class RadialGaugeOverDial
        Public ReadOnly Property BrushElements As New BrushElementCollection
        Public Property BoundsMeasure As Measure
        Public Property CornerExtent As Double
        Public Property Shape As DialShape
    End Class

    Public Class NumericAxis
        Public Property StartValue As Double
        Public Property EndValue As Double = 100
    End Class

    Public Class RadialGaugeScaleLabelsAppearance
        Public ReadOnly Property BrushElements As New BrushElementCollection
        Public Property Extent As Double = 80
        Public Property Font As Font = Control.DefaultFont
        Public Property Frequency As Double
        Public Property Orientation As RadialLabelOrientation
        Public Property SpanMaximum As Double
    End Class

    Public Class RadialGaugeTickmarkAppearance
        Public ReadOnly Property BrushElements As New BrushElementCollection
        Public ReadOnly Property StrokeElement As New StrokeElement
        Public Property StartExtent As Double
        Public Property EndExtent As Double
        Public Property StartWidth As Double = 1
        Public Property EndWidth As Double = 1
        Public Property Frequency As Double
    End Class

    Public Class RadialGaugeNeedleAnchor
        Public ReadOnly Property BrushElements As New BrushElementCollection
        Public ReadOnly Property StrokeElement As New StrokeElement
        Public Property Radius As Double
        Public Property RadiusMeasure As Measure
    End Class

    Public Class RadialGaugeNeedle
        Private _value As Object = 0.0R
        Friend Owner As Control
        Public ReadOnly Property Anchor As New RadialGaugeNeedleAnchor
        Public ReadOnly Property BrushElements As New BrushElementCollection
        Public ReadOnly Property StrokeElement As New StrokeElement
        Public Property StartWidth As Double
        Public Property MidWidth As Double
        Public Property EndWidth As Double
        Public Property MidExtent As Double
        Public Property EndExtent As Double = 60
        Public Property WidthMeasure As Measure

        ''' <summary>The value the needle points at; setting it redraws the gauge.</summary>
        Public Property Value As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                _value = value
                If Owner IsNot Nothing Then Owner.Invalidate()
            End Set
        End Property
    End Class

    Public Class RadialGaugeRange
        Public ReadOnly Property BrushElements As New BrushElementCollection
        Public ReadOnly Property Shadow As New StrokeElement
        Public Property StartValue As Double
        Public Property EndValue As Double
        Public Property InnerExtentStart As Double
        Public Property InnerExtentEnd As Double
        Public Property OuterExtent As Double
    End Class

    Public Class RadialGaugeScale
        Public ReadOnly Property Axes As New List(Of NumericAxis)
        Public ReadOnly Property Labels As New RadialGaugeScaleLabelsAppearance
        Public ReadOnly Property MajorTickmarks As New RadialGaugeTickmarkAppearance
        Public ReadOnly Property MinorTickmarks As New RadialGaugeTickmarkAppearance
        Public ReadOnly Property Markers As New List(Of RadialGaugeNeedle)
        Public ReadOnly Property Ranges As New List(Of RadialGaugeRange)
        Public Property StartAngle As Double = 135
        Public Property EndAngle As Double = 405
    End Class

    Public MustInherit Class Gauge
    End Class

    Public Class RadialGauge
        Inherits Gauge
        Public ReadOnly Property Dial As New RadialGaugeDial
        Public ReadOnly Property OverDial As New RadialGaugeOverDial
        Public ReadOnly Property Scales As New List(Of RadialGaugeScale)
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinGauge

    Public Class UltraGauge
        Inherits Control

        Public ReadOnly Property Gauges As New List(Of Gauge)

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            For Each gauge As RadialGauge In Gauges.OfType(Of RadialGauge)()
                DrawGauge(e.Graphics, gauge)
            Next
        End Sub

        ''' <summary>Extents are percentages of the radius; angles run clockwise from the right, as GDI+ draws.</summary>
        Private Sub DrawGauge(g As Graphics, gauge As RadialGauge)
            Dim radius As Single = Math.Min(Width, Height) / 2.0F - 2
            If radius < 10 Then Return
            Dim center As New PointF(Width / 2.0F, Height / 2.0F)
            Dim at = Function(angle As Double, extent As Double) New PointF(CSng(center.X + radius * extent / 100 * Math.Cos(angle * Math.PI / 180)), CSng(center.Y + radius * extent / 100 * Math.Sin(angle * Math.PI / 180)))
            Using b As New SolidBrush(gauge.Dial.BrushElements.MainColor(Color.DimGray)), p As New Pen(gauge.Dial.StrokeElement.BrushElements.MainColor(Color.Silver), CSng(Math.Max(gauge.Dial.StrokeElement.Thickness * radius / 100, 1)))
                g.FillEllipse(b, center.X - radius, center.Y - radius, 2 * radius, 2 * radius)
                g.DrawEllipse(p, center.X - radius + p.Width / 2, center.Y - radius + p.Width / 2, 2 * radius - p.Width, 2 * radius - p.Width)
            End Using
            For Each scale As RadialGaugeScale In gauge.Scales
                Dim axis As NumericAxis = If(scale.Axes.Count > 0, scale.Axes(0), New NumericAxis)
                Dim span As Double = If(axis.EndValue = axis.StartValue, 1, axis.EndValue - axis.StartValue)
                Dim angleOf = Function(v As Double) scale.StartAngle + (Math.Min(Math.Max(v, Math.Min(axis.StartValue, axis.EndValue)), Math.Max(axis.StartValue, axis.EndValue)) - axis.StartValue) / span * (scale.EndAngle - scale.StartAngle)
                For Each range As RadialGaugeRange In scale.Ranges
                    Dim r As Single = CSng(radius * (range.OuterExtent + range.InnerExtentStart) / 200)
                    Using p As New Pen(range.BrushElements.MainColor(Color.Gray), CSng(Math.Max(radius * (range.OuterExtent - range.InnerExtentStart) / 100, 1)))
                        g.DrawArc(p, center.X - r, center.Y - r, 2 * r, 2 * r, CSng(angleOf(range.StartValue)), CSng(angleOf(range.EndValue) - angleOf(range.StartValue)))
                    End Using
                Next
                For Each ticks As RadialGaugeTickmarkAppearance In {scale.MinorTickmarks, scale.MajorTickmarks}
                    If ticks.Frequency <= 0 Then Continue For
                    Using p As New Pen(ticks.BrushElements.MainColor(Color.White), CSng(Math.Max(ticks.EndWidth, 1)))
                        For v As Double = axis.StartValue To axis.EndValue + ticks.Frequency / 2 Step ticks.Frequency
                            g.DrawLine(p, at(angleOf(v), ticks.StartExtent), at(angleOf(v), ticks.EndExtent))
                        Next
                    End Using
                Next
                If scale.Labels.Frequency > 0 Then
                    Using b As New SolidBrush(scale.Labels.BrushElements.MainColor(ForeColor)), sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                        For v As Double = axis.StartValue To axis.EndValue + scale.Labels.Frequency / 2 Step scale.Labels.Frequency
                            g.DrawString(v.ToString("0.##"), scale.Labels.Font, b, at(angleOf(v), scale.Labels.Extent), sf)
                        Next
                    End Using
                End If
                For Each needle As RadialGaugeNeedle In scale.Markers
                    needle.Owner = Me
                    Dim value As Double = 0
                    Try
                        value = CDbl(needle.Value)
                    Catch ex As InvalidCastException
                    End Try
                    Dim angle As Double = angleOf(value)
                    Dim half As Double = Math.Max(needle.StartWidth, 1) / 2 * If(needle.WidthMeasure = Measure.Percent, radius / 100, 1)
                    Dim tipHalf As Double = Math.Max(needle.EndWidth, 0.5) / 2 * If(needle.WidthMeasure = Measure.Percent, radius / 100, 1)
                    Dim side = Function(w As Double, extent As Double, sign As Integer) New PointF(CSng(at(angle, extent).X + sign * w * Math.Cos((angle + 90) * Math.PI / 180)), CSng(at(angle, extent).Y + sign * w * Math.Sin((angle + 90) * Math.PI / 180)))
                    Using b As New SolidBrush(needle.BrushElements.MainColor(Color.OrangeRed))
                        g.FillPolygon(b, {side(half, 0, 1), side(tipHalf, needle.EndExtent, 1), side(tipHalf, needle.EndExtent, -1), side(half, 0, -1)})
                    End Using
                    Dim anchor As Single = CSng(Math.Max(needle.Anchor.Radius, 1) * If(needle.Anchor.RadiusMeasure = Measure.Percent, radius / 100, 1))
                    Using b As New SolidBrush(needle.Anchor.BrushElements.MainColor(Color.Gray))
                        g.FillEllipse(b, center.X - anchor, center.Y - anchor, 2 * anchor, 2 * anchor)
                    End Using
                Next
            Next
        End Sub

    End Class

End Namespace
