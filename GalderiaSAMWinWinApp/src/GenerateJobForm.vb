' Opens a docked window listing vwQRU032_22 rows for the current organisation, with checkboxes and
' a 'Maak acties' button, or brings an existing window back to the front. Pressing the button
' checks that a state and a description are set. It then adds one TAB050 record per checked key,
' copying the date, description, supplier, state and by-value from the control, and refreshes the
' list. A progress form counts each key and lets the user cancel part way.
Imports BelmeDex.AldeNor.Library

Public Class GenerateJobForm
    Private listView As GenerateJobsCtrl

    Public Sub Show()
        Dim windowKey As String = "L-GENERATEJOBS"

        ' The window key allows one instance: the control is built only the first time, and later
        ' calls just show the existing window.
        If MainForm.windowContainer.WindowExists(windowKey) = False Then
            createControl()

            MainForm.windowContainer.AddWindow(windowKey, "Acties genereren", listView)

            MainForm.windowContainer.ShowWindow(windowKey)
        Else
            MainForm.windowContainer.ShowWindow(windowKey)
        End If
    End Sub

    Public Function getControl() As GenerateJobsCtrl
        createControl()
        Return listView
    End Function

    Private Sub createControl()
        Dim SQL As String

        listView = New GenerateJobsCtrl
        listView.Init(SW)
        listView.Dock = DockStyle.Fill
        listView.CheckBox = True
        listView.SetActionButton("Maak acties")

        SQL = String.Format("SELECT * FROM vwQRU032_22 WHERE Admin = {0}", SAMConfig.CurrentOrganisation.Id)

        AddHandler listView.BeforeBoundData, AddressOf listView_BeforeBoundData
        AddHandler listView.ActionButtonClick, AddressOf generate

        listView.LoadList(SQL, "")
        listView.ShowOutPut()
    End Sub

    ''' <summary>
    ''' Removes the Admin column before the table is bound; the query's WHERE clause already fixes
    ''' its value.
    ''' </summary>
    Private Sub listView_BeforeBoundData(ByRef dt As System.Data.DataTable)
        dt.Columns.Remove("Admin")
    End Sub

    Private Sub generate(ByVal keys As System.Collections.ArrayList)
        ' A JobState of 0 counts as no state chosen.
        If listView.JobState = 0 Then
            MsgBox("Status is verplicht", MsgBoxStyle.OkOnly, "Acties genereren")
            Exit Sub
        End If

        If listView.Description.Length > 0 Then
            generateJobs(keys)

            listView.RefreshList()
        Else
            MsgBox("Omschrijving is verplicht", MsgBoxStyle.OkOnly, "Acties genereren")
        End If
    End Sub

    Private Sub generateJobs(ByVal keys As ArrayList)
        Dim SW As SWRecord, errorMsg As String = "", success As Integer
        Dim progress As ProgressForm = New ProgressForm

        progress.ShowProgress(String.Format("{0} actie(s) aanmaken.", keys.Count), keys.Count, True)

        SW = Main.SW.GetRecord("TAB050", "FRU032")

        ' Each key gets its own record. A failed add or save moves on to the next key, and only
        ' successful saves clear the TAB050 cache tag and raise the success count.
        For Each key As Integer In keys
            If SW.Add Then
                SW.PutField("FLD006", key)
                SW.PutField("FLD029", listView.JobDate)
                SW.PutField("FLD_OM", listView.Description)
                SW.PutField("FLD016", listView.JobSupplier)
                SW.PutField("FLU006", listView.JobState)
                SW.PutField("FLD017", listView.JobBy)

                If SW.Save(errorMsg) Then
                    Main.Cache.ClearWithTag("TAB050")
                    success += 1
                End If
            End If

            progress.Addvalue()

            ' Cancelling stops after the current key, so records already saved stay in place.
            If progress.IsCancelled Then
                Exit For
            End If
        Next

        If progress.IsCancelled = False Then
            progress.ShowCloseButton(String.Format("Er zijn {0} acties aangemaakt.", success))
        Else
            progress.ShowCloseButton(String.Format("Het genereren van acties is afgebroken niet alle acties zijn aangemaakt.", success))
        End If

        progress = Nothing
        SW = Nothing
    End Sub
End Class
