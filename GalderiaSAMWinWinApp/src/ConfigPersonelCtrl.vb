' Maintains personnel records in TAB031 for the current organisation: a grid lists them, a clicked
' row is loaded into edit fields, and Save writes the fields back through an SW record. The
' constructor fixes the list of bound edit controls and fills two checklists of status rows from
' TBU043. LoadData must run first to bind the combos and fill the grid. loadPersonel sets _key,
' which btnSave_Click uses to choose between adding and updating, and btnStartMerge_Click hands to
' the merge dialog.
Imports BelmeDex.AldeNor.Library
Imports System.Data.SqlClient
Imports BelmeDex.App.Configuration
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions

Public Class ConfigPersonelCtrl

    Private combosLoaded As Int32
    Private containersLoaded As Int32
    ''' <summary>
    ''' Edit controls whose Tag holds a TAB031 column name; loadPersonel and btnSave_Click walk it
    ''' 1-based, reading and writing by that Tag.
    ''' </summary>
    Private _controls As New Collection
    Private dataIsLoading As Boolean
    ''' <summary>
    ''' KEYID of the record being edited; 0 means a new record.
    ''' </summary>
    Private _key As Long
    Private _buttons As New Collection

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ' De te (de)activeren control worden in een collectie geplaatst. Dit zijn de controls.
        '   Read-only velden van tabellen worden niet meegenomen
        _controls.Clear()
        ' Every control added here must carry its column name in Tag, or loading and saving fail
        ' on it.
        _controls.Add(txtDescription)
        _controls.Add(txtDate)
        _controls.Add(txtDate1)
        _controls.Add(txtEmail)
        _controls.Add(txtLastName)
        _controls.Add(txtSurname)
        _controls.Add(txtMiddleName)
        _controls.Add(txtUsername)
        _controls.Add(cmbStatus)
        _controls.Add(cmbSupplier)
        _controls.Add(cmbFunction)
        _controls.Add(txtMobile)

        ' Load LVJOBSTATES and LVTICKETSTATES with all actions (TBU043.FLU001 = 1) and all tickets (TBU043.FLU001 = 2) 
        Dim dt As DataTable = Nothing

        ' Laad de Actie statussen
        If SW.GetDataDB(dt, "SELECT * FROM TBU043 WHERE TBU043.FLU001 = '1'", "TBU043") Then
            ' A row is listed only if no row in the same result has FLU004 equal to its KEYID. For
            ' example, with rows 5 and 7 where row 7 has FLU004 = 5, only row 7 is added, keyed by
            ' KEYID and captioned by FLD_OM.
            For Each dr As DataRow In dt.Rows
                Dim found As Boolean = False
                For Each ds As DataRow In dt.Rows
                    If Not IsDBNull(ds("FLU004")) _
                        AndAlso ds("FLU004") = dr("KEYID") Then
                        found = True
                        Exit For
                    End If
                Next

                If Not found Then
                    lvJobStates.Items.Add(dr("KEYID"), dr("FLD_OM"))
                End If
            Next
        End If

        ' Laad de Melding statussen
        If SW.GetDataDB(dt, "SELECT * FROM TBU043 WHERE TBU043.FLU001 = '2'", "TBU043") Then
            ' Same filter for ticket states; dt is filled anew by this query.
            For Each dr As DataRow In dt.Rows
                Dim found As Boolean = False
                For Each ds As DataRow In dt.Rows
                    If Not IsDBNull(ds("FLU004")) _
                        AndAlso ds("FLU004") = dr("KEYID") Then
                        found = True
                        Exit For
                    End If
                Next

                If Not found Then
                    lvTicketStates.Items.Add(dr("KEYID"), dr("FLD_OM"))
                End If
            Next
        End If

    End Sub

    Private ReadOnly Property authorizationForm() As String
        Get
            Return "FRA031"     ' Persons form
        End Get
    End Property

    Public Sub LoadData(Optional ByVal personelId As Int32 = 0)

        Dim dt As DataTable = Nothing

        ' Start met inactieve velden
        dataIsLoading = True
        ' dataIsLoading is true while fields are reset.
        resetFields()
        dataIsLoading = False

        'Inklapbare gedeelten opschonen
        UltraExplorerBar1.Groups(1).Expanded = False

        'Laden van combos
        If SW.GetDataDB(dt, "SELECT KEYID, FLD_OM FROM TAB022", "TAB022") Then
            ' Supplier combo and label appear only when TAB022 has rows; the label text comes from
            ' the admin setting NAMESUPPLIER, defaulting to "Leverancier".
            If dt.Rows.Count > 0 Then
                lblSupplier.Text = Main.GetAdminInfo("NAMESUPPLIER", "Leverancier")
                cmbSupplier.DataSource = dt
                cmbSupplier.ValueMember = "KEYID"
                cmbSupplier.DisplayMember = "FLD_OM"
                cmbSupplier.Visible = True
                lblSupplier.Visible = True
            End If
        End If

        If SW.GetDataDB(dt, "SELECT KEYID, FLD_OM FROM TAB016", "TAB016") Then
            If dt.Rows.Count > 0 Then
                ' When TAB016 is empty the function combo stays unbound.
                cmbFunction.DataSource = dt
                cmbFunction.ValueMember = "KEYID"
                cmbFunction.DisplayMember = "FLD_OM"
            End If
        End If

        'LOAD LIST
        loadGrid(personelId)

        btnNew.Enabled = True

    End Sub

    Private Sub loadGrid(Optional ByVal currentKey As Int32 = 0)

        ' Save stays disabled until loadPersonel runs.
        btnSave.Enabled = False

        ' Lists only persons of the current organisation with a non-null name; left joins keep
        ' persons without function or supplier. The aliases become the grid column keys used for
        ' widths below.
        Dim sql As String = _
            String.Format( _
                "SELECT TAB031.KEYID AS KEYID, TAB031.FLD_OM as Naam, TAB031.FLD017 as Email, TAB031.FLD_KS as Gebruikersnaam, TAB031.FLD004 as [In dienst], TAB031.FLD005 as [Uit dienst], TAB016.FLD_OM as Functie, TAB031.FLD003 as Mobiel, TAB022.FLD_OM as [Leverancier] FROM TAB031 LEFT JOIN TAB016 ON (TAB031.FLD011 = TAB016.KEYID) LEFT JOIN TAB022 ON (TAB031.FLU001 = TAB022.KEYID) WHERE TAB031.FLD_AD = {0} AND NOT TAB031.FLD_OM IS NULL ORDER BY TAB031.FLD005, TAB031.FLD_ID DESC", _
                Main.SAMConfig.CurrentOrganisation.Id)

        ListPersonel.LoadList(sql, "TAB031")

        ' Column-settings are only necessary when not given in SQL statement
        With ListPersonel.UltraGrid1.DisplayLayout.Bands(0)

            ' A missing column throws and skips the remaining width settings, while widths already
            ' set stay applied.
            Try
                ' Widths
                .Columns("Naam").Width = 200
                .Columns("Email").Width = 150
                .Columns("Gebruikersnaam").Width = 100
                .Columns("In dienst").Width = 100
                .Columns("Uit dienst").Width = 100
                .Columns("Functie").Width = 100
                .Columns("Mobiel").Width = 100
                .Columns("Leverancier").Width = 100
            Catch ex As Exception

            End Try

        End With

        ' Reselects and reloads a record, e.g. the KEYID just saved; with 0 the edit fields keep
        ' whatever they held.
        If currentKey > 0 Then
            ListPersonel.GotoKeyID(currentKey)
            loadPersonel(currentKey)
        End If

    End Sub

    Private Sub loadPersonel(ByVal key As Int32)

        Dim dr As DataRow = Nothing

        dataIsLoading = True
        _key = key

        ' Key 0 prepares an empty form for a new record.
        If key = 0 Then
            resetFields()
        Else
            Dim sql As String = _
                "SELECT TOP 1 TAB031.* FROM TAB031 WHERE TAB031.KEYID = {0}"
            If SW.GetDataDB(dr, _
                 String.Format(sql, key), _
                 "TAB031") Then

                ' Load values
                For index As Int32 = 1 To _controls.Count
                    ' Copies the column named by each control's Tag into the control.
                    _controls.Item(index).Value = dr.Item(_controls.Item(index).Tag)
                Next

                ' FLU005 = 1 means checked; btnSave_Click writes 1 or 2.
                chkAllPersons.Checked = (dr("FLU005") = 1)

                ' Vul van de listviews
                Dim ds As String

                ' checklist Taken
                ds = dr("FLU002").ToString
                For Each item As Infragistics.Win.UltraWinListView.UltraListViewItem In lvJobStates.Items
                    ' An empty FLU002 checks every state; otherwise only states whose key is a
                    ' token in the string. This mirrors the save, which stores an empty string
                    ' when all are checked.
                    If ds.ContainsToken(item.Key) Or ds.Length = 0 Then
                        item.CheckState = CheckState.Checked
                    Else
                        item.CheckState = CheckState.Unchecked
                    End If
                Next

                ' checklist Meldingen
                ds = dr("FLU003").ToString
                For Each item As Infragistics.Win.UltraWinListView.UltraListViewItem In lvTicketStates.Items
                    If ds.ContainsToken(item.Key) Or ds.Length = 0 Then
                        item.CheckState = CheckState.Checked
                    Else
                        item.CheckState = CheckState.Unchecked
                    End If
                Next

                ' Merging is offered only for an existing record.
                btnStartMerge.Enabled = True

            End If
        End If

        ' Secondary fields are always readonly 
        txtDescription.Enabled = False
        txtUsername.Enabled = False

        ' Enabled for key 0 too, so a new record can be saved.
        btnSave.Enabled = True

        ' Opens the edit group that LoadData collapsed.
        If UltraExplorerBar1.Groups(1).Expanded = False Then
            UltraExplorerBar1.Groups(1).Expanded = True
        End If

        dataIsLoading = False

    End Sub


    ''' <summary>
    ''' Clears every edit field, sets status to 1 and checks all list items, which the save turns
    ''' into empty FLU002 and FLU003.
    ''' </summary>
    Private Sub resetFields()
        ' Reset all values
        txtDescription.Value = DBNull.Value
        txtDate.Value = DBNull.Value
        txtDate1.Value = DBNull.Value
        txtUsername.Value = DBNull.Value
        cmbSupplier.Value = DBNull.Value
        cmbFunction.Value = DBNull.Value
        txtEmail.Value = DBNull.Value
        txtLastName.Value = DBNull.Value
        txtSurname.Value = DBNull.Value
        txtMiddleName.Value = DBNull.Value
        txtMobile.Value = DBNull.Value

        ' Set element defaults
        cmbStatus.Value = 1

        ' disable MergeButton
        btnStartMerge.Enabled = False

        ' Set all listviews items to checked:
        For Each element As Infragistics.Win.UltraWinListView.UltraListViewItem In lvJobStates.Items
            element.CheckState = CheckState.Checked
        Next
        For Each element As Infragistics.Win.UltraWinListView.UltraListViewItem In lvTicketStates.Items
            element.CheckState = CheckState.Checked
        Next

    End Sub

    Private Sub ListCtrl1_RowClicked(ByVal sender As Object, ByVal e As Galderia.SAM.Win.WinApp.ListCtrl.RowClickedEventArgs) Handles ListPersonel.RowClicked
        ' Loads the clicked row by its key.
        loadPersonel(e.Key)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Dim rec As SWRecord
        Dim errorMsg As String = ""

        ' Opslaan
        ' Veld 1: Surname
        If txtLastName.Value Is Nothing Then
            MsgBox("Achternaam is een verplicht veld.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Fout bij opslaan")
            Exit Sub
        End If

        ' The cursor is restored after saving, but not when the last-name check exits early.
        Dim saveCursor As Cursor = Cursor

        ' keyID = primary key . 0 = nieuw record
        rec = SW.GetRecord("TAB031")
        ' _key 0 adds a new row; otherwise the existing row is loaded and overwritten.
        If _key = 0 Then
            rec.Add()
        Else
            rec.Load(_key)
        End If

        For index As Int32 = 1 To _controls.Count
            rec.PutField(_controls.Item(index).Tag, _controls.Item(index).Value)
        Next

        ' chkAllPersons.Tag names the column; checked writes 1, unchecked 2.
        rec.PutField(chkAllPersons.Tag, IIf(chkAllPersons.Checked, 1, 2))

        ' Save values of listviews
        Dim s As String = ""
        ' b stays true only while every item is checked. With three states all checked an empty
        ' string is stored; with two of three checked only those two keys are stored as tokens.
        Dim b As Boolean = True
        For Each item As Infragistics.Win.UltraWinListView.UltraListViewItem In lvJobStates.Items
            If item.CheckState = CheckState.Checked Then
                s = s.AddToken(item.Key)
            Else
                b = False
            End If
        Next
        If b Then
            s = ""
        End If
        rec.PutField("FLU002", s)

        s = ""
        b = True
        For Each item As Infragistics.Win.UltraWinListView.UltraListViewItem In lvTicketStates.Items
            If item.CheckState = CheckState.Checked Then
                s = s.AddToken(item.Key)
            Else
                b = False
            End If
        Next
        If b Then
            s = ""
        End If
        rec.PutField("FLU003", s)

        ' Record opslaan
        If Not rec.Save(errorMsg) Then
            MsgBox(errorMsg, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Fout bij opslaan")
        Else
            ' Reloads the grid and reselects the saved row by KEYID, which also covers a
            ' just-added record.
            loadGrid(rec.GetField("KEYID"))
        End If

        Cursor = saveCursor

    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click

        Dim saveCursor As Cursor = Cursor
        ' Key 0 resets fields and leaves _key at 0, so the next save adds a record.
        loadPersonel(0)
        Cursor = saveCursor

    End Sub

    Private Sub btnStartMerge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartMerge.Click

        Dim frm As New MergePersonel

        ' The dialog gets the current description and key; on OK the grid is reloaded with the
        ' same key reselected.
        frm.NewDesc = txtDescription.Value
        frm.NewValue = _key

        If (frm.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            loadGrid(_key)
        End If

    End Sub

    Private Sub ListPersonel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListPersonel.Load

    End Sub
End Class
