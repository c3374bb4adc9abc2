' Stand-in for the Infragistics UltraChart enums, the label renderer interface and the invalid data
' event arguments (not available here): the values and members that the program uses.

Namespace Infragistics.UltraChart.Shared.Styles

    ' CompositeChart is 31 because the designer writes CType(31, ChartType) for the composite chart.
    Public Enum ChartType
        ColumnChart = 0
        LineChart = 1
        PieChart = 2
        CompositeChart = 31
    End Enum

    Public Enum LineDrawStyle
        Solid
        Dash
        Dot
    End Enum

    Public Enum TextOrientation
        Horizontal
        VerticalLeftFacing
        Custom
    End Enum

    Public Enum AxisLabelLayoutBehaviors
        None
        Auto
        UseCollection
    End Enum

    Public Enum AxisTickStyle
        Percentage
        DataInterval
        Smart
    End Enum

    Public Enum AxisIntervalType
        [Default]
        Hours
        Days
        Weeks
        Months
        Years
    End Enum

    Public Enum AxisDataType
        Numeric
        [String]
        Time
    End Enum

    Public Enum AxisNumber
        X_Axis
        Y_Axis
        X2_Axis
        Y2_Axis
    End Enum

    Public Enum ColorModels
        CustomLinear
        Pie
    End Enum

    Public Enum LineCapStyle
        Flat
        Square
        Round
    End Enum

    Public Enum PaintElementType
        None
        SolidFill
        Gradient
    End Enum

    Public Enum AxisRangeType
        Automatic
        Custom
    End Enum

    Public Enum MeasureType
        Percentage
        Pixels
    End Enum

    Public Enum GradientStyle
        None
        Horizontal
        Vertical
    End Enum

    ' Custom (4) takes the axis' ItemFormatString, which the meter chart sets after CType(4, ...).
    Public Enum AxisItemLabelFormat
        None
        ItemLabel
        DataValue
        SeriesLabel
        Custom
    End Enum

    Public Enum SymbolIcon
        None
        Circle
        Square
        Diamond
        Triangle
    End Enum

End Namespace

Namespace Infragistics.UltraChart.Shared.Events

    ''' <summary>Raised when the bound data cannot be drawn; the handler sets the text shown instead.</summary>
    Public Class ChartDataInvalidEventArgs
        Inherits EventArgs
        Public Property Text As String = "Geen data"
        Public ReadOnly Property LabelStyle As New Infragistics.UltraChart.Resources.Appearance.LabelStyle
    End Class

End Namespace

Namespace Infragistics.UltraChart.Resources

    ''' <summary>Draws a label: the chart hands the token values (DATA_VALUE, ITEM_LABEL) in the context.</summary>
    Public Interface IRenderLabel
        Function ToString(context As Hashtable) As String
    End Interface

End Namespace
