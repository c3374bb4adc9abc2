' A list control for objects that adds a "Paspoorten naar PDF" (passports to PDF) export and
' builds the SQL behind the grid and the field tree. loadCustomizableFields fills tvwFields with
' group, checkbox and value nodes whose keys encode table and record ids. initSQLSelect later
' decodes the checked "field_" keys into correlated subquery columns, and addConditionFields adds
' a further set of columns. initSQLFilter turns the checked "filters" nodes and the stored object
' filter into a WHERE fragment. Several queries reuse the inherited _sql as an IN list by swapping
' "*" for ID, so the filter and select builders depend on that text's shape.
Option Strict Off
Option Explicit On

Imports BelmeDex.Shared.Library.Extensions

Partial Public Class ListObjectsCtrl

    ''' <summary>
    ''' Id is set here; initSQLSelect compares it with "33" to decide whether the condition columns
    ''' are added.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.Id = "ListObjectsCtrl"
    End Sub

    ''' <summary>
    ''' The export tool is registered only when the configuration version is 1. Its key must match
    ''' the Case in ToolClick.
    ''' </summary>
    Private Sub ListObjectsCtrl_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        If Main.SAMConfig.Version = 1 Then
            AddOutputTool("PassportToPDF", "Paspoorten naar PDF")
        End If

    End Sub

    ''' <summary>
    ''' Keys other than "PassportToPDF" do nothing here and leave cancel as it came in.
    ''' </summary>
    Protected Overrides Sub ToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs, ByRef cancel As Boolean)
        Select Case e.Tool.Key
            Case "PassportToPDF" : exportPassportsToPDF()
        End Select
    End Sub

    ''' <summary>
    ''' Asks for a target folder and publishes one passport report per visible grid row. Cancelling
    ''' the dialog skips everything.
    ''' </summary>
    Private Sub exportPassportsToPDF()
        Dim path As String = ""
        Dim count As Integer = 0
        Dim progress As ProgressForm
        Dim selector As New FolderBrowserDialog()

        If selector.ShowDialog <> DialogResult.Cancel Then
            path = selector.SelectedPath

            progress = New ProgressForm()
            ' The progress maximum is FilteredInRowCount, and the loop below only counts rows that
            ' are not filtered out, so count ends at that maximum.
            progress.ShowProgress(String.Format("{0} paspoort(en) exporteren.", UltraGrid1.Rows.FilteredInRowCount), UltraGrid1.Rows.FilteredInRowCount, True)

            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In UltraGrid1.Rows
                If row.IsFilteredOut = False Then
                    Dim report As New ReportPassPort()
                    ' The first cell is taken as the integer record id for the report, so it must
                    ' hold a value CInt accepts.
                    report.PublishReport(CInt(row.Cells(0).Value), True, path)
                    path = path.GetFirstTokens(-1, "\"c)
                    count += 1
                    progress.Value = count
                End If
            Next

            ' The summary with a close button appears only when at least one passport was
            ' exported.
            If count > 0 Then
                progress.ShowCloseButton(String.Format("Er zijn {0} paspoort(en) geëxporteerd naar {1}.", count.ToString(), path))
            End If

            progress = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Returns a query with a {0} placeholder that has to be filled with something yielding TAB033
    ''' KEYID values, plus the table name "TAB033". DISTINCT collapses TAB002 rows repeated by the
    ''' join, and rows without a TAB002 match are dropped.
    ''' </summary>
    Friend Overrides Sub createFilterSQL(ByRef sql As String, ByRef table As String)
        sql = "SELECT DISTINCT TAB002.KEYID, TAB002.FLD001, TAB002.FLD_ID FROM TAB002 " + _
                    "RIGHT JOIN TAB033 ON TAB002.KEYID = TAB033.FLD006 " + _
                    "WHERE NOT TAB002.KEYID IS NULL " + _
                        "AND TAB033.KEYID in ({0}) ORDER BY TAB002.FLD_ID"

        table = "TAB033"
    End Sub

    ''' <summary>
    ''' Once the table has loaded, the ShowOnMap toolbar tool is made visible.
    ''' </summary>
    Protected Overrides Sub AfterTableLoaded()
        Me.UltraToolbarsManager1.Tools("ShowOnMap").SharedProps.Visible = True
    End Sub

    ''' <summary>
    ''' Rebuilds the field tree under the root from initTreeviewFields. There is one bold group node
    ''' per Soort value, one checkbox node per object type (FLU004), and under it one node per value
    ''' row from TBU010.
    ''' </summary>
    Friend Overrides Sub loadCustomizableFields(Optional ByVal filter As String = "")
        Dim dtObjects As DataTable
        Dim dtValues As DataTable
        Dim Wait As New BelmeDex.Shared.Library.WaitCursor(Me)
        Dim sql As String
        Dim table As String
        Dim rootNode As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim newNode As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim parentNode As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim foundInList As Boolean
        Dim nodeText As String

        initTreeviewFields(rootNode)

        ' A non-empty filter is pasted into the SQL before String.Format runs, so it must not
        ' contain braces. The filter version also restricts to TAB033 rows with FLU060 = '1' whose
        ' FLD006 is in the filter list.
        If filter.Length > 0 Then
            sql = "SELECT DISTINCT 'TAB033' AS FLD009, TAB034.FLD009, TAB034.FLU004, TBU001.FLD_OM, TBU001.FLU003 AS Soort FROM TAB033 RIGHT JOIN (TBU001 RIGHT JOIN TAB034 ON TBU001.KEYID = TAB034.FLU004) ON TAB034.FLD001 = TAB033.KEYID WHERE TAB033.FLU060 = '1' AND TAB033.FLD006 in (" + filter + ") AND TBU001.FLU006 = '2' AND TAB034.FLD009 IS NULL " + _
                "AND TAB034.FLD001 in ({0}) ORDER BY TBU001.FLU003"
        Else
            sql = "SELECT DISTINCT 'TAB033' AS FLD009, TAB034.FLU004, TBU001.FLD_OM, TBU001.FLU003 AS Soort FROM TBU001 RIGHT JOIN TAB034 ON TBU001.KEYID = TAB034.FLU004 WHERE TBU001.FLU006 = '2' AND TAB034.FLD009 IS NULL " + _
                "AND TAB034.FLD001 in ({0}) ORDER BY TBU001.FLU003"
        End If

        ' Turns the inherited _sql into an IN subquery: "*" becomes ID, the text is lowercased,
        ' and anything from "order by" on is cut. For example, "SELECT * FROM TAB033 ORDER BY
        ' FLD001" becomes "select id from tab033 ".
        If _sql.ToLower.IndexOf("order by") > 0 Then
            sql = String.Format(sql, _sql.Replace("*", "ID").ToLower().Substring(0, _sql.Replace("*", "ID").ToLower.IndexOf("order by")))
        Else
            sql = String.Format(sql, _sql.Replace("*", "ID").ToLower())
        End If

        ' The tree gets children only when both queries succeed; otherwise only what
        ' initTreeviewFields created remains.
        If Main.SW.GetDataDB(dtObjects, sql, "TAB034", table) Then
            sql = "SELECT TBU010.KEYID AS KEYID, ISNULL(TBU010.FLD_OM, TBU008.FLD_OM) AS FLD_OM, TBU010.FLU001 AS FLU001, TBU010.FLU005 AS FLU005 FROM TBU008 RIGHT JOIN TBU010 ON TBU008.KEYID = TBU010.FLU002 WHERE NOT ISNULL(TBU010.FLD_OM,TBU008.FLD_OM) IS NULL"

            If Main.SW.GetDataDB(dtValues, sql, "TBU010", "") Then
                ' Rows arrive ordered by Soort. A group node is created whenever Soort differs
                ' from the previous row's group, so each Soort value gets one group as long as
                ' that order holds.
                For Each row As DataRow In dtObjects.Rows
                    foundInList = False

                    If parentNode Is Nothing Then
                        foundInList = True
                    ElseIf parentNode.Key <> "t_" & row("Soort") Then
                        foundInList = True
                    End If

                    If foundInList Then
                        nodeText = "Onbekend"

                        ' Soort codes 1 to 4 map to Pomp, Mechanisch, Elektrisch and Bouwkundig.
                        ' Any other code, including an empty one, is shown as "Onbekend".
                        Select Case row("Soort").ToString
                            Case "1" : nodeText = "Pomp"
                            Case "2" : nodeText = "Mechanisch"
                            Case "3" : nodeText = "Elektrisch"
                            Case "4" : nodeText = "Bouwkundig"
                        End Select

                        parentNode = rootNode.Nodes.Add("t_" & row("Soort"), nodeText)
                        parentNode.Override.NodeAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        parentNode.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.Standard
                        parentNode.Expanded = True
                    End If

                    ' The checkbox node key is "c_" + FLD009 + "_" + FLU004. Without a filter,
                    ' FLD009 is always the literal 'TAB033', giving keys like "c_TAB033_12".
                    newNode = parentNode.Nodes.Add("c_" & row("FLD009") & "_" & row("FLU004"), row("FLD_OM"))
                    newNode.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox

                    ' Values whose FLU001 equals this row's FLU004 are listed in FLU005 order.
                    ' Their keys end in "_" + TBU010 KEYID, which initSQLSelect reads back with
                    ' GetLastToken.
                    For Each rowValue As DataRow In dtValues.Select("FLU001 = " & row("FLU004"), "FLU005")
                        Dim newValue As Infragistics.Win.UltraWinTree.UltraTreeNode
                        newValue = newNode.Nodes.Add("field_" & row("FLD009") & "_" & rowValue("KEYID"), rowValue("FLD_OM"))
                        newValue.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.Standard
                        newValue.Tag = row("FLD009")
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends correlated subquery columns to the select. There are six per distinct pump name
    ''' found among the current objects, followed by twelve fixed columns for the SK, BK and PP
    ''' types. Each subquery ties to the outer row through its ID column and uses TOP 1, so it
    ''' yields at most one value.
    ''' </summary>
    Private Sub addConditionFields(ByRef [select] As String, filter As String)
        Dim sql As String, sqlExtra As String
        Dim dtPumps As DataTable = Nothing
        Dim field As String
        Dim pumpName As String
        Dim pumpAlias As String

        sql = Me._sql
        ' Lower-cases the keywords. The "order by" search below ignores case and leaves the
        ' query whole when there is no such clause.
        sql = sql.Replace("SELECT", "select").Replace("FROM", "from").Replace("WHERE", "where").Replace("ORDER BY", "order by").Replace("*", "ID")
        If sql.ToLower.IndexOf("order by") >= 0 Then sql = sql.Left(sql.ToLower.IndexOf("order by"))

        ' The filter is appended with AND, so the trimmed query must already contain a WHERE
        ' clause for the result to be valid.
        If filter.Length > 0 Then
            sql &= " AND " + filter
        End If

        ' The trimmed _sql, possibly extended by the filter, serves as the IN list of object ids
        ' whose pump names (TAB017.FLD_OM, restricted to TBU001.FLU011 = '1') are collected.
        sqlExtra = String.Format("SELECT DISTINCT TAB017.FLD_OM as PUMP FROM TAB034 LEFT JOIN TAB017 ON TAB017.KEYID = TAB034.FLD009 LEFT JOIN TBU001 ON TBU001.KEYID = TAB034.FLU004 WHERE NOT TAB017.FLD_OM IS NULL AND TBU001.FLU011 = '1' AND TAB034.FLD001 in ({0})", sql)

        If Main.SW.GetDataDB(dtPumps, sqlExtra, "TAB034", "") Then
            For Each objectRow As DataRow In dtPumps.Rows()
                ' The name is escaped twice: quotes are doubled for the string literal and "]" is
                ' doubled for the bracketed alias. For example, "A'B]" becomes 'A''B]' in the
                ' WHERE clause and [A'B]]] as the alias.
                pumpName = objectRow("PUMP").ToString().Replace("'", "''")
                pumpAlias = objectRow("PUMP").ToString().Replace("]", "]]")
                field = String.Format("(select TOP 1 TAB052.FLD_OM from TAB034 left join TAB052 on TAB052.KEYID = TAB034.FLU002 left join TAB017 on TAB017.KEYID = TAB034.FLD009 left join TBU001 ON TBU001.KEYID = TAB034.FLU004 where TBU001.FLU011 = '1' AND TAB017.FLD_OM = '{0}' AND TAB034.FLD001 = ID) as [{1}]", pumpName, pumpAlias)
                [select] = [select] + ", " + field
                field = String.Format("(select TOP 1 TBU007.FLU004 from TBU007 where TBU007.FLU002 = 8 AND TBU007.FLU001 = (select TOP 1 TAB034.KEYID from TAB034 left join TAB017 on TAB017.KEYID = TAB034.FLD009 left join TBU001 ON TBU001.KEYID = TAB034.FLU004 where TBU001.FLU011 = '1' AND TAB017.FLD_OM = '{0}' AND TAB034.FLD001 = ID)) as [{1} Bouwjaar]", pumpName, pumpAlias)
                [select] = [select] + ", " + field
                field = String.Format("(select TOP 1 TBU009.FLD_OM from TBU007 left join TBU009 on TBU009.KEYID = TBU007.FLU003 where TBU007.FLU002 = 6 AND TBU007.FLU001 = (select TOP 1 TAB034.KEYID from TAB034 left join TAB017 on TAB017.KEYID = TAB034.FLD009 left join TBU001 ON TBU001.KEYID = TAB034.FLU004 where TBU001.FLU011 = '1' AND TAB017.FLD_OM = '{0}' AND TAB034.FLD001 = ID)) as [{1} Type]", pumpName, pumpAlias)
                [select] = [select] + ", " + field
                field = String.Format("(select TOP 1 TAB052.FLD_OM from TAB034 left join TAB052 on TAB052.KEYID = TAB034.FLU002 left join TAB017 on TAB017.KEYID = TAB034.FLD009 left join TBU001 ON TBU001.KEYID = TAB034.FLU004 where TBU001.FLD_ID LIKE 'LW%' AND TAB017.FLD_OM = '{0}' AND TAB034.FLD001 = ID) as [{1} Leidingwerk]", pumpName, pumpAlias)
                [select] = [select] + ", " + field
                field = String.Format("(select TOP 1 TBU007.FLU004 from TBU007 where TBU007.FLU002 = 8 AND TBU007.FLU001 = (select TOP 1 TAB034.KEYID from TAB034 left join TAB017 on TAB017.KEYID = TAB034.FLD009 left join TBU001 ON TBU001.KEYID = TAB034.FLU004 where TBU001.FLD_ID LIKE 'LW%' AND TAB017.FLD_OM = '{0}' AND TAB034.FLD001 = ID)) as [{1} Leidingwerk Bouwjaar]", pumpName, pumpAlias)
                [select] = [select] + ", " + field
                field = String.Format("(select TOP 1 TBU009.FLD_OM from TBU007 left join TBU009 on TBU009.KEYID = TBU007.FLU003 where TBU007.FLU002 = 11 AND TBU007.FLU001 = (select TOP 1 TAB034.KEYID from TAB034 left join TAB017 on TAB017.KEYID = TAB034.FLD009 left join TBU001 ON TBU001.KEYID = TAB034.FLU004 where TBU001.FLD_ID LIKE 'LW%' AND TAB017.FLD_OM = '{0}' AND TAB034.FLD001 = ID)) as [{1} Leidingwerk Materiaal]", pumpName, pumpAlias)
                [select] = [select] + ", " + field
            Next
        End If

        ' These fixed columns are added even when the pump query fails or returns no rows.
        field = "(select TOP 1 TAB052.FLD_OM from TAB034 left join TAB052 on TAB052.KEYID = TAB034.FLU002 left join TBU001 ON TBU001.KEYID = TAB034.FLU004 where TBU001.FLD_ID LIKE 'SK%' AND TAB034.FLD001 = ID) as [Schakelkast]"
        [select] = [select] + ", " + field
        field = "(select TOP 1 TBU007.FLU004 from TBU007 where TBU007.FLU002 = 8 AND TBU007.FLU001 = (select TOP 1 TAB034.KEYID from TAB034 left join TBU001 ON TBU001.KEYID = TAB034.FLU004 where TBU001.FLD_ID LIKE 'SK%' AND TAB034.FLD001 = ID)) as [Schakelkast Bouwjaar]"
        [select] = [select] + ", " + field
        field = "(select TOP 1 TBU009.FLD_OM from TBU007 left join TBU009 on TBU009.KEYID = TBU007.FLU003 where TBU007.FLU002 = 6 AND TBU007.FLU001 = (select TOP 1 TAB034.KEYID from TAB034 left join TBU001 ON TBU001.KEYID = TAB034.FLU004 where TBU001.FLD_ID LIKE 'SK%' AND TAB034.FLD001 = ID)) as [Schakelkast Automaat]"
        [select] = [select] + ", " + field
        field = "(select TOP 1 TBU009.FLD_OM from TBU007 left join TBU009 on TBU009.KEYID = TBU007.FLU003 where TBU007.FLU002 = 25 AND TBU007.FLU001 = (select TOP 1 TAB034.KEYID from TAB034 left join TBU001 ON TBU001.KEYID = TAB034.FLU004 where TBU001.FLD_ID LIKE 'SK%' AND TAB034.FLD001 = ID)) as [Schakelkast Uitvoering]"
        [select] = [select] + ", " + field
        field = "(select TOP 1 TAB052.FLD_OM from TAB034 left join TAB052 on TAB052.KEYID = TAB034.FLU002 left join TBU001 ON TBU001.KEYID = TAB034.FLU004 where TBU001.FLD_ID LIKE 'BK%' AND TAB034.FLD001 = ID) as [Buitenopstellingskast]"
        [select] = [select] + ", " + field
        field = "(select TOP 1 TBU007.FLU004 from TBU007 where TBU007.FLU002 = 8 AND TBU007.FLU001 = (select TOP 1 TAB034.KEYID from TAB034 left join TBU001 ON TBU001.KEYID = TAB034.FLU004 where TBU001.FLD_ID LIKE 'BK%' AND TAB034.FLD001 = ID)) as [Buitenopstellingskast Bouwjaar]"
        [select] = [select] + ", " + field
        field = "(select TOP 1 TBU009.FLD_OM from TBU007 left join TBU009 on TBU009.KEYID = TBU007.FLU003 where TBU007.FLU002 = 5 AND TBU007.FLU001 = (select TOP 1 TAB034.KEYID from TAB034 left join TBU001 ON TBU001.KEYID = TAB034.FLU004 where TBU001.FLD_ID LIKE 'BK%' AND TAB034.FLD001 = ID)) as [Buitenopstellingskast afmeting]"
        [select] = [select] + ", " + field
        field = "(select TOP 1 TBU009.FLD_OM from TBU007 left join TBU009 on TBU009.KEYID = TBU007.FLU003 where TBU007.FLU002 = 11 AND TBU007.FLU001 = (select TOP 1 TAB034.KEYID from TAB034 left join TBU001 ON TBU001.KEYID = TAB034.FLU004 where TBU001.FLD_ID LIKE 'BK%' AND TAB034.FLD001 = ID)) as [Buitenopstellingskast Materiaal]"
        [select] = [select] + ", " + field
        field = "(select TOP 1 TAB052.FLD_OM from TAB034 left join TAB052 on TAB052.KEYID = TAB034.FLU002 left join TBU001 ON TBU001.KEYID = TAB034.FLU004 where TBU001.FLD_ID LIKE 'PP%' AND TAB034.FLD001 = ID) as [Pompput]"
        [select] = [select] + ", " + field
        field = "(select TOP 1 TBU007.FLU004 from TBU007 where TBU007.FLU002 = 8 AND TBU007.FLU001 = (select TOP 1 TAB034.KEYID from TAB034 left join TBU001 ON TBU001.KEYID = TAB034.FLU004 where TBU001.FLD_ID LIKE 'PP%' AND TAB034.FLD001 = ID)) as [Pompput Bouwjaar]"
        [select] = [select] + ", " + field
        field = "(select TOP 1 TBU009.FLD_OM from TBU007 left join TBU009 on TBU009.KEYID = TBU007.FLU003 where TBU007.FLU002 = 11 AND TBU007.FLU001 = (select TOP 1 TAB034.KEYID from TAB034 left join TBU001 ON TBU001.KEYID = TAB034.FLU004 where TBU001.FLD_ID LIKE 'PP%' AND TAB034.FLD001 = ID)) as [Pompput Materiaal]"
        [select] = [select] + ", " + field
        field = "(select TOP 1 TBU007.FLU004 from TBU007 where TBU007.FLU002 = 14 AND TBU007.FLU001 = (select TOP 1 TAB034.KEYID from TAB034 left join TBU001 ON TBU001.KEYID = TAB034.FLU004 where TBU001.FLD_ID LIKE 'PP%' AND TAB034.FLD001 = ID)) as [Pompput Putdiepte]"
        [select] = [select] + ", " + field
    End Sub

    ''' <summary>
    ''' Builds the select list. It starts from the incoming select, optionally adds the condition
    ''' columns, then adds one subquery column per checked value node.
    ''' </summary>
    Protected Overrides Sub initSQLSelect(ByRef [select] As String, ByRef groupBy As String, filter As String)
        Dim myNode As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim extraSelect As String = [select]
        Dim dtFields As DataTable = Nothing
        Dim selectedField As DataRow

        If Me.Id = CStr(33) Then
            addConditionFields(extraSelect, filter)
        End If

        For Each myNode In Me.GetCheckedNodes(Me.tvwFields)
            ' Only value nodes are handled here; checked group and "c_" nodes add nothing.
            If myNode.Key.StartsWith("field_") Then
                ' TBU010 is loaded once, on the first checked value node, and reused for the
                ' remaining nodes.
                If dtFields Is Nothing Then
                    Main.SW.GetDataDB(dtFields, "SELECT * FROM TBU010", "TBU010", "")
                End If

                ' The KEYID comes from the last "_" token of the node key, and it must match a
                ' TBU010 row because the first Select result is taken directly.
                selectedField = dtFields.Select(String.Format("KEYID = {0}", myNode.Key.ToString.GetLastToken("_"c)))(0)

                ' FLU004 picks which TBU007 value the column shows: codes 1 and 3 use an ISNULL
                ' over TBU009.FLD_OM and TBU007.FLU004 in opposite orders, and 2, 4, 5 and 6 use
                ' TBU007.FLU004 to FLU007. Ordering by TBU007.KEYID DESC returns the row with the
                ' highest key. Other codes add no column.
                Select Case selectedField("FLU004")
                    Case "1" : extraSelect &= ", ((select TOP 1 ISNULL(TBU009.FLD_OM, TBU007.FLU004) from TAB034 RIGHT JOIN (TBU009 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TBU009.KEYID = TBU007.FLU003) ON TAB034.KEYID = TBU007.FLU001 where TAB034.FLU004 IN ({0}) AND TBU007.FLU002 = {1} AND TAB034.FLD001 = ID order by TBU007.KEYID DESC)) AS [{2}]"
                    Case "2" : extraSelect &= ", ((select TOP 1 TBU007.FLU004 from TAB034 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TAB034.KEYID = TBU007.FLU001 where TAB034.FLU004 IN ({0}) and TBU007.FLU002 = {1} AND TAB034.FLD001 = ID order by TBU007.KEYID DESC)) AS [{2}]"
                    Case "3" : extraSelect &= ", ((select TOP 1 ISNULL(TBU007.FLU004,TBU009.FLD_OM) from TAB034 RIGHT JOIN (TBU009 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TBU009.KEYID = TBU007.FLU003) ON TAB034.KEYID = TBU007.FLU001 where TAB034.FLU004 IN ({0}) and TBU007.FLU002 = {1} AND TAB034.FLD001 = ID order by TBU007.KEYID DESC)) AS [{2}]"
                    Case "4" : extraSelect &= ", ((select TOP 1 TBU007.FLU005 from TAB034 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TAB034.KEYID = TBU007.FLU001 where TAB034.FLU004 IN ({0}) AND TBU007.FLU002 = {1} AND TAB034.FLD001 = ID order by TBU007.KEYID DESC)) AS [{2}]"
                    Case "5" : extraSelect &= ", ((select TOP 1 TBU007.FLU006 from TAB034 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TAB034.KEYID = TBU007.FLU001 where TAB034.FLU004 IN ({0}) AND TBU007.FLU002 = {1} AND TAB034.FLD001 = ID order by TBU007.KEYID DESC)) AS [{2}]"
                    Case "6" : extraSelect &= ", ((select TOP 1 TBU007.FLU007 from TAB034 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TAB034.KEYID = TBU007.FLU001 where TAB034.FLU004 IN ({0}) AND TBU007.FLU002 = {1} AND TAB034.FLD001 = ID order by TBU007.KEYID DESC)) AS [{2}]"
                End Select

                ' The whole accumulated text is formatted again, so earlier parts must contain no
                ' braces. {0} is the FLU001 list, {1} is FLU002, and the alias is the parent's
                ' text plus the node's text, for example [Motor Vermogen].
                extraSelect = String.Format(extraSelect, selectedField("FLU001").ToString, selectedField("FLU002"), (myNode.Parent.Text + " " + myNode.Text).Replace("]", "]]"))
            End If
        Next

        ' The incoming select is replaced only by a non-empty result.
        If extraSelect.Length > 0 Then
            [select] = extraSelect
        End If
    End Sub

    ''' <summary>
    ''' The filter is overwritten only when type nodes are checked; otherwise the incoming value is
    ''' kept. Checked tags are joined with ", ", so tags 3 and 5 give "TAB033.FLD006 in (3, 5)".
    ''' </summary>
    Protected Overrides Sub initSQLFilter(ByRef filter As String)
        Dim filterTypes As String = ""
        Dim objectFilter As String

        If tvwFields.Nodes.Exists("filters") Then
            For Each myNode As Infragistics.Win.UltraWinTree.UltraTreeNode In tvwFields.Nodes("filters").Nodes
                If myNode.CheckedState = CheckState.Checked Then
                    filterTypes = filterTypes & IIf(filterTypes.Length > 0, ", ", "") & myNode.Tag.ToString()
                End If
            Next
        End If

        If filterTypes.Length > 0 Then
            ' In the SmartWare view, TAB033 columns are reached through a subquery on the row's ID
            ' rather than referenced directly.
            If _isSmartWareView Then
                filter = "((select FLD006 from TAB033 where KEYID = ID) in (" & filterTypes & "))"
            Else
                filter = "TAB033.FLD006 in (" & filterTypes & ")"
            End If
        End If

        objectFilter = ""
        ' The stored object filter is a TAB033 condition. In the SmartWare view it is wrapped as
        ' an ID subquery, and it is then ANDed with any type filter.
        Main.LoadObjectFilter(objectFilter)

        If objectFilter.Length > 0 Then
            If _isSmartWareView Then
                objectFilter = "(ID in (select KEYID from TAB033 WHERE " & objectFilter & "))"
            End If

            If filter.Length > 0 Then
                filter &= " AND " & objectFilter
            Else
                filter = objectFilter
            End If
        End If
    End Sub

    ''' <summary>
    ''' The first cell's value, as a string, is the object id that is opened. The remaining
    ''' arguments are passed as zero.
    ''' </summary>
    Protected Overrides Sub DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs)
        Main.MainForm.OpenObject(CStr(e.Row.Cells(0).Value), 0, 0, 0, 0)
    End Sub
End Class
