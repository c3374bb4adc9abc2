' Shows and edits the measurement points of one object and charts their readings. LoadData sets
' the object and calls loadGrid, which fills the point list and the lookup combos; a row click
' runs loadMeasurePoint, which fills the editor, sets the measurement type and calls
' refreshMeasurements. refreshMeasurements turns the chosen period kind, count and date into a
' window kept in _startDate and _endDate, loads the readings into ListCtrl2 and calls
' refreshChart, which draws only for type 5 by reading ListCtrl2 back and querying the
' neighbouring periods for overlay lines. btnSave writes the editor to a new or existing record
' and reloads the grid on that record, while the chart controls call refreshMeasurements again.
Imports BelmeDex.Shared.Library.Extensions
Imports BelmeDex.Win.Tools
Imports Infragistics.UltraChart.Shared.Styles
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.UltraChart.Data.Series
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.UltraChart.Data


Public Class ObjectMeasureCtrl

    ''' <summary>
    ''' Object whose points are listed; LoadData compares against it to detect a change of object,
    ''' and btnSave stores it in FLD003 of new records.
    ''' </summary>
    Private _objectKey As Integer
    ''' <summary>
    ''' KEYID of the current point in TAB026, also used as FLD003 filter on TAB027 readings; 0 means
    ''' no point is loaded, and btnSave then adds a new record.
    ''' </summary>
    Private _key As Integer
    Private _sensorId As String
    Private _objectId As String
    ''' <summary>
    ''' Taken from FLD008 of the current point, 0 when null; only 5 shows the chart group and draws
    ''' the chart.
    ''' </summary>
    Private _measurementType As Integer
    ''' <summary>
    ''' Window set by refreshMeasurements and read by refreshChart5 for labels and neighbour
    ''' queries, so the chart must follow a refreshMeasurements call.
    ''' </summary>
    Private _startDate As DateTime
    Private _endDate As DateTime
