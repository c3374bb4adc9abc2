' Lets the user maintain the records of one table, each with a key and a description, using a grid
' list beside an editing panel. LoadData clears the description box and calls loadGrid. loadGrid
' fills ListData from a SELECT, and when it is given a key it selects that row and calls
' loadValues. Clicking a row also goes through loadValues, which stores the record key in _key and
' expands the editing group. Save and Delete act on _key through SW.GetRecord and then reload the
' grid.
Imports System.ComponentModel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip

Public Class ConfigCausesCtrl
    Private combosLoaded As Integer
    Private containersLoaded As Integer
    Private _controls As New Collection
    ''' <summary>
    ''' Set to True only while fields are filled from code, and reset to False right after each such
    ''' block.
    ''' </summary>
    Private dataIsLoading As Boolean
    ''' <summary>
    ''' Key of the record in the editor; 0 means a new, unsaved record, so Save adds instead of
    ''' loading.
    ''' </summary>
    Private _key As Long
    Private _buttons As New Collection

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region "Properties"

    Private ReadOnly Property authorizationForm As String
        Get
            Return "FRA029" 'CausesTypes
        End Get
    End Property
    ''' <summary>
    ''' Replaces {0} in both queries and is passed to SW.GetRecord, so every read and write targets
    ''' this table.
    ''' </summary>
    Private ReadOnly Property tableName As String
        Get
            Return "TAB029" 'CausesTypes
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' With the default id 0, nothing is selected and the editing group stays collapsed; a positive
    ''' id reselects and loads that row.
    ''' </summary>
    Public Sub LoadData(Optional ByVal id As Integer = 0)
        dataIsLoading = True
        'clear input fields
        txtDescription.Value = DBNull.Value

        dataIsLoading = False

        btnDelete.Enabled = False

        UltraExplorerBar1.Groups(1).Expanded = False
        loadGrid(id)

        btnNew.Enabled = True

    End Sub

    Private Sub loadGrid(Optional ByVal currentKey As Integer = 0)
        ' The aliases become the grid column headers, and rows are sorted by FLD_ID.
        Const SelectQuery As String = "SELECT {0}.KEYID AS KEYID, {0}.FLD_ID as Oorzaak, {0}.FLD_OM as Omschrijving " & _
                                      "FROM {0} " & _
                                      "ORDER BY {0}.FLD_ID"

        ListData.LoadList(String.Format(SelectQuery, tableName), tableName)

        With ListData.UltraGrid1.DisplayLayout.Bands(0)
            ' Any error here is swallowed, so the column keeps its default width.
            Try
                .Columns("Omschrijving").Width = 200
            Catch ex As Exception

            End Try
        End With

        If (currentKey > 0) Then
            ListData.GotoKeyID(currentKey)
            loadValues(currentKey)
        End If
    End Sub

    Private Sub loadValues(ByVal key As Integer)

        ' {1} is the numeric key; for example, key 42 with this table gives WHERE TAB029.KEYID =
        ' 42.
        Const SelectQuery As String = "SELECT TOP 1 {0}.* " &
                                        "FROM {0} " &
                                        "WHERE {0}.KEYID = {1}"
        Dim row As System.Data.DataRow = Nothing

        dataIsLoading = True
        _key = key

        If key = 0 Then
            'new record. Clear values
            txtDescription.Value = DBNull.Value

            txtDescription.Enabled = True


            btnDelete.Enabled = False

        Else
            ' If the lookup fails, the fields keep their earlier values, although _key has already
            ' changed.
            If SW.GetDataDB(row, String.Format(SelectQuery, tableName, key), tableName, "") Then

                ' The text box's Tag names the column, and the text "Geef omschrijving" is shown
                ' as an empty value.
                txtDescription.Value = IIf(row.Item(txtDescription.Tag).ToString() = "Geef omschrijving", DBNull.Value, row.Item(txtDescription.Tag))

                txtDescription.Enabled = True

                btnDelete.Enabled = True
            End If
        End If
        If Not UltraExplorerBar1.Groups(1).Expanded = True Then
            UltraExplorerBar1.Groups(1).Expanded = True
        End If
        dataIsLoading = False
    End Sub

    Private Sub ListCtrl1_RowClicked(ByVal sender As Object, ByVal e As ListCtrl.RowClickedEventArgs) Handles ListData.RowClicked
        loadValues(e.Key)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim sErrorText As String
        If MsgBox("Oorzaak wordt verwijderd. Doorgaan?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "Verwijderen oorzaak") = vbYes Then
            Dim oldCursor As Cursor = Me.Cursor
            If Not SW.GetRecord(tableName).Delete(_key, sErrorText) Then
                MsgBox(sErrorText, MsgBoxStyle.Critical, "Fout bij verwijderen")
            Else
                ' After a delete, the list is refreshed with no selection and the editor switches
                ' to a new record.
                loadGrid()
                loadValues(0)
            End If
            Me.Cursor = oldCursor
        End If

    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Dim sErrorText As String = ""

        ' An empty description stops the save before any record is touched.
        If txtDescription.Value Is Nothing OrElse IsDBNull(txtDescription.Value) Then
            MsgBox("Oorzaak is een verplicht veld.", MsgBoxStyle.Critical, "Fout bij opslaan")
            Exit Sub
        End If

        Dim oldCursor As Cursor = Me.Cursor

        With SW.GetRecord(tableName)
            If _key = 0 Then
                .Add()
            Else
                .Load(_key)
            End If

            .PutField(txtDescription.Tag, txtDescription.Value)

            If Not .Save(sErrorText) Then
                MsgBox(sErrorText, MsgBoxStyle.Critical, "Fout bij opslaan")
            Else
                ' Reselecting the saved KEYID reloads the editor and sets _key, so a second save
                ' updates this record instead of adding another one.
                loadGrid(.GetField("KEYID"))
            End If
            Me.Cursor = oldCursor
        End With

    End Sub


    ''' <summary>
    ''' Switches the editor to a new record, key 0, with an empty description.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim oldCursor As Cursor = Me.Cursor
        loadValues(0)
        Me.Cursor = oldCursor
    End Sub

#End Region

End Class
