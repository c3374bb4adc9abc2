''' <summary>
''' Hides TableLayoutPanel1 when any group of UltraExplorerBar1 begins collapsing and shows it again
''' once a group has finished expanding, so the panel appears only while a group is open.
''' </summary>
Public Class TestForm

    Private Sub UltraExplorerBar1_GroupCollapsing(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.CancelableGroupEventArgs) Handles UltraExplorerBar1.GroupCollapsing
        ' The panel is hidden as soon as collapsing starts, before the group closes, and this
        ' handler never cancels the collapse.
        TableLayoutPanel1.Visible = False
    End Sub

    Private Sub UltraExplorerBar1_GroupExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs) Handles UltraExplorerBar1.GroupExpanded
        TableLayoutPanel1.Visible = True
    End Sub

    Private Sub UltraExplorerBar1_GroupExpanding(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.CancelableGroupEventArgs) Handles UltraExplorerBar1.GroupExpanding

    End Sub
End Class
