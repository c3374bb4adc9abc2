''' <summary>
''' Builds a paged inspection report for one inspection record, using the Infragistics Documents
''' report engine through the contentSection it writes to. CreateReport drives the whole report. It
''' reads the inspection row by key, adds a repeating page header and footer, then a details table
''' that pairs inspection fields with fields of the inspected object, then a measurements table, and
''' then a single results table. The results table is filled in two passes. The first pass goes
''' through the object's pump types: each distinct Soort/PumpName pair with a non-empty heading gets
''' a heading row, then AddPassPortInfo rows, then FillGroup rows. The second pass covers components
''' without a pump type, through FillGroup with pumpId 0. FillGroup only chooses and runs the query,
''' and FillComponents turns each returned row into a four-cell line; the two color fields are set
''' by CreateReport and read by AddPassPortInfo, so the helpers depend on CreateReport having run
''' first.
''' </summary>
Public Class ReportInspection
    Inherits ReportBase

#Region "Declarations"
    ''' <summary>
    ''' Filled background for the column-header cells of the results table; it is assigned only
    ''' inside CreateReport.
    ''' </summary>
    Dim backColorHeader As Infragistics.Documents.Reports.Graphics.Color
    ''' <summary>
    ''' Lighter fill for title rows, group headings and every passport cell in AddPassPortInfo;
    ''' assigned only in CreateReport, which must therefore run before AddPassPortInfo is called.
    ''' </summary>
    Dim backColorSubHeader As Infragistics.Documents.Reports.Graphics.Color

#End Region

    ''' <summary>
    ''' Builds the whole report for the inspection whose KEYID is key. The same key also goes to
    ''' LoadMeasurements, FillGroup and the group queries, where it is matched against
    ''' TBU005.FLU004, so every section shows data of this one inspection.
    ''' </summary>
    Public Overrides Sub CreateReport(ByVal key As Integer)

        ' drControlUnit holds the single inspection row and drlocation the object row; both start
        ' as Nothing and are read only inside the branches that follow successful lookups.
        Dim drControlUnit As DataRow = Nothing
        Dim drlocation As DataRow = Nothing

        ' RGB components; the colors are created on each call, so the helpers that read these
        ' fields later in the same call see them.
        backColorHeader = New Infragistics.Documents.Reports.Graphics.Color(0, 174, 209)
        backColorSubHeader = New Infragistics.Documents.Reports.Graphics.Color(181, 230, 255)
        Dim sql As String = ""

        ' TOP 1 on the key gives at most one row. The LEFT JOINs keep the inspection even when its
        ' TAB031 or TAB022 reference is missing; those columns are then NULL and later print as
        ' empty text. TBU004.FLU001 is aliased ObjectKey and drives every later object and
        ' pump-type lookup.
        sql = "SELECT TOP 1 TBU004.KEYID AS KEYID, TBU004.FLD_ID AS FLD_ID, TBU004.FLD_OM AS FLD_OM, TBU004.FLU002 AS TBU004_FLU002, TBU004.FLU003 AS TBU004_FLU003, TBU004.FLU004 AS TBU004_FLU004, TBU004.FLU001 AS ObjectKey, TAB031.FLD_OM as TAB031_FLD_OM, TAB022.FLD_OM AS TAB022_FLD_OM, TBU004.FLU008 as TBU004_FLU008 FROM TBU004 LEFT JOIN TAB031 ON TBU004.FLU006 = TAB031.KEYID LEFT JOIN TAB022 ON TBU004.FLU007 = TAB022.KEYID WHERE TBU004.KEYID = {0} "
        ' key is an Integer, so {0} becomes its plain digits; for example, key 57 gives WHERE
        ' TBU004.KEYID = 57.
        sql = String.Format(sql, key)

        ' Everything else in the method sits inside this branch, so when this call returns False
        ' the method adds nothing to the report.
        If SW.GetDataDB(drControlUnit, sql, "TBU004") Then

            ' For example, FLD_ID "I-12" gives the file name "Inspectie I-12".
            ReportFileName = "Inspectie " & drControlUnit("FLD_ID").ToString

            contentSection.PagePaddings.Horizontal = 20

            ' Page numbers use the same small style as the header and footer text; the negative
            ' offsets move them away from their default position.
            contentSection.PageNumbering.Style = blackSmallerStyle
            contentSection.PageNumbering.OffsetX = -15
            contentSection.PageNumbering.OffsetY = -41

            ' Repeat = True prints the header on every page; its height of 25 leaves room for the
            ' text at y 0 and the rule at y 20.
            Dim header = contentSection.AddHeader()
            header.Repeat = True
            header.Height = 25
            header.AddText(0, 0).AddContent(String.Format("Inspectierapport: {0}", drControlUnit("FLD_ID").ToString), blackSmallerStyle)

            ' Placed at x 480 so the print date sits near the right end of the rule that runs to x
            ' 600; the format gives a two-digit day, the abbreviated month name in the current
            ' culture and a four-digit year.
            header.AddText(480, 0).AddContent(Date.Today.ToString("dd MMM yyyy"), blackSmallerStyle)

            ' The header rule is a horizontal 1-point black line from x 1 to x 600 at y 20, just
            ' below the header text.
            Dim headerLine As Infragistics.Documents.Reports.Report.Shapes.ILine
            headerLine = header.Shapes.AddLine
            headerLine.Pen = New Infragistics.Documents.Reports.Graphics.Pen(Infragistics.Documents.Reports.Graphics.Colors.Black, 1)
            headerLine.X1 = 1
            headerLine.X2 = 600
            headerLine.Y1 = 20
            headerLine.Y2 = 20

            ' The footer mirrors the header: it repeats on every page, its rule at y 0 acts as a
            ' top border, and the organisation text sits at y 10 below it.
            Dim footer = contentSection.AddFooter()
            footer.Repeat = True
            footer.Height = 25
            footer.AddText(0, 10).AddContent(String.Format("SAM - {0}", SAMConfig.CurrentOrganisation.Name), blackSmallerStyle)

            Dim footerLine As Infragistics.Documents.Reports.Report.Shapes.ILine
            footerLine = footer.Shapes.AddLine
            footerLine.Pen = New Infragistics.Documents.Reports.Graphics.Pen(Infragistics.Documents.Reports.Graphics.Colors.Black, 1)
            footerLine.X1 = 1
            footerLine.X2 = 600
            footerLine.Y1 = 0
            footerLine.Y2 = 0

            ' table, row, cell and text are reused for every table below; each AddTable reassigns
            ' table, so later rows always go into the most recently created table.
            Dim table As Infragistics.Documents.Reports.Report.Table.ITable
            Dim row As Infragistics.Documents.Reports.Report.Table.ITableRow
            Dim cell As Infragistics.Documents.Reports.Report.Table.ITableCell
            Dim text As Infragistics.Documents.Reports.Report.Text.IText
            ' First table: a title row, followed by the details rows, which appear only when the
            ' object lookup succeeds.
            table = contentSection.AddTable()
            table.Margins.Top = 5
            table.Margins.Bottom = 2
            row = table.AddRow()
            ' AddCell without a width spans the row, so the title band covers the full table
            ' width.
            cell = AddCell(row)
            cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
            ' Far vertical alignment places the text at the bottom of the cell.
            cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
            text = cell.AddText()
            text.Style = blueLargeStyle
            text.AddContent("Inspectie")

            ' The nested RIGHT JOINs are all rooted at TAB033, so the object row comes back even
            ' when its TAB002, TAB035, TAB023, TAB009 or TAB008 reference is missing; those
            ' columns are then NULL and print empty. If this lookup fails, the table keeps only
            ' its title row.
            If SW.GetDataDB(drlocation, String.Format("SELECT TAB002.FLD_OM AS VZ, TAB033.FLD_ID AS FLD_ID, TAB033.FLD_OM AS FLD_OM, TAB033.FLD013 AS FLD013, TAB033.FLU006 AS FLU006, TAB033.FLD014 AS FLD014, TAB035.FLD_OM AS FLD005, TAB023.FLD_OM AS FLD001, TAB009.FLD_OM AS FLD002, TAB008.FLD_OM AS FLD003 FROM TAB008 RIGHT JOIN (TAB009 RIGHT JOIN (TAB023 RIGHT JOIN (TAB035 RIGHT JOIN (TAB002 RIGHT JOIN TAB033 ON TAB002.KEYID = TAB033.FLD006) ON TAB035.KEYID = TAB033.FLD005) ON TAB023.KEYID = TAB033.FLD001) ON TAB009.KEYID = TAB033.FLD002) ON TAB008.KEYID = TAB033.FLD003 WHERE TAB033.KEYID = {0}", drControlUnit("ObjectKey")), "TAB033") Then

                ' Each row holds two label/value pairs: the left pair from the inspection row and
                ' the right pair from the object row. The widths passed are a fixed 110, then
                ' relative 40, 20 and 40, which share whatever the fixed column leaves; with 400
                ' units left they get 160, 80 and 160.
                row = table.AddRow()
                AddCells(row, "Inspectie", drControlUnit("FLD_ID").ToString, New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                AddCells(row, "Object", drlocation("FLD_ID").ToString, New Infragistics.Documents.Reports.Report.RelativeWidth(20), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                row = table.AddRow()
                AddCells(row, "Omschrijving", drControlUnit("FLD_OM").ToString, New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                ' An empty label keeps the object description directly under the object's
                ' identifier in the right-hand value column.
                AddCells(row, "", drlocation("FLD_OM").ToString, New Infragistics.Documents.Reports.Report.RelativeWidth(20), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                row = table.AddRow()
                ' datumSAM stays empty when TBU004_FLU002 is NULL; otherwise CDate converts the
                ' value and it prints as day-month-year with dashes.
                Dim datumSAM As String = ""

                If Not IsDBNull(drControlUnit("TBU004_FLU002")) Then
                    datumSAM = CDate(drControlUnit("TBU004_FLU002")).ToString("dd-MM-yyyy")
                End If
                AddCells(row, "Datum", datumSAM, New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                AddCells(row, "Type", drlocation("FLD005").ToString, New Infragistics.Documents.Reports.Report.RelativeWidth(20), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                row = table.AddRow()
                AddCells(row, "Door", drControlUnit("TAB031_FLD_OM").ToString, New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                AddCells(row, "Soort", drlocation("VZ").ToString, New Infragistics.Documents.Reports.Report.RelativeWidth(20), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                row = table.AddRow()
                AddCells(row, "Leverancier", drControlUnit("TAB022_FLD_OM").ToString, New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                AddCells(row, "Bouwjaar", drlocation("FLD013").ToString, New Infragistics.Documents.Reports.Report.RelativeWidth(20), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                row = table.AddRow()
                ' The empty left pair keeps the object's address fields in their right-hand column
                ' for the remaining rows.
                AddCells(row, "", "", New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                AddCells(row, "Postcode", drlocation("FLU006").ToString, New Infragistics.Documents.Reports.Report.RelativeWidth(20), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                row = table.AddRow()
                AddCells(row, "", "", New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                AddCells(row, "Plaats", drlocation("FLD001").ToString, New Infragistics.Documents.Reports.Report.RelativeWidth(20), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                row = table.AddRow()
                AddCells(row, "", "", New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                AddCells(row, "Wijk", drlocation("FLD002").ToString, New Infragistics.Documents.Reports.Report.RelativeWidth(20), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                row = table.AddRow()
                AddCells(row, "", "", New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                AddCells(row, "Straat", drlocation("FLD003").ToString, New Infragistics.Documents.Reports.Report.RelativeWidth(20), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                row = table.AddRow()
                ' The last row has a single pair: after the fixed 110 label, RelativeWidth(100) is
                ' the only relative cell, so the remark takes all the remaining width.
                AddCells(row, "Opmerking", drControlUnit("TBU004_FLU008").ToString, New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(100))
            End If

            'NON Waarden
            Dim pis As New Measurements("FLU005", CInt(drControlUnit("ObjectKey")))

            ' The Measurements instance is built from the object key and then loaded for this
            ' inspection key; reportMeasurements is called only after this load.
            pis.LoadMeasurements(key)

            ' A fixed 20-unit gap separates each table from the one before it.
            contentSection.AddGap.Height = New Infragistics.Documents.Reports.Report.FixedHeight(20)

            table = contentSection.AddTable()
            table.Margins.Top = 5
            table.Margins.Bottom = 2
            ' The header row of this table holds only the title; Repeat reprints it on every page
            ' the table spans, and KeepWithNext keeps it on the same page as the first row after
            ' it.
            row = table.Header
            table.Header.Repeat = True
            row.KeepWithNext = True

            cell = AddCell(row)
            cell.Paddings.Top = 3
            cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
            cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
            text = cell.AddText()
            text.Style = blackLargeStyle
            text.AddContent("Meterstanden")
            ' The measurement rows are written by reportMeasurements into this table, below the
            ' "Meterstanden" title; this report instance is passed along with the table.
            pis.reportMeasurements(Me, table)

            contentSection.AddGap.Height = New Infragistics.Documents.Reports.Report.FixedHeight(20)
            ' Results table: every group heading, passport row and component row from both passes
            ' below goes into this one table, so its column header repeats on every page it spans.
            table = contentSection.AddTable()
            table.Margins.Top = 5
            table.Margins.Bottom = 2
            row = table.Header
            table.Header.Repeat = True
            row.KeepWithNext = True
            ' Empty header cell above the label column. The widths (110 fixed, then relative 20,
            ' 20 and 60) match the four cells FillComponents adds per row; with 400 units left
            ' they give 80, 80 and 240.
            AddCell(row, New Infragistics.Documents.Reports.Report.FixedWidth(110)).Background = New Infragistics.Documents.Reports.Report.Background(backColorHeader)
            cell = AddCell(row, New Infragistics.Documents.Reports.Report.RelativeWidth(20))
            text = cell.AddText()
            cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorHeader)
            text.Style = boldStyle
            text.AddContent("Waarde")

            cell = AddCell(row, New Infragistics.Documents.Reports.Report.RelativeWidth(20))
            text = cell.AddText()
            cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorHeader)
            text.Style = boldStyle
            text.AddContent("Conditie")

            cell = AddCell(row, New Infragistics.Documents.Reports.Report.RelativeWidth(60))
            text = cell.AddText()
            cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorHeader)
            text.Style = boldStyle
            text.AddContent("Advies/opmerking")

            ' dtGroups is reused by both passes and dtDetails holds the pump-type list. subGroup
            ' carries a pump name from a Soort "1" row to later rows of the same pump type.
            Dim dtGroups As System.Data.DataTable = Nothing
            Dim dtDetails As System.Data.DataTable = Nothing
            Dim subGroup As String = ""
            Dim PassportModule As String = ""
            Dim PomptypeName As String = ""
            Dim OptieCount As Integer

            ' All TAB017 rows are read once and then filtered in memory with DataTable.Select.
            sql = "SELECT KEYID, FLD_OM, FLD019 FROM TAB017"
            If SW.GetDataDB(dtDetails, sql, "TAB017") Then

                ' Uses the same filter as the loop below, so OptieCount equals the number of pump
                ' types the loop visits; it decides whether an unnamed Soort "1" group may still
                ' get the heading "Pomp".
                OptieCount = dtDetails.Select(String.Format("FLD019 = {0}", drControlUnit("ObjectKey"))).Count

                ' ObjectKey is formatted into a DataTable filter expression such as FLD019 = 12;
                ' rows with another FLD019, or a NULL one, are skipped.
                For Each drPompType As DataRow In dtDetails.Select(String.Format("FLD019 = {0}", drControlUnit("ObjectKey")))
                    ' Reset for each pump type, so a pump name never carries over from the
                    ' previous pump type.
                    subGroup = ""

                    ' Returns one row per distinct Soort and PumpName among this inspection's
                    ' TBU005 rows whose component belongs to this pump type. Soort is '1' when
                    ' TBU001.FLU003 is '1'; otherwise it is TAB034X.FLU001, falling back to
                    ' TBU001.FLU003 when that is NULL. The ORDER BY repeats the CASE, so rows sort
                    ' by this computed Soort and then by name.
                    sql = "SELECT DISTINCT CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034X.FLU001, TBU001.FLU003) END AS Soort, TAB034X.FLU001 AS PumpName FROM TBU005 LEFT OUTER JOIN (TAB034 INNER JOIN TBU010 ON TAB034.FLU004 = TBU010.FLU001 AND TBU010.FLU003 = '2') ON TAB034.KEYID = TBU005.FLU001 LEFT OUTER JOIN TAB034 AS TAB034X ON TAB034X.KEYID = TBU005.FLU001 LEFT OUTER JOIN TBU001 ON TAB034X.FLU004 = TBU001.KEYID WHERE TBU005.FLU004 = {0} AND TAB034X.FLD009 = {1} ORDER BY CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034X.FLU001, TBU001.FLU003) END, TAB034X.FLU001 ASC"
                    sql = String.Format(sql, key, drPompType("KEYID"))
                    ' Each heading built from dtGroups is followed immediately by its passport and
                    ' component rows, so the output order follows this query's order.
                    If SW.GetDataDB(dtGroups, sql, "TBU005") Then
                        For Each drDetail As DataRow In dtGroups.Rows
                            ' Cleared for each row so the previous row's heading never repeats;
                            ' Case "1" may leave it empty.
                            PomptypeName = ""
                            Select Case drDetail("Soort")
                                Case "1"
                                    ' subGroup is reset here and at the start of each pump type.
                                    ' A "2" row therefore reuses the name left by the most recent
                                    ' "1" row of the same pump type, or none when this one has no
                                    ' "1" row. Ordering by Soort puts "1"
                                    ' before "2" within one pump type.
                                    subGroup = ""
                                    ' A named Soort "1" row uses its PumpName both as its heading
                                    ' and as subGroup for the following "2" rows. Without a name
                                    ' it is headed "Pomp" only when the object has exactly one
                                    ' pump type; with two or more, the name stays empty and the
                                    ' whole group is skipped below.
                                    If Not IsDBNull(drDetail("PumpName")) Then
                                        subGroup = drDetail("PumpName").ToString
                                        PomptypeName = subGroup
                                    ElseIf OptieCount = 1 Then
                                        PomptypeName = "Pomp"
                                    End If

                                    PassportModule = "pump"
                                Case "2"
                                    ' Example: after a "1" row named P1, a "2" row is headed
                                    ' "Mechanische installatie P1"; with no such row, the heading
                                    ' ends in a space.
                                    PomptypeName = String.Format("Mechanische installatie {0}", subGroup)
                                    PassportModule = "mec"
                                Case "3"
                                    PomptypeName = String.Format("Electrische installatie", subGroup)
                                    PassportModule = "ele"
                                Case "4"
                                    PomptypeName = String.Format("Bouwkundig", subGroup)
                                    PassportModule = "bouw"
                                ' Any other Soort shows its own text as the heading and gets no
                                ' passport rows, because AddPassPortInfo adds nothing for an empty
                                ' module.
                                Case Else
                                    PomptypeName = drDetail("Soort").ToString
                                    PassportModule = ""
                            End Select
                            ' An empty heading skips the heading row, the passport rows and
                            ' FillGroup, so that group's components are not listed at all.
                            If PomptypeName.Length > 0 Then
                                row = table.AddRow
                                ' KeepWithNext keeps the heading on the same page as the first row
                                ' after it.
                                row.KeepWithNext = True

                                cell = AddCell(row)
                                cell.Paddings.Top = 3
                                cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                                cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                                text = cell.AddText()
                                text.Style = blackLargeStyle
                                text.AddContent(PomptypeName)
                                ' Passport rows come before the component rows. "pump" and "mec"
                                ' are looked up by the pump type key, "ele" and "bouw" by the
                                ' object key.
                                AddPassPortInfo(table, PassportModule, drPompType("KEYID"), drControlUnit("ObjectKey"))
                                ' Soort is the computed value from the query above, so FillGroup's
                                ' identical CASE expression selects exactly this group's rows for
                                ' this pump type.
                                FillGroup(table, key, drDetail("Soort"), drPompType("KEYID"))

                            End If
                        Next
                    End If
                Next
            End If

            ' Second pass: components of this inspection that have no pump type (FLD009 IS NULL).
            ' Soort has no '1' special case here: it is TAB034X.FLU001, or TBU001.FLU003 when that
            ' is NULL, and rows sort by it.
            sql = "SELECT DISTINCT ISNULL(TAB034X.FLU001, TBU001.FLU003) AS Soort FROM TBU005 LEFT OUTER JOIN (TAB034 INNER JOIN TBU010 ON TAB034.FLU004 = TBU010.FLU001 AND TBU010.FLU003 = '2') ON TAB034.KEYID = TBU005.FLU001 LEFT OUTER JOIN TAB034 AS TAB034X ON TAB034X.KEYID = TBU005.FLU001 LEFT OUTER JOIN TBU001 ON TAB034X.FLU004 = TBU001.KEYID WHERE TBU005.FLU004 = {0} AND TAB034X.FLD009 IS NULL ORDER BY ISNULL(TAB034X.FLU001, TBU001.FLU003)"

            sql = String.Format(sql, key)
            If SW.GetDataDB(dtGroups, sql, "TBU005") Then
                For Each drRevision As DataRow In dtGroups.Rows
                    ' Each distinct Soort gets one heading row. Unlike the first pass there is no
                    ' pump name, no skipping on an empty heading and no passport rows.
                    row = table.AddRow
                    cell = AddCell(row)
                    row.KeepWithNext = True
                    cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                    cell.Paddings.Top = 3
                    cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                    text = cell.AddText()
                    text.Style = blackLargeStyle
                    ' "1" becomes the fixed heading "Pomp", and an unknown Soort prints its own
                    ' text.
                    Select Case drRevision("Soort")
                        Case "1"
                            text.AddContent("Pomp")
                            PassportModule = "pump"
                        Case "2"
                            text.AddContent(String.Format("Mechanische installatie {0}", ""))
                            PassportModule = "mec"
                        Case "3"
                            text.AddContent("Electrische installatie")
                            PassportModule = "ele"
                        Case "4"
                            text.AddContent("Bouwkundig")
                            PassportModule = "bouw"
                        Case Else
                            text.AddContent(drRevision("Soort").ToString)
                            PassportModule = ""
                    End Select

                    ' pumpId 0 makes FillGroup use its FLD009 IS NULL query, which matches this
                    ' pass.
                    FillGroup(table, key, drRevision("Soort"), 0)

                Next
            End If


        End If

    End Sub

    ''' <summary>
    ''' Adds passport rows for one group under its heading, chosen by subGroup. "pump" and "mec"
    ''' look up by pump type (TAB034.FLD009 = pumpId); "ele" and "bouw" look up by object
    ''' (TAB034.FLD001 = objectId); any other value adds nothing. Each lookup takes the value with
    ''' the highest TBU007.KEYID, and when a lookup fails the label still prints and the value cell
    ''' stays empty.
    ''' </summary>
    Private Sub AddPassPortInfo(ByRef table As Infragistics.Documents.Reports.Report.Table.ITable, subGroup As String, pumpId As Integer, objectId As Integer)
        Dim drPump As DataRow = Nothing
        Dim row As Infragistics.Documents.Reports.Report.Table.ITableRow
        Dim cell As Infragistics.Documents.Reports.Report.Table.ITableCell
        Dim sql As String
        Dim text As Infragistics.Documents.Reports.Report.Text.IText


        Select Case subGroup
            Case "pump"
                ' Row one holds the Fabrikaat and Type pairs, laid out as 110 fixed then relative
                ' 40, 20 and 40 like the details table; every cell gets the sub-header fill.
                row = table.AddRow
                row.KeepWithNext = True
                cell = AddCell(row, New Infragistics.Documents.Reports.Report.FixedWidth(110))
                cell.Paddings.Top = 3
                cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                text = cell.AddText
                text.Style = boldStyle
                text.AddContent("Fabrikaat")
                cell = AddCell(row, New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                cell.Paddings.Top = 3
                cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                text = cell.AddText
                text.Style = normalStyle
                ' NOT ... IS NULL drops entries without text, so TOP 1 with ORDER BY TBU007.KEYID
                ' DESC returns the highest-keyed entry that has a value. The two queries in this
                ' row differ only in the TBU007.FLU002 number.
                sql = "SELECT TOP 1 TBU009.FLD_OM FROM TAB034 RIGHT JOIN (TBU009 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TBU009.KEYID = TBU007.FLU003) ON TAB034.KEYID = TBU007.FLU001 WHERE NOT TBU009.FLD_OM IS NULL AND TAB034.FLU004 = 6 and TBU007.FLU002 = 1 AND TAB034.FLD009 = {0}  ORDER BY TBU007.KEYID DESC"
                sql = String.Format(sql, pumpId)
                ' drPump is reused for every lookup in this method; each result is printed
                ' straight after its call, before the next query runs.
                If SW.GetDataDB(drPump, sql, "TBU007") Then
                    text.AddContent(drPump("FLD_OM").ToString)
                End If


                cell = AddCell(row, New Infragistics.Documents.Reports.Report.RelativeWidth(20))
                cell.Paddings.Top = 3
                cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                text = cell.AddText
                text.Style = boldStyle
                text.AddContent("Type")
                cell = AddCell(row, New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                cell.Paddings.Top = 3
                cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                text = cell.AddText
                text.Style = normalStyle
                sql = "SELECT TOP 1 TBU009.FLD_OM FROM TAB034 RIGHT JOIN (TBU009 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TBU009.KEYID = TBU007.FLU003) ON TAB034.KEYID = TBU007.FLU001 WHERE NOT TBU009.FLD_OM IS NULL AND TAB034.FLU004 = 6 and TBU007.FLU002 = 6 AND TAB034.FLD009 = {0}  ORDER BY TBU007.KEYID DESC"
                sql = String.Format(sql, pumpId)
                If SW.GetDataDB(drPump, sql, "TBU007") Then
                    text.AddContent(drPump("FLD_OM").ToString)
                End If


                ' The second row holds only Serienummer; its value cell has no width, so it takes
                ' the rest of the row.
                row = table.AddRow
                row.KeepWithNext = True
                cell = AddCell(row, New Infragistics.Documents.Reports.Report.FixedWidth(110))
                cell.Paddings.Top = 3
                cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                text = cell.AddText
                text.Style = boldStyle
                text.AddContent("Serienummer")
                cell = AddCell(row)
                cell.Paddings.Top = 3
                cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                text = cell.AddText
                text.Style = normalStyle
                ' This query reads TBU007.FLU004 directly instead of a TBU009 text, so TBU009 is
                ' not joined.
                sql = "SELECT TOP 1 TBU007.FLU004 FROM TAB034 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TAB034.KEYID = TBU007.FLU001 WHERE NOT TBU007.FLU004 IS NULL AND TAB034.FLU004 = 6 and TBU007.FLU002 = 10 AND TAB034.FLD009 = {0} ORDER BY TBU007.KEYID DESC"
                sql = String.Format(sql, pumpId)
                If SW.GetDataDB(drPump, sql, "TBU007") Then
                    text.AddContent(drPump("FLU004").ToString)
                End If
            Case "mec"
                ' The Leidingwerk and Materiaal pairs share one row; both queries accept either
                ' listed TAB034.FLU004 value and differ only in TBU007.FLU002.
                row = table.AddRow
                row.KeepWithNext = True
                cell = AddCell(row, New Infragistics.Documents.Reports.Report.FixedWidth(110))
                cell.Paddings.Top = 3
                cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                text = cell.AddText
                text.Style = boldStyle
                text.AddContent("Leidingwerk")
                cell = AddCell(row, New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                cell.Paddings.Top = 3
                cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                text = cell.AddText
                text.Style = normalStyle
                sql = "SELECT TOP 1 TBU009.FLD_OM FROM TAB034 RIGHT JOIN (TBU009 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TBU009.KEYID = TBU007.FLU003) ON TAB034.KEYID = TBU007.FLU001 WHERE NOT TBU009.FLD_OM IS NULL AND (TAB034.FLU004 = 5 or TAB034.FLU004 = 67) and TBU007.FLU002 = 3 AND TAB034.FLD009 = {0}  ORDER BY TBU007.KEYID DESC"
                sql = String.Format(sql, pumpId)
                If SW.GetDataDB(drPump, sql, "TBU007") Then
                    text.AddContent(drPump("FLD_OM").ToString)
                End If

                cell = AddCell(row, New Infragistics.Documents.Reports.Report.RelativeWidth(20))
                cell.Paddings.Top = 3
                cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                text = cell.AddText
                text.Style = boldStyle
                text.AddContent("Materiaal")
                cell = AddCell(row, New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                cell.Paddings.Top = 3
                cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                text = cell.AddText
                text.Style = normalStyle
                sql = "SELECT TOP 1 TBU009.FLD_OM FROM TAB034 RIGHT JOIN (TBU009 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TBU009.KEYID = TBU007.FLU003) ON TAB034.KEYID = TBU007.FLU001 WHERE NOT TBU009.FLD_OM IS NULL AND (TAB034.FLU004 = 5 or TAB034.FLU004 = 67) and TBU007.FLU002 = 11 AND TAB034.FLD009 = {0}  ORDER BY TBU007.KEYID DESC"
                sql = String.Format(sql, pumpId)
                If SW.GetDataDB(drPump, sql, "TBU007") Then
                    text.AddContent(drPump("FLD_OM").ToString)
                End If
            Case "ele"
                row = table.AddRow
                row.KeepWithNext = True
                cell = AddCell(row, New Infragistics.Documents.Reports.Report.FixedWidth(110))
                cell.Paddings.Top = 3
                cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                text = cell.AddText
                text.Style = boldStyle
                text.AddContent("Schakelkast")
                cell = AddCell(row, New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                cell.Paddings.Top = 3
                cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                text = cell.AddText
                text.Style = normalStyle
                ' Keyed on the object through TAB034.FLD001 instead of the pump type, so every
                ' pump type of the object shows the same Schakelkast and Automaat values.
                sql = "SELECT TOP 1 TBU009.FLD_OM FROM TAB034 RIGHT JOIN (TBU009 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TBU009.KEYID = TBU007.FLU003) ON TAB034.KEYID = TBU007.FLU001 WHERE NOT TBU009.FLD_OM IS NULL AND TAB034.FLU004 in (16,68,74) and TBU007.FLU002 = 1 AND TAB034.FLD001 = {0}  ORDER BY TBU007.KEYID DESC"
                sql = String.Format(sql, objectId)
                If SW.GetDataDB(drPump, sql, "TBU007") Then
                    text.AddContent(drPump("FLD_OM").ToString)
                End If


                cell = AddCell(row, New Infragistics.Documents.Reports.Report.RelativeWidth(20))
                cell.Paddings.Top = 3
                cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                text = cell.AddText
                text.Style = boldStyle
                text.AddContent("Automaat")
                cell = AddCell(row, New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                cell.Paddings.Top = 3
                cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                text = cell.AddText
                text.Style = normalStyle
                sql = "SELECT TOP 1 TBU009.FLD_OM FROM TAB034 RIGHT JOIN (TBU009 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TBU009.KEYID = TBU007.FLU003) ON TAB034.KEYID = TBU007.FLU001 WHERE NOT TBU009.FLD_OM IS NULL AND TAB034.FLU004 in (16,68,74) and TBU007.FLU002 = 6 AND TAB034.FLD001 = {0} ORDER BY TBU007.KEYID DESC"
                sql = String.Format(sql, objectId)
                If SW.GetDataDB(drPump, sql, "TBU007") Then
                    text.AddContent(drPump("FLD_OM").ToString)
                End If

                ' Second row: PLC always prints, but the Uitvoering pair is added only when its
                ' lookup succeeds, so this row has either two or four cells.
                row = table.AddRow
                row.KeepWithNext = True
                cell = AddCell(row, New Infragistics.Documents.Reports.Report.FixedWidth(110))
                cell.Paddings.Top = 3
                cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                text = cell.AddText
                text.Style = boldStyle
                text.AddContent("PLC")
                cell = AddCell(row, New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                cell.Paddings.Top = 3
                cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                text = cell.AddText
                text.Style = normalStyle
                ' Unlike most lookups here, the NULL filter applies to TBU007.FLU004, the column
                ' that is printed.
                sql = "SELECT TOP 1 TBU007.FLU004 FROM TAB034 RIGHT JOIN (TBU009 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TBU009.KEYID = TBU007.FLU003) ON TAB034.KEYID = TBU007.FLU001 WHERE TAB034.FLU004 in (16,68,74) and TBU007.FLU002 = 20 AND TAB034.FLD001 = {0} AND NOT TBU007.FLU004 IS NULL ORDER BY TBU007.KEYID DESC"
                sql = String.Format(sql, objectId)
                If SW.GetDataDB(drPump, sql, "TBU007") Then
                    text.AddContent(drPump("FLU004").ToString)
                End If

                ' The query runs before any cell is added, because its result decides whether the
                ' Uitvoering label appears at all.
                sql = "SELECT TOP 1 TBU009.FLD_OM FROM TAB034 RIGHT JOIN (TBU009 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TBU009.KEYID = TBU007.FLU003) ON TAB034.KEYID = TBU007.FLU001 WHERE TAB034.FLU004 in (16,68,74) and TBU007.FLU002 = 25 AND TAB034.FLD001 = {0}  AND NOT TBU009.FLD_OM IS NULL ORDER BY TBU007.KEYID DESC"
                sql = String.Format(sql, objectId)
                If SW.GetDataDB(drPump, sql, "TBU007") Then
                    cell = AddCell(row, New Infragistics.Documents.Reports.Report.RelativeWidth(20))
                    cell.Paddings.Top = 3
                    cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                    cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                    text = cell.AddText
                    text.Style = boldStyle
                    text.AddContent("Uitvoering")
                    cell = AddCell(row, New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                    cell.Paddings.Top = 3
                    cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                    cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                    text = cell.AddText
                    text.Style = normalStyle
                    text.AddContent(drPump("FLD_OM").ToString)
                End If
            Case "bouw"
                ' One row holding only the Pompput pair, looked up by object.
                row = table.AddRow
                row.KeepWithNext = True
                cell = AddCell(row, New Infragistics.Documents.Reports.Report.FixedWidth(110))
                cell.Paddings.Top = 3
                cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                text = cell.AddText
                text.Style = boldStyle
                text.AddContent("Pompput")
                cell = AddCell(row, New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                cell.Paddings.Top = 3
                cell.Background = New Infragistics.Documents.Reports.Report.Background(backColorSubHeader)
                cell.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                text = cell.AddText
                text.Style = normalStyle
                sql = "SELECT TOP 1 TBU009.FLD_OM FROM TAB034 RIGHT JOIN (TBU009 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TBU009.KEYID = TBU007.FLU003) ON TAB034.KEYID = TBU007.FLU001 WHERE TAB034.FLU004 = 46 and TBU007.FLU002 = 5 AND TAB034.FLD001 = {0} AND NOT TBU009.FLD_OM IS NULL ORDER BY TBU007.KEYID DESC"
                sql = String.Format(sql, objectId)
                If SW.GetDataDB(drPump, sql, "TBU007") Then
                    text.AddContent(drPump("FLD_OM").ToString)
                End If
        End Select


    End Sub


    ''' <summary>
    ''' Adds the component rows of one group to table. A non-zero pumpId restricts the query to that
    ''' pump type and uses the CASE form of Soort; zero restricts it to components without a pump
    ''' type and uses the plain ISNULL form. These expressions must match the ones in CreateReport's
    ''' two passes, or a heading gets no rows under it.
    ''' </summary>
    Private Sub FillGroup(ByRef table As Infragistics.Documents.Reports.Report.Table.ITable, key As Integer, soort As String, pumpId As Integer)
        Dim dtDetails As System.Data.DataTable = Nothing
        Dim sql As String = ""

        If pumpId <> 0 Then
            ' The condition and its remark come first from TBU034 for this inspection (FLU004 =
            ' key), then from TBU034 matched on this inspection's TBU004.FLU002; otherwise the
            ' remark is '' and the condition join compares against 0. Rows sort by TBU001.FLU003,
            ' Soort, ISNULL(TBU001.FLU001, TBU001.KEYID), OHP descending and TBU001.FLU007.
            sql = "SELECT TBU005.KEYID AS TBU005_KEYID, ISNULL(TAB034.KEYID, TAB034X.KEYID) AS TAB034_KEYID, TAB034X.KEYID AS TAB034X_KEYID, TBU011.KEYID AS TBU011_KEYID, TBU008.KEYID AS TBU008_KEYID, TBU010.KEYID AS TBU010_KEYID, CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034X.FLU001, TBU001.FLU003) END AS Soort, TAB034X.FLU001 AS PumpName, ISNULL(TBU010.FLD_OM, TBU008.FLD_OM) AS Label, ISNULL(TBU001.FLU009, TBU001.FLD_OM) AS InspectionText, ISNULL(TBU001.FLU010, TBU001.FLD_OM) AS OHPText, TBU005.FLU002 AS Kwaliteit, TBU005.FLU003 AS Advise, TAB052.FLD_OM AS Conditie, ISNULL((select TOP 1 TBU034.FLD_OM from TBU034 where TBU034.FLU001 = TAB034X.KEYID and TBU034.FLU004 = {0}), ISNULL((select TOP 1 TBU034.FLD_OM from TBU034 where TBU034.FLU001 = TAB034X.KEYID and TBU034.FLU002 = (select TBU004.FLU002 from TBU004 where TBU004.KEYID = {0})), '')) AS ConditieRemark, TAB034X.FLU007 AS ConditieRemarkx, TBU010.FLU004 AS Editor, ISNULL(TBU009.FLD_OM, TBU011.FLU003) AS Value , TBU011.FLU004 AS FreeValue, TBU010.FLU003 AS WaardeSoort, TBU001.FLU004 AS OHP, TBU001.FLU001, TBU001.KEYID AS TBU001_KEYID FROM TBU005 LEFT OUTER JOIN (TAB034 INNER JOIN TBU010 ON TAB034.FLU004 = TBU010.FLU001 AND TBU010.FLU003 = '2') ON TAB034.KEYID = TBU005.FLU001 LEFT OUTER JOIN TAB034 AS TAB034X ON TAB034X.KEYID = TBU005.FLU001 LEFT OUTER JOIN TBU011 ON (TBU011.FLU001 = TBU005.KEYID AND TBU010.FLU002 = TBU011.FLU002) LEFT OUTER JOIN TBU001 ON TAB034X.FLU004 = TBU001.KEYID LEFT OUTER JOIN TBU008 ON TBU010.FLU002 = TBU008.KEYID LEFT OUTER JOIN TAB052 ON ISNULL((select TOP 1 TBU034.FLU003 from TBU034 where TBU034.FLU001 = TAB034X.KEYID and TBU034.FLU004 = {0}), ISNULL((select TOP 1 TBU034.FLU003 from TBU034 where TBU034.FLU001 = TAB034X.KEYID and TBU034.FLU002 = (select TBU004.FLU002 from TBU004 where TBU004.KEYID = {0})), 0)) = TAB052.KEYID LEFT OUTER JOIN TBU009 ON TBU011.FLU003 = TBU009.KEYID WHERE TBU005.FLU004 = {0} AND TAB034X.FLD009 = {1} AND CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034X.FLU001, TBU001.FLU003) END = '{2}'ORDER BY TBU001.FLU003, CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034X.FLU001, TBU001.FLU003) END, ISNULL(TBU001.FLU001, TBU001.KEYID), TBU001.FLU004 DESC, TBU001.FLU007"
            ' Single quotes in soort are doubled so it stays inside the quoted SQL literal; for
            ' example, a'b becomes a''b.
            sql = String.Format(sql, key, pumpId, Replace(soort, "'", "''"))
        Else
            ' Same columns, except that Soort has no '1' special case, PumpName is absent and
            ' ConditieRemarkx is wrapped in ISNULL.
            sql = "SELECT TBU005.KEYID AS TBU005_KEYID, ISNULL(TAB034.KEYID, TAB034X.KEYID) AS TAB034_KEYID, TAB034X.KEYID AS TAB034X_KEYID, TBU011.KEYID AS TBU011_KEYID, TBU008.KEYID AS TBU008_KEYID, TBU010.KEYID AS TBU010_KEYID, ISNULL(TAB034X.FLU001, TBU001.FLU003) AS Soort, ISNULL(TBU010.FLD_OM, TBU008.FLD_OM) AS Label, ISNULL(TBU001.FLU009, TBU001.FLD_OM) AS InspectionText, ISNULL(TBU001.FLU010, TBU001.FLD_OM) AS OHPText, TBU005.FLU002 AS Kwaliteit, TBU005.FLU003 AS Advise, TAB052.FLD_OM AS Conditie, ISNULL((select TOP 1 TBU034.FLD_OM from TBU034 where TBU034.FLU001 = TAB034X.KEYID and TBU034.FLU004 = {0}), ISNULL((select TOP 1 TBU034.FLD_OM from TBU034 where TBU034.FLU001 = TAB034X.KEYID and TBU034.FLU002 = (select TBU004.FLU002 from TBU004 where TBU004.KEYID = {0})), '')) AS ConditieRemark, ISNULL(TAB034X.FLU007,'') AS ConditieRemarkx, TBU010.FLU004 AS Editor, ISNULL(TBU009.FLD_OM, TBU011.FLU003) AS Value , TBU011.FLU004 AS FreeValue, TBU010.FLU003 AS WaardeSoort, TBU001.FLU004 AS OHP, TBU001.FLU001, TBU001.KEYID AS TBU001_KEYID FROM TBU005 LEFT OUTER JOIN (TAB034 INNER JOIN TBU010 ON TAB034.FLU004 = TBU010.FLU001 AND TBU010.FLU003 = '2') ON TAB034.KEYID = TBU005.FLU001 LEFT OUTER JOIN TAB034 AS TAB034X ON TAB034X.KEYID = TBU005.FLU001 LEFT OUTER JOIN TBU011 ON (TBU011.FLU001 = TBU005.KEYID AND TBU010.FLU002 = TBU011.FLU002) LEFT OUTER JOIN TBU001 ON TAB034X.FLU004 = TBU001.KEYID LEFT OUTER JOIN TBU008 ON TBU010.FLU002 = TBU008.KEYID LEFT OUTER JOIN TAB052 ON ISNULL((select TOP 1 TBU034.FLU003 from TBU034 where TBU034.FLU001 = TAB034X.KEYID and TBU034.FLU004 = {0}), ISNULL((select TOP 1 TBU034.FLU003 from TBU034 where TBU034.FLU001 = TAB034X.KEYID and TBU034.FLU002 = (select TBU004.FLU002 from TBU004 where TBU004.KEYID = {0})), 0)) = TAB052.KEYID LEFT OUTER JOIN TBU009 ON TBU011.FLU003 = TBU009.KEYID WHERE TBU005.FLU004 = {0} AND TAB034X.FLD009 IS NULL AND ISNULL(TAB034X.FLU001, TBU001.FLU003) = '{1}'ORDER BY TBU001.FLU003, TAB034X.FLU001, ISNULL(TBU001.FLU001, TBU001.KEYID), TBU001.FLU004 DESC, TBU001.FLU007"
            sql = String.Format(sql, key, Replace(soort, "'", "''"))
        End If

        ' Rows are written only when this call returns True.
        If SW.GetDataDB(dtDetails, sql, "TBU005") Then

            FillComponents(table, dtDetails)

        End If


    End Sub

    ''' <summary>
    ''' Writes one table row per dtDetails row, in query order, with a label cell (fixed 110), a
    ''' value cell (20), a condition cell (20) and an advice or remark cell (60), matching the
    ''' results-table header. OHP rows show OHPText, Conditie and ConditieRemark; other rows show
    ''' InspectionText, the value, the Kwaliteit word and Advise.
    ''' </summary>
    Private Sub FillComponents(ByRef table As Infragistics.Documents.Reports.Report.Table.ITable, ByRef dtDetails As System.Data.DataTable)
        Dim dtSpecificObject As System.Data.DataTable = Nothing

        ' The row loop runs only when this TBU009 lookup returns True.
        If SW.GetDataDB(dtSpecificObject, "SELECT KEYID, FLD_OM, FLU001, FLU002, FLU003 FROM TBU009 ORDER BY FLD_OM", "TBU009") Then

            For Each dr As DataRow In dtDetails.Rows
                Dim row As Infragistics.Documents.Reports.Report.Table.ITableRow
                Dim cell1 As Infragistics.Documents.Reports.Report.Table.ITableCell
                Dim cell2 As Infragistics.Documents.Reports.Report.Table.ITableCell
                Dim cell5 As Infragistics.Documents.Reports.Report.Table.ITableCell
                Dim cell6 As Infragistics.Documents.Reports.Report.Table.ITableCell
                Dim nrOfCells As Integer = 0
                Dim text As Infragistics.Documents.Reports.Report.Text.IText

                row = table.AddRow
                ' KeepSolid keeps a single row from being split across a page break.
                row.KeepSolid = True
                cell1 = AddCell(row, New Infragistics.Documents.Reports.Report.FixedWidth(110))
                cell2 = AddCell(row, New Infragistics.Documents.Reports.Report.RelativeWidth(20))
                cell5 = AddCell(row, New Infragistics.Documents.Reports.Report.RelativeWidth(20))
                cell6 = AddCell(row, New Infragistics.Documents.Reports.Report.RelativeWidth(60))

                nrOfCells += 1

                ' AndAlso checks for DBNull first, so the comparison with "1" never sees a NULL
                ' OHP.
                If Not IsDBNull(dr("OHP")) AndAlso dr("OHP") = "1" Then
                    text = cell1.AddText()
                    text.Style = boldStyle
                    ' OHP rows leave the value cell empty.
                    text.AddContent(dr("OHPText").ToString)
                    text = cell5.AddText()
                    text.Style = normalStyle
                    text.AddContent(dr("Conditie").ToString)
                    text = cell6.AddText()
                    text.Style = normalStyle
                    text.AddContent(dr("ConditieRemark").ToString)
                Else
                    text = cell1.AddText()
                    text.Style = boldStyle
                    text.AddContent(dr("InspectionText").ToString)

                    text = cell2.AddText()
                    text.Style = normalStyle
                    ' FreeValue is shown when it has text; a NULL FreeValue gives an empty string
                    ' from ToString, so Value is used instead. Value itself is the TBU009 text, or
                    ' the raw TBU011.FLU003 when there is none.
                    If dr("FreeValue").ToString.Length = 0 Then
                        text.AddContent(dr("Value").ToString)
                    Else
                        text.AddContent(dr("FreeValue").ToString)
                    End If


                    ' Each AddText goes to its own cell, so writing the advice before the
                    ' condition does not change where either text appears.
                    text = cell6.AddText()
                    text.Style = normalStyle
                    text.AddContent(dr("Advise").ToString)

                    text = cell5.AddText()
                    text.Style = normalStyle
                    ' Kwaliteit 1 to 6 maps to a Dutch word; for example, 3 prints "Slecht". NULL
                    ' or any other number leaves the condition cell empty.
                    If Not IsDBNull(dr("Kwaliteit")) Then
                        Select Case dr("Kwaliteit")
                            Case 1
                                text.AddContent("Goed")
                            Case 2
                                text.AddContent("Redelijk")
                            Case 3
                                text.AddContent("Slecht")
                            Case 4
                                text.AddContent("Vervangen")
                            Case 5
                                text.AddContent("Niet aanwezig")
                            Case 6
                                text.AddContent("Niet van toepassing")
                        End Select
                    End If

                End If

            Next
        End If
    End Sub

End Class
