' Stand-in for the Infragistics UltraCombo (Infragistics.Win.UltraWinGrid), not available here: a text
' box with a drop-down list of the bound rows (DataTable, DataView, UltraDataSource or a list of
' objects) showing the visible columns; ValueMember / DisplayMember, Value, Text, SelectedRow,
' LimitToList with ItemNotInList, BeforeDropDown and ValueChanged.
Namespace Infragistics.Win.UltraWinGrid

    Public Class UltraCombo
        Inherits UltraGridBase

        Public Event ValueChanged As EventHandler
        Public Event BeforeDropDown As CancelEventHandler
        Public Event ItemNotInList As EventHandler(Of Infragistics.Win.UltraWinEditors.ValidationErrorEventArgs)

        Private ReadOnly _textBox As New TextBox()
        Private ReadOnly _button As New Button()
        Private ReadOnly _checkedListSettings As New CheckedListSettings()
        Private _dropDown As ListDropDown
        Private _list As DataGridView
        Private _value As Object
        Private _lastValidValue As Object
        Private _selectedRow As UltraGridRow
        Private _displayMember As String = ""
        Private _valueMember As String = ""
        Private _settingText As Boolean
        Private _buttonStyle As ButtonDisplayStyle

        Public Sub New()
            _textBox.Dock = DockStyle.Fill
            _textBox.BorderStyle = BorderStyle.FixedSingle
            _button.Dock = DockStyle.Right
            _button.Width = 18
            _button.Text = "▾"
            _button.FlatStyle = FlatStyle.Flat
            _button.TabStop = False
            Controls.Add(_textBox)
            Controls.Add(_button)
            Size = New Size(150, 22)
            AddHandler _textBox.TextChanged, AddressOf TextBox_TextChanged
            AddHandler _textBox.KeyDown, AddressOf TextBox_KeyDown
            AddHandler _button.Click, Sub(s, e) ToggleDropdown()
            AddHandler _textBox.GotFocus, Sub(s, e) OnGotFocus(e)
        End Sub

        Public Property DisplayMember As String
            Get
                Return _displayMember
            End Get
            Set(value As String)
                _displayMember = If(value, "")
                ShowValue()
            End Set
        End Property

        Public Property ValueMember As String
            Get
                Return _valueMember
            End Get
            Set(value As String)
                _valueMember = If(value, "")
                _selectedRow = FindRowByValue(_value)
                ShowValue()
            End Set
        End Property

        Public Property LimitToList As Boolean
        Public Property AllowNull As DefaultableBoolean
        Public Property StyleSetName As String

        Public Property DropDownButtonDisplayStyle As ButtonDisplayStyle
            Get
                Return _buttonStyle
            End Get
            Set(value As ButtonDisplayStyle)
                _buttonStyle = value
                _button.Visible = value <> ButtonDisplayStyle.Never
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return _textBox.ReadOnly
            End Get
            Set(value As Boolean)
                _textBox.ReadOnly = value
                _button.Enabled = Not value
            End Set
        End Property

        Public ReadOnly Property CheckedListSettings As CheckedListSettings
            Get
                Return _checkedListSettings
            End Get
        End Property

        ''' <summary>The row whose value the combo holds, or Nothing when the text is not in the list.</summary>
        Public ReadOnly Property SelectedRow As UltraGridRow
            Get
                Return _selectedRow
            End Get
        End Property

        Public ReadOnly Property IsDroppedDown As Boolean
            Get
                Return _dropDown IsNot Nothing AndAlso _dropDown.Visible
            End Get
        End Property

        ''' <summary>The ValueMember value of the chosen row; typed text that is in no row is the value itself.</summary>
        Public Property Value As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                _selectedRow = FindRowByValue(value)
                SetValueCore(value)
                ShowValue()
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return _textBox.Text
            End Get
            Set(value As String)
                _textBox.Text = value
            End Set
        End Property

        ''' <summary>Whether the text is the display text of a row of the list.</summary>
        Public Function IsItemInList() As Boolean
            Return _selectedRow IsNot Nothing
        End Function

        Public Sub ToggleDropdown()
            If IsDroppedDown Then
                _dropDown.Dismiss()
            ElseIf Not [ReadOnly] Then
                ShowDropDown()
            End If
        End Sub

        Private Function ValueColumn() As UltraGridColumn
            Dim cols = DisplayLayout.Bands(0).Columns
            If _valueMember.Length > 0 Then Return cols(_valueMember)
            Return If(cols.Count > 0, cols(0), Nothing)
        End Function

        Private Function DisplayColumn() As UltraGridColumn
            Dim cols = DisplayLayout.Bands(0).Columns
            If _displayMember.Length > 0 AndAlso cols(_displayMember) IsNot Nothing Then Return cols(_displayMember)
            Return ValueColumn()
        End Function

        Private Function RowText(row As UltraGridRow) As String
            Dim col = DisplayColumn()
            If col Is Nothing Then Return ""
            Dim v = row.GetValue(col)
            Return If(v Is Nothing OrElse TypeOf v Is DBNull, "", v.ToString())
        End Function

        Private Function FindRowByValue(value As Object) As UltraGridRow
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return Nothing
            Dim col = ValueColumn()
            If col Is Nothing Then Return Nothing
            Return DataRows.Find(Function(r) SameValue(r.GetValue(col), value))
        End Function

        Private Shared Function SameValue(a As Object, b As Object) As Boolean
            If a Is Nothing OrElse TypeOf a Is DBNull Then Return False
            Return Object.Equals(a, b) OrElse String.Equals(a.ToString(), b.ToString(), StringComparison.Ordinal) OrElse
                (TypeOf b IsNot String AndAlso CompareValues(a, b) = 0)
        End Function

        ''' <summary>A DBNull value clears the combo: its Value is then Nothing, as when the text is emptied.</summary>
        Private Sub SetValueCore(value As Object)
            If TypeOf value Is DBNull Then value = Nothing
            If _selectedRow IsNot Nothing OrElse value Is Nothing OrElse TypeOf value Is DBNull Then _lastValidValue = value
            If Object.Equals(_value, value) Then Return
            _value = value
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Shows the chosen row's display text, or the value itself when no row has it.</summary>
        Private Sub ShowValue()
            _settingText = True
            Try
                If _selectedRow IsNot Nothing Then
                    _textBox.Text = RowText(_selectedRow)
                ElseIf _value Is Nothing OrElse TypeOf _value Is DBNull Then
                    _textBox.Text = ""
                Else
                    _textBox.Text = _value.ToString()
                End If
            Finally
                _settingText = False
            End Try
        End Sub

        Friend Overrides Sub OnRowsLoaded()
            _selectedRow = FindRowByValue(_value)
            ShowValue()
        End Sub

        Private Sub TextBox_TextChanged(sender As Object, e As EventArgs)
            If _settingText Then Return
            Dim text = _textBox.Text
            _selectedRow = DataRows.Find(Function(r) String.Equals(RowText(r), text, StringComparison.CurrentCultureIgnoreCase))
            If _selectedRow IsNot Nothing Then
                SetValueCore(_selectedRow.GetValue(ValueColumn()))
            Else
                SetValueCore(If(text.Length = 0, Nothing, text))
            End If
            OnTextChanged(e)
        End Sub

        Private Sub TextBox_KeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode = Keys.Down AndAlso e.Alt OrElse e.KeyCode = Keys.F4 Then
                ToggleDropdown()
                e.Handled = True
            End If
        End Sub

        ''' <summary>With LimitToList, text that is in no row raises ItemNotInList; focus stays unless the handler lets it go.</summary>
        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            If LimitToList AndAlso _textBox.Text.Length > 0 AndAlso _selectedRow Is Nothing Then
                Dim args As New Infragistics.Win.UltraWinEditors.ValidationErrorEventArgs(_textBox.Text, _lastValidValue)
                RaiseEvent ItemNotInList(Me, args)
                If args.RetainFocus Then e.Cancel = True
            End If
            MyBase.OnValidating(e)
        End Sub

        ''' <summary>Drops down the rows with the visible columns, after BeforeDropDown (which may cancel).</summary>
        Private Sub ShowDropDown()
            Dim ce As New CancelEventArgs()
            RaiseEvent BeforeDropDown(Me, ce)
            If ce.Cancel Then Return
            Dim band = DisplayLayout.Bands(0)
            Dim cols = band.VisibleColumns()
            If _dropDown Is Nothing Then MakeDropDown()
            _list.Rows.Clear()
            _list.Columns.Clear()
            _list.ColumnHeadersVisible = band.ColHeadersVisible
            For Each col In cols
                Dim dc As New DataGridViewTextBoxColumn With {.Name = col.Key, .HeaderText = col.Header.Caption, .Width = Math.Max(col.Width, 5), .Tag = col}
                _list.Columns.Add(dc)
            Next
            Dim lines As New List(Of DataGridViewRow)
            For Each r In DataRows
                Dim gr As New DataGridViewRow()
                gr.CreateCells(_list)
                For i = 0 To cols.Count - 1
                    gr.Cells(i).Value = cols(i).GetText(r.GetValue(cols(i)))
                Next
                gr.Tag = r
                lines.Add(gr)
            Next
            _list.Rows.AddRange(lines.ToArray())
            Dim width = Math.Max(Me.Width, cols.Sum(Function(c) Math.Max(c.Width, 5)) + SystemInformation.VerticalScrollBarWidth + 4)
            Dim height = Math.Min(300, If(_list.ColumnHeadersVisible, _list.ColumnHeadersHeight, 0) + Math.Max(1, lines.Count) * _list.RowTemplate.Height + 4)
            _list.Size = New Size(width, height)
            _dropDown.Items(0).Size = _list.Size
            _dropDown.Show(PointToScreen(New Point(0, Height)))
            Dim i0 = If(_selectedRow Is Nothing, -1, DataRows.IndexOf(_selectedRow))
            If i0 >= 0 AndAlso cols.Count > 0 Then _list.CurrentCell = _list.Rows(i0).Cells(0) Else _list.CurrentCell = Nothing
            _list.Focus()
        End Sub

        ''' <summary>Makes the combo's one drop-down and list, which stay while the combo does and are disposed with it.</summary>
        Private Sub MakeDropDown()
            _list = New DataGridView With {.ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
                .AllowUserToResizeRows = False, .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
                .MultiSelect = False, .BackgroundColor = SystemColors.Window, .BorderStyle = BorderStyle.None, .AutoGenerateColumns = False}
            AddHandler _list.CellClick, Sub(s, e) If e.RowIndex >= 0 Then Choose(DirectCast(_list.Rows(e.RowIndex).Tag, UltraGridRow))
            Dim host As New ToolStripControlHost(_list) With {.Margin = Padding.Empty, .Padding = Padding.Empty, .AutoSize = False, .ControlAlign = ContentAlignment.TopLeft}
            ' Mono's host disposes its list from its finalizer too, when the list may be finalized already: the combo disposes both.
            GC.SuppressFinalize(host)
            _dropDown = New ListDropDown(Me)
            _dropDown.Items.Add(host)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _dropDown IsNot Nothing Then _dropDown.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        Private Sub Choose(row As UltraGridRow)
            _selectedRow = row
            SetValueCore(row.GetValue(ValueColumn()))
            ShowValue()
            If _dropDown IsNot Nothing Then _dropDown.Dismiss()
        End Sub

        ''' <summary>The drop-down has the keyboard while it is open: Enter chooses the list's current row, the
        ''' arrow keys move in the list, Escape closes it. It is closed as Escape closes it, which gives the keyboard
        ''' back (Mono's Close alone leaves it with the closed drop-down).</summary>
        Private Class ListDropDown
            Inherits ToolStripDropDown
            Private ReadOnly _combo As UltraCombo

            Public Sub New(combo As UltraCombo)
                _combo = combo
                Padding = Padding.Empty
            End Sub

            Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
                Select Case keyData
                    Case Keys.Enter
                        If _combo._list.CurrentRow Is Nothing Then Dismiss() Else _combo.Choose(DirectCast(_combo._list.CurrentRow.Tag, UltraGridRow))
                        Return True
                    Case Keys.Down
                        ' With no row current, the first Down marks the first row.
                        If _combo._list.CurrentRow IsNot Nothing OrElse _combo._list.RowCount = 0 Then Return False
                        _combo._list.CurrentCell = _combo._list.Rows(0).Cells(0)
                        Return True
                    Case Keys.Up, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End
                        Return False
                End Select
                Return MyBase.ProcessDialogKey(keyData)
            End Function

            ' However it is closed, the typed keys go to the combo's text box again.
            Protected Overrides Sub OnClosed(e As ToolStripDropDownClosedEventArgs)
                MyBase.OnClosed(e)
                _combo._textBox.Focus()
            End Sub

            Public Sub Dismiss()
                If Visible AndAlso Not MyBase.ProcessDialogKey(Keys.Escape) Then Close()
            End Sub
        End Class
    End Class

End Namespace
