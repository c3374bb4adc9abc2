' Maintains the street records of table TAB008 through a list grid and a single description field.
' Clicking a grid row calls loadValues, which stores the row's key in _key, fills the field and
' expands the edit group. Save and Delete act on whatever record _key names, then reload the grid.
' A _key of 0 means a new, unsaved record.
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid

Public Class ConfigStreetCtrl

    Private combosLoaded As Integer
    Private containersLoaded As Integer
    Private _controls As Collection = New Collection
    ''' <summary>
    ''' Set to True while loadValues and LoadData write fields from code.
    ''' </summary>
    Private dataIsLoading As Boolean
    ''' <summary>
    ''' 0 means new record. Set only by loadValues and read by save and delete.
    ''' </summary>
    Private _key As Long
    Private _buttons As Collection = New Collection

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private ReadOnly Property authorizationForm() As String
        Get
            Return "FRA008"
        End Get
    End Property

    Private ReadOnly Property tableName() As String
        Get
            Return "TAB008"
        End Get
    End Property

    ''' <summary>
    ''' Resets the form, then reloads the grid. An id above 0 also selects and loads that row.
    ''' </summary>
    Public Sub LoadData(Optional id As Integer = 0)
        dataIsLoading = True
        txtDescription.Value = DBNull.Value
        dataIsLoading = False
        btnDelete.Enabled = False
        UltraExplorerBar1.Groups(1).Expanded = False
        loadGrid(id)
        btnNew.Enabled = True
    End Sub

    Private Sub loadGrid(Optional currentKey As Integer = 0)
        ' Each {0} becomes the table name. FLD_OM is aliased as Omschrijving so the width setting
        ' below can find the column.
        Dim sql As String = "SELECT {0}.KEYID AS KEYID, " _
                            & "{0}.FLD_OM as Omschrijving " _
                            & "FROM {0} ORDER BY {0}.FLD_ID"

        ListData.LoadList(String.Format(sql, tableName), tableName)

        With ListData.UltraGrid1.DisplayLayout.Bands(0)
            ' The exception is ignored, so a missing column leaves the grid at its default width.
            Try
                .Columns("Omschrijving").Width = 200
            Catch ex As Exception

            End Try
        End With

        ' A key of 0 reloads the grid only and leaves the edit fields as they were.
        If currentKey > 0 Then
            ListData.GotoKeyID(currentKey)
            loadValues(currentKey)
        End If
    End Sub

    Private Sub loadValues(ByVal key As Integer)
        Dim t As DataRow = Nothing

        dataIsLoading = True
        ' _key changes even if the lookup below fails, so a later save or delete targets this key.
        _key = key

        If key = 0 Then
            txtDescription.Value = DBNull.Value
            txtDescription.Enabled = True
            btnDelete.Enabled = False
        Else
            Dim sql As String = "SELECT TOP 1 {0}.* FROM {0} WHERE {0}.KEYID = {1}"
            If Main.SW.GetDataDB(t, String.Format(sql, tableName, key), tableName, "") Then

                ' The column name comes from the control's Tag. The stored text "Geef
                ' omschrijving" is shown as an empty field.
                txtDescription.Value = IIf(t.Item(txtDescription.Tag).ToString = "Geef omschrijving", DBNull.Value, t.Item(txtDescription.Tag))

                txtDescription.Enabled = True

                btnDelete.Enabled = True
            End If
        End If

        ' The edit group opens whether or not the record was found.
        If UltraExplorerBar1.Groups(1).Expanded = False Then
            UltraExplorerBar1.Groups(1).Expanded = True
        End If

        dataIsLoading = False
    End Sub

    Private Sub ListCtrl1_RowClicked(ByVal sender As Object, ByVal e As WinApp.ListCtrl.RowClickedEventArgs) Handles ListData.RowClicked
        loadValues(e.Key)
    End Sub

    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        Dim errMss As String = ""
        If MsgBox("Straat wordt verwijderd. Doorgaan?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Verwijderen straat") = vbYes Then
            Dim oCursor As Cursor
            Dim oRec As BelmeDex.AldeNor.Library.SWRecord = Main.SW.GetRecord(Me.tableName, "")

            oCursor = Me.Cursor

            If Not oRec.Delete(_key, errMss) Then
                MsgBox(errMss, MsgBoxStyle.Critical, "Fout bij verwijderen")
            Else
                ' After a successful delete, the grid reloads with no selection and the form
                ' switches to a new record.
                loadGrid()
                loadValues(0)
            End If

            Me.Cursor = oCursor
        End If
    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Dim errMess As String = ""

        ' Stops an empty description from being saved.
        If txtDescription.Value Is Nothing OrElse IsDBNull(txtDescription.Value) Then
            MsgBox("Straat is een verplicht veld.", MsgBoxStyle.Critical, "Fout bij opslaan")
            Exit Sub
        End If

        Dim oCursor As Cursor
        Dim rec As BelmeDex.AldeNor.Library.SWRecord = Main.SW.GetRecord(Me.tableName, "")

        oCursor = Me.Cursor

        If _key = 0 Then
            rec.Add()
        Else
            rec.Load(_key)
        End If

        rec.PutField(txtDescription.Tag, txtDescription.Value)

        If Not rec.Save(errMess) Then
            MsgBox(errMess, MsgBoxStyle.Critical, "Fout bij opslaan")
        Else
            ' Reselecting the saved row runs loadValues again, so after an Add _key holds the new
            ' KEYID and the next save updates that record.
            loadGrid(rec.GetField("KEYID"))
        End If

        Me.Cursor = oCursor
    End Sub

    Private Sub btnNew_Click(sender As System.Object, e As System.EventArgs) Handles btnNew.Click
        Dim oCursor As Cursor = Me.Cursor

        ' Switches the form to a new record without saving anything.
        loadValues(0)

        Me.Cursor = oCursor
    End Sub

End Class
