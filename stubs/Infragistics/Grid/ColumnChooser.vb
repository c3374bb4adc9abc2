' Stand-in for the column chooser of the Infragistics grid (Infragistics.Win.UltraWinGrid), not
' available here: a form with a checked list of a band's columns; unchecking hides a column.
Namespace Infragistics.Win.UltraWinGrid

    Public Class ColumnChooserDialog
        Inherits Form
        Private ReadOnly _chooser As New UltraGridColumnChooser()

        Public Sub New()
            Text = "Kolommen"
            FormBorderStyle = FormBorderStyle.SizableToolWindow
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterParent
            _chooser.Dock = DockStyle.Fill
            Controls.Add(_chooser)
        End Sub

        Public ReadOnly Property ColumnChooserControl As UltraGridColumnChooser
            Get
                Return _chooser
            End Get
        End Property
    End Class

    ''' <summary>A checked list of the columns of CurrentBand; the check is the column's shown state.</summary>
    Public Class UltraGridColumnChooser
        Inherits Control
        Private ReadOnly _list As New CheckedListBox()
        Private _band As UltraGridBand
        Private _filling As Boolean

        Public Sub New()
            _list.Dock = DockStyle.Fill
            _list.CheckOnClick = True
            _list.IntegralHeight = False
            Controls.Add(_list)
            AddHandler _list.ItemCheck, AddressOf List_ItemCheck
        End Sub

        Public Property SourceGrid As UltraGrid
        Public Property Style As ColumnChooserStyle
        Public Property MultipleBandSupport As MultipleBandSupport
        Public Property ColumnDisplayOrder As ColumnDisplayOrder

        Public Property CurrentBand As UltraGridBand
            Get
                Return _band
            End Get
            Set(value As UltraGridBand)
                _band = value
                Fill()
            End Set
        End Property

        Private Class Item
            Public Column As UltraGridColumn
            Public Overrides Function ToString() As String
                Return Column.Header.Caption
            End Function
        End Class

        ''' <summary>Lists the columns that are not excluded, in the grid's order or by caption.</summary>
        Private Sub Fill()
            _filling = True
            Try
                _list.Items.Clear()
                If _band Is Nothing Then Return
                Dim cols = _band.Columns.Where(Function(c) c.ExcludeFromColumnChooser <> ExcludeFromColumnChooser.True)
                If ColumnDisplayOrder = ColumnDisplayOrder.Alphabetical Then
                    cols = cols.OrderBy(Function(c) c.Header.Caption)
                Else
                    cols = cols.OrderBy(Function(c) c.Header.VisiblePosition).ThenBy(Function(c) c.Index)
                End If
                For Each c In cols
                    _list.Items.Add(New Item With {.Column = c}, Not c.Hidden)
                Next
            Finally
                _filling = False
            End Try
        End Sub

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Visible Then Fill()
        End Sub

        Private Sub List_ItemCheck(sender As Object, e As ItemCheckEventArgs)
            If _filling Then Return
            DirectCast(_list.Items(e.Index), Item).Column.Hidden = (e.NewValue <> CheckState.Checked)
        End Sub
    End Class

End Namespace
