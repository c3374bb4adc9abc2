' Shows a checkable list from vwQRU085_22 for the current organisation and creates inspections for
' the checked rows. The control supplies a description and a supplier, and both are passed to
' InspectionModel.GenerateInspections. Show creates the control only once per window name.
' getControl always builds a fresh control and replaces the field.
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinListView

Public Class GenerateInspectionForm

    Private listView As GenerateInspectionsCtrl

    Public Sub Show()
        Dim windowName = "L-GENERATEINSPECTIONS"
        If Not MainForm.windowContainer.WindowExists(windowName) Then
            createControl()
            MainForm.windowContainer.AddWindow(windowName, "Inspecties genereren", listView)
            MainForm.windowContainer.ShowWindow(windowName)
        Else
            MainForm.windowContainer.ShowWindow(windowName)
        End If
    End Sub

    Public Function getControl() As GenerateInspectionsCtrl
        createControl()
        Return listView
    End Function

    Private Sub createControl()

        listView = New GenerateInspectionsCtrl()
        listView.Init(SW)
        listView.Dock = DockStyle.Fill
        listView.CheckBox = True
        listView.SetActionButton("Maak inspecties")

        Dim sql As String = String.Format("SELECT * FROM vwQRU085_22 WHERE Admin = {0}", Main.SAMConfig.CurrentOrganisation.Id)
        AddHandler listView.BeforeBoundData, AddressOf listView_BeforeBoundData
        AddHandler listView.ActionButtonClick, AddressOf generateInspections
        listView.LoadList(sql, "")
        listView.ShowOutPut()

    End Sub

    ''' <summary>
    ''' The Admin column is needed only for the WHERE filter, so it is removed before binding.
    ''' </summary>
    Private Sub listView_BeforeBoundData(ByRef dt As DataTable)
        dt.Columns.Remove("Admin")
    End Sub

    ''' <summary>
    ''' An empty description blocks generation with a message. Text made only of spaces has a length
    ''' above 0 and is accepted.
    ''' </summary>
    Private Sub generateInspections(keys As ArrayList)
        If listView.Description.Length > 0 Then
            InspectionModel.GenerateInspections(keys, listView.Description, listView.Supplier)
            listView.RefreshList()
        Else
            MsgBox("Omschrijving is verplicht", vbOKOnly, "Inspecties genereren")
        End If
    End Sub



End Class
