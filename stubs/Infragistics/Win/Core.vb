' Stand-in for the core object model of Infragistics.Win (not available here), built on Windows Forms.
Namespace Infragistics.Win

    Public Enum DefaultableBoolean
        [Default] = 0
        [True] = 1
        [False] = 2
    End Enum

    Public Enum HAlign
        [Default] = 0
        Left = 1
        Center = 2
        Right = 3
    End Enum

    Public Enum VAlign
        [Default] = 0
        Top = 1
        Middle = 2
        Bottom = 3
    End Enum

    Public Enum ButtonDisplayStyle
        Always = 0
        OnMouseEnter = 1
        WhenFocused = 2
        OnMouseEnterOrFocus = 3
        Never = 4
    End Enum

    Public Enum UIElementBorderStyle
        [Default] = 0
        None = 1
        Solid = 4
        Dotted = 3
    End Enum

    Public Enum GradientStyle
        [Default] = 0
        None = 1
        Vertical = 2
        Horizontal = 3
        VerticalBump = 4
    End Enum

    Public Enum GradientAlignment
        [Default] = 0
        Element = 1
        Client = 2
        Form = 3
    End Enum

    Public Enum ToolTipImage
        [Default] = 0
        None = 1
        [Error] = 2
        Info = 3
        Warning = 4
    End Enum

    Public Enum DropDownStyle
        [Default] = 0
        DropDown = 1
        DropDownList = 2
    End Enum

    Public Enum Alpha
        [Default] = 0
        UseAlphaLevel = 1
        Opaque = 2
        Transparent = 3
    End Enum

    Public Enum AutoCompleteMode
        [Default] = 0
        None = 1
        Append = 2
        Suggest = 3
        SuggestAppend = 4
    End Enum

    Public Enum AutoSuggestFilterMode
        [Default] = 0
        StartsWith = 1
        Contains = 2
    End Enum

    Public Enum HeaderStyle
        [Default] = 0
        Standard = 1
        WindowsXPCommand = 2
    End Enum

    Public Enum TextTrimming
        [Default] = 0
        None = 1
        Character = 2
        Word = 3
        EllipsisCharacter = 4
    End Enum

    Public Enum UIElementButtonStyle
        [Default] = 0
        Button = 1
        Office2010ButtonSeries = 2
    End Enum

    Public Enum ScaleImage
        [Default] = 0
        Never = 1
        Always = 2
    End Enum

    Public Structure DefaultableInteger
        Private ReadOnly _value As Integer?
        Public Sub New(value As Integer)
            _value = value
        End Sub
        Public ReadOnly Property IsDefault As Boolean
            Get
                Return Not _value.HasValue
            End Get
        End Property
        Public ReadOnly Property Value As Integer
            Get
                Return _value.GetValueOrDefault()
            End Get
        End Property
    End Structure

    ' Font settings of an Appearance; unset values leave the control's font as it is.
    Public Class FontData
        Private _bold As DefaultableBoolean
        Private _size As Single
        Private _name As String
        Public Event Changed As EventHandler

        Public Property Bold As DefaultableBoolean
            Get
                Return _bold
            End Get
            Set(value As DefaultableBoolean)
                _bold = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property BoldAsString As String
            Get
                Return _bold.ToString()
            End Get
            Set(value As String)
                Bold = CType([Enum].Parse(GetType(DefaultableBoolean), value, True), DefaultableBoolean)
            End Set
        End Property

        Public Property SizeInPoints As Single
            Get
                Return _size
            End Get
            Set(value As Single)
                _size = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        ' The font to show, built from the base font with these settings applied.
        Public Function ApplyTo(baseFont As Font) As Font
            If _bold = DefaultableBoolean.Default AndAlso _size <= 0 AndAlso String.IsNullOrEmpty(_name) Then Return baseFont
            Dim style As FontStyle = baseFont.Style
            If _bold = DefaultableBoolean.True Then style = style Or FontStyle.Bold
            If _bold = DefaultableBoolean.False Then style = style And Not FontStyle.Bold
            Return New Font(If(String.IsNullOrEmpty(_name), baseFont.FontFamily.Name, _name), If(_size > 0, _size, baseFont.SizeInPoints), style, GraphicsUnit.Point)
        End Function
    End Class

    ' Colours, font, image and alignment of a control or element; controls apply it when it changes.
    Public Class Appearance
        Private _backColor As Color = Color.Empty
        Private _backColor2 As Color = Color.Empty
        Private _foreColor As Color = Color.Empty
        Private _borderColor As Color = Color.Empty
        Private _image As Object
        Private _textHAlign As HAlign
        Private _textVAlign As VAlign
        Private ReadOnly _fontData As New FontData()
        Public Event Changed As EventHandler

        Public Sub New()
            AddHandler _fontData.Changed, AddressOf OnChanged
        End Sub

        Private Sub OnChanged(sender As Object, e As EventArgs)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                _backColor = value
                OnChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property BackColor2 As Color
            Get
                Return _backColor2
            End Get
            Set(value As Color)
                _backColor2 = value
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return _foreColor
            End Get
            Set(value As Color)
                _foreColor = value
                OnChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return _borderColor
            End Get
            Set(value As Color)
                _borderColor = value
            End Set
        End Property

        Public Property BorderAlpha As Alpha
        Public Property BackGradientStyle As GradientStyle
        Public Property BackGradientAlignment As GradientAlignment
        Public Property TextTrimming As TextTrimming

        ' An Image, or Nothing.
        Public Property Image As Object
            Get
                Return _image
            End Get
            Set(value As Object)
                _image = value
                OnChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public ReadOnly Property FontData As FontData
            Get
                Return _fontData
            End Get
        End Property

        Public Property TextHAlign As HAlign
            Get
                Return _textHAlign
            End Get
            Set(value As HAlign)
                _textHAlign = value
                OnChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property TextHAlignAsString As String
            Get
                Return _textHAlign.ToString()
            End Get
            Set(value As String)
                TextHAlign = CType([Enum].Parse(GetType(HAlign), value, True), HAlign)
            End Set
        End Property

        Public Property TextVAlign As VAlign
            Get
                Return _textVAlign
            End Get
            Set(value As VAlign)
                _textVAlign = value
                OnChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property TextVAlignAsString As String
            Get
                Return _textVAlign.ToString()
            End Get
            Set(value As String)
                TextVAlign = CType([Enum].Parse(GetType(VAlign), value, True), VAlign)
            End Set
        End Property

        ' The image as a drawable Image (Nothing when none is set).
        Public ReadOnly Property ImageValue As Image
            Get
                Return TryCast(_image, Image)
            End Get
        End Property

        ' The alignment for a WinForms ContentAlignment, from TextHAlign and TextVAlign.
        Public Function GetContentAlignment(defaultAlign As ContentAlignment) As ContentAlignment
            If _textHAlign = HAlign.Default AndAlso _textVAlign = VAlign.Default Then Return defaultAlign
            Dim col As Integer = 0, row As Integer = 1
            Select Case defaultAlign
                Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter : col = 1
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight : col = 2
            End Select
            Select Case defaultAlign
                Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight : row = 0
                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight : row = 2
            End Select
            If _textHAlign <> HAlign.Default Then col = CInt(_textHAlign) - 1
            If _textVAlign <> VAlign.Default Then row = CInt(_textVAlign) - 1
            Return CType(1 << (row * 4 + col), ContentAlignment)
        End Function

        ' The horizontal alignment for a text box.
        Public Function GetHorizontalAlignment(defaultAlign As HorizontalAlignment) As HorizontalAlignment
            Select Case _textHAlign
                Case HAlign.Left : Return HorizontalAlignment.Left
                Case HAlign.Center : Return HorizontalAlignment.Center
                Case HAlign.Right : Return HorizontalAlignment.Right
            End Select
            Return defaultAlign
        End Function

        ' Applies the colours and font to a control (a colour the control cannot show is left out).
        Public Sub ApplyTo(ctl As Control)
            Try
                If Not _backColor.IsEmpty Then ctl.BackColor = _backColor
            Catch ex As ArgumentException
            End Try
            If Not _foreColor.IsEmpty Then ctl.ForeColor = _foreColor
            Dim f = _fontData.ApplyTo(ctl.Font)
            If f IsNot ctl.Font Then ctl.Font = f
        End Sub
    End Class

    Public Class ValueListItem
        Public Sub New()
        End Sub

        Public Sub New(dataValue As Object)
            Me.DataValue = dataValue
        End Sub

        Public Sub New(dataValue As Object, displayText As Object)
            Me.DataValue = dataValue
            If displayText IsNot Nothing Then Me.DisplayText = displayText.ToString()
        End Sub

        Public Property DataValue As Object
        Public Property ListObject As Object

        Private _displayText As String
        Public Property DisplayText As String
            Get
                If _displayText Is Nothing AndAlso DataValue IsNot Nothing Then Return DataValue.ToString()
                Return _displayText
            End Get
            Set(value As String)
                _displayText = value
            End Set
        End Property

        Public Property Tag As Object

        Public Overrides Function ToString() As String
            Return DisplayText
        End Function
    End Class

    Public Class ValueListItemsCollection
        Implements IEnumerable
        Private ReadOnly _items As New List(Of ValueListItem)
        Public Event Changed As EventHandler

        Public Function Add(item As ValueListItem) As ValueListItem
            _items.Add(item)
            RaiseEvent Changed(Me, EventArgs.Empty)
            Return item
        End Function

        Public Function Add(dataValue As Object) As ValueListItem
            Return Add(New ValueListItem(dataValue))
        End Function

        Public Function Add(dataValue As Object, displayText As String) As ValueListItem
            Return Add(New ValueListItem(dataValue, displayText))
        End Function

        Public Sub AddRange(items As ValueListItem())
            _items.AddRange(items)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Sub Clear()
            _items.Clear()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Sub Remove(item As ValueListItem)
            _items.Remove(item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Sub RemoveAt(index As Integer)
            _items.RemoveAt(index)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As ValueListItem
            Get
                Return _items(index)
            End Get
        End Property

        Public Function IndexOf(item As ValueListItem) As Integer
            Return _items.IndexOf(item)
        End Function

        ' The first item whose DataValue equals the value (Nothing when none does).
        Public Function FindByDataValue(value As Object) As ValueListItem
            For Each it In _items
                If Object.Equals(it.DataValue, value) Then Return it
                If it.DataValue IsNot Nothing AndAlso value IsNot Nothing AndAlso Not TypeOf value Is DBNull AndAlso Not TypeOf it.DataValue Is DBNull AndAlso it.DataValue.ToString() = value.ToString() Then Return it
            Next
            Return Nothing
        End Function

        ' Goes over the items as they were, so a loop may remove the items it meets.
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class ValueList
        Private ReadOnly _items As New ValueListItemsCollection()

        Public Sub New()
        End Sub

        Public Sub New(key As String)
            Me.Key = key
        End Sub

        Public Property Key As String

        Public ReadOnly Property ValueListItems As ValueListItemsCollection
            Get
                Return _items
            End Get
        End Property

        ' The display text for a data value, or Nothing when it is not in the list.
        Public Function GetText(dataValue As Object) As String
            Dim it = _items.FindByDataValue(dataValue)
            Return If(it Is Nothing, Nothing, it.DisplayText)
        End Function
    End Class

    Public Class ValueListsCollection
        Implements IEnumerable
        Private ReadOnly _lists As New List(Of ValueList)

        Public Function Add(key As String) As ValueList
            Dim vl As New ValueList(key)
            _lists.Add(vl)
            Return vl
        End Function

        Public Function Exists(key As String) As Boolean
            Return _lists.Exists(Function(v) String.Equals(v.Key, key, StringComparison.OrdinalIgnoreCase))
        End Function

        Default Public ReadOnly Property Item(key As String) As ValueList
            Get
                Return _lists.Find(Function(v) String.Equals(v.Key, key, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As ValueList
            Get
                Return _lists(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _lists.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _lists.GetEnumerator()
        End Function
    End Class

    ' A part of a control's surface, for hit testing.
    Public Class UIElement
        Private ReadOnly _children As New List(Of UIElement)

        Public Sub New(parent As UIElement, rect As Rectangle)
            Me.Parent = parent
            Me.Rect = rect
            If parent IsNot Nothing Then parent._children.Add(Me)
        End Sub

        Public ReadOnly Property Parent As UIElement
        Public Property Rect As Rectangle

        Public ReadOnly Property ChildElements As List(Of UIElement)
            Get
                Return _children
            End Get
        End Property

        ' The deepest element that holds the point (Me when no child does; Nothing outside).
        Public Function ElementFromPoint(point As Point) As UIElement
            If Not Rect.Contains(point) Then Return Nothing
            For Each child In _children
                Dim hit = child.ElementFromPoint(point)
                If hit IsNot Nothing Then Return hit
            Next
            Return Me
        End Function

        Public Function GetAncestor(type As Type) As UIElement
            Dim el As UIElement = Me
            While el IsNot Nothing
                If type.IsInstanceOfType(el) Then Return el
                el = el.Parent
            End While
            Return Nothing
        End Function
    End Class

    Public Class UIElementEventArgs
        Inherits EventArgs
        Public Sub New(element As UIElement)
            Me.Element = element
        End Sub
        Public ReadOnly Property Element As UIElement
    End Class

    ' Holds a control's Appearance (made on first read) and calls the control back whenever it or its values change.
    Friend Class AppearanceSlot
        Private _value As Appearance
        Private ReadOnly _apply As Action(Of Appearance)

        Public Sub New(apply As Action(Of Appearance))
            _apply = apply
        End Sub

        Public Property Value As Appearance
            Get
                If _value Is Nothing Then Me.Value = New Appearance()
                Return _value
            End Get
            Set(value As Appearance)
                If _value IsNot Nothing Then RemoveHandler _value.Changed, AddressOf OnChanged
                _value = value
                If _value IsNot Nothing Then
                    AddHandler _value.Changed, AddressOf OnChanged
                    _apply(_value)
                End If
            End Set
        End Property

        Private Sub OnChanged(sender As Object, e As EventArgs)
            _apply(_value)
        End Sub
    End Class

    Friend Module ImageTools
        ' A copy of the image with the given colour made transparent (the image itself when no colour is given).
        Public Function WithTransparentColor(img As Image, transparent As Color) As Image
            If img Is Nothing OrElse transparent.IsEmpty OrElse Not TypeOf img Is Bitmap Then Return img
            Dim bmp As New Bitmap(img)
            bmp.MakeTransparent(transparent)
            Return bmp
        End Function
    End Module

End Namespace
