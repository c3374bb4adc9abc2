' Shows a checkable list of offline inspections from vwQRU139_22 for the LISTADMINFILTER admins.
' When the user clicks the action button, the checked inspections are reset through
' InspectionModel.ResetOfflineInspections and the list is reloaded. Show adds the window only
' once. getControl builds a new control each time and replaces the field.
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinListView

Public Class ResetOfflineInspectionsForm

    Private listView As ListCtrl

    Public Sub Show()
        If Not MainForm.windowContainer.WindowExists("L-RESETOFFLINEINSPECTIONS") Then
            createControl()
            MainForm.windowContainer.AddWindow("L-RESETOFFLINEINSPECTIONS", "Inspecties afsluiten", listView)
            MainForm.windowContainer.ShowWindow("L-RESETOFFLINEINSPECTIONS")
        Else
            MainForm.windowContainer.ShowWindow("L-RESETOFFLINEINSPECTIONS")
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
        listView.SetActionButton("Inspecties herstellen")

        ' The organisation id in brackets is the fallback for the admin filter. For example, id 7
        ' gives "Admin in (7)".
        Dim sql As String = String.Format("SELECT * FROM vwQRU139_22 WHERE Admin in {0}", Main.GetAdminInfo("LISTADMINFILTER", String.Format("({0})", Main.SAMConfig.CurrentOrganisation.Id), False))
        AddHandler listView.BeforeBoundData, AddressOf listView_BeforeBoundData
        AddHandler listView.ActionButtonClick, AddressOf resetInspections

        listView.LoadList(sql, "")
        listView.ShowOutPut()

    End Sub

    Private Sub listView_BeforeBoundData(ByRef dt As DataTable)
        dt.Columns.Remove("Admin")
    End Sub

    ''' <summary>
    ''' Reloading afterwards lets the list show the changed state of the reset inspections.
    ''' </summary>
    Private Sub resetInspections(keys As ArrayList)
        InspectionModel.ResetOfflineInspections(keys)
        listView.RefreshList()
    End Sub


End Class
