' Stand-in for the Infragistics UltraGrid (Infragistics.Win.UltraWinGrid), not available here, built on
' a DataGridView: the bound rows with the columns' captions, widths, formats, value lists and hidden
' state; the active row and the row and cell events; sorting on a header click; filtering through the
' filter row or the header menu; grouping through the header menu with the group-by box; the sum footer
' and the group rows' summaries; row colours.
Namespace Infragistics.Win.UltraWinGrid

    Public Class UltraGrid
        Inherits UltraGridBase

        Public Event InitializeRow As EventHandler(Of InitializeRowEventArgs)
        Public Event AfterRowActivate As EventHandler
        Public Event BeforeRowDeactivate As CancelEventHandler
        Public Event DoubleClickRow As EventHandler(Of DoubleClickRowEventArgs)
        Public Event ClickCell As EventHandler(Of ClickCellEventArgs)
        Public Event AfterColPosChanged As EventHandler(Of AfterColPosChangedEventArgs)
        Public Event SummaryValueChanged As EventHandler(Of SummaryValueChangedEventArgs)
        Public Event BeforeRowFilterChanged As EventHandler(Of BeforeRowFilterChangedEventArgs)
        Public Event AfterRowFilterChanged As EventHandler(Of AfterRowFilterChangedEventArgs)
        Public Event AfterSortChange As EventHandler(Of BandEventArgs)

        Private Enum EntryKind
            Data
            Group
            Filter
            Summary
        End Enum

        ''' <summary>A line of the view: a data, group-by, filter or summary row.</summary>
        Private Class ViewEntry
            Public Kind As EntryKind
            Public Row As UltraGridRow
            Public Depth As Integer
        End Class

        Private ReadOnly _view As New GridView()
        Private ReadOnly _groupBox As New FlowLayoutPanel()
        Private ReadOnly _entries As New List(Of ViewEntry)
        Private _activeRow As UltraGridRow
        Private _syncing As Boolean
        Private _syncPending As Boolean
        Private _dragColumn As UltraGridColumn

        ''' <summary>A DataGridView that paints without flicker.</summary>
        Private Class GridView
            Inherits DataGridView
            Public Sub New()
                DoubleBuffered = True
            End Sub
        End Class

        Public Sub New()
            _view.Dock = DockStyle.Fill
            _view.AllowUserToAddRows = False
            _view.AllowUserToDeleteRows = False
            _view.AllowUserToResizeRows = False
            _view.AutoGenerateColumns = False
            _view.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            _view.MultiSelect = False
            _view.BackgroundColor = SystemColors.Window
            _view.RowHeadersWidth = 24
            _view.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            _groupBox.Dock = DockStyle.Top
            _groupBox.Height = 30
            _groupBox.Padding = New Padding(4)
            _groupBox.BackColor = SystemColors.ControlDark
            Controls.Add(_view)
            Controls.Add(_groupBox)
            AddHandler _view.CurrentCellChanged, AddressOf View_CurrentCellChanged
            AddHandler _view.CellClick, AddressOf View_CellClick
            AddHandler _view.CellDoubleClick, AddressOf View_CellDoubleClick
            AddHandler _view.ColumnHeaderMouseClick, AddressOf View_ColumnHeaderMouseClick
            AddHandler _view.CellBeginEdit, AddressOf View_CellBeginEdit
            AddHandler _view.CellValueChanged, AddressOf View_CellValueChanged
            AddHandler _view.CurrentCellDirtyStateChanged, AddressOf View_CurrentCellDirtyStateChanged
            AddHandler _view.ColumnWidthChanged, AddressOf View_ColumnWidthChanged
            AddHandler _view.ColumnDisplayIndexChanged, AddressOf View_ColumnDisplayIndexChanged
            AddHandler _view.CellPainting, AddressOf View_CellPainting
            AddHandler _view.RowPostPaint, AddressOf View_RowPostPaint
            AddHandler _view.DataError, Sub(s, e) e.ThrowException = False
            AddHandler _view.CellMouseDown, Sub(s, e) _dragColumn = If(e.RowIndex = -1 AndAlso e.Button = MouseButtons.Left, ColumnAt(e.ColumnIndex), Nothing)
            ' A clicked cell takes the keys: Mono raises Enter but leaves the focus where it was when the view is clicked after
            ' it was shown again (its container still names it active).
            AddHandler _view.CellMouseDown, Sub(s, e) If Not _view.Focused Then _view.Focus()
            AddHandler _view.MouseUp, Sub(s, e) _dragColumn = Nothing
            AddHandler _view.MouseMove, AddressOf View_MouseMove
            _groupBox.AllowDrop = True
            AddHandler _groupBox.DragOver, Sub(s, e) e.Effect = If(e.Data.GetDataPresent(GetType(UltraGridColumn)), DragDropEffects.Move, DragDropEffects.None)
            AddHandler _groupBox.DragDrop, Sub(s, e) SortBy(DirectCast(e.Data.GetData(GetType(UltraGridColumn)), UltraGridColumn), False, True)
        End Sub

        ''' <summary>The row the user or the code made active (data, group-by or filter row).</summary>
        Public Property ActiveRow As UltraGridRow
            Get
                Return _activeRow
            End Get
            Set(value As UltraGridRow)
                SetActiveRow(value)
            End Set
        End Property

        Public Function GetRow(child As ChildRow) As UltraGridRow
            If Rows.Count = 0 Then Return Nothing
            Return If(child = ChildRow.First, Rows(0), Rows(Rows.Count - 1))
        End Function

        Private Function SetActiveRow(value As UltraGridRow) As Boolean
            If value Is _activeRow Then Return True
            If _activeRow IsNot Nothing Then
                Dim ce As New CancelEventArgs()
                RaiseEvent BeforeRowDeactivate(Me, ce)
                If ce.Cancel Then
                    SelectEntryOf(_activeRow)
                    Return False
                End If
            End If
            _activeRow = value
            If value IsNot Nothing Then
                Dim p = TryCast(value.ParentRow, UltraGridGroupByRow)
                While p IsNot Nothing
                    If Not p.IsExpanded Then p.ExpandedCore = True : _syncPending = True
                    p = TryCast(p.ParentRow, UltraGridGroupByRow)
                End While
                If _syncPending Then SyncView()
            End If
            SelectEntryOf(value)
            If value IsNot Nothing Then RaiseEvent AfterRowActivate(Me, EventArgs.Empty)
            Return True
        End Function

        Private Sub SelectEntryOf(row As UltraGridRow)
            Dim i = _entries.FindIndex(Function(en) en.Row Is row AndAlso en.Kind <> EntryKind.Summary)
            Dim was = _syncing
            _syncing = True
            Try
                If i < 0 OrElse _view.Columns.Count = 0 OrElse i >= _view.Rows.Count Then
                    _view.CurrentCell = Nothing
                ElseIf _view.CurrentCell Is Nothing OrElse _view.CurrentCell.RowIndex <> i Then
                    _view.CurrentCell = _view.Rows(i).Cells(_view.Columns.Cast(Of DataGridViewColumn)().OrderBy(Function(c) c.DisplayIndex).First().Index)
                End If
            Catch ex As InvalidOperationException
            Finally
                _syncing = was
            End Try
        End Sub

        Friend Overrides Sub OnRowsLoaded()
            If _activeRow IsNot Nothing AndAlso Not (TypeOf _activeRow Is UltraGridFilterRow) AndAlso Not DataRows.Contains(_activeRow) Then _activeRow = Nothing
            OnLayoutChanged()
        End Sub

        Friend Overrides Sub OnRowInitialized(row As UltraGridRow)
            RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(row, False))
        End Sub

        Friend Overrides Sub OnSummaryValuesChanged(values As List(Of SummaryValue))
            For Each v In values
                RaiseEvent SummaryValueChanged(Me, New SummaryValueChangedEventArgs(v))
            Next
        End Sub

        Friend Overrides Function OnBeforeRowFilterChanged(col As UltraGridColumn) As Boolean
            Dim e As New BeforeRowFilterChangedEventArgs(col)
            RaiseEvent BeforeRowFilterChanged(Me, e)
            Return Not e.Cancel
        End Function

        Friend Overrides Sub OnAfterRowFilterChanged(col As UltraGridColumn)
            RaiseEvent AfterRowFilterChanged(Me, New AfterRowFilterChangedEventArgs(col))
        End Sub

        Friend Overrides Sub OnAfterSortChange(band As UltraGridBand)
            RaiseEvent AfterSortChange(Me, New BandEventArgs(band))
        End Sub

        ''' <summary>Shows the change when the window is idle, once for many changes.</summary>
        Friend Overrides Sub OnLayoutChanged()
            If _syncPending Then Return
            _syncPending = True
            If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf SyncView))
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            If _syncPending Then BeginInvoke(New MethodInvoker(AddressOf SyncView))
        End Sub

        ''' <summary>Moved or removed, the view binds again and moves its current cell: no row is activated or deactivated by that.</summary>
        Protected Overrides Sub OnBindingContextChanged(e As EventArgs)
            Dim was = _syncing
            _syncing = True
            Try
                MyBase.OnBindingContextChanged(e)
            Finally
                _syncing = was
            End Try
            SelectEntryOf(_activeRow)
        End Sub

        Private ReadOnly Property ShowFilterRow As Boolean
            Get
                Return DisplayLayout.Override.FilterUIType = FilterUIType.FilterRow AndAlso DisplayLayout.Override.AllowRowFiltering <> DefaultableBoolean.False
            End Get
        End Property

        Private ReadOnly Property ShowFooter As Boolean
            Get
                Dim a = DisplayLayout.Override.SummaryDisplayArea
                Return DisplayLayout.Bands(0).Summaries.Count > 0 AndAlso
                    (a And (SummaryDisplayAreas.Bottom Or SummaryDisplayAreas.BottomFixed Or SummaryDisplayAreas.Default)) <> 0
            End Get
        End Property

        ''' <summary>Builds the view again from the layout and the row tree.</summary>
        Private Sub SyncView()
            _syncPending = False
            If _view.IsCurrentCellInEditMode Then _view.EndEdit()
            _syncing = True
            Try
                Dim band = DisplayLayout.Bands(0)
                FillGroupBox(band)
                Dim firstShown = _view.FirstDisplayedScrollingRowIndex
                _view.Rows.Clear()
                _view.Columns.Clear()
                _view.ColumnHeadersVisible = band.ColHeadersVisible
                _view.RowHeadersVisible = DisplayLayout.Override.RowSelectors <> DefaultableBoolean.False
                _view.AllowUserToOrderColumns = DisplayLayout.Override.AllowColMoving <> AllowColMoving.NotAllowed
                Dim cols = band.VisibleColumns()
                For Each col In cols
                    Dim dc As DataGridViewColumn
                    If col.DataType Is GetType(Boolean) AndAlso col.ValueList Is Nothing Then
                        dc = New DataGridViewCheckBoxColumn()
                    Else
                        dc = New DataGridViewTextBoxColumn()
                        If col.ValueList Is Nothing Then dc.DefaultCellStyle.Format = col.Format
                    End If
                    dc.Name = col.Key
                    dc.HeaderText = col.Header.Caption
                    dc.Width = Math.Max(col.Width, 5)
                    dc.Tag = col
                    dc.SortMode = DataGridViewColumnSortMode.Programmatic
                    If col.HasCellAppearance AndAlso col.CellAppearance.TextHAlign <> HAlign.Default Then dc.DefaultCellStyle.Alignment = ToAlignment(col.CellAppearance.TextHAlign)
                    If col.Header.HasAppearance AndAlso col.Header.Appearance.TextHAlign <> HAlign.Default Then dc.HeaderCell.Style.Alignment = ToAlignment(col.Header.Appearance.TextHAlign)
                    If band.SortedColumns.Contains(col) OrElse band.GroupByColumns.Contains(col) Then
                        dc.HeaderCell.SortGlyphDirection = If(col.SortDescending, SortOrder.Descending, SortOrder.Ascending)
                    End If
                    _view.Columns.Add(dc)
                Next

                _entries.Clear()
                If ShowFilterRow Then _entries.Add(New ViewEntry With {.Kind = EntryKind.Filter, .Row = FilterRow})
                AddEntries(Rows, 0)
                If ShowFooter Then _entries.Add(New ViewEntry With {.Kind = EntryKind.Summary})

                Dim lines As New List(Of DataGridViewRow)
                For Each en In _entries
                    Dim gr As New DataGridViewRow()
                    gr.CreateCells(_view)
                    For i = 0 To cols.Count - 1
                        gr.Cells(i).Value = CellValue(en, cols(i))
                    Next
                    Select Case en.Kind
                        Case EntryKind.Data
                            If en.Row.HasAppearance Then
                                Dim ap = en.Row.Appearance
                                If Not ap.BackColor.IsEmpty Then gr.DefaultCellStyle.BackColor = ap.BackColor
                                If Not ap.ForeColor.IsEmpty Then gr.DefaultCellStyle.ForeColor = ap.ForeColor
                                If ap.FontData.Bold <> DefaultableBoolean.Default Then gr.DefaultCellStyle.Font = ap.FontData.ApplyTo(Font)
                            End If
                        Case EntryKind.Filter
                            gr.DefaultCellStyle.BackColor = Color.LightYellow
                        Case EntryKind.Summary
                            gr.DefaultCellStyle.BackColor = SystemColors.Control
                            gr.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            gr.DefaultCellStyle.Font = New Font(Font, FontStyle.Bold)
                        Case EntryKind.Group
                            gr.DefaultCellStyle.BackColor = SystemColors.ControlLight
                    End Select
                    gr.Tag = en
                    lines.Add(gr)
                Next
                _view.Rows.AddRange(lines.ToArray())
                If firstShown > 0 AndAlso firstShown < _view.Rows.Count Then _view.FirstDisplayedScrollingRowIndex = firstShown
            Finally
                _syncing = False
            End Try
            SelectEntryOf(_activeRow)
        End Sub

        Private Sub AddEntries(rows As RowsCollection, depth As Integer)
            For Each r In rows.Items
                If r.IsFilteredOut Then Continue For
                Dim g = TryCast(r, UltraGridGroupByRow)
                If g Is Nothing Then
                    _entries.Add(New ViewEntry With {.Kind = EntryKind.Data, .Row = r, .Depth = depth})
                Else
                    _entries.Add(New ViewEntry With {.Kind = EntryKind.Group, .Row = g, .Depth = depth})
                    If g.IsExpanded Then AddEntries(g.Rows, depth + 1)
                End If
            Next
        End Sub

        Private Function CellValue(en As ViewEntry, col As UltraGridColumn) As Object
            Dim check = col.DataType Is GetType(Boolean) AndAlso col.ValueList Is Nothing
            Select Case en.Kind
                Case EntryKind.Data
                    Dim v = en.Row.GetValue(col)
                    If check Then Return TypeOf v Is Boolean AndAlso CBool(v)
                    If col.ValueList IsNot Nothing Then Return col.GetText(v)
                    Return v
                Case EntryKind.Filter
                    Return If(check, CObj(False), en.Row.GetValue(col))
                Case EntryKind.Summary
                    If check Then Return False
                    Dim sv = Rows.SummaryValues.FirstOrDefault(Function(s) s.SummarySettings.SourceColumn Is col)
                    Return If(sv Is Nothing, "", sv.Text)
                Case Else
                    Return If(check, CObj(False), "")
            End Select
        End Function

        Private Shared Function ToAlignment(h As HAlign) As DataGridViewContentAlignment
            Select Case h
                Case HAlign.Right : Return DataGridViewContentAlignment.MiddleRight
                Case HAlign.Center : Return DataGridViewContentAlignment.MiddleCenter
                Case Else : Return DataGridViewContentAlignment.MiddleLeft
            End Select
        End Function

        Private Function EntryAt(rowIndex As Integer) As ViewEntry
            If rowIndex < 0 OrElse rowIndex >= _view.Rows.Count Then Return Nothing
            Return TryCast(_view.Rows(rowIndex).Tag, ViewEntry)
        End Function

        Private Function ColumnAt(columnIndex As Integer) As UltraGridColumn
            If columnIndex < 0 OrElse columnIndex >= _view.Columns.Count Then Return Nothing
            Return TryCast(_view.Columns(columnIndex).Tag, UltraGridColumn)
        End Function

        ''' <summary>Shows the group-by box with a button per grouped column (a click ungroups it) or the prompt.</summary>
        Private Sub FillGroupBox(band As UltraGridBand)
            _groupBox.Visible = Not DisplayLayout.GroupByBox.Hidden
            _groupBox.Controls.Clear()
            If band.GroupByColumns.Count = 0 Then
                _groupBox.Controls.Add(New Label With {.Text = DisplayLayout.GroupByBox.Prompt, .AutoSize = True, .ForeColor = SystemColors.GrayText, .BackColor = SystemColors.ControlLightLight, .Padding = New Padding(2)})
            End If
            For Each col In band.GroupByColumns
                Dim c = col
                Dim b As New Button With {.Text = c.Header.Caption & " ×", .AutoSize = True, .FlatStyle = FlatStyle.Flat, .BackColor = SystemColors.Control}
                AddHandler b.Click, Sub(s, e) BeginInvoke(New MethodInvoker(Sub() Ungroup(c)))
                _groupBox.Controls.Add(b)
            Next
        End Sub

        Private Sub View_CurrentCellChanged(sender As Object, e As EventArgs)
            If _syncing OrElse _view.CurrentCell Is Nothing Then Return
            Dim en = EntryAt(_view.CurrentCell.RowIndex)
            If en Is Nothing OrElse en.Kind = EntryKind.Summary OrElse en.Row Is _activeRow Then Return
            Dim target = en.Row
            If Not SetActiveRow(target) Then BeginInvoke(New MethodInvoker(Sub() SelectEntryOf(_activeRow)))
        End Sub

        ''' <summary>A header dragged up out of the grid can be dropped on the group-by box to group by its column.</summary>
        Private Sub View_MouseMove(sender As Object, e As MouseEventArgs)
            If _dragColumn Is Nothing OrElse e.Button <> MouseButtons.Left OrElse e.Y >= 0 OrElse Not _groupBox.Visible Then Return
            Dim col = _dragColumn
            _dragColumn = Nothing
            _view.DoDragDrop(col, DragDropEffects.Move)
        End Sub

        Private Sub View_CellClick(sender As Object, e As DataGridViewCellEventArgs)
            Dim en = EntryAt(e.RowIndex)
            If en Is Nothing Then Return
            Select Case en.Kind
                Case EntryKind.Group
                    Dim g = DirectCast(en.Row, UltraGridGroupByRow)
                    BeginInvoke(New MethodInvoker(Sub() g.IsExpanded = Not g.IsExpanded))
                Case EntryKind.Data, EntryKind.Filter
                    Dim col = ColumnAt(e.ColumnIndex)
                    If col IsNot Nothing Then RaiseEvent ClickCell(Me, New ClickCellEventArgs(en.Row.Cells(col)))
            End Select
        End Sub

        Private Sub View_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
            Dim en = EntryAt(e.RowIndex)
            If en Is Nothing OrElse en.Kind <> EntryKind.Data Then Return
            RaiseEvent DoubleClickRow(Me, New DoubleClickRowEventArgs(en.Row, If(e.ColumnIndex < 0, RowArea.RowSelectorArea, RowArea.Cell)))
        End Sub

        ''' <summary>A left click sorts on the column (again: the other way); a right click opens the
        ''' menu with sorting, grouping and the column's filter.</summary>
        Private Sub View_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs)
            Dim col = ColumnAt(e.ColumnIndex)
            If col Is Nothing Then Return
            Dim band = DisplayLayout.Bands(0)
            If e.Button = MouseButtons.Left Then
                Dim desc = (band.SortedColumns.Contains(col) OrElse band.GroupByColumns.Contains(col)) AndAlso Not col.SortDescending
                BeginInvoke(New MethodInvoker(Sub() SortBy(col, desc, False)))
            ElseIf e.Button = MouseButtons.Right Then
                HeaderMenu(col).Show(_view, _view.PointToClient(Cursor.Position))
            End If
        End Sub

        Private Function HeaderMenu(col As UltraGridColumn) As ContextMenuStrip
            Dim menu As New ContextMenuStrip()
            Dim strings = Resources.Customizer
            menu.Items.Add("Oplopend sorteren", Nothing, Sub(s, e) SortBy(col, False, False))
            menu.Items.Add("Aflopend sorteren", Nothing, Sub(s, e) SortBy(col, True, False))
            If Not DisplayLayout.GroupByBox.Hidden Then
                If DisplayLayout.Bands(0).GroupByColumns.Contains(col) Then
                    menu.Items.Add("Groepering opheffen", Nothing, Sub(s, e) Ungroup(col))
                Else
                    menu.Items.Add("Groeperen op deze kolom", Nothing, Sub(s, e) SortBy(col, False, True))
                End If
            End If
            If DisplayLayout.Override.AllowRowFiltering <> DefaultableBoolean.False Then
                menu.Items.Add(New ToolStripSeparator())
                menu.Items.Add(strings.GetCustomizedString("RowFilterDropDownAllItem", "(All)"), Nothing, Sub(s, e) ApplyFilter(col, Nothing))
                menu.Items.Add(strings.GetCustomizedString("RowFilterDropDownBlanksItem", "(Blanks)"), Nothing, Sub(s, e) ApplyFilter(col, New ColumnFilter(ColumnFilterKind.Blanks, Nothing)))
                menu.Items.Add(strings.GetCustomizedString("RowFilterDropDownNonBlanksItem", "(NonBlanks)"), Nothing, Sub(s, e) ApplyFilter(col, New ColumnFilter(ColumnFilterKind.NonBlanks, Nothing)))
                Dim values = DataRows.Select(Function(r) r.GetValue(col)).Where(Function(v) v IsNot Nothing AndAlso Not TypeOf v Is DBNull).
                    GroupBy(Function(v) col.GetText(v)).Select(Function(g) g.First()).OrderBy(Function(v) v, Comparer(Of Object).Create(AddressOf CompareValues)).Take(100)
                For Each v In values
                    Dim value = v
                    menu.Items.Add(col.GetText(v), Nothing, Sub(s, e) ApplyFilter(col, New ColumnFilter(ColumnFilterKind.EqualTo, value)))
                Next
            End If
            Return menu
        End Function

        ''' <summary>Only filter cells and cells of columns that allow editing can be edited.</summary>
        Private Sub View_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
            Dim en = EntryAt(e.RowIndex)
            Dim col = ColumnAt(e.ColumnIndex)
            If en Is Nothing OrElse col Is Nothing Then e.Cancel = True : Return
            Dim ov = DisplayLayout.Override
            Select Case en.Kind
                Case EntryKind.Filter
                    e.Cancel = TypeOf _view.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn
                Case EntryKind.Data
                    e.Cancel = col.CellActivation <> Activation.AllowEdit OrElse ov.AllowUpdate = DefaultableBoolean.False OrElse
                        ov.CellClickAction = CellClickAction.RowSelect OrElse col.ValueList IsNot Nothing
                Case Else
                    e.Cancel = True
            End Select
        End Sub

        Private Sub View_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs)
            If TypeOf _view.CurrentCell Is DataGridViewCheckBoxCell Then _view.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Sub

        Private Sub View_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
            If _syncing Then Return
            Dim en = EntryAt(e.RowIndex)
            Dim col = ColumnAt(e.ColumnIndex)
            If en Is Nothing OrElse col Is Nothing Then Return
            Dim v = _view.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            If en.Kind = EntryKind.Filter Then
                BeginInvoke(New MethodInvoker(Sub() en.Row.SetValue(col, v)))
            ElseIf en.Kind = EntryKind.Data Then
                en.Row.SetValue(col, v)
            End If
        End Sub

        ''' <summary>A width the user drags is kept and reported as AfterColPosChanged.</summary>
        Private Sub View_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs)
            If _syncing Then Return
            Dim col = TryCast(e.Column.Tag, UltraGridColumn)
            If col Is Nothing Then Return
            col.SetWidthCore(e.Column.Width)
            RaiseEvent AfterColPosChanged(Me, New AfterColPosChangedEventArgs({col.Header}))
        End Sub

        Private Sub View_ColumnDisplayIndexChanged(sender As Object, e As DataGridViewColumnEventArgs)
            If _syncing Then Return
            Dim col = TryCast(e.Column.Tag, UltraGridColumn)
            If col Is Nothing Then Return
            _syncing = True
            Try
                For Each dc As DataGridViewColumn In _view.Columns
                    Dim c = TryCast(dc.Tag, UltraGridColumn)
                    If c IsNot Nothing Then c.Header.VisiblePosition = dc.DisplayIndex
                Next
            Finally
                _syncing = False
            End Try
            RaiseEvent AfterColPosChanged(Me, New AfterColPosChangedEventArgs({col.Header}))
        End Sub

        Private Sub View_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)
            Dim en = EntryAt(e.RowIndex)
            If en Is Nothing OrElse e.ColumnIndex < 0 Then Return
            If en.Kind = EntryKind.Group OrElse (en.Kind <> EntryKind.Data AndAlso TypeOf _view.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn) Then
                e.PaintBackground(e.ClipBounds, False)
                e.Handled = True
            End If
        End Sub

        ''' <summary>Writes a group-by row's description (with its summaries) across the row.</summary>
        Private Sub View_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs)
            Dim en = EntryAt(e.RowIndex)
            If en Is Nothing OrElse en.Kind <> EntryKind.Group Then Return
            Dim g = DirectCast(en.Row, UltraGridGroupByRow)
            Dim text = If((DisplayLayout.Override.SummaryDisplayArea And SummaryDisplayAreas.InGroupByRows) <> 0, g.DescriptionWithSummaries, g.Description)
            Dim left = e.RowBounds.Left + If(_view.RowHeadersVisible, _view.RowHeadersWidth, 0) + 4 + en.Depth * 16
            Dim r As New Rectangle(left, e.RowBounds.Top, Math.Max(0, e.RowBounds.Right - left), e.RowBounds.Height)
            TextRenderer.DrawText(e.Graphics, If(g.IsExpanded, "▼ ", "► ") & text, New Font(Font, FontStyle.Bold), r, SystemColors.ControlText,
                                  TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
        End Sub

        ''' <summary>The visible columns and the lines that show, for printing and export.</summary>
        Friend Function ShownColumns() As List(Of UltraGridColumn)
            Return DisplayLayout.Bands(0).VisibleColumns()
        End Function
    End Class

End Namespace
