' Shows a checkable list of inspections from vwQRU084_22, limited to the LISTADMINFILTER admins,
' and saves the checked ones to the offline map. The control is created inside Show and is not
' kept in a field, so it is reachable only through the window container.
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinListView

Public Class OfflineInspectionsForm

    Public Sub Show()
        If Not MainForm.windowContainer.WindowExists("L-OFFLINEINSPECTIONS") Then

            ' Create list control
            Dim listView As ListCtrl
            ' The variable is typed as ListCtrl but holds a ListInspectionsCtrl.
            listView = New ListInspectionsCtrl()
            listView.Init(SW)
            listView.Dock = DockStyle.Fill
            listView.CheckBox = True
            listView.SetActionButton("Offline zetten")

            ' Load list
            Dim sql As String = String.Format("SELECT * FROM vwQRU084_22 WHERE Admin in {0}", Main.GetAdminInfo("LISTADMINFILTER", String.Format("({0})", Main.SAMConfig.CurrentOrganisation.Id), False))
            AddHandler listView.BeforeBoundData, AddressOf listView_BeforeBoundData
            AddHandler listView.ActionButtonClick, AddressOf createFile

            listView.LoadList(sql, "")
            listView.ShowOutPut()

            ' Add list to MDI container
            MainForm.windowContainer.AddWindow("L-OFFLINEINSPECTIONS", "Offline inspecties selecteren", listView)
            MainForm.windowContainer.ShowWindow("L-OFFLINEINSPECTIONS")
        Else
            MainForm.windowContainer.ShowWindow("L-OFFLINEINSPECTIONS")
        End If
    End Sub

    Private Sub listView_BeforeBoundData(ByRef dt As DataTable)
        dt.Columns.Remove("Admin")
    End Sub

    ''' <summary>
    ''' The list is not reloaded after saving, so the saved inspections stay listed.
    ''' </summary>
    Private Sub createFile(keys As ArrayList)
        InspectionModel.SaveInspectionsToOfflineMap(keys)
    End Sub


End Class
