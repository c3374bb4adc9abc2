' Builds the explorer-bar groups for the detail categories, validates and saves the object record,
' shows the object's pictures with previous/next stepping, fills the lookup combos and writes
' combo choices back as value rows. SaveObject stores _key from the saved record before LoadData
' and DataChanged use it, and LoadImage queries pictures by that same _key. Value rows in TBU007
' are linked to their editors through ComponentValueBaseEditorTag. Combobox_ValueChanged writes
' the new KEYID back into that tag, so later changes and comboBox_BeforeDropDown work on the same
' row.
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinDataSource
Imports Infragistics.Win.UltraWinGrid
Imports BelmeDex
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO
Imports GalderiaDataObjects
Imports GalderiaEnums
Imports System.Drawing
Partial Public Class ObjectDetailsCivielCtrl
    Inherits System.Windows.Forms.UserControl

#Region "Form new objects"

    ''' <summary>
    ''' Places a small document button 25 pixels left of AddButton, at the same height, in
    ''' AddButton's parent. For example, an AddButton at X=600 gives a button at X=575. The position
    ''' is taken from AddButton's current location and AddButton is not moved here. DocumentId is
    ''' kept on the button's Tag, which ButtonDocument_Click converts back to an integer.
    ''' </summary>
    Private Sub AddDocumentButton(ByRef AddButton As UltraButton, ByVal DocumentId As String, ByVal DocType As String, ByVal tooltip As String)
        Dim b As New UltraButton
        With b
            ' DocType picks the icon, and codes other than "1", "2", "3" or "5" (including "4")
            ' get the generic icon.
            Select Case DocType
                Case "1"
                    .Appearance.Image = My.Resources.Image
                Case "2"
                    .Appearance.Image = My.Resources.Word
                Case "3"
                    .Appearance.Image = My.Resources.Excel
                Case "5"
                    .Appearance.Image = My.Resources.Pdf
                Case Else
                    .Appearance.Image = My.Resources.Others
            End Select
            ' White pixels of the icon are drawn transparent.
            .ImageTransparentColor = Color.White
            Dim tt As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
            tt.ToolTipText = tooltip
            UltraToolTipManager1.SetUltraToolTip(b, tt)
            .Tag = DocumentId
            .Location = New Point(AddButton.Location.X - 25, AddButton.Location.Y)
            .Anchor = AnchorStyles.Top Or AnchorStyles.Right
            .Size = New Size(20, 25)
            AddButton.Parent.Controls.Add(b)
            AddHandler b.Click, AddressOf ButtonDocument_Click
            .Visible = True
        End With
    End Sub

