' Builds a printable report for a single TBU038 record, selected by its KEYID, using the
' Infragistics report API and the styles and helpers inherited from ReportBase. CreateReport first
' reads the record and its lookup descriptions, then adds a repeating page header and footer to
' contentSection. Next it adds a general table and an "Afhandeling" table, both filled from the
' record and from the TAB033 row that FLU003 points to. A "Meterstanden" table is added last, and
' its rows are left to the Measurements class. Nothing is added to the report unless the first
' database read succeeds.
Imports Infragistics.Documents.Reports.Report
Imports Infragistics.Documents.Reports.Report.Section
Imports Infragistics.Documents.Reports.Report.Shapes
Imports Infragistics.Documents.Reports.Report.Table
Imports Infragistics.Documents.Reports.Report.Text

Public Class ReportTicket
    Inherits ReportBase


    ''' <summary>
    ''' Both colours are set at the start of each CreateReport call rather than in the constructor,
    ''' so they hold their values only once a report is being built.
    ''' </summary>
    Private backColorHeader As Infragistics.Documents.Reports.Graphics.Color
    Private backColorSubHeader As Infragistics.Documents.Reports.Graphics.Color

    Sub New()


    End Sub

    ''' <summary>
    ''' key is the KEYID of the TBU038 record; it is placed in the WHERE clause and also passed to
    ''' Measurements.LoadMeasurements.
    ''' </summary>
    Public Overrides Sub CreateReport(ByVal key As Integer)

        backColorHeader = New Infragistics.Documents.Reports.Graphics.Color(0, 174, 209)
        backColorSubHeader = New Infragistics.Documents.Reports.Graphics.Color(181, 230, 255)

        '========= Table TICKET =========
        Dim query As String = "SELECT TOP 1 TBU038.*, TAB031.FLD_OM AS FLU004_FLD_OM, TAB017.FLD_OM AS FLU022_FLD_OM, TBU043.FLD_OM AS FLU024_FLD_OM, " & _
        "TAB022.FLD_OM AS FLU025_FLD_OM, TAB029.FLD_OM AS FLU028_FLD_OM, TAB041.FLD_OM AS FLU029_FLD_OM " & _
        "FROM TBU038 LEFT JOIN TAB031 ON TBU038.FLU004 = TAB031.KEYID " & _
        "LEFT JOIN TAB017 ON TBU038.FLU022 = TAB017.KEYID LEFT JOIN TBU043 ON TBU038.FLU024 = TBU043.KEYID " & _
        "LEFT JOIN TAB022 ON TBU038.FLU025 = TAB022.KEYID LEFT JOIN TAB029 ON TBU038.FLU028 = TAB029.KEYID " & _
        "LEFT JOIN TAB041 ON TBU038.FLU029 = TAB041.KEYID " & _
        "WHERE TBU038.KEYID = {0} "

        ' key is an Integer, so the formatted value is always a plain number. Each LEFT JOIN keeps
        ' the TBU038 row when a lookup is missing, and the aliased description then comes back as
        ' DBNull, which ToString shows as an empty cell.
        query = String.Format(query, key)

        Dim ticketTable As DataRow = Nothing
        Dim objectTable As DataRow = Nothing

        ' The whole report is built only when this call returns True; on False the section stays
        ' empty and ReportFileName is not set.
        If Main.SW.GetDataDB(ticketTable, query, "TBU038", "") = True Then

            ' For example, an FLD_ID of 1234 gives the file name "Melding 1234".
            ReportFileName = "Melding " & ticketTable("FLD_ID").ToString

            Me.contentSection.PagePaddings.Horizontal = 20
            Me.contentSection.PageNumbering.Style = blackSmallerStyle
            ' Negative offsets move the page number left and up from its default position.
            Me.contentSection.PageNumbering.OffsetX = -15
            Me.contentSection.PageNumbering.OffsetY = -41

            Dim newHeader As ISectionHeader
            newHeader = contentSection.AddHeader()
            ' Repeat puts the header on every page. The title is at x 0 and today's date at x 480,
            ' both on the same line.
            newHeader.Repeat = True
            newHeader.Height = 25
            Dim content As IText
            content = newHeader.AddText(0, 0)
            content.AddContent(String.Format("Melding: {0}", ticketTable("FLD_ID").ToString), blackSmallerStyle)
            content = newHeader.AddText(480, 0)
            content.AddContent(DateTime.Today.ToString("dd MMM yyyy"), blackSmallerStyle)

            Dim newLine As ILine
            newLine = newHeader.Shapes.AddLine()
            newLine.Pen = New Infragistics.Documents.Reports.Graphics.Pen(Infragistics.Documents.Reports.Graphics.Colors.Black, 1)
            newLine.X1 = 1
            newLine.X2 = 600
            ' The rule sits at y 20, just inside the 25-point header height, so it runs under the
            ' header text across x 1 to 600.
            newLine.Y1 = 20
            newLine.Y2 = 20

            Dim newFooter As ISectionFooter
            newFooter = contentSection.AddFooter()
            newFooter.Repeat = True
            newFooter.Height = 25
            ' The footer text starts at y 10, below the rule drawn at y 0, so the line separates
            ' the footer from the page content.
            content = newFooter.AddText(0, 10)
            content.AddContent(String.Format("SAM - {0}", Main.SAMConfig.CurrentOrganisation.Name), blackSmallerStyle)

            newLine = newFooter.Shapes.AddLine()
            newLine.Pen = New Infragistics.Documents.Reports.Graphics.Pen(Infragistics.Documents.Reports.Graphics.Colors.Black, 1)
            newLine.X1 = 1
            newLine.X2 = 600
            newLine.Y1 = 0
            newLine.Y2 = 0

            Dim table As ITable
            table = contentSection.AddTable()

            table.Margins.Top = 5
            table.Margins.Bottom = 2

            Dim row As ITableRow

            row = table.AddRow
            ' The first row holds a single title cell with the sub-header background, aligned to
            ' the bottom of the row.
            Dim cell As ITableCell = AddCell(row)
            cell.Background = New Background(backColorSubHeader)
            cell.Alignment.Vertical = Alignment.Far
            Dim head As IText = cell.AddText

            head.Style = blueLargeStyle
            head.AddContent("Melding")

            'Objectgegevens
            If Main.SW.GetDataDB(objectTable, String.Format("SELECT TAB002.FLD_OM AS VZ, TAB033.FLD_ID AS FLD_ID, TAB033.FLD_OM AS FLD_OM, TAB033.FLD013 AS FLD013, TAB033.FLU006 AS FLU006, TAB033.FLD014 AS FLD014, TAB035.FLD_OM AS FLD005, TAB023.FLD_OM AS FLD001, TAB009.FLD_OM AS FLD002, TAB008.FLD_OM AS FLD003 FROM TAB033 " & _
                                                            "LEFT JOIN TAB008 ON TAB008.KEYID = TAB033.FLD003 LEFT JOIN TAB009 ON TAB009.KEYID = TAB033.FLD002 LEFT JOIN TAB023 ON TAB023.KEYID = TAB033.FLD001 LEFT JOIN TAB035 ON TAB035.KEYID = TAB033.FLD005 LEFT JOIN TAB002 ON TAB002.KEYID = TAB033.FLD006 " & _
                                                            "WHERE TAB033.KEYID = {0}", ticketTable("FLU003")), "TAB033", "") = True Then

                row = table.AddRow
                ' Each AddCells call adds a label and value pair. The left pair uses a fixed
                ' 110-point label column, and the right pair a 20/40 relative split, so the two
                ' groups line up from row to row.
                AddCells(row, "Melding", ticketTable("FLD_ID").ToString, New FixedWidth(110), New RelativeWidth(40))
                AddCells(row, "Object", objectTable("FLD_ID").ToString, New RelativeWidth(20), New RelativeWidth(40))

                row = table.AddRow
                AddCells(row, "Omschrijving", ticketTable("FLD_OM").ToString, New FixedWidth(110), New RelativeWidth(40))
                AddCells(row, "", objectTable("FLD_OM").ToString, New RelativeWidth(20), New RelativeWidth(40))

                'Ticket
                row = table.AddRow
                ' Null dates give an empty cell; any other value must be a DateTime and is shown
                ' day-month-year with leading zeros, such as "07-03-2024".
                AddCells(row, "Datum", If(IsDBNull(ticketTable("FLU001")), "", DirectCast(ticketTable("FLU001"), DateTime).ToString("dd-MM-yyyy")), New FixedWidth(110), New RelativeWidth(40))
                AddCells(row, "Type", objectTable("FLD005").ToString, New RelativeWidth(20), New RelativeWidth(40))

                row = table.AddRow
                AddCells(row, "Status", ticketTable("FLU024_FLD_OM").ToString, New FixedWidth(110), New RelativeWidth(40))
                AddCells(row, "Soort", objectTable("VZ").ToString, New RelativeWidth(20), New RelativeWidth(40))

                row = table.AddRow
                AddCells(row, "Melder", ticketTable("FLU007").ToString, New FixedWidth(110), New RelativeWidth(40))
                AddCells(row, "Bouwjaar", objectTable("FLD013").ToString, New RelativeWidth(20), New RelativeWidth(40))

                row = table.AddRow
                AddCells(row, "Email melder", ticketTable("FLU008").ToString, New FixedWidth(110), New RelativeWidth(40))
                AddCells(row, "Postcode", objectTable("FLU006").ToString, New RelativeWidth(20), New RelativeWidth(40))

                row = table.AddRow
                AddCells(row, "Telefoon melder", ticketTable("FLU009").ToString, New FixedWidth(110), New RelativeWidth(40))
                AddCells(row, "Plaats", objectTable("FLD001").ToString, New RelativeWidth(20), New RelativeWidth(40))

                row = table.AddRow
                ' Blank left pairs keep the right-hand object columns aligned in rows that have no
                ' ticket field.
                AddCells(row, "", "", New FixedWidth(110), New RelativeWidth(40))
                AddCells(row, "Wijk", objectTable("FLD002").ToString, New RelativeWidth(20), New RelativeWidth(40))

                row = table.AddRow
                AddCells(row, "", "", New FixedWidth(110), New RelativeWidth(40))
                AddCells(row, "Straat", objectTable("FLD003").ToString, New RelativeWidth(20), New RelativeWidth(40))

                row = table.AddRow
                ' The remark row has a single pair whose value column is relative 100, so it
                ' spreads across the width left over by the label.
                AddCells(row, "Opmerking", ticketTable("FLU010").ToString, New FixedWidth(110), New RelativeWidth(100))

                contentSection.AddGap.Height = New FixedHeight(20)

                '========= COMPONENT =========

                table = contentSection.AddTable()
                table.Margins.Top = 5
                table.Margins.Bottom = 2
                ' Using the table Header with Repeat makes the title repeat on each page the table
                ' spans, and KeepWithNext stops it from being stranded at the bottom of a page.
                row = table.Header
                table.Header.Repeat = True
                row.KeepWithNext = True
                cell = AddCell(row)
                cell.Paddings.Top = 3
                cell.Background = New Background(backColorSubHeader)
                cell.Alignment.Vertical = Alignment.Far
                head = cell.AddText

                head.Style = blackLargeStyle
                head.AddContent("Afhandeling")

                row = table.AddRow
                AddCells(row, "Door", ticketTable("FLU004_FLD_OM").ToString, New FixedWidth(110), New RelativeWidth(40))
                AddCells(row, "Leverancier", ticketTable("FLU025_FLD_OM").ToString, New RelativeWidth(20), New RelativeWidth(40))

                row = table.AddRow
                AddCells(row, "Start datum", If(IsDBNull(ticketTable("FLU026")), "", DirectCast(ticketTable("FLU026"), DateTime).ToString("dd-MM-yyyy")), New FixedWidth(110), New RelativeWidth(40))
                AddCells(row, "Eind datum", If(IsDBNull(ticketTable("FLU027")), "", DirectCast(ticketTable("FLU027"), DateTime).ToString("dd-MM-yyyy")), New RelativeWidth(20), New RelativeWidth(40))

                Dim text As String = ""

                ' FLU030 is matched as text, so a null value gives "" through ToString. Only "1"
                ' to "5" map to a label, so "3" shows "Mechanisch" and any other value leaves the
                ' cell empty.
                Select Case ticketTable("FLU030").ToString
                    Case "1"
                        text = "Algemeen"
                    Case "2"
                        text = "Pomp"
                    Case "3"
                        text = "Mechanisch"
                    Case "4"
                        text = "Elektrisch"
                    Case "5"
                        text = "Bouwkundig"
                End Select

                row = table.AddRow
                AddCells(row, "Componentsoort", text, New FixedWidth(110), New RelativeWidth(40))
                AddCells(row, "Pomp", ticketTable("FLU022_FLD_OM").ToString, New RelativeWidth(20), New RelativeWidth(40))

                row = table.AddRow
                AddCells(row, "Oorzaak", ticketTable("FLU028_FLD_OM").ToString, New FixedWidth(110), New RelativeWidth(40))
                AddCells(row, "Oplossing", ticketTable("FLU029_FLD_OM").ToString, New RelativeWidth(20), New RelativeWidth(40))

                row = table.AddRow
                AddCells(row, "Afhandeling", ticketTable("FLU011").ToString, New FixedWidth(110), New RelativeWidth(100))

            End If

            '========= METERSTANDEN =========

            contentSection.AddGap.Height = New FixedHeight(20)
            ' This block is outside the TAB033 check, so it runs whenever the TBU038 record was
            ' read.
            table = contentSection.AddTable()
            table.Margins.Top = 5
            table.Margins.Bottom = 2
            ' The table is given only its repeating header row here; it is then passed to
            ' reportMeasurements.
            row = table.Header
            table.Header.Repeat = True
            row.KeepWithNext = True
            cell = AddCell(row)
            cell.Paddings.Top = 3
            cell.Background = New Background(backColorSubHeader)
            cell.Alignment.Vertical = Alignment.Far
            head = cell.AddText

            head.Style = blackLargeStyle
            head.AddContent("Meterstanden")

            'Meterstanden ophalen en weergeven 
            Dim meterstanden As Measurements = New Measurements("FLU006", ticketTable("FLU003"))

            ' The Measurements object is built from "FLU006" and the record's FLU003 value, and is
            ' loaded with the same key used for the ticket query.
            meterstanden.LoadMeasurements(key)

            ' Passes this report and the header-only table; any measurement rows come from this
            ' call.
            meterstanden.reportMeasurements(Me, table)

        End If

    End Sub

End Class
