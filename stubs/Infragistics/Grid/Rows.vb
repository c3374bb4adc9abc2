' Stand-in for the rows, cells and summary values of the Infragistics grid
' (Infragistics.Win.UltraWinGrid), not available here: data rows over the bound list, group-by rows, the
' filter row and summary values.
Namespace Infragistics.Win.UltraWinGrid

    ''' <summary>A row of the grid: a data row over an item of the bound list, or (in the subclasses) a group-by or filter row.</summary>
    Public Class UltraGridRow
        Private _cells As CellsCollection
        Private _appearance As Appearance
        Friend ListObjectCore As Object
        Friend ReadOnly UnboundValues As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Friend FilteredOut As Boolean
        Friend ParentCollectionCore As RowsCollection

        Friend Sub New(band As UltraGridBand, listObject As Object)
            Me.Band = band
            ListObjectCore = listObject
        End Sub

        Public ReadOnly Property Band As UltraGridBand

        Public ReadOnly Property ListObject As Object
            Get
                Return ListObjectCore
            End Get
        End Property

        Public Overridable ReadOnly Property Cells As CellsCollection
            Get
                If _cells Is Nothing Then _cells = New CellsCollection(Me)
                Return _cells
            End Get
        End Property

        Public Overridable ReadOnly Property IsFilteredOut As Boolean
            Get
                Return FilteredOut
            End Get
        End Property

        Public ReadOnly Property IsGroupByRow As Boolean
            Get
                Return TypeOf Me Is UltraGridGroupByRow
            End Get
        End Property

        Public ReadOnly Property IsFilterRow As Boolean
            Get
                Return TypeOf Me Is UltraGridFilterRow
            End Get
        End Property

        ''' <summary>The row's own colours and font, applied over the grid's.</summary>
        Public ReadOnly Property Appearance As Appearance
            Get
                If _appearance Is Nothing Then
                    _appearance = New Appearance()
                    AddHandler _appearance.Changed, Sub(s, e) If Band IsNot Nothing Then Band.NotifyChanged()
                End If
                Return _appearance
            End Get
        End Property

        Friend ReadOnly Property HasAppearance As Boolean
            Get
                Return _appearance IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property ParentCollection As RowsCollection
            Get
                Return ParentCollectionCore
            End Get
        End Property

        ''' <summary>The group-by row that holds this row, or Nothing at the top.</summary>
        Public ReadOnly Property ParentRow As UltraGridRow
            Get
                Return If(ParentCollectionCore Is Nothing, Nothing, ParentCollectionCore.ParentRow)
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return If(ParentCollectionCore Is Nothing, -1, ParentCollectionCore.IndexOf(Me))
            End Get
        End Property

        Public ReadOnly Property HasNextSibling As Boolean
            Get
                Return GetSibling(SiblingRow.Next) IsNot Nothing
            End Get
        End Property

        Public Function GetSibling(sibling As SiblingRow) As UltraGridRow
            If ParentCollectionCore Is Nothing Then Return Nothing
            Dim i = ParentCollectionCore.IndexOf(Me)
            Dim n = ParentCollectionCore.Count
            Select Case sibling
                Case SiblingRow.First : Return If(n > 0, ParentCollectionCore(0), Nothing)
                Case SiblingRow.Last : Return If(n > 0, ParentCollectionCore(n - 1), Nothing)
                Case SiblingRow.Next : Return If(i >= 0 AndAlso i + 1 < n, ParentCollectionCore(i + 1), Nothing)
                Case Else : Return If(i > 0, ParentCollectionCore(i - 1), Nothing)
            End Select
        End Function

        ''' <summary>Makes this row the grid's active row.</summary>
        Public Sub Activate()
            Dim grid = TryCast(If(Band Is Nothing, Nothing, Band.Owner), UltraGrid)
            If grid IsNot Nothing Then grid.ActiveRow = Me
        End Sub

        ''' <summary>The value of a column in this row: from the bound item, or kept by the row for an unbound column.</summary>
        Friend Overridable Function GetValue(col As UltraGridColumn) As Object
            If col.PropertyDescriptor IsNot Nothing AndAlso ListObjectCore IsNot Nothing Then
                Dim drv = TryCast(ListObjectCore, DataRowView)
                If drv IsNot Nothing Then
                    If drv.Row.RowState = DataRowState.Deleted OrElse drv.Row.RowState = DataRowState.Detached OrElse
                        Not drv.Row.Table.Columns.Contains(col.Key) Then Return DBNull.Value
                    Return drv.Row(col.Key)
                End If
                Return col.PropertyDescriptor.GetValue(ListObjectCore)
            End If
            Dim v As Object = Nothing
            UnboundValues.TryGetValue(col.Key, v)
            Return v
        End Function

        Friend Overridable Sub SetValue(col As UltraGridColumn, value As Object)
            If col.PropertyDescriptor IsNot Nothing AndAlso ListObjectCore IsNot Nothing Then
                Dim drv = TryCast(ListObjectCore, DataRowView)
                If drv IsNot Nothing Then
                    drv.Row(col.Key) = If(value, DBNull.Value)
                Else
                    col.PropertyDescriptor.SetValue(ListObjectCore, value)
                End If
            Else
                UnboundValues(col.Key) = value
            End If
            If Band IsNot Nothing AndAlso Band.Owner IsNot Nothing Then Band.Owner.OnCellChanged(Me, col)
        End Sub
    End Class

    ''' <summary>A row that stands for the rows sharing one value of a grouped column.</summary>
    Public Class UltraGridGroupByRow
        Inherits UltraGridRow
        Private _expanded As Boolean
        Friend RowsCore As RowsCollection
        Friend Path As String

        Friend Sub New(band As UltraGridBand, column As UltraGridColumn, value As Object)
            MyBase.New(band, Nothing)
            Me.Column = column
            Me.Value = value
        End Sub

        Public ReadOnly Property Column As UltraGridColumn
        Public ReadOnly Property Value As Object

        Public ReadOnly Property Rows As RowsCollection
            Get
                Return RowsCore
            End Get
        End Property

        Public Overrides ReadOnly Property Cells As CellsCollection
            Get
                Return Nothing
            End Get
        End Property

        Public Property IsExpanded As Boolean
            Get
                Return _expanded
            End Get
            Set(value As Boolean)
                _expanded = value
                If Band IsNot Nothing Then Band.NotifyChanged()
            End Set
        End Property

        Friend WriteOnly Property ExpandedCore As Boolean
            Set(value As Boolean)
                _expanded = value
            End Set
        End Property

        ''' <summary>Filtered out when all its rows are.</summary>
        Public Overrides ReadOnly Property IsFilteredOut As Boolean
            Get
                Return RowsCore Is Nothing OrElse RowsCore.All(Function(r) r.IsFilteredOut)
            End Get
        End Property

        ''' <summary>"Caption : value (n items)".</summary>
        Public ReadOnly Property Description As String
            Get
                Return String.Format("{0} : {1} ({2} items)", Column.Header.Caption, Column.GetText(Value),
                                     RowsCore.GetRowEnumerator(GridRowType.DataRow, Nothing, Nothing).Cast(Of UltraGridRow)().Count(Function(r) Not r.IsFilteredOut))
            End Get
        End Property

        ''' <summary>The description followed by the group's summaries.</summary>
        Public ReadOnly Property DescriptionWithSummaries As String
            Get
                Dim sums = RowsCore.SummaryValues.All.Select(Function(s) s.Text).ToArray()
                Return If(sums.Length = 0, Description, Description & " " & String.Join(", ", sums))
            End Get
        End Property
    End Class

    ''' <summary>The row at the top of the grid whose cells hold the filter text of each column.</summary>
    Public Class UltraGridFilterRow
        Inherits UltraGridRow

        Friend Sub New(band As UltraGridBand)
            MyBase.New(band, Nothing)
        End Sub

        Friend Overrides Function GetValue(col As UltraGridColumn) As Object
            If col.Filter Is Nothing OrElse col.Filter.Kind <> ColumnFilterKind.Contains Then Return Nothing
            Return col.Filter.Value
        End Function

        ''' <summary>Filters the rows on the text: rows whose cell text holds it stay.</summary>
        Friend Overrides Sub SetValue(col As UltraGridColumn, value As Object)
            Dim text = If(value Is Nothing OrElse TypeOf value Is DBNull, "", value.ToString())
            Band.Owner.ApplyFilter(col, If(text.Length = 0, Nothing, New ColumnFilter(ColumnFilterKind.Contains, text)))
        End Sub
    End Class

    Public Class UltraGridCell
        Friend Sub New(row As UltraGridRow, column As UltraGridColumn)
            Me.Row = row
            Me.Column = column
        End Sub

        Public ReadOnly Property Row As UltraGridRow
        Public ReadOnly Property Column As UltraGridColumn

        Public Property Value As Object
            Get
                Return Row.GetValue(Column)
            End Get
            Set(value As Object)
                Row.SetValue(Column, value)
            End Set
        End Property

        Public ReadOnly Property Text As String
            Get
                Return Column.GetText(Value)
            End Get
        End Property

        Public ReadOnly Property IsFilterRowCell As Boolean
            Get
                Return TypeOf Row Is UltraGridFilterRow
            End Get
        End Property
    End Class

    Public Class CellsCollection
        Implements IEnumerable(Of UltraGridCell)
        Private ReadOnly _row As UltraGridRow
        Private ReadOnly _cells As New Dictionary(Of UltraGridColumn, UltraGridCell)

        Friend Sub New(row As UltraGridRow)
            _row = row
        End Sub

        Private Function CellOf(col As UltraGridColumn) As UltraGridCell
            Dim c As UltraGridCell = Nothing
            If Not _cells.TryGetValue(col, c) Then
                c = New UltraGridCell(_row, col)
                _cells(col) = c
            End If
            Return c
        End Function

        Default Public ReadOnly Property Item(index As Integer) As UltraGridCell
            Get
                Return CellOf(_row.Band.Columns(index))
            End Get
        End Property

        Default Public ReadOnly Property Item(key As String) As UltraGridCell
            Get
                Dim col = _row.Band.Columns(key)
                If col Is Nothing Then Throw New ArgumentException("Key not found: " & key, NameOf(key))
                Return CellOf(col)
            End Get
        End Property

        Default Public ReadOnly Property Item(column As UltraGridColumn) As UltraGridCell
            Get
                Return CellOf(column)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _row.Band.Columns.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of UltraGridCell) Implements IEnumerable(Of UltraGridCell).GetEnumerator
            Return _row.Band.Columns.Select(Function(c) CellOf(c)).ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>The rows at one level: the grid's top rows or the rows of a group-by row.</summary>
    Public Class RowsCollection
        Implements IEnumerable(Of UltraGridRow)
        Friend ReadOnly Items As New List(Of UltraGridRow)
        Private ReadOnly _summaryValues As New SummaryValuesCollection()

        Friend Sub New(band As UltraGridBand, parentRow As UltraGridRow)
            Me.Band = band
            Me.ParentRow = parentRow
        End Sub

        Public ReadOnly Property Band As UltraGridBand
        Public ReadOnly Property ParentRow As UltraGridRow

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UltraGridRow
            Get
                Return Items(index)
            End Get
        End Property

        Public Function IndexOf(row As UltraGridRow) As Integer
            Return Items.IndexOf(row)
        End Function

        Public ReadOnly Property IsGroupByRows As Boolean
            Get
                Return Items.Count > 0 AndAlso TypeOf Items(0) Is UltraGridGroupByRow
            End Get
        End Property

        ''' <summary>The rows at this level that are not filtered out.</summary>
        Public ReadOnly Property FilteredInRowCount As Integer
            Get
                Return Items.Where(Function(r) Not r.IsFilteredOut).Count()
            End Get
        End Property

        ''' <summary>The data rows at this level and in all groups below it that are not filtered out.</summary>
        Public ReadOnly Property FilteredInNonGroupByRowCount As Integer
            Get
                Return GetRowEnumerator(GridRowType.DataRow, Nothing, Nothing).Cast(Of UltraGridRow)().Count(Function(r) Not r.IsFilteredOut)
            End Get
        End Property

        Public ReadOnly Property SummaryValues As SummaryValuesCollection
            Get
                Return _summaryValues
            End Get
        End Property

        ''' <summary>All rows of the type at this level and below, depth first.</summary>
        Public Function GetRowEnumerator(rowType As GridRowType, band As UltraGridBand, childBand As UltraGridBand) As IEnumerable
            Dim result As New List(Of UltraGridRow)
            Collect(rowType, result)
            Return result
        End Function

        Private Sub Collect(rowType As GridRowType, result As List(Of UltraGridRow))
            For Each r In Items
                Dim g = TryCast(r, UltraGridGroupByRow)
                If g Is Nothing Then
                    If rowType = GridRowType.DataRow Then result.Add(r)
                Else
                    If rowType = GridRowType.GroupByRow Then result.Add(g)
                    g.RowsCore.Collect(rowType, result)
                End If
            Next
        End Sub

        ''' <summary>Computes the band's summaries over these rows; returns the values that are new or changed.</summary>
        Friend Function ComputeSummaries() As List(Of SummaryValue)
            Dim changed As New List(Of SummaryValue)
            Dim data = GetRowEnumerator(GridRowType.DataRow, Nothing, Nothing).Cast(Of UltraGridRow)().Where(Function(r) Not r.IsFilteredOut).ToList()
            Dim old = _summaryValues.Items.ToList()
            _summaryValues.Items.Clear()
            If Band IsNot Nothing Then
                For Each s In Band.Summaries
                    Dim v = s.Compute(data)
                    Dim sv = old.Find(Function(o) o.SummarySettings Is s)
                    If sv Is Nothing Then
                        sv = New SummaryValue(s, Me, v)
                        changed.Add(sv)
                    ElseIf Not Object.Equals(sv.Value, v) Then
                        sv.ValueCore = v
                        changed.Add(sv)
                    End If
                    _summaryValues.Items.Add(sv)
                Next
            End If
            Return changed
        End Function

        Public Function GetEnumerator() As IEnumerator(Of UltraGridRow) Implements IEnumerable(Of UltraGridRow).GetEnumerator
            Return Items.ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class SummaryValue
        Friend ValueCore As Object

        Friend Sub New(settings As SummarySettings, parentRows As RowsCollection, value As Object)
            SummarySettings = settings
            Me.ParentRows = parentRows
            ValueCore = value
        End Sub

        Public ReadOnly Property SummarySettings As SummarySettings
        Public ReadOnly Property ParentRows As RowsCollection

        Public ReadOnly Property Value As Object
            Get
                Return ValueCore
            End Get
        End Property

        Public ReadOnly Property Text As String
            Get
                Return SummarySettings.FormatValue(ValueCore)
            End Get
        End Property
    End Class

    Public Class SummaryValuesCollection
        Implements IEnumerable(Of SummaryValue)
        Friend ReadOnly Items As New List(Of SummaryValue)

        Public ReadOnly Property All As SummaryValue()
            Get
                Return Items.ToArray()
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As SummaryValue
            Get
                Return Items(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of SummaryValue) Implements IEnumerable(Of SummaryValue).GetEnumerator
            Return Items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

End Namespace
