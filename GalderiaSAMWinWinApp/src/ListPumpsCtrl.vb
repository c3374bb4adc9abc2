' Supplies the SQL and tree handling behind a grid of TAB017 records by overriding hooks of its
' base control. loadCustomizableFields fills the fields tree with group nodes, checkable attribute
' nodes and leaf nodes, and tags each leaf with 'TAB017' or 'TAB033'. initSQLSelect later reads
' the checked leaves and those tags and appends one subquery column per leaf, tied to the outer
' row through its ID column. initSQLFilter turns checked nodes under a 'filters' node, plus the
' object filter, into a condition on the linked TAB033 row. The grid row handlers look up a row's
' FLD019 from the TAB017 key in its first cell.
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinGrid

Public Class ListPumpsCtrl

    Public Sub New()
        Id = "ListPumpsCtrl"
    End Sub

    ''' <summary>
    ''' Gives a template whose {0} stands for TAB017 keys; it yields the distinct TAB002 rows
    ''' reached through TAB033.FLD006, only where TAB033.FLU060 is '1', ordered by FLD_ID.
    ''' </summary>
    Friend Overrides Sub createFilterSQL(ByRef sql As String, ByRef table As String)
        sql = "SELECT DISTINCT TAB002.KEYID, TAB002.FLD001, TAB002.FLD_ID FROM TAB002 RIGHT JOIN (TAB033 RIGHT JOIN TAB017 ON TAB017.FLD019 = TAB033.KEYID) ON TAB002.KEYID = TAB033.FLD006 WHERE NOT TAB002.KEYID IS NULL AND TAB033.FLU060 = '1' AND TAB017.KEYID in ({0}) ORDER BY TAB002.FLD_ID"
        table = "TAB017"
    End Sub

    ''' <summary>
    ''' Rebuilds the fields tree from the TAB034 attributes in use, grouped by type, with the TBU010
    ''' entries of each attribute as leaves.
    ''' </summary>
    Friend Overrides Sub loadCustomizableFields(Optional ByVal filter As String = "")
        Dim dt_fields As DataTable = Nothing
        Dim dt_specifics As DataTable = Nothing

        Dim sql As String
        Dim fields_node As UltraTreeNode = Nothing
        Dim soort_node As UltraTreeNode = Nothing
        Dim attr_node As UltraTreeNode = Nothing
        Dim add_soort_node As Boolean
        Dim errmsg As String = ""

        Dim waitcursor As New WaitCursor(Me)

        initTreeviewFields(fields_node)

        ' With a filter, only TAB034 rows whose FLD009 is a matching TAB017 key are read, so the
        ' CASE always yields 'TAB017' in this branch.
        If filter.Length > 0 Then
            sql = "SELECT DISTINCT" & _
                " CASE WHEN TAB034.FLD009 IS NULL THEN 'TAB033' ELSE 'TAB017' END AS FLD009," & _
                " TAB034.FLU004, TBU001.FLD_OM, TBU001.FLU003 AS Soort" & _
            " FROM TBU001 RIGHT JOIN TAB034 ON TBU001.KEYID = TAB034.FLU004" & _
            " WHERE TBU001.FLU006 = '2'" & _
                " AND" & _
            " TAB034.FLD009 in (select TAB017.KEYID from TAB033 right join TAB017 on TAB017.FLD019 = TAB033.KEYID where TAB033.FLU060 = '1' AND TAB017.KEYID IN ({0}) AND TAB033.FLD006 in (" & filter & "))" & _
            " ORDER BY TBU001.FLU003"
        Else
            ' Without a filter, attributes are read both for the TAB017 keys directly and for
            ' their FLD019 rows, and the CASE tells the two kinds apart.
            sql = "SELECT DISTINCT" & _
                " CASE WHEN TAB034.FLD009 IS NULL THEN 'TAB033' ELSE 'TAB017' END AS FLD009," & _
                " TAB034.FLU004, TBU001.FLD_OM, TBU001.FLU003 AS Soort" & _
            " FROM TBU001 RIGHT JOIN TAB034 ON TBU001.KEYID = TAB034.FLU004" & _
            " WHERE TBU001.FLU006 = '2'" & _
                " AND" & _
            " (TAB034.FLD009 in ({0}) OR TAB034.FLD001 in (select TAB017.FLD019 from TAB017 where TAB017.KEYID IN ({0})))" & _
            " ORDER BY TBU001.FLU003"
        End If

        ' Turns the grid query into a key subquery for {0}, e.g. "SELECT * FROM X ORDER BY Y"
        ' becomes "select id from x ", so the ORDER BY is dropped before it is nested in IN.
        sql = String.Format(sql, _sql.Replace("*", "ID").ToLower.Substring(0, _sql.Replace("*", "ID").ToLower.IndexOf("order by")))

        ' The tree is only filled when both queries succeed; otherwise it stays as
        ' initTreeviewFields left it.
        If SW.GetDataDB(dt_fields, sql, "TAB034", errmsg) Then
            ' A description comes from TBU010.FLD_OM, or from TBU008.FLD_OM when that is null;
            ' rows with neither are left out.
            sql = "SELECT TBU010.KEYID AS KEYID, ISNULL(TBU010.FLD_OM, TBU008.FLD_OM) AS FLD_OM" & _
                                   ", TBU010.FLU001 AS FLU001, TBU010.FLU005 AS FLU005" & _
                                   " FROM TBU008 RIGHT JOIN TBU010 ON TBU008.KEYID = TBU010.FLU002" & _
                                   " WHERE NOT ISNULL(TBU010.FLD_OM,TBU008.FLD_OM) IS NULL"
            If SW.GetDataDB(dt_specifics, sql, "TBU010", "") Then
                ' Rows come sorted by Soort, so each type's rows arrive together and one group
                ' node per run is enough.
                For Each row_field As DataRow In dt_fields.Rows
                    add_soort_node = False
                    If soort_node Is Nothing Then
                        add_soort_node = True
                    Else
                        With soort_node
                            ' A new group is started whenever Soort differs from the current group
                            ' node's key.
                            If Not .Key = "t_" & row_field("Soort") Then add_soort_node = True
                        End With
                    End If

                    If add_soort_node Then
                        Dim txt As String = "Onbekend"
                        ' Soort values 1 to 4 get a fixed label; any other value is shown as
                        ' "Onbekend".
                        Select Case row_field("Soort")
                            Case "1" : txt = "Pomp"
                            Case "2" : txt = "Mechanisch"
                            Case "3" : txt = "Elektrisch"
                            Case "4" : txt = "Bouwkundig"
                        End Select

                        soort_node = fields_node.Nodes.Add("t_" & row_field("Soort"), txt)
                        soort_node.Override.NodeAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        soort_node.Override.NodeStyle = NodeStyle.Standard
                        soort_node.Expanded = True
                    End If

                    ' The key holds the TAB017/TAB033 label and the TAB034.FLU004 value, e.g.
                    ' "c_TAB017_5".
                    attr_node = soort_node.Nodes.Add("c_" & row_field("FLD009") & "_" & row_field("FLU004"), CStr(row_field("FLD_OM")))
                    attr_node.Override.NodeStyle = NodeStyle.CheckBox

                    ' Leaves are the TBU010 rows whose FLU001 equals this attribute's FLU004, in
                    ' FLU005 order.
                    For Each specific_row As DataRow In dt_specifics.Select("FLU001 = " & row_field("FLU004"), "FLU005")
                        Dim subnode As UltraTreeNode = attr_node.Nodes.Add("field_" & row_field("FLD009") & "_" & specific_row("KEYID"), CStr(specific_row("FLD_OM")))
                        subnode.Override.NodeStyle = NodeStyle.Standard

                        ' The tag tells initSQLSelect whether its subquery matches TAB034.FLD009
                        ' or the TAB017 row's FLD019.
                        subnode.Tag = row_field("FLD009")
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends one column per checked leaf, each holding the value of the highest TBU007 KEYID that
    ''' matches the leaf and the outer row's ID.
    ''' </summary>
    Protected Overrides Sub initSQLSelect(ByRef [select] As String, ByRef groupBy As String, ByVal filter As String)
        Dim dt_fields As DataTable = Nothing
        Dim field_row As DataRow = Nothing
        Dim sql As String = [select]

        ' Only leaves, whose keys start with "field_", add columns; group and attribute nodes are
        ' passed over.
        For Each field_node As UltraTreeNode In GetCheckedNodes(tvwFields)
            If field_node.Key.StartsWith("field_") Then
                ' TBU010 is read once, on the first checked leaf, and reused for the rest.
                If dt_fields Is Nothing Then SW.GetDataDB(dt_fields, "SELECT * FROM TBU010", "TBU010", "")

                ' The TBU010 key is the last "_" token of the node key, e.g. "field_TAB017_42"
                ' gives 42.
                field_row = dt_fields.Select(String.Format("KEYID = {0}", field_node.Key.ToString.GetLastToken("_"c)))(0)
                ' 'TAB017' leaves match TAB034.FLD009 to ID; 'TAB033' leaves match TAB034.FLD001
                ' to the FLD019 of the TAB017 row with that ID.
                If field_node.Tag = "TAB017" Then
                    ' FLU004 picks the value: 1 is TBU009.FLD_OM, 2 is TBU007.FLU004, 3 is FLU004
                    ' with FLD_OM as fallback, 4 to 6 are FLU005 to FLU007; any other value
                    ' appends no column.
                    Select Case field_row("FLU004")
                        Case "1"
                            sql &= ", ((select TOP 1 TBU009.FLD_OM from TAB034 RIGHT JOIN (TBU009 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TBU009.KEYID = TBU007.FLU003) ON TAB034.KEYID = TBU007.FLU001 where TAB034.FLU004 IN ({0}) AND TBU007.FLU002 = {1} AND TAB034.FLD009 = ID order by TBU007.KEYID DESC)) AS [{2}]"
                        Case "2"
                            sql &= ", ((select TOP 1 TBU007.FLU004 from TAB034 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TAB034.KEYID = TBU007.FLU001 where TAB034.FLU004 IN ({0}) and TBU007.FLU002 = {1} AND TAB034.FLD009 = ID order by TBU007.KEYID DESC)) AS [{2}]"
                        Case "3"
                            sql &= ", ((select TOP 1 ISNULL(TBU007.FLU004,TBU009.FLD_OM) from TAB034 RIGHT JOIN (TBU009 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TBU009.KEYID = TBU007.FLU003) ON TAB034.KEYID = TBU007.FLU001 where TAB034.FLU004 IN ({0}) and TBU007.FLU002 = {1} AND TAB034.FLD009 = ID order by TBU007.KEYID DESC)) AS [{2}]"
                        Case "4"
                            sql &= ", ((select TOP 1 TBU007.FLU005 from TAB034 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TAB034.KEYID = TBU007.FLU001 where TAB034.FLU004 IN ({0}) AND TBU007.FLU002 = {1} AND TAB034.FLD009 = ID order by TBU007.KEYID DESC)) AS [{2}]"
                        Case "5"
                            sql &= ", ((select TOP 1 TBU007.FLU006 from TAB034 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TAB034.KEYID = TBU007.FLU001 where TAB034.FLU004 IN ({0}) AND TBU007.FLU002 = {1} AND TAB034.FLD009 = ID order by TBU007.KEYID DESC)) AS [{2}]"
                        Case "6"
                            sql &= ", ((select TOP 1 TBU007.FLU007 from TAB034 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TAB034.KEYID = TBU007.FLU001 where TAB034.FLU004 IN ({0}) AND TBU007.FLU002 = {1} AND TAB034.FLD009 = ID order by TBU007.KEYID DESC)) AS [{2}]"
                    End Select
                Else
                    Select Case field_row("FLU004")
                        Case "1"
                            sql &= ", ((select TOP 1 TBU009.FLD_OM from TAB034 RIGHT JOIN (TBU009 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TBU009.KEYID = TBU007.FLU003) ON TAB034.KEYID = TBU007.FLU001 where TAB034.FLU004 IN ({0}) AND TBU007.FLU002 = {1} AND TAB034.FLD001 = (select TAB017.FLD019 from TAB017 where TAB017.KEYID = ID) order by TBU007.KEYID DESC)) AS [{2}]"
                        Case "2"
                            sql &= ", ((select TOP 1 TBU007.FLU004 from TAB034 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TAB034.KEYID = TBU007.FLU001 where TAB034.FLU004 IN ({0}) and TBU007.FLU002 = {1} AND TAB034.FLD001 = (select TAB017.FLD019 from TAB017 where TAB017.KEYID = ID) order by TBU007.KEYID DESC)) AS [{2}]"
                        Case "3"
                            sql &= ", ((select TOP 1 ISNULL(TBU007.FLU004,TBU009.FLD_OM) from TAB034 RIGHT JOIN (TBU009 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TBU009.KEYID = TBU007.FLU003) ON TAB034.KEYID = TBU007.FLU001 where TAB034.FLU004 IN ({0}) and TBU007.FLU002 = {1} AND TAB034.FLD001 = (select TAB017.FLD019 from TAB017 where TAB017.KEYID = ID) order by TBU007.KEYID DESC)) AS [{2}]"
                        Case "4"
                            sql &= ", ((select TOP 1 TBU007.FLU005 from TAB034 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TAB034.KEYID = TBU007.FLU001 where TAB034.FLU004 IN ({0}) AND TBU007.FLU002 = {1} AND TAB034.FLD001 = (select TAB017.FLD019 from TAB017 where TAB017.KEYID = ID) order by TBU007.KEYID DESC)) AS [{2}]"
                        Case "5"
                            sql &= ", ((select TOP 1 TBU007.FLU006 from TAB034 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TAB034.KEYID = TBU007.FLU001 where TAB034.FLU004 IN ({0}) AND TBU007.FLU002 = {1} AND TAB034.FLD001 = (select TAB017.FLD019 from TAB017 where TAB017.KEYID = ID) order by TBU007.KEYID DESC)) AS [{2}]"
                        Case "6"
                            sql &= ", ((select TOP 1 TBU007.FLU007 from TAB034 RIGHT JOIN (TBU008 RIGHT JOIN TBU007 ON TBU008.KEYID = TBU007.FLU002) ON TAB034.KEYID = TBU007.FLU001 where TAB034.FLU004 IN ({0}) AND TBU007.FLU002 = {1} AND TAB034.FLD001 = (select TAB017.FLD019 from TAB017 where TAB017.KEYID = ID) order by TBU007.KEYID DESC)) AS [{2}]"
                    End Select
                End If

                ' {0} takes TBU010.FLU001 (compared with TAB034.FLU004), {1} takes FLU002
                ' (compared with TBU007.FLU002), and the column name is the attribute text plus
                ' the leaf text.
                sql = String.Format(sql, field_row("FLU001").ToString, field_row("FLU002"), field_node.Parent.Text & " " & field_node.Text)
            End If
        Next

        If sql.Length > 0 Then [select] = sql
    End Sub

    ''' <summary>
    ''' Builds the WHERE condition from the checked filter nodes and the object filter, joining the
    ''' two with AND.
    ''' </summary>
    Protected Overrides Sub initSQLFilter(ByRef filter As String)
        Dim specifiek_filter As String = ""

        If tvwFields.Nodes.Exists("filters") Then
            Dim enumerator As NodeEnumerator = tvwFields.Nodes("filters").Nodes.GetEnumerator

            While enumerator.MoveNext
                Dim filterNode As UltraTreeNode = CType(enumerator.Current, UltraTreeNode)

                If filterNode.CheckedState = CheckState.Checked Then
                    ' Tags of checked filter nodes are joined with commas, e.g. tags 3 and 7 give
                    ' "3, 7".
                    specifiek_filter &= IIf(specifiek_filter.Length > 0, ", ", "") & filterNode.Tag.ToString
                End If
            End While
        End If

        ' When any filter node is checked, the incoming filter is replaced by a test of the row's
        ' TAB033.FLD006 against those tags.
        If specifiek_filter.Length > 0 Then
            filter = "((select TAB033.FLD006 from TAB033 right join TAB017 on TAB017.FLD019 = TAB033.KEYID where TAB033.FLU060 = '1' AND TAB017.KEYID = ID) in (" & specifiek_filter & "))"
        End If

        Dim sql As String = ""

        LoadObjectFilter(sql)

        If sql.Length > 0 Then
            ' The object filter condition is applied to TAB033 rows; in the _isSmartWareView case
            ' FLD019 is reached from ID through a subquery, otherwise TAB017.FLD019 is used
            ' directly.
            If _isSmartWareView Then
                sql = "((select TAB017.FLD019 from TAB017 where TAB017.KEYID = ID) in (select KEYID from TAB033 where " & sql & "))"
            Else
                sql = "TAB017.FLD019 in (select KEYID from TAB033 where " & sql & ")"
            End If

            If filter.Length > 0 Then
                filter &= " AND " & sql
            Else
                filter = sql
            End If
        End If
    End Sub

    ''' <summary>
    ''' The first cell is taken as the TAB017 key; the object is opened only if its FLD019 can be
    ''' read.
    ''' </summary>
    Protected Overrides Sub DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs)
        Dim dt As DataRow = Nothing

        If SW.GetDataDB(dt, String.Format("SELECT FLD019 FROM TAB017 WHERE KEYID = {0}", e.Row.Cells(0).Value), "TAB017", "") Then
            MainForm.OpenObject(CStr(dt("FLD019")), 0, 0, CInt(e.Row.Cells(0).Value), 0)
        End If
    End Sub

    ''' <summary>
    ''' Adds the FLD019 of every visible data row, descending only into expanded group rows, so rows
    ''' inside collapsed groups are skipped.
    ''' </summary>
    Protected Overrides Sub collectObjectKeys(ByRef rows As RowsCollection, ByRef keys As System.Collections.ArrayList)
        For Each row As UltraGridRow In rows
            If Not row.IsFilteredOut Then
                If TypeOf row Is UltraGridGroupByRow Then
                    If CType(row, UltraGridGroupByRow).IsExpanded Then collectObjectKeys(CType(row, UltraGridGroupByRow).Rows, keys)
                Else
                    'Clicked on objectrow 
                    Dim dt As DataRow = Nothing

                    ' One query per row; rows sharing an FLD019 add it more than once, as
                    ' ArrayList keeps duplicates.
                    If SW.GetDataDB(dt, String.Format("SELECT FLD_AD, FLD019 FROM TAB017 WHERE KEYID = {0}", row.Cells(0).Value), "TAB017", "") Then
                        keys.Add(dt("FLD019"))
                    End If
                End If
            End If
        Next
    End Sub

End Class
