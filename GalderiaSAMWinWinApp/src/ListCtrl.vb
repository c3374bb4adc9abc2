' Wraps an Infragistics grid that lists database rows, plus a field/filter tree, a chart pane and
' a toolbar. LoadList widens a caller's SQL with subclass-supplied columns and filters, runs it,
' and passes the result to LoadDataTable, which binds the grid and styles each column through
' initColumn. Subclasses plug in through the overridable hooks (initSQLSelect, initSQLFilter,
' createFilterSQL, loadCustomizableFields, LoadChart, ToolClick and others). The first cell of
' every data row is treated as the row key for navigation, row events, map and action-button key
' lists. Init must be called before the control is used, and LoadList before RefreshList, because
' RefreshList replays the stored _sql and _table.
Imports System.Xml
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinToolbars
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions
Public Class ListCtrl

    ''' <summary>
    ''' Connection handed in through Init; the data loads in this file go through Main rather than
    ''' this field.
    ''' </summary>
    Private _SW As BelmeDex.AldeNor.Library.ConnectTo
    ''' <summary>
    ''' The current datatable source
    ''' </summary>
    Friend _sql As String
    ''' <summary>
    ''' Table name passed with the SQL to the data call; RefreshList reuses it.
    ''' </summary>
    Friend _table As String
    ''' <summary>
    ''' Whether the datasource is a total list (an SQL SELECT ... INTO ... statement)
    ''' </summary>
    Friend _isTotalList As Boolean
    ''' <summary>
    ''' Whether the datasource is using a SmartWare view
    ''' </summary>
    Friend _isSmartWareView As Boolean
    ''' <summary>
    ''' Initial option settings
    ''' </summary>
    Friend _options As String

    ''' <summary>
    ''' When True, LoadDataTable adds an unbound "CheckBox" column, and collectRows returns only the
    ''' keys of ticked rows.
    ''' </summary>
    Private _showCheckBox As Boolean
    ''' <summary>
    ''' True while LoadDataTable rebinds the grid, so that column-width changes made during layout
    ''' are not saved as user settings.
    ''' </summary>
    Private _isLoading As Boolean
    ''' <summary>
    ''' Worksheet row index of the group summary row whose SUM formulas are still being extended
    ''' during Excel export; -1 means none has been seen yet.
    ''' </summary>
    Private _prevSumRow As Integer
    ''' <summary>
    ''' Worksheet row index of the summary row last reported by SummaryCellExported. It starts at -2
    ''' so that it cannot match any real row index, which makes the first group summary row seen
    ''' always register as new.
    ''' </summary>
    Private _currentSumRow As Integer
    ''' <summary>
    ''' Token list of worksheet column indexes that hold Sum summaries. It is filled by
    ''' SummaryCellExported and read by RowExported.
    ''' </summary>
    Private _sumColumns As String
    ''' <summary>
    ''' Number of ticked rows shown on the action button. It is kept in step by the cell-click
    ''' toggle and by Select All, and reset to 0 on each load.
    ''' </summary>
    Private _checkedCounter As Integer

    ''' <summary>
    ''' Caption prefix for the action button; refreshActionButton appends the ticked-row count in
    ''' brackets.
    ''' </summary>
    Private _actionText As String

    ''' <summary>
    ''' Set by GotoKeyID only while it changes ActiveRow, so that AfterRowActivate does not raise
    ''' RowClicked for that move.
    ''' </summary>
    Private skipAfterRowActivate As Boolean

    ''' <summary>
    ''' Progress form that exists only during ExportToExcel. The exporter event handlers read it to
    ''' update progress and to detect cancellation.
    ''' </summary>
    Friend pg As ProgressForm

    ''' <summary>
    ''' Passed ByRef, so a handler may replace the table before it is bound to the grid.
    ''' </summary>
    Public Event BeforeBoundData(ByRef dt As DataTable)
    Public Event ActionButtonClick(ByVal keys As ArrayList)

    ''' <summary>
    ''' Raised before the active row changes. Setting Cancel to True is copied into the grid's
    ''' cancel flag, which keeps the current row active.
    ''' </summary>
    Public Class RowClickingEventArgs
        Inherits System.EventArgs
        Private _key As Object
        Private _Cancel As Boolean


        Public Property Cancel() As Boolean
            Get
                Return _Cancel
            End Get
            Set(ByVal value As Boolean)
                _Cancel = value
            End Set
        End Property

        Public ReadOnly Property Key() As Object
            Get
                Return _key
            End Get
        End Property

        Public Sub New(ByVal Key As Object)
            _key = Key
        End Sub
    End Class
    ''' <summary>
    ''' Carries the grid's active row and the clicked column for every non-filter-row cell click
    ''' outside the CheckBox column.
    ''' </summary>
    Public Class CellClickingEventArgs
        Inherits System.EventArgs
        Private _row As Object
        Private _col As Object

        Public ReadOnly Property Col() As Object
            Get
                Return _col
            End Get
        End Property
        Public ReadOnly Property Row() As Object
            Get
                Return _row
            End Get
        End Property

        Public Sub New(ByVal row As Object, ByVal col As Object)
            _row = row
            _col = col
        End Sub
    End Class

    ''' <summary>
    ''' Raised after a data row becomes active, carrying the value of that row's first cell.
    ''' </summary>
    Public Class RowClickedEventArgs
        Inherits System.EventArgs
        Private _key As Object


        Public ReadOnly Property Key() As Object
            Get
                Return _key
            End Get
        End Property

        Public Sub New(ByVal Key As Object)
            _key = Key
        End Sub
    End Class

    Public Event RowClicking(ByVal sender As Object, ByVal e As RowClickingEventArgs)
    Public Event CellClicking(ByVal sender As Object, ByVal e As CellClickingEventArgs)
    Public Event RowClicked(ByVal sender As Object, ByVal e As RowClickedEventArgs)

    ''' <summary>
    ''' Part of the user-settings path that stores column widths per view, so different lists keep
    ''' separate widths.
    ''' </summary>
    Public Id As String

    Public Sub Init(ByRef SW As BelmeDex.AldeNor.Library.ConnectTo)
        _SW = SW
    End Sub

    ''' <summary>
    ''' Stores the options string; subclasses can override this to parse it.
    ''' </summary>
    Friend Overridable Sub initOptions(ByVal options As String)
        _options = options
    End Sub

    ''' <summary>
    ''' Setting this also shows or hides the Select All button. It must be set before LoadDataTable
    ''' for the checkbox column to be added.
    ''' </summary>
    Friend Property CheckBox() As Boolean
        Get
            Return _showCheckBox
        End Get
        Set(ByVal value As Boolean)
            _showCheckBox = value
            btnSelectAll.Visible = _showCheckBox
        End Set
    End Property


    Public WriteOnly Property NoRecordsText() As String
        Set(ByVal value As String)
            lblNoRecords.Text = value
        End Set
    End Property

    Public ReadOnly Property DataSource() As Object
        Get
            Return UltraGrid1.DataSource
        End Get
    End Property


    Public WriteOnly Property HasChart() As Boolean
        Set(ByVal value As Boolean)
            UltraToolbarsManager1.Tools("Chart").SharedProps.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Customize and FieldChooser are made mutually exclusive: only one of the two tools is visible
    ''' at a time.
    ''' </summary>
    Public WriteOnly Property IsCustomizable() As Boolean
        Set(ByVal value As Boolean)
            UltraToolbarsManager1.Tools("Customize").SharedProps.Visible = value
            UltraToolbarsManager1.Tools("FieldChooser").SharedProps.Visible = Not value
        End Set
    End Property


    ''' <summary>
    ''' Subclass hook. It returns a format string whose {0} receives the list's ID query (see
    ''' addFilterNode) and names the result table. Leaving sql empty means no filter branch is
    ''' added.
    ''' </summary>
    Friend Overridable Sub createFilterSQL(ByRef sql As String, ByRef table As String)

    End Sub


    ''' <summary>
    ''' The tool must be added to the manager's root collection first, because InsertTool refers to
    ''' it by key. Index 0 puts it at the top of the output popup menu.
    ''' </summary>
    Friend Function AddOutputTool(ByVal Key As String, ByVal Caption As String) As ButtonTool
        Dim Tool As New ButtonTool(Key)
        Tool.SharedProps.Caption = Caption
        UltraToolbarsManager1.Tools.Add(Tool)
        DirectCast(UltraToolbarsManager1.Tools("PopupOutputMenu"), PopupMenuTool).Tools.InsertTool(0, Key)
        Return Tool
    End Function


    ''' <summary>
    ''' Builds a "Filters" branch of check-box nodes, one per row returned by the subclass's filter
    ''' query. It returns Nothing when createFilterSQL leaves sql empty. Each result row must have a
    ''' KEYID column, used for the node key and Tag, and an FLD001 column, used for the caption.
    ''' </summary>
    Friend Overridable Function addFilterNode() As UltraTreeNode
        Dim filterNode As UltraTreeNode
        Dim filterKey As UltraTreeNode
        Dim tbl As DataTable
        Dim ErrMsg As String
        Dim sql As String
        Dim table As String
        sql = ""
        createFilterSQL(sql, table)
        If sql.Length > 0 Then
            filterNode = tvwFields.Nodes.Add("filters", "Filters")
            ' The current list query is reduced to an ID query and cut before any ORDER BY so that
            ' it can be embedded as a subquery. For example, "SELECT * FROM t ORDER BY n" becomes
            ' "select id from t " before it fills {0}.
            If _sql.ToLower.IndexOf("order by") >= 0 Then
                sql = String.Format(sql, _sql.Replace("*", "ID").ToLower.Substring(0, _sql.Replace("*", "ID").ToLower.IndexOf("order by")))
            Else
                sql = String.Format(sql, _sql.Replace("*", "ID").ToLower)
            End If
            If Main.SW.GetDataDB(tbl, sql, table, ErrMsg) Then
                For Each r As DataRow In tbl.Rows
                    filterKey = filterNode.Nodes.Add("filter_" & r("KEYID"), CStr(r("FLD001")))
                    filterKey.Override.NodeStyle = NodeStyle.CheckBox
                    filterKey.Tag = r("KEYID")
                Next
            End If
        End If
        Return filterNode
    End Function

    ''' <summary>
    ''' The tree is built lazily, only the first time the pane is opened while the tree is empty.
    ''' The splitter gets a 6-pixel width because closeCustomizable shrinks it to 0.
    ''' </summary>
    Friend Sub openCustomizable()
        UltraSplitter1.Width = 6
        UltraSplitter1.Enabled = True
        If tvwFields.Nodes.Count = 0 Then
            loadCustomize()
        End If
        UltraSplitter1.Collapsed = False
        tvwFields.Visible = True
        ' Keeps the pane from reopening too narrow to use: widths under 100 are reset to 200.
        If tvwFields.Width < 100 Then
            tvwFields.Width = 200
        End If
    End Sub

    Private Sub closeCustomizable()
        tvwFields.Visible = False
        UltraSplitter1.Collapsed = True
        UltraSplitter1.Width = 0
    End Sub

    ''' <summary>
    ''' Subclass hook that fills UltraChart1; openChart calls it every time the chart pane is
    ''' opened.
    ''' </summary>
    Protected Overridable Sub LoadChart()

    End Sub


    Private Sub openChart()
        UltraSplitter2.Height = 6
        UltraSplitter2.Enabled = True
        LoadChart()
        UltraSplitter2.Collapsed = False
        UltraChart1.Visible = True
        If UltraChart1.Height < 100 Then
            UltraChart1.Height = 200
        End If
    End Sub

    Private Sub closeChart()
        UltraChart1.Visible = False
        UltraSplitter2.Collapsed = True
        UltraSplitter2.Height = 0
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from scratch: the filter branch first, then whatever field branches the
    ''' subclass adds.
    ''' </summary>
    Private Sub loadCustomize()
        tvwFields.Nodes.Clear()
        addFilterNode()
        loadCustomizableFields()
    End Sub

    Friend Overridable Sub loadCustomizableFields(Optional ByVal filter As String = "")

    End Sub


    ''' <summary>
    ''' Returns the "fields" root through the ByRef argument. If the root already exists, it clears
    ''' every child except "t_base" and keeps the existing base-column nodes. Otherwise it creates
    ''' the root and one ticked node per grid column except ID, with each node's Tag holding its
    ''' column.
    ''' </summary>
    Friend Sub initTreeviewFields(ByRef fieldsNode As Infragistics.Win.UltraWinTree.UltraTreeNode)
        Dim treeNode As Infragistics.Win.UltraWinTree.UltraTreeNode
        Dim nodeRemoved As Boolean
        Dim wait As New WaitCursor(Me)

        If tvwFields.Nodes.Exists("fields") Then
            fieldsNode = tvwFields.Nodes("fields")
            ' The pass repeats until a full pass over the children removes nothing, so that no
            ' non-base child is left behind.
            Do
                nodeRemoved = False
                For Each treeNode In fieldsNode.Nodes
                    If treeNode.Key <> "t_base" Then
                        fieldsNode.Nodes.Remove(treeNode)
                        nodeRemoved = True
                    End If
                Next
            Loop While nodeRemoved
            Exit Sub
        End If
        fieldsNode = tvwFields.Nodes.Add("fields", "Velden")

        treeNode = fieldsNode.Nodes.Add("t_base", "Basis")
        treeNode.Override.NodeAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        treeNode.Expanded = True

        ' The columns come from the grid's current binding, so this branch reflects whatever
        ' LoadDataTable last bound.
        For Each col As UltraWinGrid.UltraGridColumn In UltraGrid1.DisplayLayout.Bands(0).Columns
            If col.Key <> "ID" Then
                Dim tn As Infragistics.Win.UltraWinTree.UltraTreeNode
                tn = treeNode.Nodes.Add("fieldbase_" & col.Key, col.Header.Caption)
                tn.Override.NodeStyle = NodeStyle.CheckBox
                tn.CheckedState = CheckState.Checked
                tn.Tag = col
            End If
        Next
    End Sub

    Public Sub ShowOutPut()
        Me.pnlOutput.Visible = True
    End Sub

    ''' <summary>
    ''' Switches the toolbar to action mode: the action button shows, and the options and output
    ''' drop-downs are hidden.
    ''' </summary>
    Public Sub SetActionButton(ByVal caption As String)
        _actionText = caption
        refreshActionButton()
        btnAction.Visible = True
        dbtnOptions.Visible = False
        dbtnOutput.Visible = False
    End Sub

    Friend Sub ExportToExcel()
        Dim fn As String
        ' The temp name's extension is forced to xltx, so the format check below always picks the
        ' Excel 2007 template format.
        fn = System.IO.Path.ChangeExtension(System.IO.Path.GetTempFileName, "xltx")
        Try
            ' Resets the summary-formula tracking used by the exporter events before a new export
            ' starts.
            _prevSumRow = -1
            _currentSumRow = -2
            _sumColumns = ""
            ' The progress form must exist before Export starts, because the exporter's
            ' InitializeRow and RowExported handlers read pg. Its maximum is the count of
            ' non-group-by rows that pass the filter.
            pg = New ProgressForm
            pg.ShowProgress(String.Format("{0} regels exporteren...", UltraGrid1.Rows.FilteredInNonGroupByRowCount), UltraGrid1.Rows.FilteredInNonGroupByRowCount, True)
            UltraGridExcelExporter1.ExportFormulas = True
            UltraGridExcelExporter1.BandSpacing = BandSpacing.None

            Dim workbook As Infragistics.Documents.Excel.Workbook
            workbook = UltraGridExcelExporter1.Export(UltraGrid1, If(fn.ToUpper.EndsWith("XLTX"), Infragistics.Documents.Excel.WorkbookFormat.Excel2007Template, Infragistics.Documents.Excel.WorkbookFormat.Excel97To2003Template))
            workbook.Save(fn, Nothing)
            pg.Hide()
            pg = Nothing
            ' Opens the saved file with whatever application the system associates with the
            ' extension.
            Process.Start(fn)
        Catch ex As Exception
            If pg IsNot Nothing Then
                pg.Hide()
                pg = Nothing
            End If
            MsgBox("Er is een foutmelding opgetreden tijdens de export naar Excel." & vbCrLf & _
                   "Foutmelding: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' The sql must contain "*", and "WHERE " for filters to merge, or, for a total list (one
    ''' containing " INTO "), format placeholders {1} to {3}. _sql keeps the unexpanded text, so
    ''' RefreshList reapplies the hooks from scratch each time.
    ''' </summary>
    Public Overridable Sub LoadList(ByVal sql As String, ByVal tableName As String)
        Dim Tbl As DataTable = Nothing
        Dim ErrMsg As String
        Dim where As String = ""
        Dim select0 As String
        Dim summaryFields As String
        _sql = sql
        ' Both flags are only set to True here; a later call with different SQL does not set them
        ' back to False.
        If _sql.Contains(" INTO ") Then
            _isTotalList = True
        End If
        If _sql.Contains(" vwQR") Then
            _isSmartWareView = True
        End If
        _table = tableName
        summaryFields = ""
        select0 = ""
        If Not _isTotalList Then
            select0 = "*"
        End If
        initSQLFilter(where)
        initSQLSelect(select0, summaryFields, where)

        If Not _isTotalList Then
            ' For example, with sql "SELECT * FROM T WHERE X=1", select0 "A,B" and where "Y=2",
            ' this gives "SELECT A,B FROM T WHERE Y=2 AND X=1". With no filter the WHERE text is
            ' left as it was.
            sql = sql.Replace("*", select0).Replace("WHERE ", IIf(where.Length = 0, "WHERE ", String.Format("WHERE {0} AND ", where)))
        Else
            ' A total list fills {1} with the select list, {2} with the summary fields and {3}
            ' with a temporary table name; {0} gets an empty string.
            sql = String.Format(sql, "", select0, summaryFields, "##TMP20130410231212")
        End If

        If Main.SWLongActions.GetDataDB(Tbl, sql, tableName, ErrMsg) Then
            ' An empty result hides the grid instead of binding, which leaves the no-records label
            ' in view.
            If Tbl.Rows.Count > 0 Then
                LoadDataTable(Tbl)
            Else
                UltraGrid1.Visible = False
            End If
        Else
            MsgBox("Er is een fout opgetreden tijdens het ophalen van het overzicht." & vbCrLf & _
                   "Foutmelding: " & ErrMsg, MsgBoxStyle.Critical)
        End If
        UltraGrid1.DisplayLayout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.False
    End Sub

    Protected Overridable Sub initSQLSelect(ByRef [select] As String, ByRef summaryFields As String, ByVal filter As String)

    End Sub

    Protected Overridable Sub initSQLFilter(ByRef filter As String)

    End Sub

    ''' <summary>
    ''' Walks the tree depth-first and returns the checked nodes in order, with each parent ahead of
    ''' its children. Indeterminate nodes are left out.
    ''' </summary>
    Protected Function GetCheckedNodes(ByVal treeview As UltraTree) As ArrayList
        Dim collection As New ArrayList
        Dim node As UltraTreeNode

        For Each node In treeview.Nodes
            GetCheckedNodes(node, collection)
        Next

        Return collection
    End Function

    Protected Sub GetCheckedNodes(ByVal node As UltraTreeNode, ByRef collection As ArrayList)
        If node.CheckedState = CheckState.Checked Then collection.Add(node)
        Dim childNode As UltraTreeNode
        For Each childNode In node.Nodes
            GetCheckedNodes(childNode, collection)
        Next
    End Sub


    ''' <summary>
    ''' Rebinds the grid, hides the key column and any trailing RCOLOR column, adds the optional
    ''' checkbox column, styles each column, and brings column visibility in line with the
    ''' base-field tree.
    ''' </summary>
    Public Sub LoadDataTable(ByRef dtDetails As DataTable)
        _isLoading = True
        Dim node As UltraTreeNode
        RaiseEvent BeforeBoundData(dtDetails)

        ' DataSource is cleared first so that the grid rebuilds its layout, even when the same
        ' table object is bound again.
        Me.UltraGrid1.DataSource = Nothing
        Me.UltraGrid1.DataSource = dtDetails
        ' Column 0 is the row key that GotoKeyID, the row events and the key collectors read. It
        ' is hidden, not removed.
        Me.UltraGrid1.DisplayLayout.Bands(0).Columns(0).Hidden = True
        Me.UltraGrid1.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        If Me.UltraGrid1.DisplayLayout.Bands(0).Columns(Me.UltraGrid1.DisplayLayout.Bands(0).Columns.Count - 1).Header.Caption.StartsWith("RCOLOR") Then
            Me.UltraGrid1.DisplayLayout.Bands(0).Columns(Me.UltraGrid1.DisplayLayout.Bands(0).Columns.Count - 1).Hidden = True
        End If

        If _showCheckBox Then
            ' Unbound column, added after binding and placed first on screen. It gets AllowEdit,
            ' while initColumn later sets ActivateOnly on every column, this one included. Ticks
            ' are toggled in code by dgv_ClickCell.
            Dim col As UltraWinGrid.UltraGridColumn = Me.UltraGrid1.DisplayLayout.Bands(0).Columns.Add("CheckBox", "Sel")
            col.DataType = GetType(Boolean)
            col.CellActivation = UltraWinGrid.Activation.AllowEdit
            col.Header.VisiblePosition = 0
            _checkedCounter = 0
            refreshActionButton()
        End If
        node = tvwFields.GetNodeByKey("t_base")
        ' Summaries are cleared because initColumn adds new Sum summaries for "t"/"€t" columns on
        ' every load.
        Me.UltraGrid1.DisplayLayout.Bands(0).Summaries.Clear()
        For Each col As UltraWinGrid.UltraGridColumn In Me.UltraGrid1.DisplayLayout.Bands(0).Columns
            initColumn(col)
            If node IsNot Nothing Then
                For Each treeNode As UltraTreeNode In node.Nodes
                    If treeNode.Key = "fieldbase_" & col.Key Then
                        ' A column already hidden (the key or RCOLOR column) has its tree node
                        ' hidden. Otherwise the node's tick decides visibility, which keeps the
                        ' user's field choices across a refresh.
                        If Not col.Hidden Then
                            If treeNode.CheckedState = CheckState.Checked Then
                                col.Hidden = False
                            Else
                                col.Hidden = True
                            End If
                        Else
                            treeNode.Visible = False
                        End If
                        ' Rebinding creates new column objects, so the Tag is repointed; without
                        ' this, AfterCheck would toggle a stale column.
                        treeNode.Tag = col
                    End If
                Next
            End If
        Next
        AfterTableLoaded()
        UltraGrid1.Visible = True
        _isLoading = False
    End Sub

    ''' <summary>
    ''' Saves the width of the first moved or resized column under the same settings path that
    ''' initColumn reads. The caption is XML-encoded because it becomes an element name in that
    ''' path.
    ''' </summary>
    Private Sub UltraGrid1_AfterColPosChanged(ByVal sender As Object, ByVal e As UltraWinGrid.AfterColPosChangedEventArgs) Handles UltraGrid1.AfterColPosChanged
        Dim s As String
        If Not _isLoading Then
            s = Xml.XmlConvert.EncodeName(e.ColumnHeaders(0).Header.Caption)
            Main.UserSettings.SetSetting(String.Format("views/view_{0}/columnsize/{1}", Id, s), "size", e.ColumnHeaders(0).Column.Width.ToString)
        End If
    End Sub

    Private Sub dgv_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles UltraGrid1.ClickCell
        If e.Cell.IsFilterRowCell Then
            Exit Sub
        End If
        ' The checkbox column is toggled here by hand, and the counter follows each flip, so the
        ' action button's count matches the ticks. These clicks do not raise CellClicking.
        If e.Cell.Column.Key = "CheckBox" Then
            If e.Cell.Value = False Then
                e.Cell.Value = True
                _checkedCounter += 1
            Else
                e.Cell.Value = False
                _checkedCounter -= 1
            End If
            refreshActionButton()
            Exit Sub
        End If
        RaiseEvent CellClicking(Me, New CellClickingEventArgs(UltraGrid1.ActiveRow, e.Cell.Column))
    End Sub

    Private Sub refreshActionButton()
        btnAction.Text = String.Format("{0} ({1})", _actionText, _checkedCounter)
    End Sub

    Protected Overridable Sub AfterTableLoaded()
        UltraToolbarsManager1.Tools("ShowOnMap").SharedProps.Visible = False
        UltraToolbarsManager1.Tools("FieldChooser").SharedProps.Enabled = True
    End Sub


    ''' <summary>
    ''' Sets the format and alignment from the data type and from marker prefixes on the caption,
    ''' strips the markers, then restores a saved width or autosizes. For example, Decimal
    ''' "€tAmount" gets currency format, a Sum summary and the caption "Amount", while "n3Rate" gets
    ''' three decimals and the caption "Rate".
    ''' </summary>
    Protected Overridable Sub initColumn(ByRef col As UltraWinGrid.UltraGridColumn)
        Dim s As String
        col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        If col.DataType Is GetType(System.DateTime) Then
            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            ' A DateTime caption that starts with "Dt" also shows the time, and the marker is
            ' removed from the caption; other date columns show the date only.
            If col.Header.Caption.Left(2) = "Dt" Then
                col.Header.Caption = col.Header.Caption.Right(col.Header.Caption.Length - 2)
                col.Format = "dd-MM-yyyy HH:mm"
            Else
                col.Format = "dd-MM-yyyy"
            End If
        End If
        If col.DataType Is GetType(System.Single) Or col.DataType Is GetType(Decimal) Then
            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            If col.Header.Caption.Left(1) = "€" Then
                col.Format = "€ #,###,##0.00"
                If col.Header.Caption.Left(2) = "€t" Then
                    With UltraGrid1.DisplayLayout.Bands(0).Summaries.Add(UltraWinGrid.SummaryType.Sum, col)
                        .DisplayFormat = "{0:c0}"
                        .Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    End With
                    col.Header.Caption = col.Header.Caption.Right(col.Header.Caption.Length - 2)
                Else
                    col.Header.Caption = col.Header.Caption.Right(col.Header.Caption.Length - 1)
                End If
            Else
                col.Format = "#,###,##0.00"
                If col.Header.Caption.Left(1) = "t" Then
                    With UltraGrid1.DisplayLayout.Bands(0).Summaries.Add(UltraWinGrid.SummaryType.Sum, col)
                        .DisplayFormat = "{0}"
                        .Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    End With
                    col.Header.Caption = col.Header.Caption.Right(col.Header.Caption.Length - 1)
                End If
                ' For "n" followed by a digit d, the format gets d decimal places, taken from a
                ' string of nine zeros. A caption that starts with "t" has that letter removed
                ' first, so "tn2Qty" gets a Sum summary and the caption "Qty".
                If col.Header.Caption.Length > 1 AndAlso col.Header.Caption.Left(1) = "n" AndAlso col.Header.Caption.Substring(1, 1).IsInteger Then
                    Dim decimals As Integer = CInt(col.Header.Caption.Substring(1, 1))
                    col.Format = "#,###,##0." & "000000000".Left(decimals)
                    col.Header.Caption = col.Header.Caption.Right(col.Header.Caption.Length - 2)
                End If
            End If
        End If

        ' The width lookup uses the final caption, after markers are removed and "_" becomes ".",
        ' which is the same text AfterColPosChanged encodes. The saved widths therefore line up
        ' between the two.
        col.Header.Caption = col.Header.Caption.Replace("_", ".")
        s = Xml.XmlConvert.EncodeName(col.Header.Caption)
        If Main.UserSettings.GetSetting(String.Format("views/view_{0}/columnsize/{1}", Id, s), "size", "").Length > 0 Then
            col.Width = Main.UserSettings.GetSetting(String.Format("views/view_{0}/columnsize/{1}", Id, s), "size").ToInteger
        Else
            col.PerformAutoResize(UltraWinGrid.PerformAutoSizeType.VisibleRows)
        End If
    End Sub

    Public Sub GotoKeyID(ByVal key As Integer)
        GotoKeyID(key, False)
    End Sub

    ''' <summary>
    ''' Walks only the sibling chain that starts at the grid's first row, comparing each row's first
    ''' cell with key, and stops at the first match. When no row matches, nothing changes.
    ''' </summary>
    Public Sub GotoKeyID(ByVal key As Integer, ByVal noActivateEvent As Boolean)
        Dim r As UltraWinGrid.UltraGridRow = UltraGrid1.GetRow(UltraWinGrid.ChildRow.First)
        Do While r IsNot Nothing
            If r.Cells(0).Value = key Then
                ' The flag is set only for the assignment and cleared right after, so later user
                ' navigation still raises RowClicked.
                skipAfterRowActivate = noActivateEvent
                UltraGrid1.ActiveRow = r
                skipAfterRowActivate = False
                Exit Sub
            End If
            If r.HasNextSibling Then
                r = r.GetSibling(UltraWinGrid.SiblingRow.Next)
            Else
                r = Nothing
            End If
        Loop
    End Sub

    Private Sub UltraGrid1_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles UltraGrid1.AfterRowActivate
        If skipAfterRowActivate Then Exit Sub
        ' Group-by rows and the filter row carry no key, so they raise no event.
        If TypeOf UltraGrid1.ActiveRow Is UltraWinGrid.UltraGridGroupByRow Or TypeOf UltraGrid1.ActiveRow Is UltraWinGrid.UltraGridFilterRow Then Exit Sub
        RaiseEvent RowClicked(Me, New RowClickedEventArgs(UltraGrid1.ActiveRow.Cells(0).Value))
    End Sub

    ''' <summary>
    ''' Lets listeners veto leaving the current data row by setting Cancel on the event arguments.
    ''' </summary>
    Private Sub UltraGrid1_BeforeRowDeactivate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles UltraGrid1.BeforeRowDeactivate
        If TypeOf UltraGrid1.ActiveRow Is UltraWinGrid.UltraGridGroupByRow Or TypeOf UltraGrid1.ActiveRow Is UltraWinGrid.UltraGridFilterRow Then Exit Sub
        Dim rce As RowClickingEventArgs
        rce = New RowClickingEventArgs(UltraGrid1.ActiveRow.Cells(0).Value)
        RaiseEvent RowClicking(Me, rce)
        e.Cancel = rce.Cancel
    End Sub


    ''' <summary>
    ''' Double-clicks on group-by or filter rows are ignored; other rows go to the overridable
    ''' DoubleClickRow.
    ''' </summary>
    Private Sub UltraGrid1_DoubleClickRow(ByVal sender As Object, ByVal e As UltraWinGrid.DoubleClickRowEventArgs) Handles UltraGrid1.DoubleClickRow
        If TypeOf UltraGrid1.ActiveRow Is UltraWinGrid.UltraGridGroupByRow Or TypeOf UltraGrid1.ActiveRow Is UltraWinGrid.UltraGridFilterRow Then Exit Sub
        DoubleClickRow(sender, e)
    End Sub

    Protected Overridable Sub DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs)

    End Sub

    ''' <summary>
    ''' Sets the filter drop-down and dialog wording, attaches the filter UI provider and sets the
    ''' group-by prompt once the control loads.
    ''' </summary>
    Private Sub listCtrl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Infragistics.Win.UltraWinGrid.Resources.Customizer
            .SetCustomizedString("RowFilterDialogBlanksItem", "(Is leeg)")
            .SetCustomizedString("RowFilterDialogNonBlanksItem", "(Is niet leeg)")
            .SetCustomizedString("RowFilterDropDownBlanksItem", "(Is Leeg)")
            .SetCustomizedString("RowFilterDropDownNonBlanksItem", "(Is niet leeg)")
            .SetCustomizedString("RowFilterDropDownAllItem", "(Alles)")
            .SetCustomizedString("RowFilterDropDownCustomItem", "(Geavanceerd)")
            .SetCustomizedString("RowFilterDropDown_Operator_Contains", "bevat")
        End With
        UltraGrid1.DisplayLayout.Override.FilterUIProvider = UltraGridFilterUIProvider1
        UltraGrid1.DisplayLayout.GroupByBox.Prompt = "Sleep hier een kolomkop naartoe om op die kolom te groeperen"
    End Sub


    Private Sub ShowPrintPreview()
        'Assign the grid to the print document
        UltraGridPrintDocument1.Grid = Me.UltraGrid1

        'Assign the document to the print preview dialog
        UltraPrintPreviewDialog1.Document = UltraGridPrintDocument1

        'Display the print preview dialog
        UltraPrintPreviewDialog1.ShowDialog(Me)

    End Sub

    Private Sub ShowOnMap()
        Dim keys As New ArrayList

        collectObjectKeys(UltraGrid1.Rows, keys)
        Main.MainForm.OpenMap(keys)
    End Sub


    ''' <summary>
    ''' Collects first-cell keys of rows that pass the filter, recursing into expanded group-by rows
    ''' only, so rows inside collapsed groups are skipped.
    ''' </summary>
    Protected Overridable Sub collectObjectKeys(ByRef rows As UltraWinGrid.RowsCollection, ByRef keys As ArrayList)
        Dim row As UltraWinGrid.UltraGridRow
        For Each row In rows
            If row.IsFilteredOut Then Continue For
            If TypeOf row Is UltraWinGrid.UltraGridGroupByRow Then
                If DirectCast(row, UltraWinGrid.UltraGridGroupByRow).IsExpanded Then
                    collectObjectKeys(DirectCast(row, UltraWinGrid.UltraGridGroupByRow).Rows, keys)
                End If
            Else
                keys.Add(row.Cells(0).Value)
            End If
        Next
    End Sub

    Public Sub collectSelectedRows(ByRef keys As ArrayList)
        collectRows(UltraGrid1.Rows, keys)
    End Sub

    ''' <summary>
    ''' Follows the same filtering and expanded-group rules as collectObjectKeys. In checkbox mode
    ''' it returns only rows whose CheckBox cell is True.
    ''' </summary>
    Private Sub collectRows(ByRef rows As UltraWinGrid.RowsCollection, ByRef keys As ArrayList)
        Dim row As UltraWinGrid.UltraGridRow
        For Each row In rows
            If row.IsFilteredOut Then Continue For
            If TypeOf row Is UltraWinGrid.UltraGridGroupByRow Then
                If DirectCast(row, UltraWinGrid.UltraGridGroupByRow).IsExpanded Then
                    collectRows(DirectCast(row, UltraWinGrid.UltraGridGroupByRow).Rows, keys)
                End If
            Else
                If _showCheckBox Then
                    If row.Cells("CheckBox").Value = True Then keys.Add(row.Cells(0).Value)
                Else
                    keys.Add(row.Cells(0).Value)
                End If
            End If
        Next
    End Sub

    Private Sub UltraGrid1_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles UltraGrid1.InitializeRow
        Try
            ' An optional RCOLOR column holds "back,fore" as Win32 colour integers, and either
            ' part may be empty. Any exception, for example from a missing column or a value that
            ' cannot be converted, is swallowed and leaves the row's default colours.
            If DirectCast(sender, UltraWinGrid.UltraGrid).DisplayLayout.Bands(0).Columns("RCOLOR") IsNot Nothing Then
                Dim s As String = e.Row.Cells("RCOLOR").Value.ToString
                If s.GetFirstToken(","c).Length > 0 Then e.Row.Appearance.BackColor = System.Drawing.ColorTranslator.FromWin32(s.GetFirstToken(","c).ToInteger)
                If s.GetToken(2, ","c).Length > 0 Then e.Row.Appearance.ForeColor = System.Drawing.ColorTranslator.FromWin32(s.GetToken(2, ","c).ToInteger)
            End If
        Catch
        End Try
    End Sub

    Public Sub RefreshList()
        LoadList(_sql, _table)
    End Sub

    ''' <summary>
    ''' Lets the Cancel button on the progress form stop the export at the next row.
    ''' </summary>
    Private Sub UltraGridExcelExporter1_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ExcelExport.ExcelExportInitializeRowEventArgs) Handles UltraGridExcelExporter1.InitializeRow
        If pg.IsCancelled Then
            e.TerminateExport = True
        End If
    End Sub

    Private Sub UltraGridExcelExporter1_RowExported(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ExcelExport.RowExportedEventArgs) Handles UltraGridExcelExporter1.RowExported
        pg.Value += 1

        ' Once a group summary row has been recorded, its SUM formulas are rewritten after every
        ' exported row to span from the row below it to the current row index, so each range keeps
        ' growing until the next summary row. Because Excel rows are 1-based, index _prevSumRow +
        ' 1 is written as _prevSumRow + 2.
        If _prevSumRow >= 0 Then
            For i As Integer = 1 To _sumColumns.CountTokens()
                e.CurrentWorksheet.Rows(_prevSumRow).Cells(_sumColumns.GetToken(i).ToInteger).ApplyFormula( _
                    String.Format("=SUM({0}{1}:{0}{2})", GetExcelColumnName(_sumColumns.GetToken(i).ToInteger + 1), _prevSumRow + 2, e.CurrentRowIndex))

            Next
        End If
    End Sub

    ''' <summary>
    ''' Handles only Sum summaries. It records their columns and either marks a group summary row
    ''' for RowExported to fill, or writes the grand-total formula when the cell lands at the
    ''' worksheet's current row count.
    ''' </summary>
    Private Sub UltraGridExcelExporter1_SummaryCellExported(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ExcelExport.SummaryCellExportedEventArgs) Handles UltraGridExcelExporter1.SummaryCellExported
        If e.Summary Is Nothing OrElse e.Summary.SummarySettings.SummaryType <> Infragistics.Win.UltraWinGrid.SummaryType.Sum Then Exit Sub
        If Not _sumColumns.ContainsToken(CStr(e.CurrentColumnIndex)) Then _sumColumns = _sumColumns.AddToken(CStr(e.CurrentColumnIndex))
        If e.CurrentRowIndex <> e.CurrentWorksheet.Rows.Count Then
            ' Only a new row index replaces _prevSumRow, so the several summary cells on one row
            ' all refer to the same row.
            If _currentSumRow <> e.CurrentRowIndex Then _prevSumRow = e.CurrentRowIndex
            _currentSumRow = e.CurrentRowIndex
        Else
            ' The grand total spans from row 2, just below the header, to the row before the
            ' summary. For example, a summary at column index 2 and row index 10 gets
            ' "=SUM(C2:C10)".
            e.CurrentWorksheet.Rows(e.CurrentRowIndex).Cells(e.CurrentColumnIndex).ApplyFormula(String.Format("=SUM({0}2:{0}{1})", GetExcelColumnName(e.CurrentColumnIndex + 1), e.CurrentRowIndex))
        End If
    End Sub

    ''' <summary>
    ''' Converts a 1-based column number to Excel letters in bijective base 26. For 28: adjust 1
    ''' gives "B" and alpha becomes 1; adjust 0 gives "A" and alpha becomes 0, so the result is
    ''' "AB". For 26 the result is "Z".
    ''' </summary>
    Private Function GetExcelColumnName(ByVal columnNumber As Integer) As String
        Dim [alpha] As Integer = columnNumber
        Dim adjust As Integer
        Dim retVal As String = String.Empty

        Do While [alpha] > 0
            adjust = (([alpha] - 1) Mod 26)
            retVal = Convert.ToChar(65 + adjust).ToString() & retVal
            [alpha] = ([alpha] - adjust) \ 26
        Loop

        Return retVal
    End Function

    ''' <summary>
    ''' Opens a modeless column chooser, owned by the main form, that covers every column except the
    ''' key column 0.
    ''' </summary>
    Private Sub ShowFieldChooser()
        Dim dlg As New Infragistics.Win.UltraWinGrid.ColumnChooserDialog()
        dlg.Owner = Main.MainForm
        With dlg.ColumnChooserControl
            .SourceGrid = UltraGrid1
            .CurrentBand = UltraGrid1.DisplayLayout.Bands(0)
            .CurrentBand.Columns(0).ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
            .Style = Infragistics.Win.UltraWinGrid.ColumnChooserStyle.AllColumnsWithCheckBoxes
            .MultipleBandSupport = Infragistics.Win.UltraWinGrid.MultipleBandSupport.DisplayColumnsFromAllBands
            .ColumnDisplayOrder = Infragistics.Win.UltraWinGrid.ColumnDisplayOrder.SameAsGrid
        End With
        dlg.Size = New System.Drawing.Size(150, 300)
        dlg.Show()
    End Sub

    ''' <summary>
    ''' Subclass hook that runs before the built-in tool handling; setting cancel to True skips the
    ''' Select Case below.
    ''' </summary>
    Protected Overridable Sub ToolClick(ByVal e As ToolClickEventArgs, ByRef cancel As Boolean)

    End Sub

    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Dim cancelToolClick As Boolean
        ToolClick(e, cancelToolClick)
        If cancelToolClick Then Exit Sub
        Select Case e.Tool.Key
            Case "Refresh"
                RefreshList()
            Case "ToExcel"
                ExportToExcel()
            Case "ToPrinter"
                ShowPrintPreview()
            Case "ShowOnMap"
                ShowOnMap()
            Case "Grouping"
                ' The state tool's checked value drives whether the group-by box is shown, and
                ' subclasses are told through GroupBoxInitialized.
                UltraGrid1.DisplayLayout.GroupByBox.Hidden = Not CType(e.Tool, StateButtonTool).Checked
                Call GroupBoxInitialized(CType(e.Tool, StateButtonTool).Checked)
            Case "FilterRow"
                ' Toggles between header filter icons and a filter row.
                If UltraGrid1.DisplayLayout.Override.FilterUIType = UltraWinGrid.FilterUIType.HeaderIcons Then
                    UltraGrid1.DisplayLayout.Override.FilterUIType = UltraWinGrid.FilterUIType.FilterRow
                Else
                    UltraGrid1.DisplayLayout.Override.FilterUIType = UltraWinGrid.FilterUIType.HeaderIcons
                End If
            Case "FieldChooser"
                ShowFieldChooser()
            Case "Customize"
                If CType(e.Tool, StateButtonTool).Checked Then
                    openCustomizable()
                Else
                    closeCustomizable()
                End If
            Case "Chart"
                If CType(e.Tool, StateButtonTool).Checked Then
                    openChart()
                Else
                    closeChart()
                End If
        End Select
    End Sub

    Protected Overridable Sub GroupBoxInitialized(ByVal visible As Boolean)

    End Sub

    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefresh.Click
        RefreshList()
    End Sub

    ''' <summary>
    ''' A plain check-box node cannot show Indeterminate, so it is switched to tri-state just before
    ''' that state is applied.
    ''' </summary>
    Private Sub treeView_BeforeCheck(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.BeforeCheckEventArgs) Handles tvwFields.BeforeCheck
        If e.TreeNode.Override.NodeStyle = NodeStyle.CheckBox AndAlso e.NewValue = CheckState.Indeterminate Then
            If e.TreeNode.Override.NodeStyle <> NodeStyle.CheckBoxTriState Then
                e.TreeNode.Override.NodeStyle = NodeStyle.CheckBoxTriState
            End If
        End If
    End Sub


    ''' <summary>
    ''' Handles check changes on tree nodes: it pushes the new state down to the children and up to
    ''' the parent, then acts on the node kind. "filter_" nodes reload the fields for the checked
    ''' filters, and "fieldbase_" nodes show or hide their grid column.
    ''' </summary>
    Private Sub tvwFields_AfterCheck(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTree.NodeEventArgs) Handles tvwFields.AfterCheck
        Dim filterString As String
        Dim parentNodeChanged As Boolean

        If e.TreeNode.Override.NodeStyle = NodeStyle.CheckBox Or _
           e.TreeNode.Override.NodeStyle = NodeStyle.CheckBoxTriState Then

            ' A definite check or uncheck is copied to every child. Under a non-tri-state parent,
            ' the node is returned to plain check-box style.
            If e.TreeNode.CheckedState <> CheckState.Indeterminate Then
                'Check or uncheck all children
                If e.TreeNode.Parent.Override.NodeStyle <> NodeStyle.CheckBoxTriState Then
                    e.TreeNode.Override.NodeStyle = NodeStyle.CheckBox
                End If
                For Each childNode As UltraTreeNode In e.TreeNode.Nodes
                    childNode.CheckedState = e.TreeNode.CheckedState
                Next
            End If
            'Check or uncheck parent
            If e.TreeNode.Parent IsNot Nothing Then
                If e.TreeNode.Parent.CheckedState <> e.TreeNode.CheckedState Then
                    If e.TreeNode.CheckedState = CheckState.Indeterminate Then
                        If e.TreeNode.Parent.Override.NodeStyle <> NodeStyle.Default Then e.TreeNode.Parent.CheckedState = CheckState.Indeterminate
                    Else
                        parentNodeChanged = False
                        ' The parent becomes Indeterminate if any sibling differs from this node;
                        ' otherwise it takes this node's state. Parents with Default style are
                        ' left alone.
                        For Each siblingNode As UltraTreeNode In e.TreeNode.ParentNodesCollection
                            If siblingNode.CheckedState <> e.TreeNode.CheckedState Then
                                parentNodeChanged = True
                                Exit For
                            End If
                        Next
                        If e.TreeNode.Parent.Override.NodeStyle <> NodeStyle.Default Then e.TreeNode.Parent.CheckedState = If(parentNodeChanged, CheckState.Indeterminate, e.TreeNode.CheckedState)
                    End If
                End If
            End If

            filterString = ""
            ' Builds a comma-separated list of the Tags of the checked filter siblings; for
            ' example, tags 3 and 7 give "3, 7". This list is passed to loadCustomizableFields.
            If e.TreeNode.Key.StartsWith("filter_") Then
                For Each fl As UltraTreeNode In e.TreeNode.ParentNodesCollection
                    If fl.CheckedState = CheckState.Checked Then
                        filterString = filterString & IIf(filterString.Length > 0, ", ", "") & fl.Tag.ToString
                    End If
                Next
                loadCustomizableFields(filterString)
            End If

            If e.TreeNode.Key.StartsWith("fieldbase_") Then
                If e.TreeNode.Tag IsNot Nothing Then
                    ' The Tag holds the grid column set in initTreeviewFields or LoadDataTable,
                    ' and it is hidden through a late-bound call while the node is unchecked.
                    e.TreeNode.Tag.hidden = (e.TreeNode.CheckedState = CheckState.Unchecked)
                End If
            End If
        End If
    End Sub

    Private Sub UltraChart1_InvalidDataReceived(ByVal sender As Object, ByVal e As Infragistics.UltraChart.Shared.Events.ChartDataInvalidEventArgs) Handles UltraChart1.InvalidDataReceived
        ' Replaces the chart's invalid-data message with a Dutch prompt to group a field or to
        ' turn grouping off.
        e.Text = "Geen data beschikbaar. Groepeer een veld of zet groeperen uit."
        e.LabelStyle.FontColor = Color.Black
    End Sub


    ''' <summary>
    ''' Raises ActionButtonClick with the keys from collectSelectedRows, which are the ticked rows
    ''' when checkbox mode is on.
    ''' </summary>
    Private Sub btnAction_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAction.Click
        Dim keys As New ArrayList
        collectSelectedRows(keys)
        RaiseEvent ActionButtonClick(keys)
    End Sub

    Private Sub UltraGridExcelExporter1_SummaryRowExported(ByVal sender As Object, ByVal e As SummaryRowExportedEventArgs) Handles UltraGridExcelExporter1.SummaryRowExported
        pg.Value = pg.Value
    End Sub


    ''' <summary>
    ''' The counter is reset first, because checkRows counts each row it ticks, including rows that
    ''' were already ticked.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectAll.Click
        _checkedCounter = 0
        checkRows(UltraGrid1.Rows)
    End Sub

    ''' <summary>
    ''' Ticks the rows that pass the filter and recurses into expanded group-by rows only, then
    ''' updates the action button's count.
    ''' </summary>
    Private Sub checkRows(ByRef rows As UltraWinGrid.RowsCollection)
        Dim row As UltraWinGrid.UltraGridRow

        For Each row In rows
            If row.IsFilteredOut Then Continue For
            If TypeOf row Is UltraWinGrid.UltraGridGroupByRow Then
                If DirectCast(row, UltraWinGrid.UltraGridGroupByRow).IsExpanded Then
                    checkRows(DirectCast(row, UltraWinGrid.UltraGridGroupByRow).Rows)
                End If
            Else
                row.Cells("CheckBox").Value = True
                _checkedCounter += 1
            End If
        Next
        refreshActionButton()
    End Sub
End Class
