' Stand-in for the Infragistics UltraChart control (not available here): a plain control that draws,
' with GDI+, the table bound through DataSource and DataBind as columns, lines or a pie (one
' category a row, one series a numeric column), or the time series of its composite layers as
' lines, with value and time axis labels, titles and legends. Other chart settings are kept and
' ignored.
Imports System.Drawing.Drawing2D
Imports System.Text.RegularExpressions
Imports Infragistics.UltraChart.Resources
Imports Infragistics.UltraChart.Resources.Appearance
Imports Infragistics.UltraChart.Shared.Events
Imports Infragistics.UltraChart.Shared.Styles

Namespace Infragistics.Win.UltraWinChart

    Public Class UltraChart
        Inherits Control
        Implements ISupportInitialize

        Private _table As DataTable

        ''' <summary>Raised while drawing when the bound table has no rows or no numeric columns.</summary>
        Public Event InvalidDataReceived As EventHandler(Of ChartDataInvalidEventArgs)

        Public ReadOnly Property Axis As New AxisAppearances
        Public ReadOnly Property ColorModel As New ColorAppearance
        Public ReadOnly Property CompositeChart As New CompositeAppearance
        Public ReadOnly Property Tooltips As New TooltipsAppearance
        Public ReadOnly Property Legend As New LegendAppearance
        Public ReadOnly Property Data As New DataAppearance
        Public ReadOnly Property LineChart As New LineChartAppearance
        Public ReadOnly Property TitleLeft As New TitleAppearance
        Public ReadOnly Property TitleRight As New TitleAppearance
        Public ReadOnly Property Border As New BorderAppearance
        Public ReadOnly Property Effects As New EffectsAppearance
        Public Property ChartType As ChartType = ChartType.ColumnChart
        Public Property DataSource As Object
        ''' <summary>Renderers for the custom tokens of the label format strings, by token name.</summary>
        Public Property LabelHash As Hashtable

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
            BackColor = Color.White
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        ''' <summary>Takes the current DataSource and redraws, and again whenever its rows change.</summary>
        Public Sub DataBind()
            If _table IsNot Nothing Then
                RemoveHandler _table.RowChanged, AddressOf OnRowChanged
                RemoveHandler _table.RowDeleted, AddressOf OnRowChanged
                RemoveHandler _table.TableCleared, AddressOf OnTableCleared
            End If
            _table = BoundTable()
            If _table IsNot Nothing Then
                AddHandler _table.RowChanged, AddressOf OnRowChanged
                AddHandler _table.RowDeleted, AddressOf OnRowChanged
                AddHandler _table.TableCleared, AddressOf OnTableCleared
            End If
            Invalidate()
        End Sub

        Private Sub OnRowChanged(sender As Object, e As DataRowChangeEventArgs)
            Invalidate()
        End Sub

        Private Sub OnTableCleared(sender As Object, e As DataTableClearEventArgs)
            Invalidate()
        End Sub

        Private Function BoundTable() As DataTable
            If TypeOf DataSource Is DataView Then Return DirectCast(DataSource, DataView).Table
            Return TryCast(DataSource, DataTable)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            If Not Axis.BackColor.IsEmpty Then
                Using b As New SolidBrush(Axis.BackColor)
                    g.FillRectangle(b, ClientRectangle)
                End Using
            End If
            If ChartType = ChartType.CompositeChart Then
                For Each layer As ChartLayerAppearance In CompositeChart.ChartLayers
                    DrawLayer(g, layer)
                Next
                For Each lg As CompositeLegend In CompositeChart.Legends
                    Dim names As New List(Of String), colors As New List(Of Color)
                    For Each layer As ChartLayerAppearance In lg.ChartLayers
                        For i As Integer = 0 To layer.Series.Count - 1
                            names.Add(layer.Series(i).Label)
                            colors.Add(ColorModel.ColorOf(i, layer.Series.Count))
                        Next
                    Next
                    DrawLegend(g, Resolve(lg.Bounds, lg.BoundsMeasureType), names, colors, lg.LabelStyle.FontColor)
                Next
            Else
                DrawTable(g)
            End If
            Using p As New Pen(Border.Color)
                g.DrawRectangle(p, 0, 0, Width - 1, Height - 1)
            End Using
        End Sub

        Private Function Resolve(bounds As Rectangle, measure As MeasureType) As Rectangle
            If bounds.IsEmpty Then Return ClientRectangle
            If measure = MeasureType.Pixels Then Return bounds
            Return New Rectangle(Width * bounds.X \ 100, Height * bounds.Y \ 100, Width * bounds.Width \ 100, Height * bounds.Height \ 100)
        End Function

        Private Shared Function IsNumber(column As DataColumn) As Boolean
            Return Type.GetTypeCode(column.DataType) >= TypeCode.SByte AndAlso Type.GetTypeCode(column.DataType) <= TypeCode.Decimal
        End Function

        ''' <summary>The bound table: one category a row (labelled by its first text column), one series a numeric column.</summary>
        Private Sub DrawTable(g As Graphics)
            Dim table As DataTable = BoundTable()
            Dim rows As New List(Of DataRow), numeric As New List(Of DataColumn), labelColumn As DataColumn = Nothing
            If table IsNot Nothing Then
                rows = table.Rows.Cast(Of DataRow).Where(Function(r) r.RowState <> DataRowState.Deleted).ToList()
                numeric = table.Columns.Cast(Of DataColumn).Where(AddressOf IsNumber).ToList()
                labelColumn = table.Columns.Cast(Of DataColumn).FirstOrDefault(Function(c) Not IsNumber(c))
            End If
            If rows.Count = 0 OrElse numeric.Count = 0 Then
                Dim args As New ChartDataInvalidEventArgs
                RaiseEvent InvalidDataReceived(Me, args)
                Using b As New SolidBrush(args.LabelStyle.FontColor), sf As New StringFormat With {.Alignment = args.LabelStyle.HorizontalAlign, .LineAlignment = args.LabelStyle.VerticalAlign}
                    g.DrawString(args.Text, args.LabelStyle.Font, b, ClientRectangle, sf)
                End Using
                Return
            End If
            Dim labels As String() = rows.Select(Function(r, i) If(labelColumn Is Nothing, (i + 1).ToString(), Convert.ToString(r(labelColumn)))).ToArray()
            Dim values(rows.Count - 1, numeric.Count - 1) As Double
            Dim lo As Double = Double.MaxValue, hi As Double = Double.MinValue
            For i As Integer = 0 To rows.Count - 1
                For j As Integer = 0 To numeric.Count - 1
                    values(i, j) = If(IsDBNull(rows(i)(numeric(j))), Double.NaN, CDbl(rows(i)(numeric(j))))
                    If Not Double.IsNaN(values(i, j)) Then lo = Math.Min(lo, values(i, j)) : hi = Math.Max(hi, values(i, j))
                Next
            Next
            If lo > hi Then lo = 0 : hi = 1
            Dim names As List(Of String) = numeric.Select(Function(c) c.ColumnName).ToList()
            Dim colors As List(Of Color) = Enumerable.Range(0, numeric.Count).Select(Function(j) ColorModel.ColorOf(j, numeric.Count)).ToList()

            If ChartType = ChartType.PieChart Then
                DrawPie(g, labels, Enumerable.Range(0, rows.Count).Select(Function(i) values(i, 0)).ToArray())
                Return
            End If

            Dim legendWidth As Integer = 0
            If numeric.Count > 1 AndAlso Legend.Visible Then
                legendWidth = CInt(names.Max(Function(n) g.MeasureString(n, Legend.Font).Width)) + 30
                DrawLegend(g, New Rectangle(Width - legendWidth, 10, legendWidth - 6, Height - 20), names, colors, Legend.FontColor)
            End If
            If Data.ZeroAligned OrElse ChartType = ChartType.ColumnChart Then lo = Math.Min(lo, 0) : hi = Math.Max(hi, 0)
            Dim stepSize As Double = NiceRange(lo, hi)
            Dim xFont As Font = Axis.X.Labels.Font
            Dim plot As Rectangle = PlotArea(g, lo, hi, stepSize, Axis.Y, Nothing, New Rectangle(0, 0, Width - legendWidth, Height), CInt(g.MeasureString("X", xFont).Height) + 8)
            DrawValueAxis(g, plot, lo, hi, stepSize, Axis.Y, True)

            Dim band As Single = CSng(plot.Width / rows.Count)
            For j As Integer = 0 To numeric.Count - 1
                Dim pts As New List(Of PointF)
                For i As Integer = 0 To rows.Count - 1
                    If Double.IsNaN(values(i, j)) Then Continue For
                    Dim y As Single = ValueY(plot, lo, hi, values(i, j)), y0 As Single = ValueY(plot, lo, hi, 0)
                    If ChartType = ChartType.ColumnChart Then
                        Dim w As Single = band * 0.8F / numeric.Count
                        Using b As New SolidBrush(colors(j))
                            g.FillRectangle(b, plot.Left + band * i + band * 0.1F + w * j, Math.Min(y, y0), w, Math.Abs(y0 - y))
                        End Using
                    Else
                        pts.Add(New PointF(plot.Left + band * (i + 0.5F), y))
                    End If
                Next
                If pts.Count > 1 Then
                    Using p As New Pen(colors(j), 2)
                        g.DrawLines(p, pts.ToArray())
                    End Using
                End If
            Next
            If Axis.X.Labels.Visible Then
                Using b As New SolidBrush(Axis.X.Labels.FontColor), sf As New StringFormat With {.Alignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}
                    For i As Integer = 0 To rows.Count - 1
                        g.DrawString(FormatLabel(Axis.X.Labels.ItemFormatString, labels(i), labels(i)), xFont, b, New RectangleF(plot.Left + band * i, plot.Bottom + 4, band, xFont.Height + 4), sf)
                    Next
                End Using
            End If
        End Sub

        Private Sub DrawPie(g As Graphics, labels As String(), values As Double())
            Dim total As Double = values.Where(Function(v) v > 0).Sum()
            Dim colors As List(Of Color) = Enumerable.Range(0, values.Length).Select(Function(i) ColorModel.ColorOf(i, values.Length)).ToList()
            Dim names As List(Of String) = Enumerable.Range(0, values.Length).Select(Function(i) String.Format("{0}: {1:0.##}", labels(i), values(i))).ToList()
            Dim legendWidth As Integer = 0
            If Legend.Visible Then
                legendWidth = CInt(names.Max(Function(n) g.MeasureString(n, Legend.Font).Width)) + 30
                DrawLegend(g, New Rectangle(Width - legendWidth, 10, legendWidth - 6, Height - 20), names, colors, Legend.FontColor)
            End If
            Dim size As Integer = Math.Min(Width - legendWidth, Height) - 20
            If total <= 0 OrElse size <= 0 Then Return
            Dim angle As Single = -90
            For i As Integer = 0 To values.Length - 1
                If values(i) <= 0 Then Continue For
                Dim sweep As Single = CSng(values(i) / total * 360)
                Using b As New SolidBrush(colors(i))
                    g.FillPie(b, 10, (Height - size) \ 2, size, size, angle, sweep)
                End Using
                angle += sweep
            Next
        End Sub

        ''' <summary>One composite layer: its series as lines over a time axis, with a left and an optional right value axis.</summary>
        Private Sub DrawLayer(g As Graphics, layer As ChartLayerAppearance)
            Dim all As List(Of KeyValuePair(Of Date, Double)) = layer.Series.SelectMany(Function(s) s.Points).ToList()
            If all.Count = 0 Then Return
            Dim t0 As Date = all.Min(Function(p) p.Key), t1 As Date = all.Max(Function(p) p.Key)
            Dim lo As Double = all.Min(Function(p) p.Value), hi As Double = all.Max(Function(p) p.Value)
            Dim axisY As AxisAppearance = If(layer.AxisY, Axis.Y)
            If layer.AxisY IsNot Nothing AndAlso layer.AxisY.RangeType = AxisRangeType.Custom Then lo = layer.AxisY.RangeMin : hi = layer.AxisY.RangeMax
            Dim stepSize As Double = NiceRange(lo, hi)
            Dim axisX As AxisAppearance = If(layer.AxisX, Axis.X)
            Dim area As Rectangle = If(layer.ChartArea Is Nothing, ClientRectangle, Resolve(layer.ChartArea.Bounds, layer.ChartArea.BoundsMeasureType))
            If CompositeChart.Legends.Count > 0 Then area.Height -= 30
            Dim bottom As Integer = CInt(g.MeasureString("30-09-2000", axisX.Labels.Font).Width * If(axisX.Labels.Orientation = TextOrientation.Horizontal, 0, 0.75)) + 24
            Dim plot As Rectangle = PlotArea(g, lo, hi, stepSize, axisY, layer.AxisY2, area, bottom)
            DrawValueAxis(g, plot, lo, hi, stepSize, axisY, True)
            If layer.AxisY2 IsNot Nothing Then DrawValueAxis(g, plot, lo, hi, stepSize, layer.AxisY2, False)

            Dim span As Double = Math.Max((t1 - t0).TotalSeconds, 1)
            Dim timeX = Function(t As Date) CSng(plot.Left + (t - t0).TotalSeconds / span * plot.Width)
            DrawTimeAxis(g, plot, t0, t1, axisX, timeX)
            Dim appearances As List(Of LineAppearance) = If(TryCast(layer.ChartTypeAppearance, LineChartAppearance)?.LineAppearances, New List(Of LineAppearance))
            For i As Integer = 0 To layer.Series.Count - 1
                Dim app As LineAppearance = If(i < appearances.Count, appearances(i), New LineAppearance)
                Dim color As Color = ColorModel.ColorOf(i, layer.Series.Count)
                Dim pts As PointF() = layer.Series(i).Points.Select(Function(p) New PointF(timeX(p.Key), ValueY(plot, lo, hi, p.Value))).ToArray()
                Using p As New Pen(color, app.Thickness)
                    If app.LineStyle.DrawStyle = LineDrawStyle.Dot Then p.DashStyle = DashStyle.Dot
                    If app.LineStyle.DrawStyle = LineDrawStyle.Dash Then p.DashStyle = DashStyle.Dash
                    If pts.Length > 1 Then g.DrawLines(p, pts)
                End Using
                If app.IconAppearance.Icon <> SymbolIcon.None Then
                    Using b As New SolidBrush(If(app.IconAppearance.PE.Fill.IsEmpty, color, app.IconAppearance.PE.Fill))
                        For Each pt As PointF In pts
                            DrawIcon(g, b, pt, app.IconAppearance.Icon)
                        Next
                    End Using
                End If
            Next
        End Sub

        Private Shared Sub DrawIcon(g As Graphics, b As Brush, pt As PointF, icon As SymbolIcon)
            Const r As Single = 3.5F
            Select Case icon
                Case SymbolIcon.Square
                    g.FillRectangle(b, pt.X - r, pt.Y - r, 2 * r, 2 * r)
                Case SymbolIcon.Diamond
                    g.FillPolygon(b, {New PointF(pt.X, pt.Y - r), New PointF(pt.X + r, pt.Y), New PointF(pt.X, pt.Y + r), New PointF(pt.X - r, pt.Y)})
                Case SymbolIcon.Triangle
                    g.FillPolygon(b, {New PointF(pt.X, pt.Y - r), New PointF(pt.X + r, pt.Y + r), New PointF(pt.X - r, pt.Y + r)})
                Case Else
                    g.FillEllipse(b, pt.X - r, pt.Y - r, 2 * r, 2 * r)
            End Select
        End Sub

        ''' <summary>The plot rectangle inside <paramref name="area"/>, leaving room for value labels, titles and the time labels.</summary>
        Private Function PlotArea(g As Graphics, lo As Double, hi As Double, stepSize As Double, left As AxisAppearance, right As AxisAppearance, area As Rectangle, bottom As Integer) As Rectangle
            Dim leftWidth As Integer = LabelWidth(g, lo, hi, stepSize, left) + If(TitleLeft.Visible, Font.Height + 6, 0) + 8
            Dim rightWidth As Integer = If(right Is Nothing, 10, LabelWidth(g, lo, hi, stepSize, right) + 8) + If(TitleRight.Visible, Font.Height + 6, 0)
            Dim plot As New Rectangle(area.Left + leftWidth, area.Top + 10, area.Width - leftWidth - rightWidth, area.Height - 10 - bottom)
            If plot.Width < 10 OrElse plot.Height < 10 Then plot = New Rectangle(area.Left, area.Top, Math.Max(area.Width, 10), Math.Max(area.Height, 10))
            DrawTitle(g, TitleLeft, New RectangleF(area.Left, plot.Top, Font.Height + 4, plot.Height), -90)
            DrawTitle(g, TitleRight, New RectangleF(area.Right - Font.Height - 4, plot.Top, Font.Height + 4, plot.Height), 90)
            Return plot
        End Function

        Private Sub DrawTitle(g As Graphics, title As TitleAppearance, rect As RectangleF, angle As Single)
            If Not title.Visible OrElse String.IsNullOrEmpty(title.Text) Then Return
            Dim state As GraphicsState = g.Save()
            g.TranslateTransform(rect.Left + rect.Width / 2, rect.Top + rect.Height / 2)
            g.RotateTransform(angle)
            Using b As New SolidBrush(ForeColor), sf As New StringFormat With {.Alignment = title.HorizontalAlign, .LineAlignment = StringAlignment.Center}
                g.DrawString(title.Text, Font, b, New RectangleF(-rect.Height / 2, -rect.Width / 2, rect.Height, rect.Width), sf)
            End Using
            g.Restore(state)
        End Sub

        Private Function LabelWidth(g As Graphics, lo As Double, hi As Double, stepSize As Double, axis As AxisAppearance) As Integer
            If Not axis.Labels.Visible Then Return 0
            Dim w As Single = 0
            For v As Double = lo To hi + stepSize / 2 Step stepSize
                w = Math.Max(w, g.MeasureString(FormatLabel(axis.Labels.ItemFormatString, v, v), axis.Labels.Font).Width)
            Next
            Return CInt(w)
        End Function

        Private Shared Function ValueY(plot As Rectangle, lo As Double, hi As Double, v As Double) As Single
            Return CSng(plot.Bottom - (v - lo) / (hi - lo) * plot.Height)
        End Function

        ''' <summary>Rounds the value range outwards to a step of 1, 2 or 5 times a power of ten, and returns that step.</summary>
        Private Shared Function NiceRange(ByRef lo As Double, ByRef hi As Double) As Double
            If hi - lo < 0.000000001 Then lo -= 1 : hi += 1
            Dim raw As Double = (hi - lo) / 5
            Dim magnitude As Double = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            Dim n As Double = raw / magnitude
            Dim stepSize As Double = If(n < 1.5, 1, If(n < 3, 2, If(n < 7, 5, 10))) * magnitude
            lo = Math.Floor(lo / stepSize) * stepSize
            hi = Math.Ceiling(hi / stepSize) * stepSize
            Return stepSize
        End Function

        ''' <summary>Value labels at each step on the left or right of the plot, with the grid lines and axis line.</summary>
        Private Sub DrawValueAxis(g As Graphics, plot As Rectangle, lo As Double, hi As Double, stepSize As Double, axis As AxisAppearance, left As Boolean)
            Using grid As New Pen(Color.FromArgb(axis.MajorGridLines.AlphaLevel, axis.MajorGridLines.Color)), b As New SolidBrush(axis.Labels.FontColor),
                  sf As New StringFormat With {.Alignment = If(left, StringAlignment.Far, StringAlignment.Near), .LineAlignment = StringAlignment.Center}
                If axis.MajorGridLines.DrawStyle = LineDrawStyle.Dot Then grid.DashStyle = DashStyle.Dot
                For v As Double = lo To hi + stepSize / 2 Step stepSize
                    Dim y As Single = ValueY(plot, lo, hi, v)
                    If left AndAlso axis.MajorGridLines.Visible Then g.DrawLine(grid, plot.Left, y, plot.Right, y)
                    If axis.Labels.Visible Then g.DrawString(FormatLabel(axis.Labels.ItemFormatString, v, v), axis.Labels.Font, b, If(left, plot.Left - 4, plot.Right + 4), y, sf)
                Next
            End Using
            Using p As New Pen(axis.LineColor, Math.Max(axis.LineThickness, 1))
                g.DrawLine(p, If(left, plot.Left, plot.Right), plot.Top, If(left, plot.Left, plot.Right), plot.Bottom)
                If left Then g.DrawLine(p, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
            End Using
        End Sub

        ''' <summary>Time labels at each interval of the axis' interval type, slanted when the axis says so.</summary>
        Private Sub DrawTimeAxis(g As Graphics, plot As Rectangle, t0 As Date, t1 As Date, axis As AxisAppearance, timeX As Func(Of Date, Single))
            If Not axis.Labels.Visible Then Return
            Dim kind As AxisIntervalType = axis.TickmarkIntervalType
            Dim span As TimeSpan = t1 - t0
            If kind = AxisIntervalType.Default Then kind = If(span.TotalDays < 2, AxisIntervalType.Hours, If(span.TotalDays < 60, AxisIntervalType.Days, If(span.TotalDays < 730, AxisIntervalType.Months, AxisIntervalType.Years)))
            Dim n As Integer = Math.Max(1, CInt(axis.TickmarkInterval))
            Dim approx As Double = Choose(kind, 1 / 24, 1, 7, 30, 365)
            Do While span.TotalDays / (approx * n) > 40
                n *= 2
            Loop
            Dim t As Date = If(kind = AxisIntervalType.Hours, t0.Date.AddHours(t0.Hour), If(kind = AxisIntervalType.Months OrElse kind = AxisIntervalType.Years, New Date(t0.Year, If(kind = AxisIntervalType.Years, 1, t0.Month), 1), t0.Date))
            Dim angle As Integer = If(axis.Labels.Orientation = TextOrientation.Custom, axis.Labels.OrientationAngle, If(axis.Labels.Orientation = TextOrientation.VerticalLeftFacing, 90, 0))
            Using b As New SolidBrush(axis.Labels.FontColor), sf As New StringFormat With {.Alignment = If(angle = 0, StringAlignment.Center, StringAlignment.Far), .LineAlignment = If(angle = 0, StringAlignment.Near, StringAlignment.Center)}, tick As New Pen(axis.LineColor)
                Do While t <= t1
                    If t >= t0 Then
                        Dim x As Single = timeX(t)
                        g.DrawLine(tick, x, plot.Bottom, x, plot.Bottom + 4)
                        Dim state As GraphicsState = g.Save()
                        g.TranslateTransform(x, plot.Bottom + 6)
                        g.RotateTransform(-angle)
                        g.DrawString(FormatLabel(axis.Labels.ItemFormatString, t, t), axis.Labels.Font, b, 0, 0, sf)
                        g.Restore(state)
                    End If
                    Select Case kind
                        Case AxisIntervalType.Hours : t = t.AddHours(n)
                        Case AxisIntervalType.Days : t = t.AddDays(n)
                        Case AxisIntervalType.Weeks : t = t.AddDays(7 * n)
                        Case AxisIntervalType.Months : t = t.AddMonths(n)
                        Case Else : t = t.AddYears(n)
                    End Select
                Loop
            End Using
        End Sub

        Private Shared Sub DrawLegend(g As Graphics, rect As Rectangle, names As List(Of String), colors As List(Of Color), fontColor As Color)
            Dim font As Font = Control.DefaultFont
            Dim wide As Boolean = rect.Width > rect.Height
            Dim x As Single = rect.Left, y As Single = rect.Top
            If wide Then x = rect.Left + (rect.Width - names.Sum(Function(n) g.MeasureString(n, font).Width + 24)) / 2
            Using b As New SolidBrush(fontColor)
                For i As Integer = 0 To names.Count - 1
                    Using sb As New SolidBrush(colors(i))
                        g.FillRectangle(sb, x, y + 2, 12, 10)
                    End Using
                    g.DrawString(names(i), font, b, x + 16, y)
                    If wide Then x += g.MeasureString(names(i), font).Width + 24 Else y += font.Height + 4
                Next
            End Using
        End Sub

        ''' <summary>
        ''' Fills a label format such as "&lt;DATA_VALUE:00.##&gt;" or "&lt;ITEM_LABEL: HH:mm&gt;"; any other
        ''' token is drawn by the IRenderLabel of that name in LabelHash.
        ''' </summary>
        Private Function FormatLabel(format As String, value As Object, item As Object) As String
            If String.IsNullOrEmpty(format) Then format = If(TypeOf value Is Double, "<DATA_VALUE:0.##>", "<ITEM_LABEL>")
            Return Regex.Replace(format, "<([A-Z_0-9]+)(?::([^>]*))?>", Function(m As Match) FormatToken(m.Groups(1).Value, m.Groups(2).Value, value, item)).Trim()
        End Function

        Private Function FormatToken(name As String, format As String, value As Object, item As Object) As String
            Dim v As Object = If(name = "DATA_VALUE", value, If(name = "ITEM_LABEL", item, Nothing))
            If v Is Nothing Then
                Dim renderer As IRenderLabel = If(LabelHash Is Nothing, Nothing, TryCast(LabelHash(name), IRenderLabel))
                If renderer Is Nothing Then Return ""
                Return renderer.ToString(New Hashtable From {{"DATA_VALUE", value}, {"ITEM_LABEL", item}})
            End If
            If format <> "" AndAlso TypeOf v Is IFormattable Then Return DirectCast(v, IFormattable).ToString(format, Nothing)
            Return Convert.ToString(v)
        End Function

    End Class

End Namespace
