' Shows a checkable list of batch job rows for the current organisation and lets the user set a
' new state on the checked rows in one pass. Show creates the list control only the first time and
' registers it with the main window container. The control's action button calls generate, which
' calls processJobs to write the chosen state into each checked record and then reloads the list.
' generate and processJobs read the listView field, so they always use the most recently created
' control.
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinListView
Imports BelmeDex.AldeNor.Library

Public Class BatchJobForm

    Private listView As BatchJobsCtrl

    ''' <summary>
    ''' The container is keyed by "L-BATCHJOBS", so the control is built and added only once and
    ''' later calls just bring the existing window forward.
    ''' </summary>
    Public Sub Show()
        Dim windowName = "L-BATCHJOBS"
        If Not MainForm.windowContainer.WindowExists(windowName) Then
            createControl()
            MainForm.windowContainer.AddWindow(windowName, "Acties wijzigen", listView)
            MainForm.windowContainer.ShowWindow(windowName)
        Else
            MainForm.windowContainer.ShowWindow(windowName)
        End If
    End Sub

    ''' <summary>
    ''' Each call builds a new control and replaces listView without adding a window, so later
    ''' action clicks work against this newest control.
    ''' </summary>
    Public Function getControl() As BatchJobsCtrl
        createControl()
        Return listView
    End Function

    Private Sub createControl()

        listView = New BatchJobsCtrl()
        listView.Init(SW)
        listView.Dock = DockStyle.Fill
        listView.CheckBox = True
        listView.SetActionButton("Wijzig acties")

        ' The Admin column is used only for this filter; listView_BeforeBoundData drops it before
        ' the rows are shown.
        Dim sql As String = String.Format("SELECT * FROM vwQRU126_22 WHERE Admin = {0}", Main.SAMConfig.CurrentOrganisation.Id)
        ' The handlers are attached before LoadList, so a BeforeBoundData raised during the first
        ' load is already handled.
        AddHandler listView.BeforeBoundData, AddressOf listView_BeforeBoundData
        AddHandler listView.ActionButtonClick, AddressOf generate

        listView.LoadList(sql, "")
        listView.ShowOutPut()

    End Sub

    Private Sub listView_BeforeBoundData(ByRef dt As DataTable)
        dt.Columns.Remove("Admin")
    End Sub

    ''' <summary>
    ''' A state of 0 or less counts as no state chosen, and nothing is changed.
    ''' </summary>
    Private Sub generate(keys As ArrayList)
        If listView.ProgressState > 0 Then
            processJobs(keys)
            listView.RefreshList()
        Else
            MsgBox("Status is verplicht", vbOKOnly, "Acties bewerken")
        End If
    End Sub

    ''' <summary>
    ''' One record object is reused for every key. Only keys that both load and save are counted,
    ''' and the progress bar moves on even when a key fails. Cancel is checked after each key, so
    ''' the current key is always finished first. For example, with 5 keys where key 2 fails to load
    ''' and the user cancels during key 4, the count is 3.
    ''' </summary>
    Private Sub processJobs(keys As ArrayList)

        Dim err = ""
        Dim p As New ProgressForm
        p.ShowProgress(String.Format("{0} actie(s) wijzigen.", keys.Count), keys.Count, True)

        ' Get SWrecord TAB050
        Dim rec = SW.GetRecord("TAB050", "FRU032")

        Dim modified = 0
        For Each key As Integer In keys
            If rec.Load(key) Then
                rec.PutField("FLU006", listView.ProgressState)
                If rec.Save(err) Then
                    ' The cached TAB050 data is cleared after every successful save, so other
                    ' screens read the new state.
                    Cache.ClearWithTag("TAB050")
                    modified = modified + 1
                End If
            End If
            p.Addvalue()
            If p.IsCancelled Then Exit For
        Next

        If Not p.IsCancelled Then
            p.ShowCloseButton(String.Format("Er zijn {0} acties gewijzigd.", modified))
        Else
            p.ShowCloseButton(String.Format("Het wijzigen van acties is afgebroken niet alle acties zijn gewijzigd.", modified))
        End If

        p = Nothing
        rec = Nothing

    End Sub

End Class
