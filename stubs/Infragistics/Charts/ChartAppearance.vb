' Stand-in for the Infragistics UltraChart object model (not available here): axes, labels, grid
' lines, colours, titles, legends, series and composite layers. The UltraChart stand-in draws
' from what it needs of these; settings that only style are kept and ignored.
Imports Infragistics.UltraChart.Shared.Styles

Namespace Infragistics.UltraChart.Resources.Appearance

    Public Class AxisAppearances
        Public ReadOnly Property X As New AxisAppearance
        Public ReadOnly Property Y As New AxisAppearance
        Public ReadOnly Property X2 As New AxisAppearance With {.Visible = False}
        Public ReadOnly Property Y2 As New AxisAppearance With {.Visible = False}
        Public ReadOnly Property Z As New AxisAppearance With {.Visible = False}
        Public ReadOnly Property Z2 As New AxisAppearance With {.Visible = False}
        Public Property BackColor As Color = Color.Empty
        Public Property PE As PaintElement
    End Class

    Public Class AxisAppearance
        Public ReadOnly Property Labels As New AxisLabelAppearance
        Public ReadOnly Property MajorGridLines As New GridlinesAppearance With {.Visible = True}
        Public ReadOnly Property MinorGridLines As New GridlinesAppearance
        Public Property LineThickness As Integer = 1
        Public Property TickmarkStyle As AxisTickStyle = AxisTickStyle.Smart
        Public Property Visible As Boolean = True
        Public Property TickmarkInterval As Double
        Public Property TickmarkIntervalType As AxisIntervalType
        Public Property Extent As Integer
        Public Property LineColor As Color = Color.Gray
    End Class

    ''' <summary>An axis of a composite chart area.</summary>
    Public Class AxisItem
        Inherits AxisAppearance
        Public Property DataType As AxisDataType
        Public Property OrientationType As AxisNumber
        Public Property RangeType As AxisRangeType
        Public Property RangeMin As Double
        Public Property RangeMax As Double
    End Class

    Public Class AxisLabelLayoutAppearance
        Public Property Behavior As AxisLabelLayoutBehaviors = AxisLabelLayoutBehaviors.Auto
        Public Property Padding As Integer
    End Class

    Public Class AxisSeriesLabelAppearance
        Public Property Font As Font = Control.DefaultFont
        Public Property FontColor As Color = Color.DimGray
        Public Property HorizontalAlign As StringAlignment
        Public Property VerticalAlign As StringAlignment
        Public Property Orientation As TextOrientation
        Public ReadOnly Property Layout As New AxisLabelLayoutAppearance
        Public Property Visible As Boolean = True
        Public Property FormatString As String
    End Class

    Public Class AxisLabelAppearance
        Inherits AxisSeriesLabelAppearance
        Public ReadOnly Property SeriesLabels As New AxisSeriesLabelAppearance
        Public Property ItemFormatString As String
        Public Property ItemFormat As AxisItemLabelFormat
        Public Property OrientationAngle As Integer
    End Class

    Public Class GridlinesAppearance
        Public Property AlphaLevel As Byte = 255
        Public Property Color As Color = Color.Gainsboro
        Public Property DrawStyle As LineDrawStyle = LineDrawStyle.Dot
        Public Property Visible As Boolean
    End Class

    Public Class PaintElement
        Public Property Fill As Color = Color.Empty
        Public Property ElementType As PaintElementType = PaintElementType.SolidFill
        Public Property Stroke As Color = Color.Empty
        Public Property FillGradientStyle As GradientStyle
        Public Property FillStopColor As Color = Color.Empty
    End Class

    Public Class SkinAppearance
        Public Property ApplyRowWise As Boolean
        Public ReadOnly Property PEs As New List(Of PaintElement)
    End Class

    Public Class ColorAppearance
        Public Property AlphaLevel As Byte = 255
        Public Property ColorBegin As Color = Color.Empty
        Public Property ColorEnd As Color = Color.Empty
        Public Property ModelStyle As ColorModels = ColorModels.Pie
        Public ReadOnly Property Skin As New SkinAppearance

        Private Shared ReadOnly Palette As Color() = {Color.SteelBlue, Color.IndianRed, Color.SeaGreen, Color.Orange, Color.MediumPurple, Color.Goldenrod, Color.Teal, Color.SlateGray}

        ''' <summary>The colour of series <paramref name="index"/> out of <paramref name="count"/>.</summary>
        Friend Function ColorOf(index As Integer, count As Integer) As Color
            Dim c As Color
            If Skin.PEs.Count > 0 AndAlso Not Skin.PEs(index Mod Skin.PEs.Count).Fill.IsEmpty Then
                c = Skin.PEs(index Mod Skin.PEs.Count).Fill
            ElseIf ModelStyle = ColorModels.CustomLinear AndAlso Not ColorBegin.IsEmpty AndAlso Not ColorEnd.IsEmpty Then
                Dim t As Double = If(count > 1, index / (count - 1), 0)
                c = Color.FromArgb(CInt(ColorBegin.R + (CInt(ColorEnd.R) - ColorBegin.R) * t), CInt(ColorBegin.G + (CInt(ColorEnd.G) - ColorBegin.G) * t), CInt(ColorBegin.B + (CInt(ColorEnd.B) - ColorBegin.B) * t))
            ElseIf index = 0 AndAlso Not ColorBegin.IsEmpty Then
                c = ColorBegin
            Else
                c = Palette(index Mod Palette.Length)
            End If
            Return Color.FromArgb(AlphaLevel, c)
        End Function
    End Class

    Public Class GradientEffect
    End Class

    Public Class EffectsAppearance
        Public ReadOnly Property Effects As New List(Of GradientEffect)
    End Class

    Public Class TooltipsAppearance
        Public Property HighlightFillColor As Color
        Public Property HighlightOutlineColor As Color
    End Class

    Public Class LegendAppearance
        Public Property Visible As Boolean = True
        Public Property BackgroundColor As Color = Color.Transparent
        Public Property BorderThickness As Integer
        Public Property Font As Font = Control.DefaultFont
        Public Property FontColor As Color = Color.Black
    End Class

    Public Class DataAppearance
        Public Property ZeroAligned As Boolean
        Public Property UseRowLabelsColumn As Boolean
    End Class

    Public Class BorderAppearance
        Public Property Color As Color = Color.Gray
        Public Property CornerRadius As Integer
    End Class

    Public Class TitleAppearance
        Public Property HorizontalAlign As StringAlignment
        Public Property Text As String = ""
        Public Property Visible As Boolean
    End Class

    Public Class LabelStyle
        Public Property Font As Font = Control.DefaultFont
        Public Property FontColor As Color = Color.Black
        Public Property HorizontalAlign As StringAlignment = StringAlignment.Center
        Public Property VerticalAlign As StringAlignment = StringAlignment.Center
    End Class

    Public Class LineStyle
        Public Property DrawStyle As LineDrawStyle
        Public Property StartStyle As LineCapStyle
        Public Property EndStyle As LineCapStyle
        Public Property MidPointAnchors As Boolean = True
    End Class

    Public Class SymbolIconAppearance
        Public Property Icon As SymbolIcon
        Public ReadOnly Property PE As New PaintElement
    End Class

    Public Class LineAppearance
        Public ReadOnly Property LineStyle As New LineStyle
        Public ReadOnly Property IconAppearance As New SymbolIconAppearance
        Public Property Thickness As Integer = 2
    End Class

    Public Class LineChartAppearance
        Public ReadOnly Property LineAppearances As New List(Of LineAppearance)
    End Class

    ''' <summary>A series of (time, value) points, copied from a table when it is bound.</summary>
    Public Class NumericTimeSeries
        Public Property Label As String = ""
        Friend ReadOnly Points As New List(Of KeyValuePair(Of Date, Double))

        Public Sub DataBind(table As DataTable, timeColumn As String, valueColumn As String)
            Points.Clear()
            For Each row As DataRow In table.Rows
                If row.RowState <> DataRowState.Deleted AndAlso Not IsDBNull(row(timeColumn)) AndAlso Not IsDBNull(row(valueColumn)) Then
                    Points.Add(New KeyValuePair(Of Date, Double)(CDate(row(timeColumn)), CDbl(row(valueColumn))))
                End If
            Next
            Points.Sort(Function(a, b) a.Key.CompareTo(b.Key))
        End Sub
    End Class

    Public Class ChartArea
        Public ReadOnly Property Axes As New List(Of AxisItem)
        Public Property Bounds As Rectangle
        Public Property BoundsMeasureType As MeasureType = MeasureType.Pixels
    End Class

    Public Class ChartLayerAppearance
        Private _chartType As ChartType
        Public Property ChartTypeAppearance As Object
        Public ReadOnly Property Series As New List(Of NumericTimeSeries)
        Public Property AxisX As AxisItem
        Public Property AxisY As AxisItem
        Public Property AxisY2 As AxisItem
        Public Property ChartArea As ChartArea

        Public Property ChartType As ChartType
            Get
                Return _chartType
            End Get
            Set(value As ChartType)
                _chartType = value
                If value = ChartType.LineChart AndAlso TypeOf ChartTypeAppearance IsNot LineChartAppearance Then ChartTypeAppearance = New LineChartAppearance
            End Set
        End Property
    End Class

    Public Class CompositeLegend
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public Property Bounds As Rectangle
        Public Property BoundsMeasureType As MeasureType = MeasureType.Pixels
        Public ReadOnly Property ChartLayers As New List(Of ChartLayerAppearance)
    End Class

    Public Class CompositeAppearance
        Public ReadOnly Property Series As New List(Of NumericTimeSeries)
        Public ReadOnly Property ChartAreas As New List(Of ChartArea)
        Public ReadOnly Property ChartLayers As New List(Of ChartLayerAppearance)
        Public ReadOnly Property Legends As New List(Of CompositeLegend)
    End Class

End Namespace
