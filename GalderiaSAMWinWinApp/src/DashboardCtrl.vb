''' <summary>
''' Fills a tile dashboard when the control loads: each Add method builds a chart, gauge or map
''' control, has it load its own data, wraps it in an UltraTile with close and state-change buttons,
''' and appends it to UltraTilePanel1. Tiles appear in the order the Add calls are made in Load. The
''' SQL for each chart is built here and passed, together with a table name and the caption, to the
''' control's loadData. When a tile changes state, the handler turns chart legends on only in the
''' Large state and re-fits map markers.
''' </summary>
Public Class DashboardCtrl


    Private Sub DashboardCtrl_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim sql As String = "SELECT TOP 10 TBU038.FLD_OM, COUNT(TBU038.KEYID) AS Aantal" _
        & " FROM TBU038" _
        & " WHERE FLD_AD = 8" _
        & " GROUP BY TBU038.FLD_OM" _
        & " ORDER BY COUNT(KEYID) DESC"

        ' The query counts rows per FLD_OM among rows with FLD_AD = 8 and keeps the ten largest
        ' counts, ordered high to low.
        AddBarChartItem("Top 10 meldingen per omschrijving", sql, "TBU038")

        ' The left join keeps TAB033 rows with no matching TAB002 row, so these are counted
        ' together under a NULL FLD_OM group.
        sql = "SELECT TAB002.FLD_OM, COUNT(TAB033.KEYID) AS Aantal" _
        & " FROM TAB033 left join TAB002 on TAB033.FLD006 = TAB002.KEYID " _
        & " GROUP BY TAB002.FLD_OM"
        AddPieChartItem("Aantal voorzieningen per soort", sql, "TAB033")

        ' The same correlated subquery appears both in the select list and in ORDER BY, so a
        ' change to its filter must be made in both places or the ranking and the shown counts
        ' will differ.
        sql = "SELECT Top 10 TAB033.FLD_ID + ' = ' + TAB033.FLD_OM as ID, (select COUNT(TBU038.KEYID) from TBU038 where TBU038.FLU002 < '5' AND TBU038.FLU003 = TAB033.KEYID) AS Aantal " _
        & "FROM TAB033 " _
        & "ORDER BY (select COUNT(TBU038.KEYID) from TBU038 where TBU038.FLU002 < '5' AND TBU038.FLU003 = TAB033.KEYID) desc"

        AddBarChartItem("TOP 10 voorzieningen met meldingen", sql, "TAB033")


        sql = "SELECT COUNT(TBU038.KEYID) AS Aantal" _
        & " FROM TBU038" _
        & " WHERE FLU002 in ('1', '2')"
        ' The query returns a single count row, which the gauge shows as its needle value.
        AddGaugeItem("Aantal openstaande meldingen", sql, "TBU038")

        ' The filter is an SQL condition on TAB033.KEYID that is handed on to the map control.
        AddMapItem("Alle openstaande inspecties op de kaart", "TAB033.KEYID in (select FLU001 from TBU004 where NOT FLU001 IS NULL AND FLU003 in ('1', '4'))")
        ' An empty filter makes AddMapItem call the parameterless loadData, and the returned tile
        ' is put in the Large state right away.
        AddMapItem("Alle voorzieningen op de kaart", "").SetState(Infragistics.Win.Misc.TileState.Large, False)
    End Sub


    Public Function AddMapItem(ByVal caption As String, ByVal filter As String) As Infragistics.Win.Misc.UltraTile
        Dim control As New DashboardMapItem
        ' The filter must not be Nothing, because its Length is read.
        If filter.Length > 0 Then
            control.loadData(filter)
        Else
            control.loadData()
        End If

        Dim itm As Infragistics.Win.Misc.UltraTile = New Infragistics.Win.Misc.UltraTile(caption)
        itm.Settings.ShowCloseButton = Infragistics.Win.DefaultableBoolean.True
        itm.Settings.ShowStateChangeButton = Infragistics.Win.DefaultableBoolean.True
        itm.Control = control
        Me.UltraTilePanel1.Tiles.Add(itm)
        ' Unlike the chart helpers, this returns the tile so the caller can adjust it, as Load
        ' does with SetState.
        Return itm
    End Function
    Public Sub AddBarChartItem(ByVal caption As String, ByVal sql As String, ByVal table As String)
        Dim chart As New DashboardBarChartItem()
        ' The result of loadData is not checked, so the tile is added whether or not loading
        ' succeeded.
        chart.loadData(sql, table, caption)

        Dim itm As Infragistics.Win.Misc.UltraTile = New Infragistics.Win.Misc.UltraTile(caption)
        itm.Settings.ShowCloseButton = Infragistics.Win.DefaultableBoolean.True
        itm.Settings.ShowStateChangeButton = Infragistics.Win.DefaultableBoolean.True
        itm.Control = chart
        Me.UltraTilePanel1.Tiles.Add(itm)
    End Sub
    Public Sub AddPieChartItem(ByVal caption As String, ByVal sql As String, ByVal table As String)
        Dim chart As New DashboardPieChartItem()
        chart.loadData(sql, table, caption)

        Dim itm As Infragistics.Win.Misc.UltraTile = New Infragistics.Win.Misc.UltraTile(caption)
        itm.Settings.ShowCloseButton = Infragistics.Win.DefaultableBoolean.True
        itm.Settings.ShowStateChangeButton = Infragistics.Win.DefaultableBoolean.True
        itm.Control = chart
        Me.UltraTilePanel1.Tiles.Add(itm)
    End Sub
    Public Sub AddGaugeItem(ByVal caption As String, ByVal sql As String, ByVal table As String)
        Dim chart As New DashboardGaugeItem()
        chart.loadData(sql, table, caption)

        Dim itm As Infragistics.Win.Misc.UltraTile = New Infragistics.Win.Misc.UltraTile(caption)
        itm.Settings.ShowCloseButton = Infragistics.Win.DefaultableBoolean.True
        itm.Settings.ShowStateChangeButton = Infragistics.Win.DefaultableBoolean.True
        itm.Control = chart
        Me.UltraTilePanel1.Tiles.Add(itm)
    End Sub

    Private Sub UltraTilePanel1_TileStateChanged(ByVal sender As Object, ByVal e As Infragistics.Win.Misc.TileStateChangedEventArgs) Handles UltraTilePanel1.TileStateChanged
        ' The pie chart shows its legend only while its tile is Large, since smaller tiles leave
        ' less room.
        If TypeOf e.Tile.Control Is DashboardPieChartItem Then
            If e.Tile.State = Infragistics.Win.Misc.TileState.Large Then
                DirectCast(e.Tile.Control, DashboardPieChartItem).Legend = True
            Else
                DirectCast(e.Tile.Control, DashboardPieChartItem).Legend = False
            End If
        End If
        If TypeOf e.Tile.Control Is DashboardBarChartItem Then
            If e.Tile.State = Infragistics.Win.Misc.TileState.Large Then
                DirectCast(e.Tile.Control, DashboardBarChartItem).Legend = True
            Else
                DirectCast(e.Tile.Control, DashboardBarChartItem).Legend = False
            End If
        End If
        ' Both branches re-fit the markers, so the map re-zooms after every state change, because
        ' the tile's size changes.
        If TypeOf e.Tile.Control Is DashboardMapItem Then
            If e.Tile.State = Infragistics.Win.Misc.TileState.Large Then
                DirectCast(e.Tile.Control, DashboardMapItem).ZoomAndCenterMarkers()
            Else
                DirectCast(e.Tile.Control, DashboardMapItem).ZoomAndCenterMarkers()
            End If
        End If
    End Sub
End Class
