' Stand-in for Infragistics.Win.UltraWinTree (not available here), built on the Windows Forms TreeView.
' Each UltraTreeNode keeps a TreeNode; check boxes show as the TreeView's (the third, indeterminate
' state is kept in CheckedState and shown unchecked).
Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinTree

    Public Enum NodeStyle
        [Default] = 0
        Standard = 1
        CheckBox = 2
        CheckBoxTriState = 3
        CheckboxTriStateWithCascade = 4
        OptionButton = 5
    End Enum

    Public Enum UltraTreeDisplayStyle
        [Default] = 0
        Standard = 1
        WindowsVista = 2
        Windows8 = 3
    End Enum

    Public Class Override
        Private _nodeStyle As NodeStyle
        Private ReadOnly _nodeAppearance As New Appearance()
        Public Event Changed As EventHandler

        Public Sub New()
            AddHandler _nodeAppearance.Changed, Sub() RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Property NodeStyle As NodeStyle
            Get
                Return _nodeStyle
            End Get
            Set(value As NodeStyle)
                _nodeStyle = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public ReadOnly Property NodeAppearance As Appearance
            Get
                Return _nodeAppearance
            End Get
        End Property
    End Class

    Public Class NodeTextUIElement
        Inherits UIElement
        Public Sub New(parent As UIElement, rect As Rectangle)
            MyBase.New(parent, rect)
        End Sub
    End Class

    Public Class NodeEventArgs
        Inherits EventArgs
        Public Sub New(node As UltraTreeNode)
            TreeNode = node
        End Sub
        Public ReadOnly Property TreeNode As UltraTreeNode
    End Class

    Public Class BeforeCheckEventArgs
        Inherits CancelEventArgs
        Public Sub New(node As UltraTreeNode, newValue As CheckState)
            TreeNode = node
            Me.NewValue = newValue
        End Sub
        Public ReadOnly Property TreeNode As UltraTreeNode
        Public ReadOnly Property NewValue As CheckState
    End Class

    Public Class NodeEnumerator
        Implements IEnumerator
        Private ReadOnly _nodes As List(Of UltraTreeNode)
        Private _index As Integer = -1

        Friend Sub New(nodes As List(Of UltraTreeNode))
            _nodes = nodes
        End Sub

        Public ReadOnly Property Current As Object Implements IEnumerator.Current
            Get
                Return _nodes(_index)
            End Get
        End Property

        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            _index += 1
            Return _index < _nodes.Count
        End Function

        Public Sub Reset() Implements IEnumerator.Reset
            _index = -1
        End Sub
    End Class

    Public Class TreeNodesCollection
        Implements IEnumerable
        Private ReadOnly _nodes As New List(Of UltraTreeNode)
        Friend ReadOnly ParentNode As UltraTreeNode
        Friend Tree As UltraTree

        Friend Sub New(parentNode As UltraTreeNode, tree As UltraTree)
            Me.ParentNode = parentNode
            Me.Tree = tree
        End Sub

        ' The TreeNodeCollection where this collection's visible nodes are shown (Nothing when not in a tree).
        Friend ReadOnly Property Shown As TreeNodeCollection
            Get
                If ParentNode IsNot Nothing Then Return ParentNode.ShownChildren
                If Tree IsNot Nothing Then Return Tree.BaseNodes
                Return Nothing
            End Get
        End Property

        Public Function Add(key As String, text As String) As UltraTreeNode
            Return Add(New UltraTreeNode(key, text))
        End Function

        Public Function Add(node As UltraTreeNode) As UltraTreeNode
            _nodes.Add(node)
            node.Attach(Me)
            Return node
        End Function

        Public Sub AddRange(nodes As UltraTreeNode())
            For Each n In nodes
                Add(n)
            Next
        End Sub

        Public Sub Remove(node As UltraTreeNode)
            If _nodes.Remove(node) Then node.Detach()
        End Sub

        Public Sub Clear()
            For Each n In _nodes.ToList()
                n.Detach()
            Next
            _nodes.Clear()
        End Sub

        Public Function Exists(key As String) As Boolean
            Return _nodes.Exists(Function(n) String.Equals(n.Key, key, StringComparison.OrdinalIgnoreCase))
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _nodes.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(key As String) As UltraTreeNode
            Get
                Dim n = _nodes.Find(Function(x) String.Equals(x.Key, key, StringComparison.OrdinalIgnoreCase))
                If n Is Nothing Then Throw New KeyNotFoundException("Node '" & key & "' does not exist.")
                Return n
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UltraTreeNode
            Get
                Return _nodes(index)
            End Get
        End Property

        Friend Function IndexOf(node As UltraTreeNode) As Integer
            Return _nodes.IndexOf(node)
        End Function

        Friend ReadOnly Property List As List(Of UltraTreeNode)
            Get
                Return _nodes
            End Get
        End Property

        Public Function GetEnumerator() As NodeEnumerator
            Return New NodeEnumerator(_nodes.ToList())
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class UltraTreeNode
        Private ReadOnly _tn As New TreeNode()
        Private ReadOnly _nodes As TreeNodesCollection
        Private _override As Override
        Private _checked As CheckState
        Private _visible As Boolean = True
        Private _enabled As Boolean = True
        Private _key As String
        Private _collection As TreeNodesCollection

        Public Sub New()
            _tn.Tag = Me
            _nodes = New TreeNodesCollection(Me, Nothing)
        End Sub

        Public Sub New(key As String, text As String)
            Me.New()
            _key = key
            Me.Text = text
        End Sub

        Public Property Key As String
            Get
                Return _key
            End Get
            Set(value As String)
                _key = value
            End Set
        End Property

        Public Property Tag As Object

        Public Property Text As String
            Get
                Return _tn.Text
            End Get
            Set(value As String)
                _tn.Text = value
            End Set
        End Property

        Public ReadOnly Property Nodes As TreeNodesCollection
            Get
                Return _nodes
            End Get
        End Property

        Public ReadOnly Property Parent As UltraTreeNode
            Get
                Return If(_collection Is Nothing, Nothing, _collection.ParentNode)
            End Get
        End Property

        Public ReadOnly Property ParentNodesCollection As TreeNodesCollection
            Get
                Return _collection
            End Get
        End Property

        Public ReadOnly Property Control As UltraTree
            Get
                Return If(_collection Is Nothing, Nothing, If(_collection.Tree, If(Parent Is Nothing, Nothing, Parent.Control)))
            End Get
        End Property

        Public Property Override As Override
            Get
                If _override Is Nothing Then Me.Override = New Override()
                Return _override
            End Get
            Set(value As Override)
                If _override IsNot Nothing Then RemoveHandler _override.Changed, AddressOf OverrideChanged
                _override = value
                If value IsNot Nothing Then AddHandler value.Changed, AddressOf OverrideChanged
                OverrideChanged(Nothing, EventArgs.Empty)
            End Set
        End Property

        Private Sub OverrideChanged(sender As Object, e As EventArgs)
            If _override Is Nothing Then Return
            Dim a = _override.NodeAppearance
            Dim tree = Control
            Dim baseFont = If(tree IsNot Nothing, tree.Font, SystemFonts.DefaultFont)
            Dim f = a.FontData.ApplyTo(baseFont)
            _tn.NodeFont = If(f Is baseFont, Nothing, f)
            If Not a.ForeColor.IsEmpty Then _tn.ForeColor = a.ForeColor
            If Not a.BackColor.IsEmpty Then _tn.BackColor = a.BackColor
            If tree IsNot Nothing AndAlso IsCheckStyle(_override.NodeStyle) Then tree.CheckBoxes = True
        End Sub

        Friend Shared Function IsCheckStyle(style As NodeStyle) As Boolean
            Return style = NodeStyle.CheckBox OrElse style = NodeStyle.CheckBoxTriState OrElse style = NodeStyle.CheckboxTriStateWithCascade
        End Function

        ' Setting the state raises the tree's BeforeCheck (which may cancel) and AfterCheck.
        Public Property CheckedState As CheckState
            Get
                Return _checked
            End Get
            Set(value As CheckState)
                If _checked = value Then Return
                Dim tree = Control
                If tree IsNot Nothing AndAlso Not tree.OnNodeBeforeCheck(Me, value) Then
                    ShowChecked()
                    Return
                End If
                _checked = value
                ShowChecked()
                If tree IsNot Nothing Then tree.OnNodeAfterCheck(Me)
            End Set
        End Property

        Friend Sub ShowChecked()
            Dim tree = Control
            If tree IsNot Nothing Then tree.SettingCheck = True
            Try
                _tn.Checked = (_checked = CheckState.Checked)
            Finally
                If tree IsNot Nothing Then tree.SettingCheck = False
            End Try
        End Sub

        Public Property Expanded As Boolean
            Get
                Return _tn.IsExpanded
            End Get
            Set(value As Boolean)
                If value Then _tn.Expand() Else _tn.Collapse()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                _tn.ForeColor = If(value, Color.Empty, SystemColors.GrayText)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                If _visible = value Then Return
                _visible = value
                If value Then Show() Else _tn.Remove()
            End Set
        End Property

        Friend ReadOnly Property TreeNode As TreeNode
            Get
                Return _tn
            End Get
        End Property

        Friend ReadOnly Property ShownChildren As TreeNodeCollection
            Get
                Return _tn.Nodes
            End Get
        End Property

        Friend Sub Attach(collection As TreeNodesCollection)
            _collection = collection
            If _visible Then Show()
            RefreshShown()
        End Sub

        Private Sub RefreshShown()
            If _override IsNot Nothing Then OverrideChanged(Nothing, EventArgs.Empty)
            ShowChecked()
            For Each child In _nodes.List
                child.RefreshShown()
            Next
        End Sub

        Friend Sub Detach()
            _tn.Remove()
            _collection = Nothing
        End Sub

        ' Puts the TreeNode in its place among the shown siblings.
        Private Sub Show()
            If _collection Is Nothing Then Return
            Dim shown = _collection.Shown
            If shown Is Nothing OrElse _tn.Parent IsNot Nothing OrElse _tn.TreeView IsNot Nothing Then Return
            Dim index = 0
            For Each sibling In _collection.List
                If sibling Is Me Then Exit For
                If sibling.Visible Then index += 1
            Next
            shown.Insert(Math.Min(index, shown.Count), _tn)
        End Sub
    End Class

    ' A TreeView whose Nodes are UltraTreeNodes.
    Public Class UltraTree
        Inherits TreeView
        Implements ISupportInitialize
        Private ReadOnly _nodes As TreeNodesCollection
        Private _lastElementNode As TreeNode
        Friend SettingCheck As Boolean

        Public Shadows Event AfterCheck(sender As Object, e As NodeEventArgs)
        Public Shadows Event BeforeCheck(sender As Object, e As BeforeCheckEventArgs)
        Public Event MouseEnterElement(sender As Object, e As UIElementEventArgs)

        Public Sub New()
            _nodes = New TreeNodesCollection(Nothing, Me)
        End Sub

        Public Shadows ReadOnly Property Nodes As TreeNodesCollection
            Get
                Return _nodes
            End Get
        End Property

        Friend ReadOnly Property BaseNodes As TreeNodeCollection
            Get
                Return MyBase.Nodes
            End Get
        End Property

        Public Property DisplayStyle As UltraTreeDisplayStyle
        Public Property StyleSetName As String
        Public Property ImageTransparentColor As Color

        Public Property NodeConnectorColor As Color
            Get
                Return LineColor
            End Get
            Set(value As Color)
                LineColor = value
            End Set
        End Property

        Public Function GetNodeFromPoint(x As Integer, y As Integer) As UltraTreeNode
            Return GetNodeFromPoint(New Point(x, y))
        End Function

        Public Function GetNodeFromPoint(point As Point) As UltraTreeNode
            Dim tn = GetNodeAt(point)
            Return If(tn Is Nothing, Nothing, TryCast(tn.Tag, UltraTreeNode))
        End Function

        ' The node with this key anywhere in the tree (Nothing when there is none).
        Public Function GetNodeByKey(key As String) As UltraTreeNode
            Return FindByKey(_nodes, key)
        End Function

        Private Shared Function FindByKey(nodes As TreeNodesCollection, key As String) As UltraTreeNode
            For Each n In nodes.List
                If String.Equals(n.Key, key, StringComparison.OrdinalIgnoreCase) Then Return n
                Dim found = FindByKey(n.Nodes, key)
                If found IsNot Nothing Then Return found
            Next
            Return Nothing
        End Function

        Friend Function OnNodeBeforeCheck(node As UltraTreeNode, newValue As CheckState) As Boolean
            Dim e As New BeforeCheckEventArgs(node, newValue)
            RaiseEvent BeforeCheck(Me, e)
            Return Not e.Cancel
        End Function

        Friend Sub OnNodeAfterCheck(node As UltraTreeNode)
            RaiseEvent AfterCheck(Me, New NodeEventArgs(node))
        End Sub

        ' A click on a box sets the node's CheckedState, which raises the events.
        Protected Overrides Sub OnAfterCheck(e As TreeViewEventArgs)
            MyBase.OnAfterCheck(e)
            If SettingCheck Then Return
            Dim node = TryCast(e.Node.Tag, UltraTreeNode)
            If node Is Nothing Then Return
            Dim wanted = If(e.Node.Checked, CheckState.Checked, CheckState.Unchecked)
            If node.Override.NodeStyle <> NodeStyle.Default AndAlso Not UltraTreeNode.IsCheckStyle(node.Override.NodeStyle) Then
                node.ShowChecked()
            Else
                node.CheckedState = wanted
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim tn = GetNodeAt(e.Location)
            If tn IsNot Nothing AndAlso Not tn.Bounds.Contains(e.Location) Then tn = Nothing
            If tn Is _lastElementNode Then Return
            _lastElementNode = tn
            Dim root As New UIElement(Nothing, ClientRectangle)
            Dim element As UIElement = If(tn Is Nothing, root, New NodeTextUIElement(root, tn.Bounds))
            RaiseEvent MouseEnterElement(Me, New UIElementEventArgs(element))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
