' Stand-in for Microsoft.VisualBasic.PowerPacks (not available here): a ShapeContainer that
' draws its LineShapes with GDI+. The container lies behind the other controls of its parent and
' shows the parent's background; a line keeps its distance to the edges it is anchored to.
Imports System.Collections.ObjectModel

''' <summary>A straight line from StartPoint to EndPoint, in coordinates of its ShapeContainer.</summary>
Public Class LineShape
    Public Property StartPoint As Point
    Public Property EndPoint As Point
    Public Property BorderColor As Color = SystemColors.WindowText
    Public Property Anchor As AnchorStyles = AnchorStyles.Top Or AnchorStyles.Left

    ''' <summary>The container's client size when the line was added, the base for anchoring.</summary>
    Friend Property BaseSize As Size

    Friend Sub Draw(g As Graphics, size As Size)
        Dim dx As Integer = size.Width - BaseSize.Width
        Dim dy As Integer = size.Height - BaseSize.Height
        Using pen As New Pen(BorderColor)
            g.DrawLine(pen, Moved(StartPoint, EndPoint, dx, dy), Moved(EndPoint, StartPoint, dx, dy))
        End Using
    End Sub

    ''' <summary>
    ''' Moves a point with the container's growth: anchored to the right only, it follows the right
    ''' edge; anchored left and right, the point more to the right follows it, which stretches the
    ''' line. The same holds for bottom and top.
    ''' </summary>
    Private Function Moved(p As Point, other As Point, dx As Integer, dy As Integer) As Point
        Return New Point(p.X + Shift(AnchorStyles.Left, AnchorStyles.Right, p.X > other.X, dx),
                         p.Y + Shift(AnchorStyles.Top, AnchorStyles.Bottom, p.Y > other.Y, dy))
    End Function

    Private Function Shift(near As AnchorStyles, far As AnchorStyles, isFar As Boolean, growth As Integer) As Integer
        If (Anchor And far) = 0 Then Return 0
        If (Anchor And near) = 0 OrElse isFar Then Return growth
        Return 0
    End Function
End Class

''' <summary>The lines of a ShapeContainer; adding or removing one redraws it.</summary>
Public Class ShapeCollection
    Inherits Collection(Of LineShape)

    Private ReadOnly owner As ShapeContainer

    Friend Sub New(owner As ShapeContainer)
        Me.owner = owner
    End Sub

    Protected Overrides Sub InsertItem(index As Integer, item As LineShape)
        item.BaseSize = owner.ClientSize
        MyBase.InsertItem(index, item)
        owner.Invalidate()
    End Sub

    Protected Overrides Sub RemoveItem(index As Integer)
        MyBase.RemoveItem(index)
        owner.Invalidate()
    End Sub

    Protected Overrides Sub ClearItems()
        MyBase.ClearItems()
        owner.Invalidate()
    End Sub
End Class

''' <summary>A transparent control that draws shapes behind the other controls of its parent.</summary>
Public Class ShapeContainer
    Inherits Control

    Private parentControl As Control

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        BackColor = Color.Transparent
        Shapes = New ShapeCollection(Me)
    End Sub

    Public ReadOnly Property Shapes As ShapeCollection

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        For Each line As LineShape In Shapes
            line.Draw(e.Graphics, ClientSize)
        Next
    End Sub

    Protected Overrides Sub OnParentChanged(e As EventArgs)
        If parentControl IsNot Nothing Then RemoveHandler parentControl.ControlAdded, AddressOf Parent_ControlAdded
        parentControl = Parent
        If parentControl IsNot Nothing Then
            AddHandler parentControl.ControlAdded, AddressOf Parent_ControlAdded
            SendToBack()
        End If
        MyBase.OnParentChanged(e)
    End Sub

    Private Sub Parent_ControlAdded(sender As Object, e As ControlEventArgs)
        If e.Control IsNot Me Then SendToBack()
    End Sub
End Class
