' Stand-in for the grid printing of Infragistics (UltraGridPrintDocument in
' Infragistics.Win.UltraWinGrid, UltraPrintPreviewDialog in Infragistics.Win.Printing), not
' available here: a PrintDocument that prints the grid's visible columns and the rows that show,
' and the WinForms print preview dialog (without a printer: the pages drawn as pictures).
Namespace Infragistics.Win.UltraWinGrid

    Public Class UltraGridPrintDocument
        Inherits System.Drawing.Printing.PrintDocument
        Private _lines As List(Of String())
        Private _columns As List(Of UltraGridColumn)
        Private _next As Integer

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property Grid As UltraGrid

        ''' <summary>Takes the lines to print: the group-by rows' descriptions and the data rows' cell texts.</summary>
        Protected Overrides Sub OnBeginPrint(e As System.Drawing.Printing.PrintEventArgs)
            MyBase.OnBeginPrint(e)
            _lines = New List(Of String())
            _columns = If(Grid Is Nothing, New List(Of UltraGridColumn), Grid.ShownColumns())
            _next = 0
            If Grid IsNot Nothing Then
                AddLines(Grid.Rows)
                If Grid.Rows.SummaryValues.Count > 0 Then
                    _lines.Add(_columns.Select(Function(c) String.Join(" ", Grid.Rows.SummaryValues.Where(Function(v) v.SummarySettings.SourceColumn Is c).Select(Function(v) v.Text))).ToArray())
                End If
            End If
        End Sub

        Private Sub AddLines(rows As RowsCollection)
            For Each r In rows
                If r.IsFilteredOut Then Continue For
                Dim g = TryCast(r, UltraGridGroupByRow)
                If g Is Nothing Then
                    _lines.Add(_columns.Select(Function(c) c.GetText(r.GetValue(c))).ToArray())
                Else
                    _lines.Add({g.DescriptionWithSummaries})
                    AddLines(g.Rows)
                End If
            Next
        End Sub

        ''' <summary>The pages drawn on bitmaps (A4 at 100 dpi, 1 inch margins), for a preview without a printer.</summary>
        Friend Function RenderPages() As List(Of Bitmap)
            Dim pages As New List(Of Bitmap)
            OnBeginPrint(New System.Drawing.Printing.PrintEventArgs())
            Do
                Dim page As New Bitmap(827, 1169)
                Using g = Graphics.FromImage(page)
                    g.Clear(Color.White)
                    Dim e As New System.Drawing.Printing.PrintPageEventArgs(g, New Rectangle(100, 100, 627, 969), New Rectangle(0, 0, 827, 1169), Nothing)
                    OnPrintPage(e)
                    pages.Add(page)
                    If Not e.HasMorePages Then Exit Do
                End Using
            Loop
            Return pages
        End Function

        Protected Overrides Sub OnPrintPage(e As System.Drawing.Printing.PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            Dim bounds = e.MarginBounds
            Dim total = Math.Max(1, _columns.Sum(Function(c) c.Width))
            Dim scale = Math.Min(1.0F, CSng(bounds.Width / total))
            Using font As New Font("Arial", 8.0F), bold As New Font("Arial", 8.0F, FontStyle.Bold)
                Dim lineHeight = font.GetHeight(e.Graphics) + 2
                Dim y As Single = bounds.Top
                Dim x As Single = bounds.Left
                For Each c In _columns
                    e.Graphics.DrawString(c.Header.Caption, bold, Brushes.Black, New RectangleF(x, y, c.Width * scale, lineHeight))
                    x += c.Width * scale
                Next
                y += lineHeight
                e.Graphics.DrawLine(Pens.Black, bounds.Left, y, bounds.Right, y)
                y += 2
                While _next < _lines.Count AndAlso y + lineHeight <= bounds.Bottom
                    Dim line = _lines(_next)
                    x = bounds.Left
                    If line.Length = 1 AndAlso _columns.Count <> 1 Then
                        e.Graphics.DrawString(line(0), bold, Brushes.Black, New RectangleF(x, y, bounds.Width, lineHeight))
                    Else
                        For i = 0 To Math.Min(line.Length, _columns.Count) - 1
                            e.Graphics.DrawString(line(i), font, Brushes.Black, New RectangleF(x, y, _columns(i).Width * scale, lineHeight))
                            x += _columns(i).Width * scale
                        Next
                    End If
                    y += lineHeight
                    _next += 1
                End While
            End Using
            e.HasMorePages = _next < _lines.Count
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.Printing

    ''' <summary>Shows a print document in the WinForms print preview dialog.</summary>
    Public Class UltraPrintPreviewDialog
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property Name As String
        Public Property Document As System.Drawing.Printing.PrintDocument

        ''' <summary>Shows the WinForms preview; without an installed printer (which that preview needs) the
        ''' grid's pages are drawn on bitmaps and shown in a plain form.</summary>
        Public Function ShowDialog(owner As IWin32Window) As DialogResult
            If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0 Then
                Using dlg As New PrintPreviewDialog()
                    dlg.Document = Document
                    Return dlg.ShowDialog(owner)
                End Using
            End If
            Dim pages = DirectCast(Document, Infragistics.Win.UltraWinGrid.UltraGridPrintDocument).RenderPages()
            Using dlg As New Form With {.Text = "Afdrukvoorbeeld", .Size = New Size(900, 700), .StartPosition = FormStartPosition.CenterParent}
                Dim panel As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = SystemColors.AppWorkspace}
                For Each page In pages
                    panel.Controls.Add(New PictureBox With {.Image = page, .Size = page.Size, .Margin = New Padding(10)})
                Next
                dlg.Controls.Add(panel)
                Return dlg.ShowDialog(owner)
            End Using
        End Function

        Public Function ShowDialog() As DialogResult
            Return ShowDialog(Nothing)
        End Function
    End Class

End Namespace

Namespace Infragistics.Win.SupportDialogs.FilterUIProvider

    ''' <summary>Stand-in for the filter dialogs' provider: the grid's own header menu and filter row do the filtering.</summary>
    Public Class UltraGridFilterUIProvider
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub
    End Class

End Namespace
