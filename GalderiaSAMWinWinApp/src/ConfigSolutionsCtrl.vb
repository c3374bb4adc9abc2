' Lists the records of table TAB041 in the ListData grid and edits the description field of the
' selected record in group 1 of the explorer bar. LoadData clears the editor and fills the grid;
' clicking a row or btnNew calls loadValues, which sets the shared _key and opens the edit group.
' Save then adds or loads the record for _key and refreshes the grid on the saved key, while
' delete removes _key and resets the editor. A _key of 0 means a new, unsaved record.
Imports Infragistics.Win.UltraWinExplorerBar

Public Class ConfigSolutionsCtrl


    Private combosLoaded As Integer
    Private containersLoaded As Integer
    Private _controls As New Collection
    ''' <summary>
    ''' Set to True only while LoadData and loadValues assign field values from code, and reset to
    ''' False afterwards.
    ''' </summary>
    Private dataIsLoading As Boolean
    Private _buttons As New Collection


    Private ReadOnly Property authorizationForm As String
        Get
            Return "FRA041"
        End Get
    End Property

    Private ReadOnly Property tableName As String
        Get
            Return "TAB041"
        End Get
    End Property


    Public Sub LoadData(Optional ByVal id As Integer = 0)

        dataIsLoading = True

        txtDescription.Value = DBNull.Value

        dataIsLoading = False

        btnDelete.Enabled = False
        ' Group 1 stays collapsed until loadValues expands it again.
        UltraExplorerBar1.Groups(1).Expanded = False

        loadGrid(id)

        btnNew.Enabled = True

    End Sub


    Private Sub loadGrid(Optional ByVal currentKey As Integer = 0)
        ' Each {0} becomes tableName, and rows are sorted by FLD_ID.
        Dim listText As String = "SELECT {0}.KEYID AS KEYID, {0}.FLD_ID as Oplossing, " & _
                              "{0}.FLD_OM as Omschrijving " & _
                              "FROM {0} ORDER BY {0}.FLD_ID"

        ListData.LoadList(String.Format(listText, tableName), tableName)

        With ListData.UltraGrid1.DisplayLayout.Bands(0)
            ' With the empty Catch, a missing Omschrijving column keeps its default width and the
            ' load goes on.
            Try
                .Columns("Omschrijving").Width = 200
            Catch ex As Exception
            End Try
        End With

        ' With the default key of 0, no row is selected and the edit group stays collapsed.
        If currentKey > 0 Then
            ListData.GotoKeyID(currentKey)
            loadValues(currentKey)
        End If

    End Sub

    ''' <summary>
    ''' btnSave_Click calls Add when this is 0 and Load otherwise. btnDelete_Click deletes this key.
    ''' </summary>
    Private _key As Long

    Private Sub loadValues(ByVal key As Integer)

        Dim selectText As String
        Dim DataRec As DataRow
        DataRec = Nothing

        dataIsLoading = True

        _key = key

        '-- Lege record (key=0) toevoegen
        If key = 0 Then
            txtDescription.Value = DBNull.Value
            txtDescription.Enabled = True
            btnDelete.Enabled = False
        Else
            selectText = "SELECT TOP 1 {0}.* FROM {0} WHERE {0}.KEYID = {1}"
            If Main.SW.GetDataDB(DataRec, String.Format(selectText, tableName, key), tableName, "") = True Then
                ' The Tag of txtDescription holds the column name, which btnSave_Click also uses.
                ' A stored value equal to the literal "Geef omschrijving" is shown as empty.
                txtDescription.Value = IIf(DataRec(txtDescription.Tag).ToString = "Geef omschrijving", DBNull.Value, DataRec(txtDescription.Tag))
                txtDescription.Enabled = True
                btnDelete.Enabled = True
            End If
        End If

        If UltraExplorerBar1.Groups(1).Expanded = False Then
            UltraExplorerBar1.Groups(1).Expanded = True
        End If

        dataIsLoading = False

    End Sub


    Private Sub ListCtrl1_RowClicked(ByVal sender As Object, ByVal e As ListCtrl.RowClickedEventArgs) Handles ListData.RowClicked
        loadValues(e.Key)
    End Sub

    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click

        Dim sError As String = ""

        If MsgBox("Oplossing wordt verwijderd. Doorgaan?", vbYesNo + vbCritical, "Verwijderen oplossing") = MsgBoxResult.Yes Then

            Dim savedCursor = Me.Cursor

            If Main.SW.GetRecord(tableName, "").Delete(_key, sError) = False Then
                MsgBox(sError, vbCritical, "Fout bij verwijderen")
            Else
                '-- refresh gridview
                loadGrid()
                ' This resets _key to 0, so a later save adds a new record.
                loadValues(0)
            End If

            Me.Cursor = savedCursor

        End If

    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click

        Dim oRec As BelmeDex.AldeNor.Library.SWRecord
        Dim sError As String = ""

        If txtDescription.Value Is Nothing Then
            MsgBox("Oplossing is een verplicht veld.", vbCritical, "Fout bij opslaan")
            Exit Sub
        End If

        Dim savedCursor = Me.Cursor

        oRec = Main.SW.GetRecord(tableName, "")
        If _key = 0 Then
            oRec.Add()
        Else
            oRec.Load(_key)
        End If

        oRec.PutField(txtDescription.Tag, txtDescription.Value)

        If oRec.Save(sError) = False Then
            MsgBox(sError, vbCritical, "Fout bij opslaan")
        Else
            ' Passing the saved KEYID selects that row and reloads it. For a new record, this sets
            ' _key from 0 to the key it was given.
            loadGrid(oRec.GetField("KEYID"))
        End If

        Me.Cursor = savedCursor

    End Sub

    Private Sub btnNew_Click(sender As System.Object, e As System.EventArgs) Handles btnNew.Click

        Dim savedCursor = Me.Cursor

        loadValues(0)

        Me.Cursor = savedCursor

    End Sub

End Class
