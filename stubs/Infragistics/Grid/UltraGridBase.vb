' Stand-in for the shared base of the Infragistics grid and combo (Infragistics.Win.UltraWinGrid), not
' available here: binds a DataTable, DataView, DataSet (+DataMember), UltraDataSource or list of
' objects, and builds the row tree with sorting, grouping, filtering and summaries.
Namespace Infragistics.Win.UltraWinGrid

    Public MustInherit Class UltraGridBase
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _layout As UltraGridLayout
        Private _dataSource As Object
        Private _dataMember As String = ""
        Private _list As IEnumerable
        Private _bindingList As IBindingList
        Private _dataRows As New List(Of UltraGridRow)
        Private _rows As RowsCollection
        Private _filterRow As UltraGridFilterRow

        Protected Sub New()
            _layout = New UltraGridLayout(Me)
            _rows = New RowsCollection(Nothing, Nothing)
        End Sub

        Public ReadOnly Property DisplayLayout As UltraGridLayout
            Get
                Return _layout
            End Get
        End Property

        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                Bind()
            End Set
        End Property

        Public Property DataMember As String
            Get
                Return _dataMember
            End Get
            Set(value As String)
                _dataMember = If(value, "")
                Bind()
            End Set
        End Property

        ''' <summary>The top rows (group-by rows when the rows are grouped).</summary>
        Public ReadOnly Property Rows As RowsCollection
            Get
                Return _rows
            End Get
        End Property

        ''' <summary>All data rows, in the order of the bound list.</summary>
        Friend ReadOnly Property DataRows As List(Of UltraGridRow)
            Get
                Return _dataRows
            End Get
        End Property

        Friend ReadOnly Property FilterRow As UltraGridFilterRow
            Get
                If _filterRow Is Nothing OrElse _filterRow.Band IsNot _layout.Bands(0) Then _filterRow = New UltraGridFilterRow(_layout.Bands(0))
                Return _filterRow
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>The list and item properties behind a data source.</summary>
        Friend Shared Sub ResolveList(source As Object, member As String, ByRef list As IEnumerable, ByRef props As PropertyDescriptorCollection)
            list = Nothing
            props = Nothing
            Dim src = source
            Dim ds = TryCast(src, DataSet)
            If ds IsNot Nothing Then
                If ds.Tables.Count = 0 Then Return
                src = If(String.IsNullOrEmpty(member), ds.Tables(0), ds.Tables(member))
            End If
            If TypeOf src Is IListSource Then src = DirectCast(src, IListSource).GetList()
            list = TryCast(src, IEnumerable)
            If list Is Nothing OrElse TypeOf list Is String Then
                list = Nothing
                Return
            End If
            If TypeOf list Is ITypedList Then
                props = DirectCast(list, ITypedList).GetItemProperties(Nothing)
            Else
                Dim first = list.Cast(Of Object)().FirstOrDefault()
                If first IsNot Nothing Then
                    props = TypeDescriptor.GetProperties(first)
                Else
                    Dim itemType = list.GetType().GetInterfaces().FirstOrDefault(Function(t) t.IsGenericType AndAlso t.GetGenericTypeDefinition() Is GetType(IEnumerable(Of )))
                    If itemType IsNot Nothing Then props = TypeDescriptor.GetProperties(itemType.GetGenericArguments()(0))
                End If
            End If
        End Sub

        Private Sub Bind()
            If _bindingList IsNot Nothing Then RemoveHandler _bindingList.ListChanged, AddressOf OnListChanged
            Dim props As PropertyDescriptorCollection = Nothing
            ResolveList(_dataSource, _dataMember, _list, props)
            _bindingList = TryCast(_list, IBindingList)
            If _bindingList IsNot Nothing Then AddHandler _bindingList.ListChanged, AddressOf OnListChanged
            _layout.Bands(0).BindColumns(props)
            _dataRows = New List(Of UltraGridRow)
            LoadRows()
        End Sub

        Private Sub OnListChanged(sender As Object, e As ListChangedEventArgs)
            Select Case e.ListChangedType
                Case ListChangedType.ItemChanged
                    BuildRowTree()
                Case ListChangedType.PropertyDescriptorAdded, ListChangedType.PropertyDescriptorChanged, ListChangedType.PropertyDescriptorDeleted
                    Bind()
                Case Else
                    LoadRows()
            End Select
        End Sub

        Private Shared Function RowKey(item As Object) As Object
            Dim drv = TryCast(item, DataRowView)
            Return If(drv Is Nothing, item, drv.Row)
        End Function

        ''' <summary>Makes the data rows for the items of the list; rows of items that stay are kept.</summary>
        Private Sub LoadRows()
            Dim old As New Dictionary(Of Object, UltraGridRow)
            For Each r In _dataRows
                Dim k = RowKey(r.ListObjectCore)
                If k IsNot Nothing AndAlso Not old.ContainsKey(k) Then old(k) = r
            Next
            Dim band = _layout.Bands(0)
            Dim fresh As New List(Of UltraGridRow)
            _dataRows = New List(Of UltraGridRow)
            If _list IsNot Nothing Then
                For Each item In _list
                    Dim r As UltraGridRow = Nothing
                    Dim k = RowKey(item)
                    If k IsNot Nothing AndAlso old.TryGetValue(k, r) Then
                        old.Remove(k)
                        r.ListObjectCore = item
                    Else
                        r = New UltraGridRow(band, item)
                        fresh.Add(r)
                    End If
                    _dataRows.Add(r)
                Next
            End If
            BuildRowTree()
            For Each r In fresh
                OnRowInitialized(r)
            Next
            OnRowsLoaded()
        End Sub

        ''' <summary>Sorts, filters and groups the data rows into the row tree and computes the summaries.</summary>
        Friend Sub BuildRowTree()
            Dim band = _layout.Bands(0)
            Dim expanded As New HashSet(Of String)
            For Each g As UltraGridGroupByRow In _rows.GetRowEnumerator(GridRowType.GroupByRow, Nothing, Nothing)
                If g.IsExpanded Then expanded.Add(g.Path)
            Next
            Dim keys = band.GroupByColumns.Concat(band.SortedColumns.Where(Function(c) Not band.GroupByColumns.Contains(c))).ToList()
            Dim ordered As List(Of UltraGridRow) = _dataRows
            If keys.Count > 0 Then ordered = _dataRows.OrderBy(Function(r) r, New RowComparer(keys)).ToList()
            For Each r In _dataRows
                r.FilteredOut = Not PassesFilters(band, r)
            Next
            _rows = BuildCollection(ordered, band, 0, Nothing, expanded, "")
            OnSummaryValuesChanged(_rows.GetRowEnumerator(GridRowType.GroupByRow, Nothing, Nothing).Cast(Of UltraGridGroupByRow)().
                                   SelectMany(Function(g) g.Rows.SummaryValues).Concat(_rows.SummaryValues).ToList())
            OnLayoutChanged()
        End Sub

        Private Function BuildCollection(rows As List(Of UltraGridRow), band As UltraGridBand, level As Integer, parent As UltraGridGroupByRow, expanded As HashSet(Of String), path As String) As RowsCollection
            Dim rc As New RowsCollection(band, parent)
            If level < band.GroupByColumns.Count Then
                Dim col = band.GroupByColumns(level)
                Dim i = 0
                While i < rows.Count
                    Dim v = rows(i).GetValue(col)
                    Dim members As New List(Of UltraGridRow)
                    While i < rows.Count AndAlso CompareValues(rows(i).GetValue(col), v) = 0
                        members.Add(rows(i))
                        i += 1
                    End While
                    Dim g As New UltraGridGroupByRow(band, col, v)
                    g.Path = path & "|" & If(v Is Nothing OrElse TypeOf v Is DBNull, ChrW(0), v.ToString())
                    g.ExpandedCore = expanded.Contains(g.Path)
                    g.ParentCollectionCore = rc
                    g.RowsCore = BuildCollection(members, band, level + 1, g, expanded, g.Path)
                    rc.Items.Add(g)
                End While
            Else
                For Each r In rows
                    r.ParentCollectionCore = rc
                    rc.Items.Add(r)
                Next
            End If
            rc.ComputeSummaries()
            Return rc
        End Function

        Private Shared Function PassesFilters(band As UltraGridBand, row As UltraGridRow) As Boolean
            For Each col In band.Columns
                Dim f = col.Filter
                If f Is Nothing Then Continue For
                Dim v = row.GetValue(col)
                Dim blank = v Is Nothing OrElse TypeOf v Is DBNull OrElse v.ToString().Length = 0
                Select Case f.Kind
                    Case ColumnFilterKind.Blanks : If Not blank Then Return False
                    Case ColumnFilterKind.NonBlanks : If blank Then Return False
                    Case ColumnFilterKind.EqualTo : If CompareValues(v, f.Value) <> 0 Then Return False
                    Case Else : If col.GetText(v).IndexOf(CStr(f.Value), StringComparison.CurrentCultureIgnoreCase) < 0 Then Return False
                End Select
            Next
            Return True
        End Function

        ''' <summary>Orders values: empty first, then by the values' own order, else by their text.</summary>
        Friend Shared Function CompareValues(a As Object, b As Object) As Integer
            Dim aNull = a Is Nothing OrElse TypeOf a Is DBNull
            Dim bNull = b Is Nothing OrElse TypeOf b Is DBNull
            If aNull OrElse bNull Then Return If(aNull, 0, 1) - If(bNull, 0, 1)
            If a.GetType() Is b.GetType() AndAlso TypeOf a Is IComparable Then Return DirectCast(a, IComparable).CompareTo(b)
            Dim da, db As Decimal
            If TypeOf a IsNot String AndAlso TypeOf b IsNot String AndAlso Decimal.TryParse(a.ToString(), da) AndAlso Decimal.TryParse(b.ToString(), db) Then Return da.CompareTo(db)
            Return String.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCultureIgnoreCase)
        End Function

        Private Class RowComparer
            Implements IComparer(Of UltraGridRow)
            Private ReadOnly _keys As List(Of UltraGridColumn)

            Public Sub New(keys As List(Of UltraGridColumn))
                _keys = keys
            End Sub

            Public Function Compare(x As UltraGridRow, y As UltraGridRow) As Integer Implements IComparer(Of UltraGridRow).Compare
                For Each c In _keys
                    Dim r = CompareValues(x.GetValue(c), y.GetValue(c))
                    If r <> 0 Then Return If(c.SortDescending, -r, r)
                Next
                Return 0
            End Function
        End Class

        ''' <summary>Filters the rows on a column (Nothing clears its filter).</summary>
        Friend Sub ApplyFilter(col As UltraGridColumn, filter As ColumnFilter)
            If Not OnBeforeRowFilterChanged(col) Then Return
            col.Filter = filter
            BuildRowTree()
            OnAfterRowFilterChanged(col)
        End Sub

        ''' <summary>Sorts on a column (replacing the other sort keys), or groups by it.</summary>
        Friend Sub SortBy(col As UltraGridColumn, descending As Boolean, group As Boolean)
            Dim band = _layout.Bands(0)
            col.SortDescending = descending
            If group Then
                If Not band.GroupByColumns.Contains(col) Then band.GroupByColumns.Add(col)
            Else
                band.SortedColumns.Clear()
                band.SortedColumns.Add(col)
            End If
            BuildRowTree()
            OnAfterSortChange(band)
        End Sub

        Friend Sub Ungroup(col As UltraGridColumn)
            Dim band = _layout.Bands(0)
            band.GroupByColumns.Remove(col)
            BuildRowTree()
            OnAfterSortChange(band)
        End Sub

        Friend Sub OnSummariesChanged()
            Dim changed As New List(Of SummaryValue)
            For Each g As UltraGridGroupByRow In _rows.GetRowEnumerator(GridRowType.GroupByRow, Nothing, Nothing)
                changed.AddRange(g.Rows.ComputeSummaries())
            Next
            changed.AddRange(_rows.ComputeSummaries())
            OnSummaryValuesChanged(changed)
            OnLayoutChanged()
        End Sub

        ''' <summary>A cell value was written through the grid's rows.</summary>
        Friend Overridable Sub OnCellChanged(row As UltraGridRow, col As UltraGridColumn)
            OnLayoutChanged()
        End Sub

        ''' <summary>Something that shows has changed.</summary>
        Friend Overridable Sub OnLayoutChanged()
        End Sub

        Friend Overridable Sub OnRowInitialized(row As UltraGridRow)
        End Sub

        ''' <summary>The data rows were made again from the list.</summary>
        Friend Overridable Sub OnRowsLoaded()
        End Sub

        Friend Overridable Sub OnSummaryValuesChanged(values As List(Of SummaryValue))
        End Sub

        Friend Overridable Function OnBeforeRowFilterChanged(col As UltraGridColumn) As Boolean
            Return True
        End Function

        Friend Overridable Sub OnAfterRowFilterChanged(col As UltraGridColumn)
        End Sub

        Friend Overridable Sub OnAfterSortChange(band As UltraGridBand)
        End Sub
    End Class

End Namespace
