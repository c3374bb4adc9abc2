' Edits a single table of description-only records through a list grid and a detail panel.
' LoadData clears the panel, collapses it and calls loadGrid, which fills ListData and, when given
' a key, selects that row and calls loadValues. Row clicks also go through loadValues, which
' stores the key in _key. Save, Delete and New then act on that stored key, where zero means a new
' record. dataIsLoading is true while LoadData or loadValues write the description box.
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Public Class ConfigAreaCtrl
    Private combosLoaded As Integer
    Private containersLoaded As Integer
    Private _controls As Collection = New Collection()
    Private dataIsLoading As Boolean
    ''' <summary>
    ''' Key of the record shown in the panel; zero makes Save add a record instead of loading one.
    ''' </summary>
    Private _key As Long
    Private _buttons As Collection = New Collection()
    Private ReadOnly Property authorizationForm() As String
        Get
            Return "FRA009"
        End Get
    End Property
    Private ReadOnly Property tableName() As String
        Get
            Return "TAB009"
        End Get
    End Property

    Public Sub LoadData(Optional ByVal id As Integer = 0)
        dataIsLoading = True
        txtDescription.Value = DBNull.Value
        dataIsLoading = False
        btnDelete.Enabled = False
        Me.UltraExplorerBar1.Groups(1).Expanded = False
        loadGrid(id)
        btnNew.Enabled = True
    End Sub

    Private Sub loadGrid(Optional currentKey As Integer = 0)
        Dim sql As String = "SELECT {0}.KEYID AS KEYID, {0}.FLD_OM as Omschrijving FROM {0} ORDER BY {0}.FLD_ID"
        ListData.LoadList(String.Format(sql, Me.tableName), Me.tableName)
        With ListData.UltraGrid1.DisplayLayout.Bands(0)
            Try
                ' A missing Omschrijving column makes this throw, and the empty Catch leaves the
                ' default width.
                .Columns("Omschrijving").Width = 200
            Catch ex As Exception

            End Try
        End With
        ' Only a positive key selects a row and fills the panel; zero leaves the panel as it is.
        If currentKey > 0 Then
            ListData.GotoKeyID(currentKey)
            loadValues(currentKey)
        End If

    End Sub

    Private Sub loadValues(ByVal key As Integer)
        Dim sql As String
        Dim r As System.Data.DataRow = Nothing

        dataIsLoading = True
        ' _key is set before the lookup, so if no row is found it holds the new key while the box
        ' keeps its old value.
        Me._key = key
        If key = 0 Then
            txtDescription.Value = DBNull.Value
            txtDescription.Enabled = True
            btnDelete.Enabled = False
        Else

            sql = "SELECT TOP 1 {0}.* FROM {0} WHERE {0}.KEYID = {1}"

            If Main.SW.GetDataDB(r, String.Format(sql, Me.tableName, key), Me.tableName, "") Then
                ' The column is named by the box's Tag; a stored value equal to the text Geef
                ' omschrijving is shown as an empty box.
                txtDescription.Value = IIf(r.Item(txtDescription.Tag).ToString = "Geef omschrijving", DBNull.Value, r.Item(txtDescription.Tag))
                txtDescription.Enabled = True
                btnDelete.Enabled = True
            End If
        End If

        ' Group 1 holds the detail panel, which LoadData collapses and any load here reopens.
        If Me.UltraExplorerBar1.Groups(1).Expanded = False Then Me.UltraExplorerBar1.Groups(1).Expanded = True

        dataIsLoading = False
    End Sub
    Private Sub ListCtrl1_RowClicked(sender As Object, e As Galderia.SAM.Win.WinApp.ListCtrl.RowClickedEventArgs) Handles ListData.RowClicked
        loadValues(e.Key)
    End Sub

    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        Dim msg As String = ""
        ' Answering No leaves the record and the panel untouched.
        If MsgBox("Wijk wordt verwijderd. Doorgaan?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Verwijderen wijk") = MsgBoxResult.No Then Exit Sub
        Dim cursor = Me.Cursor
        If Not Main.SW.GetRecord(Me.tableName, "").Delete(_key, msg) Then
            MsgBox(msg, MsgBoxStyle.Critical, "Fout bij verwijderen")
        Else
            ' After a delete, the grid is reloaded with no selection and the panel is cleared for
            ' a new entry.
            loadGrid(0)
            loadValues(0)
        End If
        Me.Cursor = cursor
    End Sub

    Private Sub btnSave_Click(sender As Object, e As System.EventArgs) Handles btnSave.Click
        Dim msg As String = ""

        If txtDescription.Value Is Nothing Then
            MsgBox("Omschrijving is een verplicht veld.", MsgBoxStyle.Critical, "Fout bij opslaan")
            Exit Sub
        End If
        Dim cursor = Me.Cursor

        Dim rec As BelmeDex.AldeNor.Library.SWRecord = Main.SW.GetRecord(Me.tableName, "")

        If _key = 0 Then
            rec.Add()
        Else
            rec.Load(_key)
        End If
        rec.PutField(txtDescription.Tag, txtDescription.Value)
        If Not rec.Save(msg) Then
            MsgBox(msg, MsgBoxStyle.Critical, "Fout bij opslaan")
        Else
            ' Reloading with the saved KEYID reselects the row and, through loadValues, sets _key,
            ' so a newly added record is edited in place afterwards.
            loadGrid(rec.GetField("KEYID"))
        End If
        Me.Cursor = cursor
    End Sub

    Private Sub btnNew_Click(sender As Object, e As System.EventArgs) Handles btnNew.Click
        Dim cursor = Me.Cursor
        loadValues(0)
        Me.Cursor = cursor
    End Sub


End Class
