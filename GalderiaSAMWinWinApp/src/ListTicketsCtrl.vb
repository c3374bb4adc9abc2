''' <summary>
''' List control for tickets in table TBU038 that narrows its SQL filter by the current supplier's
''' ShowTickets setting and opens a ticket's object on double-click.
''' </summary>
Public Class ListTicketsCtrl
    Inherits ListCtrl

    Public Sub New()
        Id = "ListTicketsCtrl"

    End Sub

    Protected Overrides Sub initSQLFilter(ByRef filter As String)

        Dim FilterInFilter = ""
        Dim Zichtbaarheid = ""
        ' Base visibility: rows whose FLU003 is among the objects returned by
        ' Main.GetObjectFilter.
        Zichtbaarheid = String.Format("TBU038.FLU003 in ({0})", Main.GetObjectFilter())

        ' Shows the visible rows plus any row whose FLU025 equals the supplier's id.
        If Main.SAMConfig.CurrentSupplier.ShowTickets = VisibleBy.SHOW_JOBSBYSUPPLIER_AND_ASSIGNED Then
            If Zichtbaarheid.Length > 0 Then
                FilterInFilter = String.Format("((" & Zichtbaarheid & ") or TBU038.FLU025 = {0})", Main.SAMConfig.CurrentSupplier.Id)
            End If
        ElseIf Main.SAMConfig.CurrentSupplier.ShowTickets = VisibleBy.SHOW_ONLY_JOBS_NOT_ASSIGNED_OR_BY_SUPPLIER Then
            If Zichtbaarheid.Length > 0 Then
                FilterInFilter = String.Format("((TBU038.FLU025 IS NULL AND " & Zichtbaarheid & ")  or TBU038.FLU025 = {0})", Main.SAMConfig.CurrentSupplier.Id)
            Else
                FilterInFilter = String.Format("(TBU038.FLU025 IS NULL or TBU038.FLU025 = {0})", Main.SAMConfig.CurrentSupplier.Id)
            End If
        ElseIf Main.SAMConfig.CurrentSupplier.ShowTickets = VisibleBy.SHOW_ONLY_JOBS_ASSIGNED_BY_SUPPLIER Then
            FilterInFilter = String.Format("TBU038.FLU025 = {0}", Main.SAMConfig.CurrentSupplier.Id)
        End If

        If FilterInFilter.Length > 0 Then

            ' For a SmartWare view, the condition moves into a subquery on TBU038, and the view's
            ' ID column is matched against KEYID.
            If _isSmartWareView Then
                FilterInFilter = String.Format("ID in (select KEYID from TBU038 where {0})", FilterInFilter)
            End If

            ' Joined with AND to any existing filter. With filter A=1, the assigned-only setting
            ' and supplier id 7, the result is A=1 AND TBU038.FLU025 = 7.
            If filter.Length > 0 Then
                filter = filter & " AND " & FilterInFilter
            Else
                filter = FilterInFilter
            End If
        End If
    End Sub

    Protected Overrides Sub DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs)

        Dim row As System.Data.DataRow = Nothing
        ' Looks up the clicked ticket's FLU003 by its ID cell and, if the row is found, opens that
        ' object together with the ticket id.
        If Main.SW.GetDataDB(row, String.Format("SELECT FLU003 FROM TBU038 WHERE KEYID = {0}", e.Row.Cells("ID").Value), "TBU038", "") Then
            Main.MainForm.OpenObject(row.Item("FLU003"), 0, 0, 0, e.Row.Cells("ID").Value)
        End If

    End Sub

End Class