#End Region

    ''' <summary>
    ''' Creates one group per run of equal "Soort" values and returns the first group created, or
    ''' Nothing when dtDetails has no rows.
    ''' </summary>
    Private Function createGroups(ByRef dtDetails As DataTable) As UltraExplorerBarGroup
        Dim Group As UltraExplorerBarGroup = Nothing
        Dim currentGroupName As String = ""
        Dim FirstGroup As UltraExplorerBarGroup = Nothing
        Dim Text As String
        Dim busy As New WaitCursor(Me)    ' Wait icon

        ' ebPassPort verwijderen
        With ebPassPort
            ' Walks backwards so RemoveAt does not shift indexes still to be visited. The first
            ' three groups are always kept, and later groups stay only if they carry a Tag.
            For i = .Groups.Count - 1 To 3 Step -1
                If .Groups(i).Tag Is Nothing Then .Groups.RemoveAt(i)
            Next
        End With

        ' Generate new exploder for each group
        For Each Row As DataRow In dtDetails.Rows
            ' A new group starts only when Soort differs from the previous row. Rows must
            ' therefore arrive ordered by Soort, or one Soort will be split over several groups.
            If currentGroupName <> Row("Soort") Then
                currentGroupName = CStr(Row("Soort"))
                Group = Me.AddExplorerBarGroup(ebPassPort)
                ' Only groups made here carry a groupTag, which is how the cleanup loop above
                ' tells them apart from untagged ones.
                Group.Tag = New groupTag(Row("Soort").ToString)
                If FirstGroup Is Nothing Then FirstGroup = Group
                ebPassPort.Groups.Add(Group)
            End If
            ' Eerste getal weglaten
            Text = CStr(Row("Soort"))
            ' A caption such as "2 Dak" loses its leading numeric token. The text is reassigned
            ' for every row of the group, but it stays the same within a run.
            If Text.GetFirstToken(" "c).IsNumeric() Then Text = Text.GetLastTokens(-1, " "c)
            Group.Text = Text

        Next
        Return FirstGroup
    End Function

    ''' <summary>
    ''' Builds a collapsed, control-container group with a fixed 82-pixel-high container. The
    ''' container is added to eb's Controls, but the group itself is not added to eb.Groups here, so
    ''' the caller must add it. containerCount is read for the name but not changed here.
    ''' </summary>
    Private Function AddExplorerBarGroup(ByRef eb As UltraExplorerBar) As UltraExplorerBarGroup
        Dim ExplorerBarContainer As New UltraExplorerBarContainerControl
        With ExplorerBarContainer
            .Location = New Point(28, 47)
            .Name = "Container" & CStr(containerCount)
            .Size = New Size(699, 82)
        End With

        Dim ExplorerBarGroup As New UltraExplorerBarGroup
        With ExplorerBarGroup
            .Container = ExplorerBarContainer
            .Settings.ContainerHeight = 82
            .Expanded = False
            .Settings.Style = GroupStyle.ControlContainer
        End With
        eb.Controls.Add(ExplorerBarContainer)
        Return ExplorerBarGroup
    End Function

    ''' <summary>
    ''' Checks the required fields in a fixed order, and the first empty one produces a message and
    ''' stops the save. After a successful save it reloads the control and notifies listeners.
    ''' </summary>
    Private Sub SaveObject()
        Dim Record As SWRecord
        Dim errStr As String = ""
        Dim result As Boolean
        Dim busy As New WaitCursor(Me)    ' Wait icon
        If txtKey.Value Is Nothing Then
            MsgBox("Code is een verplicht veld", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If txtDescription.Value Is Nothing Then
            MsgBox("Omschrijving is een verplicht veld", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If cmbObjectType.Value Is Nothing Then
            MsgBox("Type is een verplicht veld", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If cmbObjectSoort.Value Is Nothing Then
            MsgBox("Soort is een verplicht veld", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If cmbGemeente.Value Is Nothing Then
            MsgBox("Plaats (Locatie) is een verplicht veld", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' With an empty _copyKey a blank record is added; otherwise the new record starts as a
        ' copy of the record with that key. If Add or Copy returns False, nothing further happens
        ' and no message is shown.
        Record = SW.GetRecord("TAB033", "")
        If _copyKey = "" Then
            result = Record.Add
        Else
            result = Record.Copy(_copyKey)
        End If
        If result Then
            Record.PutField("FLD_ID", txtKey.Value)
            Record.PutField("FLD_OM", txtDescription.Value)

            Record.PutField("FLD013", txtBouwjaar.Value) 'Bouwjaar-datum-jaar
            Record.PutField("FLU001", txtHuisnr.Value)
            Record.PutField("FLU006", txtPostcode.Value)

            Record.PutField("FLD005", cmbObjectType.Value)
            Record.PutField("FLD001", cmbGemeente.Value) 'gemeente
            Record.PutField("FLD002", cmbWijk.Value) 'wijk
            Record.PutField("FLD003", cmbStraat.Value) 'straat

            Record.PutField("FLD006", cmbObjectSoort.Value) 'Soort
            Record.PutField("FLD014", txtRemarks.Value)

            Record.PutField("FLU003", txtGPSX.Value)
            Record.PutField("FLU004", txtGPSY.Value)
            Record.PutField("FLU005", txtGPSZ.Value)


            ' On a failed save only the error is shown, and btnSave stays visible so the user can
            ' try again.
            If Not Record.Save(errStr) Then
                MsgBox(errStr, MsgBoxStyle.Critical, "Fout bij opslaan")
            Else
                ' Entries cached under the TAB017 tag are dropped so later reads fetch fresh data.
                Cache.ClearWithTag("TAB017")
                ' _key must hold the saved record's KEYID before LoadData and DataChanged, so that
                ' both work on the record just written.
                _key = Record.GetField("KEYID").ToString()
                MainForm.RebuildNavigationTree(CStr(Record.GetField("FLD006")), "")
                LoadData(_key, False)
                RaiseEvent DataChanged(_key)
                btnSave.Visible = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' With id = 0 it shows the first picture that downloads with content. Otherwise it shows the
    ''' row whose Id equals id. btnPrevious and btnNext get the Ids of the neighbouring rows on
    ''' their Tags, and are made visible only when such a row exists. A caller-supplied dt skips the
    ''' query.
    ''' </summary>
    Private Sub LoadImage(Optional ByVal id As Integer = 0, Optional ByVal dt As DataTable = Nothing)
        Dim Row As DataRow
        Dim str As MemoryStream = Nothing
        Dim oldFilename As String = ""
        Dim Sql As String
        Dim fetchedFromDatabase As Boolean
        Dim DownloadSuccessful As Boolean

        Dim busy As New WaitCursor(Me)    ' Wait icon
        Dim s As New Stopwatch
        s.Start()
        If dt Is Nothing Then
            Sql = "SELECT TBU013.FLU001 AS DocumentId, TBU012.FLU002 as fileName, TBU013.KEYID as Id FROM TBU013 LEFT OUTER JOIN TBU012 ON TBU013.FLU001 = TBU012.KEYID WHERE TBU012.FLU001 = '1' AND TBU013.FLU003 = {0} ORDER BY TBU013.FLU002 DESC, TBU013.KEYID ASC"
            ' If the cached fetch fails, fetchedFromDatabase stays False, so the picture and the
            ' button states are left as they were.
            If GetDataDBFromCache(dt, String.Format(Sql, _key), "TBU013") Then
                fetchedFromDatabase = True
            End If
        Else
            fetchedFromDatabase = True
        End If
        If fetchedFromDatabase Then
            btnNext.Tag = Nothing
            btnPrevious.Tag = Nothing
            btnPrevious.Visible = False
            btnNext.Visible = False
            ' With no rows the picture is cleared, and both buttons stay hidden from the reset
            ' just above.
            If dt.Rows.Count = 0 Then
                UltraPictureBox1.Image = Nothing
            Else
                For Each Row In dt.Rows
                    If id = 0 Then
                        If DownloadSuccessful = False Then
                            ' First image
                            If DownloadImage(CInt(Row("DocumentId")), UltraPictureBox1.Size, str, oldFilename) Then
                                ' A zero-length stream leaves DownloadSuccessful False, so the
                                ' next row is tried as the first picture.
                                If str.Length > 0 Then
                                    UltraPictureBox1.Image = Image.FromStream(str)
                                    UltraPictureBox1.Tag = Row("DocumentId")
                                    DownloadSuccessful = True
                                Else
                                    UltraPictureBox1.Image = Nothing
                                End If
                            End If
                        Else
                            ' Second image found
                            If btnNext.Tag = Nothing Then
                                btnNext.Tag = Row("Id")
                                btnNext.Visible = True
                            End If
                        End If
                    Else
                        ' Second image
                        If Row("Id") = id Then
                            ' Second image found --> save
                            If DownloadImage(CInt(Row("DocumentId")), UltraPictureBox1.Size, str, oldFilename) Then
                                If str.Length > 0 Then
                                    UltraPictureBox1.Image = Image.FromStream(str)
                                Else
                                    UltraPictureBox1.Image = Nothing
                                End If
                                UltraPictureBox1.Tag = Row("DocumentId")
                                DownloadSuccessful = True
                            Else
                                UltraPictureBox1.Image = Nothing
                                UltraPictureBox1.Tag = Row("DocumentId")
                            End If
                        Else
                            ' Before the match each row overwrites Previous, so it ends as the row
                            ' just before the shown one. With id = 9 in the example, Previous ends
                            ' as 8 and Next stays hidden.
                            If DownloadSuccessful = False Then
                                btnPrevious.Tag = Row("Id")
                                btnPrevious.Visible = True
                            Else
                                If btnNext.Tag = Nothing Then
                                    btnNext.Tag = Row("Id")
                                    btnNext.Visible = True
                                End If
                            End If
                        End If
                        ' When the shown row was the first one, Previous wraps to the last row.
                        ' With id = 7, Next=8 and Previous=9.
                        If Row Is dt.Rows(dt.Rows.Count - 1) AndAlso btnPrevious.Tag Is Nothing Then
                            btnPrevious.Tag = Row("Id")
                            btnPrevious.Visible = True
                        End If
                    End If
                Next
            End If
        End If
        s.Stop()
    End Sub

    ''' <summary>
    ''' Does nothing while IsPreloading is set. It fetches the five lookup tables in one GetDataDB
    ''' call and binds each one to its combo with KEYID as value and FLD_OM as text.
    ''' </summary>
    Private Sub InitControls()
        If Not IsPreloading Then
            Dim dt As DataTable = Nothing
            Dim ds As DataSet = Nothing
            Dim sqlList As New ArrayList
            Dim tableList As New ArrayList
            Dim busy As New WaitCursor(Me)    ' Wait icon
            Dim s As New Stopwatch
            s.Start()
            If SW IsNot Nothing Then
                sqlList.Add("SELECT KEYID, FLD_ID, FLD_OM FROM TAB002 ORDER BY FLD_OM")
                tableList.Add("TAB002")
                ' Only object types with an empty FLU001 are offered.
                sqlList.Add("SELECT KEYID, FLD_ID, FLD_OM FROM TAB035 WHERE FLU001 IS NULL ORDER BY FLD_OM")
                tableList.Add("TAB035")
                sqlList.Add("SELECT KEYID, FLD_ID, FLD_OM FROM TAB023 ORDER BY FLD_OM")
                tableList.Add("TAB023")
                sqlList.Add("SELECT KEYID, FLD_ID, FLD_OM FROM TAB009 ORDER BY FLD_OM")
                tableList.Add("TAB009")
                sqlList.Add("SELECT KEYID, FLD_ID, FLD_OM FROM TAB008 ORDER BY FLD_OM")
                tableList.Add("TAB008")
                ' sqlList and tableList are paired by index, so each query's result lands in the
                ' table named at the same position.
                If SW.GetDataDB(ds, CType(sqlList.ToArray(System.Type.GetType("System.String")), String()), CType(tableList.ToArray(System.Type.GetType("System.String")), String()), "") Then
                    ' Each table is removed from the DataSet after it is taken out, so it stands
                    ' alone as the combo's DataSource.
                    dt = ds.Tables("TAB035")
                    dt.TableName = "TAB035"
                    ds.Tables.Remove("TAB035")
                    cmbObjectType.DataSource = dt
                    cmbObjectType.ValueMember = "KEYID"
                    cmbObjectType.DisplayMember = "FLD_OM"
                    dt = Nothing
                    dt = ds.Tables("TAB002")
                    dt.TableName = "TAB002"
                    ds.Tables.Remove("TAB002")
                    cmbObjectSoort.DataSource = dt
                    cmbObjectSoort.ValueMember = "KEYID"
                    cmbObjectSoort.DisplayMember = "FLD_OM"
                    dt = Nothing
                    dt = ds.Tables("TAB023")
                    dt.TableName = "TAB023"
                    ds.Tables.Remove("TAB023")
                    ' The add buttons carry the name of the table behind their combo.
                    btnAddGemeente.Tag = "TAB023"
                    cmbGemeente.DataSource = dt
                    cmbGemeente.ValueMember = "KEYID"
                    cmbGemeente.DisplayMember = "FLD_OM"
                    dt = Nothing
                    dt = ds.Tables("TAB009")
                    dt.TableName = "TAB009"
                    ds.Tables.Remove("TAB009")
                    cmbWijk.DataSource = dt
                    cmbWijk.ValueMember = "KEYID"
                    cmbWijk.DisplayMember = "FLD_OM"
                    btnAddWijk.Tag = "TAB009"
                    dt = Nothing
                    dt = ds.Tables("TAB008")
                    dt.TableName = "TAB008"
                    ds.Tables.Remove("TAB008")
                    cmbStraat.DataSource = dt
                    cmbStraat.ValueMember = "KEYID"
                    cmbStraat.DisplayMember = "FLD_OM"
                    btnAddStraat.Tag = "TAB008"
                    dt = Nothing
                End If
            End If
            s.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Reloads one lookup table into an already set-up combo. ValueMember and DisplayMember are not
    ''' touched, so the combo must have been configured before. If the query fails, the old data
    ''' stays bound.
    ''' </summary>
    Private Sub refreshCombo(ByRef control As UltraCombo, ByVal tableName As String)
        Dim Sql As String
        Dim dt As DataTable = Nothing
        Sql = "SELECT KEYID, FLD_ID, FLD_OM FROM {0} ORDER BY FLD_OM"
        If SW.GetDataDB(dt, String.Format(Sql, tableName), tableName, "") Then
            control.DataSource = dt
        End If
    End Sub


    ' >>>>>>>>>>>>>>>
    ' Generic events
    ' <<<<<<<<<<<<<<<


