' Stand-in for Infragistics.Win.UltraWinEditors, Infragistics.Win.UltraWinMaskedEdit, Infragistics.Win.UltraWinProgressBar
' and Infragistics.Win.UltraWinSchedule (not available here), built on Windows Forms.
Imports System.Globalization
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit

Namespace Infragistics.Win.UltraWinMaskedEdit

    Public Enum MaskMode
        Raw = 0
        IncludeLiterals = 1
        IncludePromptChars = 2
        IncludeBoth = 3
        IncludeLiteralsWithPadding = 4
    End Enum

End Namespace

Namespace Infragistics.Win.UltraWinEditors

    Public Enum NumericType
        [Integer] = 0
        [Double] = 1
        [Decimal] = 2
    End Enum

    Public Class ValidationErrorEventArgs
        Inherits EventArgs
        Public Sub New(invalidText As String, lastValidValue As Object)
            Me.InvalidText = invalidText
            Me.LastValidValue = lastValidValue
        End Sub
        Public ReadOnly Property InvalidText As String
        Public ReadOnly Property LastValidValue As Object
        Public Property RetainFocus As Boolean = True
    End Class

    Public Class EditorButton
        Public Property Appearance As Appearance
        Public Property Text As String
        Public Property Key As String
    End Class

    Public Class EditorButtonEventArgs
        Inherits EventArgs
        Public Sub New(button As EditorButton)
            Me.Button = button
        End Sub
        Public ReadOnly Property Button As EditorButton
    End Class

    Public Class EditorButtonsCollection
        Implements IEnumerable
        Private ReadOnly _owner As UltraTextEditor
        Private ReadOnly _buttons As New List(Of EditorButton)

        Friend Sub New(owner As UltraTextEditor)
            _owner = owner
        End Sub

        Public Function Add(button As EditorButton) As EditorButton
            _buttons.Add(button)
            _owner.AddEditorButton(button)
            Return button
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _buttons.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _buttons.GetEnumerator()
        End Function
    End Class

    Friend Module EditorValues
        Public Function IsNull(value As Object) As Boolean
            Return value Is Nothing OrElse TypeOf value Is DBNull
        End Function
    End Module

    ' A text box whose Value is the text, or Nothing while the text is empty (the screens check a required
    ' field with "Value Is Nothing", also after setting it to DBNull).
    Public Class UltraTextEditor
        Inherits TextBox
        Implements ISupportInitialize
        Private _value As Object = DBNull.Value
        Private _settingValue As Boolean
        Private ReadOnly _buttonsRight As EditorButtonsCollection
        Private ReadOnly _appearance As New AppearanceSlot(AddressOf ApplyAppearance)

        Public Event ValueChanged As EventHandler
        Public Event EditorButtonClick(sender As Object, e As EditorButtonEventArgs)

        Public Sub New()
            _buttonsRight = New EditorButtonsCollection(Me)
        End Sub

        Public Property Value As Object
            Get
                If Text.Length = 0 Then Return Nothing
                Return _value
            End Get
            Set(value As Object)
                _settingValue = True
                Try
                    _value = value
                    Dim t = If(IsNull(value), "", value.ToString())
                    If Text <> t Then Text = t
                Finally
                    _settingValue = False
                End Try
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            If Not _settingValue Then
                _value = Text
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End If
        End Sub

        Public Property NullText As String
        Public Property StyleSetName As String

        Public Property Appearance As Appearance
            Get
                Return _appearance.Value
            End Get
            Set(value As Appearance)
                _appearance.Value = value
            End Set
        End Property

        Private Sub ApplyAppearance(a As Appearance)
            a.ApplyTo(Me)
            TextAlign = a.GetHorizontalAlignment(HorizontalAlignment.Left)
        End Sub

        Public ReadOnly Property ButtonsRight As EditorButtonsCollection
            Get
                Return _buttonsRight
            End Get
        End Property

        Friend Sub AddEditorButton(button As EditorButton)
            Dim b As New Button() With {.Dock = DockStyle.Right, .Width = 22, .Text = button.Text, .Cursor = Cursors.Default, .FlatStyle = FlatStyle.Flat}
            b.FlatAppearance.BorderSize = 0
            If button.Appearance IsNot Nothing Then b.Image = button.Appearance.ImageValue
            AddHandler b.Click, Sub() RaiseEvent EditorButtonClick(Me, New EditorButtonEventArgs(button))
            Controls.Add(b)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ' A combo of ValueListItems (or of a bound DataSource); Value is the selected item's DataValue
    ' (or the typed text when that is not in the list), Nothing when nothing is selected and no text typed.
    Public Class UltraComboEditor
        Inherits ComboBox
        Implements ISupportInitialize
        Private ReadOnly _valueList As New ValueList()
        Private _readOnly As Boolean
        Private _lastValidValue As Object = DBNull.Value
        Private _filling As Boolean
        Private _dropDownStyle As DropDownStyle = DropDownStyle.DropDown
        Private _autoCompleteMode As Infragistics.Win.AutoCompleteMode

        Public Event ValueChanged As EventHandler
        Public Event SelectionChanged As EventHandler
        Public Event ItemNotInList(sender As Object, e As ValidationErrorEventArgs)

        Public Sub New()
            AddHandler _valueList.ValueListItems.Changed, AddressOf ItemsChanged
            ' Its own binding context: two combos on one DataSource keep their own selection.
            BindingContext = New BindingContext()
        End Sub

        Public Shadows ReadOnly Property Items As ValueListItemsCollection
            Get
                Return _valueList.ValueListItems
            End Get
        End Property

        Public ReadOnly Property ValueList As ValueList
            Get
                Return _valueList
            End Get
        End Property

        Private Sub ItemsChanged(sender As Object, e As EventArgs)
            If DataSource IsNot Nothing Then Return
            Dim current = Value
            _filling = True
            Try
                MyBase.Items.Clear()
                For Each it As ValueListItem In _valueList.ValueListItems
                    MyBase.Items.Add(it)
                Next
            Finally
                _filling = False
            End Try
            If Not IsNull(current) Then SetValue(current, False)
        End Sub

        Public Property Value As Object
            Get
                Dim index = ItemIndex()
                If index >= 0 Then
                    If DataSource IsNot Nothing Then
                        Return If(String.IsNullOrEmpty(ValueMember), MyBase.Items(index), FilterItemOnProperty(MyBase.Items(index), ValueMember))
                    End If
                    Return DirectCast(MyBase.Items(index), ValueListItem).DataValue
                End If
                If _dropDownStyle <> DropDownStyle.DropDownList AndAlso Text <> "" Then Return Text
                Return Nothing
            End Get
            Set(value As Object)
                SetValue(value, True)
            End Set
        End Property

        ' The item the text stands for: the selected one while the text is its text, else the item with exactly that text
        ' (Mono keeps the selection when the text is typed over, and drops a row chosen with Enter in the open list).
        Private Function ItemIndex() As Integer
            If SelectedIndex >= 0 AndAlso GetItemText(MyBase.Items(SelectedIndex)) = Text Then Return SelectedIndex
            Return FindStringExact(Text)
        End Function

        Private Sub SetValue(value As Object, raise As Boolean)
            Dim index = -1
            If Not IsNull(value) Then
                If DataSource IsNot Nothing Then
                    For i = 0 To MyBase.Items.Count - 1
                        Dim v = If(String.IsNullOrEmpty(ValueMember), MyBase.Items(i), FilterItemOnProperty(MyBase.Items(i), ValueMember))
                        If SameValue(v, value) Then index = i : Exit For
                    Next
                Else
                    Dim it = Items.FindByDataValue(value)
                    If it IsNot Nothing Then index = MyBase.Items.IndexOf(it)
                End If
            End If
            _filling = True
            Try
                SelectedIndex = index
                If index < 0 Then Text = If(IsNull(value) OrElse _dropDownStyle = DropDownStyle.DropDownList, "", value.ToString())
            Finally
                _filling = False
            End Try
            _lastValidValue = Me.Value
            If raise Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        ' Binding a list keeps the value: an item that holds it is selected, any other value stays as the text
        ' (or as nothing); no row is selected by itself (Mono's ComboBox selects the first).
        Public Shadows Property DataSource As Object
            Get
                Return MyBase.DataSource
            End Get
            Set(value As Object)
                KeepValue(Sub() MyBase.DataSource = value)
            End Set
        End Property

        Public Shadows Property ValueMember As String
            Get
                Return MyBase.ValueMember
            End Get
            Set(value As String)
                KeepValue(Sub() MyBase.ValueMember = value)
            End Set
        End Property

        Public Shadows Property DisplayMember As String
            Get
                Return MyBase.DisplayMember
            End Get
            Set(value As String)
                KeepValue(Sub() MyBase.DisplayMember = value)
            End Set
        End Property

        Private Sub KeepValue(bind As Action)
            Dim current = Value
            _filling = True
            Try
                bind()
            Finally
                _filling = False
            End Try
            SetValue(current, False)
        End Sub

        Private Shared Function SameValue(a As Object, b As Object) As Boolean
            If IsNull(a) OrElse IsNull(b) Then Return False
            Return Object.Equals(a, b) OrElse a.ToString() = b.ToString()
        End Function

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            ' Mono moves a bound list's position along, which can't be -1: its first row would be selected again.
            If SelectedIndex >= 0 OrElse DataSource Is Nothing Then MyBase.OnSelectedIndexChanged(e)
            If _filling Then Return
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            ' An emptied box has nothing selected (Mono keeps the selection), so that any item can be picked again.
            If Not _filling AndAlso Text = "" AndAlso SelectedIndex >= 0 Then SelectedIndex = -1
            If Not _filling AndAlso SelectedIndex < 0 AndAlso _dropDownStyle <> DropDownStyle.DropDownList Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            If _readOnly Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub

        ' Read-only stops the user, not the program: the keys and the wheel that choose another item do nothing.
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If _readOnly AndAlso {Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End}.Contains(e.KeyCode) Then
                e.Handled = True
                Return
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            If Not _readOnly Then MyBase.OnMouseWheel(e)
        End Sub

        Protected Overrides Sub OnDropDown(e As EventArgs)
            MyBase.OnDropDown(e)
            If _readOnly Then BeginInvoke(New Action(Sub() DroppedDown = False))
        End Sub

        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            MyBase.OnValidating(e)
            If LimitToList AndAlso Not IsItemInList AndAlso Text <> "" Then
                Dim args As New ValidationErrorEventArgs(Text, _lastValidValue)
                RaiseEvent ItemNotInList(Me, args)
                If args.RetainFocus Then e.Cancel = True
            Else
                _lastValidValue = Value
            End If
        End Sub

        ' True when the text matches an item of the list.
        Public ReadOnly Property IsItemInList As Boolean
            Get
                If SelectedIndex >= 0 Then Return True
                Return FindStringExact(Text) >= 0
            End Get
        End Property

        Public Shadows ReadOnly Property SelectedItem As ValueListItem
            Get
                If SelectedIndex < 0 Then Return Nothing
                Dim it = TryCast(MyBase.SelectedItem, ValueListItem)
                If it IsNot Nothing Then Return it
                Return New ValueListItem(Value, GetItemText(MyBase.SelectedItem)) With {.ListObject = MyBase.SelectedItem}
            End Get
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return _readOnly
            End Get
            Set(value As Boolean)
                _readOnly = value
            End Set
        End Property

        Public Shadows Property DropDownStyle As DropDownStyle
            Get
                Return _dropDownStyle
            End Get
            Set(value As DropDownStyle)
                _dropDownStyle = value
                MyBase.DropDownStyle = If(value = DropDownStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

        Public Shadows Property AutoCompleteMode As Infragistics.Win.AutoCompleteMode
            Get
                Return _autoCompleteMode
            End Get
            Set(value As Infragistics.Win.AutoCompleteMode)
                _autoCompleteMode = value
                Try
                    Select Case value
                        Case Infragistics.Win.AutoCompleteMode.Append : MyBase.AutoCompleteMode = Windows.Forms.AutoCompleteMode.Append
                        Case Infragistics.Win.AutoCompleteMode.Suggest : MyBase.AutoCompleteMode = Windows.Forms.AutoCompleteMode.Suggest
                        Case Infragistics.Win.AutoCompleteMode.SuggestAppend : MyBase.AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
                        Case Else : MyBase.AutoCompleteMode = Windows.Forms.AutoCompleteMode.None
                    End Select
                    If value > Infragistics.Win.AutoCompleteMode.None Then AutoCompleteSource = AutoCompleteSource.ListItems
                Catch ex As NotSupportedException
                End Try
            End Set
        End Property

        Public Property AutoSuggestFilterMode As AutoSuggestFilterMode
        Public Property DropDownButtonDisplayStyle As ButtonDisplayStyle
        Public Property LimitToList As Boolean
        Public Property Nullable As Boolean = True
        Public Property StyleSetName As String
        Public Property StyleLibraryName As String

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class UltraCheckEditor
        Inherits CheckBox
        Implements ISupportInitialize

        Public Event AfterCheckStateChanged As EventHandler

        ' Also when the program sets Checked: Mono's CheckBox raises CheckStateChanged for clicks only.
        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            MyBase.OnCheckedChanged(e)
            RaiseEvent AfterCheckStateChanged(Me, e)
        End Sub

        Public Property BackColorInternal As Color
            Get
                Return BackColor
            End Get
            Set(value As Color)
                BackColor = value
            End Set
        End Property

        Public Property UseOsThemes As DefaultableBoolean
        Public Property StyleSetName As String

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ' The shared part of the numeric and currency editors: a text box that accepts a number, shows it
    ' with the decimals of MaskInput ("nnnnn.nn", "{double:2.2}", "{currency:7.2}") and gives it as Value
    ' (Integer, Double or Decimal; DBNull when empty, except for the numeric editor: see KeepsLastValue).
    ' No ValueChanged is raised between BeginInit and EndInit.
    Public MustInherit Class UltraNumericEditorBase
        Inherits TextBox
        Implements ISupportInitialize
        Private _maskInput As String = ""
        Private _settingValue As Boolean
        Private _lastValue As Object = DBNull.Value
        Private _initializing As Boolean

        Public Event ValueChanged As EventHandler

        Protected Sub New()
            TextAlign = HorizontalAlignment.Right
        End Sub

        Public Property MaskInput As String
            Get
                Return _maskInput
            End Get
            Set(value As String)
                _maskInput = If(value, "")
                If Not IsNull(_lastValue) Then ShowValue(_lastValue)
            End Set
        End Property

        Public Property MaskDisplayMode As MaskMode
        Public Property PromptChar As Char
        Public Property StyleSetName As String
        Public Property MinValue As Object
        Public Property MaxValue As Object

        Protected Overridable ReadOnly Property IsCurrency As Boolean
            Get
                Return False
            End Get
        End Property

        ' True when an emptied editor keeps its last valid value (0 when it never had one) instead of DBNull.
        Protected Overridable ReadOnly Property KeepsLastValue As Boolean
            Get
                Return False
            End Get
        End Property

        Protected Overridable ReadOnly Property ValueType As NumericType
            Get
                Return If(IsCurrency, NumericType.Decimal, NumericType.Double)
            End Get
        End Property

        ' The number of decimals the mask allows.
        Protected ReadOnly Property Decimals As Integer
            Get
                Dim m = System.Text.RegularExpressions.Regex.Match(_maskInput, "\{\w+:\d+\.(\d+)\}")
                If m.Success Then Return CInt(m.Groups(1).Value)
                Dim dot = _maskInput.IndexOf("."c)
                If dot >= 0 Then Return _maskInput.Length - dot - 1
                If _maskInput.Length > 0 Then Return 0
                Return If(ValueType = NumericType.Integer, 0, -1)
            End Get
        End Property

        Public Property Value As Object
            Get
                Dim t = Text.Trim()
                If IsCurrency Then t = t.Replace(CultureInfo.CurrentCulture.NumberFormat.CurrencySymbol, "").Trim()
                If t = "" AndAlso Not KeepsLastValue Then Return DBNull.Value
                Dim d As Decimal
                If t = "" OrElse Not Decimal.TryParse(t, NumberStyles.Number Or NumberStyles.AllowCurrencySymbol, CultureInfo.CurrentCulture, d) Then
                    ' Without a last valid value the numeric editor gives 0 (d is 0 here).
                    If Not (KeepsLastValue AndAlso IsNull(_lastValue)) Then Return _lastValue
                End If
                Select Case ValueType
                    Case NumericType.Integer : Return CInt(Math.Round(d))
                    Case NumericType.Decimal : Return d
                    Case Else : Return CDbl(d)
                End Select
            End Get
            Set(value As Object)
                _settingValue = True
                Try
                    ShowValue(value)
                Finally
                    _settingValue = False
                End Try
                ' Set to DBNull or Nothing, the numeric editor shows nothing and gives 0.
                If IsNull(value) Then _lastValue = DBNull.Value
                _lastValue = Me.Value
                If Not _initializing Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Private Sub ShowValue(value As Object)
            If IsNull(value) OrElse value.ToString() = "" Then
                Text = ""
                Return
            End If
            Dim d = Convert.ToDecimal(value, CultureInfo.CurrentCulture)
            Dim n = Decimals
            Text = If(n < 0, d.ToString(CultureInfo.CurrentCulture), d.ToString(If(IsCurrency, "C", "F") & n.ToString(), CultureInfo.CurrentCulture))
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            Dim sep = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
            If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> "-"c _
                AndAlso Not (Decimals <> 0 AndAlso (sep.Contains(e.KeyChar) OrElse e.KeyChar = "."c OrElse e.KeyChar = ","c)) Then
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            If Not _settingValue Then
                Dim v = Value
                If Not Object.Equals(v, _lastValue) Then
                    _lastValue = v
                    RaiseEvent ValueChanged(Me, EventArgs.Empty)
                End If
            End If
        End Sub

        Protected Overrides Sub OnValidated(e As EventArgs)
            Dim v = Value
            _settingValue = True
            Try
                ShowValue(v)
            Finally
                _settingValue = False
            End Try
            MyBase.OnValidated(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
        End Sub
    End Class

    Public Class UltraNumericEditor
        Inherits UltraNumericEditorBase

        Public Property NumericType As NumericType = NumericType.Integer
        Public Property SpinButtonDisplayStyle As ButtonDisplayStyle
        Public Property SpinWrap As Boolean

        Protected Overrides ReadOnly Property ValueType As NumericType
            Get
                Return NumericType
            End Get
        End Property

        Protected Overrides ReadOnly Property KeepsLastValue As Boolean
            Get
                Return True
            End Get
        End Property
    End Class

    Public Class UltraCurrencyEditor
        Inherits UltraNumericEditorBase

        Protected Overrides ReadOnly Property IsCurrency As Boolean
            Get
                Return True
            End Get
        End Property
    End Class

    ' A date picker whose Value is a Date, or Nothing (shown blank) when no date is set.
    Public Class UltraDateTimeEditor
        Inherits DateTimePicker
        Implements ISupportInitialize
        Private _isNull As Boolean
        Private _settingValue As Boolean
        Private _maskInput As String = "{date}"
        Private _readOnly As Boolean
        Private _shownValue As Date

        Public Shadows Event ValueChanged As EventHandler

        Public Sub New()
            ApplyFormat()
            ' Mono's picker raises no event when its calendar picks the date it holds already: an empty editor
            ' takes that date when the calendar says a date is picked.
            Dim calendar = TryCast(GetType(DateTimePicker).GetField("month_calendar", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(Me), MonthCalendar)
            If calendar IsNot Nothing Then AddHandler calendar.DateSelected, Sub(s, e) If _isNull AndAlso Not _readOnly Then OnValueChanged(EventArgs.Empty)
        End Sub

        Public Shadows Property Value As Object
            Get
                If _isNull Then Return Nothing
                Return MyBase.Value
            End Get
            Set(value As Object)
                _settingValue = True
                Try
                    If IsNull(value) OrElse value.ToString() = "" Then
                        _isNull = True
                    Else
                        Dim d = CDate(value)
                        If d < MinDate Then d = MinDate
                        If d > MaxDate Then d = MaxDate
                        _isNull = False
                        MyBase.Value = d
                    End If
                    _shownValue = MyBase.Value
                    ApplyFormat()
                Finally
                    _settingValue = False
                End Try
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property DateTime As Date
            Get
                Return MyBase.Value
            End Get
            Set(value As Date)
                Me.Value = value
            End Set
        End Property

        Public Property MaskInput As String
            Get
                Return _maskInput
            End Get
            Set(value As String)
                _maskInput = If(value, "")
                ApplyFormat()
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return _readOnly
            End Get
            Set(value As Boolean)
                _readOnly = value
            End Set
        End Property

        Public Property StyleSetName As String
        Public Property BorderStyle As UIElementBorderStyle

        Public Sub ResetBorderStyle()
            BorderStyle = UIElementBorderStyle.Default
        End Sub

        Private Sub ApplyFormat()
            Format = DateTimePickerFormat.Custom
            If _isNull Then
                CustomFormat = " "
            Else
                Dim f = CultureInfo.CurrentCulture.DateTimeFormat
                CustomFormat = If(_maskInput.Contains("{time}"), f.ShortDatePattern & " " & f.ShortTimePattern, f.ShortDatePattern)
            End If
            ' Mono's picker does not paint a new format by itself (an emptied editor went on showing its date).
            Invalidate()
        End Sub

        Protected Overrides Sub OnValueChanged(eventargs As EventArgs)
            MyBase.OnValueChanged(eventargs)
            If _settingValue Then Return
            If _readOnly Then
                _settingValue = True
                MyBase.Value = _shownValue
                _settingValue = False
                Return
            End If
            _isNull = False
            _shownValue = MyBase.Value
            ApplyFormat()
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If Not _readOnly AndAlso (e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back) Then
                Value = DBNull.Value
                e.Handled = True
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class UltraPictureBox
        Inherits PictureBox
        Private _scaleImage As ScaleImage
        Private _maintainAspectRatio As Boolean = True

        Public Sub New()
            SizeMode = PictureBoxSizeMode.Zoom
        End Sub

        Public Property BorderShadowColor As Color
        Public Property ImageTransparentColor As Color
        Public Property StyleSetName As String

        Public Property MaintainAspectRatio As Boolean
            Get
                Return _maintainAspectRatio
            End Get
            Set(value As Boolean)
                _maintainAspectRatio = value
                UpdateSizeMode()
            End Set
        End Property

        Public Property ScaleImage As ScaleImage
            Get
                Return _scaleImage
            End Get
            Set(value As ScaleImage)
                _scaleImage = value
                UpdateSizeMode()
            End Set
        End Property

        Private Sub UpdateSizeMode()
            If _scaleImage = ScaleImage.Never Then
                SizeMode = PictureBoxSizeMode.CenterImage
            Else
                SizeMode = If(_maintainAspectRatio, PictureBoxSizeMode.Zoom, PictureBoxSizeMode.StretchImage)
            End If
        End Sub
    End Class

    Public Class UltraTrackBar
        Inherits TrackBar

        Public Property MinValue As Integer
            Get
                Return Minimum
            End Get
            Set(value As Integer)
                Minimum = value
            End Set
        End Property

        Public Property MaxValue As Integer
            Get
                Return Maximum
            End Get
            Set(value As Integer)
                Maximum = value
            End Set
        End Property

        Public Property ValueObject As Object
            Get
                Return Value
            End Get
            Set(value As Object)
                Me.Value = CInt(value)
            End Set
        End Property
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinProgressBar

    Public Class UltraProgressBar
        Inherits ProgressBar
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinSchedule.CalendarCombo

    Public Class DateButton
        Public Property Caption As String
    End Class

    Public Class DateButtonsCollection
        Implements IEnumerable
        Private ReadOnly _buttons As New List(Of DateButton)

        Public Function Add(button As DateButton) As DateButton
            _buttons.Add(button)
            Return button
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _buttons.GetEnumerator()
        End Function
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinSchedule

    ' A date drop-down; Value is a Date or DBNull.
    Public Class UltraCalendarCombo
        Inherits UltraWinEditors.UltraDateTimeEditor
        Private ReadOnly _dateButtons As New CalendarCombo.DateButtonsCollection()

        Public ReadOnly Property DateButtons As CalendarCombo.DateButtonsCollection
            Get
                Return _dateButtons
            End Get
        End Property

        Public Property NonAutoSizeHeight As Integer
    End Class

End Namespace
