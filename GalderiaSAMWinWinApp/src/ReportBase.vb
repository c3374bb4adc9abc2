' Base class for Infragistics PDF reports. The constructor builds a shared set of text styles and
' an A4 content section with page numbers. Subclasses fill that section by overriding
' CreateReport(key), using the AddCell and AddCells helpers to build bordered table cells.
' PrintReport and PublishReport both call CreateReport before output, so a report is always
' rebuilt for the given key just before it is printed or saved as PDF.
Imports Infragistics.Documents.Reports.Report
Imports Infragistics.Documents.Reports.Report.Text
Imports Infragistics.Documents.Reports.Report.Table
Imports Infragistics.Documents.Reports.Report.Section
Imports Infragistics.Documents.Reports.Graphics
Imports BelmeDex.Shared.Library.Extensions

Public MustInherit Class ReportBase

#Region "fields"

    Private COPYRIGHT As String = String.Format("Copyright © 2010-{0} by GaldeRia systems", DateTime.Now.Year.ToString())
    Private Const PAGE_NUMBER_TEMPLATE As String = "Pagina [Page #] van [TotalPages]"
    Private Const AUTHOR As String = "GaldeRia systems"
    Private Const CREATOR As String = ""

    ''' <summary>
    ''' Shared, so the file name set through ReportFileName on any instance applies to every report.
    ''' </summary>
    Private Shared documentFileNameRoot As String = "Document"
    Private Shared exportFileFormat As FileFormat = FileFormat.PDF
    '
    ' variables for using within this report
    '
    Protected Friend report As New Report
    Protected Friend blackSmallerStyle As Style
    Protected Friend normalStyle As Style
    Protected Friend redSubscriptStyle As Style
    Protected Friend blueStyle As Style
    Protected Friend redStyle As Style
    Protected Friend boldStyle As Style
    Protected Friend blueUnderlineStyle As Style
    Protected Friend blueLargeStyle As Style
    Protected Friend blackLargeStyle As Style
    Protected Friend greenStyle As Style
#End Region

#Region "properties"


    ''' <summary>
    ''' An instance property over a shared field: assigning it on one report renames the output of
    ''' all reports.
    ''' </summary>
    Public Property ReportFileName() As String
        Get
            Return ReportBase.documentFileNameRoot
        End Get
        Set(ByVal value As String)
            ReportBase.documentFileNameRoot = value
        End Set
    End Property
#End Region

#Region "methods"
    ''' <summary>
    ''' default constructor
    ''' </summary>
    ''' <remarks>all initializations take place here</remarks>
    Sub New()
        ' Styles are set up before the section, and both must exist before a subclass's
        ' CreateReport adds content.
        MyBase.New()
        '
        SetupStyles()
        '
        SetupDefaultSection()
    End Sub
#End Region

#Region "abstract methods"
    Public MustOverride Sub CreateReport(ByVal key As Integer)

#End Region

#Region "protected functions"
    ''' <summary>
    ''' Adds a bold caption cell and a normal value cell to the row. width1 is ByRef: when omitted
    ''' or Nothing, it becomes a fixed 110 and the caller's variable receives that width. The value
    ''' cell keeps the table's default width unless width2 is given.
    ''' </summary>
    Friend Sub AddCells(ByRef row As ITableRow, ByVal caption As String, ByVal value As String, Optional ByRef width1 As Width = Nothing, Optional ByRef width2 As Width = Nothing)
        'veld
        Dim cell As ITableCell = Me.AddCell(row)
        If width1 Is Nothing Then
            width1 = New FixedWidth(110)
        End If
        cell.Width = width1
        Dim text As IText = cell.AddText()
        text.Style = boldStyle
        text.AddContent(caption)

        'waarde
        cell = AddCell(row)
        text = cell.AddText()
        text.Style = normalStyle
        text.AddContent(value)
        If Not width2 Is Nothing Then
            cell.Width = width2
        End If
    End Sub

    ''' <summary>
    ''' A width of zero or less leaves mywidth Nothing, so the cell keeps its default width. For
    ''' example, 0 gives no width, while 50 gives FixedWidth(50).
    ''' </summary>
    Friend Function AddCell(ByRef row As ITableRow, ByVal width As Integer) As ITableCell
        Dim mywidth As Width = Nothing
        If width > 0 Then
            mywidth = New FixedWidth(width)
        End If
        Return AddCell(row, mywidth)
    End Function

    Friend Function AddCell(ByRef row As ITableRow, ByRef width As Width) As ITableCell
        ' Every cell gets the same black border, white background and padding, so tables built by
        ' subclasses look uniform.
        Dim cell As ITableCell = row.AddCell
        If Not width Is Nothing Then
            cell.Width = width
        End If
        cell.Borders = New Borders(Pens.Black)
        cell.Background = New Background(Brushes.White)
        cell.Paddings.Horizontal = 3
        cell.Paddings.Bottom = 1
        cell.Paddings.Top = 3
        Return cell
    End Function

    Friend Function AddCell(ByRef row As ITableRow) As ITableCell
        ' The literal 0 selects the Integer overload, which sets no explicit width.
        Return AddCell(row, 0)
    End Function

#End Region