#Region "ComboBoxEditor"

    ' Called when dropdown happens. Set the filter.
    Private Sub comboBox_BeforeDropDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' For an existing value row, its detail id and value type are read from TBU007. For a new
        ' one, they come from the tag. csID stays 0 when the lookup finds no row.
        Dim csID As Integer = 0
        Dim detID As Integer
        Dim strSql As String
        Dim filter As String
        Dim Row As DataRow = Nothing
        Dim busy As New WaitCursor(Me)    ' Wait icon
        If CType(sender.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId <> 0 Then
            strSql = String.Format("SELECT FLU001, FLU002 FROM TBU007 WHERE KEYID = {0}", CType(sender.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId)
            If SW.GetDataDB(Row, strSql, "TBU007", "") Then
                csID = CInt(Row("FLU001"))
                detID = CInt(Row("FLU002"))
            End If
        Else
            ' Ga uit van werkelijke detail en value type (add ipv update)
            csID = CType(sender.Tag, ComponentValueBaseEditorTag).ObjectDetailId
            detID = CType(sender.Tag, ComponentValueBaseEditorTag).ValueTypeId
        End If
        ' The combo's original RowFilter is stored in the tag on the first drop-down. Every later
        ' drop-down starts from that base, so the street condition is never appended twice.
        If CType(sender.tag, ComponentValueBaseEditorTag).Filter Is Nothing Then CType(sender.tag, ComponentValueBaseEditorTag).Filter = CType(CType(sender, UltraCombo).DataSource, DataView).RowFilter
        filter = CType(sender.tag, ComponentValueBaseEditorTag).Filter

        If detID = DetailTypes.Straat Then
            ' Stratennamen zijn anders (omschrijving is nu evt. meerdere stratennamen
            ' gebaseerd op postcode, voorlopig geen filter
            strSql = String.Format("SELECT FLU003 FROM TBU007 WHERE NOT FLU003 IS NULL AND FLU001 = {0} AND FLU002 = 1", csID)
            ' For street details, the base filter is narrowed to the FLU003 stored on the detail's
            ' value row with FLU002 = 1. For example, a base filter F and a stored value 12 give
            ' "F AND FLU003 = 12". If no row is found, the base filter is used unchanged.
            If SW.GetDataDB(Row, strSql, "TBU007", "") Then filter = filter & " AND " & String.Format("FLU003 = {0}", Row("FLU003"))
        End If
        CType(CType(sender, UltraCombo).DataSource, DataView).RowFilter = filter

    End Sub
#End Region


    Private Sub ButtonDocument_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim busy As New WaitCursor(Me)
        ' The Tag holds the document id set by AddDocumentButton.
        DownloadShowFile(CInt(sender.tag), True)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim busy As New WaitCursor(Me)    ' Wait icon
        SaveObject()

    End Sub

    Private Sub UltraPictureBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraPictureBox1.DoubleClick
        Dim busy As New WaitCursor(Me)    ' Wait icon
        ' The picture box Tag is the document id set by LoadImage. The second argument is False
        ' only when Ctrl is the sole modifier key held, so Ctrl+Shift still passes True.
        DownloadShowFile(CInt(sender.tag), Not Control.ModifierKeys = Keys.Control)
    End Sub


    ' *************
    ' Document add
    ' *************

    Private Sub btnAddDocument_Click(sender As Object, e As EventArgs)
        ' Opens a multi-file upload dialog whose DocumentUploaded event goes to
        ' uploadDocuments_DocumentUploaded. The clicked button is kept on the dialog's Tag. The
        ' field is cleared after Show, while the handler stays attached to the dialog object.
        Dim busy As New WaitCursor(Me)    ' Wait icon
        uploadDocuments = New Document(Me.Cursor)
        AddHandler uploadDocuments.DocumentUploaded, AddressOf uploadDocuments_DocumentUploaded
        uploadDocuments.Tag = sender
        uploadDocuments.Title = "Open File"
        uploadDocuments.Filter = "All Files|*.*"
        uploadDocuments.InitialDirectory = "C:\Temp"
        uploadDocuments.MultipleFiles = True
        uploadDocuments.Show()
        uploadDocuments = Nothing
    End Sub

    Private Sub Editor_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only flags the editor's tag as changed, and nothing is saved here.
        CType(sender.tag, BaseEditorTag).IsChanged = True
    End Sub

    ''' <summary>
    ''' Acts only in edit mode. It writes the selected key into FLU003 of the editor's TBU007 value
    ''' row and clears FLU004.
    ''' </summary>
    Private Sub Combobox_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim objectDetailValueId As Integer
        Dim objectDetailId As Integer
        Dim valueTypeId As Integer
        Dim value As Integer
        Dim errStr As String = ""
        Dim Record As SWRecord
        Dim busy As New WaitCursor(Me)    ' Wait icon
        If IsEditMode Then
            With CType(sender, UltraCombo)
                If CType(.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId <> 0 Then
                    objectDetailValueId = CType(.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId
                Else
                    objectDetailId = CType(.Tag, ComponentValueBaseEditorTag).ObjectDetailId
                    valueTypeId = CType(.Tag, ComponentValueBaseEditorTag).ValueTypeId
                End If
                ' A cleared combo stores DBNull through value 0, while typed text that matches no
                ' list item exits without saving anything.
                If .IsItemInList() Then
                    value = CInt(.Value)
                Else
                    If .Value IsNot Nothing Then Exit Sub
                    value = 0
                End If
                Record = SW.GetRecord("TBU007", "")
                ' With no value row yet, a new one is added for the detail and value type. Its
                ' KEYID goes back into the tag so later changes update that row instead of adding
                ' more.
                If objectDetailValueId = 0 Then
                    If Record.Add Then
                        Record.PutField("FLU001", objectDetailId)
                        Record.PutField("FLU002", valueTypeId)
                        Record.PutField("FLU004", DBNull.Value)
                        Record.PutField("FLU003", IIf(value = 0, DBNull.Value, value))
                        If Not Record.Save(errStr) Then
                            MsgBox(errStr, MsgBoxStyle.Critical, "Fout bij opslaan")
                        Else
                            CType(.Tag, ComponentValueBaseEditorTag).ObjectDetailValueId = CInt(Record.GetField("KEYID"))
                        End If
                    End If
                ElseIf Record.Load(objectDetailValueId) Then
                    Record.PutField("FLU004", DBNull.Value)
                    Record.PutField("FLU003", IIf(value = 0, DBNull.Value, value))
                    objectDetailId = CInt(Record.GetField("FLU001"))
                    valueTypeId = CInt(Record.GetField("FLU002"))
                    If Not Record.Save(errStr) Then
                        MsgBox(errStr, MsgBoxStyle.Critical, "Fout bij opslaan")
                    End If
                End If
            End With
        End If
    End Sub

End Class
