' Stand-in for Infragistics.Documents.Excel (Infragistics Documents, not to be had here): a plain
' workbook object model (worksheets, rows, cells with values, formats and formulas, merged regions,
' column widths) that ListOHPCtrl and the grid's Excel exporter fill. Save writes a real .xls/.xlt
' (BIFF8) or .xlsx/.xltx workbook through the NuGet package NPOI (ExcelWriter.vb).
Imports System.Collections.ObjectModel
Imports System.Text.RegularExpressions

Namespace Infragistics.Documents.Excel

    Public Enum WorkbookFormat
        Excel97To2003
        Excel97To2003Template
        Excel2007
        Excel2007Template
    End Enum

    Public Enum CellReferenceMode
        A1
        R1C1
    End Enum

    Public Enum HorizontalCellAlignment
        [Default]
        Left
        Center
        Right
    End Enum

    Public Enum FillPatternStyle
        [Default]
        None
        Solid
    End Enum

    Public Enum CellBorderLineStyle
        [Default]
        None
        Thin
    End Enum

    Public Enum ExcelDefaultableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Interface IWorkbookFont
        Property Bold As ExcelDefaultableBoolean
        ''' <summary>In twips (1/20 point); 0 keeps the workbook's normal height.</summary>
        Property Height As Integer
        Property Name As String
    End Interface

    Public Interface IWorksheetCellFormat
        Property Alignment As HorizontalCellAlignment
        Property FillPattern As FillPatternStyle
        Property FillPatternForegroundColor As System.Drawing.Color
        Property TopBorderStyle As CellBorderLineStyle
        Property BottomBorderStyle As CellBorderLineStyle
        Property LeftBorderStyle As CellBorderLineStyle
        Property RightBorderStyle As CellBorderLineStyle
        Property FormatString As String
        ReadOnly Property Font As IWorkbookFont
    End Interface

    Friend Class CellFormat
        Implements IWorksheetCellFormat, IWorkbookFont

        Public Property Alignment As HorizontalCellAlignment Implements IWorksheetCellFormat.Alignment
        Public Property FillPattern As FillPatternStyle Implements IWorksheetCellFormat.FillPattern
        Public Property FillPatternForegroundColor As System.Drawing.Color Implements IWorksheetCellFormat.FillPatternForegroundColor
        Public Property TopBorderStyle As CellBorderLineStyle Implements IWorksheetCellFormat.TopBorderStyle
        Public Property BottomBorderStyle As CellBorderLineStyle Implements IWorksheetCellFormat.BottomBorderStyle
        Public Property LeftBorderStyle As CellBorderLineStyle Implements IWorksheetCellFormat.LeftBorderStyle
        Public Property RightBorderStyle As CellBorderLineStyle Implements IWorksheetCellFormat.RightBorderStyle
        Public Property FormatString As String Implements IWorksheetCellFormat.FormatString
        Public Property Bold As ExcelDefaultableBoolean Implements IWorkbookFont.Bold
        Public Property Height As Integer Implements IWorkbookFont.Height
        Public Property Name As String Implements IWorkbookFont.Name

        Public ReadOnly Property Font As IWorkbookFont Implements IWorksheetCellFormat.Font
            Get
                Return Me
            End Get
        End Property

        ''' <summary>Tells formats apart, so that equal formats share one style in the saved file.</summary>
        Public Function Key() As String
            Return String.Join("|", Alignment, FillPattern, FillPatternForegroundColor.ToArgb(), TopBorderStyle, BottomBorderStyle,
                               LeftBorderStyle, RightBorderStyle, FormatString, Bold, Height, Name)
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly Property CurrentFormat As WorkbookFormat
        Public ReadOnly Property Worksheets As New WorksheetCollection
        Public ReadOnly Property Styles As New WorkbookStyleCollection

        Public Sub New(format As WorkbookFormat)
            CurrentFormat = format
        End Sub

        ''' <summary>Writes the workbook in its format, whatever the file name's extension.</summary>
        Public Sub Save(fileName As String, Optional saveOptions As Object = Nothing)
            ExcelWriter.Save(Me, fileName)
        End Sub
    End Class

    Public Class WorksheetCollection
        Inherits Collection(Of Worksheet)

        Public Overloads Function Add(name As String) As Worksheet
            Dim sheet As New Worksheet(name)
            Add(sheet)
            Return sheet
        End Function
    End Class

    Public Class WorkbookStyleCollection
        Public ReadOnly Property NormalStyle As New WorkbookStyle
    End Class

    Public Class WorkbookStyle
        Friend ReadOnly Format As New CellFormat

        Public ReadOnly Property StyleFormat As IWorksheetCellFormat
            Get
                Return Format
            End Get
        End Property
    End Class

    Public Class Worksheet
        Public ReadOnly Property Name As String
        Public ReadOnly Property Rows As New WorksheetRowCollection
        Public ReadOnly Property Columns As New WorksheetColumnCollection
        Public ReadOnly Property MergedCellsRegions As New WorksheetMergedCellsRegionCollection

        Friend Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    ''' <summary>The rows of a worksheet; a row is made when it is first asked for.</summary>
    Public Class WorksheetRowCollection
        Friend ReadOnly Items As New SortedDictionary(Of Integer, WorksheetRow)

        Default Public ReadOnly Property Item(index As Integer) As WorksheetRow
            Get
                Dim row As WorksheetRow = Nothing
                If Not Items.TryGetValue(index, row) Then
                    row = New WorksheetRow(index)
                    Items(index) = row
                End If
                Return row
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
    End Class

    Public Class WorksheetRow
        Public ReadOnly Property Cells As WorksheetCellCollection

        Friend Sub New(index As Integer)
            Cells = New WorksheetCellCollection(index)
        End Sub
    End Class

    ''' <summary>The cells of a row; a cell is made when it is first asked for.</summary>
    Public Class WorksheetCellCollection
        Private ReadOnly rowIndex As Integer
        Friend ReadOnly Items As New SortedDictionary(Of Integer, WorksheetCell)

        Friend Sub New(rowIndex As Integer)
            Me.rowIndex = rowIndex
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As WorksheetCell
            Get
                Dim cell As WorksheetCell = Nothing
                If Not Items.TryGetValue(index, cell) Then
                    cell = New WorksheetCell(rowIndex, index)
                    Items(index) = cell
                End If
                Return cell
            End Get
        End Property
    End Class

    Public Class WorksheetCell
        Friend ReadOnly Property RowIndex As Integer
        Friend ReadOnly Property ColumnIndex As Integer
        Friend Format As CellFormat
        ''' <summary>An A1 formula with "," separators, or Nothing.</summary>
        Friend FormulaText As String
        Private cellValue As Object

        Friend Sub New(rowIndex As Integer, columnIndex As Integer)
            Me.RowIndex = rowIndex
            Me.ColumnIndex = columnIndex
        End Sub

        ''' <summary>Setting a value drops a formula.</summary>
        Public Property Value As Object
            Get
                Return cellValue
            End Get
            Set(value As Object)
                cellValue = value
                FormulaText = Nothing
            End Set
        End Property

        Public ReadOnly Property CellFormat As IWorksheetCellFormat
            Get
                If Format Is Nothing Then Format = New CellFormat
                Return Format
            End Get
        End Property

        ''' <summary>Puts an A1 formula such as "=SUM(C2:C9)" in the cell.</summary>
        Public Sub ApplyFormula(formula As String)
            Global.Infragistics.Documents.Excel.Formula.Parse(formula, CellReferenceMode.A1).ApplyTo(Me)
        End Sub
    End Class

    Public Class WorksheetColumnCollection
        Friend ReadOnly Items As New SortedDictionary(Of Integer, WorksheetColumn)

        Default Public ReadOnly Property Item(index As Integer) As WorksheetColumn
            Get
                Dim column As WorksheetColumn = Nothing
                If Not Items.TryGetValue(index, column) Then
                    column = New WorksheetColumn
                    Items(index) = column
                End If
                Return column
            End Get
        End Property
    End Class

    Public Class WorksheetColumn
        ''' <summary>In 1/256 of a character's width; 0 keeps the sheet's default width.</summary>
        Public Property Width As Integer
    End Class

    Public Class WorksheetMergedCellsRegionCollection
        Friend ReadOnly Items As New List(Of WorksheetMergedCellsRegion)

        Public Function Add(firstRow As Integer, firstColumn As Integer, lastRow As Integer, lastColumn As Integer) As WorksheetMergedCellsRegion
            If firstRow < 0 OrElse firstColumn < 0 OrElse lastRow < firstRow OrElse lastColumn < firstColumn Then
                Throw New ArgumentOutOfRangeException(NameOf(firstColumn), "Ongeldig samengevoegd gebied.")
            End If
            Dim region As New WorksheetMergedCellsRegion(firstRow, firstColumn, lastRow, lastColumn)
            Items.Add(region)
            Return region
        End Function
    End Class

    ''' <summary>Merged cells: the value goes in the top left cell, the format on every cell.</summary>
    Public Class WorksheetMergedCellsRegion
        Friend ReadOnly Property FirstRow As Integer
        Friend ReadOnly Property FirstColumn As Integer
        Friend ReadOnly Property LastRow As Integer
        Friend ReadOnly Property LastColumn As Integer
        Public Property Value As Object
        Friend ReadOnly Format As New CellFormat

        Friend Sub New(firstRow As Integer, firstColumn As Integer, lastRow As Integer, lastColumn As Integer)
            Me.FirstRow = firstRow
            Me.FirstColumn = firstColumn
            Me.LastRow = lastRow
            Me.LastColumn = lastColumn
        End Sub

        Public ReadOnly Property CellFormat As IWorksheetCellFormat
            Get
                Return Format
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A formula as the code writes it. In R1C1 mode the references (R5C3, or R[-1]C[2] relative to
    ''' the cell it is applied to) become A1 references, and the Dutch ";" argument separators become
    ''' ","; text between quotes is left as it is.
    ''' </summary>
    Public Class Formula
        Private ReadOnly text As String
        Private ReadOnly mode As CellReferenceMode

        Private Sub New(text As String, mode As CellReferenceMode)
            Me.text = text
            Me.mode = mode
        End Sub

        Public Shared Function Parse(formula As String, mode As CellReferenceMode) As Formula
            If String.IsNullOrWhiteSpace(formula) Then Throw New ArgumentException("Lege formule.", NameOf(formula))
            Return New Formula(formula.Trim().TrimStart("="c), mode)
        End Function

        Public Sub ApplyTo(cell As WorksheetCell)
            Dim parts As String() = text.Split(""""c)
            If mode = CellReferenceMode.R1C1 Then
                For i As Integer = 0 To parts.Length - 1 Step 2
                    parts(i) = Regex.Replace(parts(i), "(?<![A-Za-z0-9_$.])R(\[-?\d+\]|\d+)C(\[-?\d+\]|\d+)(?![A-Za-z0-9_(])",
                                             Function(m) ColumnPart(m.Groups(2).Value, cell.ColumnIndex) & RowPart(m.Groups(1).Value, cell.RowIndex)).Replace(";"c, ","c)
                Next
            End If
            cell.Value = Nothing
            cell.FormulaText = String.Join("""", parts)
        End Sub

        Private Shared Function RowPart(part As String, index As Integer) As String
            If part.StartsWith("[") Then Return CStr(index + 1 + CInt(part.Trim("["c, "]"c)))
            Return "$" & part
        End Function

        Private Shared Function ColumnPart(part As String, index As Integer) As String
            If part.StartsWith("[") Then Return ColumnName(index + 1 + CInt(part.Trim("["c, "]"c)))
            Return "$" & ColumnName(CInt(part))
        End Function

        ''' <summary>The letters of a 1-based column number: 1 is A, 27 is AA.</summary>
        Private Shared Function ColumnName(number As Integer) As String
            Dim name As String = ""
            While number > 0
                name = ChrW(AscW("A"c) + (number - 1) Mod 26) & name
                number = (number - 1) \ 26
            End While
            Return name
        End Function
    End Class

End Namespace
