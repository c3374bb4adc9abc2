''' <summary>
''' A dashboard tile with a bar chart of the rows of a query (first column the labels, the others
''' the values).
''' </summary>
Public Class DashboardBarChartItem
    Inherits UserControl

    Protected ReadOnly UltraChart1 As New Infragistics.Win.UltraWinChart.UltraChart With {.Dock = DockStyle.Fill, .ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.ColumnChart}

    Public Sub New()
        UltraChart1.Legend.Visible = False
        Controls.Add(UltraChart1)
    End Sub

    Public Property Legend As Boolean
        Get
            Return UltraChart1.Legend.Visible
        End Get
        Set(ByVal value As Boolean)
            UltraChart1.Legend.Visible = value
            UltraChart1.Invalidate()
        End Set
    End Property

    Public Function loadData(ByVal sql As String, ByVal table As String, ByVal title As String) As Boolean
        Dim dt As DataTable = Nothing
        Dim strError As String = ""
        If SWLongActions.GetDataDB(dt, sql, table, strError) Then
            UltraChart1.DataSource = dt
            UltraChart1.DataBind()
            Return True
        Else
            MsgBox("Er is een fout opgetreden tijdens het ophalen van het overzicht." & ControlChars.NewLine & "Foutmelding: " & strError, MsgBoxStyle.Critical)
            Return False
        End If
    End Function

End Class