#Region "private methods"
    Private Sub SetupReportInfo(ByVal title As String)
        ' Replaces the whole report, so any content added earlier is discarded.
        ' SetupDefaultSection then points contentSection at a new section of this report.
        report = New Report
        report.Info.Title = title
        report.Info.Author = AUTHOR
        report.Info.Creator = CREATOR
        report.Info.Copyright = COPYRIGHT

        report.Preferences.Printing.PaperSize = Infragistics.Documents.Reports.Report.Preferences.Printing.PaperSize.A4
        report.Preferences.Printing.PaperOrientation = Infragistics.Documents.Reports.Report.Preferences.Printing.PaperOrientation.Portrait
        report.Preferences.Printing.FitToMargins = True
        '
        SetupDefaultSection()
    End Sub

    Private Sub SetupDefaultSection()
        ' default section 
        contentSection = report.AddSection()
        With contentSection
            .PageSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            .PageMargins.All = 35
            '
            .PageNumbering = New PageNumbering
            .PageNumbering.Style = New Style(Fonts.Arial, Brushes.Black)
            .PageNumbering.Template = PAGE_NUMBER_TEMPLATE
            ' SkipFirst is False, so numbering such as "Pagina 1 van 3" also appears on the first
            ' page.
            .PageNumbering.Continue = True
            .PageNumbering.SkipFirst = False
            .PageNumbering.Alignment = PageNumberAlignment.Right
            .PageNumbering.OffsetX = -20
        End With
    End Sub

    Private Sub AddContentToReport(ByVal content As String)
        AddContentToReport(content, normalStyle)
    End Sub

    Private Sub AddContentToReport(ByVal content As String, ByVal style As Style)
        ' default section
        Dim scopeText As IText = contentSection.AddText()
        scopeText.Style = style
        scopeText.AddContent(content)
    End Sub


    ''' <summary>
    ''' opens the standard dialog and sends the report to the selected printer
    ''' </summary>
    Friend Sub PrintReport(ByVal key As Integer)
        Dim printDialog As New System.Windows.Forms.PrintDialog
        ' The report is built only after the user confirms a printer; cancelling does no work.
        If printDialog.ShowDialog() = DialogResult.OK Then
            CreateReport(key)
            report.Print(printDialog.PrinterSettings.PrinterName)
        End If
    End Sub
    ''' <param name="fileName">filename to be used OUTPUT if not provided dialog is started</param>
    Friend Sub PublishReport(ByVal key As Integer, Optional ByVal batchMode As Boolean = False, Optional ByRef fileName As String = "")
        ' The report is built before the file name is settled, so it is generated even if the save
        ' dialog is later cancelled.
        CreateReport(key)
        ' An empty fileName opens a save dialog. A non-empty one is treated as a folder that the
        ' report name and ".PDF" are appended to. Because fileName is ByRef, the caller gets back
        ' the full path.
        If fileName.Length = 0 Then
            Dim dlg As New System.Windows.Forms.SaveFileDialog()
            dlg.FileName = ReportFileName
            dlg.DefaultExt = ".pdf"
            dlg.Filter = "PDF bestand|*.pdf"
            If dlg.ShowDialog() <> DialogResult.Cancel Then
                fileName = dlg.FileName
            End If
        Else
            fileName = fileName.EndWithSlash & ReportFileName & ".PDF"
            ' Removes an existing file of the same name before the new one is written.
            If System.IO.File.Exists(fileName) Then
                System.IO.File.Delete(fileName)
            End If
        End If
        ' Stays empty when the save dialog was cancelled, in which case nothing is published or
        ' opened.
        If fileName.Length > 0 Then
            report.Publish(fileName, ReportBase.exportFileFormat)
            If Not batchMode Then
                Try
                    ' Opens the PDF in the main form's browser, keyed by a timestamp and titled
                    ' with the file name after the last backslash. If that throws, the file is
                    ' opened with the shell's default handler instead.
                    Main.MainForm.OpenBrowser("F" + Date.Now.ToString("yyyyMMddHHmmss"), fileName.GetLastToken("\"c), fileName, False)
                Catch ex As Exception
                    Process.Start(fileName)
                End Try
            End If
        End If
    End Sub

    Private Sub SetupStyles()
        blackSmallerStyle = New Style(New Font("Arial", 8), Brushes.Black)
        normalStyle = New Style(New Font("Arial", 8), Brushes.Black)
        redSubscriptStyle = New Style(New Font("Arial", 10), Brushes.Red)
        redSubscriptStyle.FontVariant = FontVariant.Subscript
        blueStyle = New Style(New Font("Arial", 10), Brushes.Black)
        redStyle = New Style(Fonts.Arial, Brushes.Red)
        boldStyle = New Style(New Font("Arial", 8, FontStyle.Bold), Brushes.Black)
        blueUnderlineStyle = New Style(New Font("Arial", 10, FontStyle.Underline), Brushes.DarkBlue)
        blueLargeStyle = New Style(New Font("Arial", 14), Brushes.Black)
        blackLargeStyle = New Style(New Font("Arial", 14), Brushes.Black)
        greenStyle = New Style(New Font("Arial", 10), Brushes.DarkGreen)
    End Sub
#End Region

#Region "protected variables"
    ''' <summary>
    ''' Target of all report content. It is set by SetupDefaultSection and replaced whenever
    ''' SetupReportInfo creates a new report.
    ''' </summary>
    Protected Friend contentSection As ISection
#End Region

End Class
