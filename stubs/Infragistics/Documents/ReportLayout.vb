' Part of the stand-in for Infragistics.Documents.Reports (Infragistics Documents, not to be had
' here): a plain layout engine. It flows a section's texts, gaps and table rows down the page,
' starts a new page when one is full (keeping KeepWithNext rows with the next row and repeating
' table headers), puts the section header and footer and the page number on each page, and
' hands the pages as lists of drawing steps to ReportRenderer.vb. Units are points.
Imports System.Text.RegularExpressions
Imports Infragistics.Documents.Reports.Graphics
Imports Infragistics.Documents.Reports.Report.Section
Imports Infragistics.Documents.Reports.Report.Text

Namespace Infragistics.Documents.Reports.Report

    Friend Enum DrawKind
        Fill
        Frame
        Line
        Text
        Picture
    End Enum

    ''' <summary>One drawing step, in points from the top left of the page; a Line runs from (X, Y) by (W, H).</summary>
    Friend Class DrawOp
        Public Kind As DrawKind
        Public X, Y, W, H As Single
        Public Color As Color
        Public LineWidth As Single
        Public Text As String
        Public Font As Font
        Public Picture As Image

        Public Function MovedBy(dx As Single, dy As Single) As DrawOp
            Dim op As DrawOp = DirectCast(MemberwiseClone(), DrawOp)
            op.X += dx
            op.Y += dy
            Return op
        End Function
    End Class

    Friend Class ReportPage
        Public Width, Height As Single
        Public Numbering As PageNumbering
        Public ReadOnly Ops As New List(Of DrawOp)
    End Class

    ''' <summary>One line of text: its pieces with X from the line start and Y 0.</summary>
    Friend Class TextLine
        Public ReadOnly Pieces As New List(Of DrawOp)
        Public Width, Height As Single
    End Class

    Friend Class ReportLayout
        Private ReadOnly pages As New List(Of ReportPage)
        Private page As ReportPage
        Private section As ReportSection
        Private y, top, bottom, left, width, pageStart As Single

        Public Shared Function Paginate(report As Report) As List(Of ReportPage)
            Dim layout As New ReportLayout
            For Each section As ReportSection In report.Sections
                layout.LayoutSection(section)
            Next
            If layout.pages.Count = 0 Then layout.pages.Add(New ReportPage With {.Width = PageSizes.A4.Width, .Height = PageSizes.A4.Height})
            layout.AddPageNumbers()
            Return layout.pages
        End Function

        Private Sub LayoutSection(s As ReportSection)
            section = s
            Dim m As Margins = s.PageMargins, p As Paddings = s.PagePaddings
            left = m.Left + p.Left
            width = s.PageSize.Width - m.Left - m.Right - p.Left - p.Right
            top = m.Top + p.Top + If(s.Header Is Nothing, 0, s.Header.Height)
            bottom = s.PageSize.Height - m.Bottom - p.Bottom - If(s.Footer Is Nothing, 0, s.Footer.Height)
            NewPage(True)
            For Each item As Object In s.Items
                If TypeOf item Is ReportGap Then
                    Dim gap As ReportGap = DirectCast(item, ReportGap)
                    If gap.Height IsNot Nothing Then y += gap.Height.Value
                    If y > bottom Then NewPage(False)
                ElseIf TypeOf item Is ReportText Then
                    For Each line As TextLine In BreakLines(DirectCast(item, ReportText), width)
                        If y + line.Height > bottom AndAlso y > pageStart Then NewPage(False)
                        EmitLine(line, left, y, width, DirectCast(item, ReportText).Alignment)
                        y += line.Height
                    Next
                Else
                    PlaceTable(DirectCast(item, ReportTable))
                End If
            Next
        End Sub

        Private Sub NewPage(first As Boolean)
            page = New ReportPage With {.Width = section.PageSize.Width, .Height = section.PageSize.Height, .Numbering = section.PageNumbering}
            pages.Add(page)
            Dim m As Margins = section.PageMargins
            If section.Header IsNot Nothing AndAlso (first OrElse section.Header.Repeat) Then EmitBand(section.Header, m.Left, m.Top)
            If section.Footer IsNot Nothing AndAlso (first OrElse section.Footer.Repeat) Then
                EmitBand(section.Footer, m.Left, page.Height - m.Bottom - section.Footer.Height)
            End If
            y = top
            pageStart = top
        End Sub

        Private Sub EmitBand(band As ReportBand, x As Single, y As Single)
            For Each placed As KeyValuePair(Of System.Drawing.PointF, ReportText) In band.Texts
                Dim lineY As Single = y + placed.Key.Y
                For Each line As TextLine In BreakLines(placed.Value, Single.MaxValue)
                    EmitLine(line, x + placed.Key.X, lineY, 0, TextAlignment.Left)
                    lineY += line.Height
                Next
            Next
            For Each line As ReportLine In band.Lines
                page.Ops.Add(New DrawOp With {.Kind = DrawKind.Line, .X = x + line.X1, .Y = y + line.Y1, .W = line.X2 - line.X1, .H = line.Y2 - line.Y1, .Color = line.Pen.Color, .LineWidth = line.Pen.Width})
            Next
        End Sub

        Private Sub AddPageNumbers()
            For i As Integer = 0 To pages.Count - 1
                Dim p As ReportPage = pages(i)
                Dim numbering As PageNumbering = p.Numbering
                If numbering Is Nothing OrElse (numbering.SkipFirst AndAlso i = 0) Then Continue For
                Dim text As String = numbering.Template.Replace("[Page #]", CStr(i + 1)).Replace("[TotalPages]", CStr(pages.Count))
                Dim font As Font = Snapshot(If(numbering.Style, New Style(Fonts.Arial, Brushes.Black)))
                Dim w As Single = ReportFonts.TextWidth(text, font)
                Dim x As Single = numbering.OffsetX
                If numbering.Alignment = PageNumberAlignment.Center Then x += (p.Width - w) / 2
                If numbering.Alignment = PageNumberAlignment.Right Then x += p.Width - w
                p.Ops.Add(New DrawOp With {.Kind = DrawKind.Text, .Text = text, .Font = font, .X = x, .Y = p.Height - ReportFonts.LineHeight(font) + numbering.OffsetY,
                          .Color = If(numbering.Style Is Nothing, Colors.Black, numbering.Style.Brush.Color)})
            Next
        End Sub

        ' ---- tables ----

        ''' <summary>Places a table of the section, breaking between rows.</summary>
        Private Sub PlaceTable(table As ReportTable)
            y += table.Margins.Top
            Dim header As ReportRow = table.HeaderRow
            Dim headerHeight As Single = If(header Is Nothing, 0, RowHeight(header, width))
            Dim firstHeight As Single = If(table.Rows.Count > 0, RowHeight(table.Rows(0), width), 0)
            If header IsNot Nothing AndAlso y + headerHeight + firstHeight > bottom AndAlso y > pageStart Then NewPage(False)
            Dim fragmentIndex As Integer = page.Ops.Count, fragmentTop As Single = y
            If header IsNot Nothing Then
                EmitRow(header, left, y, width, headerHeight)
                y += headerHeight
            End If
            For i As Integer = 0 To table.Rows.Count - 1
                Dim row As ReportRow = table.Rows(i)
                Dim h As Single = RowHeight(row, width)
                Dim need As Single = h + If(row.KeepWithNext AndAlso i + 1 < table.Rows.Count, RowHeight(table.Rows(i + 1), width), 0)
                If y + need > bottom AndAlso y > pageStart Then
                    EndFragment(table, fragmentIndex, fragmentTop)
                    NewPage(False)
                    fragmentIndex = page.Ops.Count
                    fragmentTop = y
                    If header IsNot Nothing AndAlso header.Repeat Then
                        EmitRow(header, left, y, width, headerHeight)
                        y += headerHeight
                        pageStart = y
                    End If
                End If
                EmitRow(row, left, y, width, h)
                y += h
            Next
            EndFragment(table, fragmentIndex, fragmentTop)
            y += table.Margins.Bottom
        End Sub

        ''' <summary>Puts the table's background under, and its border around, the part of it on this page.</summary>
        Private Sub EndFragment(table As ReportTable, index As Integer, fragmentTop As Single)
            If y <= fragmentTop Then Return
            If table.Background IsNot Nothing Then
                page.Ops.Insert(index, New DrawOp With {.Kind = DrawKind.Fill, .X = left, .Y = fragmentTop, .W = width, .H = y - fragmentTop, .Color = table.Background.Color})
            End If
            If table.Borders IsNot Nothing Then page.Ops.Add(Frame(left, fragmentTop, width, y - fragmentTop, table.Borders.Pen))
        End Sub

        ''' <summary>Draws a table whole, at (x, y), and returns its height.</summary>
        Private Function EmitTable(table As ReportTable, x As Single, y As Single, w As Single) As Single
            Dim h As Single = TableHeight(table, w)
            Dim rowY As Single = y + table.Margins.Top
            If table.Background IsNot Nothing Then
                page.Ops.Add(New DrawOp With {.Kind = DrawKind.Fill, .X = x, .Y = rowY, .W = w, .H = h - table.Margins.Top - table.Margins.Bottom, .Color = table.Background.Color})
            End If
            For Each row As ReportRow In AllRows(table)
                Dim rh As Single = RowHeight(row, w)
                EmitRow(row, x, rowY, w, rh)
                rowY += rh
            Next
            If table.Borders IsNot Nothing Then page.Ops.Add(Frame(x, y + table.Margins.Top, w, rowY - y - table.Margins.Top, table.Borders.Pen))
            Return h
        End Function

        Private Shared Function AllRows(table As ReportTable) As IEnumerable(Of ReportRow)
            If table.HeaderRow Is Nothing Then Return table.Rows
            Return {table.HeaderRow}.Concat(table.Rows)
        End Function

        Private Function TableHeight(table As ReportTable, w As Single) As Single
            Return table.Margins.Top + table.Margins.Bottom + AllRows(table).Sum(Function(row) RowHeight(row, w))
        End Function

        ''' <summary>
        ''' Fixed widths are taken as given; relative widths share what is left in their ratio, and a
        ''' cell without a width takes the mean share of the relative cells (an equal share if none).
        ''' </summary>
        Private Shared Function ColumnWidths(row As ReportRow, total As Single) As Single()
            Dim fixedSum As Single = 0, relativeSum As Single = 0, relativeCount As Integer = 0
            For Each cell As ReportCell In row.Cells
                If TypeOf cell.Width Is FixedWidth Then fixedSum += cell.Width.Value
                If TypeOf cell.Width Is RelativeWidth Then
                    relativeSum += cell.Width.Value
                    relativeCount += 1
                End If
            Next
            Dim plainShare As Single = If(relativeCount > 0, relativeSum / relativeCount, 1)
            Dim weights As Single() = row.Cells.Select(Function(c) If(c.Width Is Nothing, plainShare, If(TypeOf c.Width Is RelativeWidth, c.Width.Value, 0))).ToArray()
            Dim weightSum As Single = weights.Sum()
            Dim rest As Single = Math.Max(0, total - fixedSum)
            Return row.Cells.Select(Function(c, i) If(TypeOf c.Width Is FixedWidth, c.Width.Value, If(weightSum > 0, rest * weights(i) / weightSum, 0))).ToArray()
        End Function

        Private Function RowHeight(row As ReportRow, w As Single) As Single
            Dim widths As Single() = ColumnWidths(row, w)
            Dim h As Single = 0
            For i As Integer = 0 To row.Cells.Count - 1
                h = Math.Max(h, CellHeight(row.Cells(i), widths(i)))
            Next
            Return h
        End Function

        Private Function CellHeight(cell As ReportCell, w As Single) As Single
            Dim inner As Single = w - cell.Paddings.Left - cell.Paddings.Right
            Return cell.Paddings.Top + cell.Paddings.Bottom + cell.Items.Sum(Function(item) ItemHeight(item, inner))
        End Function

        Private Function ItemHeight(item As Object, w As Single) As Single
            If TypeOf item Is ReportText Then Return BreakLines(DirectCast(item, ReportText), w).Sum(Function(line) line.Height)
            If TypeOf item Is ReportImage Then Return ImageSize(DirectCast(item, ReportImage), w).Height
            Return TableHeight(DirectCast(item, ReportTable), w)
        End Function

        Private Sub EmitRow(row As ReportRow, x As Single, y As Single, w As Single, h As Single)
            Dim widths As Single() = ColumnWidths(row, w)
            For i As Integer = 0 To row.Cells.Count - 1
                EmitCell(row.Cells(i), x, y, widths(i), h)
                x += widths(i)
            Next
        End Sub

        Private Sub EmitCell(cell As ReportCell, x As Single, y As Single, w As Single, h As Single)
            If cell.Background IsNot Nothing Then page.Ops.Add(New DrawOp With {.Kind = DrawKind.Fill, .X = x, .Y = y, .W = w, .H = h, .Color = cell.Background.Color})
            Dim inner As Single = w - cell.Paddings.Left - cell.Paddings.Right
            Dim free As Single = h - CellHeight(cell, w)
            Dim itemY As Single = y + cell.Paddings.Top + If(cell.Alignment.Vertical = Alignment.Far, free, If(cell.Alignment.Vertical = Alignment.Near, 0, free / 2))
            Dim itemX As Single = x + cell.Paddings.Left
            For Each item As Object In cell.Items
                If TypeOf item Is ReportText Then
                    Dim text As ReportText = DirectCast(item, ReportText)
                    For Each line As TextLine In BreakLines(text, inner)
                        EmitLine(line, itemX, itemY, inner, text.Alignment)
                        itemY += line.Height
                    Next
                ElseIf TypeOf item Is ReportImage Then
                    Dim image As ReportImage = DirectCast(item, ReportImage)
                    Dim size As System.Drawing.SizeF = ImageSize(image, inner)
                    page.Ops.Add(New DrawOp With {.Kind = DrawKind.Picture, .Picture = image.Image, .X = itemX, .Y = itemY, .W = size.Width, .H = size.Height})
                    itemY += size.Height
                Else
                    itemY += EmitTable(DirectCast(item, ReportTable), itemX, itemY, inner)
                End If
            Next
            If cell.Borders IsNot Nothing Then page.Ops.Add(Frame(x, y, w, h, cell.Borders.Pen))
        End Sub

        Private Shared Function Frame(x As Single, y As Single, w As Single, h As Single, pen As Pen) As DrawOp
            Return New DrawOp With {.Kind = DrawKind.Frame, .X = x, .Y = y, .W = w, .H = h, .Color = pen.Color, .LineWidth = pen.Width}
        End Function

        ''' <summary>The given width (or the picture's own), never wider than the room; the height follows with KeepRatio.</summary>
        Private Shared Function ImageSize(image As ReportImage, room As Single) As System.Drawing.SizeF
            Dim picture As Image = image.Image
            Dim w As Single = Math.Min(If(image.Width Is Nothing, picture.Width, image.Width.Value), Math.Max(room, 1))
            Dim h As Single = If(image.KeepRatio OrElse image.Width Is Nothing, w * picture.Height / picture.Width, picture.Height)
            Return New System.Drawing.SizeF(w, h)
        End Function

        ' ---- text ----

        Private Shared Function Snapshot(style As Style) As Font
            Dim size As Single = If(style.FontVariant = FontVariant.Subscript, style.Font.Size * 0.7F, style.Font.Size)
            Return New Font(style.Font.Name, size, style.Font.Style)
        End Function

        ''' <summary>Breaks a text into lines no wider than maxWidth, at spaces and line breaks (inside a word when it is wider than a line).</summary>
        Private Shared Function BreakLines(text As ReportText, maxWidth As Single) As List(Of TextLine)
            Dim lines As New List(Of TextLine)
            Dim emptyHeight As Single = ReportFonts.LineHeight(Snapshot(text.Style))
            Dim current As New TextLine With {.Height = emptyHeight}
            For Each run As KeyValuePair(Of String, Style) In text.Runs
                Dim style As Style = If(run.Value, text.Style)
                Dim font As Font = Snapshot(style)
                For Each part As String In Regex.Split(run.Key.Replace(vbCr, ""), "(\n| +)")
                    If part.Length = 0 Then Continue For
                    If part = vbLf Then
                        lines.Add(current)
                        current = New TextLine With {.Height = emptyHeight}
                        Continue For
                    End If
                    Dim w As Single = ReportFonts.TextWidth(part, font)
                    If current.Width + w > maxWidth AndAlso current.Pieces.Count > 0 Then
                        lines.Add(current)
                        current = New TextLine With {.Height = emptyHeight}
                        If part.Trim().Length = 0 Then Continue For
                    End If
                    While w > maxWidth AndAlso part.Length > 1
                        Dim n As Integer = part.Length - 1
                        While n > 1 AndAlso ReportFonts.TextWidth(part.Substring(0, n), font) > maxWidth
                            n -= 1
                        End While
                        AddPiece(current, part.Substring(0, n), font, style, ReportFonts.TextWidth(part.Substring(0, n), font))
                        lines.Add(current)
                        current = New TextLine With {.Height = emptyHeight}
                        part = part.Substring(n)
                        w = ReportFonts.TextWidth(part, font)
                    End While
                    AddPiece(current, part, font, style, w)
                Next
            Next
            lines.Add(current)
            Return lines
        End Function

        Private Shared Sub AddPiece(line As TextLine, text As String, font As Font, style As Style, w As Single)
            If line.Pieces.Count = 0 Then line.Height = 0
            line.Pieces.Add(New DrawOp With {.Kind = DrawKind.Text, .Text = text, .Font = font, .Color = style.Brush.Color, .X = line.Width})
            line.Width += w
            line.Height = Math.Max(line.Height, ReportFonts.LineHeight(font))
        End Sub

        Private Sub EmitLine(line As TextLine, x As Single, y As Single, w As Single, alignment As TextAlignment)
            Dim dx As Single = If(alignment = TextAlignment.Right, w - line.Width, If(alignment = TextAlignment.Center, (w - line.Width) / 2, 0))
            For Each piece As DrawOp In line.Pieces
                page.Ops.Add(piece.MovedBy(x + dx, y))
            Next
        End Sub

    End Class

End Namespace
