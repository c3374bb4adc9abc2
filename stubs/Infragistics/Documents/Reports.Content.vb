' Stand-in for the Infragistics.Documents.Reports.Report.Section, .Shapes, .Table and .Text
' namespaces (Infragistics Documents, not to be had here): the interfaces that the report classes
' use, and the classes behind them that keep what was added for ReportLayout.vb to lay out.
Imports Infragistics.Documents.Reports.Graphics
Imports Infragistics.Documents.Reports.Report.Section
Imports Infragistics.Documents.Reports.Report.Shapes
Imports Infragistics.Documents.Reports.Report.Table
Imports Infragistics.Documents.Reports.Report.Text

Namespace Infragistics.Documents.Reports.Report.Section

    Public Interface ISection
        Property PageSize As PageSize
        ReadOnly Property PageMargins As Margins
        ReadOnly Property PagePaddings As Paddings
        Property PageNumbering As PageNumbering
        Function AddHeader() As ISectionHeader
        Function AddFooter() As ISectionFooter
        Function AddTable() As ITable
        Function AddGap() As IGap
        Function AddText() As IText
    End Interface

    Public Interface ISectionHeader
        Property Height As Single
        Property Repeat As Boolean
        ReadOnly Property Shapes As IShapes
        Function AddText(x As Single, y As Single) As IText
    End Interface

    Public Interface ISectionFooter
        Property Height As Single
        Property Repeat As Boolean
        ReadOnly Property Shapes As IShapes
        Function AddText(x As Single, y As Single) As IText
    End Interface

    Public Enum PageNumberAlignment
        Left
        Center
        Right
    End Enum

    ''' <summary>
    ''' The page number line: Template with [Page #] and [TotalPages], placed against the bottom
    ''' edge of the page and moved by OffsetX and OffsetY.
    ''' </summary>
    Public Class PageNumbering
        Public Property Style As Style
        Public Property Template As String = "[Page #]"
        Public Property OffsetX As Single
        Public Property OffsetY As Single
        Public Property Alignment As PageNumberAlignment = PageNumberAlignment.Right
        Public Property [Continue] As Boolean = True
        Public Property SkipFirst As Boolean
    End Class

End Namespace

Namespace Infragistics.Documents.Reports.Report.Shapes

    Public Interface ILine
        Property Pen As Pen
        Property X1 As Single
        Property Y1 As Single
        Property X2 As Single
        Property Y2 As Single
    End Interface

    Public Interface IShapes
        Function AddLine() As ILine
    End Interface

End Namespace

Namespace Infragistics.Documents.Reports.Report.Table

    Public Interface ITable
        Function AddRow() As ITableRow
        ReadOnly Property Margins As Margins
        ReadOnly Property Header As ITableHeader
        Property Background As Background
        Property Borders As Borders
    End Interface

    Public Interface ITableRow
        Function AddCell() As ITableCell
        Property KeepWithNext As Boolean
        Property KeepSolid As Boolean
    End Interface

    ''' <summary>The header row of a table, drawn at its top and, with Repeat, on every page.</summary>
    Public Interface ITableHeader
        Inherits ITableRow
        Property Repeat As Boolean
    End Interface

    Public Interface ITableCell
        Function AddText() As IText
        Function AddImage(image As Image) As IImage
        Function AddTable() As ITable
        Property Width As Width
        Property Background As Background
        Property Borders As Borders
        ReadOnly Property Paddings As Paddings
        ReadOnly Property Alignment As ContentAlignment
    End Interface

End Namespace

Namespace Infragistics.Documents.Reports.Report.Text

    Public Enum TextAlignment
        Left
        Center
        Right
    End Enum

    Public Enum FontVariant
        None
        Subscript
    End Enum

    Public Interface IText
        Property Style As Style
        Property Alignment As TextAlignment
        Sub AddContent(content As String)
        Sub AddContent(content As String, style As Style)
    End Interface

    Public Class Style
        Public Property Font As Font
        Public Property Brush As Brush
        Public Property FontVariant As FontVariant

        Public Sub New(font As Font, brush As Brush)
            Me.Font = font
            Me.Brush = brush
        End Sub
    End Class

End Namespace

Namespace Infragistics.Documents.Reports.Report

    Friend Class ReportSection
        Implements ISection

        Public Property PageSize As PageSize = PageSizes.A4 Implements ISection.PageSize
        Public ReadOnly Property PageMargins As New Margins Implements ISection.PageMargins
        Public ReadOnly Property PagePaddings As New Paddings Implements ISection.PagePaddings
        Public Property PageNumbering As PageNumbering Implements ISection.PageNumbering
        Public Header As ReportBand
        Public Footer As ReportBand
        ''' <summary>ReportText, ReportTable and ReportGap items in the order they were added.</summary>
        Public ReadOnly Items As New List(Of Object)

        Public Function AddHeader() As ISectionHeader Implements ISection.AddHeader
            Header = New ReportBand
            Return Header
        End Function

        Public Function AddFooter() As ISectionFooter Implements ISection.AddFooter
            Footer = New ReportBand
            Return Footer
        End Function

        Public Function AddTable() As ITable Implements ISection.AddTable
            Return Add(New ReportTable)
        End Function

        Public Function AddGap() As IGap Implements ISection.AddGap
            Return Add(New ReportGap)
        End Function

        Public Function AddText() As IText Implements ISection.AddText
            Return Add(New ReportText)
        End Function

        Private Function Add(Of T)(item As T) As T
            Items.Add(item)
            Return item
        End Function
    End Class

    ''' <summary>A section header or footer: texts and lines placed relative to its top left.</summary>
    Friend Class ReportBand
        Implements ISectionHeader, ISectionFooter, IShapes

        Public Property Height As Single Implements ISectionHeader.Height, ISectionFooter.Height
        Public Property Repeat As Boolean Implements ISectionHeader.Repeat, ISectionFooter.Repeat
        Public ReadOnly Texts As New List(Of KeyValuePair(Of System.Drawing.PointF, ReportText))
        Public ReadOnly Lines As New List(Of ReportLine)

        Public ReadOnly Property Shapes As IShapes Implements ISectionHeader.Shapes, ISectionFooter.Shapes
            Get
                Return Me
            End Get
        End Property

        Public Function AddText(x As Single, y As Single) As IText Implements ISectionHeader.AddText, ISectionFooter.AddText
            Dim text As New ReportText
            Texts.Add(New KeyValuePair(Of System.Drawing.PointF, ReportText)(New System.Drawing.PointF(x, y), text))
            Return text
        End Function

        Public Function AddLine() As ILine Implements IShapes.AddLine
            Dim line As New ReportLine
            Lines.Add(line)
            Return line
        End Function
    End Class

    Friend Class ReportLine
        Implements ILine

        Public Property Pen As Pen = Pens.Black Implements ILine.Pen
        Public Property X1 As Single Implements ILine.X1
        Public Property Y1 As Single Implements ILine.Y1
        Public Property X2 As Single Implements ILine.X2
        Public Property Y2 As Single Implements ILine.Y2
    End Class

    Friend Class ReportGap
        Implements IGap

        Public Property Height As FixedHeight Implements IGap.Height
    End Class

    Friend Class ReportImage
        Implements IImage

        Public ReadOnly Image As Image
        Public Property Width As Width Implements IImage.Width
        Public Property KeepRatio As Boolean Implements IImage.KeepRatio

        Public Sub New(image As Image)
            Me.Image = image
        End Sub
    End Class

    Friend Class ReportText
        Implements IText

        Public Property Style As Style = New Style(New Font("Arial", 10), Brushes.Black) Implements IText.Style
        Public Property Alignment As TextAlignment Implements IText.Alignment
        ''' <summary>The content pieces; a piece without its own style takes the text's Style.</summary>
        Public ReadOnly Runs As New List(Of KeyValuePair(Of String, Style))

        Public Sub AddContent(content As String) Implements IText.AddContent
            AddContent(content, Nothing)
        End Sub

        Public Sub AddContent(content As String, style As Style) Implements IText.AddContent
            Runs.Add(New KeyValuePair(Of String, Style)(If(content, ""), style))
        End Sub
    End Class

    Friend Class ReportTable
        Implements ITable

        Public ReadOnly Property Margins As New Margins Implements ITable.Margins
        Public Property Background As Background Implements ITable.Background
        Public Property Borders As Borders Implements ITable.Borders
        Public HeaderRow As ReportRow
        Public ReadOnly Rows As New List(Of ReportRow)

        Public ReadOnly Property Header As ITableHeader Implements ITable.Header
            Get
                If HeaderRow Is Nothing Then HeaderRow = New ReportRow
                Return HeaderRow
            End Get
        End Property

        Public Function AddRow() As ITableRow Implements ITable.AddRow
            Dim row As New ReportRow
            Rows.Add(row)
            Return row
        End Function
    End Class

    Friend Class ReportRow
        Implements ITableHeader

        Public Property KeepWithNext As Boolean Implements ITableRow.KeepWithNext
        Public Property KeepSolid As Boolean Implements ITableRow.KeepSolid
        Public Property Repeat As Boolean Implements ITableHeader.Repeat
        Public ReadOnly Cells As New List(Of ReportCell)

        Public Function AddCell() As ITableCell Implements ITableRow.AddCell
            Dim cell As New ReportCell
            Cells.Add(cell)
            Return cell
        End Function
    End Class

    Friend Class ReportCell
        Implements ITableCell

        Public Property Width As Width Implements ITableCell.Width
        Public Property Background As Background Implements ITableCell.Background
        Public Property Borders As Borders Implements ITableCell.Borders
        Public ReadOnly Property Paddings As New Paddings Implements ITableCell.Paddings
        Public ReadOnly Property Alignment As New ContentAlignment Implements ITableCell.Alignment
        ''' <summary>ReportText, ReportImage and ReportTable items, stacked from the top.</summary>
        Public ReadOnly Items As New List(Of Object)

        Public Function AddText() As IText Implements ITableCell.AddText
            Dim text As New ReportText
            Items.Add(text)
            Return text
        End Function

        Public Function AddImage(image As Image) As IImage Implements ITableCell.AddImage
            Dim item As New ReportImage(image)
            Items.Add(item)
            Return item
        End Function

        Public Function AddTable() As ITable Implements ITableCell.AddTable
            Dim table As New ReportTable
            Items.Add(table)
            Return table
        End Function
    End Class

End Namespace
