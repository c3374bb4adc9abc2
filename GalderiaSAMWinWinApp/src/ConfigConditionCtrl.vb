' Runs a list-and-detail editor for condition records in one table: a grid lists every row, and a
' detail panel edits the description and correction value of the selected or a new row. LoadData
' clears the fields, collapses the detail group and refills the grid. Clicking a row or New calls
' loadValues, which fills the editors and expands the group. Save writes the editor values through
' a record object and reloads the grid on the saved key, while _key tracks which row is being
' edited.
Imports Galderia.SAM.BL.WinApp
Imports BelmeDex.Shared.Library.SharedFunctions


Public Class ConfigConditionCtrl
    Private ReadOnly Property authorizationForm() As String
        Get
            Return "FRA053"
        End Get
    End Property
    ''' <summary>
    ''' Table name used both in the SQL text and by the list and record loaders, so every read and
    ''' write addresses the same table.
    ''' </summary>
    Private ReadOnly Property tableName() As String
        Get
            Return "TAB052"
        End Get
    End Property
    Dim combosLoaded As Integer
    Dim containersLoaded As Integer
    Dim _controls As Collection = New Collection
    Private dataIsLoading As Boolean
    ''' <summary>
    ''' Key of the row shown in the editor; 0 means the next save adds a record instead of loading
    ''' one.
    ''' </summary>
    Private _key As Int64

    Private _buttons As Collection = New Collection

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Overloads Sub LoadData(Optional ByVal id As Integer = 0)
        dataIsLoading = True
        Me.txtID.Value = DBNull.Value
        Me.txtDescription.Value = DBNull.Value

        dataIsLoading = False
        Me.UltraExplorerBar1.Groups.Item(1).Expanded = False
        loadGrid(id)
        btnNew.Enabled = True


    End Sub

    Private Sub loadGrid(Optional ByVal currentKey As Integer = 0)
        ' Every {0} is replaced by the table name; the aliases become the grid column captions,
        ' and rows are ordered by the condition code.
        Dim sqlSelect As String = "SELECT {0}.KEYID AS KEYID, {0}.FLD_ID as Conditie, {0}.FLD_OM as Omschrijving, {0}.FLU001 as Correctie FROM {0} ORDER BY {0}.FLD_ID"
        ListData.LoadList(String.Format(sqlSelect, tableName), tableName)

        With ListData.UltraGrid1.DisplayLayout.Bands(0)

            ' Wrapped so a missing column caption does not stop the grid from loading.
            Try
                .Columns("Omschrijving").Width = 200
            Catch ex As Exception

            End Try

        End With
        ' With the default key of 0, no row is selected and the editor is left as it is; after a
        ' save, the saved key selects that row and reloads it.
        If currentKey > 0 Then
            ListData.GotoKeyID(currentKey)
            loadValues(currentKey)
        End If

    End Sub
    Private Sub loadValues(ByVal key As Integer)
        Dim dr As DataRow = Nothing


        dataIsLoading = True
        _key = key
        ' Key 0 prepares an empty editor for a new record, with ID disabled, correction set to 0
        ' and delete disabled.
        If key = 0 Then
            txtID.Value = DBNull.Value
            txtID.Enabled = False
            txtDescription.Value = DBNull.Value
            txtDescription.Enabled = True
            txtCorrection.Value = 0
            txtCorrection.Enabled = True
            btnDelete.Enabled = False

        Else
            Dim sqlSelect As String = "SELECT TOP 1 {0}.* FROM {0} WHERE {0}.KEYID = {1}"
            If Main.SW.GetDataDB(dr, String.Format(sqlSelect, tableName, key), tableName, "") Then

                ' Each editor's Tag holds its column name, and btnSave_Click uses the same Tag to
                ' write the value back.
                txtCorrection.Value = dr.Item(txtCorrection.Tag)

                ' A stored "Geef omschrijving" text is shown as an empty field; the description is
                ' locked for existing rows.
                txtDescription.Value = IIf(dr.Item(txtDescription.Tag).ToString = "Geef omschrijving", DBNull.Value, dr.Item(txtDescription.Tag))
                txtDescription.Enabled = False
                btnDelete.Enabled = True
            End If
        End If
        If Not UltraExplorerBar1.Groups.Item(1).Expanded Then
            UltraExplorerBar1.Groups.Item(1).Expanded = True
        End If
        dataIsLoading = False
    End Sub

    Private Sub ListCtrl1_RowClicked(ByVal sender As Object, ByVal e As Galderia.SAM.Win.WinApp.ListCtrl.RowClickedEventArgs) Handles ListData.RowClicked
        loadValues(e.Key)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sWr As BelmeDex.AldeNor.Library.SWRecord
        Dim msg As String = ""

        If txtDescription.Value Is Nothing Then
            MsgBox("Conditie is een verplicht veld.", MsgBoxStyle.Critical, "Fout bij opslaan")
            Exit Sub
        End If

        Dim aktCursor As Cursor = Cursor

        sWr = Main.SW.GetRecord(tableName, "")

        ' With _key 0 a record is added; otherwise the existing row is loaded so PutField updates
        ' it.
        If _key = 0 Then
            sWr.Add()
        Else
            sWr.Load(_key)
        End If
        sWr.PutField(CStr(txtCorrection.Tag), txtCorrection.Value)
        sWr.PutField(CStr(txtDescription.Tag), txtDescription.Value)
        If Not sWr.Save(msg) Then
            MsgBox(msg, MsgBoxStyle.Critical, "Fout bij opslaan")
        Else
            ' Reloading on the saved KEYID reselects the row and calls loadValues, so a newly
            ' added record's key ends up in _key.
            loadGrid(sWr.GetField("KEYID"))
        End If

        Cursor = aktCursor

    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim aktCursor As Cursor = Cursor
        loadValues(0)

        Cursor = aktCursor

    End Sub


End Class
