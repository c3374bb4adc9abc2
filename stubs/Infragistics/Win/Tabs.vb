' Stand-in for Infragistics.Win.UltraWinTabControl and Infragistics.Win.UltraWinTabs (not available here), built on
' Windows Forms: a drawn row of tabs above the selected tab's page (tab control) or a shared page (tab strip).
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabs

Namespace Infragistics.Win.UltraWinTabs

    Public Enum TabCloseButtonVisibility
        [Default] = 0
        Always = 1
        Never = 2
        WhenSelected = 3
        WhenSelectedOrHotTracked = 4
        WhenHotTracked = 5
    End Enum

    Public Enum TabCloseButtonLocation
        [Default] = 0
        None = 1
        HeaderArea = 2
        Tab = 3
    End Enum

    ' The part of a tab control's surface where one tab's header is drawn.
    Public Class TabItemUIElement
        Inherits UIElement
        Public Sub New(parent As UIElement, rect As Rectangle, tabItem As Object)
            MyBase.New(parent, rect)
            Me.TabItem = tabItem
        End Sub
        Public ReadOnly Property TabItem As Object
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinTabControl

    Public Class UltraTabPageControl
        Inherits Panel
        Friend Tab As UltraTab
    End Class

    Public Class UltraTabSharedControlsPage
        Inherits Panel
    End Class

    Public Class UltraTab
        Private _text As String
        Private _visible As Boolean = True
        Private _page As UltraTabPageControl
        Friend Owner As UltraTabControlBase

        Public Property Key As String
        Public Property Tag As Object
        Public Property ToolTipText As String
        Public Property FixedWidth As Integer
        Public Property CloseButtonVisibility As TabCloseButtonVisibility

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value
                If Owner IsNot Nothing Then Owner.Invalidate()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                If _visible = value Then Return
                _visible = value
                If Owner IsNot Nothing Then Owner.TabVisibilityChanged(Me)
            End Set
        End Property

        Public Property Selected As Boolean
            Get
                Return Owner IsNot Nothing AndAlso Owner.SelectedTab Is Me
            End Get
            Set(value As Boolean)
                If value AndAlso Owner IsNot Nothing Then Owner.SelectTab(Me)
            End Set
        End Property

        Public Property TabPage As UltraTabPageControl
            Get
                Return _page
            End Get
            Set(value As UltraTabPageControl)
                _page = value
                If value IsNot Nothing Then value.Tab = Me
                If Owner IsNot Nothing Then Owner.PlacePage(Me)
            End Set
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return If(Owner Is Nothing, -1, Owner.Tabs.IndexOf(Me))
            End Get
        End Property
    End Class

    Public Class UltraTabsCollection
        Implements IEnumerable
        Private ReadOnly _owner As UltraTabControlBase
        Private ReadOnly _tabs As New List(Of UltraTab)

        Friend Sub New(owner As UltraTabControlBase)
            _owner = owner
        End Sub

        Public Function Add(key As String, text As String) As UltraTab
            Dim tab As New UltraTab() With {.Key = key, .Text = text}
            If _owner.CreatesPages Then tab.TabPage = New UltraTabPageControl()
            AddRange({tab})
            Return tab
        End Function

        Public Sub AddRange(tabs As UltraTab())
            For Each t In tabs
                _tabs.Add(t)
                t.Owner = _owner
                _owner.PlacePage(t)
            Next
            _owner.TabsChanged()
        End Sub

        Public Sub Remove(tab As UltraTab)
            If Not _tabs.Remove(tab) Then Return
            If tab.TabPage IsNot Nothing Then _owner.Controls.Remove(tab.TabPage)
            _owner.TabRemoved(tab)
            tab.Owner = Nothing
        End Sub

        Public Function Exists(key As String) As Boolean
            Return _tabs.Exists(Function(t) String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function IndexOf(tab As UltraTab) As Integer
            Return _tabs.IndexOf(tab)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _tabs.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(key As String) As UltraTab
            Get
                Dim t = _tabs.Find(Function(x) String.Equals(x.Key, key, StringComparison.OrdinalIgnoreCase))
                If t Is Nothing Then Throw New KeyNotFoundException("Tab '" & key & "' does not exist.")
                Return t
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UltraTab
            Get
                Return _tabs(index)
            End Get
        End Property

        ' Enumerates a copy, so tabs may be removed while the loop runs.
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _tabs.ToList().GetEnumerator()
        End Function
    End Class

    Public Class VisibleTabsCollection
        Implements IEnumerable
        Private ReadOnly _owner As UltraTabControlBase

        Friend Sub New(owner As UltraTabControlBase)
            _owner = owner
        End Sub

        Public ReadOnly Property FirstSelectableTab As UltraTab
            Get
                Return _owner.Tabs.Cast(Of UltraTab)().FirstOrDefault(Function(t) t.Visible)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _owner.Tabs.Cast(Of UltraTab)().Where(Function(t) t.Visible).GetEnumerator()
        End Function
    End Class

    Public Class ActiveTabChangedEventArgs
        Inherits EventArgs
        Public Sub New(tab As UltraTab, previousActiveTab As UltraTab)
            Me.Tab = tab
            Me.PreviousActiveTab = previousActiveTab
        End Sub
        Public ReadOnly Property Tab As UltraTab
        Public ReadOnly Property PreviousActiveTab As UltraTab
    End Class

    Public Class ActiveTabChangingEventArgs
        Inherits CancelEventArgs
        Public Sub New(tab As UltraTab)
            Me.Tab = tab
        End Sub
        Public ReadOnly Property Tab As UltraTab
    End Class

    Public Class SelectedTabChangedEventArgs
        Inherits EventArgs
        Public Sub New(tab As UltraTab, previousSelectedTab As UltraTab)
            Me.Tab = tab
            Me.PreviousSelectedTab = previousSelectedTab
        End Sub
        Public ReadOnly Property Tab As UltraTab
        Public ReadOnly Property PreviousSelectedTab As UltraTab
    End Class

    Public Class SelectedTabChangingEventArgs
        Inherits CancelEventArgs
        Public Sub New(tab As UltraTab)
            Me.Tab = tab
        End Sub
        Public ReadOnly Property Tab As UltraTab
    End Class

    Public Class TabClosingEventArgs
        Inherits CancelEventArgs
        Public Sub New(tab As UltraTab)
            Me.Tab = tab
        End Sub
        Public ReadOnly Property Tab As UltraTab
    End Class

    Public Class TabClosedEventArgs
        Inherits EventArgs
        Public Sub New(tab As UltraTab)
            Me.Tab = tab
        End Sub
        Public ReadOnly Property Tab As UltraTab
    End Class

    ' The shared part of the tab control and the tab strip: the drawn row of tabs, selection with its
    ' Changing/Changed events, close buttons, and the pages below the row.
    Public MustInherit Class UltraTabControlBase
        Inherits Control
        Implements ISupportInitialize
        Private Const HeaderHeight As Integer = 24
        Private ReadOnly _tabs As UltraTabsCollection
        Private ReadOnly _visibleTabs As VisibleTabsCollection
        Private _sharedPage As UltraTabSharedControlsPage
        Private _selected As UltraTab
        Private _initializing As Boolean
        Private _scaling As Boolean
        Private ReadOnly _toolTip As New ToolTip()

        Public Event ActiveTabChanging(sender As Object, e As ActiveTabChangingEventArgs)
        Public Event ActiveTabChanged(sender As Object, e As ActiveTabChangedEventArgs)
        Public Event SelectedTabChanging(sender As Object, e As SelectedTabChangingEventArgs)
        Public Event SelectedTabChanged(sender As Object, e As SelectedTabChangedEventArgs)
        Public Event TabClosing(sender As Object, e As TabClosingEventArgs)
        Public Event TabClosed(sender As Object, e As TabClosedEventArgs)

        Protected Sub New()
            _tabs = New UltraTabsCollection(Me)
            _visibleTabs = New VisibleTabsCollection(Me)
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            SharedControlsPage = New UltraTabSharedControlsPage()
        End Sub

        Friend MustOverride ReadOnly Property CreatesPages As Boolean

        Public ReadOnly Property Tabs As UltraTabsCollection
            Get
                Return _tabs
            End Get
        End Property

        Public ReadOnly Property VisibleTabs As VisibleTabsCollection
            Get
                Return _visibleTabs
            End Get
        End Property

        Public ReadOnly Property SelectedTab As UltraTab
            Get
                Return _selected
            End Get
        End Property

        Public ReadOnly Property ActiveTab As UltraTab
            Get
                Return _selected
            End Get
        End Property

        Public Property SharedControlsPage As UltraTabSharedControlsPage
            Get
                Return _sharedPage
            End Get
            Set(value As UltraTabSharedControlsPage)
                If value Is _sharedPage Then Return
                Dim old = _sharedPage
                _sharedPage = value
                If old IsNot Nothing Then
                    For Each c In old.Controls.Cast(Of Control)().ToList()
                        value.Controls.Add(c)
                    Next
                    Controls.Remove(old)
                End If
                If value.Parent IsNot Me Then Controls.Add(value)
                LayoutPages()
            End Set
        End Property

        Public ReadOnly Property SharedControls As Control.ControlCollection
            Get
                Return _sharedPage.Controls
            End Get
        End Property

        Public Property StyleSetName As String
        Public Property ShowButtonSeparators As Boolean
        Public Property SpaceAfterTabs As DefaultableInteger
        Public Property SpaceBeforeTabs As DefaultableInteger
        Public Property TabPadding As Size = New Size(5, 3)
        Public Property CloseButtonLocation As TabCloseButtonLocation
        Public Property TabCloseButtonVisibility As TabCloseButtonVisibility = TabCloseButtonVisibility.Never

        ' The control's elements: one TabItemUIElement per shown tab header.
        Public ReadOnly Property UIElement As UIElement
            Get
                Dim root As New UIElement(Nothing, ClientRectangle)
                For Each pair In TabRects()
                    Dim tabElement As New TabItemUIElement(root, pair.Value, pair.Key)
                Next
                Return root
            End Get
        End Property

        Friend Sub PlacePage(tab As UltraTab)
            If tab.TabPage IsNot Nothing AndAlso tab.TabPage.Parent IsNot Me Then Controls.Add(tab.TabPage)
            LayoutPages()
        End Sub

        Friend Sub TabsChanged()
            If _selected Is Nothing AndAlso Not _initializing Then SelectFirstVisible()
            LayoutPages()
            Invalidate()
        End Sub

        Friend Sub TabRemoved(tab As UltraTab)
            If tab Is _selected Then
                _selected = Nothing
                SelectFirstVisible()
            End If
            LayoutPages()
            Invalidate()
        End Sub

        Friend Sub TabVisibilityChanged(tab As UltraTab)
            If Not tab.Visible AndAlso tab Is _selected Then
                SelectFirstVisible()
            ElseIf _selected Is Nothing AndAlso Not _initializing Then
                SelectFirstVisible()
            End If
            LayoutPages()
            Invalidate()
        End Sub

        Private Sub SelectFirstVisible()
            Dim first = _visibleTabs.FirstSelectableTab
            If first IsNot Nothing Then
                SelectTab(first)
            ElseIf _selected IsNot Nothing AndAlso Not _selected.Visible Then
                _selected = Nothing
            End If
        End Sub

        ' Makes the tab the selected (and active) one, unless a Changing handler cancels.
        Friend Sub SelectTab(tab As UltraTab)
            If tab Is _selected Then Return
            Dim previous = _selected
            ' The first selection (no tab selected yet) cannot be refused: no Changing events.
            If previous IsNot Nothing Then
                Dim activeChanging As New ActiveTabChangingEventArgs(tab)
                RaiseEvent ActiveTabChanging(Me, activeChanging)
                If activeChanging.Cancel Then Return
                Dim selectedChanging As New SelectedTabChangingEventArgs(tab)
                RaiseEvent SelectedTabChanging(Me, selectedChanging)
                If selectedChanging.Cancel Then Return
            End If
            If Not tab.Visible Then tab.Visible = True
            _selected = tab
            LayoutPages()
            Invalidate()
            RaiseEvent SelectedTabChanged(Me, New SelectedTabChangedEventArgs(tab, previous))
            RaiseEvent ActiveTabChanged(Me, New ActiveTabChangedEventArgs(tab, previous))
        End Sub

        Private Sub LayoutPages()
            Dim area As New Rectangle(0, HeaderHeight, Width, Math.Max(0, Height - HeaderHeight))
            If _sharedPage IsNot Nothing Then _sharedPage.Bounds = area
            For Each t As UltraTab In _tabs
                If t.TabPage Is Nothing Then Continue For
                t.TabPage.Bounds = area
                t.TabPage.Visible = t Is _selected
                If t Is _selected Then t.TabPage.BringToFront()
            Next
        End Sub

        ' A form's scaling scales the pages after the control; laid out meanwhile, their anchored controls would move twice.
        Protected Overrides Sub ScaleControl(factor As SizeF, specified As BoundsSpecified)
            _scaling = True
            MyBase.ScaleControl(factor, specified)
            _scaling = False
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            If Not _scaling Then LayoutPages()
        End Sub

        Private Function ShowsClose(t As UltraTab) As Boolean
            Dim v = If(t.CloseButtonVisibility = TabCloseButtonVisibility.Default, TabCloseButtonVisibility, t.CloseButtonVisibility)
            Select Case v
                Case TabCloseButtonVisibility.Always : Return True
                Case TabCloseButtonVisibility.WhenSelected, TabCloseButtonVisibility.WhenSelectedOrHotTracked : Return t Is _selected
            End Select
            Return False
        End Function

        Private Function TabRects() As List(Of KeyValuePair(Of UltraTab, Rectangle))
            Dim result As New List(Of KeyValuePair(Of UltraTab, Rectangle))
            Dim x = If(SpaceBeforeTabs.IsDefault, 2, SpaceBeforeTabs.Value)
            For Each t As UltraTab In _tabs
                If Not t.Visible Then Continue For
                Dim w = If(t.FixedWidth > 0, t.FixedWidth, TextRenderer.MeasureText(If(t.Text, ""), Font).Width + TabPadding.Width * 2 + If(ShowsClose(t), 16, 0))
                result.Add(New KeyValuePair(Of UltraTab, Rectangle)(t, New Rectangle(x, 2, w, HeaderHeight - 2)))
                x += w
            Next
            Return result
        End Function

        Private Shared Function CloseRect(r As Rectangle) As Rectangle
            Return New Rectangle(r.Right - 16, r.Top + (r.Height - 12) \ 2, 12, 12)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.Clear(BackColor)
            For Each pair In TabRects()
                Dim t = pair.Key, r = pair.Value
                Using b As New SolidBrush(If(t Is _selected, SystemColors.Window, SystemColors.Control))
                    e.Graphics.FillRectangle(b, r)
                End Using
                e.Graphics.DrawRectangle(SystemPens.ControlDark, r.X, r.Y, r.Width - 1, r.Height - 1)
                Dim textRect = r
                If ShowsClose(t) Then
                    textRect.Width -= 16
                    TextRenderer.DrawText(e.Graphics, "x", Font, CloseRect(r), ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                End If
                TextRenderer.DrawText(e.Graphics, If(t.Text, ""), If(t Is _selected, New Font(Font, FontStyle.Bold), Font), textRect, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            Next
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then
                For Each pair In TabRects()
                    If Not pair.Value.Contains(e.Location) Then Continue For
                    If ShowsClose(pair.Key) AndAlso CloseRect(pair.Value).Contains(e.Location) Then
                        CloseTab(pair.Key)
                    Else
                        SelectTab(pair.Key)
                    End If
                    Exit For
                Next
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim hit = TabRects().FirstOrDefault(Function(p) p.Value.Contains(e.Location))
            Dim tip = If(hit.Key Is Nothing, Nothing, hit.Key.ToolTipText)
            If _toolTip.GetToolTip(Me) <> If(tip, "") Then _toolTip.SetToolTip(Me, tip)
        End Sub

        ' The close button hides the tab after TabClosing (unless cancelled) and then raises TabClosed.
        Private Sub CloseTab(tab As UltraTab)
            Dim closing As New TabClosingEventArgs(tab)
            RaiseEvent TabClosing(Me, closing)
            If closing.Cancel Then Return
            tab.Visible = False
            RaiseEvent TabClosed(Me, New TabClosedEventArgs(tab))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            ' The designer's first visible tab starts out selected: no change events are raised for it.
            If _selected Is Nothing Then _selected = _visibleTabs.FirstSelectableTab
            LayoutPages()
        End Sub
    End Class

    Public Class UltraTabControl
        Inherits UltraTabControlBase

        Friend Overrides ReadOnly Property CreatesPages As Boolean
            Get
                Return True
            End Get
        End Property
    End Class

    ' Tabs that only switch what the one shared page shows.
    Public Class UltraTabStripControl
        Inherits UltraTabControlBase

        Friend Overrides ReadOnly Property CreatesPages As Boolean
            Get
                Return False
            End Get
        End Property
    End Class

End Namespace
