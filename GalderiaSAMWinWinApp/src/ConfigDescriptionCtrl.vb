' Maintains the description records of one table: a grid lists them, optionally limited to one
' module type, and a form pane edits one record at a time. LoadData clears the form, collapses the
' edit group and fills the grid. A row click or New calls loadValues, which fills the fields and
' expands the edit group. Save and Delete write through the record object from Main.SW and then
' reload the grid. _key holds the id being edited and is shared by all of these, with 0 meaning an
' unsaved new record. DescType should be set before LoadData because loadGrid, loadValues and Save
' all read it.
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared

Public Class ConfigDescriptionCtrl
    Private ReadOnly Property authorizationForm() As String
        Get
            Return "FRU018"
        End Get
    End Property
    Private ReadOnly Property tableName() As String
        Get
            Return "TBU017"
        End Get
    End Property

    Private dataIsLoading As Boolean
    ''' <summary>
    ''' Id of the record shown in the form, set by loadValues and read by Save and Delete; 0 means a
    ''' new record.
    ''' </summary>
    Private _key As Long
    ''' <summary>
    ''' 0 lists every module and shows the Module column and combo; a positive value filters the
    ''' grid on FLU001 and is written on save instead of the combo value.
    ''' </summary>
    Private _descType As Integer
    Public WriteOnly Property DescType() As Integer
        Set(ByVal value As Integer)
            Me._descType = value
        End Set
    End Property

    ''' <summary>
    ''' A descriptionId above 0 selects that row after loading and opens it for editing; the default
    ''' 0 leaves the edit group collapsed.
    ''' </summary>
    Public Sub LoadData(Optional ByVal descriptionId As Integer = 0)

        Me.dataIsLoading = True
        Me.txtID.Value = DBNull.Value
        Me.txtDescription.Value = DBNull.Value
        Me.dataIsLoading = False
        UltraExplorerBar1.Groups(1).Expanded = False

        Me.loadGrid(descriptionId)
        Me.btnNew.Visible = True

    End Sub

    Private Sub loadGrid(Optional ByVal currentKey As Integer = 0)

        Dim filter As String = ""

        If Me._descType > 0 Then
            ' For example, _descType 2 gives "WHERE TBU017.FLU001 = '2'", inserted between FROM
            ' and ORDER BY.
            filter = String.Format("WHERE {1}.FLU001 = '{0}'", Me._descType.ToString(), tableName)
        End If

        Dim sql As String = _
            String.Format("SELECT {0}.KEYID AS KEYID, {0}.FLU001 as Module, {0}.FLD_OM as Omschrijving " + _
            "FROM {0} {1} " + _
            "ORDER BY {0}.FLU001", tableName, filter)

        Me.ListDescription.LoadList(sql, tableName)
        With Me.ListDescription.UltraGrid1.DisplayLayout.Bands(0)

            ' The column names used here match the query aliases; the empty Catch blocks just skip
            ' the formatting if a column is absent.
            Try
                .Columns("Omschrijving").Width = 200
            Catch ex As Exception

            End Try

            Try
                ' The value list is checked by name so repeated grid loads don't add it twice; it
                ' maps codes 1 to 3 to the labels shown in the Module column.
                If Not (Me.ListDescription.UltraGrid1.DisplayLayout.ValueLists.Exists("Module")) Then
                    With Me.ListDescription.UltraGrid1.DisplayLayout.ValueLists.Add("Module")
                        .ValueListItems.Add("1", "Melding")
                        .ValueListItems.Add("2", "Inspectie")
                        .ValueListItems.Add("3", "Actie")
                    End With
                End If

                .Columns("Module").ValueList = Me.ListDescription.UltraGrid1.DisplayLayout.ValueLists("Module")
                .Columns("Module").Width = 100

                If _descType = 0 Then
                    .Columns("Module").Hidden = False
                Else
                    .Columns("Module").Hidden = True
                End If
            Catch ex As Exception

            End Try
        End With

        ' Used after a save to reselect the saved row and reopen it in the form.
        If currentKey > 0 Then
            Me.ListDescription.GotoKeyID(currentKey)
            Me.loadValues(currentKey)
        End If
    End Sub


    Private Sub loadValues(ByVal key As Integer)

        Dim sql As String
        Dim rowData As DataRow = Nothing


        Me.dataIsLoading = True

        _key = key
        ' Key 0 prepares a blank new record: ID disabled, module defaulting to 1, and Delete
        ' disabled since nothing is stored yet.
        If (key = 0) Then
            Me.txtID.Value = DBNull.Value
            Me.txtID.Enabled = False

            Me.txtDescription.Value = DBNull.Value
            Me.txtDescription.Enabled = True

            Me.cmbModule.Value = 1
            Me.cmbModule.Enabled = True

            Me.btnDelete.Enabled = False
        Else
            sql = "SELECT TOP 1 {1}.* FROM {1} WHERE {1}.KEYID = {0}"

            ' Field names come from each control's Tag. If no row is returned, the fields keep
            ' their previous values. The module is locked for existing records, and the
            ' placeholder text "Geef omschrijving" is shown as empty.
            If Main.SW.GetDataDB(rowData, String.Format(sql, key, tableName), tableName, "") Then
                Me.cmbModule.Value = rowData.Item(Me.cmbModule.Tag)
                Me.cmbModule.Enabled = False
                Me.txtDescription.Value = IIf(rowData.Item(Me.txtDescription.Tag).ToString() = "Geef omschrijving", DBNull.Value, rowData.Item(Me.txtDescription.Tag))
                Me.txtDescription.Enabled = True

                Me.btnDelete.Enabled = True

            End If

        End If

        ' The module selector is hidden when the type is fixed, because Save writes _descType
        ' instead.
        If Me._descType > 0 Then
            Me.lblModule.Visible = False
            Me.cmbModule.Visible = False
        Else
            Me.lblModule.Visible = True
            Me.cmbModule.Visible = True
        End If

        If Not UltraExplorerBar1.Groups(1).Expanded Then
            UltraExplorerBar1.Groups(1).Expanded = True
        End If

        Me.dataIsLoading = False
    End Sub

    Private Sub ListCtrl1_RowClicked(ByVal sender As Object, ByVal e As ListCtrl.RowClickedEventArgs) Handles ListDescription.RowClicked

        Me.loadValues(e.Key)

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        Dim errMessage As String = ""

        If MsgBox("Omschrijving wordt verwijderd. Doorgaan?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Verwijderen omschrijving") = MsgBoxResult.Yes Then

            Dim wc = Me.Cursor
            If Not (Main.SW.GetRecord(Me.tableName, "").Delete(Me._key, errMessage)) Then
                MsgBox(errMessage, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Fout bij verwijderen")
            Else
                ' Resets the grid without a selection and the form to new-record state, which sets
                ' _key back to 0.
                Me.loadGrid(0)
                Me.loadValues(0)
            End If

            Me.Cursor = wc

        End If

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim record As SWRecord
        Dim errMessage As String = ""

        If Me.txtDescription.Value Is Nothing Then
            MsgBox("Omschrijving is een verplicht veld.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Fout bij opslaan")
            Return
        End If

        Dim wc = Me.Cursor
        record = Main.SW.GetRecord(Me.tableName, "")

        ' A new record is added when _key is 0; otherwise the existing one is loaded by id before
        ' its fields are overwritten.
        If Me._key = 0 Then
            record.Add()
        Else
            record.Load(Me._key)
        End If

        If Me._descType > 0 Then
            record.PutField(Me.cmbModule.Tag, Me._descType)
        Else
            record.PutField(Me.cmbModule.Tag, Me.cmbModule.Value)
        End If

        record.PutField(Me.txtDescription.Tag, Me.txtDescription.Value)

        If Not record.Save(errMessage) Then
            MsgBox(errMessage, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Fout bij opslaan")
        Else
            ' Reloading with the saved KEYID sets _key to the record's id, so a second Save
            ' updates this record instead of adding another.
            Me.loadGrid(record.GetField("KEYID"))
        End If

        Me.Cursor = wc
    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim wc = Me.Cursor

        Me.loadValues(0)

        Me.Cursor = wc
    End Sub
End Class
