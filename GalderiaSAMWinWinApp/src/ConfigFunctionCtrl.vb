' Lets a user list, add, edit and delete records of one table whose only edited value is a
' description. LoadData resets the editor and calls loadGrid, which fills the list and, when given
' a key, selects that row and calls loadValues to fill the editor. Clicking a row also goes
' through loadValues. _key is set there and names the record that Save and Delete act on, with
' zero meaning a new record.
Imports BelmeDex.Shared.Library
Imports BelmeDex.AldeNor.Library
Imports System.Resources
Imports Galderia.SAM
Imports Infragistics
Imports Infragistics.Shared
Imports Infragistics.Win

Public Class ConfigFunctionCtrl

#Region "Variable Declarations"

    Private combosLoaded As Integer
    Private containersLoaded As Integer
    Private _controls As New Collection           ' All controls on the current form
    ''' <summary>
    ''' True only while LoadData or loadValues writes values into the editor controls.
    ''' </summary>
    Private dataIsLoading As Boolean
    ''' <summary>
    ''' Zero means no stored record is loaded, so Save adds a new one.
    ''' </summary>
    Private _key As Long                          ' Current keyID
    Private _buttons As New Collection            ' Visible Buttons on the current form

#End Region

#Region "Properties"

    '#### Properties ####
    ' The following properties are form specific

    Private ReadOnly Property authorizationForm() As String
        Get
            Return "FRA016"
        End Get
    End Property

    Private ReadOnly Property tableName() As String
        Get
            Return "TAB016"
        End Get
    End Property

    '#### Constructor ####
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region "Methods"


    ''' <summary>
    ''' Clears the description and collapses the detail group before the list reload. An id above
    ''' zero reopens that record, and loadValues expands the group again.
    ''' </summary>
    Public Sub LoadData(Optional ByVal id As Integer = 0)
        dataIsLoading = True
        Me.txtDescription.Value = DBNull.Value
        Me.dataIsLoading = False

        btnDelete.Enabled = False
        Me.UltraExplorerBar1.Groups(1).Expanded = False

        loadGrid(id)

        btnNew.Enabled = True
    End Sub

    Private Sub loadGrid(Optional ByVal currentKey As Integer = 0)
        Dim Sql As String
        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand

        ' Every {0} becomes the table name. Rows come back in FLD_ID order, with KEYID used for
        ' selection and FLD_OM shown under the Omschrijving caption.
        Sql = "SELECT {0}.KEYID AS KEYID, {0}.FLD_OM as Omschrijving FROM {0} ORDER BY {0}.FLD_ID"
        ListData.LoadList(String.Format(Sql, tableName), tableName)
        Band = Me.ListData.UltraGrid1.DisplayLayout.Bands(0)
        Try
            ' The band only exists after LoadList, so the width is set here. A missing column is
            ' ignored by the empty Catch.
            Band.Columns("Omschrijving").Width = 200  'Nodig zodat lange teksten uitgerekt worden.
        Catch ex As Exception

        End Try
        Band = Nothing

        ' A key of zero or below leaves the list unselected and the editor untouched.
        If currentKey > 0 Then
            ListData.GotoKeyID(currentKey)
            loadValues(currentKey)
        End If

    End Sub

    Private Sub loadValues(ByVal key As Integer)
        ' Load control values with data from record with [key].
        Dim Sql As String
        Dim Dr As DataRow = Nothing

        dataIsLoading = True

        _key = key

        ' Key zero prepares a blank entry and disables Delete, since no stored record exists to
        ' remove.
        If key = 0 Then

            Me.txtDescription.Value = DBNull.Value
            Me.txtDescription.Enabled = True

            btnDelete.Enabled = False

        Else

            Sql = "SELECT TOP 1 {0}.* FROM {0} WHERE {0}.KEYID = {1}"

            If Main.SW.GetDataDB(Dr, String.Format(Sql, tableName, key), tableName, "") Then

                With Me
                    ' The column read is named by the text box's Tag. A stored placeholder "Geef
                    ' omschrijving" is shown as empty, so Save refuses it until the user types a
                    ' real description.
                    .txtDescription.Value = IIf(Dr.Item(Me.txtDescription.Tag).ToString = "Geef omschrijving", System.DBNull.Value, Dr.Item(Me.txtDescription.Tag))
                    .txtDescription.Enabled = True
                    .btnDelete.Enabled = True
                End With

            End If

        End If

        ' Undoes the collapse from LoadData, so the editor shows after every load, including a
        ' blank new entry.
        If Not Me.UltraExplorerBar1.Groups(1).Expanded Then
            Me.UltraExplorerBar1.Groups(1).Expanded = True
        End If
        dataIsLoading = False

    End Sub

#End Region

#Region "Event Methods"

    Private Sub ListCtrl1_RowClicked(sender As Object, e As ListCtrl.RowClickedEventArgs) Handles ListData.RowClicked
        loadValues(e.key)
    End Sub

#End Region

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim Msg As String = ""

        If MsgBox("Functie wordt verwijderd. Doorgaan?", vbYesNo + MsgBoxStyle.Critical, "Verwijderen functie") = vbYes Then
            Dim Wait As Cursor
            Wait = Me.Cursor
            ' Acts on _key, the record last loaded. On failure, Msg carries the reason shown to
            ' the user.
            If Not Main.SW.GetRecord(tableName, "").Delete(_key, Msg) Then
                MsgBox(Msg, MsgBoxStyle.Critical, "Fout bij verwijderen")
            Else
                ' After a delete, the list is reloaded without a selection and the editor resets
                ' to a new entry.
                loadGrid()
                loadValues(0)
            End If
            Me.Cursor = Wait
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim objDetail As SWRecord
        Dim Msg As String = ""

        Dim Wait As Cursor

        ' A description that is Nothing or DBNull stops the save before any record is touched.
        If Me.txtDescription.Value Is Nothing OrElse IsDBNull(Me.txtDescription.Value) Then
            MsgBox("Functie is een verplicht veld.", MsgBoxStyle.Critical, "Fout bij opslaan")
            Exit Sub
        End If

        Wait = Me.Cursor
        objDetail = Main.SW.GetRecord(tableName, "")

        ' With _key zero a blank record is added. Otherwise the stored record is loaded and only
        ' the description field is overwritten.
        If _key = 0 Then
            objDetail.Add()
        Else
            objDetail.Load(_key)
        End If

        objDetail.PutField(Me.txtDescription.Tag, Me.txtDescription.Value)

        If objDetail.Save(Msg) = False Then
            MsgBox(Msg, MsgBoxStyle.Critical, "Fout bij opslaan")
        Else
            ' Reloading with the saved KEYID reselects the row and reloads the editor. A newly
            ' added record thus gets its key in _key, and a second Save updates it.
            loadGrid(objDetail.GetField("KEYID"))
        End If

        Me.Cursor = Wait
    End Sub

    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        Dim Wait As Cursor
        Wait = Me.Cursor
        ' Sets _key to zero so the next Save adds a record.
        loadValues(0)
        Me.Cursor = Wait
    End Sub
End Class
