' Stand-in for Infragistics.Win.UltraWinToolbars (not available here), built on Windows Forms ToolStrip,
' ContextMenuStrip and TabControl. The whole used surface compiles; the ribbon, toolbars and popup menus
' are shown in a plain form: ribbon tabs as tab pages, groups as tool strips, popup menus as context menus.
Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinToolbars

    Public Enum DockedPosition
        Left = 0
        Right = 1
        Top = 2
        Bottom = 3
    End Enum

    Public Enum RibbonToolSize
        [Default] = 0
        ImageOnly = 1
        Normal = 2
        Large = 3
    End Enum

    Public Enum ToolDisplayStyle
        [Default] = 0
        ImageOnlyOnToolbars = 1
        TextOnlyAlways = 2
        TextOnlyInMenus = 3
        ImageAndText = 4
    End Enum

    Public Class AppearancesLarge
        Public Property Appearance As Appearance
    End Class

    Public Class AppearancesSmall
        Public Property Appearance As Appearance
    End Class

    ' Properties shared by a tool and all its instances; shown items follow their changes.
    Public Class SharedProps
        Private _caption As String
        Private _visible As Boolean = True
        Private _enabled As Boolean = True
        Private ReadOnly _large As New AppearancesLarge()
        Private ReadOnly _small As New AppearancesSmall()
        Friend ReadOnly Items As New List(Of ToolStripItem)

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                For Each it In Items
                    it.Text = value
                Next
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                For Each it In Items
                    it.Visible = value
                Next
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                For Each it In Items
                    it.Enabled = value
                Next
            End Set
        End Property

        Public Property DisplayStyle As ToolDisplayStyle

        Public ReadOnly Property AppearancesLarge As AppearancesLarge
            Get
                Return _large
            End Get
        End Property

        Public ReadOnly Property AppearancesSmall As AppearancesSmall
            Get
                Return _small
            End Get
        End Property

        Friend Function GetImage(large As Boolean) As Image
            Dim a = If(large, If(_large.Appearance, _small.Appearance), If(_small.Appearance, _large.Appearance))
            Return If(a Is Nothing, Nothing, a.ImageValue)
        End Function

        Friend Sub Bind(item As ToolStripItem, large As Boolean)
            item.Text = _caption
            item.Visible = _visible
            item.Enabled = _enabled
            If DisplayStyle <> ToolDisplayStyle.TextOnlyAlways Then item.Image = GetImage(large)
            Items.Add(item)
        End Sub
    End Class

    Public Class InstanceProps
        Public Property MinimumSizeOnRibbon As RibbonToolSize
        Public Property PreferredSizeOnRibbon As RibbonToolSize
    End Class

    ' A tool. A tool in the manager's Tools is the root; a tool of the same key placed on a toolbar,
    ' ribbon group or popup menu is an instance and shares the root's SharedProps and state.
    Public MustInherit Class ToolBase
        Private ReadOnly _key As String
        Private ReadOnly _shared As New SharedProps()
        Private ReadOnly _instanceProps As New InstanceProps()
        Friend RootTool As ToolBase

        Protected Sub New(key As String)
            _key = key
        End Sub

        Public ReadOnly Property Key As String
            Get
                Return _key
            End Get
        End Property

        Public Property Tag As Object

        Public ReadOnly Property SharedProps As SharedProps
            Get
                Return Root._shared
            End Get
        End Property

        Public ReadOnly Property SharedPropsInternal As SharedProps
            Get
                Return _shared
            End Get
        End Property

        Public ReadOnly Property InstanceProps As InstanceProps
            Get
                Return _instanceProps
            End Get
        End Property

        Friend ReadOnly Property Root As ToolBase
            Get
                Return If(RootTool, Me)
            End Get
        End Property

        Friend Function CreateInstance() As ToolBase
            Dim copy = DirectCast(MemberwiseClone(), ToolBase)
            copy.RootTool = Root
            copy.Tag = Nothing
            Return copy
        End Function

        ' The item that shows this tool in a tool strip or menu.
        Friend Overridable Function CreateItem(manager As UltraToolbarsManager, large As Boolean) As ToolStripItem
            Dim item As New ToolStripButton()
            If large Then
                item.TextImageRelation = TextImageRelation.ImageAboveText
                item.ImageScaling = ToolStripItemImageScaling.None
            End If
            SharedProps.Bind(item, large)
            AddHandler item.Click, Sub() manager.OnToolClick(Me, Nothing)
            Return item
        End Function

        Friend Overridable Function CreateMenuItem(manager As UltraToolbarsManager) As ToolStripItem
            Dim item As New ToolStripMenuItem()
            SharedProps.Bind(item, False)
            AddHandler item.Click, Sub() manager.OnToolClick(Me, Nothing)
            Return item
        End Function
    End Class

    Public Class ButtonTool
        Inherits ToolBase
        Public Sub New(key As String)
            MyBase.New(key)
        End Sub
    End Class

    Public Class LabelTool
        Inherits ToolBase
        Public Sub New(key As String)
            MyBase.New(key)
        End Sub

        Friend Overrides Function CreateItem(manager As UltraToolbarsManager, large As Boolean) As ToolStripItem
            Dim item As New ToolStripLabel()
            SharedProps.Bind(item, False)
            Return item
        End Function
    End Class

    Public Class StateButtonTool
        Inherits ToolBase
        Private _checked As Boolean
        Friend ReadOnly Items As New List(Of ToolStripItem)

        Public Sub New(key As String, optionSetKey As String)
            MyBase.New(key)
            Me.OptionSetKey = optionSetKey
        End Sub

        Public ReadOnly Property OptionSetKey As String

        Public Property Checked As Boolean
            Get
                Return DirectCast(Root, StateButtonTool)._checked
            End Get
            Set(value As Boolean)
                Dim r = DirectCast(Root, StateButtonTool)
                r._checked = value
                For Each it In r.Items
                    If TypeOf it Is ToolStripButton Then DirectCast(it, ToolStripButton).Checked = value
                    If TypeOf it Is ToolStripMenuItem Then DirectCast(it, ToolStripMenuItem).Checked = value
                Next
            End Set
        End Property

        Friend Overrides Function CreateItem(manager As UltraToolbarsManager, large As Boolean) As ToolStripItem
            Dim item As New ToolStripButton() With {.Checked = Checked}
            SharedProps.Bind(item, large)
            DirectCast(Root, StateButtonTool).Items.Add(item)
            AddHandler item.Click, Sub() Toggle(manager)
            Return item
        End Function

        Friend Overrides Function CreateMenuItem(manager As UltraToolbarsManager) As ToolStripItem
            Dim item As New ToolStripMenuItem() With {.Checked = Checked}
            SharedProps.Bind(item, False)
            DirectCast(Root, StateButtonTool).Items.Add(item)
            AddHandler item.Click, Sub() Toggle(manager)
            Return item
        End Function

        Private Sub Toggle(manager As UltraToolbarsManager)
            Checked = Not Checked
            manager.OnToolClick(Me, Nothing)
        End Sub
    End Class

    Public Class TextBoxTool
        Inherits ToolBase
        Private _text As String = ""
        Private _box As ToolStripTextBox

        Public Sub New(key As String)
            MyBase.New(key)
        End Sub

        Public Property Text As String
            Get
                Dim r = DirectCast(Root, TextBoxTool)
                Return If(r._box IsNot Nothing, r._box.Text, r._text)
            End Get
            Set(value As String)
                Dim r = DirectCast(Root, TextBoxTool)
                r._text = value
                If r._box IsNot Nothing Then r._box.Text = value
            End Set
        End Property

        Friend Overrides Function CreateItem(manager As UltraToolbarsManager, large As Boolean) As ToolStripItem
            Dim r = DirectCast(Root, TextBoxTool)
            Dim box As New ToolStripTextBox() With {.Text = Text, .Width = 150}
            r._box = box
            box.Visible = SharedProps.Visible
            AddHandler box.KeyPress, Sub(s, e)
                                         Dim args As New ToolKeyPressEventArgs(Me, e.KeyChar)
                                         manager.OnToolKeyPress(args)
                                         e.Handled = args.Handled
                                     End Sub
            Return box
        End Function

        Friend Overrides Function CreateMenuItem(manager As UltraToolbarsManager) As ToolStripItem
            Return CreateItem(manager, False)
        End Function
    End Class

    Public Class ListToolItem
        Public Sub New()
        End Sub

        Public Sub New(key As String)
            Me.Key = key
            Me.Text = key
        End Sub

        Public Property Key As String
        Public Property Text As String
        Public Property Value As Object
    End Class

    Public Class ListToolItemsCollection
        Implements IEnumerable
        Private ReadOnly _items As New List(Of ListToolItem)

        Public Function Add(item As ListToolItem) As ListToolItem
            _items.Add(item)
            Return item
        End Function

        Public Function Add(key As String, text As String) As ListToolItem
            Return Add(New ListToolItem(key) With {.Text = text})
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As ListToolItem
            Get
                Return _items(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    ' A list of items, shown as a sub-menu; clicking an item selects it and raises ToolClick with the item.
    Public Class ListTool
        Inherits ToolBase
        Private _items As New ListToolItemsCollection()
        Private _selected As Integer = -1

        Public Sub New(key As String)
            MyBase.New(key)
        End Sub

        Public ReadOnly Property ListToolItems As ListToolItemsCollection
            Get
                Return DirectCast(Root, ListTool)._items
            End Get
        End Property

        Public ReadOnly Property ListToolItemsInternal As ListToolItemsCollection
            Get
                Return _items
            End Get
        End Property

        Public Property SelectedItemIndex As Integer
            Get
                Return DirectCast(Root, ListTool)._selected
            End Get
            Set(value As Integer)
                DirectCast(Root, ListTool)._selected = value
            End Set
        End Property

        Public Property MaxItemsToDisplay As Integer

        Friend Overrides Function CreateItem(manager As UltraToolbarsManager, large As Boolean) As ToolStripItem
            Dim item As New ToolStripDropDownButton()
            SharedProps.Bind(item, large)
            FillDropDown(item, manager)
            Return item
        End Function

        Friend Overrides Function CreateMenuItem(manager As UltraToolbarsManager) As ToolStripItem
            Dim item As New ToolStripMenuItem()
            SharedProps.Bind(item, False)
            FillDropDown(item, manager)
            Return item
        End Function

        Private Sub FillDropDown(owner As ToolStripDropDownItem, manager As UltraToolbarsManager)
            AddHandler owner.DropDownOpening, Sub()
                                                  owner.DropDownItems.Clear()
                                                  Dim i = 0
                                                  For Each li As ListToolItem In ListToolItems
                                                      Dim index = i, listItem = li
                                                      Dim mi As New ToolStripMenuItem(li.Text) With {.Checked = (i = SelectedItemIndex)}
                                                      AddHandler mi.Click, Sub()
                                                                               SelectedItemIndex = index
                                                                               manager.OnToolClick(Me, listItem)
                                                                           End Sub
                                                      owner.DropDownItems.Add(mi)
                                                      i += 1
                                                  Next
                                              End Sub
            owner.DropDownItems.Add(New ToolStripMenuItem())
        End Sub
    End Class

    Public Class PopupMenuTool
        Inherits ToolBase
        Private ReadOnly _tools As ToolsCollection

        Public Sub New(key As String)
            MyBase.New(key)
            _tools = New ToolsCollection(Nothing)
        End Sub

        Public ReadOnly Property Tools As ToolsCollection
            Get
                Return DirectCast(Root, PopupMenuTool)._tools
            End Get
        End Property

        Friend Sub FillMenu(items As ToolStripItemCollection, manager As UltraToolbarsManager)
            items.Clear()
            For Each t As ToolBase In Tools
                manager.LinkToRoot(t)
                items.Add(t.CreateMenuItem(manager))
            Next
        End Sub

        Friend Overrides Function CreateItem(manager As UltraToolbarsManager, large As Boolean) As ToolStripItem
            Dim item As New ToolStripDropDownButton()
            SharedProps.Bind(item, large)
            AddHandler item.DropDownOpening, Sub() FillMenu(item.DropDownItems, manager)
            item.DropDownItems.Add(New ToolStripMenuItem())
            Return item
        End Function

        Friend Overrides Function CreateMenuItem(manager As UltraToolbarsManager) As ToolStripItem
            Dim item As New ToolStripMenuItem()
            SharedProps.Bind(item, False)
            AddHandler item.DropDownOpening, Sub() FillMenu(item.DropDownItems, manager)
            item.DropDownItems.Add(New ToolStripMenuItem())
            Return item
        End Function
    End Class

    ' The tools of the manager (the roots, when Manager is set) or of a toolbar, ribbon group or popup menu.
    Public Class ToolsCollection
        Implements IEnumerable
        Private ReadOnly _tools As New List(Of ToolBase)
        Friend ReadOnly Manager As UltraToolbarsManager
        Friend Owner As UltraToolbarsManager

        Friend Sub New(manager As UltraToolbarsManager)
            Me.Manager = manager
        End Sub

        Private ReadOnly Property Roots As ToolsCollection
            Get
                Dim m = If(Manager, Owner)
                Return If(m Is Nothing, Nothing, m.Tools)
            End Get
        End Property

        Public Function Add(tool As ToolBase) As ToolBase
            _tools.Add(tool)
            Changed()
            Return tool
        End Function

        Public Sub AddRange(tools As ToolBase())
            _tools.AddRange(tools)
            Changed()
        End Sub

        ' Places an instance of the root tool with this key.
        Public Function AddTool(key As String) As ToolBase
            Return InsertTool(_tools.Count, key)
        End Function

        Public Function InsertTool(index As Integer, key As String) As ToolBase
            Dim root = If(Roots Is Nothing, Nothing, Roots.Find(key))
            If root Is Nothing Then Throw New ArgumentException("Tool '" & key & "' does not exist.")
            Dim inst = root.CreateInstance()
            _tools.Insert(index, inst)
            Changed()
            Return inst
        End Function

        Public Sub Remove(tool As ToolBase)
            _tools.Remove(tool)
            Changed()
        End Sub

        Public Function IndexOf(key As String) As Integer
            Return _tools.FindIndex(Function(t) String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function Exists(key As String) As Boolean
            Return IndexOf(key) >= 0
        End Function

        Friend Function Find(key As String) As ToolBase
            Dim i = IndexOf(key)
            Return If(i < 0, Nothing, _tools(i))
        End Function

        Default Public ReadOnly Property Item(key As String) As ToolBase
            Get
                Dim t = Find(key)
                If t Is Nothing Then Throw New KeyNotFoundException("Tool '" & key & "' does not exist.")
                Return t
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As ToolBase
            Get
                Return _tools(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _tools.Count
            End Get
        End Property

        Private Sub Changed()
            Dim m = If(Manager, Owner)
            If m Is Nothing Then Return
            For Each p In _tools.OfType(Of PopupMenuTool)()
                p.Tools.Owner = m
            Next
            m.RequestRebuild()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _tools.GetEnumerator()
        End Function
    End Class

    Public Class UltraToolbar
        Private ReadOnly _tools As New ToolsCollection(Nothing)

        Public Sub New(key As String)
            Me.Key = key
        End Sub

        Public ReadOnly Property Key As String
        Public Property Text As String
        Public Property Visible As Boolean = True
        Public Property DockedColumn As Integer
        Public Property DockedRow As Integer

        Public ReadOnly Property Tools As ToolsCollection
            Get
                Return _tools
            End Get
        End Property

        Public ReadOnly Property NonInheritedTools As ToolsCollection
            Get
                Return _tools
            End Get
        End Property
    End Class

    Public Class UltraToolbarsCollection
        Implements IEnumerable
        Private ReadOnly _owner As UltraToolbarsManager
        Private ReadOnly _bars As New List(Of UltraToolbar)

        Friend Sub New(owner As UltraToolbarsManager)
            _owner = owner
        End Sub

        Public Sub AddRange(toolbars As UltraToolbar())
            For Each tb In toolbars
                tb.Tools.Owner = _owner
            Next
            _bars.AddRange(toolbars)
            _owner.RequestRebuild()
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As UltraToolbar
            Get
                Return _bars(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _bars.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _bars.GetEnumerator()
        End Function
    End Class

    Public Class RibbonGroupSettings
        Public Property CanCollapse As DefaultableBoolean
    End Class

    Public Class RibbonGroup
        Private ReadOnly _tools As New ToolsCollection(Nothing)
        Private ReadOnly _settings As New RibbonGroupSettings()
        Private _visible As Boolean = True
        Friend Tab As RibbonTab

        Public Sub New(key As String)
            Me.Key = key
        End Sub

        Public ReadOnly Property Key As String
        Public Property Caption As String

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If Tab IsNot Nothing AndAlso Tab.Ribbon IsNot Nothing Then Tab.Ribbon.ToolbarsManager.RequestRebuild()
            End Set
        End Property

        Public ReadOnly Property Tools As ToolsCollection
            Get
                Return _tools
            End Get
        End Property

        Public ReadOnly Property Settings As RibbonGroupSettings
            Get
                Return _settings
            End Get
        End Property
    End Class

    Public Class RibbonGroupCollection
        Implements IEnumerable
        Private ReadOnly _tab As RibbonTab
        Private ReadOnly _groups As New List(Of RibbonGroup)

        Friend Sub New(tab As RibbonTab)
            _tab = tab
        End Sub

        Public Sub AddRange(groups As RibbonGroup())
            For Each g In groups
                g.Tab = _tab
            Next
            _groups.AddRange(groups)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _groups.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _groups.GetEnumerator()
        End Function
    End Class

    Public Class RibbonTab
        Private ReadOnly _groups As RibbonGroupCollection
        Private _visible As Boolean = True
        Private _caption As String
        Friend Page As TabPage

        Public Sub New(key As String)
            Me.Key = key
            _groups = New RibbonGroupCollection(Me)
        End Sub

        Public ReadOnly Property Key As String
        Public Property Tag As Object
        Public Property Ribbon As Ribbon

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                If Page IsNot Nothing Then Page.Text = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                If _visible = value Then Return
                _visible = value
                If Ribbon IsNot Nothing Then Ribbon.ToolbarsManager.RequestRebuild()
            End Set
        End Property

        Public ReadOnly Property Groups As RibbonGroupCollection
            Get
                Return _groups
            End Get
        End Property
    End Class

    Public Class RibbonTabCollection
        Implements IEnumerable
        Private ReadOnly _ribbon As Ribbon
        Private ReadOnly _tabs As New List(Of RibbonTab)

        Friend Sub New(ribbon As Ribbon)
            _ribbon = ribbon
        End Sub

        Public Sub AddRange(tabs As RibbonTab())
            For Each t In tabs
                t.Ribbon = _ribbon
            Next
            _tabs.AddRange(tabs)
            _ribbon.ToolbarsManager.RequestRebuild()
        End Sub

        Default Public ReadOnly Property Item(key As String) As RibbonTab
            Get
                Dim t = _tabs.Find(Function(x) String.Equals(x.Key, key, StringComparison.OrdinalIgnoreCase))
                If t Is Nothing Then Throw New KeyNotFoundException("Ribbon tab '" & key & "' does not exist.")
                Return t
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As RibbonTab
            Get
                Return _tabs(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _tabs.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _tabs.GetEnumerator()
        End Function
    End Class

    Public Class Ribbon
        Private ReadOnly _manager As UltraToolbarsManager
        Private ReadOnly _tabs As RibbonTabCollection
        Private _visible As Boolean
        Private _selectedTab As RibbonTab
        Friend TabControl As TabControl

        Friend Sub New(manager As UltraToolbarsManager)
            _manager = manager
            _tabs = New RibbonTabCollection(Me)
        End Sub

        Public ReadOnly Property ToolbarsManager As UltraToolbarsManager
            Get
                Return _manager
            End Get
        End Property

        Public ReadOnly Property Tabs As RibbonTabCollection
            Get
                Return _tabs
            End Get
        End Property

        Public ReadOnly Property NonInheritedRibbonTabs As RibbonTabCollection
            Get
                Return _tabs
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                _manager.RequestRebuild()
            End Set
        End Property

        Public Property SelectedTab As RibbonTab
            Get
                If _selectedTab Is Nothing OrElse Not _selectedTab.Visible Then
                    Return _tabs.Cast(Of RibbonTab)().FirstOrDefault(Function(t) t.Visible)
                End If
                Return _selectedTab
            End Get
            Set(value As RibbonTab)
                _selectedTab = value
                If TabControl IsNot Nothing AndAlso value IsNot Nothing AndAlso value.Page IsNot Nothing AndAlso TabControl.TabPages.Contains(value.Page) Then
                    TabControl.SelectedTab = value.Page
                End If
            End Set
        End Property
    End Class

    Public Class ToolClickEventArgs
        Inherits EventArgs
        Public Sub New(tool As ToolBase, listToolItem As ListToolItem)
            Me.Tool = tool
            Me.ListToolItem = listToolItem
        End Sub
        Public ReadOnly Property Tool As ToolBase
        Public ReadOnly Property ListToolItem As ListToolItem
    End Class

    Public Class ToolKeyPressEventArgs
        Inherits EventArgs
        Public Sub New(tool As ToolBase, keyChar As Char)
            Me.Tool = tool
            Me.KeyChar = keyChar
        End Sub
        Public ReadOnly Property Tool As ToolBase
        Public ReadOnly Property KeyChar As Char
        Public Property Handled As Boolean
    End Class

    ' The area of the container where the manager shows its ribbon (top) and toolbars.
    Public Class UltraToolbarsDockArea
        Inherits Panel
        Private _position As DockedPosition

        Public Property ToolbarsManager As UltraToolbarsManager
        Public Property InitialResizeAreaExtent As Integer

        Public Property DockedPosition As DockedPosition
            Get
                Return _position
            End Get
            Set(value As DockedPosition)
                _position = value
                Select Case value
                    Case DockedPosition.Left : Dock = DockStyle.Left
                    Case DockedPosition.Right : Dock = DockStyle.Right
                    Case DockedPosition.Top : Dock = DockStyle.Top
                    Case DockedPosition.Bottom : Dock = DockStyle.Bottom
                End Select
            End Set
        End Property
    End Class

    ' Holds the tools, toolbars and ribbon; shows them in the container's top dock area (or at the
    ' container's top) and shows popup menus on request.
    Public Class UltraToolbarsManager
        Inherits Component
        Implements ISupportInitialize
        Private ReadOnly _tools As ToolsCollection
        Private ReadOnly _toolbars As UltraToolbarsCollection
        Private ReadOnly _ribbon As Ribbon
        Private _initializing As Boolean
        Private _visible As Boolean = True
        Private _dockWithin As Control
        Private _host As Control

        Public Event ToolClick(sender As Object, e As ToolClickEventArgs)
        Public Event ToolKeyPress(sender As Object, e As ToolKeyPressEventArgs)

        Public Sub New()
            _tools = New ToolsCollection(Me)
            _toolbars = New UltraToolbarsCollection(Me)
            _ribbon = New Ribbon(Me)
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public ReadOnly Property Tools As ToolsCollection
            Get
                Return _tools
            End Get
        End Property

        Public ReadOnly Property Toolbars As UltraToolbarsCollection
            Get
                Return _toolbars
            End Get
        End Property

        Public ReadOnly Property Ribbon As Ribbon
            Get
                Return _ribbon
            End Get
        End Property

        Public Property DesignerFlags As Integer
        Public Property DockWithinContainerBaseType As Type
        Public Property ShowFullMenusDelay As Integer
        Public Property SettingsKey As String

        Public Property DockWithinContainer As Control
            Get
                Return _dockWithin
            End Get
            Set(value As Control)
                _dockWithin = value
                RequestRebuild()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                RequestRebuild()
            End Set
        End Property

        Public Sub ShowPopup(key As String)
            ShowPopup(key, Nothing)
        End Sub

        ' Shows the popup menu tool under the control (or at the mouse when there is none).
        Public Sub ShowPopup(key As String, owner As Control)
            Dim popup = TryCast(_tools.Find(key), PopupMenuTool)
            If popup Is Nothing Then Return
            Dim menu As New ContextMenuStrip()
            popup.FillMenu(menu.Items, Me)
            If owner IsNot Nothing Then
                menu.Show(owner, New Point(0, owner.Height))
            Else
                menu.Show(Cursor.Position)
            End If
        End Sub

        Friend Sub OnToolClick(tool As ToolBase, item As ListToolItem)
            RaiseEvent ToolClick(Me, New ToolClickEventArgs(tool, item))
        End Sub

        Friend Sub OnToolKeyPress(e As ToolKeyPressEventArgs)
            RaiseEvent ToolKeyPress(Me, e)
        End Sub

        Friend Sub LinkToRoot(tool As ToolBase)
            If tool.RootTool IsNot Nothing Then Return
            Dim root = _tools.Find(tool.Key)
            If root IsNot Nothing AndAlso root IsNot tool Then tool.RootTool = root
        End Sub

        Friend Sub RequestRebuild()
            If Not _initializing Then Rebuild()
        End Sub

        ' Shows the ribbon (a TabControl whose pages hold a tool strip of their groups) and the
        ' toolbars (tool strips) in the top dock area.
        Private Sub Rebuild()
            If _dockWithin Is Nothing Then Return
            If _host Is Nothing Then
                _host = _dockWithin.Controls.OfType(Of UltraToolbarsDockArea)().FirstOrDefault(Function(d) d.ToolbarsManager Is Me AndAlso d.DockedPosition = DockedPosition.Top)
                If _host Is Nothing Then
                    _host = New UltraToolbarsDockArea() With {.ToolbarsManager = Me, .DockedPosition = DockedPosition.Top}
                    _dockWithin.Controls.Add(_host)
                End If
            End If
            Dim selectedKey = If(_ribbon.SelectedTab Is Nothing, Nothing, _ribbon.SelectedTab.Key)
            _host.SuspendLayout()
            _host.Controls.Clear()
            _ribbon.TabControl = Nothing
            Dim height = 0
            If _visible Then
                For Each tb As UltraToolbar In _toolbars
                    If Not tb.Visible Then Continue For
                    Dim strip As New ToolStrip() With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
                    For Each t As ToolBase In tb.Tools
                        LinkToRoot(t)
                        strip.Items.Add(t.CreateItem(Me, False))
                    Next
                    _host.Controls.Add(strip)
                    height += strip.PreferredSize.Height
                Next
                If _ribbon.Visible Then
                    Dim tabs As New TabControl() With {.Dock = DockStyle.Top, .Height = 110}
                    For Each rt As RibbonTab In _ribbon.Tabs
                        If Not rt.Visible Then Continue For
                        Dim page As New TabPage(rt.Caption)
                        rt.Page = page
                        Dim strip As New ToolStrip() With {.Dock = DockStyle.Fill, .GripStyle = ToolStripGripStyle.Hidden, .ImageScalingSize = New Size(32, 32)}
                        For Each g As RibbonGroup In rt.Groups
                            If Not g.Visible Then Continue For
                            If strip.Items.Count > 0 Then strip.Items.Add(New ToolStripSeparator())
                            For Each t As ToolBase In g.Tools
                                LinkToRoot(t)
                                strip.Items.Add(t.CreateItem(Me, True))
                            Next
                        Next
                        page.Controls.Add(strip)
                        tabs.TabPages.Add(page)
                        If rt.Key = selectedKey Then tabs.SelectedTab = page
                    Next
                    AddHandler tabs.SelectedIndexChanged, Sub()
                                                              _ribbon.SelectedTab = _ribbon.Tabs.Cast(Of RibbonTab)().FirstOrDefault(Function(t) t.Page Is tabs.SelectedTab)
                                                          End Sub
                    _ribbon.TabControl = tabs
                    _host.Controls.Add(tabs)
                    height += tabs.Height
                End If
            End If
            _host.Height = height
            _host.ResumeLayout()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            Rebuild()
        End Sub
    End Class

End Namespace
