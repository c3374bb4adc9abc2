' Lists inspection detail rows from a database view chosen in a tree of checkboxes, and narrows
' them with SQL conditions built from other checked nodes. addFilterNode builds the tree: view
' nodes tagged with a view name, and filter groups whose leaves carry a nodeTag holding a SQL
' literal and a numeric code. LoadList takes the first checked view and gets a WHERE clause from
' initSQLFilter. It then runs the query and fills the grid, or, when no rows come back, calls
' refreshSettings to clear all checks and to show, hide or enable filter groups based on the
' columns the view returned. Checking a view node reloads the list, and initColumn turns coded
' columns into readable value lists.
Partial Public Class ListBRLDetailsCtrl
    Inherits ListCtrl
    ''' <summary>
    ''' Payload of a filter leaf. Field is the text pasted into an IN list: a quoted code, or empty
    ''' for the not-filled choice. Value is the numeric code. Zero and negative Values select fixed
    ''' clauses in initSQLFilter, so their Field is never read there.
    ''' </summary>
    Private Class nodeTag
        Public Field As String
        Public Value As Integer
        ''' <summary>
        ''' Callers pass most codes as strings such as "1", which convert implicitly to the Integer
        ''' parameter.
        ''' </summary>
        Public Sub New(ByVal fieldText As String, ByVal number As Integer)
            Me.Field = fieldText
            Me.Value = number
        End Sub
    End Class

    Public Sub New()
        Me.Id = "ListBRLDetailsCtrl"
    End Sub

    ''' <summary>
    ''' Returns through the ByRef arguments a query template whose {0} placeholder takes a list of
    ''' TAB033 keys, giving each linked TAB002 row once, ordered by FLD_ID; table names TAB033 as
    ''' the source of those keys.
    ''' </summary>
    Friend Overrides Sub createFilterSQL(ByRef sql As String, ByRef table As String)
        sql = "SELECT DISTINCT TAB002.KEYID, TAB002.FLD001, TAB002.FLD_ID FROM TAB002 RIGHT JOIN TAB033 ON TAB002.KEYID = TAB033.FLD006 WHERE NOT TAB002.KEYID IS NULL AND TAB033.KEYID in ({0}) ORDER BY TAB002.FLD_ID"
        table = "TAB033"
    End Sub

    ''' <summary>
    ''' Builds the whole left-hand tree and returns the Filters root, since firstNode is reused for
    ''' it after the Overzichten root. Leaf keys join a group prefix with the code, for example
    ''' TBU005.FLU002_ plus -2 gives TBU005.FLU002_-2, so keys within a group stay distinct. If the
    ''' TBU015 query fails, no view nodes are added and LoadList uses its default view.
    ''' </summary>
    Friend Overrides Function addFilterNode() As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim firstNode As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim child As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim subChild As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim condTypesTable As DataTable = Nothing
        Dim sql As String = ""
        Dim dt As DataTable = Nothing
        With Main.SW
            Dim error_txt As String = ""
            Dim sqlCondTyp As String
            Dim OK As Boolean
            ' Each TBU015 row with FLU001 'C' becomes one view checkbox, in FLU004, FLU010 order.
            sqlCondTyp = String.Format("SELECT KEYID, FLD_OM, FLU002, ISNULL(FLU013,'') as FLU013 FROM TBU015 WHERE FLU001 IN ('C') ORDER BY FLU004, FLU010", Main.SAMConfig.CurrentOrganisation.Id, Main.SAMConfig.CurrentOrganisation.BaseId)
            OK = .GetDataDB(condTypesTable, sqlCondTyp, "TBU015", error_txt)
            If OK = True Then
                Dim first As Boolean
                first = True

                firstNode = tvwFields.Nodes.Add("views", "Overzichten")
                For Each row As DataRow In condTypesTable.Rows

                    child = firstNode.Nodes.Add("view_" & row("KEYID").ToString, row("FLD_OM"))
                    child.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
                    ' Only the first view starts checked, so LoadList has a view to pick on the
                    ' first load.
                    If first = True Then
                        child.CheckedState = CheckState.Checked
                        first = False
                    End If
                    ' Tag is set after CheckedState, so AfterCheck sees no Tag for the check
                    ' above. FLU002 holds the view name that LoadList puts in its FROM clause.
                    child.Tag = row("FLU002")

                Next
            End If
        End With
        firstNode = tvwFields.Nodes.Add("filters", "Filters")
        ' Condition codes 1 to 6 go into an IN list; 0 means not filled in, and -1 to -4 select
        ' comparisons against the previous condition in initSQLFilter.
        child = firstNode.Nodes.Add("ConditionsBRL", "Condities")

        subChild = child.Nodes.Add("TBU005.FLU002_" & 1, "Goed")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        subChild.Tag = New nodeTag("'1'", "1")

        subChild = child.Nodes.Add("TBU005.FLU002_" & 2, "Redelijk")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        subChild.Tag = New nodeTag("'2'", "2")

        subChild = child.Nodes.Add("TBU005.FLU002_" & 3, "Slecht")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        subChild.Tag = New nodeTag("'3'", "3")

        subChild = child.Nodes.Add("TBU005.FLU002_" & 4, "Vervangen")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        subChild.Tag = New nodeTag("'4'", "4")

        subChild = child.Nodes.Add("TBU005.FLU002_" & 5, "Niet aanwezig")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        subChild.Tag = New nodeTag("'5'", "5")

        subChild = child.Nodes.Add("TBU005.FLU002_" & 6, "NVT")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        subChild.Tag = New nodeTag("'6'", "6")

        subChild = child.Nodes.Add("TBU005.FLU002_" & 0, "Niet ingevuld")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        subChild.Tag = New nodeTag("", 0)

        subChild = child.Nodes.Add("TBU005.FLU002_" & -1, "Is gewijzigd")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        subChild.Tag = New nodeTag("'6'", -1)

        subChild = child.Nodes.Add("TBU005.FLU002_" & -2, "Is verslechterd")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        subChild.Tag = New nodeTag("'6'", -2)

        subChild = child.Nodes.Add("TBU005.FLU002_" & -3, "Is verbeterd")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        subChild.Tag = New nodeTag("'6'", -3)

        subChild = child.Nodes.Add("TBU005.FLU002_" & -4, "Alle")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        subChild.Tag = New nodeTag("'6'", -4)

        ' Assessment codes run the other way, 4 Goed down to 1 Slecht, and this group has no -4
        ' Alle choice.
        child = firstNode.Nodes.Add("ConditionsOHP", "Beoordelingen")
        subChild = child.Nodes.Add("TAB052_FLD_ID" & 4, "Goed")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        subChild.Tag = New nodeTag("'4'", "4")

        subChild = child.Nodes.Add("TAB052_FLD_ID" & 3, "Voldoende")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        subChild.Tag = New nodeTag("'3'", "3")

        subChild = child.Nodes.Add("TAB052_FLD_ID" & 2, "Onvoldoende")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        subChild.Tag = New nodeTag("'2'", "2")

        subChild = child.Nodes.Add("TAB052_FLD_ID" & 1, "Slecht")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        subChild.Tag = New nodeTag("'1'", "1")

        subChild = child.Nodes.Add("TAB052_FLD_ID" & 0, "Niet ingevuld")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        subChild.Tag = New nodeTag("", 0)

        subChild = child.Nodes.Add("TAB052_FLD_ID" & -1, "Is gewijzigd")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        subChild.Tag = New nodeTag("'6'", -1)

        subChild = child.Nodes.Add("TAB052_FLD_ID" & -2, "Is verslechterd")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        subChild.Tag = New nodeTag("'6'", -2)

        subChild = child.Nodes.Add("TAB052_FLD_ID" & -3, "Is verbeterd")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        subChild.Tag = New nodeTag("'6'", -3)


        ' Object types come from TAB002; initSQLFilter uses Value, the KEYID, for _ObjectSoort and
        ' does not read the Field clause.
        child = firstNode.Nodes.Add("TAB002", "Objectsoorten")
        sql = "SELECT * FROM TAB002"
        Dim table As String
        If Main.SW.GetDataDB(dt, sql, "TAB002", table) = True Then
            For Each row As DataRow In dt.Rows
                subChild = child.Nodes.Add("TAB033.FLD006_" & row("KEYID"), row("FLD_OM"))
                subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
                subChild.Tag = New nodeTag("TAB033.FLD006 = " & row("KEYID"), row("KEYID"))
            Next
        End If

        ' Component types use tri-state cascading checkboxes; in initSQLFilter only nodes in the
        ' Checked state add their code to the ComponentType list.
        child = firstNode.Nodes.Add("Components", "Componenttypes")
        subChild = child.Nodes.Add("TBU001.FLU003_" & 1, "Pomp")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckboxTriStateWithCascade
        subChild.Tag = New nodeTag("'1'", "1")

        subChild = child.Nodes.Add("TBU001.FLU003_" & 2, "Mechanisch")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckboxTriStateWithCascade
        subChild.Tag = New nodeTag("'2'", "2")

        subChild = child.Nodes.Add("TBU001.FLU003_" & 3, "Elektrisch")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckboxTriStateWithCascade
        subChild.Tag = New nodeTag("'3'", "3")

        subChild = child.Nodes.Add("TBU001.FLU003_" & 4, "Bouwkundig")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckboxTriStateWithCascade
        subChild.Tag = New nodeTag("'4'", "4")

        subChild = child.Nodes.Add("TBU001.FLU003_" & 5, "Algemeen")
        subChild.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckboxTriStateWithCascade
        subChild.Tag = New nodeTag("'5'", "5")

        tvwFields.ExpandAll()
        Return firstNode
    End Function

    ''' <summary>
    ''' Empty override; the columns come from the chosen view through the SELECT * that LoadList
    ''' builds.
    ''' </summary>
    Friend Overrides Sub loadCustomizableFields(Optional ByVal filter As String = "")

    End Sub

    ''' <summary>
    ''' Empty override; LoadList composes its own SELECT and WHERE, so no select list or grouping is
    ''' built here.
    ''' </summary>
    Protected Overrides Sub initSQLSelect(ByRef [select] As String, ByRef groupBy As String, ByVal filter As String)

    End Sub

    ''' <summary>
    ''' Queries the chosen view with the filter from initSQLFilter and shows the rows. Any sql that
    ''' is not Nothing, including the empty string from Start and AfterCheck, seeds the filter with
    ''' ID = 0. Because initSQLFilter reads the tree only when the filter is empty, the checked
    ''' filters then play no part; only a Nothing sql lets them apply.
    ''' </summary>
    Public Overrides Sub LoadList(ByVal sql As String, ByVal tableName As String)
        Dim dt As DataTable = Nothing
        ' Fallback view, used when no view node is checked or no Views node exists.
        Dim view As String = "vwQRU140_22"
        Dim Strfilter As String = ""
        Dim fields As String
        Dim newSQL As String
        Dim myNode As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim error_txt As String
        lblNoRecords.Text = "Data wordt geladen, dit kan even duren. Een moment geduld AUB."
        UltraGrid1.Visible = False
        ' Lets the loading message paint and the grid hide before the possibly long query blocks
        ' the UI thread.
        Application.DoEvents()
        If Not sql Is Nothing Then
            Strfilter = "ID = 0"
            initSQLFilter(Strfilter)
        Else
            initSQLFilter(Strfilter)
        End If


        ' Takes the first checked view in tree order. Views are plain checkboxes, so several may
        ' be checked at once. CheckedState 1 is CheckState.Checked.
        If tvwFields.Nodes.Exists("Views") = True Then
            Dim enumNode As Infragistics.Win.UltraWinTree.NodeEnumerator = (tvwFields.Nodes("Views").Nodes).GetEnumerator()
            While (enumNode.MoveNext)
                myNode = enumNode.Current

                If myNode.CheckedState = 1 Then
                    view = myNode.Tag
                    Exit While
                End If

            End While
        End If

        ' Limits rows to the administrations returned by Main.GetAdminInfo, with the current
        ' organisation id in parentheses passed as its second argument.
        sql = String.Format("SELECT * FROM {0} WHERE Admin in {1}", view, Main.GetAdminInfo("LISTADMINFILTER", String.Format("({0})", Main.SAMConfig.CurrentOrganisation.Id), False))
        ' Set when the FROM target starts with vwQR, as the default view does; nothing here resets
        ' it to False.
        If sql.Contains(" vwQR") Then
            Me._isSmartWareView = True
        End If
        _table = ""
        fields = "*"
        ' Splices the filter in front of the Admin condition. Strfilter is never empty after
        ' initSQLFilter, so the formatted branch always runs. For example, view vwQRU140_22 with
        ' filter (Conditie in ('1', '3')) gives SELECT * FROM vwQRU140_22 WHERE (Conditie in ('1',
        ' '3')) AND Admin in ... . Replacing * with * leaves the select list as it is.
        newSQL = sql.Replace("*", fields).Replace("WHERE ", IIf(Strfilter.Length = 0, "WHERE ", String.Format("WHERE {0} AND ", Strfilter)))
        ' Runs on SWLongActions, not on the Main.SW connection that addFilterNode uses.
        If Main.SWLongActions.GetDataDB(dt, newSQL, tableName, error_txt) = True Then
            If dt.Rows.Count > 0 Then
                UltraGrid1.Visible = True
                LoadDataTable(dt)
            Else
                ' With no rows, refreshSettings reshapes the filter tree to the columns the view
                ' returned and clears every check; the grid stays hidden.
                refreshSettings(dt)
            End If
        Else
            MsgBox("Er is een fout opgetreden tijdens het ophalen van het overzicht." & vbNewLine & "Foutmelding: " & error_txt, MsgBoxStyle.Critical)
        End If
        ' Replaces the loading message once the load ends, whatever the outcome.
        lblNoRecords.Text = "Geen data gevonden of er zijn nog niet voldoende filters ingesteld. Maak uw keuze aan de linkerkant en druk op Ververs"
        UltraGrid1.DisplayLayout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
    End Sub
    ''' <summary>
    ''' Only when filter arrives empty, adds one clause for each filter group with a checked node,
    ''' joined with AND. A non-empty seed such as ID = 0 skips the tree entirely. An empty result
    ''' becomes ID = 0, and any object filter from Main.LoadObjectFilter is added last.
    ''' </summary>
    Protected Overrides Sub initSQLFilter(ByRef filter As String)
        Dim subFilter As String = ""
        Dim theFilter As String = ""
        If tvwFields.Nodes.Exists("Filters") And filter.Length = 0 Then
            If tvwFields.Nodes("Filters").Nodes.Exists("TAB002") Then
                Dim enumNode As Infragistics.Win.UltraWinTree.NodeEnumerator = (tvwFields.Nodes("Filters").Nodes("TAB002").Nodes).GetEnumerator()
                While (enumNode.MoveNext)
                    Dim myNode As Infragistics.Win.UltraWinTree.UltraTreeNode = enumNode.Current
                    ' Only the first checked object type counts, because Exit While stops at it; a
                    ' KEYID of 7 gives (_ObjectSoort in (7)).
                    If myNode.CheckedState = 1 Then
                        subFilter = CType(DirectCast(myNode.Tag, nodeTag).Value, String)
                        Exit While
                    End If
                End While
            End If
            If subFilter.Length > 0 Then
                theFilter = "(_ObjectSoort in (" & subFilter & "))"
            End If
            If theFilter.Length > 0 Then
                If filter.Length > 0 Then
                    filter &= " AND " & theFilter
                Else
                    filter = theFilter
                End If
            End If

            ' Hidden groups are skipped, so a group that refreshSettings hid for the current view
            ' cannot add a clause on a column that view lacks.
            If tvwFields.Nodes("Filters").Nodes.Exists("ConditionsBRL") = True AndAlso tvwFields.Nodes("Filters").Nodes("ConditionsBRL").Visible = True Then
                subFilter = ""
                theFilter = ""
                ' START OF CUSTOM CODE FOR CONDITIONS
                Dim enumNode As Infragistics.Win.UltraWinTree.NodeEnumerator = (tvwFields.Nodes("Filters").Nodes("ConditionsBRL").Nodes).GetEnumerator()
                While (enumNode.MoveNext)
                    Dim myNode As Infragistics.Win.UltraWinTree.UltraTreeNode = enumNode.Current

                    ' Nodes are read in tree order. Codes 1 to 6 come first and collect into
                    ' subFilter. The first checked special code (0, then -1 to -4) sets a fixed
                    ' clause and stops the loop, and that clause replaces the list. For example,
                    ' Goed and Slecht checked give (Conditie in ('1', '3')); adding Is
                    ' verslechterd gives (Conditie > [Conditie -1]) alone.
                    If DirectCast(myNode.Tag, nodeTag).Value = 0 Then
                        If myNode.CheckedState = 1 Then
                            theFilter = "(Conditie is null)"
                            Exit While
                        End If
                    ElseIf DirectCast(myNode.Tag, nodeTag).Value = -1 Then
                        If myNode.CheckedState = 1 Then
                            theFilter = "(Conditie <> [Conditie -1])"
                            Exit While
                        End If
                    ElseIf DirectCast(myNode.Tag, nodeTag).Value = -2 Then
                        If myNode.CheckedState = 1 Then
                            ' A higher condition code is worse (1 Goed, 3 Slecht), so worsened
                            ' means current above previous and improved means current below it.
                            theFilter = "(Conditie > [Conditie -1])"
                            Exit While
                        End If
                    ElseIf DirectCast(myNode.Tag, nodeTag).Value = -3 Then
                        If myNode.CheckedState = 1 Then
                            theFilter = "(Conditie < [Conditie -1])"
                            Exit While
                        End If
                    ElseIf DirectCast(myNode.Tag, nodeTag).Value = -4 Then
                        If myNode.CheckedState = 1 Then
                            ' Alle matches every row with a non-zero ID, so it also overrides the
                            ' ID = 0 fallback.
                            theFilter = "ID <> 0"
                            Exit While
                        End If

                    Else
                        If myNode.CheckedState = 1 Then
                            subFilter = subFilter + IIf(subFilter.Length > 0, ", ", "") & DirectCast(myNode.Tag, nodeTag).Field
                        End If
                    End If
                End While
                If theFilter.Length = 0 Then
                    If subFilter.Length > 0 Then
                        theFilter = "(Conditie in (" & subFilter & "))"
                    End If
                End If

                If theFilter.Length > 0 Then
                    If filter.Length > 0 Then
                        filter &= " AND " & theFilter
                    Else
                        filter = theFilter
                    End If
                End If
            End If
            ' Same scheme for assessments, but the scale is reversed (4 Goed, 1 Slecht), so
            ' worsened tests current below previous. There is no -4 choice, so a checked Alle
            ' cannot reach this group.
            If tvwFields.Nodes("Filters").Nodes.Exists("ConditionsOHP") = True AndAlso tvwFields.Nodes("Filters").Nodes("ConditionsOHP").Visible = True Then
                subFilter = ""
                theFilter = ""
                ' START OF CUSTOM CODE FOR CONDITIONS
                Dim enumNode As Infragistics.Win.UltraWinTree.NodeEnumerator = (tvwFields.Nodes("Filters").Nodes("ConditionsOHP").Nodes).GetEnumerator()
                While (enumNode.MoveNext)
                    Dim myNode As Infragistics.Win.UltraWinTree.UltraTreeNode = enumNode.Current

                    If DirectCast(myNode.Tag, nodeTag).Value = 0 Then
                        If myNode.CheckedState = 1 Then
                            theFilter = "([Huidige beoordeling] is null)"
                            Exit While
                        End If
                    ElseIf DirectCast(myNode.Tag, nodeTag).Value = -1 Then
                        If myNode.CheckedState = 1 Then
                            theFilter = "([Huidige beoordeling] <> [Vorige beoordeling])"
                            Exit While
                        End If
                    ElseIf DirectCast(myNode.Tag, nodeTag).Value = -2 Then
                        If myNode.CheckedState = 1 Then
                            theFilter = "([Huidige beoordeling] < [Vorige beoordeling])"
                            Exit While
                        End If
                    ElseIf DirectCast(myNode.Tag, nodeTag).Value = -3 Then
                        If myNode.CheckedState = 1 Then
                            theFilter = "([Huidige beoordeling] > [Vorige beoordeling])"
                            Exit While
                        End If

                    Else
                        If myNode.CheckedState = 1 Then
                            subFilter = subFilter + IIf(subFilter.Length > 0, ", ", "") & DirectCast(myNode.Tag, nodeTag).Field
                        End If
                    End If
                End While
                If theFilter.Length = 0 Then
                    If subFilter.Length > 0 Then
                        theFilter = "([Huidige beoordeling] in (" & subFilter & "))"
                    End If
                End If

                If theFilter.Length > 0 Then
                    If filter.Length > 0 Then
                        filter &= " AND " & theFilter
                    Else
                        filter = theFilter
                    End If
                End If
            End If
            ' Cleared because the component loop appends to subFilter, which may still hold
            ' assessment codes.
            subFilter = ""

            ' No visibility test here: checked component types apply whatever view is chosen.
            If tvwFields.Nodes("Filters").Nodes.Exists("Components") Then
                Dim enumNode As Infragistics.Win.UltraWinTree.NodeEnumerator = (tvwFields.Nodes("Filters").Nodes("Components").Nodes).GetEnumerator()
                While (enumNode.MoveNext)
                    Dim myNode As Infragistics.Win.UltraWinTree.UltraTreeNode = enumNode.Current
                    If myNode.CheckedState = 1 Then
                        subFilter = subFilter + IIf(subFilter.Length > 0, ", ", "") & DirectCast(myNode.Tag, nodeTag).Field
                    End If
                End While
            End If
            theFilter = ""
            If subFilter.Length > 0 Then
                theFilter = "(ComponentType in (" & subFilter & "))"
            End If
            If theFilter.Length > 0 Then
                If filter.Length > 0 Then
                    filter &= " AND " & theFilter
                Else
                    filter = theFilter
                End If
            End If
        End If

        ' Keeps the WHERE clause valid when nothing is selected, so LoadList always has a
        ' condition to put before Admin in.
        If filter.Length = 0 Then
            filter = "ID = 0"
        End If

        Dim objectFilter As String = ""
        Main.LoadObjectFilter(objectFilter)
        If objectFilter.Length > 0 Then
            ' Keeps a row only if the TAB034.FLD001 reached from TBU005 through the row's ID is
            ' among the TAB033 keys that match the object filter.
            objectFilter = "((select TAB034.FLD001 from TBU005 left join TAB034 on TBU005.FLU001 = TAB034.KEYID where TBU005.KEYID = ID) in (select KEYID from TAB033 WHERE " & objectFilter & "))"
            If filter.Length > 0 Then
                filter = filter & " AND " & objectFilter
            Else
                filter = objectFilter
            End If
        End If
    End Sub

    ''' <summary>
    ''' The order of the tests matters. Keys containing Beoordeling or Conditie, such as Vorige
    ''' beoordeling or Conditie -1, get a read-only code-to-text list before the underscore test.
    ''' Only the last branch passes the column to the base setup and autosizes it.
    ''' </summary>
    Protected Overrides Sub initColumn(ByRef col As Infragistics.Win.UltraWinGrid.UltraGridColumn)
        If col.Key.ToUpper.Contains("Beoordeling".ToUpper) = True Then
            Dim valList As New Infragistics.Win.ValueList()
            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            valList.ValueListItems.Add("4", "Goed")
            valList.ValueListItems.Add("3", "Voldoende")
            valList.ValueListItems.Add("2", "Onvoldoende")
            valList.ValueListItems.Add("1", "Slecht")
            col.ValueList = valList
        ElseIf col.Key.ToUpper.Contains("Conditie".ToUpper) = True Then
            Dim valList As New Infragistics.Win.ValueList()
            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            valList.ValueListItems.Add("1", "Goed")
            valList.ValueListItems.Add("2", "Redelijk")
            valList.ValueListItems.Add("3", "Slecht")
            valList.ValueListItems.Add("4", "Vervangen")
            valList.ValueListItems.Add("5", "Niet aanwezig")
            valList.ValueListItems.Add("6", "NVT")
            col.ValueList = valList
        ElseIf col.Key.StartsWith("_") Then
            col.Hidden = True
        ElseIf col.Key.ToUpper = "ComponentType".ToUpper Then
            Dim valList As New Infragistics.Win.ValueList()
            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            valList.ValueListItems.Add("1", "Pomp")
            valList.ValueListItems.Add("2", "Mechanisch")
            valList.ValueListItems.Add("3", "Electrisch")
            valList.ValueListItems.Add("4", "Bouwkundig")
            valList.ValueListItems.Add("5", "Algemeen")
            col.ValueList = valList
        Else
            MyBase.initColumn(col)
            col.PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows)
        End If
    End Sub

    ''' <summary>
    ''' Opens the row's object with its inspection; if that call throws for any reason, it is
    ''' retried with 0 in place of the _Inspectie value.
    ''' </summary>
    Protected Overrides Sub DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs)

        Try
            Main.MainForm.OpenObject(e.Row.Cells("_Object").Value, 0, e.Row.Cells("_Inspectie").Value, 0, 0)
        Catch ex As Exception
            Main.MainForm.OpenObject(e.Row.Cells("_Object").Value, 0, 0, 0, 0)
        End Try
    End Sub
    ''' <summary>
    ''' Adapts the filter tree to the columns of an empty result and clears the checks. A Conditie
    ''' column shows the condition group and hides the assessment group; without one it does the
    ''' reverse. The changed, worsened and improved choices are enabled only when a previous-value
    ''' column (Conditie -1 or Vorige beoordeling) exists. Alle is enabled only when Conditie exists
    ''' and no such column does.
    ''' </summary>
    Private Sub refreshSettings(ByRef dt As DataTable)
        Dim extraFilter As Boolean = False
        Dim currentCondition As Boolean
        If dt.Columns.Contains("Conditie -1") = True Or dt.Columns.Contains("Vorige beoordeling") = True Then
            extraFilter = True
        End If

        If dt.Columns.Contains("Conditie") Then
            currentCondition = True
        End If
        ' Only the first checked object type is cleared, matching initSQLFilter, which reads only
        ' one.
        If tvwFields.Nodes("Filters").Nodes.Exists("TAB002") Then
            Dim enumNode As Infragistics.Win.UltraWinTree.NodeEnumerator = (tvwFields.Nodes("Filters").Nodes("TAB002").Nodes).GetEnumerator()
            While (enumNode.MoveNext)
                Dim myNode As Infragistics.Win.UltraWinTree.UltraTreeNode = enumNode.Current
                If myNode.CheckedState = 1 Then
                    myNode.CheckedState = 0
                    Exit While
                End If
            End While
        End If
        If tvwFields.Nodes("Filters").Nodes.Exists("ConditionsBRL") = True Then
            tvwFields.Nodes("Filters").Nodes("ConditionsBRL").Visible = currentCondition
            Dim enumNode As Infragistics.Win.UltraWinTree.NodeEnumerator = (tvwFields.Nodes("Filters").Nodes("ConditionsBRL").Nodes).GetEnumerator()
            While (enumNode.MoveNext)
                Dim myNode As Infragistics.Win.UltraWinTree.UltraTreeNode = enumNode.Current

                Select Case DirectCast(myNode.Tag, nodeTag).Value
                    Case -3, -2, -1
                        myNode.Enabled = extraFilter
                    Case -4
                        If currentCondition = True And extraFilter = False Then
                            myNode.Enabled = True
                        Else
                            myNode.Enabled = False
                        End If
                End Select
                ' Clearing these checks starts no reload, because AfterCheck reacts only to view_
                ' keys.
                If myNode.CheckedState = 1 Then
                    myNode.CheckedState = 0
                End If
            End While
        End If
        If tvwFields.Nodes("Filters").Nodes.Exists("ConditionsOHP") = True Then
            tvwFields.Nodes("Filters").Nodes("ConditionsOHP").Visible = Not currentCondition
            Dim enumNode As Infragistics.Win.UltraWinTree.NodeEnumerator = (tvwFields.Nodes("Filters").Nodes("ConditionsOHP").Nodes).GetEnumerator()
            While (enumNode.MoveNext)
                Dim myNode As Infragistics.Win.UltraWinTree.UltraTreeNode = enumNode.Current
                Select Case DirectCast(myNode.Tag, nodeTag).Value
                    Case -3, -2, -1
                        myNode.Enabled = extraFilter

                End Select
                If myNode.CheckedState = 1 Then
                    myNode.CheckedState = 0
                End If
            End While
        End If
        If tvwFields.Nodes("Filters").Nodes.Exists("Components") Then
            Dim enumNode As Infragistics.Win.UltraWinTree.NodeEnumerator = (tvwFields.Nodes("Filters").Nodes("Components").Nodes).GetEnumerator()
            While (enumNode.MoveNext)
                Dim myNode As Infragistics.Win.UltraWinTree.UltraTreeNode = enumNode.Current
                If myNode.CheckedState = 1 Then
                    myNode.CheckedState = 0
                End If
            End While
        End If

    End Sub
    ''' <summary>
    ''' Reloads whenever a view checkbox changes, on uncheck as well as check. The Tag test skips
    ''' view nodes whose view name is not yet set.
    ''' </summary>
    Private Sub AfterCheck(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.NodeEventArgs) Handles tvwFields.AfterCheck
        If e.TreeNode.Key.StartsWith("view_") = True And e.TreeNode.Tag IsNot Nothing Then
            LoadList("", "")
        End If
    End Sub

    ''' <summary>
    ''' Runs the setup calls and then the first load. The empty sql seeds ID = 0, and if that
    ''' returns no rows, refreshSettings shapes the tree to the first checked view's columns.
    ''' </summary>
    Public Sub Start()
        openCustomizable()
        ShowOutPut()
        LoadList("", "")
    End Sub
End Class
