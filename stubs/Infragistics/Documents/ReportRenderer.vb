' Part of the stand-in for Infragistics.Documents.Reports (Infragistics Documents, not to be had
' here): draws the pages of ReportLayout.vb into a PDF file through the NuGet package PDFsharp, or
' onto a printer through System.Drawing.Printing. Text is measured with PDFsharp; every font
' family is taken from the DejaVu Sans files of the Debian package fonts-dejavu-core, because
' PDFsharp finds no fonts by itself on Linux.
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf
Imports Infragistics.Documents.Reports.Graphics

Namespace Infragistics.Documents.Reports.Report

    Friend Module ReportRenderer

        Public Sub WritePdf(report As Report, pages As List(Of ReportPage), fileName As String)
            Using document As New PdfDocument
                document.Info.Title = If(report.Info.Title, "")
                document.Info.Author = If(report.Info.Author, "")
                document.Info.Creator = If(report.Info.Creator, "")
                If report.Info.Copyright IsNot Nothing Then document.Info.Elements.SetString("/Copyright", report.Info.Copyright)
                For Each page As ReportPage In pages
                    Dim pdfPage As PdfPage = document.AddPage()
                    pdfPage.Width = XUnit.FromPoint(page.Width)
                    pdfPage.Height = XUnit.FromPoint(page.Height)
                    Using g As XGraphics = XGraphics.FromPdfPage(pdfPage)
                        For Each op As DrawOp In page.Ops
                            DrawPdf(g, op)
                        Next
                    End Using
                Next
                document.Save(fileName)
            End Using
        End Sub

        Private Sub DrawPdf(g As XGraphics, op As DrawOp)
            Dim color As XColor = XColor.FromArgb(op.Color.R, op.Color.G, op.Color.B)
            Select Case op.Kind
                Case DrawKind.Fill
                    g.DrawRectangle(New XSolidBrush(color), op.X, op.Y, op.W, op.H)
                Case DrawKind.Frame
                    g.DrawRectangle(New XPen(color, op.LineWidth), op.X, op.Y, op.W, op.H)
                Case DrawKind.Line
                    g.DrawLine(New XPen(color, op.LineWidth), op.X, op.Y, op.X + op.W, op.Y + op.H)
                Case DrawKind.Text
                    g.DrawString(op.Text, ReportFonts.XFontOf(op.Font), New XSolidBrush(color), op.X, op.Y, XStringFormats.TopLeft)
                Case DrawKind.Picture
                    Using stream As New MemoryStream(op.Picture.Data), image As XImage = XImage.FromStream(stream)
                        g.DrawImage(image, op.X, op.Y, op.W, op.H)
                    End Using
            End Select
        End Sub

        ''' <summary>Prints the pages on the named printer (an InvalidPrinterException where it does not exist).</summary>
        Public Sub Print(report As Report, pages As List(Of ReportPage), printerName As String)
            Using document As New System.Drawing.Printing.PrintDocument
                document.DocumentName = If(report.Info.Title, "")
                If Not String.IsNullOrEmpty(printerName) Then document.PrinterSettings.PrinterName = printerName
                document.DefaultPageSettings.Landscape = report.Preferences.Printing.PaperOrientation = Preferences.Printing.PaperOrientation.Landscape
                Dim index As Integer = 0
                AddHandler document.PrintPage,
                    Sub(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
                        ' Points through a world transform: libgdiplus places text wrongly under PageUnit Point.
                        e.Graphics.PageUnit = System.Drawing.GraphicsUnit.Pixel
                        e.Graphics.ScaleTransform(e.Graphics.DpiX / 72, e.Graphics.DpiY / 72)
                        For Each op As DrawOp In pages(index).Ops
                            DrawGdi(e.Graphics, op)
                        Next
                        index += 1
                        e.HasMorePages = index < pages.Count
                    End Sub
                document.Print()
            End Using
        End Sub

        Private Sub DrawGdi(g As System.Drawing.Graphics, op As DrawOp)
            Dim color As System.Drawing.Color = System.Drawing.Color.FromArgb(op.Color.R, op.Color.G, op.Color.B)
            Select Case op.Kind
                Case DrawKind.Fill
                    Using brush As New System.Drawing.SolidBrush(color)
                        g.FillRectangle(brush, op.X, op.Y, op.W, op.H)
                    End Using
                Case DrawKind.Frame, DrawKind.Line
                    Using pen As New System.Drawing.Pen(color, op.LineWidth)
                        If op.Kind = DrawKind.Line Then g.DrawLine(pen, op.X, op.Y, op.X + op.W, op.Y + op.H) Else g.DrawRectangle(pen, op.X, op.Y, op.W, op.H)
                    End Using
                Case DrawKind.Text
                    Using font As New System.Drawing.Font(op.Font.Name, op.Font.Size, CType(op.Font.Style, System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Pixel),
                          brush As New System.Drawing.SolidBrush(color)
                        g.DrawString(op.Text, font, brush, op.X, op.Y, System.Drawing.StringFormat.GenericTypographic)
                    End Using
                Case DrawKind.Picture
                    Using stream As New MemoryStream(op.Picture.Data), image As System.Drawing.Image = System.Drawing.Image.FromStream(stream)
                        g.DrawImage(image, op.X, op.Y, op.W, op.H)
                    End Using
            End Select
        End Sub

    End Module

    ''' <summary>PDFsharp fonts for the report fonts, and text measuring.</summary>
    Friend Module ReportFonts
        Private ReadOnly fonts As New Dictionary(Of String, XFont)
        Private measure As XGraphics

        Public Function XFontOf(font As Font) As XFont
            Dim key As String = String.Format("{0}|{1}|{2}", font.Name, font.Size, CInt(font.Style))
            Dim result As XFont = Nothing
            If Not fonts.TryGetValue(key, result) Then
                If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New DejaVuFontResolver
                result = New XFont(font.Name, font.Size, CType(font.Style, XFontStyleEx))
                fonts(key) = result
            End If
            Return result
        End Function

        Public Function TextWidth(text As String, font As Font) As Single
            If measure Is Nothing Then measure = XGraphics.CreateMeasureContext(New XSize(2000, 2000), XGraphicsUnit.Point, XPageDirection.Downwards)
            Return CSng(measure.MeasureString(text, XFontOf(font)).Width)
        End Function

        Public Function LineHeight(font As Font) As Single
            Return CSng(XFontOf(font).GetHeight())
        End Function
    End Module

    ''' <summary>Gives PDFsharp the DejaVu Sans face (regular, bold, oblique) for every family name.</summary>
    Friend Class DejaVuFontResolver
        Implements IFontResolver

        Private Const FontFolder As String = "/usr/share/fonts/truetype/dejavu"

        Public Function ResolveTypeface(familyName As String, isBold As Boolean, isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Dim suffix As String = If(isBold, "Bold", "") & If(isItalic, "Oblique", "")
            Return New FontResolverInfo("DejaVuSans" & If(suffix.Length > 0, "-" & suffix, ""))
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
            Return File.ReadAllBytes(Path.Combine(FontFolder, faceName & ".ttf"))
        End Function
    End Class

End Namespace
