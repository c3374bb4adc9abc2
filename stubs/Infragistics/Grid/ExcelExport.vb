' Stand-in for the Infragistics grid Excel exporter (Infragistics.Win.UltraWinGrid.ExcelExport), not
' available here: writes the grid's header, group-by rows, data rows (filtered out rows left out)
' and summaries into a Workbook of the Documents.Excel stand-in, raising the exporter's events.
Namespace Infragistics.Win.UltraWinGrid.ExcelExport

    Public Enum BandSpacing
        [Default] = 0
        None = 1
        OneRow = 2
    End Enum

    Public Class ExcelExportInitializeRowEventArgs
        Inherits EventArgs
        Public Sub New(row As UltraGridRow)
            Me.Row = row
        End Sub
        Public ReadOnly Property Row As UltraGridRow
        Public Property TerminateExport As Boolean
        Public Property SkipRow As Boolean
    End Class

    Public Class RowExportedEventArgs
        Inherits EventArgs
        Public Sub New(row As UltraGridRow, worksheet As Worksheet, rowIndex As Integer)
            Me.Row = row
            CurrentWorksheet = worksheet
            CurrentRowIndex = rowIndex
        End Sub
        Public ReadOnly Property Row As UltraGridRow
        Public ReadOnly Property CurrentWorksheet As Worksheet
        ''' <summary>The worksheet row where the next row goes (the exported row is the one above).</summary>
        Public ReadOnly Property CurrentRowIndex As Integer
    End Class

    Public Class SummaryCellExportedEventArgs
        Inherits EventArgs
        Public Sub New(summary As SummaryValue, worksheet As Worksheet, rowIndex As Integer, columnIndex As Integer)
            Me.Summary = summary
            CurrentWorksheet = worksheet
            CurrentRowIndex = rowIndex
            CurrentColumnIndex = columnIndex
        End Sub
        Public ReadOnly Property Summary As SummaryValue
        Public ReadOnly Property CurrentWorksheet As Worksheet
        Public ReadOnly Property CurrentRowIndex As Integer
        Public ReadOnly Property CurrentColumnIndex As Integer
    End Class

    Public Class SummaryRowExportedEventArgs
        Inherits EventArgs
        Public Sub New(worksheet As Worksheet, rowIndex As Integer)
            CurrentWorksheet = worksheet
            CurrentRowIndex = rowIndex
        End Sub
        Public ReadOnly Property CurrentWorksheet As Worksheet
        Public ReadOnly Property CurrentRowIndex As Integer
    End Class

    Public Class UltraGridExcelExporter
        Inherits Component

        Public Event InitializeRow As EventHandler(Of ExcelExportInitializeRowEventArgs)
        Public Event RowExported As EventHandler(Of RowExportedEventArgs)
        Public Event SummaryCellExported As EventHandler(Of SummaryCellExportedEventArgs)
        Public Event SummaryRowExported As EventHandler(Of SummaryRowExportedEventArgs)

        Private _sheet As Worksheet
        Private _columns As List(Of UltraGridColumn)
        Private _row As Integer
        Private _terminated As Boolean

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        ''' <summary>Writes the summaries as SUBTOTAL formulas over their rows instead of as values.</summary>
        Public Property ExportFormulas As Boolean
        Public Property BandSpacing As BandSpacing

        Public Function Export(grid As UltraGrid, format As WorkbookFormat) As Workbook
            Return Export(grid, New Workbook(format))
        End Function

        ''' <summary>Writes the grid into a new worksheet of the workbook: the header on row 0, then the rows that show.</summary>
        Public Function Export(grid As UltraGrid, workbook As Workbook) As Workbook
            _sheet = workbook.Worksheets.Add("Sheet" & (workbook.Worksheets.Count + 1))
            _columns = grid.ShownColumns()
            _terminated = False
            For i = 0 To _columns.Count - 1
                With _sheet.Rows(0).Cells(i)
                    .Value = _columns(i).Header.Caption
                    .CellFormat.Font.Bold = ExcelDefaultableBoolean.True
                End With
                _sheet.Columns(i).Width = _columns(i).Width * 36
            Next
            _row = 1
            ExportRows(grid.Rows)
            If Not _terminated AndAlso grid.Rows.SummaryValues.Count > 0 Then
                WriteSummaries(grid.Rows, _row, 1, _row - 1)
                _row += 1
            End If
            Return workbook
        End Function

        Private Sub ExportRows(rows As RowsCollection)
            For Each r In rows
                If _terminated Then Return
                If r.IsFilteredOut Then Continue For
                Dim g = TryCast(r, UltraGridGroupByRow)
                If g IsNot Nothing Then
                    Dim at = _row
                    _sheet.Rows(at).Cells(0).Value = g.Description
                    _sheet.Rows(at).Cells(0).CellFormat.Font.Bold = ExcelDefaultableBoolean.True
                    WriteSummaries(g.Rows, at, at + 1, at + LineCount(g.Rows))
                    _row += 1
                    ExportRows(g.Rows)
                Else
                    Dim e As New ExcelExportInitializeRowEventArgs(r)
                    RaiseEvent InitializeRow(Me, e)
                    If e.TerminateExport Then
                        _terminated = True
                        Return
                    End If
                    If e.SkipRow Then Continue For
                    For i = 0 To _columns.Count - 1
                        Dim v = r.GetValue(_columns(i))
                        If _columns(i).ValueList IsNot Nothing Then v = _columns(i).GetText(v)
                        If v IsNot Nothing AndAlso Not TypeOf v Is DBNull Then _sheet.Rows(_row).Cells(i).Value = v
                    Next
                    _row += 1
                    RaiseEvent RowExported(Me, New RowExportedEventArgs(r, _sheet, _row))
                End If
            Next
        End Sub

        ''' <summary>The worksheet lines that rows take: the group-by rows and data rows that are not filtered out.</summary>
        Private Shared Function LineCount(rows As RowsCollection) As Integer
            Dim n = 0
            For Each r In rows
                If r.IsFilteredOut Then Continue For
                n += 1
                Dim g = TryCast(r, UltraGridGroupByRow)
                If g IsNot Nothing Then n += LineCount(g.Rows)
            Next
            Return n
        End Function

        ''' <summary>Writes the summaries of rows on a worksheet row, over the worksheet rows first to last (0-based).</summary>
        Private Sub WriteSummaries(rows As RowsCollection, at As Integer, first As Integer, last As Integer)
            For Each sv In rows.SummaryValues
                Dim c = _columns.IndexOf(sv.SummarySettings.SourceColumn)
                If c < 0 Then Continue For
                Dim cell = _sheet.Rows(at).Cells(c)
                If ExportFormulas AndAlso last >= first Then
                    Dim name = ColumnName(c)
                    cell.ApplyFormula(String.Format("=SUBTOTAL({0},{1}{2}:{1}{3})", SubtotalFunction(sv.SummarySettings.SummaryType), name, first + 1, last + 1))
                ElseIf sv.Value IsNot Nothing AndAlso Not TypeOf sv.Value Is DBNull Then
                    cell.Value = sv.Value
                End If
                cell.CellFormat.Font.Bold = ExcelDefaultableBoolean.True
                RaiseEvent SummaryCellExported(Me, New SummaryCellExportedEventArgs(sv, _sheet, at, c))
            Next
            RaiseEvent SummaryRowExported(Me, New SummaryRowExportedEventArgs(_sheet, at))
        End Sub

        Private Shared Function SubtotalFunction(type As SummaryType) As Integer
            Select Case type
                Case SummaryType.Average : Return 1
                Case SummaryType.Count : Return 2
                Case SummaryType.Maximum : Return 4
                Case SummaryType.Minimum : Return 5
                Case Else : Return 9
            End Select
        End Function

        ''' <summary>The letters of a 0-based column index (0 is A, 26 is AA).</summary>
        Private Shared Function ColumnName(index As Integer) As String
            Dim name = ""
            Dim n = index + 1
            While n > 0
                Dim m = (n - 1) Mod 26
                name = ChrW(65 + m) & name
                n = (n - m - 1) \ 26
            End While
            Return name
        End Function
    End Class

End Namespace
