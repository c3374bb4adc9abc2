''' <summary>
''' A dashboard tile with a pie chart of the rows of a query (first column the labels, the second
''' the values).
''' </summary>
Public Class DashboardPieChartItem
    Inherits DashboardBarChartItem

    Public Sub New()
        UltraChart1.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.PieChart
    End Sub

End Class
