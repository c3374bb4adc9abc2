' Builds a printable passport report for one record chosen by key. CreateReport runs it: it reads
' the record with its looked-up names and lays out a repeating page header and footer, a
' general-data table and the logo. It then reads the distinct Soort values of the record's
' components and passes each new one to FillGroup. FillGroup queries that Soort's component detail
' rows and hands them to FillComponents, which lays out two label/value pairs per row and calls
' addOHP after each component to append that component's OHP table. CreateReport sets the
' sub-header colour and the two column widths, and FillComponents reads them, so they are in place
' before any group is filled.
Imports System.Data.SqlClient
Imports BelmeDex.AldeNor.Library
Imports Infragistics.Documents.Reports.Report
Imports Infragistics.Documents.Reports.Report.Section
Imports Infragistics.Documents.Reports.Report.Text
Imports Infragistics.Documents.Reports.Report.Table
Imports System.Drawing.Printing


Partial Public Class ReportPassPortSAM2
    Inherits ReportBase


    ''' <summary>
    ''' Light blue fill for title cells. It is set at the start of CreateReport and reused for the
    ''' general-data title and for every Soort header row.
    ''' </summary>
    Private backColorSubHeader As Infragistics.Documents.Reports.Graphics.Color
    ''' <summary>
    ''' Width of the left label column (110), assigned in CreateReport before any component row is
    ''' built.
    ''' </summary>
    Private firstColumnWidth As Infragistics.Documents.Reports.Report.Width
    ''' <summary>
    ''' Width of the right-hand label column (80), used for the second label/value pair of each row.
    ''' </summary>
    Private secondColumnWidth As Infragistics.Documents.Reports.Report.Width

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Builds the whole document for key. Key is an Integer, so formatting it into the SQL always
    ''' yields a plain number. If the first query returns nothing, no content, header or footer is
    ''' added.
    ''' </summary>
    Public Overrides Sub CreateReport(ByVal key As Integer)
        Dim dtObject As DataRow = Nothing
        Dim query As String
        ' Assigned before the query so the colour is set whenever a group header is drawn later.
        backColorSubHeader = New Infragistics.Documents.Reports.Graphics.Color(181, 230, 255)


        ' The chain of RIGHT JOINs keeps the TAB033 row even when a lookup row is missing. Missing
        ' names come back as DBNull, whose ToString is empty, so those cells print blank. The
        ' aliases FLD001 to FLD005 carry the lookups' FLD_OM values, not TAB033's own columns.
        query = String.Format("SELECT TAB002.FLD_OM AS VZ, TAB033.FLD_ID AS FLD_ID, TAB033.FLD_OM AS FLD_OM, TAB033.FLD013 AS FLD013, " & _
                          "TAB033.FLU006 AS FLU006, TAB033.FLU003 AS FLU003, TAB033.FLU004 AS FLU004, TAB033.FLU005 AS FLU005, TAB033.FLU001 AS FLU001, TAB033.FLD014 AS FLD014, " & _
                          "TAB035.FLD_OM AS FLD005, TAB023.FLD_OM AS FLD001, TAB009.FLD_OM AS FLD002, TAB008.FLD_OM AS FLD003 " & _
                          "FROM TAB008 RIGHT JOIN (TAB009 RIGHT JOIN (TAB023 RIGHT JOIN (TAB035 RIGHT JOIN (TAB002 RIGHT JOIN " & _
                          "TAB033 ON TAB002.KEYID = TAB033.FLD006) ON TAB035.KEYID = TAB033.FLD005) ON TAB023.KEYID = TAB033.FLD001) " & _
                          "ON TAB009.KEYID = TAB033.FLD002) ON TAB008.KEYID = TAB033.FLD003 " & _
                          "WHERE TAB033.KEYID = {0}", key)


        ' GetDataDB fills dtObject by reference and reports success. The rest of the report is
        ' built only when it returns True.
        If (Main.SW.GetDataDB(dtObject, query, "TAB033")) Then

            ' The code field FLD_ID serves as the file name, the header title and the first
            ' general-data row.
            Me.ReportFileName = dtObject("FLD_ID").ToString()
            '' change margin to 20
            Me.contentSection.PagePaddings.Horizontal = 20
            ' add numbering 
            Me.contentSection.PageNumbering.Style = blackSmallerStyle
            ' Negative offsets move the page number away from its default anchor so it sits clear
            ' of the footer text.
            Me.contentSection.PageNumbering.OffsetX = -15
            Me.contentSection.PageNumbering.OffsetY = -41

            ' Fixed widths keep the label columns aligned across the general table and every
            ' component row.
            firstColumnWidth = New Infragistics.Documents.Reports.Report.FixedWidth(110)
            secondColumnWidth = New Infragistics.Documents.Reports.Report.FixedWidth(80)

            ' The header repeats on every page. The title sits at x 0, the date at x 480 on the
            ' same line, and a rule at y 20 runs from x 1 to x 600 beneath both.
            Dim header As Infragistics.Documents.Reports.Report.Section.ISectionHeader = contentSection.AddHeader()
            header.Repeat = True
            header.Height = 25
            ' header tekst 
            header.AddText(0, 0).AddContent(String.Format("Paspoort van voorziening: {0}", dtObject("FLD_ID").ToString()), blackSmallerStyle)
            ' date 
            header.AddText(480, 0).AddContent(Date.Today.ToString("d MMM yyyy"), blackSmallerStyle)
            ' line 
            Dim line As Infragistics.Documents.Reports.Report.Shapes.ILine = header.Shapes.AddLine()
            line.Pen = New Infragistics.Documents.Reports.Graphics.Pen(Infragistics.Documents.Reports.Graphics.Colors.Black, 1)
            line.X1 = 1
            line.X2 = 600
            line.Y1 = 20
            line.Y2 = 20

            ' The footer mirrors the header: a rule at y 0 runs across the top, and the
            ' organisation name sits 10 below it on every page.
            Dim footer As Infragistics.Documents.Reports.Report.Section.ISectionFooter = contentSection.AddFooter()
            footer.Repeat = True
            footer.Height = 25
            footer.AddText(0, 10).AddContent(String.Format("SAM - {0}", Main.SAMConfig.CurrentOrganisation.Name), blackSmallerStyle)
            ' line 
            Dim linef As Infragistics.Documents.Reports.Report.Shapes.ILine = footer.Shapes.AddLine()
            linef.Pen = New Infragistics.Documents.Reports.Graphics.Pen(Infragistics.Documents.Reports.Graphics.Colors.Black, 1)
            linef.X1 = 1
            linef.X2 = 600
            linef.Y1 = 0
            linef.Y2 = 0

            ' Outer general table. Row one holds the title, row two the nested field table beside
            ' the logo, and later rows hold one or two label/value pairs each.
            Dim table As Infragistics.Documents.Reports.Report.Table.ITable
            Dim row As Infragistics.Documents.Reports.Report.Table.ITableRow
            table = contentSection.AddTable()
            table.Background = New Infragistics.Documents.Reports.Report.Background(New Infragistics.Documents.Reports.Graphics.Color(240, 240, 220))
            table.Margins.Top = 5
            table.Margins.Bottom = 2
            'header add 
            row = table.AddRow

            Dim cell As Infragistics.Documents.Reports.Report.Table.ITableCell = AddCell(row)
            cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
            cell.Alignment.Vertical = Alignment.Middle
            Dim textHeader As Infragistics.Documents.Reports.Report.Text.IText = cell.AddText()
            textHeader.Style = Me.blueLargeStyle
            textHeader.AddContent("Algemene gegevens")

            row = table.AddRow()

            ' The six fields are stacked in a table nested in one cell, so they take the same
            ' height as the logo cell beside them.
            Dim dtAlg As Infragistics.Documents.Reports.Report.Table.ITable = row.AddCell().AddTable()

            dtAlg.Background = New Infragistics.Documents.Reports.Report.Background(New Infragistics.Documents.Reports.Graphics.Color(240, 240, 220))
            dtAlg.Borders = New Infragistics.Documents.Reports.Report.Borders(Infragistics.Documents.Reports.Graphics.Pens.Black)
            dtAlg.Margins.Top = 0
            dtAlg.Margins.Bottom = 0

            Dim rowDTAlg As Infragistics.Documents.Reports.Report.Table.ITableRow = dtAlg.AddRow()


            AddCells(rowDTAlg, "Code", dtObject("FLD_ID").ToString(), firstColumnWidth)
            rowDTAlg = dtAlg.AddRow()
            AddCells(rowDTAlg, "Bouwjaar", dtObject("FLD013").ToString(), firstColumnWidth)
            rowDTAlg = dtAlg.AddRow()
            AddCells(rowDTAlg, "Omschrijving", dtObject("FLD_OM").ToString(), firstColumnWidth)
            rowDTAlg = dtAlg.AddRow()
            AddCells(rowDTAlg, "Postcode", dtObject("FLU006").ToString(), firstColumnWidth)
            rowDTAlg = dtAlg.AddRow()
            AddCells(rowDTAlg, "Soort", dtObject("VZ").ToString(), firstColumnWidth)
            rowDTAlg = dtAlg.AddRow()
            AddCells(rowDTAlg, "Type", dtObject("FLD005").ToString(), firstColumnWidth)

            ' The logo cell is fixed at 160 and the image at 150. KeepRatio lets the height follow
            ' the picture's proportions.
            cell = AddCell(row)
            cell.Width = New Infragistics.Documents.Reports.Report.FixedWidth(160)
            Dim image As Infragistics.Documents.Reports.Report.IImage = cell.AddImage(New Infragistics.Documents.Reports.Graphics.Image(My.Resources.logo_application))
            image.Width = New Infragistics.Documents.Reports.Report.FixedWidth(150)
            image.KeepRatio = True

            ' Each AddCells call adds a label and a value cell, so these rows carry two pairs. The
            ' Opmerking row carries one pair.
            row = table.AddRow()
            AddCells(row, "Plaats", dtObject("FLD001").ToString(), firstColumnWidth)
            AddCells(row, "GPS-X", dtObject("FLU003").ToString(), secondColumnWidth)

            row = table.AddRow()
            AddCells(row, "Wijk", dtObject("FLD002").ToString(), firstColumnWidth)
            AddCells(row, "GPS-Y", dtObject("FLU004").ToString(), secondColumnWidth)
            row = table.AddRow()
            AddCells(row, "Straat", dtObject("FLD003").ToString(), firstColumnWidth)
            AddCells(row, "Huisnr.", dtObject("FLU001").ToString(), secondColumnWidth)
            row = table.AddRow()
            AddCells(row, "Opmerking", dtObject("FLD014").ToString(), firstColumnWidth)


            ' Add tabel van de componenten 
            contentSection.AddGap.Height = New Infragistics.Documents.Reports.Report.FixedHeight(20)
            ' The variable is reused for a new section table. Every Soort header and component row
            ' below is appended to it.
            table = contentSection.AddTable()
            table.Margins.Top = 5
            table.Margins.Bottom = 2
            Dim dtDetails As DataTable = Nothing

            ' DISTINCT over Soort and FLU007 can return one Soort on several rows. The loop below
            ' opens a group only for a Soort not seen on an earlier row, so all repeats
            ' share one header.
            query = "SELECT DISTINCT ISNULL(T26_1.FLD_OM, T26_2.FLD_OM) AS Soort, TBU001.FLU007 " & _
                    "FROM TAB034 INNER JOIN TBU010 ON TAB034.FLU004 = TBU010.FLU001 " & _
                    "LEFT OUTER JOIN TBU007 ON (TBU007.FLU001 = TAB034.KEYID AND TBU010.FLU002 = TBU007.FLU002) " & _
                    "LEFT OUTER JOIN TBU001 ON (TAB034.FLU004 = TBU001.KEYID) " & _
                    "LEFT OUTER JOIN TBU026 As T26_1 ON (TAB034.FLU008 = T26_1.KEYID) " & _
                    "LEFT OUTER JOIN TBU026 As T26_2 ON (TBU001.FLU012 = T26_2.KEYID) " & _
                    "LEFT OUTER JOIN TBU008 ON (TBU010.FLU002 = TBU008.KEYID) " & _
                    "LEFT OUTER JOIN TBU013 ON (TBU013.FLU004 = TAB034.KEYID AND TBU013.FLU002 = '2') " & _
                    "LEFT OUTER JOIN TBU012 ON (TBU013.FLU001 = TBU012.KEYID) " & _
                    "WHERE (TBU001.FLU006 = '2' AND TAB034.FLD001 = {0} AND TAB034.FLD009 IS NULL) " & _
                    "ORDER BY TBU001.FLU007 ASC"


            ' The key fills the {0} placeholder. If the query fails, the component table stays
            ' empty.
            If (Main.SW.GetDataDB(dtDetails, String.Format(query, key), "TAB034")) Then
                Dim soort As String = ""
                ' FillGroup fetches every component of a Soort in one query. Skipping a Soort
                ' already seen prevents duplicates: rows A, B, A produce groups A and B only.
                Dim seenSoorten As New System.Collections.Generic.List(Of String)

                For Each objectRow As DataRow In dtDetails.Rows
                    If (soort <> objectRow("Soort").ToString() AndAlso Not seenSoorten.Contains(objectRow("Soort").ToString())) Then
                        soort = objectRow("Soort").ToString()
                        seenSoorten.Add(soort)
                        row = table.AddRow
                        cell = AddCell(row)
                        cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                        cell.Alignment.Vertical = Alignment.Middle
                        cell.Paddings.Top = 5
                        Dim text As Infragistics.Documents.Reports.Report.Text.IText = cell.AddText()
                        text.Style = blackLargeStyle
                        text.AddContent(objectRow("Soort").ToString())
                        ' Appends all rows for this Soort directly under its header row.
                        FillGroup(table, key, objectRow("Soort"), 0)
                    End If
                Next
            End If

        End If

    End Sub

    ''' <summary>
    ''' Queries every detail row of the record's components whose Soort text equals soort, then
    ''' passes them to FillComponents. The table is appended to, not replaced.
    ''' </summary>
    Private Sub FillGroup(ByRef table As Infragistics.Documents.Reports.Report.Table.ITable, _
                          ByVal objectId As Integer, _
                          ByVal soort As String, _
                          ByVal pumpId As Integer)
        Dim query As String
        Dim dtDetails As DataTable = Nothing
        ' The placeholders are {0} the record key, {1} the escaped Soort and {2} the
        ' organisation's BaseId. TBU010 rows match when their FLD_AD equals the component's or the
        ' base id. TAB034.KEYID comes second in the ORDER BY so each component's rows are
        ' contiguous, which FillComponents needs to detect where one component ends.
        query = "SELECT TBU001.KEYID AS TBU001_KEYID, TBU007.KEYID AS TBU007_KEYID, TAB034.KEYID AS TAB034_KEYID, TBU008.KEYID AS TBU008_KEYID, TBU012.KEYID AS TBU012_KEYID, " & _
                "TBU012.FLU001 AS DocType, " & _
                "ISNULL(T26_1.FLD_OM, T26_2.FLD_OM) AS Soort, ISNULL(TBU010.FLD_OM, TBU008.FLD_OM) AS Label, ISNULL(TBU001.FLU008, TBU001.FLD_OM) AS Paspoort, " & _
                "TAB034.FLU003 AS ComponentTitle, TBU010.FLU004 AS Editor, " & _
                "ISNULL(TBU007.FLU002,TBU008.KEYID) AS ValueType, TBU007.FLU003 AS Value , TBU007.FLU004 AS FreeValue, ISNULL(TBU007.FLU006,0) AS NumValue, TBU007.FLU007 AS MemoValue, TBU012.FLU002 AS DocumentName, TBU012.FLU003 AS Document, TBU012.FLU001 AS DocumentType " & _
                "FROM TAB034 INNER JOIN TBU010 ON (TAB034.FLU004 = TBU010.FLU001 AND (TBU010.FLD_AD = TAB034.FLD_AD OR TBU010.FLD_AD = {2})) " & _
                "LEFT OUTER JOIN TBU007 ON (TBU007.FLU001 = TAB034.KEYID AND TBU010.FLU002 = TBU007.FLU002) " & _
                "LEFT OUTER JOIN TBU001 ON (TAB034.FLU004 = TBU001.KEYID) " & _
                "LEFT OUTER JOIN TBU008 ON (TBU010.FLU002 = TBU008.KEYID) " & _
                "LEFT OUTER JOIN TBU026 As T26_1 ON (TAB034.FLU008 = T26_1.KEYID) " & _
                "LEFT OUTER JOIN TBU026 As T26_2 ON (TBU001.FLU012 = T26_2.KEYID) " & _
                "LEFT OUTER JOIN TBU013 ON (TBU013.FLU004 = TAB034.KEYID AND TBU013.FLU002 = '2') " & _
                "LEFT OUTER JOIN TBU012 ON (TBU013.FLU001 = TBU012.KEYID) " & _
                "WHERE (TBU001.FLU006 = '2' AND TAB034.FLD001 = {0} AND TAB034.FLD009 IS NULL) AND ISNULL(T26_1.FLD_OM, T26_2.FLD_OM) = '{1}'" & _
                "ORDER BY ISNULL(T26_1.FLD_OM, T26_2.FLD_OM), TAB034.KEYID, TBU001.FLU007, ISNULL(TBU001.FLU008, TBU001.FLD_OM), TBU010.FLU005, TBU010.FLD_OM ASC"

        ' Single quotes are doubled so the Soort stays a literal inside '{1}': a'b becomes a''b.
        query = String.Format(query, objectId, Replace(soort, "'", "''"), Main.SAMConfig.CurrentOrganisation.BaseId)
        If (Main.SW.GetDataDB(dtDetails, query, "TAB034")) Then
            FillComponents(table, dtDetails)
        End If
    End Sub

    ''' <summary>
    ''' Lays out the detail rows. Each component starts a new row, and its entries fill left pair,
    ''' right pair, next row left, and so on. The first entry's label is the Paspoort name, later
    ''' ones use Label. With five entries, blockId 1 and 2 fill row one, 3 and 4 fill row two, and 5
    ''' fills row three's left pair.
    ''' </summary>
    Private Sub FillComponents(ByRef table As Infragistics.Documents.Reports.Report.Table.ITable, ByRef dtDetails As DataTable)
        Dim dtList As DataTable = Nothing
        Dim currentId As Integer = 0
        ' The TBU009 list is loaded once per call and later used to resolve list-type values to
        ' their FLD_OM description.
        If (Main.SW.GetDataDB(dtList, "SELECT KEYID, FLD_OM, FLU001, FLU002, FLU003 FROM TBU009 ORDER BY FLD_OM", "TBU009")) Then
            Dim blockId As Integer
            Dim row As ITableRow

            Dim labelCell As ITableCell = Nothing
            Dim valueCell As ITableCell = Nothing
            Dim label2Cell As ITableCell = Nothing
            Dim value2Cell As ITableCell = Nothing
            Dim cell As ITableCell = Nothing


            Dim text As IText
            Dim listrow As DataRow
            blockId = 0
            For Each objectRow As DataRow In dtDetails.Rows
                ' currentId 0 means no component is open yet. A different TAB034 key marks the
                ' start of the next component.
                If (currentId <> objectRow("TAB034_KEYID")) Then
                    ' Closes the previous component by appending its OHP table before the new
                    ' component's first row.
                    If currentId <> 0 Then
                        addOHP(table, currentId)
                    End If

                    ' Numbering restarts per component, so its first entry again gets the Paspoort
                    ' label in a fresh row.
                    blockId = 0

                    row = table.AddRow
                    labelCell = AddCell(row, firstColumnWidth)

                    valueCell = AddCell(row)

                    label2Cell = AddCell(row, secondColumnWidth)
                    value2Cell = AddCell(row)

                    currentId = objectRow("TAB034_KEYID")

                End If
                ' Odd counts go to the left pair and even counts to the right pair of the current
                ' row.
                blockId += 1

                Select Case blockId Mod 2
                    Case 1
                        If blockId = 1 Then
                            cell = labelCell
                            text = cell.AddText()
                            text.Style = boldStyle
                            text.AddContent(objectRow("Paspoort").ToString())
                            cell = valueCell
                        Else
                            ' For an odd count above 1 the current row is full, so a new four-cell
                            ' row is opened.
                            row = table.AddRow
                            labelCell = AddCell(row, firstColumnWidth)
                            valueCell = AddCell(row)

                            label2Cell = AddCell(row, secondColumnWidth)
                            value2Cell = AddCell(row)

                            cell = labelCell
                            text = cell.AddText()
                            text.Style = boldStyle
                            text.AddContent(objectRow("Label").ToString())
                            cell = valueCell

                        End If


                    Case 0
                        cell = label2Cell
                        text = cell.AddText()
                        text.Style = boldStyle
                        text.AddContent(objectRow("Label").ToString())
                        cell = value2Cell
                End Select

                ' The value goes into whichever value cell the label step selected.
                text = cell.AddText()
                text.Style = normalStyle
                ' Editor codes other than those listed add an empty text to the value cell.
                Select Case objectRow("Editor").ToString()
                    Case "5" 'decimal
                        ' NumValue is ISNULL'd to 0 in the SQL, so a component without a value
                        ' prints 0.00. A value of 1234.5 prints as 1,234.50 with the current
                        ' culture's separators.
                        text.AddContent(DirectCast(objectRow("NumValue"), Decimal).ToString("#,###0.00"))
                    Case "2" 'text
                        text.AddContent(objectRow("FreeValue").ToString())
                    Case "1", "3" ' vast, keuze
                        text.AddContent("")
                        If Not IsDBNull(objectRow("value")) Then
                            ' Looks up the list item whose KEYID equals the stored value and takes
                            ' the first match.
                            Dim listitem() As DataRow = dtList.Select(String.Format("KEYID = {0}", objectRow("Value")))
                            listrow = listitem(0)

                            ' The list description is shown only when a value record exists. A
                            ' non-empty FreeValue takes precedence over the description.
                            If Not IsDBNull(objectRow("TBU007_KEYID")) Then
                                If (objectRow("FreeValue").ToString().Length = 0) Then
                                    text.AddContent(listrow("FLD_OM").ToString)
                                Else
                                    text.AddContent(objectRow("FreeValue").ToString())
                                End If
                            End If
                        Else
                            ' Without a list value, the free text is printed, which is blank when
                            ' it is null.
                            text.AddContent(objectRow("FreeValue").ToString())
                        End If
                End Select

            Next
            ' The last component never sees a key change inside the loop, so its OHP table is
            ' appended here.
            If currentId <> 0 Then
                addOHP(table, currentId)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Appends the OHP lines of one component: TAB028 rows with FLD035 = 'PP' and FLD004 = id,
    ''' sorted by description. When there are none, nothing is added. The header row and data rows
    ''' use the same six widths (205, 52, 48, 50, 60, 70) so columns line up.
    ''' </summary>
    Private Sub addOHP(ByRef table As Infragistics.Documents.Reports.Report.Table.ITable, ByVal id As Integer)
        Dim dtOHP As DataTable = Nothing
        Dim row As ITableRow
        Dim headerCell As ITableCell = Nothing
        Dim valCell1 As ITableCell = Nothing
        Dim valCell As ITableCell = Nothing
        Dim valcell3 As ITableCell
        Dim header As IText
        Dim text As IText
        Dim query As String
        query = "SELECT TAB028.KEYID, TAB028.FLD_OM,TAB028.FLD047, TAB028.FLD025, TAB028.FLD007, TAB028.FLD053, TAB028.FLD033, TBU008.FLD_OM as EENHEID " & _
            "FROM TBU008 RIGHT JOIN TAB028 ON TAB028.FLU008 = TBU008.KEYID " & _
            "WHERE TAB028.FLD035 = 'PP' AND TAB028.FLD004 = {0} ORDER BY TAB028.FLD_OM"

        ' AndAlso skips the row count when the query fails, so dtOHP is not read in that case.
        If Main.SW.GetDataDB(dtOHP, String.Format(query, id), "TAB028") AndAlso dtOHP.Rows.Count > 0 Then
            row = table.AddRow
            headerCell = AddCell(row, 205)
            valCell1 = AddCell(row, 52)
            valCell = AddCell(row, 48)
            valcell3 = AddCell(row, 50)
            header = headerCell.AddText()
            header.Style.Font.Size = 8
            header.Style = boldStyle
            header.AddContent("OHP omschrijving")
            text = valCell1.AddText()
            text.Style.Font.Size = 8
            text.Style = boldStyle
            text.AddContent("Start jr")
            text.Alignment = TextAlignment.Right
            text = valCell.AddText()
            text.Style.Font.Size = 8
            text.Style = boldStyle
            text.Alignment = TextAlignment.Right
            text.AddContent("Interval")
            text = valcell3.AddText
            text.Style.Font.Size = 8
            text.Style = boldStyle
            text.Alignment = TextAlignment.Right
            text.AddContent("Aantal")
            text = AddCell(row, 60).AddText()
            text.Style = boldStyle
            text.Style.Font.Size = 8
            text.Alignment = TextAlignment.Right
            text.AddContent("Kstn/ehd")
            text = AddCell(row, 70).AddText()
            text.Style = boldStyle
            text.Style.Font.Size = 8
            text.Alignment = TextAlignment.Right
            text.AddContent("Kstn/keer")


            For Each OHPRow As DataRow In dtOHP.Rows
                row = table.AddRow
                headerCell = AddCell(row, 205)
                valCell1 = AddCell(row, 52)
                valCell = AddCell(row, 48)
                valcell3 = AddCell(row, 50)
                header = headerCell.AddText()
                header.Style.Font.Size = 8
                header.AddContent(OHPRow("FLD_OM").ToString())
                text = valCell1.AddText()
                text.Style.Font.Size = 8
                text.Alignment = TextAlignment.Right
                text.AddContent(OHPRow("FLD047").ToString())
                text = valCell.AddText()
                text.Style.Font.Size = 8
                text.Alignment = TextAlignment.Right
                ' Interval is shown without decimals, so 12.6 prints as 13. The quantity uses two
                ' decimals.
                text.AddContent(DirectCast(OHPRow("FLD025"), Decimal).ToString("##0"))
                text = valcell3.AddText()
                text.Alignment = TextAlignment.Right
                text.Style.Font.Size = 8
                text.AddContent(DirectCast(OHPRow("FLD007"), Decimal).ToString("##0.00"))
                text = AddCell(row, 60).AddText()
                text.Alignment = TextAlignment.Right
                text.Style.Font.Size = 8
                ' Cost columns get a euro prefix and grouping: 1234.5 prints as € 1,234.50 with
                ' culture separators.
                text.AddContent(DirectCast(OHPRow("FLD053"), Decimal).ToString("€ #,##0.00"))
                text = AddCell(row, 70).AddText()
                text.Alignment = TextAlignment.Right
                text.Style.Font.Size = 8
                text.AddContent(DirectCast(OHPRow("FLD033"), Decimal).ToString("€ #,##0.00"))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Picks one TBU013 document for key whose TBU012 type FLU001 is '1', taking the highest FLU002
    ''' first and then the lowest KEYID. It downloads that document at size x into ms, which the
    ''' caller receives by reference. It returns True only when the download succeeds and ms is
    ''' non-empty; otherwise the function's default False is returned.
    ''' </summary>
    Private Function GetImage(ByVal key As Integer, ByVal x As System.Drawing.Size, ByRef ms As System.IO.MemoryStream) As Boolean
        Dim dtImage As DataRow = Nothing
        Dim docname As String = ""
        Dim query As String = "SELECT TOP 1 TBU013.FLU001 AS DocumentId, TBU012.FLU002 as fileName, TBU013.KEYID as Id FROM TBU013 LEFT OUTER JOIN TBU012 ON TBU013.FLU001 = TBU012.KEYID " & _
                    "WHERE TBU012.FLU001 = '1' AND TBU013.FLU003 = {0} ORDER BY TBU013.FLU002 DESC, TBU013.KEYID ASC"


        ' TOP 1 with the ORDER BY makes the choice deterministic when several documents match.
        If Main.SW.GetDataDB(dtImage, String.Format(query, key), "TBU013") Then
            If Main.DownloadImage(dtImage("DocumentId"), x, ms, docname) AndAlso ms.Length > 0 Then
                GetImage = True
            End If
        End If
    End Function

End Class
