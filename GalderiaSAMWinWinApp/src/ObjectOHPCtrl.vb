' Builds a per-object panel that shows a multi-year cost projection as a chart and lets an
' authorized user edit the cost and interval of one grid row. LoadData is the entry point: it
' picks the number of years, rebuilds an in-memory table with one decimal column per calendar
' year, wires the grid's summary event and asks the embedded list control to load its rows. As the
' grid computes grand-total summaries, the event handler copies each one into a single "Totaal"
' row of that table. The chart is created only when its explorer-bar group first expands, and it
' binds to the table. Saving an edit writes the record and calls LoadData again, which rebuilds
' the table and re-binds the chart.
Imports Galderia.SAM.Win.WinApp.Main
Imports Infragistics.Win.UltraWinChart
Imports Infragistics.UltraChart.Core.Primitives
Imports Infragistics.UltraChart.Data
Imports Infragistics.UltraChart.Resources
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.UltraChart.Shared
Imports Infragistics.UltraChart.Shared.Styles
Imports Infragistics.UltraChart.Core.Layers
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library.Extensions

Public Class ObjectOHPCtrl

#Region " Declarations "

    ''' <summary>
    ''' Created on the first expansion of the "Chart" group and kept afterwards, so it stays Nothing
    ''' until then and loadChartData skips binding.
    ''' </summary>
    Private ohpChart As UltraChart

    ''' <summary>
    ''' Key of the object whose data is shown; it is reused when the year selection changes and
    ''' after a save.
    ''' </summary>
    Private _objectKey As Integer
    ''' <summary>
    ''' Replaced with a new table on every LoadData call; it holds one row per group, keyed by the
    ''' "Group" column, and one decimal column per projected year.
    ''' </summary>
    Private chartTable As DataTable
    ''' <summary>
    ''' Snapshot of the grid row being edited, taken in loadEdit; btnSave_Click uses the key to load
    ''' the record and compares the original cost and interval to decide which fields to write.
    ''' </summary>
    Private _editKey As Integer
    Private _costs As Decimal
    Private _interval As Integer
    ''' <summary>
    ''' Year count last applied by LoadData, passed back in after a save so the reload keeps the
    ''' user's choice.
    ''' </summary>
    Private _years As Integer

