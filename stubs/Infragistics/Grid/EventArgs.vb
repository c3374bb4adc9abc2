' Stand-in for the event arguments of the Infragistics grid (Infragistics.Win.UltraWinGrid), not
' available here.
Namespace Infragistics.Win.UltraWinGrid

    Public Class InitializeRowEventArgs
        Inherits EventArgs
        Public Sub New(row As UltraGridRow, reInitialize As Boolean)
            Me.Row = row
            Me.ReInitialize = reInitialize
        End Sub
        Public ReadOnly Property Row As UltraGridRow
        Public ReadOnly Property ReInitialize As Boolean
    End Class

    Public Class DoubleClickRowEventArgs
        Inherits EventArgs
        Public Sub New(row As UltraGridRow, rowArea As RowArea)
            Me.Row = row
            Me.RowArea = rowArea
        End Sub
        Public ReadOnly Property Row As UltraGridRow
        Public ReadOnly Property RowArea As RowArea
    End Class

    Public Class ClickCellEventArgs
        Inherits EventArgs
        Public Sub New(cell As UltraGridCell)
            Me.Cell = cell
        End Sub
        Public ReadOnly Property Cell As UltraGridCell
    End Class

    Public Class AfterColPosChangedEventArgs
        Inherits EventArgs
        Public Sub New(columnHeaders As ColumnHeader())
            Me.ColumnHeaders = columnHeaders
        End Sub
        Public ReadOnly Property ColumnHeaders As ColumnHeader()
    End Class

    Public Class SummaryValueChangedEventArgs
        Inherits EventArgs
        Public Sub New(summaryValue As SummaryValue)
            Me.SummaryValue = summaryValue
        End Sub
        Public ReadOnly Property SummaryValue As SummaryValue
    End Class

    Public Class BeforeRowFilterChangedEventArgs
        Inherits CancelEventArgs
        Public Sub New(column As UltraGridColumn)
            Me.Column = column
        End Sub
        Public ReadOnly Property Column As UltraGridColumn
    End Class

    Public Class AfterRowFilterChangedEventArgs
        Inherits EventArgs
        Public Sub New(column As UltraGridColumn)
            Me.Column = column
        End Sub
        Public ReadOnly Property Column As UltraGridColumn
    End Class

    Public Class BandEventArgs
        Inherits EventArgs
        Public Sub New(band As UltraGridBand)
            Me.Band = band
        End Sub
        Public ReadOnly Property Band As UltraGridBand
    End Class

End Namespace
