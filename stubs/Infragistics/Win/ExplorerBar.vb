' Stand-in for Infragistics.Win.UltraWinExplorerBar (not available here), built on Windows Forms:
' a vertical stack of collapsible groups, each with a header and its container control or items.
Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinExplorerBar

    Public Enum GroupStyle
        [Default] = 0
        SmallImagesWithText = 1
        LargeImagesWithText = 2
        ListView = 3
        LargeImages = 4
        SmallImages = 5
        ControlContainer = 6
        Office2007 = 7
        Office2007CaptionArea = 8
        Office2007CaptionAndClientAreaRounded = 9
        Office2010Calendar = 10
        OfficeXPPlusTaskPane = 11
        SmoothBoxCaptionArea = 12
        SlimHeader = 13
        SidebarFolder = 14
        ControlPanel = 15
        ControlBar = 16
        Document = 17
        Panel = 18
    End Enum

    Public Enum UltraExplorerBarStyle
        [Default] = 0
        ExplorerBar = 1
        Listbar = 2
        OutlookNavigationPane = 3
        VisualStudio2005Toolbox = 4
    End Enum

    Public Enum UltraExplorerBarViewStyle
        [Default] = 0
        Standard = 1
        XP = 2
        Office2000 = 3
        Office2003 = 4
        Office2007 = 5
    End Enum

    Public Enum AutoScrollStyle
        [Default] = 0
        None = 1
        Item = 2
        BringActiveControlIntoView = 3
    End Enum

    Public Class UltraExplorerBarMargins
        Public Property Left As Integer
        Public Property Right As Integer
        Public Property Top As Integer
        Public Property Bottom As Integer
    End Class

    Public Class AppearancesSmall
        Public Property Appearance As New Appearance()
        Public Property HeaderAppearance As New Appearance()
        Public Property ActiveHeaderAppearance As New Appearance()
    End Class

    Public Class AppearancesLarge
        Public Property HeaderAppearance As New Appearance()
        Public Property ActiveHeaderAppearance As New Appearance()
    End Class

    Public Class UltraExplorerBarGroupSettings
        Private _containerHeight As Integer = -1
        Friend Group As UltraExplorerBarGroup

        Public Property Style As GroupStyle

        ' A changed height lays the group's bar out again.
        Public Property ContainerHeight As Integer
            Get
                Return _containerHeight
            End Get
            Set(value As Integer)
                _containerHeight = value
                If Group IsNot Nothing Then Group.Changed()
            End Set
        End Property

        Public Property ShowExpansionIndicator As DefaultableBoolean
        Public ReadOnly Property AppearancesSmall As New AppearancesSmall()
        Public ReadOnly Property AppearancesLarge As New AppearancesLarge()
        Public ReadOnly Property ItemAreaInnerMargins As New UltraExplorerBarMargins()
    End Class

    ' A height given to the container of a group becomes the group's ContainerHeight, at which the bar
    ' lays the group out; the bar's own layout leaves it as it is.
    Public Class UltraExplorerBarContainerControl
        Inherits Panel
        Friend Group As UltraExplorerBarGroup

        Protected Overrides Sub SetBoundsCore(x As Integer, y As Integer, width As Integer, height As Integer, specified As BoundsSpecified)
            Dim resized = Group IsNot Nothing AndAlso Group._container Is Me AndAlso (specified And BoundsSpecified.Height) <> 0 AndAlso height <> Me.Height AndAlso
                          Not (Group.Bar IsNot Nothing AndAlso Group.Bar.LayingOut)
            MyBase.SetBoundsCore(x, y, width, height, specified)
            If resized Then Group.Settings.ContainerHeight = height
        End Sub
    End Class

    Public Class UltraExplorerBarItem
        Public Sub New()
        End Sub

        Public Sub New(key As String)
            Me.Key = key
        End Sub

        Public Property Key As String
        Public Property Text As String
        Public Property Tag As Object
        Public Property Group As UltraExplorerBarGroup
    End Class

    Public Class UltraExplorerBarItemsCollection
        Implements IEnumerable
        Private ReadOnly _group As UltraExplorerBarGroup
        Private ReadOnly _items As New List(Of UltraExplorerBarItem)

        Friend Sub New(group As UltraExplorerBarGroup)
            _group = group
        End Sub

        Public Function Add(key As String, text As String) As UltraExplorerBarItem
            Dim item As New UltraExplorerBarItem(key) With {.Text = text}
            AddRange({item})
            Return item
        End Function

        Public Sub AddRange(items As UltraExplorerBarItem())
            For Each it In items
                it.Group = _group
            Next
            _items.AddRange(items)
            _group.Changed()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UltraExplorerBarItem
            Get
                Return _items(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class UltraExplorerBarGroup
        Private ReadOnly _settings As New UltraExplorerBarGroupSettings()
        Private ReadOnly _items As UltraExplorerBarItemsCollection
        Private _text As String
        Private _visible As Boolean = True
        Private _enabled As Boolean = True
        Private _expanded As Boolean = True
        Friend _container As UltraExplorerBarContainerControl
        Friend Bar As UltraExplorerBar
        Friend Header As Button
        Friend ItemPanel As FlowLayoutPanel

        Public Sub New()
            _items = New UltraExplorerBarItemsCollection(Me)
            _settings.Group = Me
        End Sub

        Public Property Key As String
        Public Property Tag As Object
        Public Property ToolTipText As String

        Public ReadOnly Property Settings As UltraExplorerBarGroupSettings
            Get
                Return _settings
            End Get
        End Property

        Public ReadOnly Property Items As UltraExplorerBarItemsCollection
            Get
                Return _items
            End Get
        End Property

        Public ReadOnly Property ExplorerBar As UltraExplorerBar
            Get
                Return Bar
            End Get
        End Property

        Public ReadOnly Property ParentCollection As UltraExplorerBarGroupsCollection
            Get
                Return If(Bar Is Nothing, Nothing, Bar.Groups)
            End Get
        End Property

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value
                Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Changed()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                Changed()
            End Set
        End Property

        ' A group that has no container yet gets one when it is first asked for.
        Public Property Container As UltraExplorerBarContainerControl
            Get
                If _container Is Nothing Then Me.Container = New UltraExplorerBarContainerControl()
                Return _container
            End Get
            Set(value As UltraExplorerBarContainerControl)
                _container = value
                If value IsNot Nothing Then value.Group = Me
                If Bar IsNot Nothing AndAlso value IsNot Nothing AndAlso value.Parent IsNot Bar Then Bar.Controls.Add(value)
                Changed()
            End Set
        End Property

        ' Setting Expanded on a group in a bar raises the bar's GroupExpanding/Collapsing (which may
        ' cancel) and GroupExpanded/Collapsed events.
        Public Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(value As Boolean)
                If _expanded = value Then Return
                If Bar IsNot Nothing AndAlso Not Bar.OnGroupExpandChanging(Me, value) Then Return
                _expanded = value
                Changed()
                If Bar IsNot Nothing Then Bar.OnGroupExpandChanged(Me)
            End Set
        End Property

        Public ReadOnly Property IsInView As Boolean
            Get
                If Bar Is Nothing OrElse Header Is Nothing Then Return False
                Return Bar.ClientRectangle.IntersectsWith(Header.Bounds)
            End Get
        End Property

        Public Sub EnsureGroupInView()
            If Bar IsNot Nothing AndAlso Header IsNot Nothing Then Bar.ScrollControlIntoView(Header)
        End Sub

        Friend Sub Changed()
            If Bar IsNot Nothing Then Bar.RefreshGroups()
        End Sub
    End Class

    Public Class UltraExplorerBarGroupsCollection
        Implements IEnumerable
        Private ReadOnly _bar As UltraExplorerBar
        Private ReadOnly _groups As New List(Of UltraExplorerBarGroup)

        Friend Sub New(bar As UltraExplorerBar)
            _bar = bar
        End Sub

        Public Function Add(group As UltraExplorerBarGroup) As UltraExplorerBarGroup
            Insert(_groups.Count, group)
            Return group
        End Function

        Public Function Add(key As String, text As String) As UltraExplorerBarGroup
            Return Add(New UltraExplorerBarGroup() With {.Key = key, .Text = text})
        End Function

        Public Sub AddRange(groups As UltraExplorerBarGroup())
            For Each g In groups
                _groups.Add(g)
                _bar.Attach(g)
            Next
            _bar.RefreshGroups()
        End Sub

        Public Sub Insert(index As Integer, group As UltraExplorerBarGroup)
            _groups.Insert(index, group)
            _bar.Attach(group)
            _bar.RefreshGroups()
        End Sub

        Public Sub RemoveAt(index As Integer)
            Remove(_groups(index))
        End Sub

        Public Sub Remove(group As UltraExplorerBarGroup)
            _groups.Remove(group)
            _bar.Detach(group)
            _bar.RefreshGroups()
        End Sub

        Public Sub Clear()
            For Each g In _groups.ToList()
                _bar.Detach(g)
            Next
            _groups.Clear()
            _bar.RefreshGroups()
        End Sub

        Public Function Exists(key As String) As Boolean
            Return _groups.Exists(Function(g) String.Equals(g.Key, key, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function IndexOf(group As UltraExplorerBarGroup) As Integer
            Return _groups.IndexOf(group)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _groups.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UltraExplorerBarGroup
            Get
                Return _groups(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(key As String) As UltraExplorerBarGroup
            Get
                Dim g = _groups.Find(Function(x) String.Equals(x.Key, key, StringComparison.OrdinalIgnoreCase))
                If g Is Nothing Then Throw New KeyNotFoundException("Group '" & key & "' does not exist.")
                Return g
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _groups.GetEnumerator()
        End Function
    End Class

    Public Class GroupEventArgs
        Inherits EventArgs
        Public Sub New(group As UltraExplorerBarGroup)
            Me.Group = group
        End Sub
        Public ReadOnly Property Group As UltraExplorerBarGroup
    End Class

    Public Class CancelableGroupEventArgs
        Inherits CancelEventArgs
        Public Sub New(group As UltraExplorerBarGroup)
            Me.Group = group
        End Sub
        Public ReadOnly Property Group As UltraExplorerBarGroup
    End Class

    Public Class ItemEventArgs
        Inherits EventArgs
        Public Sub New(item As UltraExplorerBarItem)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As UltraExplorerBarItem
    End Class

    ' Stacks the visible groups top-down: a header button each, below it (when expanded) the group's
    ' container (Settings.ContainerHeight high, or its own height) or its items as links. In the
    ' OutlookNavigationPane style one group at a time is expanded and fills the free height.
    Public Class UltraExplorerBar
        Inherits Panel
        Implements ISupportInitialize
        Private Const HeaderHeight As Integer = 24
        Private ReadOnly _groups As UltraExplorerBarGroupsCollection
        Private ReadOnly _groupSettings As New UltraExplorerBarGroupSettings()
        Private ReadOnly _margins As New UltraExplorerBarMargins()
        Private _initializing As Boolean
        Private _style As UltraExplorerBarStyle
        Friend LayingOut As Boolean

        Public Event GroupExpanding(sender As Object, e As CancelableGroupEventArgs)
        Public Event GroupCollapsing(sender As Object, e As CancelableGroupEventArgs)
        Public Event GroupExpanded(sender As Object, e As GroupEventArgs)
        Public Event GroupCollapsed(sender As Object, e As GroupEventArgs)
        Public Event GroupClick(sender As Object, e As GroupEventArgs)
        Public Event ItemClick(sender As Object, e As ItemEventArgs)

        Public Sub New()
            _groups = New UltraExplorerBarGroupsCollection(Me)
            AutoScroll = True
        End Sub

        Public ReadOnly Property Groups As UltraExplorerBarGroupsCollection
            Get
                Return _groups
            End Get
        End Property

        Public ReadOnly Property GroupSettings As UltraExplorerBarGroupSettings
            Get
                Return _groupSettings
            End Get
        End Property

        Public ReadOnly Property Margins As UltraExplorerBarMargins
            Get
                Return _margins
            End Get
        End Property

        Public Property Style As UltraExplorerBarStyle
            Get
                Return _style
            End Get
            Set(value As UltraExplorerBarStyle)
                _style = value
                RefreshGroups()
            End Set
        End Property

        Public Property ShowDefaultContextMenu As Boolean
        Public Property StyleSetName As String
        Public Property AutoScrollStyle As AutoScrollStyle
        Public Property SettingsKey As String
        Public Property UseOsThemes As DefaultableBoolean
        Public Property ViewStyle As UltraExplorerBarViewStyle

        Public Sub EnsureActiveControlInView(scrollToTop As Boolean)
            Dim form = FindForm()
            Dim active = If(form Is Nothing, Nothing, form.ActiveControl)
            If active IsNot Nothing AndAlso Contains(active) Then ScrollControlIntoView(active)
        End Sub

        Friend Sub Attach(g As UltraExplorerBarGroup)
            g.Bar = Me
            If g.Header Is Nothing Then
                g.Header = New Button() With {.TextAlign = ContentAlignment.MiddleLeft, .FlatStyle = FlatStyle.Flat, .Height = HeaderHeight}
                AddHandler g.Header.Click, Sub() HeaderClicked(g)
            End If
            Controls.Add(g.Header)
            If g._container IsNot Nothing AndAlso g._container.Parent IsNot Me Then Controls.Add(g._container)
            If g.ItemPanel IsNot Nothing Then Controls.Add(g.ItemPanel)
        End Sub

        Friend Sub Detach(g As UltraExplorerBarGroup)
            Controls.Remove(g.Header)
            If g._container IsNot Nothing Then Controls.Remove(g._container)
            If g.ItemPanel IsNot Nothing Then Controls.Remove(g.ItemPanel)
            g.Bar = Nothing
        End Sub

        Private Sub HeaderClicked(g As UltraExplorerBarGroup)
            RaiseEvent GroupClick(Me, New GroupEventArgs(g))
            If _style = UltraExplorerBarStyle.OutlookNavigationPane Then
                g.Expanded = True
            Else
                g.Expanded = Not g.Expanded
            End If
        End Sub

        ' Raises GroupExpanding or GroupCollapsing; False when a handler cancels.
        Friend Function OnGroupExpandChanging(g As UltraExplorerBarGroup, expanding As Boolean) As Boolean
            If _initializing Then Return True
            Dim e As New CancelableGroupEventArgs(g)
            If expanding Then RaiseEvent GroupExpanding(Me, e) Else RaiseEvent GroupCollapsing(Me, e)
            Return Not e.Cancel
        End Function

        Friend Sub OnGroupExpandChanged(g As UltraExplorerBarGroup)
            If _style = UltraExplorerBarStyle.OutlookNavigationPane AndAlso g.Expanded Then
                For Each other As UltraExplorerBarGroup In _groups
                    If other IsNot g AndAlso other.Expanded Then other.Expanded = False
                Next
            End If
            If _initializing Then Return
            If g.Expanded Then RaiseEvent GroupExpanded(Me, New GroupEventArgs(g)) Else RaiseEvent GroupCollapsed(Me, New GroupEventArgs(g))
        End Sub

        Friend Sub RefreshGroups()
            If Not _initializing Then PerformLayout()
        End Sub

        Private Sub BuildItems(g As UltraExplorerBarGroup)
            If g.Items.Count = 0 Then Return
            If g.ItemPanel Is Nothing Then
                g.ItemPanel = New FlowLayoutPanel() With {.FlowDirection = FlowDirection.TopDown, .WrapContents = False}
                Controls.Add(g.ItemPanel)
            End If
            If g.ItemPanel.Controls.Count = g.Items.Count Then Return
            g.ItemPanel.Controls.Clear()
            For Each it As UltraExplorerBarItem In g.Items
                Dim item = it
                Dim link As New LinkLabel() With {.Text = it.Text, .AutoSize = True}
                AddHandler link.LinkClicked, Sub() RaiseEvent ItemClick(Me, New ItemEventArgs(item))
                g.ItemPanel.Controls.Add(link)
            Next
        End Sub

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            Dim outer = LayingOut
            LayingOut = True
            Try
                LayOut(levent)
            Finally
                LayingOut = outer
            End Try
        End Sub

        ' The groups are placed before the base control's layout, which sizes the scroll range to them; groups
        ' higher than the bar leave room for its scroll bar (Mono's client area takes the scroll bar in).
        Private Sub LayOut(levent As LayoutEventArgs)
            If Not _initializing AndAlso PlaceGroups(ClientSize.Width) > ClientSize.Height Then PlaceGroups(ClientSize.Width - SystemInformation.VerticalScrollBarWidth)
            MyBase.OnLayout(levent)
        End Sub

        ' Places the groups in that width and gives the height they take.
        Private Function PlaceGroups(clientWidth As Integer) As Integer
            Dim width = clientWidth - _margins.Left - _margins.Right
            Dim visibleGroups = _groups.Cast(Of UltraExplorerBarGroup)().Where(Function(g) g.Visible).ToList()
            Dim fill = 0
            If _style = UltraExplorerBarStyle.OutlookNavigationPane Then fill = Math.Max(0, ClientSize.Height - visibleGroups.Count * HeaderHeight)
            Dim y = AutoScrollPosition.Y
            For Each c In Controls.OfType(Of UltraExplorerBarContainerControl)()
                If Not _groups.Cast(Of UltraExplorerBarGroup)().Any(Function(g) g._container Is c) Then c.Visible = False
            Next
            For Each g As UltraExplorerBarGroup In _groups
                BuildItems(g)
                g.Header.Visible = g.Visible
                g.Header.Text = If(g.Expanded, "▾ ", "▸ ") & g.Text
                g.Header.Enabled = g.Enabled
                Dim body As Control = If(CType(g._container, Control), g.ItemPanel)
                If Not g.Visible Then
                    If body IsNot Nothing Then body.Visible = False
                    Continue For
                End If
                g.Header.SetBounds(_margins.Left, y, width, HeaderHeight)
                y += HeaderHeight
                If body IsNot Nothing Then
                    body.Visible = g.Expanded
                    If g.Expanded Then
                        Dim h As Integer
                        If fill > 0 Then
                            h = fill
                        ElseIf g.Settings.ContainerHeight > 0 Then
                            h = g.Settings.ContainerHeight
                        ElseIf body Is g.ItemPanel Then
                            h = g.ItemPanel.PreferredSize.Height
                        Else
                            h = body.Height
                        End If
                        body.SetBounds(_margins.Left, y, width, h)
                        y += h
                    End If
                End If
            Next
            AutoScrollMinSize = New Size(0, y - AutoScrollPosition.Y)
            Return AutoScrollMinSize.Height
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            PerformLayout()
        End Sub
    End Class

End Namespace
