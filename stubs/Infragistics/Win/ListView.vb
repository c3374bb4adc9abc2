' Stand-in for Infragistics.Win.UltraWinListView (not available here), built on the Windows Forms ListView.
Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinListView

    Public Enum UltraListViewStyle
        Details = 0
        List = 1
        Icons = 2
        SmallIcon = 3
        Thumbnails = 4
        Tiles = 5
    End Enum

    Public Enum CheckBoxStyle
        [Default] = 0
        None = 1
        CheckBox = 2
        RadioButton = 3
    End Enum

    Public Class UltraListViewDetailsViewSettings
        Friend Owner As UltraListView
        Private _checkBoxStyle As CheckBoxStyle

        Public Property CheckBoxStyle As CheckBoxStyle
            Get
                Return _checkBoxStyle
            End Get
            Set(value As CheckBoxStyle)
                _checkBoxStyle = value
                Owner.UpdateView()
            End Set
        End Property

        Public Property AllowColumnMoving As Boolean
        Public Property AllowColumnSizing As Boolean
        Public Property AllowColumnSorting As Boolean
        Public Property ColumnsShowSortIndicators As Boolean
    End Class

    Public Class UltraListViewListViewSettings
        Friend Owner As UltraListView
        Private _checkBoxStyle As CheckBoxStyle

        Public Property CheckBoxStyle As CheckBoxStyle
            Get
                Return _checkBoxStyle
            End Get
            Set(value As CheckBoxStyle)
                _checkBoxStyle = value
                Owner.UpdateView()
            End Set
        End Property

        Public Property ImageSize As Size
        Public Property MultiColumn As Boolean = True
    End Class

    Public Class UltraListViewItemSettings
        Public Property AllowEdit As DefaultableBoolean
    End Class

    Public Class UltraListViewMainColumn
        Friend Header As New ColumnHeader() With {.Width = 150}

        Public Property Text As String
            Get
                Return Header.Text
            End Get
            Set(value As String)
                Header.Text = value
            End Set
        End Property
    End Class

    Public Class UltraListViewSubItemColumn
        Friend Header As New ColumnHeader() With {.Width = 120}

        Public Sub New(key As String)
            Me.Key = key
        End Sub

        Public Property Key As String

        Public Property Text As String
            Get
                Return Header.Text
            End Get
            Set(value As String)
                Header.Text = value
            End Set
        End Property
    End Class

    Public Class UltraListViewSubItemColumnsCollection
        Implements IEnumerable
        Private ReadOnly _owner As UltraListView
        Private ReadOnly _columns As New List(Of UltraListViewSubItemColumn)

        Friend Sub New(owner As UltraListView)
            _owner = owner
        End Sub

        Public Sub AddRange(columns As UltraListViewSubItemColumn())
            _columns.AddRange(columns)
            _owner.UpdateColumns()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _columns.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _columns.GetEnumerator()
        End Function
    End Class

    Public Class UltraListViewSubItem
        Friend ReadOnly Shown As New ListViewItem.ListViewSubItem()
        Private _value As Object

        Public Property Value As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                _value = value
                Shown.Text = If(value Is Nothing OrElse TypeOf value Is DBNull, "", value.ToString())
            End Set
        End Property
    End Class

    Public Class UltraListViewSubItemsCollection
        Private ReadOnly _item As UltraListViewItem

        Friend Sub New(item As UltraListViewItem)
            _item = item
        End Sub

        ' Sub-items are made on first use, one per index.
        Default Public ReadOnly Property Item(index As Integer) As UltraListViewSubItem
            Get
                While _item.SubItemList.Count <= index
                    Dim si As New UltraListViewSubItem()
                    _item.SubItemList.Add(si)
                    _item.Shown.SubItems.Add(si.Shown)
                End While
                Return _item.SubItemList(index)
            End Get
        End Property
    End Class

    Public MustInherit Class UltraListViewItemBase
        Friend ReadOnly Shown As New ListViewItem()
        Private _value As Object

        Public Property Value As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                _value = value
                Shown.Text = If(value Is Nothing OrElse TypeOf value Is DBNull, "", value.ToString())
            End Set
        End Property
    End Class

    Public Class UltraListViewItem
        Inherits UltraListViewItemBase
        Private ReadOnly _subItems As UltraListViewSubItemsCollection
        Friend ReadOnly SubItemList As New List(Of UltraListViewSubItem)
        Private _checkState As CheckState

        Public Sub New()
            _subItems = New UltraListViewSubItemsCollection(Me)
            Shown.Tag = Me
        End Sub

        Public Sub New(key As String, subItemValues As Object(), appearance As Appearance)
            Me.New()
            Me.Key = key
            Value = key
            If subItemValues IsNot Nothing Then
                For i = 0 To subItemValues.Length - 1
                    SubItems(i).Value = subItemValues(i)
                Next
            End If
        End Sub

        Public Property Key As String
        Public Property Tag As Object

        Public ReadOnly Property SubItems As UltraListViewSubItemsCollection
            Get
                Return _subItems
            End Get
        End Property

        Public Property CheckState As CheckState
            Get
                If Shown.ListView IsNot Nothing AndAlso Shown.ListView.CheckBoxes Then Return If(Shown.Checked, CheckState.Checked, CheckState.Unchecked)
                Return _checkState
            End Get
            Set(value As CheckState)
                _checkState = value
                Shown.Checked = (value = CheckState.Checked)
            End Set
        End Property
    End Class

    Public Class UltraListViewItemsCollection
        Implements IEnumerable
        Private ReadOnly _owner As UltraListView
        Private ReadOnly _items As New List(Of UltraListViewItem)

        Friend Sub New(owner As UltraListView)
            _owner = owner
        End Sub

        Public Function Add(item As UltraListViewItem) As UltraListViewItem
            _items.Add(item)
            _owner.BaseItems.Add(item.Shown)
            Return item
        End Function

        Public Function Add(key As String, Optional value As Object = Nothing) As UltraListViewItem
            Dim item As New UltraListViewItem() With {.Key = key}
            item.Value = If(value, key)
            Return Add(item)
        End Function

        Public Sub AddRange(items As UltraListViewItem())
            For Each it In items
                Add(it)
            Next
        End Sub

        Public Sub Clear()
            _items.Clear()
            _owner.BaseItems.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UltraListViewItem
            Get
                Return _items(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(key As String) As UltraListViewItem
            Get
                Dim it = _items.Find(Function(x) x.Key = key)
                If it Is Nothing Then Throw New KeyNotFoundException("Item '" & key & "' does not exist.")
                Return it
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.ToList().GetEnumerator()
        End Function
    End Class

    Public Class UltraListViewSelectedItemsCollection
        Implements IEnumerable
        Private ReadOnly _items As List(Of UltraListViewItem)

        Friend Sub New(items As List(Of UltraListViewItem))
            _items = items
        End Sub

        Default Public ReadOnly Property Item(key As String) As UltraListViewItem
            Get
                Dim it = _items.Find(Function(x) x.Key = key)
                If it Is Nothing Then Throw New KeyNotFoundException("Item '" & key & "' is not selected.")
                Return it
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UltraListViewItem
            Get
                Return _items(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class ItemSelectionChangedEventArgs
        Inherits EventArgs
        Public Sub New(selectedItems As UltraListViewSelectedItemsCollection)
            Me.SelectedItems = selectedItems
        End Sub
        Public ReadOnly Property SelectedItems As UltraListViewSelectedItemsCollection
    End Class

    Public Class UltraListView
        Inherits ListView
        Implements ISupportInitialize
        Private ReadOnly _items As UltraListViewItemsCollection
        Private ReadOnly _details As New UltraListViewDetailsViewSettings()
        Private ReadOnly _list As New UltraListViewListViewSettings()
        Private ReadOnly _itemSettings As New UltraListViewItemSettings()
        Private ReadOnly _mainColumn As New UltraListViewMainColumn()
        Private ReadOnly _subItemColumns As UltraListViewSubItemColumnsCollection
        Private _view As UltraListViewStyle = UltraListViewStyle.Details

        Public Shadows Event ItemSelectionChanged(sender As Object, e As ItemSelectionChangedEventArgs)

        Public Sub New()
            _items = New UltraListViewItemsCollection(Me)
            _subItemColumns = New UltraListViewSubItemColumnsCollection(Me)
            _details.Owner = Me
            _list.Owner = Me
            FullRowSelect = True
            UpdateColumns()
            UpdateView()
        End Sub

        Public Shadows ReadOnly Property Items As UltraListViewItemsCollection
            Get
                Return _items
            End Get
        End Property

        Friend ReadOnly Property BaseItems As ListView.ListViewItemCollection
            Get
                Return MyBase.Items
            End Get
        End Property

        Public ReadOnly Property ViewSettingsDetails As UltraListViewDetailsViewSettings
            Get
                Return _details
            End Get
        End Property

        Public ReadOnly Property ViewSettingsList As UltraListViewListViewSettings
            Get
                Return _list
            End Get
        End Property

        Public ReadOnly Property ItemSettings As UltraListViewItemSettings
            Get
                Return _itemSettings
            End Get
        End Property

        Public ReadOnly Property MainColumn As UltraListViewMainColumn
            Get
                Return _mainColumn
            End Get
        End Property

        Public ReadOnly Property SubItemColumns As UltraListViewSubItemColumnsCollection
            Get
                Return _subItemColumns
            End Get
        End Property

        Public Property StyleSetName As String

        Public Shadows Property View As UltraListViewStyle
            Get
                Return _view
            End Get
            Set(value As UltraListViewStyle)
                _view = value
                UpdateView()
            End Set
        End Property

        Friend Sub UpdateColumns()
            Columns.Clear()
            Columns.Add(_mainColumn.Header)
            For Each c As UltraListViewSubItemColumn In _subItemColumns
                Columns.Add(c.Header)
            Next
        End Sub

        Friend Sub UpdateView()
            Select Case _view
                Case UltraListViewStyle.Details
                    MyBase.View = Windows.Forms.View.Details
                    CheckBoxes = _details.CheckBoxStyle = CheckBoxStyle.CheckBox
                Case UltraListViewStyle.Icons, UltraListViewStyle.Thumbnails
                    MyBase.View = Windows.Forms.View.LargeIcon
                    CheckBoxes = _list.CheckBoxStyle = CheckBoxStyle.CheckBox
                Case UltraListViewStyle.Tiles
                    MyBase.View = Windows.Forms.View.Tile
                    CheckBoxes = _list.CheckBoxStyle = CheckBoxStyle.CheckBox
                Case Else
                    MyBase.View = If(_view = UltraListViewStyle.SmallIcon, Windows.Forms.View.SmallIcon, Windows.Forms.View.List)
                    CheckBoxes = _list.CheckBoxStyle = CheckBoxStyle.CheckBox
            End Select
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            Dim selected = SelectedItems.Cast(Of ListViewItem)().Select(Function(i) TryCast(i.Tag, UltraListViewItem)).Where(Function(i) i IsNot Nothing).ToList()
            RaiseEvent ItemSelectionChanged(Me, New ItemSelectionChangedEventArgs(New UltraListViewSelectedItemsCollection(selected)))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
