' Shows a checkable list of inspections from vwQRU099_22 that are limited to the admins in the
' LISTADMINFILTER setting. Checked rows are closed through InspectionModel.CloseInspections when
' the user clicks the action button. The list is then reloaded.
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinListView

Public Class CloseInspectionsForm

    Private listView As ListCtrl

    Public Sub Show()
        If Not MainForm.windowContainer.WindowExists("L-CLOSEINSPECTIONS") Then
            createControl()
            MainForm.windowContainer.AddWindow("L-CLOSEINSPECTIONS", "Inspecties afsluiten", listView)
            MainForm.windowContainer.ShowWindow("L-CLOSEINSPECTIONS")
        Else
            MainForm.windowContainer.ShowWindow("L-CLOSEINSPECTIONS")
        End If
    End Sub

    Public Function getControl() As ListInspectionsCtrl
        createControl()
        Return listView
    End Function

    Private Sub createControl()

        listView = New ListInspectionsCtrl()
        listView.Init(SW)
        listView.Dock = DockStyle.Fill
        listView.CheckBox = True
        listView.SetActionButton("Afsluiten")

        ' The fallback passed to GetAdminInfo is wrapped in brackets so it can stand as the IN
        ' list. For example, organisation 12 gives "(12)", which makes "Admin in (12)".
        Dim sql As String = String.Format("SELECT * FROM vwQRU099_22 WHERE Admin in {0}", Main.GetAdminInfo("LISTADMINFILTER", String.Format("({0})", Main.SAMConfig.CurrentOrganisation.Id), False))
        AddHandler listView.BeforeBoundData, AddressOf listView_BeforeBoundData
        AddHandler listView.ActionButtonClick, AddressOf closeInspections

        listView.LoadList(sql, "")
        listView.ShowOutPut()

    End Sub

    Private Sub listView_BeforeBoundData(ByRef dt As DataTable)
        dt.Columns.Remove("Admin")
    End Sub

    ''' <summary>
    ''' The list is reloaded after closing so it shows the new state of the closed inspections.
    ''' </summary>
    Private Sub closeInspections(keys As ArrayList)
        InspectionModel.CloseInspections(keys)
        listView.RefreshList()
    End Sub


End Class
