' Shows a per-object planning list with one column per year, a chart fed from the grid's sums, a
' tree of extra fields that can be added as columns, and an Excel export. initOptions parses the
' YEARS and STARTYEAR options into default values and choice lists. The Load handler turns those
' lists into two popup list tools and drop-down buttons, and picking an item in ToolClick stores
' the new count or start year and reloads the list. _startYear and _OHPYears are shared by
' initSQLSelect and LoadList: they fix which year columns the query returns and which columns
' _chartTable gets. initSQLFilter limits rows to the objects from GetObjectFilter, and
' initSQLSelect adds either SQL-function cost columns per year (version 2) or subqueries for
' ticked tree fields plus planned-year flags. After the grid is loaded, initColumn adds sum
' summaries to the year columns, and the summary, sort and filter handlers copy those sums into
' _chartTable by group.
#Region " Usings "

Imports System.Windows.Forms
Imports SWS = BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library.Extensions
Imports System.Drawing
Imports System.ComponentModel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinChart
Imports Infragistics.Win.UltraWinToolbars

#End Region

Public Class ListOHPCtrl

#Region " Declarations "

    ''' <summary>
    ''' Number of year columns shown. It is set from the '!' entry of the YEARS option or from the
    ''' years list tool, and it is the count in every year loop, so 0 yields no year columns.
    ''' </summary>
    Private _OHPYears As Integer
    ''' <summary>
    ''' First year column as a full calendar year, set from the STARTYEAR '!' entry or the
    ''' start-year list tool; the SQL functions receive it as an offset from the current year, so it
    ''' must hold a real year and not an offset.
    ''' </summary>
    Private _startYear As Integer
    ''' <summary>
    ''' Start years offered in the start-year list tool, each already turned from an offset into a
    ''' calendar year by initOptions.
    ''' </summary>
    Private _listOfStartYears As String() = New String() {}
    ''' <summary>
    ''' Year counts offered in the years list tool, as parsed from the YEARS option with the '!'
    ''' marker removed.
    ''' </summary>
    Private _listOfYears As String() = New String() {}

#End Region

#Region " Public Methods "

    Public Sub New()
        MyBase.New()

        Me.Id = "ListHPCtrl"
    End Sub

    ''' <summary>
    ''' Reads the ';'-separated option string after the base class has handled it; each token is
    ''' NAME:value, names are compared in upper case, and only YEARS and STARTYEAR are used here, so
    ''' any other name is ignored.
    ''' </summary>
    Friend Overrides Sub initOptions(ByVal options As String)
        MyBase.initOptions(options)

        For i As Integer = 1 To options.CountTokens(";"c)
            If options.GetToken(i, ";"c).GetToken(1, ":"c).ToUpper = "YEARS" Then
                Dim lOptionValue As String = options.GetToken(i, ";"c).GetToken(2, ":"c)
                Dim years As String = ""
                ' For "YEARS:5,10!,15" the loop sees 5, then 10! which loses its '!' and sets
                ' _OHPYears to 10, then 15; the list becomes 5, 10, 15 and the control opens with
                ' ten year columns.
                For j As Integer = 1 To lOptionValue.CountTokens(","c)
                    Dim lYear As String = lOptionValue.GetToken(j, ","c)
                    ' A trailing '!' marks the default; the value is still added to the list
                    ' afterwards, so the default appears there as a plain number.
                    If lYear.Right(1) = "!" Then
                        lYear = lYear.Left(-1)
                        _OHPYears = lYear.ToInteger
                    End If
                    years = years.AddToken(lYear)
                Next

                ' Without a '!' entry, _OHPYears and _startYear keep 0, and the year loops
                ' elsewhere then run no iterations. Without the option itself, the list stays
                ' empty, and the load handler then adds no items for it.
                _listOfYears = years.Split(";"c)
            ElseIf options.GetToken(i, ";"c).GetToken(1, ":"c).ToUpper = "STARTYEAR" Then
                Dim lOptionValue As String = options.GetToken(i, ";"c).GetToken(2, ":"c)
                Dim startYear As String = ""
                Dim lStartYear As Integer
                ' Each value is an offset from the current year. With current year Y,
                ' "STARTYEAR:-1,0!,1" fills the list with Y-1, Y, Y+1 and sets _startYear to Y.
                For j As Integer = 1 To lOptionValue.CountTokens(","c)
                    Dim lYear As String = lOptionValue.GetToken(j, ","c)
                    ' Reset on every token so each offset is added to the current year and not to
                    ' the previous entry.
                    lStartYear = Now.Year
                    If lYear.Right(1) = "!" Then
                        lYear = lYear.Left(-1)
                        ' The default uses the same offset that goes into the list, so the default
                        ' start year always matches one listed entry.
                        _startYear = lStartYear + lYear.ToInteger
                    End If
                    lStartYear = lStartYear + lYear.ToInteger
                    startYear = startYear.AddToken(lStartYear.ToString)
                Next
                ' As for YEARS, the accumulated string is split on ';' to give the strings the
                ' Load handler turns into list items.
                _listOfStartYears = startYear.Split(";"c)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Opens the object behind a double-clicked data cell, choosing by the key of the row's first
    ''' column: an "ID" column holds a record key that needs a database lookup to reach the object,
    ''' while an "ObjectID" column already holds the object key.
    ''' </summary>
    Protected Overrides Sub DoubleClickRow( _
        ByVal sender As Object, _
        ByVal e As DoubleClickRowEventArgs)

        If e.RowArea = RowArea.Cell Then

            Select Case e.Row.Cells(0).Column.Key
                Case "ID"
                    Dim dtrl As System.Data.DataRow = Nothing

                    ' Looks up TAB034.FLD001 for the TAB028 record in the first cell;
                    ' MainForm.OpenObject runs only when GetDataDB reports success.
                    If SW.GetDataDB(dtrl, String.Format("SELECT TAB034.FLD001 FROM TAB034 RIGHT JOIN TAB028 ON TAB034.KEYID = TAB028.FLD004 WHERE TAB028.KEYID = {0}", e.Row.Cells(0).Value), "TAB028", "") Then
                        MainForm.OpenObject(dtrl("FLD001"), 0, 0, 0, 0)
                    End If

                Case "ObjectID"
                    MainForm.OpenObject(e.Row.Cells(0).Value, 0, 0, 0, 0)
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the tree of fields the user can tick to add columns: category nodes by Soort, under
    ''' them one tri-state node per component type, under that one check box per field. The node
    ''' keys carry what initSQLSelect parses later, so key formats here and parsing there must
    ''' change together.
    ''' </summary>
    Friend Overrides Sub loadCustomizableFields(Optional ByVal filter As String = "")

        Dim busy As New BelmeDex.Shared.Library.WaitCursor(Me)
        Dim dtbl As System.Data.DataTable = Nothing
        Dim dtblFields As System.Data.DataTable = Nothing
        Dim nd As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing

        ' nd is used below as the parent of every category node, so initTreeviewFields must leave
        ' it pointing at the node to fill.
        initTreeviewFields(nd)

        Dim sql As String = ""

        If filter.Length > 0 Then
            sql = "SELECT DISTINCT 'TAB033' AS FLD009, TAB034.FLD009, TAB034.FLU004, TBU001.FLD_OM, TBU001.FLU003 AS Soort " & _
                        "FROM TAB033 RIGHT JOIN (TBU001 RIGHT JOIN TAB034 ON TBU001.KEYID = TAB034.FLU004) ON TAB034.FLD001 = TAB033.KEYID " & _
                        "WHERE TAB033.FLU060 = '1' AND TAB033.FLD006 in (" & filter & ") AND TBU001.FLU006 = '2' AND TAB034.FLD009 IS NULL AND TAB034.FLD001 in ({0}) " & _
                        "ORDER BY TBU001.FLU003"
        Else
            sql = "SELECT DISTINCT 'TAB033' AS FLD009, TAB034.FLU004, TBU001.FLD_OM, TBU001.FLU003 AS Soort " & _
                        "FROM TBU001 RIGHT JOIN TAB034 ON TBU001.KEYID = TAB034.FLU004 " & _
                        "WHERE TBU001.FLU006 = '2' AND TAB034.FLD009 IS NULL AND TAB034.FLD001 in ({0}) " & _
                        "ORDER BY TBU001.FLU003"
        End If

        ' The query that is run lists component types (FLU004) with description and Soort,
        ' labelled 'TAB033' when TAB034.FLD009 is null and 'TAB017' otherwise; that label travels
        ' into node keys and tags. With a filter, only types whose FLD009 is a TAB017 record under
        ' a TAB033 record with FLU060 = '1' and FLD006 in the filter list are kept.
        If filter.Length > 0 Then
            sql = "SELECT DISTINCT CASE WHEN TAB034.FLD009 IS NULL THEN 'TAB033' ELSE 'TAB017' END AS FLD009, TAB034.FLU004, TBU001.FLD_OM, TBU001.FLU003 AS Soort " & _
                      "FROM TBU001 RIGHT JOIN TAB034 ON TBU001.KEYID = TAB034.FLU004 " & _
                      "WHERE TBU001.FLU006 = '2' AND TAB034.FLD009 in (select TAB017.KEYID from TAB033 right join TAB017 on TAB017.FLD019 = TAB033.KEYID where TAB033.FLU060 = '1' AND TAB017.KEYID IN ({0}) AND TAB033.FLD006 in (" & filter & ")) " & _
                      "ORDER BY TBU001.FLU003"

        Else
            ' Without a filter, a type is listed when its TAB034 row's FLD009 is in the ID list or
            ' its FLD001 is the FLD019 of a listed TAB017 record; both {0} places receive the same
            ' list.
            sql = "SELECT DISTINCT CASE WHEN TAB034.FLD009 IS NULL THEN 'TAB033' ELSE 'TAB017' END AS FLD009, TAB034.FLU004, TBU001.FLD_OM, TBU001.FLU003 AS Soort " & _
                      "FROM TBU001 RIGHT JOIN TAB034 ON TBU001.KEYID = TAB034.FLU004 " & _
                      "WHERE TBU001.FLU006 = '2' AND (TAB034.FLD009 in ({0}) OR TAB034.FLD001 in (select TAB017.FLD019 from TAB017 where TAB017.KEYID IN ({0}))) " & _
                      "ORDER BY TBU001.FLU003"

        End If

        ' _sql, with '*' turned into OBJECTID and lowercased, fills every {0}, so the ID lists
        ' come from the list's current base query used as a subquery.
        sql = String.Format(sql, _sql.Replace("*", "OBJECTID").ToLower)

        If SW.GetDataDB(dtbl, sql, "TAB034", Nothing) Then
            'Hier krijg je alle mogelijke velden

            sql = "SELECT TBU010.KEYID AS KEYID, ISNULL(TBU010.FLD_OM, TBU008.FLD_OM) AS FLD_OM, TBU010.FLU001 AS FLU001, TBU010.FLU005 AS FLU005 " & _
                        "FROM TBU008 RIGHT JOIN TBU010 ON TBU008.KEYID = TBU010.FLU002 " & _
                        "WHERE NOT ISNULL(TBU010.FLD_OM,TBU008.FLD_OM) IS NULL"

            ' TBU010 rows are the selectable fields; FLD_OM falls back to the TBU008 description
            ' and rows with neither are dropped. FLU001 ties a field to a component type and
            ' FLU005 orders fields within it.
            If SW.GetDataDB(dtblFields, sql, "TBU010", "") Then

                Dim ndFunc As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing
                Dim ndKey As Infragistics.Win.UltraWinTree.UltraTreeNode
                Dim nextFunc As Boolean
                Dim title As String = Nothing

                ' Rows arrive ordered by Soort, so a category node is made only when Soort differs
                ' from the key of the node made for the previous row. Example: Soort values 1, 1,
                ' 3 create nodes t_1 and t_3, with two and one type nodes below them.
                For Each dtrl As System.Data.DataRow In dtbl.Rows
                    nextFunc = False
                    If ndFunc Is Nothing Then
                        nextFunc = True
                    ElseIf ndFunc.Key <> "t_" & dtrl("Soort") Then
                        nextFunc = True
                    End If

                    If nextFunc Then
                        ' Soort codes 1 to 4 map to fixed labels; any other code gets "Onbekend".
                        title = "Onbekend"

                        Select Case dtrl("Soort")
                            Case "1"
                                title = "Pomp"
                            Case "2"
                                title = "Mechanisch"
                            Case "3"
                                title = "Elektrisch"
                            Case "4"
                                title = "Bouwkundig"
                        End Select

                        ' Category nodes are bold, expanded check boxes, keyed "t_" plus Soort,
                        ' which is what the comparison above tests.
                        ndFunc = nd.Nodes.Add("t_" & dtrl("Soort"), title)
                        ndFunc.Override.NodeAppearance.FontData.Bold = DefaultableBoolean.True
                        ndFunc.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
                        ndFunc.Expanded = True
                    End If

                    ' The type node key is "c_" + the TAB033/TAB017 label + "_" + FLU004, e.g.
                    ' "c_TAB017_12"; tri-state lets it show a partly ticked set of fields.
                    ndKey = ndFunc.Nodes.Add("c_" & dtrl("FLD009") & "_" & dtrl("FLU004"), CStr(dtrl("FLD_OM")))
                    ndKey.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBoxTriState

                    ' Only this type's fields, in FLU005 order; the DataTable.Select expression
                    ' compares FLU001 with the row's FLU004 value.
                    For Each dtrlField As System.Data.DataRow In dtblFields.Select("FLU001 = " & dtrl("FLU004"), "FLU005")
                        ' The key ends in the TBU010 KEYID after the last '_', which initSQLSelect
                        ' reads back with GetLastToken to fetch the field's metadata; the Tag
                        ' keeps the TAB033/TAB017 label.
                        Dim ndField As Infragistics.Win.UltraWinTree.UltraTreeNode = ndKey.Nodes.Add("field_" & dtrl("FLD009") & "_" & dtrlField("KEYID"), dtrlField("FLD_OM"))
                        ndField.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
                        ndField.Tag = dtrl("FLD009")
                    Next

                Next

            End If

        End If

    End Sub

    ''' <summary>
    ''' Adds a condition limiting rows to the objects from GetObjectFilter. In the view case rows
    ''' are matched by ID through TAB028 and TAB034; otherwise TAB034.FLD001 is tested directly, so
    ''' the query must already join TAB034.
    ''' </summary>
    Protected Overrides Sub initSQLFilter(ByRef filter As String)

        Dim smartwareFilter As String = ""

        If _isSmartWareView Then
            smartwareFilter = "(ID in (select TAB028.KEYID from TAB028 left join TAB034 on TAB028.FLD004 = TAB034.KEYID where TAB034.FLD001 in (" & GetObjectFilter() & ")))"
        Else
            smartwareFilter = "TAB034.FLD001 in (" & GetObjectFilter() & ")"
        End If

        ' An incoming filter is kept and joined with AND; with an empty one the object condition
        ' becomes the whole filter, so no stray " AND " is written.
        If filter.Length > 0 Then
            filter = filter & " AND " & smartwareFilter
        Else
            filter = smartwareFilter
        End If

    End Sub

    ''' <summary>
    ''' Extends the select list with generated columns. Version 2 adds one cost column per planning
    ''' year plus a Totaal sum, with matching SUM terms in groupBy; other versions add one column
    ''' per ticked field node and one planned-year flag per year.
    ''' </summary>
    Protected Overrides Sub initSQLSelect(ByRef [select] As String, ByRef groupBy As String, ByVal filter As String)

        Dim newSelect As String = [select]
        ' sumOHP starts as "0 " so each year can append "+ expr"; with no years the Totaal column
        ' is just 0.
        Dim sumOHP As String = "0 "

        If SAMConfig.Version = 2 Then
            ' Example: current year Y, _startYear Y+1 and _OHPYears 3 give columns named Y+1, Y+2,
            ' Y+3, while the SQL function receives the offsets 1, 2, 3.
            For year As Integer = _startYear To _startYear + _OHPYears - 1
                Dim ohp As String
                Dim keyID As String

                ' In the view the row key column is called ID; otherwise it is TAB028.KEYID.
                If _isSmartWareView Then
                    keyID = "ID"
                Else
                    keyID = "TAB028.KEYID"
                End If

                ohp = String.Format("dbo.SAM2_OHPYearIndex({1}, {0}, -1)", (year - Date.Now.Year).ToString, keyID)

                newSelect = String.Format("{0}, {1} as [{2}]", newSelect, ohp, year)
                ' Totaal repeats each year's function call, giving "0 + f(1)+ f(2)+ f(3)" in the
                ' example, because a select list cannot refer to aliases defined in the same list.
                sumOHP += "+ " & ohp

                ' Per-year SUMs go into groupBy only for the totals list, while the Totaal SUM
                ' below is appended in both cases.
                If _isTotalList Then
                    groupBy = String.Format("{0}, SUM([{1}]) as [{1}]", groupBy, year)
                End If
            Next

            newSelect = String.Format("{0}, {1} AS [Totaal]", newSelect, sumOHP)
            groupBy = String.Format("{0}, SUM([Totaal]) AS [Totaal]", groupBy)

        Else

            Dim tbl As System.Data.DataTable = Nothing
            ' Only leaf field nodes (keys starting "field_") add columns; category and type nodes
            ' are skipped. TBU010 is read once, at the first such node, and reused for the rest.
            For Each node As Infragistics.Win.UltraWinTree.UltraTreeNode In GetCheckedNodes(tvwFields)
                If node.Key.StartsWith("field_") Then
                    If tbl Is Nothing Then
                        SW.GetDataDB(tbl, "SELECT * FROM TBU010", "TBU010", "")
                    End If

                    'Get meta data 
                    Dim dtrl As System.Data.DataRow = tbl.Select(String.Format("KEYID = {0}", node.Key.ToString.GetLastToken("_"c)))(0)

                    ' FLU004 of the field's metadata picks one of four subquery shapes; each
                    ' returns the newest TBU007 value (highest KEYID) for the row's object
                    ' (TAB034.FLD001 = ID), the field's type and its TBU008 key. Shape 1 gives the
                    ' TBU009 description, 2 TBU007.FLU004, 3 FLU004 or else the TBU009
                    ' description, 4 TBU007.FLU005; any other code adds nothing.
                    Select Case dtrl("FLU004")
                        Case "1"
                            newSelect = newSelect & ", ((select TOP 1 TBU009.FLD_OM from TAB034 " & _
                                "RIGHT JOIN (TBU009 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TBU009.KEYID = TBU007.FLU003) ON TAB034.KEYID = TBU007.FLU001 " & _
                                "where TAB034.FLU004 IN ({0}) AND TBU007.FLU002 = {1} AND TAB034.FLD001 = ID order by TBU007.KEYID DESC)) AS [{2}]"
                        Case "2"
                            newSelect = newSelect & ", ((select TOP 1 TBU007.FLU004 from TAB034 " & _
                                "RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TAB034.KEYID = TBU007.FLU001 " & _
                                "where TAB034.FLU004 IN ({0}) and TBU007.FLU002 = {1} AND TAB034.FLD001 = ID order by TBU007.KEYID DESC)) AS [{2}]"
                        Case "3"
                            newSelect = newSelect & ", ((select TOP 1 ISNULL(TBU007.FLU004,TBU009.FLD_OM) from TAB034 " & _
                                "RIGHT JOIN (TBU009 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TBU009.KEYID = TBU007.FLU003) ON TAB034.KEYID = TBU007.FLU001 " & _
                                "where TAB034.FLU004 IN ({0}) and TBU007.FLU002 = {1} AND TAB034.FLD001 = ID order by TBU007.KEYID DESC)) AS [{2}]"
                        Case "4"
                            newSelect = newSelect & ", ((select TOP 1 TBU007.FLU005 from TAB034 " & _
                                "RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TAB034.KEYID = TBU007.FLU001 " & _
                                "where TAB034.FLU004 IN ({0}) AND TBU007.FLU002 = {1} AND TAB034.FLD001 = ID order by TBU007.KEYID DESC)) AS [{2}]"
                    End Select

                    ' The whole accumulated string is formatted: {0} becomes the field's type
                    ' (FLU001), {1} its TBU008 key (FLU002), {2} the alias "<category text> <field
                    ' text>". Earlier subqueries already had their placeholders filled, so each
                    ' pass only fills the one just appended.
                    newSelect = String.Format(newSelect, dtrl("FLU001").ToString, dtrl("FLU002"), node.Parent.Text & " " & node.Text)
                End If
            Next
            ' One planned-year flag per year, using the same scheme as the version 2 columns: the
            ' function gets year minus current year and the alias is the calendar year.
            For year As Integer = _startYear To _startYear + _OHPYears - 1
                newSelect = newSelect & String.Format(", dbo.SAM_YearIsPlanned(ID, {0}) as [{1}]", (year - Date.Now.Year).ToString, year)
            Next

        End If

        ' newSelect is empty only when the incoming select was empty and nothing was added;
        ' [select] is then left as it came.
        If newSelect.Length > 0 Then
            [select] = newSelect
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the chart table and attaches the grid handlers before the base class loads the
    ''' grid, so summary events raised during loading already have a table to write into.
    ''' </summary>
    Public Overrides Sub LoadList(ByVal [sql] As String, ByVal tableName As String)

        ' "Group" is the primary key so Rows.Find can locate a group's row; each year gets a
        ' Decimal column named by the year, and version 2 adds Totaal. These names must equal the
        ' header captions of the summed grid columns, since the handlers address chart columns by
        ' caption.
        _chartTable = New DataTable

        _chartTable.Columns.Add("Group", Type.GetType("System.String"))
        _chartTable.PrimaryKey = New DataColumn() {_chartTable.Columns("Group")}

        For year As Integer = _startYear To _startYear + _OHPYears - 1
            _chartTable.Columns.Add(year.ToString, Type.GetType("System.Decimal"))
        Next

        If SAMConfig.Version = 2 Then
            _chartTable.Columns.Add("Totaal", Type.GetType("System.Decimal"))
        End If

        UltraChart1.DataSource = _chartTable
        UltraChart1.DataBind()

        ' Each handler is removed before being added, so repeated LoadList calls keep a single
        ' subscription; removing a handler that is not attached does nothing.
        RemoveHandler UltraGrid1.SummaryValueChanged, AddressOf ultraGrid1_SummaryValueChanged
        AddHandler UltraGrid1.SummaryValueChanged, AddressOf ultraGrid1_SummaryValueChanged

        RemoveHandler UltraGrid1.AfterRowFilterChanged, AddressOf UltraGrid1_AfterRowFilterChanged
        RemoveHandler UltraGrid1.BeforeRowFilterChanged, AddressOf UltraGrid1_BeforeRowFilterChanged
        RemoveHandler UltraGrid1.AfterSortChange, AddressOf UltraGrid1_AfterSortChange
        AddHandler UltraGrid1.AfterRowFilterChanged, AddressOf UltraGrid1_AfterRowFilterChanged
        AddHandler UltraGrid1.BeforeRowFilterChanged, AddressOf UltraGrid1_BeforeRowFilterChanged
        AddHandler UltraGrid1.AfterSortChange, AddressOf UltraGrid1_AfterSortChange

        MyBase.LoadList([sql], tableName)

        For Each row As UltraGridGroupByRow In UltraGrid1.Rows.GetRowEnumerator(GridRowType.GroupByRow, Nothing, Nothing)

            Dim Description As String = row.DescriptionWithSummaries

        Next

        ' After loading, summaries show both in group-by rows and in a fixed footer, without a
        ' footer caption, with summary cells below the group description.
        UltraGrid1.DisplayLayout.Override.SummaryDisplayArea = SummaryDisplayAreas.InGroupByRows Or SummaryDisplayAreas.BottomFixed
        UltraGrid1.DisplayLayout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
        UltraGrid1.DisplayLayout.Override.GroupBySummaryDisplayStyle = GroupBySummaryDisplayStyle.SummaryCellsAlwaysBelowDescription
    End Sub


    ''' <summary>
    ''' A sort rebuilds the group rows, so the chart rows are cleared and refilled from the new
    ''' top-level groups.
    ''' </summary>
    Private Sub UltraGrid1_AfterSortChange(ByVal sender As Object, ByVal e As BandEventArgs)
        _chartTable.Rows.Clear()
        refreshChartData()
    End Sub


    ''' <summary>
    ''' Filtering is split over two events: chart rows are cleared before the filter changes and
    ''' refilled after it, so groups hidden by the new filter leave no rows behind.
    ''' </summary>
    Private Sub UltraGrid1_BeforeRowFilterChanged(ByVal sender As Object, ByVal e As BeforeRowFilterChangedEventArgs)
        _chartTable.Rows.Clear()
    End Sub

    Private Sub UltraGrid1_AfterRowFilterChanged(ByVal sender As Object, ByVal e As AfterRowFilterChangedEventArgs)
        refreshChartData()
    End Sub

    ''' <summary>
    ''' Writes the summaries of each visible top-level group row into _chartTable, one chart row per
    ''' group and one column per summed grid column; nested group rows are skipped, so the chart
    ''' shows only the outermost grouping.
    ''' </summary>
    Private Sub refreshChartData()

        Dim Description As String
        For Each Row As Infragistics.Win.UltraWinGrid.UltraGridGroupByRow In UltraGrid1.Rows.GetRowEnumerator(GridRowType.GroupByRow, Nothing, Nothing)
            If Not Row.IsFilteredOut And Row.ParentRow Is Nothing Then
                Description = Row.Description
                ' The group value is cut from the description: text after the last ':' and before
                ' the first '('. A description "Soort : Pomp (12 items)" gives the chart row
                ' "Pomp"; an empty result is skipped.
                Description = Description.GetLastToken(":"c).GetFirstToken("("c).TrimComplete
                If Description.Length > 0 Then
                    For Each sum As SummaryValue In Row.Rows.SummaryValues.All
                        ' Find uses the Group key; an existing row is updated, otherwise a new row
                        ' is added with only Group set and then the one column filled.
                        If Not _chartTable.Rows.Find(Description) Is Nothing Then
                            _chartTable.Rows.Find(Description).Item(sum.SummarySettings.SourceColumn.Header.Caption) = sum.Value
                        Else
                            _chartTable.Rows.Add(Description).Item(sum.SummarySettings.SourceColumn.Header.Caption) = sum.Value
                        End If

                    Next
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The chart rows are cleared either way; a visible group box puts summaries in group-by rows,
    ''' a hidden one puts them in the fixed footer only.
    ''' </summary>
    Protected Overrides Sub GroupBoxInitialized(ByVal visible As Boolean)
        _chartTable.Rows.Clear()
        If visible Then
            UltraGrid1.DisplayLayout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.InGroupByRows

        Else
            UltraGrid1.DisplayLayout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed

        End If
    End Sub

    ''' <summary>
    ''' Keeps one chart cell current when a summary changes. A summary over the top-level rows goes
    ''' to the "Totaal" chart row, one under a group row goes to that group's row, and one under any
    ''' other parent row is ignored because Description stays empty.
    ''' </summary>
    Private Sub ultraGrid1_SummaryValueChanged(ByVal sender As Object, ByVal e As SummaryValueChangedEventArgs)

        Dim Description As String = ""

        If e.SummaryValue.ParentRows.ParentRow Is Nothing Then

            Description = "Totaal"

        ElseIf e.SummaryValue.ParentRows.ParentRow.IsGroupByRow Then

            Description = CType(e.SummaryValue.ParentRows.ParentRow, Infragistics.Win.UltraWinGrid.UltraGridGroupByRow).Description
            Description = Description.GetLastToken(":"c).GetFirstToken("("c).TrimComplete

        End If

        If Description.Length > 0 Then

            If Not _chartTable.Rows.Find(Description) Is Nothing Then
                _chartTable.Rows.Find(Description).Item(e.SummaryValue.SummarySettings.SourceColumn.Header.Caption) = e.SummaryValue.Value
            Else
                _chartTable.Rows.Add(Description).Item(e.SummaryValue.SummarySettings.SourceColumn.Header.Caption) = e.SummaryValue.Value
            End If

        End If
    End Sub

    ''' <summary>
    ''' Every cell can be activated but not edited. Year and Totaal columns become right-aligned
    ''' summed columns; key and helper columns are hidden and left out of the column chooser; all
    ''' others get the base setup and are sized to their visible rows.
    ''' </summary>
    Protected Overrides Sub initColumn(ByRef col As Infragistics.Win.UltraWinGrid.UltraGridColumn)

        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly

        ' Keys compare as strings, so a four-digit key from "2000" to "2200" counts as a year
        ' column; And binds tighter than Or, so Totaal matches regardless of the range. Sums show
        ' as currency without decimals.
        If col.Key >= "2000" And col.Key <= "2200" Or col.Key = "Totaal" Then
            col.Header.Appearance.TextHAlign = HAlign.Right
            col.CellAppearance.TextHAlign = HAlign.Right
            col.Format = "#,###,##0"

            Dim summarySettings As Infragistics.Win.UltraWinGrid.SummarySettings

            summarySettings = UltraGrid1.DisplayLayout.Bands(0).Summaries.Add(Infragistics.Win.UltraWinGrid.SummaryType.Sum, col)
            summarySettings.DisplayFormat = "{0:c0}"
            summarySettings.Appearance.TextHAlign = HAlign.Right
            col.Width = 75

        ElseIf col.Key = "ID" Or col.Key = "ObjectID" Or col.Key = "PumpID" Or col.Key = "TAB028_FLD004_FLU004_FLU003" Or col.Key.StartsWith("_") Then
            col.Hidden = True
            col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

        ElseIf col.Key = "Interval" Then

            col.Format = "##0"

        Else

            MyBase.initColumn(col)

            col.PerformAutoResize(PerformAutoSizeType.VisibleRows)

        End If

    End Sub

    ''' <summary>
    ''' A choice from either list tool stores the item's Value (the Short set in the Load handler),
    ''' shows the item text on the matching drop-down button, reloads the list and sets cancel to
    ''' True. ToExcelOHP starts the export and leaves cancel as it came.
    ''' </summary>
    Protected Overrides Sub ToolClick( _
        ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs, _
        ByRef cancel As Boolean)

        Select Case e.Tool.Key
            Case "ltOHPYears"

                _OHPYears = CInt(e.ListToolItem.Value)
                _dbtnOhpYears.Text = e.ListToolItem.Text

                ' The field is set before RefreshList, so the year loops in the rebuilt query and
                ' chart read the new value.
                RefreshList()
                cancel = True

            Case "ltOHPStartYear"

                _startYear = CInt(e.ListToolItem.Value)
                _dbtnOhpStartYear.Text = e.ListToolItem.Text

                RefreshList()

                cancel = True

            Case "ToExcelOHP"

                exportToExcelOHP()


        End Select
    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Adds the year controls once the control loads: two popup menus, each holding a list tool
    ''' filled from the lists initOptions parsed, and two drop-down buttons on the output panel that
    ''' open them. Items only appear if initOptions ran before this handler.
    ''' </summary>
    Private Sub ListOHPCtrl_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim ltOHPYears As PopupMenuTool
        Dim ltOHPStartYear As PopupMenuTool

        ltOHPYears = New PopupMenuTool("pumtOHPYears")
        ltOHPStartYear = New PopupMenuTool("pumtOHPStartYear")

        ltOHPYears.SharedProps.Caption = "Aantal jaar"
        ltOHPStartYear.SharedProps.Caption = "Start jaar"

        Dim ltOhp As ListTool
        ltOhp = New ListTool("ltOHPYears")

        Dim ltStartOhp As ListTool
        ltStartOhp = New ListTool("ltOHPStartYear")

        ' Each tool is first added to the manager's Tools collection and then placed on toolbar 0;
        ' the popups later take the list tools by key, so those keys must already be registered.
        Me.UltraToolbarsManager1.Tools.Add(ltOHPYears)
        Me.UltraToolbarsManager1.Tools.Add(ltOHPStartYear)

        Me.UltraToolbarsManager1.Toolbars(0).Tools.Add(ltOHPYears)
        Me.UltraToolbarsManager1.Toolbars(0).Tools.Add(ltOHPStartYear)

        Me.UltraToolbarsManager1.Tools.Add(ltOhp)
        Me.UltraToolbarsManager1.Toolbars(0).Tools.Add(ltOhp)
        Me.UltraToolbarsManager1.Tools.Add(ltStartOhp)
        Me.UltraToolbarsManager1.Toolbars(0).Tools.Add(ltStartOhp)

        ' The Excel OHP export tool exists only for version 1; ToolClick routes its key to
        ' exportToExcelOHP.
        If SAMConfig.Version = 1 Then
            AddOutputTool("ToExcelOHP", "Naar Excel OHP")
        End If

        ' Each item uses the string as key, "<n> jaren" as text and the number as a Short value,
        ' which ToolClick reads back with CInt.
        For Each item As String In _listOfYears
            ltOhp.ListToolItems.Add(item, String.Format("{0} jaren", item)).Value = CType(item.ToInteger, Short)
        Next
        ' Start years show as the plain year; the Short value holds the full year, which fits well
        ' below Short's limit of 32767.
        For Each item As String In _listOfStartYears
            ltStartOhp.ListToolItems.Add(item, String.Format("{0}", item)).Value = CType(item.ToInteger, Short)

        Next


        ' AddTool places the already registered list tools inside the popups; the keys must match
        ' those given to the ListTool constructors.
        ltOHPYears.Tools.AddTool("ltOHPYears")
        ltOHPStartYear.Tools.AddTool("ltOHPStartYear")

        ' The start-year button sits 6 pixels right of dbtnOptions and the count button 6 pixels
        ' right of that, both at y 6 with dbtnOptions' size. Their PopupItemKey values name the
        ' popup menus created above, which the toolbars manager supplies.
        _dbtnOhpStartYear = New Infragistics.Win.Misc.UltraDropDownButton()
        pnlOutput.ClientArea.Controls.Add(Me._dbtnOhpStartYear)

        ' dbtnOhpStartYear
        Me._dbtnOhpStartYear.Location = New System.Drawing.Point(dbtnOptions.Location.X + dbtnOptions.Size.Width + 6, 6)
        Me._dbtnOhpStartYear.Name = "dbtnOHPStartYear"
        Me._dbtnOhpStartYear.PopupItemKey = "pumtOHPStartYear"
        Me._dbtnOhpStartYear.PopupItemProvider = Me.UltraToolbarsManager1
        Me._dbtnOhpStartYear.Size = New System.Drawing.Size(dbtnOptions.Size.Width, dbtnOptions.Size.Height)
        Me._dbtnOhpStartYear.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.DropDownButtonOnly
        Me._dbtnOhpStartYear.TabIndex = 6
        ' The initial texts come from the defaults parsed by initOptions; with no '!' entries both
        ' show 0.
        Me._dbtnOhpStartYear.Text = _startYear.ToString()

        _dbtnOhpYears = New Infragistics.Win.Misc.UltraDropDownButton()
        pnlOutput.ClientArea.Controls.Add(Me._dbtnOhpYears)

        ' dbtnOhpYears
        Me._dbtnOhpYears.Location = New System.Drawing.Point(_dbtnOhpStartYear.Location.X + _dbtnOhpStartYear.Size.Width + 6, 6)
        Me._dbtnOhpYears.Name = "dbtnOHPYears"
        Me._dbtnOhpYears.PopupItemKey = "pumtOHPYears"
        Me._dbtnOhpYears.PopupItemProvider = Me.UltraToolbarsManager1
        Me._dbtnOhpYears.Size = New System.Drawing.Size(dbtnOptions.Size.Width, dbtnOptions.Size.Height)
        Me._dbtnOhpYears.Style = Infragistics.Win.Misc.SplitButtonDisplayStyle.DropDownButtonOnly
        Me._dbtnOhpYears.TabIndex = 6
        Me._dbtnOhpYears.Text = _OHPYears.ToString() & " jaar"

        HasChart = True
    End Sub

    ''' <summary>
    ''' Writes the grid rows to a new workbook and opens it. From the top: four empty rows, a header
    ''' row at index 4, data rows with a subtotal after each object, a grand total, one SUMIF row
    ''' per component, a component total, three exploitation rows with indexed costs, their total,
    ''' and a final total. Year columns are found through the header row, from the first numeric
    ''' caption rightwards until an empty header cell.
    ''' </summary>
    Private Sub exportToExcelOHP()
        ' A fresh temp name is changed to .xlt and the empty temp file deleted, since only the
        ' renamed path is saved. Because that path always ends in .xlt, the XLT case below is the
        ' one taken.
        Dim tempFile As String = IO.Path.GetTempFileName
        Dim excelFile As String = IO.Path.ChangeExtension(tempFile, "xlt")
        IO.File.Delete(tempFile)
        Dim wsTotal As Infragistics.Documents.Excel.Workbook
        Dim wsFile As Infragistics.Documents.Excel.Worksheet
        Dim cellRow As Integer = 0
        Dim cellColumn As Integer = 0
        ' iStartTotalByPrice is the sheet column of the first year column, iStartTotalByFilter the
        ' first row of the current object, iStartTotalByFilterValue the first row of the block
        ' being totalled, iEndTotal the row just before the grand total; all hold -1 until set.
        Dim iStartTotalByPrice As Integer = -1
        Dim iStartTotalByFilter As Integer = -1
        Dim iStartTotalByFilterValue As Integer = -1
        Dim iEndTotal As Integer = -1

        Dim prevObjectID As Integer = 0
        Dim prevPlaatsingScoreOmschrijving As String = ""
        Dim listOfComp As New List(Of String)
        Dim i As Integer

        Try
            ' A grid with group-by rows is refused, since the loop below expects data rows
            ' directly under Rows.
            If UltraGrid1.Rows.IsGroupByRows Then
                MsgBox("Deze rapportage ondersteund geen Groeperen! Verwijder het groeperen en probeer opnieuw.", MsgBoxStyle.Critical)
            Else
                pg = New ProgressForm

                ' The progress maximum is the filtered-in data row count, and the value rises by
                ' one for each grid row written.
                pg.ShowProgress(String.Format("{0} regels exporteren...", UltraGrid1.Rows.FilteredInNonGroupByRowCount), UltraGrid1.Rows.FilteredInNonGroupByRowCount, True)

                Select Case UCase(excelFile.GetLastToken("."c))
                    Case "XLS"
                        wsTotal = New Infragistics.Documents.Excel.Workbook(Infragistics.Documents.Excel.WorkbookFormat.Excel97To2003)
                    Case "XLSX"
                        wsTotal = New Infragistics.Documents.Excel.Workbook(Infragistics.Documents.Excel.WorkbookFormat.Excel2007)
                    Case "XLT"
                        wsTotal = New Infragistics.Documents.Excel.Workbook(Infragistics.Documents.Excel.WorkbookFormat.Excel97To2003Template)
                    Case "XLTX"
                        wsTotal = New Infragistics.Documents.Excel.Workbook(Infragistics.Documents.Excel.WorkbookFormat.Excel2007Template)
                End Select

                ' Font.Height is in twentieths of a point, so 8 * 20 = 160 makes 8 pt Tahoma the
                ' workbook default.
                Dim wsNormal As Infragistics.Documents.Excel.IWorksheetCellFormat = wsTotal.Styles.NormalStyle.StyleFormat
                wsNormal.Font.Name = "Tahoma"
                wsNormal.Font.Height = 8 * 20

                wsFile = wsTotal.Worksheets.Add("SAM")

                ' Zero-based row 4 is sheet row 5, which is why the R1C1 formulas below start at
                ' R5; the later While loops also scan this row's captions.
                cellRow = cellRow + 4

                For Each col As UltraGridColumn In UltraGrid1.DisplayLayout.Bands(0).Columns
                    If Not col.Hidden Then
                        wsFile.Rows(cellRow).Cells(cellColumn).Value = col.Header.Caption

                        If col.Header.Caption = "Kosten" Then
                            ' Sheet widths scale the grid width: ×50 for Kosten, ×40 otherwise, so
                            ' a 75-pixel year column from initColumn becomes 3000.
                            wsFile.Columns(cellColumn).Width = col.Width * 50
                        Else
                            wsFile.Columns(cellColumn).Width = col.Width * 40
                        End If

                        With wsFile.Rows(cellRow).Cells(cellColumn).CellFormat
                            .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Center
                            .Font.Bold = Infragistics.Documents.Excel.ExcelDefaultableBoolean.True
                            .FillPattern = Infragistics.Documents.Excel.FillPatternStyle.Solid
                            .FillPatternForegroundColor = Color.LightGray
                            .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                            .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                            .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                            .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        End With

                        cellColumn = cellColumn + 1
                    End If
                Next

                cellRow = cellRow + 1

                ' Each grid row becomes one sheet row; cellColumn restarts at 0 and advances only
                ' on visible cells, so hidden columns leave no gaps.
                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In UltraGrid1.Rows
                    cellColumn = 0
                    For Each cell As Infragistics.Win.UltraWinGrid.UltraGridCell In row.Cells
                        If Not cell.Column.Hidden Then

                            ' A visible column with a numeric caption is a year column; the first
                            ' one met fixes iStartTotalByPrice, e.g. 6 when six visible columns
                            ' precede the years.
                            If cell.Column.Header.Caption.IsNumeric Then
                                If iStartTotalByPrice = -1 Then
                                    iStartTotalByPrice = cellColumn
                                End If
                                wsFile.Rows(cellRow).Cells(cellColumn).CellFormat.FormatString = "_(€* #,##0_);_(€* (#,##0);_(€* ""-""??_);_(@_)"
                            End If

                            wsFile.Rows(cellRow).Cells(cellColumn).Value = cell.Value
                            With wsFile.Rows(cellRow).Cells(cellColumn).CellFormat
                                .Font.Height = 8 * 20
                                .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                                .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                                .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                                .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin

                                Select Case cell.Column.Key
                                    Case "Voorziening"
                                        ' Voorziening and Omschrijving are collected only on the
                                        ' object's first row (iStartTotalByFilter equals the
                                        ' current row), giving e.g. "A - B" and later the subtotal
                                        ' label "Totaal van A - B".
                                        If iStartTotalByFilter = cellRow Then
                                            prevPlaatsingScoreOmschrijving = prevPlaatsingScoreOmschrijving & cell.Value
                                        End If
                                    Case "Omschrijving"
                                        If iStartTotalByFilter = cellRow Then
                                            prevPlaatsingScoreOmschrijving = prevPlaatsingScoreOmschrijving & " - " & cell.Value
                                        End If

                                    ' Distinct component names in the order first met; each later
                                    ' gets its own SUMIF row.
                                    Case "Component"
                                        If Not listOfComp.Contains(cell.Value) Then
                                            listOfComp.Add(cell.Value)
                                        End If

                                End Select

                                ' Columns whose key starts with "€" also get the euro format.
                                If cell.Column.Key.Left(1) = "€" Then
                                    wsFile.Rows(cellRow).Cells(cellColumn).CellFormat.FormatString = "_(€* #,##0_);_(€* (#,##0);_(€* ""-""??_);_(@_)"
                                End If
                            End With
                            cellColumn = cellColumn + 1
                        Else
                            ' The hidden ObjectID drives the object blocks. When it changes after
                            ' an earlier object, a subtotal row is written one row down and
                            ' writing resumes two rows below it; for the first object the row just
                            ' moves down one. iStartTotalByFilter then marks the new object's
                            ' first row.
                            Select Case cell.Column.Key
                                Case "ObjectID"
                                    If cell.Value <> prevObjectID Then

                                        If prevObjectID <> 0 Then
                                            cellRow = cellRow + 1
                                            addObjectSubtotal(wsFile, cellRow, iStartTotalByPrice, iStartTotalByFilter, prevPlaatsingScoreOmschrijving)

                                            cellRow = cellRow + 2
                                        Else
                                            cellRow = cellRow + 1
                                        End If
                                        prevObjectID = cell.Value
                                        prevPlaatsingScoreOmschrijving = ""
                                        iStartTotalByFilter = cellRow
                                    End If

                            End Select
                        End If
                    Next

                    cellRow = cellRow + 1
                    pg.Value = pg.Value + 1
                Next

                ' The last object has no following ID change, so its subtotal is written after the
                ' loop.
                If prevObjectID <> 0 Then
                    cellRow = cellRow + 1
                    addObjectSubtotal(wsFile, cellRow, iStartTotalByPrice, iStartTotalByFilter, prevPlaatsingScoreOmschrijving)
                    cellRow = cellRow + 1
                End If

                iEndTotal = cellRow

                cellRow = cellRow + 1

                ' Total labels are merged over the five columns left of the first year column, so
                ' at least five visible columns must precede the years.
                With wsFile.MergedCellsRegions.Add(cellRow, iStartTotalByPrice - 5, cellRow, iStartTotalByPrice - 1)
                    .Value = "Totale vervangingskosten"
                    With .CellFormat
                        .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Left
                        .FillPattern = Infragistics.Documents.Excel.FillPatternStyle.Solid
                        .FillPatternForegroundColor = Color.LightBlue
                        .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                    End With
                End With
                i = iStartTotalByPrice
                While wsFile.Rows(4).Cells(i).Value <> ""
                    ' Grand total per year column: in R1C1, column i+1 is zero-based column i, and
                    ' rows 5 to cellRow are zero-based 4 up to the row above. SUBTOTAL(9) leaves
                    ' out cells that hold SUBTOTAL themselves, so the object subtotals are not
                    ' counted twice.
                    Dim formula As Infragistics.Documents.Excel.Formula = Infragistics.Documents.Excel.Formula.Parse(String.Format("=SUBTOTAL(9;R{0}C{1}:R{2}C{3})", 5, i + 1, cellRow, i + 1), Infragistics.Documents.Excel.CellReferenceMode.R1C1)
                    formula.ApplyTo(wsFile.Rows(cellRow).Cells(i))

                    With wsFile.Rows(cellRow).Cells(i).CellFormat
                        .Font.Bold = Infragistics.Documents.Excel.ExcelDefaultableBoolean.True
                        .FormatString = "_(€* #,##0_);_(€* (#,##0);_(€* ""-""??_);_(@_)"
                        .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Right
                        .FillPattern = Infragistics.Documents.Excel.FillPatternStyle.Solid
                        .FillPatternForegroundColor = Color.LightBlue
                        .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                    End With
                    ' Year columns are widened by 50/40, e.g. from 3000 to 3750.
                    wsFile.Columns(i).Width = wsFile.Columns(i).Width / 40 * 50
                    i = i + 1
                End While

                cellRow = cellRow + 2

                With wsFile.MergedCellsRegions.Add(cellRow, iStartTotalByPrice - 5, cellRow, iStartTotalByPrice - 1)
                    .Value = "Components"
                    With .CellFormat
                        .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Left
                        .Font.Bold = Infragistics.Documents.Excel.ExcelDefaultableBoolean.True
                        .FillPattern = Infragistics.Documents.Excel.FillPatternStyle.Solid
                        .FillPatternForegroundColor = Color.LightGray
                        .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                    End With
                End With

                ' Repeats the year captions from the header row above the component rows.
                i = iStartTotalByPrice
                While wsFile.Rows(4).Cells(i).Value <> ""
                    wsFile.Rows(cellRow).Cells(i).Value = wsFile.Rows(4).Cells(i).Value
                    With wsFile.Rows(cellRow).Cells(i).CellFormat
                        .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Center
                        .Font.Bold = Infragistics.Documents.Excel.ExcelDefaultableBoolean.True
                        .FillPattern = Infragistics.Documents.Excel.FillPatternStyle.Solid
                        .FillPatternForegroundColor = Color.LightGray
                        .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                    End With
                    i = i + 1
                End While

                cellRow = cellRow + 2
                iStartTotalByFilterValue = cellRow

                For Each val As String In listOfComp
                    With wsFile.MergedCellsRegions.Add(cellRow, iStartTotalByPrice - 5, cellRow, iStartTotalByPrice - 1)
                        .Value = val
                        With .CellFormat
                            .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Left
                            .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                            .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                            .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                            .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        End With
                    End With

                    i = iStartTotalByPrice
                    While wsFile.Rows(4).Cells(i).Value <> ""
                        ' Per component and year, the criteria are sheet column 10 (zero-based 9)
                        ' from row 5 to iEndTotal matched against "=<name>", so that column is
                        ' expected to hold the component name; the sum range is given by its top
                        ' cell in this year column, and SUMIF extends it to the criteria range's
                        ' height.
                        Dim formula As Infragistics.Documents.Excel.Formula = Infragistics.Documents.Excel.Formula.Parse(String.Format("=SUMIF(R{0}C{1}:R{2}C{1};""={3}"";R{0}C{4}:R{0}C{4})", 5, 10, iEndTotal, val, i + 1), Infragistics.Documents.Excel.CellReferenceMode.R1C1)
                        formula.ApplyTo(wsFile.Rows(cellRow).Cells(i))

                        With wsFile.Rows(cellRow).Cells(i).CellFormat
                            .FormatString = "_(€* #,##0_);_(€* (#,##0);_(€* ""-""??_);_(@_)"
                            .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Right
                            .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                            .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                            .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                            .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        End With
                        i = i + 1
                    End While

                    cellRow = cellRow + 1
                Next

                cellRow = cellRow + 1

                With wsFile.MergedCellsRegions.Add(cellRow, iStartTotalByPrice - 5, cellRow, iStartTotalByPrice - 1)
                    .Value = "Totale vervangingskosten"
                    With .CellFormat
                        .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Left
                        .FillPattern = Infragistics.Documents.Excel.FillPatternStyle.Solid
                        .FillPatternForegroundColor = Color.LightBlue
                        .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                    End With
                End With

                i = iStartTotalByPrice
                While wsFile.Rows(4).Cells(i).Value <> ""
                    ' Totals the component block: from one-based row iStartTotalByFilterValue, the
                    ' row above the first component row, down to the row above this one.
                    Dim formula As Infragistics.Documents.Excel.Formula = Infragistics.Documents.Excel.Formula.Parse(String.Format("=SUBTOTAL(9;R{0}C{1}:R{2}C{1})", iStartTotalByFilterValue, i + 1, cellRow), Infragistics.Documents.Excel.CellReferenceMode.R1C1)
                    formula.ApplyTo(wsFile.Rows(cellRow).Cells(i))

                    With wsFile.Rows(cellRow).Cells(i).CellFormat
                        .Font.Bold = Infragistics.Documents.Excel.ExcelDefaultableBoolean.True
                        .FormatString = "_(€* #,##0_);_(€* (#,##0);_(€* ""-""??_);_(@_)"
                        .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Right
                        .FillPattern = Infragistics.Documents.Excel.FillPatternStyle.Solid
                        .FillPatternForegroundColor = Color.LightBlue
                        .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                    End With
                    i = i + 1
                End While

                cellRow = cellRow + 2

                ' This label spans one column fewer, leaving column i-1 for the "Kosten" heading
                ' and the cost cells below it.
                With wsFile.MergedCellsRegions.Add(cellRow, iStartTotalByPrice - 5, cellRow, iStartTotalByPrice - 2)
                    .Value = "Exploitatie"
                    With .CellFormat
                        .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Left
                        .Font.Bold = Infragistics.Documents.Excel.ExcelDefaultableBoolean.True
                        .FillPattern = Infragistics.Documents.Excel.FillPatternStyle.Solid
                        .FillPatternForegroundColor = Color.LightGray
                        .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                    End With
                End With

                i = iStartTotalByPrice
                wsFile.Rows(cellRow).Cells(i - 1).Value = "Kosten"
                With wsFile.Rows(cellRow).Cells(i - 1).CellFormat
                    .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Left
                    .Font.Bold = Infragistics.Documents.Excel.ExcelDefaultableBoolean.True
                    .FillPattern = Infragistics.Documents.Excel.FillPatternStyle.Solid
                    .FillPatternForegroundColor = Color.LightGray
                    .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                    .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                    .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                    .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                End With

                While wsFile.Rows(4).Cells(i).Value <> ""
                    wsFile.Rows(cellRow).Cells(i).Value = wsFile.Rows(4).Cells(i).Value
                    With wsFile.Rows(cellRow).Cells(i).CellFormat
                        .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Center
                        .Font.Bold = Infragistics.Documents.Excel.ExcelDefaultableBoolean.True
                        .FillPattern = Infragistics.Documents.Excel.FillPatternStyle.Solid
                        .FillPatternForegroundColor = Color.LightGray
                        .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                    End With
                    i = i + 1
                End While
                cellRow = cellRow + 2
                iStartTotalByFilterValue = cellRow
                listOfComp.Clear()
                ' Three fixed exploitation rows; each starts with a cost of 0 in the column before
                ' the years, for the user to fill in.
                listOfComp.Add("Exploitatie 1")
                listOfComp.Add("Exploitatie 2")
                listOfComp.Add("Exploitatie n")

                For Each val As String In listOfComp
                    With wsFile.MergedCellsRegions.Add(cellRow, iStartTotalByPrice - 5, cellRow, iStartTotalByPrice - 2)
                        .Value = val
                        With .CellFormat
                            .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Left
                            .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                            .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                            .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                            .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        End With

                        i = iStartTotalByPrice
                        wsFile.Rows(cellRow).Cells(i - 1).Value = 0
                        With wsFile.Rows(cellRow).Cells(i - 1).CellFormat
                            .FormatString = "_(€* #,##0.00_);_(€* (#,##0.00);_(€* ""-""??_);_(@_)"
                            .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Right
                            .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                            .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                            .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                            .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        End With

                        ' The indexation percentage defaults to 5 and is replaced by the first
                        ' non-null INDEXATIE value in TBU016; it is read again for each
                        ' exploitation row.
                        Dim indexation As Integer = 5
                        Dim row As System.Data.DataRow
                        If SW.GetDataDB(row, "SELECT TOP 1 FLD_OM FROM TBU016 WHERE NOT FLD_OM IS NULL AND FLD_ID = 'INDEXATIE'", "TBU016", "") Then
                            indexation = CType(row(0), Integer)
                        End If

                        While wsFile.Rows(4).Cells(i).Value <> ""
                            Dim formula As Infragistics.Documents.Excel.Formula
                            ' In R1C1, R{cellRow+1} is this row and C{i} is zero-based column i-1,
                            ' the cell to the left. The first year copies the cost; each later
                            ' year is the previous one times (100 + indexation) / 100, so cost
                            ' 1000 at 5 percent gives 1000, 1050, 1102.5.
                            If i = iStartTotalByPrice Then
                                formula = Infragistics.Documents.Excel.Formula.Parse(String.Format("=R{0}C{1}", cellRow + 1, i), Infragistics.Documents.Excel.CellReferenceMode.R1C1)
                            Else
                                formula = Infragistics.Documents.Excel.Formula.Parse(String.Format("=R{0}C{1} * {2}/ 100", cellRow + 1, i, 100 + indexation), Infragistics.Documents.Excel.CellReferenceMode.R1C1)
                            End If
                            formula.ApplyTo(wsFile.Rows(cellRow).Cells(i))

                            With wsFile.Rows(cellRow).Cells(i).CellFormat
                                .FormatString = "_(€* #,##0_);_(€* (#,##0);_(€* ""-""??_);_(@_)"
                                .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Right
                                .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                                .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                                .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                                .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                            End With
                            i = i + 1
                        End While
                    End With

                    cellRow = cellRow + 1
                Next
                cellRow = cellRow + 1
                With wsFile.MergedCellsRegions.Add(cellRow, iStartTotalByPrice - 5, cellRow, iStartTotalByPrice - 1)
                    .Value = "Totale exploitatiekosten"
                    With .CellFormat
                        .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Left
                        .FillPattern = Infragistics.Documents.Excel.FillPatternStyle.Solid
                        .FillPatternForegroundColor = Color.LightBlue
                        .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                    End With
                End With

                i = iStartTotalByPrice
                While wsFile.Rows(4).Cells(i).Value <> ""
                    ' Totals the exploitation rows the same way as the component block, from the
                    ' row above the first exploitation row to the row above this one.
                    Dim formula As Infragistics.Documents.Excel.Formula = Infragistics.Documents.Excel.Formula.Parse(String.Format("=SUBTOTAL(9;R{0}C{1}:R{2}C{1})", iStartTotalByFilterValue, i + 1, cellRow), Infragistics.Documents.Excel.CellReferenceMode.R1C1)
                    formula.ApplyTo(wsFile.Rows(cellRow).Cells(i))

                    With wsFile.Rows(cellRow).Cells(i).CellFormat
                        .Font.Bold = Infragistics.Documents.Excel.ExcelDefaultableBoolean.True
                        .FormatString = "_(€* #,##0_);_(€* (#,##0);_(€* ""-""??_);_(@_)"
                        .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Right
                        .FillPattern = Infragistics.Documents.Excel.FillPatternStyle.Solid
                        .FillPatternForegroundColor = Color.LightBlue
                        .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                    End With
                    i = i + 1
                End While

                cellRow = cellRow + 2

                With wsFile.MergedCellsRegions.Add(cellRow, iStartTotalByPrice - 5, cellRow, iStartTotalByPrice - 1)
                    .Value = "Totale vervangings en exploitatiekosten"
                    With .CellFormat
                        .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Left
                        .FillPattern = Infragistics.Documents.Excel.FillPatternStyle.Solid
                        .FillPatternForegroundColor = Color.LightBlue
                        .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                    End With
                End With

                i = iStartTotalByPrice
                While wsFile.Rows(4).Cells(i).Value <> ""
                    ' Final total from just above the grand total down to the row above: SUBTOTAL
                    ' skips the grand, component and exploitation totals, so the result is the
                    ' component SUMIF rows plus the exploitation rows.
                    Dim formula As Infragistics.Documents.Excel.Formula = Infragistics.Documents.Excel.Formula.Parse(String.Format("=SUBTOTAL(9;R{0}C{1}:R{2}C{1})", iEndTotal + 1, i + 1, cellRow), Infragistics.Documents.Excel.CellReferenceMode.R1C1)
                    formula.ApplyTo(wsFile.Rows(cellRow).Cells(i))

                    With wsFile.Rows(cellRow).Cells(i).CellFormat
                        .Font.Bold = Infragistics.Documents.Excel.ExcelDefaultableBoolean.True
                        .FormatString = "_(€* #,##0_);_(€* (#,##0);_(€* ""-""??_);_(@_)"
                        .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Right
                        .FillPattern = Infragistics.Documents.Excel.FillPatternStyle.Solid
                        .FillPatternForegroundColor = Color.LightBlue
                        .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                        .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                    End With
                    i = i + 1
                End While


                ' The workbook is saved to the .xlt path and opened with the program the system
                ' associates with that extension.
                wsTotal.Save(excelFile)
                pg.Hide()
                pg = Nothing

                System.Diagnostics.Process.Start(excelFile)
            End If
        Catch ex As System.Exception
            ' On any error the progress form is hidden and pg reset, as on success, before the
            ' message is shown.
            If Not pg Is Nothing Then
                pg.Hide()
                pg = Nothing
            End If
            MsgBox("Er is een foutmelding opgetreden tijdens de export naar Excel." & vbNewLine & "Foutmelding: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Writes an object's subtotal row at cellRow: the "Totaal van" label and, per year column, the sum of
    ''' the object's rows from iStartTotalByFilter.
    ''' </summary>
    Private Sub addObjectSubtotal(ByVal wsFile As Infragistics.Documents.Excel.Worksheet, ByVal cellRow As Integer, ByVal iStartTotalByPrice As Integer, ByVal iStartTotalByFilter As Integer, ByVal prevPlaatsingScoreOmschrijving As String)
        Dim i As Integer
        With wsFile.MergedCellsRegions.Add(cellRow, iStartTotalByPrice - 5, cellRow, iStartTotalByPrice - 1)
            .Value = "Totaal van " & prevPlaatsingScoreOmschrijving
            With .CellFormat
                .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Left
                .FillPattern = Infragistics.Documents.Excel.FillPatternStyle.Solid
                .FillPatternForegroundColor = Color.LightBlue
                .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
            End With
        End With

        i = iStartTotalByPrice
        While wsFile.Rows(4).Cells(i).Value <> ""
            ' Sums the object's rows in this year column: R{iStartTotalByFilter+1} is the object's
            ' first zero-based row and R{cellRow} the row just above the subtotal. An object
            ' starting at zero-based row 6 with its subtotal at row 10 gives
            ' "=SUBTOTAL(9;R7C7:R10C7)" for zero-based column 6.
            Dim formula As Infragistics.Documents.Excel.Formula = Infragistics.Documents.Excel.Formula.Parse(String.Format("=SUBTOTAL(9;R{0}C{1}:R{2}C{3})", iStartTotalByFilter + 1, i + 1, cellRow, i + 1), Infragistics.Documents.Excel.CellReferenceMode.R1C1)
            formula.ApplyTo(wsFile.Rows(cellRow).Cells(i))

            With wsFile.Rows(cellRow).Cells(i).CellFormat
                .FormatString = "_(€* #,##0_);_(€* (#,##0);_(€* ""-""??_);_(@_)"
                .Alignment = Infragistics.Documents.Excel.HorizontalCellAlignment.Right
                .FillPattern = Infragistics.Documents.Excel.FillPatternStyle.Solid
                .FillPatternForegroundColor = Color.LightBlue
                .BottomBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                .LeftBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                .RightBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
                .TopBorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin
            End With
            i = i + 1
        End While
    End Sub
#End Region

#Region " Private Declarations "

    ''' <summary>
    ''' Drop-down buttons created in the Load handler; ToolClick sets their text to the chosen item.
    ''' </summary>
    Private _dbtnOhpYears As Infragistics.Win.Misc.UltraDropDownButton
    Private _dbtnOhpStartYear As Infragistics.Win.Misc.UltraDropDownButton
    ''' <summary>
    ''' Chart data with one row per top-level group plus "Totaal", keyed by Group, and one Decimal
    ''' column per year; recreated by each LoadList and bound to UltraChart1.
    ''' </summary>
    Private _chartTable As DataTable

#End Region

End Class
