' Part of the stand-in for Infragistics.Documents.Excel (Infragistics Documents, not to be had
' here): writes a Workbook to a file through the NuGet package NPOI, as BIFF8 (.xls/.xlt) for the
' Excel 97-2003 formats and as OOXML (.xlsx/.xltx) for the Excel 2007 formats.
Imports System.IO
Imports System.IO.Compression
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.XSSF.UserModel

Namespace Infragistics.Documents.Excel

    Friend Class ExcelWriter
        Private ReadOnly book As IWorkbook
        Private ReadOnly normal As CellFormat
        Private ReadOnly styles As New Dictionary(Of String, ICellStyle)

        Private Sub New(workbook As Workbook)
            book = If(IsOpenXml(workbook), DirectCast(New XSSFWorkbook(), IWorkbook), New HSSFWorkbook())
            normal = workbook.Styles.NormalStyle.Format
            Dim defaultFont As IFont = book.GetFontAt(0)
            If Not String.IsNullOrEmpty(normal.Name) Then defaultFont.FontName = normal.Name
            If normal.Height > 0 Then defaultFont.FontHeight = normal.Height
        End Sub

        Public Shared Sub Save(workbook As Workbook, fileName As String)
            Dim writer As New ExcelWriter(workbook)
            For Each sheet As Worksheet In workbook.Worksheets
                writer.WriteSheet(sheet)
            Next
            Using stream As FileStream = File.Create(fileName)
                writer.book.Write(stream)
            End Using
            ' NPOI writes no template: mark the package's main part as one, as Excel expects of an .xltx.
            If workbook.CurrentFormat = WorkbookFormat.Excel2007Template Then
                Using zip As New ZipArchive(File.Open(fileName, FileMode.Open), ZipArchiveMode.Update)
                    Dim entry As ZipArchiveEntry = zip.GetEntry("[Content_Types].xml")
                    Dim types As String
                    Using reader As New StreamReader(entry.Open())
                        types = reader.ReadToEnd()
                    End Using
                    entry.Delete()
                    Using output As New StreamWriter(zip.CreateEntry("[Content_Types].xml").Open())
                        output.Write(types.Replace("spreadsheetml.sheet.main+xml", "spreadsheetml.template.main+xml"))
                    End Using
                End Using
            End If
        End Sub

        Private Shared Function IsOpenXml(workbook As Workbook) As Boolean
            Return workbook.CurrentFormat = WorkbookFormat.Excel2007 OrElse workbook.CurrentFormat = WorkbookFormat.Excel2007Template
        End Function

        Private Sub WriteSheet(sheet As Worksheet)
            Dim target As ISheet = book.CreateSheet(sheet.Name)
            For Each column As KeyValuePair(Of Integer, WorksheetColumn) In sheet.Columns.Items
                If column.Value.Width > 0 Then target.SetColumnWidth(column.Key, Math.Min(column.Value.Width, 255 * 256))
            Next
            For Each row As WorksheetRow In sheet.Rows.Items.Values
                For Each cell As WorksheetCell In row.Cells.Items.Values
                    Dim result As ICell = TargetCell(target, cell.RowIndex, cell.ColumnIndex)
                    If cell.FormulaText IsNot Nothing Then
                        result.SetCellFormula(cell.FormulaText)
                    Else
                        SetValue(result, cell.Value)
                    End If
                    If cell.Format IsNot Nothing OrElse TypeOf cell.Value Is Date Then result.CellStyle = StyleFor(If(cell.Format, New CellFormat), cell.Value)
                Next
            Next
            For Each region As WorksheetMergedCellsRegion In sheet.MergedCellsRegions.Items
                target.AddMergedRegion(New CellRangeAddress(region.FirstRow, region.LastRow, region.FirstColumn, region.LastColumn))
                If region.Value IsNot Nothing Then SetValue(TargetCell(target, region.FirstRow, region.FirstColumn), region.Value)
                Dim style As ICellStyle = StyleFor(region.Format, region.Value)
                For r As Integer = region.FirstRow To region.LastRow
                    For c As Integer = region.FirstColumn To region.LastColumn
                        TargetCell(target, r, c).CellStyle = style
                    Next
                Next
            Next
        End Sub

        Private Shared Function TargetCell(sheet As ISheet, rowIndex As Integer, columnIndex As Integer) As ICell
            Dim row As IRow = If(sheet.GetRow(rowIndex), sheet.CreateRow(rowIndex))
            Return If(row.GetCell(columnIndex), row.CreateCell(columnIndex))
        End Function

        Private Shared Sub SetValue(cell As ICell, value As Object)
            If value Is Nothing OrElse IsDBNull(value) Then
                cell.SetBlank()
            ElseIf TypeOf value Is Boolean Then
                cell.SetCellValue(CBool(value))
            ElseIf TypeOf value Is Date Then
                cell.SetCellValue(CDate(value))
            ElseIf Type.GetTypeCode(value.GetType()) >= TypeCode.SByte AndAlso Type.GetTypeCode(value.GetType()) <= TypeCode.Decimal Then
                cell.SetCellValue(CDbl(value))
            Else
                cell.SetCellValue(value.ToString())
            End If
        End Sub

        ''' <summary>One style for each different format; a date without a format string gets a date format.</summary>
        Private Function StyleFor(format As CellFormat, value As Object) As ICellStyle
            Dim formatString As String = format.FormatString
            If String.IsNullOrEmpty(formatString) AndAlso TypeOf value Is Date Then
                formatString = If(CDate(value).TimeOfDay.Ticks = 0, "dd-mm-yyyy", "dd-mm-yyyy hh:mm")
            End If
            Dim key As String = format.Key() & "|" & formatString
            Dim style As ICellStyle = Nothing
            If styles.TryGetValue(key, style) Then Return style
            style = book.CreateCellStyle()
            Select Case format.Alignment
                Case HorizontalCellAlignment.Left : style.Alignment = HorizontalAlignment.Left
                Case HorizontalCellAlignment.Center : style.Alignment = HorizontalAlignment.Center
                Case HorizontalCellAlignment.Right : style.Alignment = HorizontalAlignment.Right
            End Select
            If format.FillPattern = FillPatternStyle.Solid Then
                style.FillPattern = FillPattern.SolidForeground
                Dim color As System.Drawing.Color = format.FillPatternForegroundColor
                If TypeOf book Is HSSFWorkbook Then
                    style.FillForegroundColor = DirectCast(book, HSSFWorkbook).GetCustomPalette().FindSimilarColor(color.R, color.G, color.B).Indexed
                Else
                    DirectCast(style, XSSFCellStyle).SetFillForegroundColor(New XSSFColor(New Byte() {color.R, color.G, color.B}))
                End If
            End If
            style.BorderTop = Border(format.TopBorderStyle)
            style.BorderBottom = Border(format.BottomBorderStyle)
            style.BorderLeft = Border(format.LeftBorderStyle)
            style.BorderRight = Border(format.RightBorderStyle)
            If Not String.IsNullOrEmpty(formatString) Then style.DataFormat = book.CreateDataFormat().GetFormat(formatString)
            If format.Bold = ExcelDefaultableBoolean.True OrElse format.Height > 0 OrElse Not String.IsNullOrEmpty(format.Name) Then
                Dim font As IFont = book.CreateFont()
                font.FontName = If(String.IsNullOrEmpty(format.Name), book.GetFontAt(0).FontName, format.Name)
                font.FontHeight = If(format.Height > 0, format.Height, book.GetFontAt(0).FontHeight)
                font.IsBold = format.Bold = ExcelDefaultableBoolean.True
                style.SetFont(font)
            End If
            styles(key) = style
            Return style
        End Function

        Private Shared Function Border(lineStyle As CellBorderLineStyle) As BorderStyle
            Return If(lineStyle = CellBorderLineStyle.Thin, BorderStyle.Thin, BorderStyle.None)
        End Function
    End Class

End Namespace
