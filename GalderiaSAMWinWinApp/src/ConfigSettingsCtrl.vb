' Edits application-wide settings kept as rows of table TBU016, where FLD_ID holds a setting's
' name and FLD_OM its value. LoadData reads every row, puts each known setting's value into its
' control and stores the row's KEYID in that control's Tag. The save button writes each control
' back through saveSetting, which updates the row named by the Tag or inserts a new one, then
' stores the new KEYID in the Tag. LoadData must run before saving, or every setting is inserted
' as a new row. LoadData's ConfigId also decides which explorer bar groups become visible.
Imports Galderia.SAM.Win
Imports BelmeDex.AldeNor.Library
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports BelmeDex.Shared.Library.Extensions
Imports BelmeDex.Shared.Library
Public Class ConfigSettingsCtrl

#Region " Members and Properties "

    Private combosLoaded As Integer
    Private containersLoaded As Integer

    Private _controls As New Collection
    Private dataIsLoading As Boolean
    Private _key As Long
    Private _buttons As New Collection

    Private ReadOnly Property authorizationForm As String
        Get
            Return "FRA031"
        End Get
    End Property
    Private ReadOnly Property MustSave() As Boolean
        Get

        End Get
    End Property
#End Region

#Region " Private Methods "
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        Dim wait As Cursor = Cursor
        ' Each call is independent, so a failed save shows its message and the remaining settings
        ' are still saved. Check boxes are stored as "1" or "0".
        saveSetting("INDEXATIE", numIndexatie.Tag, numIndexatie.Value)
        saveSetting("NAMESUPPLIER", txtNameSupplier.Tag, txtNameSupplier.Text)
        saveSetting("PASSPORTCOMPACT", chkCompactPassport.Tag, IIf(chkCompactPassport.Checked, "1", "0"))
        saveSetting("PASSPORTOPENREMARKS", chkPassportRemarks.Tag, IIf(chkPassportRemarks.Checked, "1", "0"))
        saveSetting("BLOCKFINISHEDJOB", chkBlockFinishedJob.Tag, IIf(chkBlockFinishedJob.Checked, "1", "0"))
        saveSetting("BLOCKFINISHEDTICKET", chkBlockFinishedTicket.Tag, IIf(chkBlockFinishedTicket.Checked, "1", "0"))
        saveSetting("SHOWTICKETREQUESTER", chkShowTicketRequester.Tag, IIf(chkShowTicketRequester.Checked, "1", "0"))
        saveSetting("SHOWTICKETCOMPSOLUTIONS", chkSolutionTicket.Tag, IIf(chkSolutionTicket.Checked, "1", "0"))

        ' Drops cached data tagged with the settings table so later reads fetch the values just
        ' saved.
        Main.Cache.ClearWithTag("TBU016")
        Cursor = wait
    End Sub

    ''' <summary>
    ''' key is ByRef, so the Tag property passed in is written back after the call. A second save
    ''' then updates the row just inserted instead of adding another.
    ''' </summary>
    Private Sub saveSetting(setting As String, ByRef key As Object, value As String, Optional memo As Boolean = False)
        Dim ErrMsg As String = ""
        Dim rec As SWRecord = Main.SW.GetRecord("TBU016", "")
        ' Nothing, an empty string or 0 means the setting has no row yet. The empty-string test
        ' comes before key = 0 so that OrElse skips the numeric comparison, which could not
        ' convert an empty string.
        If key Is Nothing OrElse key.ToString = "" OrElse key = 0 Then
            rec.Add()
            rec.PutField("FLD_ID", setting)
        Else
            rec.Load(key)
        End If
        ' Every caller here leaves memo False, so values go to FLD_OM. The other column is cleared
        ' so that only one column holds the value.
        If memo Then
            rec.PutField("FLD_OM", "")
            rec.PutField("FLU001", value)
        Else
            rec.PutField("FLD_OM", value)
            rec.PutField("FLU001", "")
        End If
        If Not rec.Save(ErrMsg) Then
            MsgBox(ErrMsg, MsgBoxStyle.Critical, "Fout bij opslaan")
        Else
            ' Only reached on success. On failure the Tag keeps its old key.
            key = rec.GetField("KEYID")
        End If


    End Sub

    Public Sub LoadData(ConfigId As Integer)

        Dim sqlText As String
        Dim d As DataTable = Nothing

        ' ISNULL turns missing values into empty strings so the comparisons and assignments below
        ' never meet DBNull.
        sqlText = "SELECT KEYID, ISNULL(FLD_ID, '') as FLD_ID, ISNULL(FLD_OM, '') as FLD_OM, ISNULL(FLU001, '') as FLU001 FROM TBU016"

        If Main.SW.GetDataDB(d, sqlText, "TBU016", "") Then

            For Each row As DataRow In d.Rows
                ' Rows with an unknown FLD_ID are ignored. If a name occurs twice, the later row
                ' overwrites the control and its Tag.
                Select Case row("FLD_ID")
                    Case "INDEXATIE"
                        Dim indexPercent As String = row("FLD_OM")
                        ' A non-numeric value such as "abc" shows as 0. The Tag is still set, so
                        ' saving overwrites that row.
                        If IsNumeric(indexPercent) Then
                            numIndexatie.Value = indexPercent.ToDouble
                        Else
                            numIndexatie.Value = 0
                        End If
                        numIndexatie.Tag = row("KEYID")
                    Case "NAMESUPPLIER"
                        txtNameSupplier.Text = row("FLD_OM")
                        txtNameSupplier.Tag = row("KEYID")
                    Case "PASSPORTCOMPACT"
                        ' Only "1" checks the box. "0", empty or any other text leaves it
                        ' unchecked.
                        chkCompactPassport.Checked = IIf(row("FLD_OM") = "1", True, False)
                        chkCompactPassport.Tag = row("KEYID")
                    Case "PASSPORTOPENREMARKS"
                        chkPassportRemarks.Checked = IIf(row("FLD_OM") = "1", True, False)
                        chkPassportRemarks.Tag = row("KEYID")
                    Case "BLOCKFINISHEDJOB"
                        chkBlockFinishedJob.Checked = IIf(row("FLD_OM") = "1", True, False)
                        chkBlockFinishedJob.Tag = row("KEYID")
                    Case "BLOCKFINISHEDTICKET"
                        chkBlockFinishedTicket.Checked = IIf(row("FLD_OM") = "1", True, False)
                        chkBlockFinishedTicket.Tag = row("KEYID")
                    Case "SHOWTICKETREQUESTER"
                        chkShowTicketRequester.Checked = IIf(row("FLD_OM") = "1", True, False)
                        chkShowTicketRequester.Tag = row("KEYID")
                    Case "SHOWTICKETCOMPSOLUTIONS"
                        chkSolutionTicket.Checked = IIf(row("FLD_OM") = "1", True, False)
                        chkSolutionTicket.Tag = row("KEYID")
                End Select
            Next
        End If

        ' Hidden first so that it shows only for ConfigId 1, and then only for a member of SAMBEH.
        btnUploadDocument.Visible = False
        ' This only makes groups visible, never hides them. 0 shows all eight groups, 1 to 6 show
        ' one group each, and any other value makes no group visible here.
        Select Case ConfigId
            Case 0
                UltraExplorerBar1.Groups("General").Visible = True
                UltraExplorerBar1.Groups("Passport").Visible = True
                UltraExplorerBar1.Groups("Inspections").Visible = True
                UltraExplorerBar1.Groups("Tickets").Visible = True
                UltraExplorerBar1.Groups("Jobs").Visible = True
                UltraExplorerBar1.Groups("MJOP").Visible = True
                UltraExplorerBar1.Groups("Documents").Visible = True
                UltraExplorerBar1.Groups("Energy").Visible = True
            Case 1
                UltraExplorerBar1.Groups("General").Visible = True
                btnUploadDocument.Visible = Main.IsMemberOf("SAMBEH", 0)
            Case 2
                UltraExplorerBar1.Groups("Passport").Visible = True
            Case 3
                UltraExplorerBar1.Groups("Inspections").Visible = True
            Case 4
                UltraExplorerBar1.Groups("Tickets").Visible = True
            Case 5
                UltraExplorerBar1.Groups("Jobs").Visible = True
            Case 6
                UltraExplorerBar1.Groups("MJOP").Visible = True
        End Select
    End Sub
    Private Sub btnUploadDocument_Click(sender As Object, e As EventArgs) Handles btnUploadDocument.Click
        Main.MainForm.UploadMainDocument()
    End Sub

    Private Sub btnConnectionSettings_Click(sender As Object, e As EventArgs) Handles btnConnectionSettings.Click
        Main.OpenConnectionForm()
    End Sub
#End Region

#Region " Public Methods and Events "

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

    Private Sub UltraCheckEditor1_CheckedChanged(sender As Object, e As EventArgs) Handles chkPassportRemarks.CheckedChanged

    End Sub
End Class
