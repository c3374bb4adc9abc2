' Stand-in for the layout object model of the Infragistics grid (Infragistics.Win.UltraWinGrid: layout,
' override, bands, columns, headers, summaries), not available here. The settings are kept and the grid
' and combo apply those that they can show.
Namespace Infragistics.Win.UltraWinGrid

    ''' <summary>The layout of a grid or combo: bands, defaults (Override), group-by box and value lists.</summary>
    Public Class UltraGridLayout
        Private ReadOnly _bands As BandsCollection
        Private ReadOnly _override As New UltraGridOverride(Me)
        Private ReadOnly _groupByBox As New GroupByBox(Me)
        Private ReadOnly _valueLists As New ValueListsCollection()
        Private ReadOnly _rowSelectorImages As New RowSelectorImageInfo()

        Friend Sub New(owner As UltraGridBase)
            Me.Owner = owner
            _bands = New BandsCollection(Me)
        End Sub

        Friend ReadOnly Property Owner As UltraGridBase

        Public ReadOnly Property Bands As BandsCollection
            Get
                Return _bands
            End Get
        End Property

        Public ReadOnly Property BandsSerializer As BandsSerializer
            Get
                Return New BandsSerializer(_bands)
            End Get
        End Property

        Public ReadOnly Property Override As UltraGridOverride
            Get
                Return _override
            End Get
        End Property

        Public ReadOnly Property GroupByBox As GroupByBox
            Get
                Return _groupByBox
            End Get
        End Property

        Public ReadOnly Property ValueLists As ValueListsCollection
            Get
                Return _valueLists
            End Get
        End Property

        Public ReadOnly Property RowSelectorImages As RowSelectorImageInfo
            Get
                Return _rowSelectorImages
            End Get
        End Property

        Public Property MaxColScrollRegions As Integer
        Public Property MaxRowScrollRegions As Integer
        Public Property ScrollBounds As ScrollBounds
        Public Property ScrollStyle As ScrollStyle
        Public Property TabNavigation As TabNavigation
        Public Property ViewStyle As ViewStyle
        Public Property ViewStyleBand As ViewStyleBand
        Public Property Appearance As Appearance
        Public Property BorderStyle As UIElementBorderStyle
        Public Property CaptionVisible As DefaultableBoolean

        ''' <summary>Tells the grid that something it shows has changed.</summary>
        Friend Sub NotifyChanged()
            If Owner IsNot Nothing Then Owner.OnLayoutChanged()
        End Sub
    End Class

    ''' <summary>Defaults for all bands; the grid applies filtering, editing, column moving and the summary areas.</summary>
    Public Class UltraGridOverride
        Private ReadOnly _layout As UltraGridLayout
        Private _filterUIType As FilterUIType
        Private _summaryDisplayArea As SummaryDisplayAreas = SummaryDisplayAreas.Default
        Private _allowColMoving As AllowColMoving
        Private _allowRowFiltering As DefaultableBoolean
        Private _allowUpdate As DefaultableBoolean
        Private _rowSelectors As DefaultableBoolean

        Friend Sub New(layout As UltraGridLayout)
            _layout = layout
        End Sub

        Public Property FilterUIType As FilterUIType
            Get
                Return _filterUIType
            End Get
            Set(value As FilterUIType)
                _filterUIType = value
                _layout.NotifyChanged()
            End Set
        End Property

        Public Property SummaryDisplayArea As SummaryDisplayAreas
            Get
                Return _summaryDisplayArea
            End Get
            Set(value As SummaryDisplayAreas)
                _summaryDisplayArea = value
                _layout.NotifyChanged()
            End Set
        End Property

        Public Property AllowColMoving As AllowColMoving
            Get
                Return _allowColMoving
            End Get
            Set(value As AllowColMoving)
                _allowColMoving = value
                _layout.NotifyChanged()
            End Set
        End Property

        Public Property AllowRowFiltering As DefaultableBoolean
            Get
                Return _allowRowFiltering
            End Get
            Set(value As DefaultableBoolean)
                _allowRowFiltering = value
                _layout.NotifyChanged()
            End Set
        End Property

        Public Property AllowUpdate As DefaultableBoolean
            Get
                Return _allowUpdate
            End Get
            Set(value As DefaultableBoolean)
                _allowUpdate = value
                _layout.NotifyChanged()
            End Set
        End Property

        Public Property RowSelectors As DefaultableBoolean
            Get
                Return _rowSelectors
            End Get
            Set(value As DefaultableBoolean)
                _rowSelectors = value
                _layout.NotifyChanged()
            End Set
        End Property

        Public Property AllowAddNew As AllowAddNew
        Public Property AllowDelete As DefaultableBoolean
        Public Property CellClickAction As CellClickAction
        Public Property HeaderClickAction As HeaderClickAction
        Public Property SummaryFooterCaptionVisible As DefaultableBoolean
        Public Property ActiveCellAppearance As Appearance
        Public Property ActiveRowAppearance As Appearance
        Public Property BorderStyleCell As UIElementBorderStyle
        Public Property BorderStyleRow As UIElementBorderStyle
        Public Property CardAreaAppearance As Appearance
        Public Property CellAppearance As Appearance
        Public Property CellPadding As Integer
        Public Property ColumnAutoSizeMode As ColumnAutoSizeMode
        Public Property FilterEvaluationTrigger As FilterEvaluationTrigger
        Public Property GroupByRowAppearance As Appearance
        Public Property HeaderAppearance As Appearance
        Public Property HeaderStyle As HeaderStyle
        Public Property RowAppearance As Appearance
        Public Property SelectTypeCell As SelectType
        Public Property SelectTypeCol As SelectType
        Public Property SelectTypeRow As SelectType
        Public Property TemplateAddRowAppearance As Appearance
        Public Property ColumnSizingArea As ColumnSizingArea
        Public Property FilterClearButtonLocation As FilterClearButtonLocation
        Public Property FilterOperandStyle As FilterOperandStyle
        Public Property FilterOperatorLocation As FilterOperatorLocation
        Public Property FilterUIProvider As Object
        Public Property GroupBySummaryDisplayStyle As GroupBySummaryDisplayStyle
    End Class

    ''' <summary>The box above the grid where columns are dropped to group the rows.</summary>
    Public Class GroupByBox
        Private ReadOnly _layout As UltraGridLayout
        Private _hidden As Boolean
        Private _prompt As String = "Sleep hier een kolomkop naartoe om op die kolom te groeperen"

        Friend Sub New(layout As UltraGridLayout)
            _layout = layout
        End Sub

        Public Property Hidden As Boolean
            Get
                Return _hidden
            End Get
            Set(value As Boolean)
                _hidden = value
                _layout.NotifyChanged()
            End Set
        End Property

        Public Property Prompt As String
            Get
                Return _prompt
            End Get
            Set(value As String)
                _prompt = value
                _layout.NotifyChanged()
            End Set
        End Property

        Public Property Appearance As Appearance
        Public Property BandLabelAppearance As Appearance
        Public Property BorderStyle As UIElementBorderStyle
        Public Property PromptAppearance As Appearance
    End Class

    Public Class RowSelectorImageInfo
        Public Property ActiveAndDataChangedImage As Image
        Public Property DataChangedImage As Image
    End Class

    Public Class BandsCollection
        Implements IEnumerable(Of UltraGridBand)
        Private ReadOnly _layout As UltraGridLayout
        Private ReadOnly _bands As New List(Of UltraGridBand)

        Friend Sub New(layout As UltraGridLayout)
            _layout = layout
        End Sub

        ''' <summary>The band at the index; band 0 is made when the grid has none yet.</summary>
        Default Public ReadOnly Property Item(index As Integer) As UltraGridBand
            Get
                If index = 0 AndAlso _bands.Count = 0 Then Add(New UltraGridBand("Band 0", -1))
                Return _bands(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _bands.Count
            End Get
        End Property

        Friend Sub Add(band As UltraGridBand)
            band.Layout = _layout
            _bands.Add(band)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of UltraGridBand) Implements IEnumerable(Of UltraGridBand).GetEnumerator
            Return _bands.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>Takes the bands that designers define; their columns keep their settings when data is bound.</summary>
    Public Class BandsSerializer
        Private ReadOnly _bands As BandsCollection

        Friend Sub New(bands As BandsCollection)
            _bands = bands
        End Sub

        Public Sub Add(band As UltraGridBand)
            For Each col In band.Columns
                col.FromDesigner = True
            Next
            _bands.Add(band)
            band.NotifyChanged()
        End Sub
    End Class

    Public Class UltraGridBand
        Private ReadOnly _columns As ColumnsCollection
        Private ReadOnly _summaries As SummarySettingsCollection
        Private _colHeadersVisible As Boolean = True
        ''' <summary>Designer columns that the bound data does not hold; they come back when a later source does.</summary>
        Friend ReadOnly SpareColumns As New List(Of UltraGridColumn)
        ''' <summary>The columns the rows are grouped by, outermost first.</summary>
        Friend ReadOnly GroupByColumns As New List(Of UltraGridColumn)
        ''' <summary>The columns the rows are sorted by, first key first.</summary>
        Friend ReadOnly SortedColumns As New List(Of UltraGridColumn)

        Public Sub New(key As String, parentIndex As Integer)
            Me.Key = key
            _columns = New ColumnsCollection(Me)
            _summaries = New SummarySettingsCollection(Me)
        End Sub

        Public Property Key As String
        Friend Property Layout As UltraGridLayout

        Public ReadOnly Property Columns As ColumnsCollection
            Get
                Return _columns
            End Get
        End Property

        Public ReadOnly Property Summaries As SummarySettingsCollection
            Get
                Return _summaries
            End Get
        End Property

        Public Property ColHeadersVisible As Boolean
            Get
                Return _colHeadersVisible
            End Get
            Set(value As Boolean)
                _colHeadersVisible = value
                NotifyChanged()
            End Set
        End Property

        Public Property HeaderVisible As Boolean

        Friend ReadOnly Property Owner As UltraGridBase
            Get
                Return If(Layout Is Nothing, Nothing, Layout.Owner)
            End Get
        End Property

        Friend Sub NotifyChanged()
            If Layout IsNot Nothing Then Layout.NotifyChanged()
        End Sub

        ''' <summary>The columns that show, in their visible order.</summary>
        Friend Function VisibleColumns() As List(Of UltraGridColumn)
            Return _columns.Where(Function(c) Not c.Hidden AndAlso c.Width > 0).
                OrderBy(Function(c) If(c.Header.PositionSet, c.Header.VisiblePosition, c.Index)).
                ThenBy(Function(c) If(c.Header.PositionSet, 0, 1)).
                ThenBy(Function(c) c.Index).ToList()
        End Function

        ''' <summary>Builds the columns for a newly bound list. Columns with the same key keep their
        ''' settings; without a list only the designer's columns stay.</summary>
        Friend Sub BindColumns(props As PropertyDescriptorCollection)
            Dim old As New List(Of UltraGridColumn)(_columns)
            old.AddRange(SpareColumns)
            SpareColumns.Clear()
            _columns.ClearCore()
            If props Is Nothing Then
                For Each c In old
                    If c.FromDesigner Then
                        c.PropertyDescriptor = Nothing
                        _columns.AddCore(c)
                    End If
                Next
            Else
                For Each p As PropertyDescriptor In props
                    If GetType(IList).IsAssignableFrom(p.PropertyType) Then Continue For
                    Dim c = old.Find(Function(o) String.Equals(o.Key, p.Name, StringComparison.OrdinalIgnoreCase))
                    If c Is Nothing Then c = New UltraGridColumn(p.Name)
                    old.Remove(c)
                    c.PropertyDescriptor = p
                    c.DataTypeCore = If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)
                    _columns.AddCore(c)
                Next
                For Each c In old
                    If c.FromDesigner Then
                        SpareColumns.Add(c)
                    ElseIf c.PropertyDescriptor Is Nothing Then
                        _columns.AddCore(c)
                    End If
                Next
            End If
            Dim keep = Function(c As UltraGridColumn) _columns.Contains(c)
            GroupByColumns.RemoveAll(Function(c) Not keep(c))
            SortedColumns.RemoveAll(Function(c) Not keep(c))
            _summaries.RemoveAllOf(Function(s) Not keep(s.SourceColumn))
        End Sub
    End Class

    Public Class ColumnsCollection
        Implements IEnumerable(Of UltraGridColumn)
        Private ReadOnly _band As UltraGridBand
        Private ReadOnly _columns As New List(Of UltraGridColumn)

        Friend Sub New(band As UltraGridBand)
            _band = band
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As UltraGridColumn
            Get
                Return _columns(index)
            End Get
        End Property

        ''' <summary>The column with the key, or Nothing when the band has none.</summary>
        Default Public ReadOnly Property Item(key As String) As UltraGridColumn
            Get
                Return _columns.Find(Function(c) String.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _columns.Count
            End Get
        End Property

        Public Function Exists(key As String) As Boolean
            Return Item(key) IsNot Nothing
        End Function

        Public Function IndexOf(column As UltraGridColumn) As Integer
            Return _columns.IndexOf(column)
        End Function

        Public Sub AddRange(columns As Object())
            For Each c As UltraGridColumn In columns
                AddCore(c)
            Next
            _band.NotifyChanged()
        End Sub

        ''' <summary>Adds an unbound column, whose values the rows keep themselves.</summary>
        Public Function Add(key As String, caption As String) As UltraGridColumn
            Dim c As New UltraGridColumn(key)
            c.Header.Caption = caption
            AddCore(c)
            _band.NotifyChanged()
            Return c
        End Function

        Friend Sub AddCore(c As UltraGridColumn)
            c.Band = _band
            _columns.Add(c)
        End Sub

        Friend Sub ClearCore()
            _columns.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of UltraGridColumn) Implements IEnumerable(Of UltraGridColumn).GetEnumerator
            Return _columns.ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>How the rows are filtered on one column.</summary>
    Friend Enum ColumnFilterKind
        Contains
        EqualTo
        Blanks
        NonBlanks
    End Enum

    Friend Class ColumnFilter
        Public Sub New(kind As ColumnFilterKind, value As Object)
            Me.Kind = kind
            Me.Value = value
        End Sub
        Public ReadOnly Kind As ColumnFilterKind
        Public ReadOnly Value As Object
    End Class

    Public Class UltraGridColumn
        Private ReadOnly _header As ColumnHeader
        Private _hidden As Boolean
        Private _width As Integer = 100
        Private _format As String
        Private _cellActivation As Activation
        Private _valueList As ValueList
        Private _cellAppearance As Appearance
        Private _dataType As Type = GetType(String)

        Public Sub New(key As String)
            Me.Key = key
            _header = New ColumnHeader(Me)
        End Sub

        Public Sub New(key As String, index As Integer)
            Me.New(key)
        End Sub

        Public Property Key As String
        Public Property Band As UltraGridBand
        Public Property ExcludeFromColumnChooser As ExcludeFromColumnChooser

        Friend Property FromDesigner As Boolean
        ''' <summary>The bound property, or Nothing for an unbound column.</summary>
        Friend Property PropertyDescriptor As PropertyDescriptor
        Friend Property Filter As ColumnFilter
        Friend Property SortDescending As Boolean

        Public ReadOnly Property Header As ColumnHeader
            Get
                Return _header
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return If(Band Is Nothing, -1, Band.Columns.IndexOf(Me))
            End Get
        End Property

        Public Property Hidden As Boolean
            Get
                Return _hidden
            End Get
            Set(value As Boolean)
                _hidden = value
                NotifyChanged()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = value
                NotifyChanged()
            End Set
        End Property

        Public Property Format As String
            Get
                Return _format
            End Get
            Set(value As String)
                _format = value
                NotifyChanged()
            End Set
        End Property

        Public Property CellActivation As Activation
            Get
                Return _cellActivation
            End Get
            Set(value As Activation)
                _cellActivation = value
                NotifyChanged()
            End Set
        End Property

        Public Property ValueList As ValueList
            Get
                Return _valueList
            End Get
            Set(value As ValueList)
                _valueList = value
                NotifyChanged()
            End Set
        End Property

        Public ReadOnly Property CellAppearance As Appearance
            Get
                If _cellAppearance Is Nothing Then
                    _cellAppearance = New Appearance()
                    AddHandler _cellAppearance.Changed, Sub(s, e) NotifyChanged()
                End If
                Return _cellAppearance
            End Get
        End Property

        Friend ReadOnly Property HasCellAppearance As Boolean
            Get
                Return _cellAppearance IsNot Nothing
            End Get
        End Property

        Public Property DataType As Type
            Get
                Return _dataType
            End Get
            Set(value As Type)
                _dataType = value
                NotifyChanged()
            End Set
        End Property

        Friend WriteOnly Property DataTypeCore As Type
            Set(value As Type)
                _dataType = value
            End Set
        End Property

        ''' <summary>Sets the width without telling the grid (the grid itself changed it).</summary>
        Friend Sub SetWidthCore(value As Integer)
            _width = value
        End Sub

        ''' <summary>Sizes the column to its caption and the values of the rows that show.</summary>
        Public Sub PerformAutoResize(type As PerformAutoSizeType)
            If type = PerformAutoSizeType.None Then Return
            Dim owner = If(Band Is Nothing, Nothing, Band.Owner)
            Dim font = If(owner Is Nothing, Control.DefaultFont, owner.Font)
            Dim w = TextRenderer.MeasureText(If(Header.Caption, ""), font).Width + 20
            If owner IsNot Nothing Then
                Dim rows = owner.Rows.GetRowEnumerator(GridRowType.DataRow, Nothing, Nothing).Cast(Of UltraGridRow)().Where(Function(r) Not r.IsFilteredOut)
                If type = PerformAutoSizeType.VisibleRows Then rows = rows.Take(200)
                For Each r In rows
                    w = Math.Max(w, TextRenderer.MeasureText(GetText(r.GetValue(Me)), font).Width + 10)
                Next
            End If
            Width = Math.Min(w, 600)
        End Sub

        ''' <summary>The text a value shows in this column: its value-list text, or the value in the column's format.</summary>
        Friend Function GetText(value As Object) As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
            If _valueList IsNot Nothing Then
                Dim t = _valueList.GetText(value)
                If t IsNot Nothing Then Return t
            End If
            If Not String.IsNullOrEmpty(_format) AndAlso TypeOf value Is IFormattable Then
                Return DirectCast(value, IFormattable).ToString(_format, Globalization.CultureInfo.CurrentCulture)
            End If
            Return value.ToString()
        End Function

        Friend Sub NotifyChanged()
            If Band IsNot Nothing Then Band.NotifyChanged()
        End Sub

        Public Overrides Function ToString() As String
            Return Key
        End Function
    End Class

    ''' <summary>The header of a column.</summary>
    Public Class ColumnHeader
        Private _caption As String
        Private _visiblePosition As Integer
        Private _appearance As Appearance

        Friend Sub New(column As UltraGridColumn)
            Me.Column = column
        End Sub

        Public ReadOnly Property Column As UltraGridColumn

        Public ReadOnly Property Header As ColumnHeader
            Get
                Return Me
            End Get
        End Property

        Friend Property PositionSet As Boolean

        Public Property Caption As String
            Get
                Return If(_caption, Column.Key)
            End Get
            Set(value As String)
                _caption = value
                Column.NotifyChanged()
            End Set
        End Property

        Public Property VisiblePosition As Integer
            Get
                Return If(PositionSet, _visiblePosition, Column.Index)
            End Get
            Set(value As Integer)
                _visiblePosition = value
                PositionSet = True
                Column.NotifyChanged()
            End Set
        End Property

        Public ReadOnly Property Appearance As Appearance
            Get
                If _appearance Is Nothing Then _appearance = New Appearance()
                Return _appearance
            End Get
        End Property

        Friend ReadOnly Property HasAppearance As Boolean
            Get
                Return _appearance IsNot Nothing
            End Get
        End Property
    End Class

    ''' <summary>A summary (such as a sum) of one column, shown in the footer and in group rows.</summary>
    Public Class SummarySettings
        Private _appearance As Appearance

        Friend Sub New(type As SummaryType, sourceColumn As UltraGridColumn)
            Me.SummaryType = type
            Me.SourceColumn = sourceColumn
        End Sub

        Public ReadOnly Property SummaryType As SummaryType
        Public ReadOnly Property SourceColumn As UltraGridColumn
        Public Property DisplayFormat As String

        Public ReadOnly Property Appearance As Appearance
            Get
                If _appearance Is Nothing Then _appearance = New Appearance()
                Return _appearance
            End Get
        End Property

        ''' <summary>The summary over the rows that are not filtered out.</summary>
        Friend Function Compute(rows As IEnumerable(Of UltraGridRow)) As Object
            Dim values = rows.Select(Function(r) r.GetValue(SourceColumn)).Where(Function(v) v IsNot Nothing AndAlso Not TypeOf v Is DBNull).ToList()
            If SummaryType = SummaryType.Count Then Return values.Count
            Dim nums As New List(Of Decimal)
            For Each v In values
                Dim d As Decimal
                If TypeOf v Is IConvertible AndAlso Decimal.TryParse(Convert.ToString(v, Globalization.CultureInfo.CurrentCulture), d) Then nums.Add(d)
            Next
            Select Case SummaryType
                Case SummaryType.Sum : Return nums.Sum()
                Case SummaryType.Average : Return If(nums.Count = 0, CObj(DBNull.Value), nums.Average())
                Case SummaryType.Minimum : Return If(nums.Count = 0, CObj(DBNull.Value), nums.Min())
                Case Else : Return If(nums.Count = 0, CObj(DBNull.Value), nums.Max())
            End Select
        End Function

        ''' <summary>The value as the summary shows it (DisplayFormat, else "Sum = value").</summary>
        Friend Function FormatValue(value As Object) As String
            If Not String.IsNullOrEmpty(DisplayFormat) Then Return String.Format(DisplayFormat, value)
            Return String.Format("{0} = {1}", SummaryType, SourceColumn.GetText(value))
        End Function
    End Class

    Public Class SummarySettingsCollection
        Implements IEnumerable(Of SummarySettings)
        Private ReadOnly _band As UltraGridBand
        Private ReadOnly _items As New List(Of SummarySettings)

        Friend Sub New(band As UltraGridBand)
            _band = band
        End Sub

        Public Function Add(type As SummaryType, sourceColumn As UltraGridColumn) As SummarySettings
            Dim s As New SummarySettings(type, sourceColumn)
            _items.Add(s)
            Changed()
            Return s
        End Function

        Public Sub Clear()
            _items.Clear()
            Changed()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As SummarySettings
            Get
                Return _items(index)
            End Get
        End Property

        Friend Sub RemoveAllOf(match As Predicate(Of SummarySettings))
            _items.RemoveAll(match)
        End Sub

        Private Sub Changed()
            If _band.Owner IsNot Nothing Then _band.Owner.OnSummariesChanged()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of SummarySettings) Implements IEnumerable(Of SummarySettings).GetEnumerator
            Return _items.ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class CheckedListSettings
        Public Property CheckStateMember As String
    End Class

    ''' <summary>The grid's user-interface strings, which a program may replace.</summary>
    Public NotInheritable Class Resources
        Private Shared ReadOnly _customizer As New ResourceCustomizer()

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Customizer As ResourceCustomizer
            Get
                Return _customizer
            End Get
        End Property
    End Class

    Public Class ResourceCustomizer
        Private ReadOnly _strings As New Dictionary(Of String, String)

        Public Sub SetCustomizedString(name As String, value As String)
            _strings(name) = value
        End Sub

        ''' <summary>The replaced string, or the fallback when none is set.</summary>
        Public Function GetCustomizedString(name As String, Optional fallback As String = Nothing) As String
            Dim s As String = Nothing
            Return If(_strings.TryGetValue(name, s), s, If(fallback, name))
        End Function
    End Class

End Namespace
