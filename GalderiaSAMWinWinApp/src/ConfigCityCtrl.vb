' Lets a user maintain the records of a single-description table: a grid lists the rows, clicking
' one loads its description into an editor, and buttons add, save or delete records. LoadData is
' the entry point. It clears the editor, then loadGrid fills the list and, given a key, selects
' that row and calls loadValues. The field _key holds the record being edited, with 0 meaning a
' new one, and the save and delete handlers act on it. dataIsLoading is raised while loadValues
' fills the controls.
Imports BelmeDex.AldeNor.Library

Public Class ConfigCityCtrl

#Region "Variables"
    Private combosLoaded As Integer
    Private containersLoaded As Integer
    Private _controls As New Microsoft.VisualBasic.Collection
    Private dataIsLoading As Boolean
    ''' <summary>
    ''' Key of the record shown in the editor; 0 means a new, unsaved record, which makes
    ''' btnSave_Click call Add instead of Load.
    ''' </summary>
    Private _key As Long
    Private _buttons As New Microsoft.VisualBasic.Collection
#End Region

#Region "Constructors"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

#Region "Properties"

    Private ReadOnly Property authorizationForm As String
        Get
            Return "FRA023"
        End Get

    End Property

    Private ReadOnly Property tableName As String
        Get
            Return "TAB023"
        End Get

    End Property

#End Region

#Region "Loading data"

    ''' <summary>
    ''' The id selects a row after the list loads; with the default 0 only the list is filled, the
    ''' detail group stays collapsed and Delete stays off until a row is clicked.
    ''' </summary>
    Public Sub LoadData(Optional ByVal id As Integer = 0)

        dataIsLoading = True
        Me.txtDescription.Value = DBNull.Value

        dataIsLoading = False
        Me.UltraExplorerBar1.Groups(1).Expanded = False
        Me.btnDelete.Enabled = False
        loadGrid(id)

        btnNew.Enabled = True

    End Sub

    Private Sub loadGrid(Optional ByVal currentKey As Integer = 0)

        Dim formatString As String
        ' {0} is filled with tableName, so the grid shows KEYID and the FLD_OM column as
        ' Omschrijving, ordered by FLD_ID.
        formatString = "SELECT {0}.KEYID AS KEYID, {0}.FLD_OM as Omschrijving FROM {0} ORDER BY {0}.FLD_ID"

        ListData.LoadList(String.Format(formatString, Me.tableName), Me.tableName)

        With ListData.UltraGrid1.DisplayLayout.Bands(0)
            ' The width is set inside a Try so that a missing Omschrijving column does not stop
            ' loading.
            Try
                .Columns("Omschrijving").Width = 200
            Catch ex As Exception

            End Try

        End With

        ' Keys of zero or less skip selection, so loadGrid() after a delete leaves no row
        ' selected.
        If currentKey > 0 Then
            ListData.GotoKeyID(currentKey)
            loadValues(currentKey)
        End If

    End Sub

    Private Sub loadValues(ByVal key As Integer)

        Dim formatString As String
        Dim sql As String
        Dim row As DataRow = Nothing

        dataIsLoading = True

        _key = key

        ' Key 0 prepares an empty editor for a new record; Delete is off because nothing stored
        ' exists yet to remove.
        If key = 0 Then
            Me.txtDescription.Value = DBNull.Value
            txtDescription.Enabled = True
            btnDelete.Enabled = False
        Else
            formatString = "SELECT TOP 1 {0}.* FROM {0} WHERE {0}.KEYID = {1}"
            sql = String.Format(formatString, tableName, key)

            ' The Tag of txtDescription names the column read here and written in btnSave_Click; a
            ' stored value equal to the text Geef omschrijving is shown as empty.
            If SW.GetDataDB(row, sql, tableName) Then
                txtDescription.Value = IIf(row.Item(txtDescription.Tag).ToString = "Geef omschrijving", DBNull.Value, row.Item(txtDescription.Tag))
                txtDescription.Enabled = True
                btnDelete.Enabled = True

            End If

        End If

        If Me.UltraExplorerBar1.Groups(1).Expanded = False Then
            Me.UltraExplorerBar1.Groups(1).Expanded = True
        End If

        dataIsLoading = False

    End Sub

    Private Sub ListCtrl1_RowClicked(ByVal sender As Object, ByVal e As ListCtrl.RowClickedEventArgs) Handles ListData.RowClicked
        loadValues(e.Key)

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim mouse As Cursor = Nothing
        Dim errorMessage As String

        errorMessage = ""

        Select Case MsgBox("Plaats wordt verwijderd. Doorgaan?", CType(MsgBoxStyle.Critical + MsgBoxStyle.YesNo, MsgBoxStyle), "Verwijderen plaats")
            Case MsgBoxResult.Yes
                mouse = Me.Cursor
                ' On success the grid reloads with no selection and loadValues(0) resets the
                ' editor, so _key becomes 0.
                If SW.GetRecord(tableName).Delete(_key, errorMessage) = False Then
                    MsgBox(errorMessage, MsgBoxStyle.Critical, "Fout bij verwijderen")
                Else
                    Me.loadGrid()
                    Me.loadValues(0)
                End If
                Me.Cursor = mouse

        End Select

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim mouse As Cursor
        Dim record As SWRecord

        Dim errorMessage As String
        errorMessage = ""

        If Me.txtDescription.Value Is Nothing Then
            MsgBox("Omschrijving is een verplicht veld.", MsgBoxStyle.Critical, "Fout bij opslaan")
            GoTo procEnd

        End If

        mouse = Me.Cursor

        record = SW.GetRecord(Me.tableName)

        ' With _key 0 a new record is added; otherwise the existing one is loaded, so PutField
        ' updates it.
        If _key = 0 Then
            record.Add()
        Else
            record.Load(Me._key)
        End If

        record.PutField(Me.txtDescription.Tag, Me.txtDescription.Value)

        If record.Save(errorMessage) = False Then
            MsgBox(errorMessage, MsgBoxStyle.Critical, "Fout bij opslaan")
        Else
            ' Reloading with the saved KEYID reselects the row and reloads the editor, so after
            ' adding, _key takes the newly assigned key.
            Me.loadGrid(record.GetField("KEYID"))
        End If

        Me.Cursor = mouse

procEnd:

    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim mouse As Cursor

        mouse = Me.Cursor

        ' Resets the editor to the new-record state and expands the detail group, leaving the grid
        ' selection as it was.
        loadValues(0)

        Me.Cursor = mouse

    End Sub

#End Region

End Class