#Region " Load data "
    Private oi As GaldeRia.SAM.Library.IView.ObjectInfo
    ''' <summary>
    ''' While True, row clicks do not load a point into the editor.
    ''' </summary>
    Dim _addMode As Boolean

    Public Sub LoadData(ByVal key As Integer)
        Dim dt As DataTable
        Dim uds As New Infragistics.Win.UltraWinDataSource.UltraDataSource
        ' Only a change of object drops the cached object info and the current point; reloading
        ' the same key keeps _key, so a loaded point stays the save target.
        If _objectKey <> key Then
            _objectKey = key
            oi = Nothing
            _key = 0
        End If

        _addMode = False

        Call loadGrid(key)


        ' The date is set before the chart type because changing the type can fire
        ' cmbChartType_ValueChanged, which then refreshes with this date one year back; that
        ' handler refreshes only once _key > 0.
        dtpChartDate.Value = Today.AddYears(-1)
        ' Selects the fifth entry; refreshMeasurements receives the combo's Value, not this index,
        ' as its period.
        cmbChartType.SelectedIndex = 4
    End Sub

    Private Sub loadGrid(ByVal objectKey As Integer, Optional ByVal measurePointKey As Integer = 0)

        Dim dt As DataTable = Nothing

        ' Detached while the list reloads and GotoKeyID moves the row, so loading does not reach
        ' loadMeasurePoint through a row click; it is called directly below instead.
        RemoveHandler ListCtrl1.RowClicked, AddressOf ListCtrl1_RowClicked

        ' Right joins keep points that have no pump, kind or unit. The WHERE accepts points linked
        ' through a pump whose FLD019 is the object, or directly through FLD003, so points added
        ' by btnSave, which set FLD003, are listed.
        ListCtrl1.LoadList("SELECT TAB026.KEYID AS KEYID, TAB026.FLD_ID AS [Meter], TAB134.FLD_OM AS [Soort], " & _
                                  "TAB017.FLD_OM AS [Pomp], TAB026.FLD004 AS [Opnamedatum], TAB026.FLD006 AS [Waarde], " & _
                                  "TAB015.FLD_OM AS [Eenheid] " & _
                           "FROM TAB015 RIGHT JOIN (TAB017 RIGHT JOIN (TAB134 RIGHT JOIN TAB026 " & _
                                                                      "ON TAB134.KEYID = TAB026.FLD008) " & _
                                                            "ON TAB017.KEYID = TAB026.FLD002) " & _
                                        "ON TAB015.KEYID = TAB026.FLD005 " & _
                           "WHERE (TAB017.FLD019 = " & objectKey & " OR TAB026.FLD003 = " & objectKey & ")", "XTBU020")

        ' Pump choices are limited to this object's pumps, with the same FLD019 filter as the
        ' list; sensor kinds and units below are not filtered.
        If Main.SW.GetDataDB(dt, _
                              String.Format("SELECT KEYID, FLD_OM FROM TAB017 WHERE FLD019 = {0}", objectKey), _
                              "TAB017") Then

            cmbPump.DataSource = dt
            cmbPump.ValueMember = "KEYID"
            cmbPump.DisplayMember = "FLD_OM"
        End If

        dt = Nothing
        If Main.SW.GetDataDB(dt, _
                              String.Format("SELECT KEYID, FLD_OM FROM TAB134"), _
                              "TAB134") Then

            cmbSensorSoort.DataSource = dt
            cmbSensorSoort.ValueMember = "KEYID"
            cmbSensorSoort.DisplayMember = "FLD_OM"
        End If

        dt = Nothing
        If Main.SW.GetDataDB(dt, _
                              String.Format("SELECT KEYID, FLD_OM FROM TAB015"), _
                              "TAB015") Then

            cmbEenheid.DataSource = dt
            cmbEenheid.ValueMember = "KEYID"
            cmbEenheid.DisplayMember = "FLD_OM"
        End If

        ' After a save the saved point is selected and reloaded into the editor; with the default
        ' 0 nothing is selected and the editor keeps its values.
        If measurePointKey > 0 Then
            ListCtrl1.GotoKeyID(measurePointKey)
            loadMeasurePoint(measurePointKey)
        End If

        AddHandler ListCtrl1.RowClicked, AddressOf ListCtrl1_RowClicked
    End Sub

    ''' <summary>
    ''' Ignored in add mode so a click does not overwrite fields being entered.
    ''' </summary>
    Private Sub ListCtrl1_RowClicked(ByVal sender As Object, ByVal e As ListCtrl.RowClickedEventArgs) Handles ListCtrl1.RowClicked

        If Not _addMode Then
            Call loadMeasurePoint(e.Key)
        End If
    End Sub

    Private Sub loadMeasurePoint(ByVal measurePointKey As Integer)
        Dim dr As DataRow = Nothing

        ' Set before the read, so the chart refresh and a later save use the clicked point even
        ' when the read returns nothing.
        _key = measurePointKey


        If Main.SW.GetDataDB(dr, String.Format("SELECT TAB026.* FROM TAB026 WHERE TAB026.KEYID = {0}", _key), "TAB026") Then

            txtDescription.Value = dr("FLD_OM")

            cmbType.Value = dr("FLD007")

            cmbEenheid.Enabled = True
            txtBeginStand.Enabled = True
            uccDatumBeginStand.Enabled = True

            cmbEenheid.Value = dr("FLD005")
            txtBeginStand.Value = dr("FLU001")
            uccDatumBeginStand.Value = dr("FLU002")

            cmbPump.Value = dr("FLD002")
            cmbSensorSoort.Value = dr("FLD008")
            ' A null sensor kind maps to type 0, which hides the chart group and draws nothing;
            ' the null itself is still given to the combo above.
            If IsDBNull(dr("FLD008")) Then
                setMeasurementType(0)
            Else
                setMeasurementType(dr("FLD008"))
            End If
        End If

        ' Runs whether or not the read succeeded and reuses the current chart controls, so
        ' switching points keeps the chosen period, count and date.
        refreshMeasurements(cmbChartType.Value, nmeChartQuantity.Value, dtpChartDate.Value)

        ' The save button appears only once a point has been loaded.
        btnSave.Visible = True

    End Sub

    Private Sub setMeasurementType(ByVal type As Integer)
        _measurementType = type
        ' Hidden first so moving from a type 5 point to another type hides the group again.
        ebIView.Groups("Chart5").Visible = False
        Select Case _measurementType
            Case 5
                ebIView.Groups("Chart5").Visible = True
        End Select
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim rec As BelmeDex.AldeNor.Library.SWRecord
        Dim msg As String = ""
        Dim savedCursor As System.Windows.Forms.Cursor

        ' Only the description is required; combo and begin-value fields are written as they are,
        ' empty ones included.
        If txtDescription.Value Is Nothing Then
            MsgBox("Omschrijving is een verplicht veld.", MsgBoxStyle.Critical, "Fout bij opslaan")
            Exit Sub
        End If

        savedCursor = Me.Cursor

        rec = Main.SW.GetRecord("TAB026")


        ' With no current point a new record is linked to the object directly through FLD003; an
        ' existing record keeps its FLD003.
        If _key = 0 Then
            rec.Add()
            rec.PutField("FLD003", _objectKey)
        Else
            rec.Load(_key)
        End If

        rec.PutField("FLD_OM", txtDescription.Value)

        rec.PutField("FLD007", cmbType.Value)

        rec.PutField("FLD008", cmbSensorSoort.Value)
        rec.PutField("FLD002", cmbPump.Value)
        rec.PutField("FLD005", cmbEenheid.Value)
        rec.PutField("FLU001", txtBeginStand.Value)
        rec.PutField("FLU002", uccDatumBeginStand.Value)

        ' On failure the message is shown and the editor kept. On success the grid reloads on the
        ' saved KEYID, and loadMeasurePoint stores it in _key, so a new record becomes current and
        ' the next save updates it instead of adding another.
        If Not rec.Save(msg) Then
            MsgBox(msg, MsgBoxStyle.Critical, "Fout bij opslaan")
        Else
            Call loadGrid(_objectKey, rec.GetField("KEYID"))
        End If

        Me.Cursor = savedCursor
    End Sub

