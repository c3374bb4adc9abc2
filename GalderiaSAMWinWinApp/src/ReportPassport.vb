''' <summary>
''' Builds a passport report for one TAB033 record as an Infragistics report document. CreateReport
''' reads the record by key, sets a repeating page header and footer, and lays out a general-data
''' table with the logo. It then writes one table of component groups: first those under each TAB017
''' record whose FLD019 is the key, then those attached straight to the record. Each group's Soort
''' goes to FillGroup, which queries the component fields and passes them to FillComponents to lay
''' out as label/value pairs. FillConditions adds a last conditions table. The fields below are set
''' in CreateReport and read by the helpers, so CreateReport must run first.
''' </summary>
Public Class ReportPassPort
    Inherits ReportBase

    ''' <summary>
    ''' Background color of the subheader cells. It is assigned at the start of CreateReport and
    ''' read again when FillConditions and the group headings draw their header cells.
    ''' </summary>
    Dim backColorSubHeader As Infragistics.Documents.Reports.Graphics.Color
    ''' <summary>
    ''' Width of the left label column. It is set in CreateReport before any table is built and
    ''' reused by FillComponents and FillConditions, so their columns line up with the general-data
    ''' table.
    ''' </summary>
    Dim firstColumnWidth As Infragistics.Documents.Reports.Report.Width
    ''' <summary>
    ''' Width of the right-hand label column, set and shared the same way as firstColumnWidth.
    ''' </summary>
    Dim secondColumnWidth As Infragistics.Documents.Reports.Report.Width
#Region " ReportDetail "

    ''' <summary>
    ''' Builds the whole report for the TAB033 row whose KEYID equals key. If that row cannot be
    ''' read, nothing is added to contentSection and no file name is set.
    ''' </summary>
    Public Overrides Sub CreateReport(ByVal key As Integer)
        Dim dr As DataRow = Nothing
        Dim errMessage As String = Nothing


        backColorSubHeader = New Infragistics.Documents.Reports.Graphics.Color(181, 230, 255)
        ' Pulls the record together with the descriptions of its linked rows in TAB002, TAB035,
        ' TAB023, TAB009 and TAB008. The nested RIGHT JOINs keep the TAB033 row even when a link
        ' is missing, so those description columns can be null. ToString below then prints them as
        ' empty text.
        Dim selectDetail As String = String.Format("SELECT TAB002.FLD_OM AS VZ, TAB033.FLD_ID AS FLD_ID, TAB033.FLD_OM AS FLD_OM, TAB033.FLD013 AS FLD013, TAB033.FLU006 AS FLU006, TAB033.FLU003 AS FLU003, TAB033.FLU004 AS FLU004, TAB033.FLU005 AS FLU005, TAB033.FLU001 AS FLU001, TAB033.FLD014 AS FLD014, TAB035.FLD_OM AS FLD005, TAB023.FLD_OM AS FLD001, TAB009.FLD_OM AS FLD002, TAB008.FLD_OM AS FLD003 FROM TAB008 RIGHT JOIN (TAB009 RIGHT JOIN (TAB023 RIGHT JOIN (TAB035 RIGHT JOIN (TAB002 RIGHT JOIN TAB033 ON TAB002.KEYID = TAB033.FLD006) ON TAB035.KEYID = TAB033.FLD005) ON TAB023.KEYID = TAB033.FLD001) ON TAB009.KEYID = TAB033.FLD002) ON TAB008.KEYID = TAB033.FLD003 WHERE TAB033.KEYID = {0}", key)
        If SW.GetDataDB(dr, selectDetail, "TAB033") Then


            ' The record's code becomes part of the output file name, so each record gets its own
            ' report file.
            ReportFileName = "Voorziening " & dr("FLD_ID").ToString

            contentSection.PagePaddings.Horizontal = 20
            contentSection.PageNumbering.Style = blackSmallerStyle
            contentSection.PageNumbering.OffsetX = -15
            contentSection.PageNumbering.OffsetY = -41

            firstColumnWidth = New Infragistics.Documents.Reports.Report.FixedWidth(110)
            secondColumnWidth = New Infragistics.Documents.Reports.Report.FixedWidth(80)

            ' Repeat makes the header appear on every page. It holds the title with the record
            ' code at x 0, today's date at x 480, and a rule at y 20 under both.
            Dim header As Infragistics.Documents.Reports.Report.Section.ISectionHeader = contentSection.AddHeader
            header.Repeat = True
            header.Height = 25
            header.AddText(0, 0).AddContent(String.Format("Paspoort van voorziening: {0}", dr("FLD_ID").ToString), blackSmallerStyle)
            header.AddText(480, 0).AddContent(Date.Today.ToString("d MMM yyyy"), blackSmallerStyle)
            Dim line2 As Infragistics.Documents.Reports.Report.Shapes.ILine = header.Shapes.AddLine()
            line2.Pen = New Infragistics.Documents.Reports.Graphics.Pen(Infragistics.Documents.Reports.Graphics.Colors.Black, 1)
            line2.X1 = 1
            line2.X2 = 600

            line2.Y1 = 20
            line2.Y2 = 20

            ' The footer also repeats on each page. Its rule sits at y 0, above the organisation
            ' text at y 10.
            Dim footer As Infragistics.Documents.Reports.Report.Section.ISectionFooter = contentSection.AddFooter
            footer.Repeat = True
            footer.Height = 25
            footer.AddText(0, 10).AddContent(String.Format("SAM - {0}", Main.SAMConfig.CurrentOrganisation.Name), blackSmallerStyle)

            Dim line21 As Infragistics.Documents.Reports.Report.Shapes.ILine = footer.Shapes.AddLine()
            line21.Pen = New Infragistics.Documents.Reports.Graphics.Pen(Infragistics.Documents.Reports.Graphics.Colors.Black, 1)
            line21.X1 = 1
            line21.X2 = 600

            line21.Y1 = 0
            line21.Y2 = 0


            ' Outer general-data table. Its first row is the "Algemene gegevens" heading, and its
            ' second row holds a nested bordered table on the left with the logo cell to its
            ' right.
            Dim tabelsJA As Infragistics.Documents.Reports.Report.Table.ITable = contentSection.AddTable
            tabelsJA.Background = New Infragistics.Documents.Reports.Report.Background(New Infragistics.Documents.Reports.Graphics.Color(240, 240, 220))
            tabelsJA.Margins.Top = 5
            tabelsJA.Margins.Bottom = 2

            Dim detailRow As Infragistics.Documents.Reports.Report.Table.ITableRow = tabelsJA.AddRow()
            Dim cell As Infragistics.Documents.Reports.Report.Table.ITableCell = AddCell(detailRow)
            cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
            cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Center
            Dim text As Infragistics.Documents.Reports.Report.Text.IText = cell.AddText()
            text.Style = blueLargeStyle
            text.AddContent("Algemene gegevens")

            detailRow = tabelsJA.AddRow
            ' The nested table takes the first cell of this row. imageCell is added to the same
            ' detailRow afterwards, which places the logo beside the six label/value rows.
            Dim tabelContainer As Infragistics.Documents.Reports.Report.Table.ITable = detailRow.AddCell.AddTable
            tabelContainer.Background = New Infragistics.Documents.Reports.Report.Background(New Infragistics.Documents.Reports.Graphics.Color(240, 240, 220))
            tabelContainer.Borders = New Infragistics.Documents.Reports.Report.Borders(Infragistics.Documents.Reports.Graphics.Pens.Black)
            tabelContainer.Margins.Top = 0
            tabelContainer.Margins.Bottom = 0

            Dim subDetailRow As Infragistics.Documents.Reports.Report.Table.ITableRow = tabelContainer.AddRow
            AddCells(subDetailRow, "Code", dr("FLD_ID").ToString, firstColumnWidth)
            subDetailRow = tabelContainer.AddRow
            AddCells(subDetailRow, "Bouwjaar", dr("FLD013").ToString, firstColumnWidth)
            subDetailRow = tabelContainer.AddRow
            AddCells(subDetailRow, "Omschrijving", dr("FLD_OM").ToString, firstColumnWidth)
            subDetailRow = tabelContainer.AddRow
            AddCells(subDetailRow, "Postcode", dr("FLU006").ToString, firstColumnWidth)
            subDetailRow = tabelContainer.AddRow
            AddCells(subDetailRow, "Soort", dr("VZ").ToString, firstColumnWidth)
            subDetailRow = tabelContainer.AddRow
            AddCells(subDetailRow, "Type", dr("FLD005").ToString, firstColumnWidth)

            ' imageCell with logo
            Dim imageCell As Infragistics.Documents.Reports.Report.Table.ITableCell = AddCell(detailRow)
            imageCell.Width = New Infragistics.Documents.Reports.Report.FixedWidth(160)
            ' imageCell maximum width
            Dim image As Infragistics.Documents.Reports.Report.IImage = imageCell.AddImage(New Infragistics.Documents.Reports.Graphics.Image(My.Resources.header_report))
            image.Width = New Infragistics.Documents.Reports.Report.FixedWidth(150)
            ' image width ratio is locked, so by setting the width we set the height as well
            image.KeepRatio = True


            ' These rows carry two pairs each, left with firstColumnWidth and right with
            ' secondColumnWidth. Fields like GPS coordinates and house number sit next to place,
            ' district and street.
            detailRow = tabelsJA.AddRow()
            AddCells(detailRow, "Plaats", dr("FLD001").ToString, firstColumnWidth)
            AddCells(detailRow, "GPS-X", dr("FLU003").ToString, secondColumnWidth)
            detailRow = tabelsJA.AddRow()
            AddCells(detailRow, "Wijk", dr("FLD002").ToString, firstColumnWidth)
            AddCells(detailRow, "GPS-Y", dr("FLU004").ToString, secondColumnWidth)
            detailRow = tabelsJA.AddRow()
            AddCells(detailRow, "Straat", dr("FLD003").ToString, firstColumnWidth)
            AddCells(detailRow, "Huisnr.", dr("FLU001").ToString, secondColumnWidth)
            detailRow = tabelsJA.AddRow()
            AddCells(detailRow, "Opmerking", dr("FLD014").ToString, firstColumnWidth)


            contentSection.AddGap.Height = New Infragistics.Documents.Reports.Report.FixedHeight(20)

            ' tabelsJA now points to a new second table. The general-data table stays in the
            ' section as already built.
            tabelsJA = contentSection.AddTable()
            tabelsJA.Margins.Top = 5
            tabelsJA.Margins.Bottom = 2
            Dim virtual_details As DataTable = Nothing
            Dim dtVirtual As DataTable = Nothing
            Dim pumpname As String = ""
            ' All TAB017 rows are loaded, and the ones belonging to this record are picked in
            ' memory by FLD019 = key.
            Dim strSQLVirtual As String = "SELECT KEYID, FLD_OM, FLD019 FROM TAB017"
            If SW.GetDataDB(dtVirtual, strSQLVirtual, "TAB017") Then
                ' The number of linked TAB017 rows. It decides below whether an unnamed pump still
                ' gets a heading.
                Dim totalCount As Integer = dtVirtual.Select(String.Format("FLD019 = {0}", key)).Count
                For Each drVirtual As DataRow In dtVirtual.Select(String.Format("FLD019 = {0}", key))
                    pumpname = ""


                    ' Returns the distinct Soort values, plus the pump name, for components whose
                    ' FLD009 is this TAB017 row ({0}). TBU010 rows count when they match the
                    ' component's FLD_AD or the organisation's BaseId ({1}). Soort is "1" for
                    ' pumps, otherwise the component's own FLU001 name or, when that is null,
                    ' TBU001.FLU003.
                    strSQLVirtual = "SELECT DISTINCT CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034.FLU001, TBU001.FLU003) END AS Soort, TAB034.FLU001 AS PumpName FROM TAB034 INNER JOIN TBU010 ON (TAB034.FLU004 = TBU010.FLU001 AND (TBU010.FLD_AD = TAB034.FLD_AD OR TBU010.FLD_AD = {1})) LEFT OUTER JOIN TBU007 ON (TBU007.FLU001 = TAB034.KEYID AND TBU010.FLU002 = TBU007.FLU002) LEFT OUTER JOIN TBU001 ON (TAB034.FLU004 = TBU001.KEYID) LEFT OUTER JOIN TBU008 ON (TBU010.FLU002 = TBU008.KEYID) LEFT OUTER JOIN TBU013 ON (TBU013.FLU004 = TAB034.KEYID AND TBU013.FLU002 = '2') LEFT OUTER JOIN TBU012 ON (TBU013.FLU001 = TBU012.KEYID) WHERE TBU001.FLU006 = '2' AND TAB034.FLD009 = {0} ORDER BY CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034.FLU001, TBU001.FLU003) END, TAB034.FLU001 ASC"
                    If SW.GetDataDB(virtual_details, String.Format(strSQLVirtual, drVirtual("KEYID"), Main.SAMConfig.CurrentOrganisation.BaseId), "TAB034") Then
                        For Each drDetail As DataRow In virtual_details.Rows
                            Dim installationName As String = ""


                            ' Rows are ordered by Soort, so the "1" (pump) rows come before
                            ' "2". The mechanical header then reuses the pumpname left by the
                            ' last pump row of this virtual, and pumpname is reset per virtual
                            ' and in Case "1".
                            Select Case drDetail("Soort")
                                ' Pump rows take their heading from the pump name. Example: a null
                                ' PumpName with totalCount = 1 gives the heading "Pomp". With
                                ' totalCount = 2 the name stays empty, so the heading and its
                                ' group are skipped by the length check below.
                                Case "1"
                                    pumpname = ""

                                    If Not IsDBNull(drDetail("PumpName")) Then
                                        pumpname = drDetail("PumpName").ToString
                                        installationName = pumpname
                                    Else
                                        If totalCount = 1 Then
                                            installationName = "Pomp"
                                        End If

                                    End If
                                Case "2"
                                    installationName = String.Format("Mechanische installatie {0}", pumpname)
                                Case "3"

                                    installationName = String.Format("Electrische installatie", pumpname)
                                Case "4"

                                    installationName = String.Format("Bouwkundig", pumpname)
                                ' Any Soort other than "1" to "4", such as a component's own name,
                                ' is printed as its heading as it stands.
                                Case Else
                                    installationName = drDetail("Soort").ToString
                            End Select
                            ' An empty installationName skips both the heading row and FillGroup,
                            ' so the group's components are left out of the report.
                            If installationName.Length > 0 Then
                                detailRow = tabelsJA.AddRow()
                                ' KeepWithNext ties the heading row to the first component row
                                ' below it, so a heading is not left alone at the bottom of a
                                ' page.
                                detailRow.KeepWithNext = True
                                cell = AddCell(detailRow)
                                cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                                cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Center
                                cell.Paddings.Top = 5
                                text = cell.AddText()
                                text.Style = blackLargeStyle
                                text.AddContent(installationName)

                                ' Passing the TAB017 KEYID as pumpId makes FillGroup select
                                ' components by FLD009. The Soort value must come from the same
                                ' expression FillGroup filters on, or the group comes back empty.
                                FillGroup(tabelsJA, key, drDetail("Soort"), drVirtual("KEYID"))
                            End If
                        Next
                    End If
                Next

            End If
            ' Components attached straight to this record (FLD001 = key, FLD009 null), grouped by
            ' Soort. Here Soort is FLU001, else TBU001.FLU003, else an empty string.
            strSQLVirtual = "SELECT DISTINCT ISNULL(TAB034.FLU001, ISNULL(TBU001.FLU003,'')) AS Soort FROM TAB034 INNER JOIN TBU010 ON TAB034.FLU004 = TBU010.FLU001 LEFT OUTER JOIN TBU007 ON (TBU007.FLU001 = TAB034.KEYID AND TBU010.FLU002 = TBU007.FLU002) LEFT OUTER JOIN TBU001 ON (TAB034.FLU004 = TBU001.KEYID) LEFT OUTER JOIN TBU008 ON (TBU010.FLU002 = TBU008.KEYID) LEFT OUTER JOIN TBU013 ON (TBU013.FLU004 = TAB034.KEYID AND TBU013.FLU002 = '2') LEFT OUTER JOIN TBU012 ON (TBU013.FLU001 = TBU012.KEYID) WHERE (TBU001.FLU006 = '2' AND TAB034.FLD001 = {0} AND TAB034.FLD009 IS NULL) ORDER BY ISNULL(TAB034.FLU001, ISNULL(TBU001.FLU003,'')) ASC"
            If SW.GetDataDB(virtual_details, String.Format(strSQLVirtual, key), "TAB034", errMessage) Then
                For Each drDetail As DataRow In virtual_details.Rows


                    ' Unlike the linked groups above, every Soort found here gets a heading row,
                    ' with no length check.
                    detailRow = tabelsJA.AddRow()
                    cell = AddCell(detailRow)
                    cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                    cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Center
                    cell.Paddings.Top = 5
                    text = cell.AddText()
                    text.Style = blackLargeStyle
                    Select Case drDetail("Soort")
                        Case "1"

                            text.AddContent("Pomp")
                        Case "2"
                            text.AddContent(String.Format("Mechanische installatie {0}", ""))
                        Case "3"
                            text.AddContent("Electrische installatie")

                        Case "4"
                            text.AddContent("Bouwkundig")

                        Case Else
                            text.AddContent(drDetail("Soort").ToString)
                    End Select

                    ' A pumpId of 0 sends FillGroup down its objectId branch, matching the FLD009
                    ' IS NULL filter used by this query.
                    FillGroup(tabelsJA, key, drDetail("Soort"), 0)
                Next

            End If
            ' Conditions are added last, after all component groups, as a separate table in the
            ' same section.
            FillConditions(contentSection, key)

        End If
    End Sub

    ''' <summary>
    ''' Adds a "Condities" table listing each component of the record whose TBU001.FLU004 is '1',
    ''' with its inspection date, condition and remark. Data comes through Main.GetDataDBFromCache
    ''' instead of SW.GetDataDB.
    ''' </summary>
    Private Sub FillConditions(ByRef contentSection As Infragistics.Documents.Reports.Report.Section.ISection, ByVal key As Integer)

        Dim dt As DataTable = Nothing

        ' InspectionDate is null when the component has no condition (FLU002). Otherwise it is
        ' FLD008, else TBU004.FLU002, else the server's current date. Component is TBU001.FLD_OM
        ' when FLD009 is null. It is the TAB017 description when Soort is "1" or longer than one
        ' character, and otherwise TBU001.FLD_OM, a space and that description.
        Dim strSQL As String = "SELECT TAB034.KEYID AS TAB034_KEYID, TAB034.FLU007 as ConditionRemark, TAB052.FLD_OM AS ConditionDesc, CASE WHEN TAB034.FLU002 IS NULL THEN NULL ELSE  ISNULL(TAB034.FLD008, ISNULL(TBU004.FLU002, GETDATE())) END as InspectionDate, TAB034.FLU002 as Condition, CASE WHEN TAB034.FLD009 IS NULL THEN TBU001.FLD_OM WHEN LEN(ISNULL(TAB034.FLU001, TBU001.FLU003)) > 1 OR ISNULL(TAB034.FLU001, TBU001.FLU003) = '1' THEN (select TAB017X.FLD_OM from TAB017 as TAB017X where TAB017X.KEYID = TAB034.FLD009) ELSE TBU001.FLD_OM + ' ' + (select TAB017Y.FLD_OM from TAB017 as TAB017Y where TAB017Y.KEYID = TAB034.FLD009) END AS Component, TAB033.FLD_ID AS [TAB034_FLD001], TAB034.FLD007 AS [TAB034_FLD007], TBU001.FLD_OM AS [TAB034_FLU004_FLD_OM], TAB017.FLD_ID AS [TAB034_FLD009_FLD_ID], TAB052.FLD_OM AS [TAB034_FLU002_FLD_OM], TAB052.FLU001 AS [TAB034_FLU002_FLU001] FROM TBU004 RIGHT JOIN (TAB052 RIGHT JOIN (TAB017 RIGHT JOIN (TBU001 RIGHT JOIN (TAB033 RIGHT JOIN TAB034 ON TAB033.KEYID = TAB034.FLD001) ON TBU001.KEYID = TAB034.FLU004) ON TAB017.KEYID = TAB034.FLD009) ON TAB052.KEYID = TAB034.FLU002) ON TBU004.KEYID = TAB034.FLU006 WHERE ((TBU001.FLU004 = '1' AND TAB034.FLD001 = {0})) ORDER BY TBU001.FLU003,  ISNULL(CASE WHEN TAB034.FLD009 IS NULL THEN TBU001.FLD_OM WHEN LEN(ISNULL(TAB034.FLU001, TBU001.FLU003)) > 1 OR ISNULL(TAB034.FLU001, TBU001.FLU003) = '1' THEN (select TAB017X.FLD_OM from TAB017 as TAB017X where TAB017X.KEYID = TAB034.FLD009) ELSE TBU001.FLD_OM + ' ' + (select TAB017Y.FLD_OM from TAB017 as TAB017Y where TAB017Y.KEYID = TAB034.FLD009) END, TBU001.FLU003) ASC"
        If Main.GetDataDBFromCache(dt, String.Format(strSQL, key), "TAB034") Then
            ' The gap, table and heading are written as soon as the query call succeeds, before
            ' any data row is read.
            contentSection.AddGap.Height = New Infragistics.Documents.Reports.Report.FixedHeight(20)
            Dim tabelsJA As Infragistics.Documents.Reports.Report.Table.ITable = contentSection.AddTable()
            tabelsJA.Margins.Top = 5
            tabelsJA.Margins.Bottom = 2


            Dim detailRow As Infragistics.Documents.Reports.Report.Table.ITableRow = tabelsJA.AddRow()
            detailRow.KeepWithNext = True
            Dim cell As Infragistics.Documents.Reports.Report.Table.ITableCell = AddCell(detailRow)
            cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
            cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Center
            cell.Paddings.Top = 5
            Dim text As Infragistics.Documents.Reports.Report.Text.IText = cell.AddText()
            text.Style = blackLargeStyle
            text.AddContent("Condities")



            ' Each row has four cells: bold component name at firstColumnWidth, date, condition
            ' description at secondColumnWidth, then the remark.
            For Each drDetail As DataRow In dt.Rows
                detailRow = tabelsJA.AddRow()

                text = AddCell(detailRow, firstColumnWidth).AddText()
                text.Style = boldStyle
                text.AddContent(drDetail("Component").ToString)

                text = AddCell(detailRow).AddText()
                ' A null date leaves its cell empty. Otherwise the value is cast to Date and
                ' printed day-month-year, e.g. 05-03-2021.
                If Not IsDBNull(drDetail("InspectionDate")) Then
                    text.AddContent(DirectCast(drDetail("InspectionDate"), Date).ToString("dd-MM-yyyy"))
                End If

                text = AddCell(detailRow, secondColumnWidth).AddText()
                text.AddContent(drDetail("ConditionDesc").ToString)

                text = AddCell(detailRow).AddText()
                text.AddContent(drDetail("ConditionRemark").ToString)


            Next


        End If


    End Sub
    ''' <summary>
    ''' Loads the field rows of one component group and passes them to FillComponents. A nonzero
    ''' pumpId selects components with FLD009 = pumpId. Zero selects components with FLD001 =
    ''' objectId and no FLD009.
    ''' </summary>
    Private Sub FillGroup(ByRef table As Infragistics.Documents.Reports.Report.Table.ITable, ByVal objectId As Integer, ByVal soort As String, ByVal pumpId As Integer)

        Dim dt As DataTable = Nothing
        Dim strSQL As String
        If pumpId <> 0 Then
            ' The Soort filter ({1}) repeats the CASE expression of the heading query in
            ' CreateReport so each group matches its heading. Rows are ordered by component before
            ' field order (TBU010.FLU005), which FillComponents relies on to keep one component's
            ' fields together.
            strSQL = "SELECT TBU001.KEYID AS TBU001_KEYID, TBU007.KEYID AS TBU007_KEYID, TAB034.KEYID AS TAB034_KEYID, TBU008.KEYID AS TBU008_KEYID, TBU012.KEYID AS TBU012_KEYID, TBU012.FLU001 AS DocType, CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034.FLU001, TBU001.FLU003) END AS Soort, TAB034.FLU001 AS PumpName, ISNULL(TBU010.FLD_OM, TBU008.FLD_OM) AS Label, ISNULL(TBU001.FLU008, TBU001.FLD_OM) AS Paspoort, TBU010.FLU004 AS Editor, TBU007.FLU003 AS Value , ISNULL(TBU007.FLU002,TBU008.KEYID) AS ValueType, TBU007.FLU004 As FreeValue, TBU012.FLU003 AS Document, TBU012.FLU001 AS DocumentType FROM TAB034 INNER JOIN TBU010 ON (TAB034.FLU004 = TBU010.FLU001 AND (TBU010.FLD_AD = TAB034.FLD_AD OR TBU010.FLD_AD = {2})) LEFT OUTER JOIN TBU007 ON (TBU007.FLU001 = TAB034.KEYID AND TBU010.FLU002 = TBU007.FLU002) LEFT OUTER JOIN TBU001 ON (TAB034.FLU004 = TBU001.KEYID) LEFT OUTER JOIN TBU008 ON (TBU010.FLU002 = TBU008.KEYID) LEFT OUTER JOIN TBU013 ON (TBU013.FLU004 = TAB034.KEYID AND TBU013.FLU002 = '2') LEFT OUTER JOIN TBU012 ON (TBU013.FLU001 = TBU012.KEYID) WHERE (TBU001.FLU006 = '2' AND TAB034.FLD009 = {0}) AND CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034.FLU001, TBU001.FLU003) END = '{1}'ORDER BY TBU001.FLU003, CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034.FLU001, TBU001.FLU003) END, TBU001.FLU007, ISNULL(TBU001.FLU008, TBU001.FLD_OM), TBU010.FLU005, TBU010.FLD_OM ASC"
            ' A Nothing soort becomes an empty string, and single quotes are doubled so the value
            ' fits inside the quoted SQL literal. BaseId fills {2} for the TBU010.FLD_AD match.
            strSQL = String.Format(strSQL, pumpId, If(soort, "").Replace("'", "''"), Main.SAMConfig.CurrentOrganisation.BaseId)
        Else

            ' Same columns as above, but Soort is ISNULL(FLU001, TBU001.FLU003), matching the
            ' heading query for components with no FLD009.
            strSQL = "SELECT TBU001.KEYID AS TBU001_KEYID, TBU007.KEYID AS TBU007_KEYID, TAB034.KEYID AS TAB034_KEYID, TBU008.KEYID AS TBU008_KEYID, TBU012.KEYID AS TBU012_KEYID, TBU012.FLU001 AS DocType, ISNULL(TAB034.FLU001, TBU001.FLU003) AS Soort, ISNULL(TBU010.FLD_OM, TBU008.FLD_OM) AS Label, ISNULL(TBU001.FLU008, TBU001.FLD_OM) AS Paspoort, TBU010.FLU004 AS Editor, TBU007.FLU003 AS Value , ISNULL(TBU007.FLU002,TBU008.KEYID) AS ValueType, TBU007.FLU004 As FreeValue, TBU012.FLU003 AS Document, TBU012.FLU001 AS DocumentType FROM TAB034 INNER JOIN TBU010 ON (TAB034.FLU004 = TBU010.FLU001 AND (TBU010.FLD_AD = TAB034.FLD_AD OR TBU010.FLD_AD = {2})) LEFT OUTER JOIN TBU007 ON (TBU007.FLU001 = TAB034.KEYID AND TBU010.FLU002 = TBU007.FLU002) LEFT OUTER JOIN TBU001 ON (TAB034.FLU004 = TBU001.KEYID) LEFT OUTER JOIN TBU008 ON (TBU010.FLU002 = TBU008.KEYID) LEFT OUTER JOIN TBU013 ON (TBU013.FLU004 = TAB034.KEYID AND TBU013.FLU002 = '2') LEFT OUTER JOIN TBU012 ON (TBU013.FLU001 = TBU012.KEYID) WHERE (TBU001.FLU006 = '2' AND TAB034.FLD001 = {0} AND TAB034.FLD009 IS NULL) AND ISNULL(TAB034.FLU001, TBU001.FLU003) = '{1}'ORDER BY TBU001.FLU003, TAB034.FLU001, TBU001.FLU007, ISNULL(TBU001.FLU008, TBU001.FLD_OM), TBU010.FLU005, TBU010.FLD_OM ASC"
            strSQL = String.Format(strSQL, objectId, If(soort, "").Replace("'", "''"), Main.SAMConfig.CurrentOrganisation.BaseId)

        End If

        If SW.GetDataDB(dt, strSQL, "TAB034") Then
            FillComponents(table, dt)
        End If



    End Sub

    ''' <summary>
    ''' Lays out the field rows of dtDetails in four-cell table rows: label, value, label, value. A
    ''' new block starts each time TAB034_KEYID differs from the previous row, so one component's
    ''' rows need to be adjacent.
    ''' </summary>
    Private Sub FillComponents(ByRef table As Infragistics.Documents.Reports.Report.Table.ITable, ByRef dtDetails As DataTable)

        Dim detailID As Integer
        Dim dtList As DataTable = Nothing
        Dim count As Integer
        Dim detailRow As Infragistics.Documents.Reports.Report.Table.ITableRow
        Dim cell As Infragistics.Documents.Reports.Report.Table.ITableCell = Nothing
        Dim cell1 As Infragistics.Documents.Reports.Report.Table.ITableCell = Nothing
        Dim cell2 As Infragistics.Documents.Reports.Report.Table.ITableCell = Nothing
        Dim cell3 As Infragistics.Documents.Reports.Report.Table.ITableCell = Nothing
        Dim cell4 As Infragistics.Documents.Reports.Report.Table.ITableCell = Nothing
        Dim text As Infragistics.Documents.Reports.Report.Text.IText

        ' TBU009 is read once per call to look up drop-down texts below. If that read fails, no
        ' component rows are written at all.
        If SW.GetDataDB(dtList, "SELECT KEYID, FLD_OM, FLU001, FLU002, FLU003 FROM TBU009 ORDER BY FLD_OM", "TBU009") Then
            count = 0
            For Each dr As DataRow In dtDetails.Rows
                ' detailID starts at 0, so the first data row always opens a block as long as its
                ' key is nonzero.
                If detailID <> dr("TAB034_KEYID") Then
                    count = 0
                    'first > create row
                    detailRow = table.AddRow
                    cell2 = AddCell(detailRow, firstColumnWidth)
                    cell1 = AddCell(detailRow)
                    cell4 = AddCell(detailRow, secondColumnWidth)
                    cell3 = AddCell(detailRow)
                    detailID = dr("TAB034_KEYID")
                End If
                count = count + 1


                ' count is the field's position within its component. Example for five fields: 1
                ' puts the Paspoort title in cell2 and the value in cell1. 2 puts label and value
                ' in cell4 and cell3. 3 opens a new row with label and value in cell2 and cell1. 4
                ' uses cell4 and cell3, and 5 opens a third row.
                Select Case count Mod 2
                    Case 1
                        If count = 1 Then
                            cell = cell2
                            text = cell.AddText()
                            text.Style = boldStyle
                            text.AddContent(dr("Paspoort").ToString)
                            cell = cell1
                        Else

                            'next row
                            detailRow = table.AddRow
                            cell2 = AddCell(detailRow, firstColumnWidth)
                            cell1 = AddCell(detailRow)
                            cell4 = AddCell(detailRow, secondColumnWidth)
                            cell3 = AddCell(detailRow)
                            cell = cell2
                            text = cell.AddText()
                            text.Style = boldStyle
                            text.AddContent(dr("Label").ToString)
                            cell = cell1
                        End If


                    Case Else

                        cell = cell4
                        text = cell.AddText()
                        text.Style = boldStyle
                        text.AddContent(dr("Label").ToString)
                        cell = cell3
                End Select


                ' The value goes into whichever cell was chosen above, cell1 or cell3, in normal
                ' style next to its bold label.
                text = cell.AddText()
                text.Style = normalStyle
                Select Case dr("Editor").ToString

                    ' Editor "2" always shows FreeValue, even when it is empty.
                    Case "2" 'Vrije tekst
                        text.AddContent(dr("FreeValue").ToString)
                    Case "1", "3"
                        text.AddContent("")
                        ' For editors "1" and "3" a stored Value is resolved only when a TBU007
                        ' row exists. A non-empty FreeValue wins over the lookup. With no Value at
                        ' all, FreeValue is shown instead.
                        If Not IsDBNull(dr("value")) Then
                            If Not IsDBNull(dr("TBU007_KEYID")) Then

                                If dr("FreeValue").ToString.Length = 0 Then

                                    ' Value is used as a TBU009 KEYID in a DataTable filter. If no
                                    ' list row matches, the value cell stays blank.
                                    If dtList.Select(String.Format("KEYID = {0}", dr("Value"))).Length > 0 Then
                                        text.AddContent(dtList.Select(String.Format("KEYID = {0}", dr("Value")))(0)("FLD_OM").ToString)
                                    End If

                                Else
                                    text.AddContent(dr("FreeValue").ToString)
                                End If


                            End If

                        Else
                            text.AddContent(dr("FreeValue").ToString)

                        End If

                    ' Any other editor type gets an empty text in its value cell.
                    Case Else
                End Select


                ' ControlTypeID: 0 = ja/nee veroudering, optioneel,1 = evaluatie, 2 = vrije tekst, 3 = drop down selectie

            Next

        End If


    End Sub

    ''' <summary>
    ''' Looks up the first image document linked to key and downloads it at size x into ms. It
    ''' returns True only when both the lookup and the download succeed and the stream is not empty.
    ''' </summary>
    Private Function GetImage(ByVal key As Integer, ByVal x As Size, ByRef ms As System.IO.MemoryStream) As Boolean

        Dim dr As DataRow = Nothing
        Dim errMessage As String = ""
        ' Only documents whose TBU012.FLU001 is '1' count. TOP 1 with TBU013.FLU002 descending,
        ' then KEYID ascending, picks a single link when several exist.
        Dim strSQL As String = "SELECT TOP 1 TBU013.FLU001 AS DocumentId, TBU012.FLU002 as fileName, TBU013.KEYID as Id FROM TBU013 LEFT OUTER JOIN TBU012 ON TBU013.FLU001 = TBU012.KEYID WHERE TBU012.FLU001 = '1' AND TBU013.FLU003 = {0} ORDER BY TBU013.FLU002 DESC, TBU013.KEYID ASC"
        If SW.GetDataDB(dr, String.Format(strSQL, key), "TBU013") Then


            ' DownloadImage reports failure through errMessage. That text is not passed back, so
            ' the caller only sees False.
            If Main.DownloadImage(CInt(dr("documentId")), x, ms, errMessage) = True Then
                If ms.Length > 0 Then
                    Return True
                End If

            End If

        End If

        ' Reached when the lookup fails, the download fails, or the downloaded stream is empty.
        Return False

    End Function


#End Region

End Class