#End Region

    ''' <summary>
    ''' Resets the panel to chart view and reloads everything for the given key; omitting years or
    ''' passing 0 (Nothing for an Integer) falls back to the configured default.
    ''' </summary>
    Public Sub LoadData(ByVal key As Integer, Optional ByVal years As Integer = Nothing)

        ' A Static local keeps its value between calls on this instance, so a call made while a
        ' load is still running returns without doing anything.
        Static loading As Boolean

        If Not loading Then
            loading = True

            ' Every load returns to chart view, which also ends any edit in progress.
            ebObjectOHP.Groups("Edit").Visible = False
            ebObjectOHP.Groups("Chart").Visible = True

            btnSave.Visible = False
            btnEdit.Visible = False
            ' The edit button is hidden first and shown again only when the authorization check
            ' passes, so users without that right never see it.
            If HasWinAuthorizationFromCache(2, "FRA028") Then
                btnEdit.Visible = True
            End If

            If _objectKey <> key Then
                _objectKey = key
            End If

            ' Set OHP Years
            If years = Nothing Then
                ' Reads the admin setting with a fallback of 10 years when SAMConfig.Version is 2
                ' and 5 years otherwise, then converts the returned text to an integer.
                years = GetAdminInfo("OHPYEARS", IIf(SAMConfig.Version = 2, "10", "5"), False).ToInteger
            End If
            ' Selects the toolbar list item whose key matches the year count, so the toolbar shows
            ' the current choice; if no item matches, the previous selection stays as it is.
            For y = 0 To CType(UltraToolbarsManager1.Tools("OHPYears"), Infragistics.Win.UltraWinToolbars.ListTool).ListToolItems.Count - 1
                If CType(UltraToolbarsManager1.Tools("OHPYears"), Infragistics.Win.UltraWinToolbars.ListTool).ListToolItems(y).Key = years Then
                    ' The index is set only when it differs, so an item that is already selected
                    ' is not reassigned.
                    If CType(UltraToolbarsManager1.Tools("OHPYears"), Infragistics.Win.UltraWinToolbars.ListTool).SelectedItemIndex <> y Then
                        CType(UltraToolbarsManager1.Tools("OHPYears"), Infragistics.Win.UltraWinToolbars.ListTool).SelectedItemIndex = y
                    End If
                    Exit For
                End If
            Next
            _years = years

            ' Version 2 hides the year selector and gives the container a fixed height, so the
            ' count stays at whatever LoadData worked out.
            If SAMConfig.Version = 2 Then
                ' Indien versie 2 dan OHP niet tonen
                UltraExplorerBarContainerControl2.Height = 400
                dbtnYears.Visible = False
            End If

            ListObjectOHPCtrl1.Init(SW)

            chartTable = New DataTable
            chartTable.Columns.Add("Group", Type.GetType("System.String"))
            chartTable.PrimaryKey = {chartTable.Columns("Group")}
            ' Adds one column per year from the current year onward, named with the year number;
            ' with a current year Y and years = 5 the columns are "Group", Y, Y+1, Y+2, Y+3 and
            ' Y+4. The handler matches summaries to these columns by header caption.
            For year As Integer = DateTime.Now.Year To DateTime.Now.Year + years - 1
                chartTable.Columns.Add(year.ToString, Type.GetType("System.Decimal"))
            Next
            ' Removing before adding keeps exactly one subscription, because LoadData runs again
            ' on every year change and save and would otherwise attach the handler once more each
            ' time.
            RemoveHandler ListObjectOHPCtrl1.UltraGrid1.SummaryValueChanged, AddressOf UltraGrid1_SummaryValueChanged
            AddHandler ListObjectOHPCtrl1.UltraGrid1.SummaryValueChanged, AddressOf UltraGrid1_SummaryValueChanged

            ' The handler is attached before the grid loads, so grand-total summaries raised while
            ' it loads already land in the new chartTable.
            ListObjectOHPCtrl1.LoadObjectData(_objectKey, years)

            ' Re-binds the chart to the new table if the chart exists; before the first expansion
            ' of the chart group this does nothing, and createChart binds later.
            loadChartData()

            loading = False
        End If

    End Sub

    ''' <summary>
    ''' Builds and styles the chart the first time the chart group expands, then binds it to the
    ''' current table on every call.
    ''' </summary>
    Private Sub createChart()
        ' Both paint elements are created on every call but are used only when the chart is first
        ' built.
        Dim paintElement11 As PaintElement = New PaintElement()
        Dim paintelement1 As PaintElement = New PaintElement()
        If ohpChart Is Nothing Then
            ohpChart = New Infragistics.Win.UltraWinChart.UltraChart
            ' BeginInit and EndInit bracket the property setup, so the chart applies its settings
            ' as one batch rather than after each assignment.
            ohpChart.BeginInit()
            ' Adding the chart to the container makes it part of the control tree, so it is laid
            ' out and disposed together with the panel.
            Me.UltraExplorerBarContainerControl4.Controls.Add(ohpChart)
            With ohpChart
                ' UltraChart1
                .Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                            Or System.Windows.Forms.AnchorStyles.Right), Windows.Forms.AnchorStyles)
                ' Axis
                .Axis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
                paintElement11.ElementType = Infragistics.UltraChart.Shared.Styles.PaintElementType.None
                paintElement11.Fill = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(220, Byte), Integer))
                .Axis.PE = paintElement11
                .Axis.X.Extent = 30
                .Axis.X.Labels.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold)
                .Axis.X.Labels.FontColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(89, Byte), Integer))
                .Axis.X.Labels.HorizontalAlign = StringAlignment.Near
                .Axis.X.Labels.ItemFormatString = "<ITEM_LABEL>"
                .Axis.X.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
                .Axis.X.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
                .Axis.X.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
                .Axis.X.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
                .Axis.X.Labels.SeriesLabels.HorizontalAlign = StringAlignment.Center
                .Axis.X.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
                .Axis.X.Labels.SeriesLabels.VerticalAlign = StringAlignment.Center
                .Axis.X.Labels.SeriesLabels.Visible = False
                .Axis.X.Labels.VerticalAlign = StringAlignment.Center
                .Axis.X.LineColor = System.Drawing.Color.FromArgb(CType(CType(134, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(134, Byte), Integer))
                .Axis.X.LineThickness = 1
                .Axis.X.MajorGridLines.AlphaLevel = CType(255, Byte)
                .Axis.X.MajorGridLines.Color = System.Drawing.Color.Gainsboro
                .Axis.X.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
                .Axis.X.MajorGridLines.Visible = False
                .Axis.X.MinorGridLines.AlphaLevel = CType(255, Byte)
                .Axis.X.MinorGridLines.Color = System.Drawing.Color.LightGray
                .Axis.X.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
                .Axis.X.MinorGridLines.Visible = False
                .Axis.X.TickmarkIntervalType = Infragistics.UltraChart.Shared.Styles.AxisIntervalType.Days
                .Axis.X.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
                .Axis.X.Visible = True
                .Axis.X2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
                .Axis.X2.Labels.FontColor = System.Drawing.Color.Gray
                .Axis.X2.Labels.HorizontalAlign = StringAlignment.Far
                .Axis.X2.Labels.ItemFormatString = "<ITEM_LABEL>"
                .Axis.X2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
                .Axis.X2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
                .Axis.X2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
                .Axis.X2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
                .Axis.X2.Labels.SeriesLabels.HorizontalAlign = StringAlignment.Center
                .Axis.X2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
                .Axis.X2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
                .Axis.X2.Labels.SeriesLabels.VerticalAlign = StringAlignment.Center
                .Axis.X2.Labels.VerticalAlign = StringAlignment.Center
                .Axis.X2.Labels.Visible = False
                .Axis.X2.LineThickness = 1
                .Axis.X2.MajorGridLines.AlphaLevel = CType(255, Byte)
                .Axis.X2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
                .Axis.X2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
                .Axis.X2.MajorGridLines.Visible = True
                .Axis.X2.MinorGridLines.AlphaLevel = CType(255, Byte)
                .Axis.X2.MinorGridLines.Color = System.Drawing.Color.LightGray
                .Axis.X2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
                .Axis.X2.MinorGridLines.Visible = False
                .Axis.X2.TickmarkIntervalType = Infragistics.UltraChart.Shared.Styles.AxisIntervalType.Days
                .Axis.X2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
                .Axis.X2.Visible = False
                .Axis.Y.Extent = 20
                .Axis.Y.Labels.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold)
                .Axis.Y.Labels.FontColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(89, Byte), Integer))
                .Axis.Y.Labels.HorizontalAlign = StringAlignment.Far
                ' Value labels use the format 00.##, so 5 shows as "05" and 12.345 as "12.35".
                .Axis.Y.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
                .Axis.Y.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
                .Axis.Y.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
                .Axis.Y.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
                .Axis.Y.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
                .Axis.Y.Labels.SeriesLabels.FormatString = ""
                .Axis.Y.Labels.SeriesLabels.HorizontalAlign = StringAlignment.Far
                .Axis.Y.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
                .Axis.Y.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
                .Axis.Y.Labels.SeriesLabels.VerticalAlign = StringAlignment.Center
                .Axis.Y.Labels.VerticalAlign = StringAlignment.Center
                .Axis.Y.LineColor = System.Drawing.Color.FromArgb(CType(CType(134, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(134, Byte), Integer))
                .Axis.Y.LineThickness = 1
                .Axis.Y.MajorGridLines.AlphaLevel = CType(255, Byte)
                .Axis.Y.MajorGridLines.Color = System.Drawing.Color.FromArgb(CType(CType(134, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(134, Byte), Integer))
                .Axis.Y.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
                .Axis.Y.MajorGridLines.Visible = True
                .Axis.Y.MinorGridLines.AlphaLevel = CType(255, Byte)
                .Axis.Y.MinorGridLines.Color = System.Drawing.Color.LightGray
                .Axis.Y.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
                .Axis.Y.MinorGridLines.Visible = False
                .Axis.Y.TickmarkInterval = 50.0R
                .Axis.Y.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
                .Axis.Y.Visible = True
                .Axis.Y2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
                .Axis.Y2.Labels.FontColor = System.Drawing.Color.Gray
                .Axis.Y2.Labels.HorizontalAlign = StringAlignment.Near
                .Axis.Y2.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
                .Axis.Y2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
                .Axis.Y2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
                .Axis.Y2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
                .Axis.Y2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
                .Axis.Y2.Labels.SeriesLabels.FormatString = ""
                .Axis.Y2.Labels.SeriesLabels.HorizontalAlign = StringAlignment.Near
                .Axis.Y2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
                .Axis.Y2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.Horizontal
                .Axis.Y2.Labels.SeriesLabels.VerticalAlign = StringAlignment.Center
                .Axis.Y2.Labels.VerticalAlign = StringAlignment.Center
                .Axis.Y2.Labels.Visible = False
                .Axis.Y2.LineThickness = 1
                .Axis.Y2.MajorGridLines.AlphaLevel = CType(255, Byte)
                .Axis.Y2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
                .Axis.Y2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
                .Axis.Y2.MajorGridLines.Visible = True
                .Axis.Y2.MinorGridLines.AlphaLevel = CType(255, Byte)
                .Axis.Y2.MinorGridLines.Color = System.Drawing.Color.LightGray
                .Axis.Y2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
                .Axis.Y2.MinorGridLines.Visible = False
                .Axis.Y2.TickmarkInterval = 50.0R
                .Axis.Y2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
                .Axis.Y2.Visible = False
                .Axis.Z.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
                .Axis.Z.Labels.FontColor = System.Drawing.Color.DimGray
                .Axis.Z.Labels.HorizontalAlign = StringAlignment.Near
                .Axis.Z.Labels.ItemFormatString = ""
                .Axis.Z.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
                .Axis.Z.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
                .Axis.Z.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
                .Axis.Z.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
                .Axis.Z.Labels.SeriesLabels.HorizontalAlign = StringAlignment.Near
                .Axis.Z.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
                .Axis.Z.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
                .Axis.Z.Labels.SeriesLabels.VerticalAlign = StringAlignment.Center
                .Axis.Z.Labels.VerticalAlign = StringAlignment.Center
                .Axis.Z.Labels.Visible = False
                .Axis.Z.LineThickness = 1
                .Axis.Z.MajorGridLines.AlphaLevel = CType(255, Byte)
                .Axis.Z.MajorGridLines.Color = System.Drawing.Color.Gainsboro
                .Axis.Z.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
                .Axis.Z.MajorGridLines.Visible = True
                .Axis.Z.MinorGridLines.AlphaLevel = CType(255, Byte)
                .Axis.Z.MinorGridLines.Color = System.Drawing.Color.LightGray
                .Axis.Z.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
                .Axis.Z.MinorGridLines.Visible = False
                .Axis.Z.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
                .Axis.Z.Visible = False
                .Axis.Z2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
                .Axis.Z2.Labels.FontColor = System.Drawing.Color.Gray
                .Axis.Z2.Labels.HorizontalAlign = StringAlignment.Near
                .Axis.Z2.Labels.ItemFormatString = ""
                .Axis.Z2.Labels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
                .Axis.Z2.Labels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
                .Axis.Z2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
                .Axis.Z2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
                .Axis.Z2.Labels.SeriesLabels.HorizontalAlign = StringAlignment.Near
                .Axis.Z2.Labels.SeriesLabels.Layout.Behavior = Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors.Auto
                .Axis.Z2.Labels.SeriesLabels.Orientation = Infragistics.UltraChart.Shared.Styles.TextOrientation.VerticalLeftFacing
                .Axis.Z2.Labels.SeriesLabels.VerticalAlign = StringAlignment.Center
                .Axis.Z2.Labels.VerticalAlign = StringAlignment.Center
                .Axis.Z2.Labels.Visible = False
                .Axis.Z2.LineThickness = 1
                .Axis.Z2.MajorGridLines.AlphaLevel = CType(255, Byte)
                .Axis.Z2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
                .Axis.Z2.MajorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
                .Axis.Z2.MajorGridLines.Visible = True
                .Axis.Z2.MinorGridLines.AlphaLevel = CType(255, Byte)
                .Axis.Z2.MinorGridLines.Color = System.Drawing.Color.LightGray
                .Axis.Z2.MinorGridLines.DrawStyle = Infragistics.UltraChart.Shared.Styles.LineDrawStyle.Dot
                .Axis.Z2.MinorGridLines.Visible = False
                .Axis.Z2.TickmarkStyle = Infragistics.UltraChart.Shared.Styles.AxisTickStyle.Smart
                .Axis.Z2.Visible = False
                ' Border
                .BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
                .Border.Color = System.Drawing.Color.FromArgb(CType(CType(134, Byte), Integer), CType(CType(134, Byte), Integer), CType(CType(134, Byte), Integer))
                .Border.CornerRadius = 10
                ' ColorModel 
                .ColorModel.AlphaLevel = CType(150, Byte)
                .ColorModel.ColorBegin = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(187, Byte), Integer), CType(CType(98, Byte), Integer))
                .ColorModel.ModelStyle = Infragistics.UltraChart.Shared.Styles.ColorModels.Pie
                .ColorModel.Skin.ApplyRowWise = False
                paintelement1.Fill = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(189, Byte), Integer))
                paintelement1.FillGradientStyle = Infragistics.UltraChart.Shared.Styles.GradientStyle.Vertical
                paintelement1.FillStopColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(145, Byte), Integer))
                paintelement1.Stroke = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(189, Byte), Integer))
                ' The skin holds this one blue gradient paint element.
                .ColorModel.Skin.PEs.AddRange(New Infragistics.UltraChart.Resources.Appearance.PaintElement() {paintelement1})
                ' Legend
                .Legend.BackgroundColor = System.Drawing.Color.Transparent
                .Legend.BorderThickness = 0
                .Legend.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold)
                .Legend.FontColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(89, Byte), Integer))
                ' UltraChart1
                .Location = New System.Drawing.Point(3, 3)
                .Name = "UltraChart1"
                .Size = New System.Drawing.Size(1118, 395)
                .TabIndex = 5
                .Tag = "15"
                ' Tooltips
                .Tooltips.HighlightFillColor = System.Drawing.Color.DimGray
                .Tooltips.HighlightOutlineColor = System.Drawing.Color.DarkGray
            End With

            ' Ends the initialization started by BeginInit once every property is set.
            CType(Me.ohpChart, System.ComponentModel.ISupportInitialize).EndInit()
        End If

        ' Runs on every expansion, not only the first, so the chart always shows the latest table
        ' after a reload.
        loadChartData()

    End Sub

    ''' <summary>
    ''' Points the chart at the current chartTable and binds it; because LoadData replaces the table
    ''' object, this must run after each rebuild for the chart to show new data.
    ''' </summary>
    Private Sub loadChartData()

        If ohpChart IsNot Nothing Then
            ohpChart.DataSource = chartTable
            ' Zero alignment makes the value axis include zero.
            ohpChart.Data.ZeroAligned = True
            ohpChart.DataBind()
        End If

    End Sub

    ''' <summary>
    ''' Copies grand-total summary values from the grid into the chart table, one field per year
    ''' column.
    ''' </summary>
    Private Sub UltraGrid1_SummaryValueChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.SummaryValueChangedEventArgs)

        Dim group As String = ""
        ' Only summaries with no parent row are taken, so group-level subtotals inside the grid
        ' are skipped and just the overall total reaches the chart.
        If e.SummaryValue.ParentRows.ParentRow Is Nothing Then
            ' Grand Total
            group = "Totaal"
            If chartTable.Rows.Find(group) IsNot Nothing Then
                Try
                    ' The target column is the summary's source column header caption, so it only
                    ' works when that caption equals a year column name; any exception is caught
                    ' and ignored, which leaves the table unchanged for captions with no matching
                    ' column.
                    chartTable.Rows.Find(group)(e.SummaryValue.SummarySettings.SourceColumn.Header.Caption) = e.SummaryValue.Value
                Catch ex As Exception
                End Try
            Else
                Try
                    ' The first total creates the "Totaal" row and later totals update it through
                    ' the primary-key lookup above. Because Rows.Add runs before the field is set,
                    ' the row stays in the table even if the assignment fails.
                    chartTable.Rows.Add(group)(e.SummaryValue.SummarySettings.SourceColumn.Header.Caption) = e.SummaryValue.Value
                Catch ex As Exception
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Picking an entry in the year list reloads the whole panel for the same object, with the
    ''' item's value as the new year count.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick

        Select Case e.Tool.Key

            Case "OHPYEARS"
                LoadData(_objectKey, e.ListToolItem.Value)

        End Select

    End Sub

    ''' <summary>
    ''' Switches from chart view to the edit group for the selected grid row; without an active row
    ''' nothing changes.
    ''' </summary>
    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click

        If ListObjectOHPCtrl1.UltraGrid1.ActiveRow Is Nothing Then
            Exit Sub
        End If

        ' Save replaces Edit while editing, and LoadData restores the chart view and button state
        ' after a successful save.
        btnEdit.Visible = False
        btnSave.Visible = True

        ebObjectOHP.Groups("Edit").Visible = True
        ebObjectOHP.Groups("Chart").Visible = False

        loadEdit()

    End Sub

    ''' <summary>
    ''' Keeps the current row's id, cost and interval in fields and copies cost and interval into
    ''' the editors, so btnSave_Click can later write only the values the user changed.
    ''' </summary>
    Private Sub loadEdit()

        ' These values are read from the grid cells and assigned to typed fields, so a row with an
        ' empty cell would fail this conversion.
        _editKey = ListObjectOHPCtrl1.UltraGrid1.ActiveRow.Cells("Id").Value
        _costs = ListObjectOHPCtrl1.UltraGrid1.ActiveRow.Cells("€Kosten").Value
        _interval = ListObjectOHPCtrl1.UltraGrid1.ActiveRow.Cells("Interval").Value

        txtCosts.Value = ListObjectOHPCtrl1.UltraGrid1.ActiveRow.Cells("€Kosten").Value
        txtInterval.Value = ListObjectOHPCtrl1.UltraGrid1.ActiveRow.Cells("Interval").Value

    End Sub

    ''' <summary>
    ''' Loads the edited record, writes only the fields whose editor values differ from the snapshot
    ''' taken in loadEdit, saves, and reloads the panel on success.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        Dim editRec As SWRecord = SW.GetRecord("TAB028", "")
        ' If the record cannot be loaded, nothing is written and the edit view stays open.
        If editRec.Load(_editKey) Then

            ' The interval is written only when it differs from the snapshot and the editor holds
            ' a value.
            If txtInterval.Value <> _interval AndAlso txtInterval.Value IsNot Nothing Then
                editRec.PutField("FLU009", txtInterval.Value)
            End If

            If txtCosts.Value <> _costs Then
                editRec.PutField("FLU006", txtCosts.Value)
                ' A changed cost also updates FLU007: a cost of 0 clears it, and any other cost
                ' stores the current year as text.
                If txtCosts.Value = 0 Then
                    editRec.PutField("FLU007", "")
                Else
                    editRec.PutField("FLU007", Date.Now.Year.ToString)
                End If
            End If

            With editRec
                Dim __ErrMsg As String = ""
                ' On a failed save the error text is discarded and the edit view stays open; on
                ' success LoadData with the saved key and year count rebuilds the table, refreshes
                ' the grid and returns to chart view.
                If .Save(__ErrMsg) Then
                    LoadData(_objectKey, _years)
                End If
            End With

        End If

    End Sub

    ''' <summary>
    ''' The chart is built lazily, when the user first opens the "Chart" group; later expansions
    ''' only re-bind it through createChart.
    ''' </summary>
    Private Sub ebObjectOHP_GroupExpanding(sender As Object, e As Infragistics.Win.UltraWinExplorerBar.CancelableGroupEventArgs) Handles ebObjectOHP.GroupExpanding

        Select Case e.Group.Key
            Case "Chart"
                createChart()
        End Select

    End Sub

End Class