#End Region

#Region " Tab History"
    Private Sub uceShowHistory_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sql As String = "SELECT TAB027.KEYID AS KEYID, TAB027.FLD002 as DtDatum, TAB027.FLD001 AS Waarde " & _
                            "FROM TAB027 WHERE TAB027.FLD003 = {0} AND TAB027.FLD002 >= '{1:dd-MM-yyyy}' " & _
                            "ORDER BY TAB027.FLD002 DESC"

        Select Case DirectCast(sender, Infragistics.Win.UltraWinEditors.UltraComboEditor).Value
            Case 0 'Laatste 3 maanden
                sql = String.Format(sql, _key, DateTime.Now.AddDays(-90))

            Case 1 'Laatste 6 maanden
                sql = String.Format(sql, _key, DateTime.Now.AddDays(-180))

            Case 2 'Laatste jaar
                sql = String.Format(sql, _key, DateTime.Now.AddDays(-360))

            Case 3 'Laatste 18 maanden
                sql = String.Format(sql, _key, DateTime.Now.AddDays(-550))
        End Select

    End Sub
#End Region

#Region " Tab Grafiek"

    ''' <summary>
    ''' period is 0 day, 1 week, 2 month, 3 quarter or 4 year; number is how many periods the window
    ''' covers; add shifts the shown date by whole periods, as the prev and next buttons do.
    ''' </summary>
    Private Sub refreshMeasurements(ByVal period As Integer, ByVal number As Integer, ByVal dateToShow As Date, Optional ByVal add As Integer = 0)
        Dim sql As String = ""
        Dim sqlBase As String = ""
        Dim sqlDaily As String
        Dim sqlDetail As String
        Dim dt As DataTable
        dt = Nothing

        ' Averages readings per calendar day through dbo.DateOnly. Placeholder {3} appends an
        ' extra select column: left empty here, filled by refreshChart5 with a shifted dtVirtual
        ' column. n3Baseline carries the same constant in every row, the value also given to the
        ' right-axis label renderer.
        sqlDaily = "SELECT dbo.DateOnly(FLD002) as DtPeilDatum, avg(FLD001) as n3Waarde, 9.855 as n3Baseline {3} " & _
                   "FROM TAB027 WHERE FLD003 = {0} And TAB027.FLD002 >= '{1:dd-MM-yyyy HH:mm:ss}' AND TAB027.FLD002 <= '{2:dd-MM-yyyy HH:mm:ss}' " & _
                   "GROUP BY FLD003, dbo.DateOnly(FLD002) ORDER BY dbo.DateOnly(FLD002)"

        ' Returns every single reading in the window; used for day and week, where daily averages
        ' would leave too few points.
        sqlDetail = "SELECT FLD002 as DtPeilDatum, FLD001 as n3Waarde, 9.855 as n3Baseline {3} " & _
                    "FROM TAB027 WHERE FLD003 = {0} And TAB027.FLD002 >= '{1:dd-MM-yyyy HH:mm:ss}' AND TAB027.FLD002 <= '{2:dd-MM-yyyy HH:mm:ss}' " & _
                    "ORDER BY FLD002"

        ' Each window ends one second before the next boundary so the <= in the queries includes
        ' the whole last period. Example, month with number 2: start 00:00:00 on the 1st of the
        ' shown month, end 23:59:59 on the last day of the following month.
        Select Case period
            Case 0 'Dag
                dateToShow = dateToShow.AddDays(add)
                _startDate = New DateTime(dateToShow.Year, dateToShow.Month, dateToShow.Day)
                ' Example: number 3 gives three whole days starting at midnight of the shown day.
                _endDate = _startDate.AddDays(number).AddSeconds(-1)
                sqlBase = sqlDetail
            Case 1 'Week
                dateToShow = dateToShow.AddDays(7 * add)
                _startDate = dateToShow.WeekStart
                ' The end is the shown week's end plus whole weeks: number 1 keeps that single
                ' week, number 3 adds two more.
                _endDate = dateToShow.WeekEnd.AddDays(7 * (number - 1))
                sqlBase = sqlDetail
            Case 2 'Maand
                dateToShow = dateToShow.AddMonths(add)
                _startDate = New DateTime(dateToShow.Year, dateToShow.Month, 1)
                _endDate = _startDate.AddMonths(number).AddSeconds(-1)
                sqlBase = sqlDaily
            Case 3 'Kwartaal
                dateToShow = dateToShow.AddMonths(3 * add)
                _startDate = dateToShow.QuarterStart
                ' Example: number 2 from the quarter start covers six months.
                _endDate = _startDate.AddMonths(3 * number).AddSeconds(-1)
                sqlBase = sqlDaily
            Case 4 'Jaar
                dateToShow = dateToShow.AddYears(add)
                _startDate = New DateTime(dateToShow.Year, 1, 1)
                _endDate = _startDate.AddYears(number).AddSeconds(-1)
                sqlBase = sqlDaily
        End Select

        ' Written back so the next prev or next click steps on from the shifted date; one click
        ' moves one period even when number is larger.
        dtpChartDate.Value = dateToShow

        ' {3} is empty, so only the three base columns are selected.
        sql = String.Format(sqlBase, _key, _startDate, _endDate, "")

        ' The table goes into ListCtrl2 before the chart is drawn because refreshChart5 reads it
        ' back from ListCtrl2.DataSource.
        If Main.SWLongActions.GetDataDB(dt, sql, "TAB027") Then
            ListCtrl2.LoadDataTable(dt)
            refreshChart(period, sqlBase)
        End If

    End Sub

    Private Sub refreshChart(ByVal period As Integer, ByVal sql As String)
        ' Only type 5 draws; for other types the chart is left as it was.
        Select Case _measurementType
            Case 5
                refreshChart5(period, sql)
        End Select
    End Sub

    ''' <summary>
    ''' Builds a composite line chart with a time X axis, a left value axis and a right axis
    ''' labelled by a custom renderer, then adds the constant baseline, the current period and the
    ''' periods before and after, all laid over the current period's time axis.
    ''' </summary>
    Private Sub refreshChart5(ByVal period As Integer, ByVal sqlBase As String)
        Dim dt As DataTable = ListCtrl2.DataSource

        ' An empty window hides the chart and skips the neighbour queries.
        If dt.Rows.Count = 0 Then
            UltraChart1.Visible = False
            Exit Sub
        Else
            UltraChart1.Visible = True
        End If


        Dim vsDate As String, vcStartDatum As String
        Dim lkXAxisItem As New AxisItem
        '
        '1 Y-as
        Dim lkYAxisItem1 As AxisItem
        '2 Y-as
        Dim lkYAxisItem2 As AxisItem

        With lkXAxisItem
            .OrientationType = Infragistics.UltraChart.Shared.Styles.AxisNumber.X_Axis
            .DataType = Infragistics.UltraChart.Shared.Styles.AxisDataType.Time
            .TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Percentage
            .TickmarkInterval = 1
            .Labels.ItemFormat = CType(4, Infragistics.UltraChart.Shared.Styles.AxisItemLabelFormat)
        End With


        ' Tick spacing and label format follow the period: hours for a day, weekday names for a
        ' week, weeks for a month, every third month for a quarter, months for a year.
        Select Case period
            Case 0 'Dag
                lkXAxisItem.TickmarkIntervalType = Infragistics.UltraChart.Shared.Styles.AxisIntervalType.Hours
                lkXAxisItem.Labels.ItemFormatString = "<ITEM_LABEL: HH:mm>"
            Case 1 'Week
                lkXAxisItem.TickmarkIntervalType = Infragistics.UltraChart.Shared.Styles.AxisIntervalType.Days
                lkXAxisItem.Labels.ItemFormatString = "<ITEM_LABEL: dddd>"
            Case 2 'Maand
                lkXAxisItem.TickmarkIntervalType = Infragistics.UltraChart.Shared.Styles.AxisIntervalType.Weeks
                lkXAxisItem.Labels.ItemFormatString = "<ITEM_LABEL: d MMM>"
            Case 3 'Kwartaal
                lkXAxisItem.TickmarkInterval = 3
                lkXAxisItem.TickmarkIntervalType = Infragistics.UltraChart.Shared.Styles.AxisIntervalType.Months
                lkXAxisItem.Labels.ItemFormatString = "<ITEM_LABEL: MMMM>"
            Case 4 'Jaar
                lkXAxisItem.TickmarkIntervalType = Infragistics.UltraChart.Shared.Styles.AxisIntervalType.Months
                lkXAxisItem.Labels.ItemFormatString = "<ITEM_LABEL: MMM>"
        End Select

        ' Labels are rotated 45 degrees with padding so dense time labels do not overlap.
        lkXAxisItem.Labels.Layout.Padding = 30
        lkXAxisItem.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Custom
        lkXAxisItem.Labels.OrientationAngle = 45
        lkXAxisItem.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.UseCollection

        '
        '1 Y-as
        lkYAxisItem1 = New AxisItem
        With lkYAxisItem1
            .OrientationType = Infragistics.UltraChart.Shared.Styles.AxisNumber.Y_Axis
            .DataType = Infragistics.UltraChart.Shared.Styles.AxisDataType.Numeric
            .Labels.ItemFormatString = "<DATA_VALUE:###,###,##0.000 ->"
            .Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
            .TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
            .TickmarkIntervalType = Infragistics.UltraChart.Shared.Styles.AxisIntervalType.Default
            .TickmarkInterval = 0.5
            .RangeType = Infragistics.UltraChart.Shared.Styles.AxisRangeType.Automatic
            .RangeMin = 0
            .RangeMax = 11
        End With

        '
        '2 Y-as
        lkYAxisItem2 = New AxisItem
        With lkYAxisItem2
            .OrientationType = Infragistics.UltraChart.Shared.Styles.AxisNumber.Y2_Axis
            .DataType = Infragistics.UltraChart.Shared.Styles.AxisDataType.Numeric
            ' Right-axis labels come from the renderer registered under MY_VALUE in LabelHash
            ' below, built with the same constant as the baseline column.
            .Labels.ItemFormatString = "<MY_VALUE>"
            .Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
            .TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
            .TickmarkIntervalType = Infragistics.UltraChart.Shared.Styles.AxisIntervalType.Default
            .TickmarkInterval = 0.5
            .RangeType = Infragistics.UltraChart.Shared.Styles.AxisRangeType.Automatic
            .RangeMin = 0
            .RangeMax = 11
        End With


        ' Used for every data series in the layer below.
        Dim lkLineAppearance As LineAppearance = New LineAppearance
        lkLineAppearance.LineStyle.EndStyle = Infragistics.UltraChart.Shared.Styles.LineCapStyle.Square
        lkLineAppearance.Thickness = 4
        UltraChart1.LineChart.LineAppearances.Add(lkLineAppearance)

        Dim lkLineAppearance2 As LineAppearance = New LineAppearance
        lkLineAppearance2.LineStyle.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
        lkLineAppearance2.Thickness = 3
        lkLineAppearance2.IconAppearance.Icon = CType(3, SymbolIcon)
        lkLineAppearance2.IconAppearance.PE.Fill = Color.Green
        lkLineAppearance2.IconAppearance.PE.Stroke = Color.Green
        UltraChart1.LineChart.LineAppearances.Add(lkLineAppearance2)

        ' Used only for the baseline series.
        Dim lkLineAppearance3 As LineAppearance = New LineAppearance
        lkLineAppearance3.LineStyle.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Solid
        lkLineAppearance3.LineStyle.EndStyle = Infragistics.UltraChart.Shared.Styles.LineCapStyle.Square
        lkLineAppearance3.LineStyle.MidPointAnchors = False
        lkLineAppearance3.LineStyle.StartStyle = Infragistics.UltraChart.Shared.Styles.LineCapStyle.Square
        lkLineAppearance3.Thickness = 3

        UltraChart1.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.CompositeChart

        Dim lkLabelHash As Hashtable = New Hashtable()
        ' The key must match the <MY_VALUE> token in the right axis format string.
        lkLabelHash.Add("MY_VALUE", New MyLabelRenderer(9.855))
        UltraChart1.LabelHash = lkLabelHash


        Dim lkArea As ChartArea = New Infragistics.UltraChart.Resources.Appearance.ChartArea()
        lkArea.Bounds = New System.Drawing.Rectangle(0, 0, 100, 100)
        lkArea.BoundsMeasureType = Infragistics.UltraChart.Shared.Styles.MeasureType.Percentage
        ' Areas, series, layers and legends are each cleared before adding, so repeated refreshes
        ' replace the chart instead of stacking onto it.
        UltraChart1.CompositeChart.ChartAreas.Clear()
        UltraChart1.CompositeChart.ChartAreas.Add(lkArea)
        lkArea.Axes.Clear()
        lkArea.Axes.Add(lkXAxisItem)
        lkArea.Axes.Add(lkYAxisItem1)
        lkArea.Axes.Add(lkYAxisItem2)

        Dim series0 As New NumericTimeSeries()
        series0.Label = "Maaiveld"
        ' The baseline column is the same constant in every row, so this series draws a flat line
        ' across the window.
        series0.DataBind(dt, "DtPeilDatum", "n3BaseLine")

        Dim series1 As New NumericTimeSeries()
        series1.Label = "Waterpeil"
        series1.DataBind(dt, "DtPeilDatum", "n3Waarde")

        ' The current series is named after its period from _startDate, for example week number
        ' plus year for a week.
        Select Case period
            Case 0 'Dag
                series1.Label = String.Format("{0:dd-MM-yyyy}", _startDate)
            Case 1 'Week
                series1.Label = String.Format("Week {1} {0:yyyy}", _startDate, _startDate.WeekNumber)
            Case 2 'Maand
                series1.Label = String.Format("{0:MMM yyyy}", _startDate)
            Case 3 'Kwartaal
                series1.Label = _startDate.FormatQuaterName("qte kwar\taal yyyy")
            Case 4 'Jaar
                series1.Label = String.Format("{0:yyyy}", _startDate)
        End Select

        UltraChart1.CompositeChart.Series.Clear()
        UltraChart1.CompositeChart.Series.Add(series0)

        ' Series and appearances are added to this layer in the same order, so each series gets
        ' the appearance at its position: baseline with lkLineAppearance3 first, then previous,
        ' current and next periods with lkLineAppearance.
        Dim chartLayer As New ChartLayerAppearance()
        chartLayer.ChartType = ChartType.LineChart
        chartLayer.ChartArea = lkArea
        chartLayer.AxisX = lkXAxisItem
        chartLayer.AxisY = lkYAxisItem1
        chartLayer.AxisY2 = lkYAxisItem2
        chartLayer.Series.Add(series0)
        CType(chartLayer.ChartTypeAppearance, LineChartAppearance).LineAppearances.Add(lkLineAppearance3)


        ' Neighbour queries use the window shifted one period back and forward; DATEADD in the
        ' extra column moves each timestamp the opposite way into dtVirtual so those readings land
        ' on the current period's axis. Example, week: the next week is queried 7 days later and
        ' each FLD002 is moved back 7 days.
        Dim vsLegendaStart As String, vsLegenda As String
        Select Case period
            Case 0
                vsDate = String.Format(sqlBase, _key, _startDate.AddDays(1), _endDate.AddDays(1), ", DATEADD(d, -1 ,FLD002) As dtVirtual")
                vsLegenda = String.Format("{0:dd-MM-yyyy}", _startDate.AddDays(1))
                vcStartDatum = String.Format(sqlBase, _key, _startDate.AddDays(-1), _endDate.AddDays(-1), ", DATEADD(d, 1, FLD002) as dtVirtual")
                vsLegendaStart = String.Format("{0:dd-MM-yyyy}", _startDate.AddDays(-1))

            Case 1
                vsDate = String.Format(sqlBase, _key, _startDate.AddDays(7), _endDate.AddDays(7), ", DATEADD(d, -7, FLD002) As dtVirtual")
                vsLegenda = String.Format("Week {1} {0:yyyy}", _startDate.AddDays(7), _startDate.AddDays(7).WeekNumber)
                vcStartDatum = String.Format(sqlBase, _key, _startDate.AddDays(-7), _endDate.AddDays(-7), ", DATEADD(d, 7,  FLD002) as dtVirtual")
                vsLegendaStart = String.Format("Week {1} {0:yyyy}", _startDate.AddDays(-7), _startDate.AddDays(-7).WeekNumber)
            Case 2
                ' Month ends are shifted through the next boundary: adding one second reaches
                ' midnight on the 1st, the month is added, and one second is taken off. A window
                ' ending on the 30th of a 30-day month thus moves to the last second of a
                ' following 31-day month, where AddMonths alone would stop at the 30th.
                vsDate = String.Format(sqlBase, _key, _startDate.AddMonths(1), _endDate.AddSeconds(1).AddMonths(1).AddSeconds(-1), ", DATEADD(month, -1 , dbo.DateOnly(FLD002)) As dtVirtual")
                vsLegenda = String.Format("{0:MMM yyyy}", _startDate.AddMonths(1))
                vcStartDatum = String.Format(sqlBase, _key, _startDate.AddMonths(-1), _endDate.AddSeconds(1).AddMonths(-1).AddSeconds(-1), ", DATEADD(month, 1,  dbo.DateOnly(FLD002)) as dtVirtual")
                vsLegendaStart = String.Format("{0:MMM yyyy}", _startDate.AddMonths(-1))
            Case 3
                vsDate = String.Format(sqlBase, _key, _startDate.AddMonths(3), _endDate.AddSeconds(1).AddMonths(3).AddSeconds(-1), ", DATEADD(q, -1 , dbo.DateOnly(FLD002)) As dtVirtual")
                vsLegenda = _startDate.AddMonths(3).FormatQuaterName("qte kwar\taal yyyy")
                vcStartDatum = String.Format(sqlBase, _key, _startDate.AddMonths(-3), _endDate.AddSeconds(1).AddMonths(-3).AddSeconds(-1), ", DATEADD(q, 1,  dbo.DateOnly(FLD002)) as dtVirtual")
                vsLegendaStart = _startDate.AddMonths(-3).FormatQuaterName("qte kwar\taal yyyy")
            Case 4
                ' A year window ends on the year's last second and shifting by whole years keeps
                ' that, so no boundary step is needed.
                vsDate = String.Format(sqlBase, _key, _startDate.AddYears(1), _endDate.AddYears(1), ", DATEADD(year, -1 , dbo.DateOnly(FLD002)) As dtVirtual")
                vsLegenda = String.Format("{0:yyyy}", _startDate.AddYears(1))
                vcStartDatum = String.Format(sqlBase, _key, _startDate.AddYears(-1), _endDate.AddYears(-1), ", DATEADD(year, 1,  dbo.DateOnly(FLD002)) as dtVirtual")
                vsLegendaStart = String.Format("{0:yyyy}", _startDate.AddYears(-1))

        End Select

        ' The previous period is added before the current series to keep its place in the series
        ' order.
        If vcStartDatum.Length > 0 Then
            If Main.SWLongActions.GetDataDB(dt, vcStartDatum, "TAB027") Then
                Dim lkSerie1 As New NumericTimeSeries()
                lkSerie1.Label = vsLegendaStart
                lkSerie1.DataBind(dt, "DtVirtual", "n3Waarde")

                UltraChart1.CompositeChart.Series.Add(lkSerie1)
                chartLayer.Series.Add(lkSerie1)
                CType(chartLayer.ChartTypeAppearance, LineChartAppearance).LineAppearances.Add(lkLineAppearance)

            End If
        End If

        ' The current period sits between its neighbours in both collections.
        UltraChart1.CompositeChart.Series.Add(series1)

        chartLayer.Series.Add(series1)
        CType(chartLayer.ChartTypeAppearance, LineChartAppearance).LineAppearances.Add(lkLineAppearance)


        If vsDate.Length > 0 Then
            If Main.SWLongActions.GetDataDB(dt, vsDate, "TAB027") Then
                Dim lkSerie2 As New NumericTimeSeries()
                lkSerie2.Label = vsLegenda
                lkSerie2.DataBind(dt, "DtVirtual", "n3Waarde")

                UltraChart1.CompositeChart.Series.Add(lkSerie2)
                chartLayer.Series.Add(lkSerie2)
                CType(chartLayer.ChartTypeAppearance, LineChartAppearance).LineAppearances.Add(lkLineAppearance)
            End If
        End If

        UltraChart1.CompositeChart.ChartLayers.Clear()
        UltraChart1.CompositeChart.ChartLayers.Add(chartLayer)

        UltraChart1.TitleLeft.Text = "tov NAP"
        UltraChart1.TitleLeft.HorizontalAlign = System.Drawing.StringAlignment.Center

        UltraChart1.TitleRight.Text = "tov Maaiveld"
        UltraChart1.TitleRight.HorizontalAlign = System.Drawing.StringAlignment.Center

        UltraChart1.TitleRight.Visible = True
        UltraChart1.TitleLeft.Visible = True

        ' Clears the appearances added to the chart's own LineChart settings above; the composite
        ' layer keeps its own list.
        UltraChart1.LineChart.LineAppearances.Clear()

        ' The legend lists the layer's series by label; its bounds are percentages, placing it in
        ' a strip at the bottom centre.
        Dim compLegend As New CompositeLegend()
        compLegend.ChartLayers.Add(chartLayer)
        compLegend.Bounds = New System.Drawing.Rectangle(30, 93, 40, 5)
        compLegend.BoundsMeasureType = Infragistics.UltraChart.Shared.Styles.MeasureType.Percentage
        compLegend.LabelStyle.HorizontalAlign = System.Drawing.StringAlignment.Center
        compLegend.LabelStyle.VerticalAlign = System.Drawing.StringAlignment.Center

        UltraChart1.CompositeChart.Legends.Clear()
        UltraChart1.CompositeChart.Legends.Add(compLegend)
        ' Applies the areas, layers and legend built above.
        UltraChart1.DataBind()
    End Sub

    Private Sub cmbChartType_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbChartType.ValueChanged
        ' _key > 0 keeps the type change made in LoadData from querying before a point is loaded;
        ' IsNumeric checks the value before it is passed as the period.
        If cmbChartType.Value.ToString.IsNumeric And _key > 0 Then
            refreshMeasurements(cmbChartType.Value, nmeChartQuantity.Value, dtpChartDate.Value)

        End If
    End Sub

    ''' <summary>
    ''' add -1 moves back one period unit: one day, week, month, quarter or year.
    ''' </summary>
    Private Sub btnChartPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChartPrev.Click
        If cmbChartType.Value.ToString.IsNumeric Then
            refreshMeasurements(cmbChartType.Value, nmeChartQuantity.Value, dtpChartDate.Value, -1)

        End If
    End Sub

    ''' <summary>
    ''' add 1 moves forward one period unit.
    ''' </summary>
    Private Sub btnChartNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChartNext.Click
        If cmbChartType.Value.ToString.IsNumeric Then
            refreshMeasurements(cmbChartType.Value, nmeChartQuantity.Value, dtpChartDate.Value, 1)

        End If
    End Sub

    ''' <summary>
    ''' Validated fires after the user leaves the editor, so setting its Value in code does not
    ''' refresh here.
    ''' </summary>
    Private Sub dtpChartDate_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpChartDate.Validated
        If cmbChartType.Value.ToString.IsNumeric Then
            refreshMeasurements(cmbChartType.Value, nmeChartQuantity.Value, dtpChartDate.Value)

        End If
    End Sub

    ''' <summary>
    ''' The quantity editor is limited to 1 to 1000, so "number - 1" in the week end date is
    ''' never negative.
    ''' </summary>
    Private Sub nmeChartQuantity_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nmeChartQuantity.ValueChanged
        If cmbChartType.Value.ToString.IsNumeric Then
            refreshMeasurements(cmbChartType.Value, nmeChartQuantity.Value, dtpChartDate.Value)

        End If
    End Sub
#End Region
End Class
