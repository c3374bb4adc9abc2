' Builds the relation and pump parts of the object details control. It lays out a grid of buttons
' for related objects, lets the user pick a pump to rebuild the explorer bar groups of its
' components, and copies component values from one pump to another. Each relation button carries
' two keys: the key of the far object in its Tag, used for navigation, and the key of the relation
' record in its context menu item, used for deletion. Selecting a pump runs CreatePumpGroups. That
' function fills the group it gets back through FillGroup, which picks a query from the group's
' groupTag and passes the rows to one of two component fillers chosen by an admin setting.
Imports BelmeDex.AldeNor.Library

Partial Public Class ObjectDetailsCtrl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Row and column of the last relation button placed. They are kept between calls of
    ''' addRelationButton, so each new button goes to the next grid cell.
    ''' </summary>
    Private j As Integer
    Private k As Integer

    ''' <summary>
    ''' dr describes a relation between two objects through its R1_ and R2_ columns and its KEYID.
    ''' The side that is not the current object (_key) is shown on the button.
    ''' </summary>
    Private Sub addRelationButton(ByRef dr As DataRow)
        Dim relBtn As Infragistics.Win.Misc.UltraButton
        Dim relInfo As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
        ' Buttons fill a grid of six columns, with k as the column and j as the row, both 1-based.
        ' Both being zero means no button has been placed yet. The seventh button wraps to k=1,
        ' j=2, and the eighth lands at x=150, y=44.
        If k = 0 And j = 0 Then
            k = 1
            j = 1
        Else
            k = k + 1
            If k > 6 Then
                j = j + 1
                k = 1
            End If
        End If

        relBtn = New Infragistics.Win.Misc.UltraButton
        relInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
        ' When R1 is the current object, the R2 side is shown, and the other way round. For
        ' example, a label "A" with ID 7 gives the text "A: 7", and the tooltip adds the R2_OM or
        ' R1_OM description.
        If dr("R1_KEY") = _key Then
            relBtn.Text = String.Format("{0}: {1}", dr("R2_LABEL"), dr("R2_ID"))
            relBtn.Tag = dr("R2_KEY")
            relInfo.ToolTipText = String.Format("{0}: {1} {2}", dr("R2_LABEL"), dr("R2_ID"), dr("R2_OM"))
        Else
            relBtn.Text = String.Format("{0}: {1}", dr("R1_LABEL"), dr("R1_ID"))
            relBtn.Tag = dr("R1_KEY")
            relInfo.ToolTipText = String.Format("{0}: {1} {2}", dr("R1_LABEL"), dr("R1_ID"), dr("R1_OM"))
        End If
        relBtn.ContextMenu = New ContextMenu
        ' The menu item's Tag holds the relation row's KEYID, so relationDelete removes the
        ' relation record itself, not the related object whose key is in the button Tag.
        relBtn.ContextMenu.MenuItems.Add("Verwijderen", AddressOf relationDelete).Tag = dr("KEYID")

        Me.UltraToolTipManager1.SetUltraToolTip(relBtn, relInfo)

        relBtn.StyleSetName = "ControlButtonPump"
        ' Each cell is 150 by 42 pixels and each button is 145 by 40, which leaves a 5-pixel gap
        ' between columns and a 2-pixel gap between rows. The first button sits at (0, 2).
        relBtn.Location = New Point((k - 1) * 150, ((j - 1) * 42) + 2)
        relBtn.Size = New Size(145, 40)

        Me.UltraExplorerBarContainerControl4.Controls.Add(relBtn)
        AddHandler relBtn.Click, AddressOf btnRelation_Click
        relBtn.Visible = True

    End Sub

    Private Sub btnRelation_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The Tag holds the key of the other side of the relation, as set in addRelationButton.
        MainForm.OpenObject(sender.Tag, 0, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' sender is the context menu item, and its Tag is the relation KEYID stored by
    ''' addRelationButton.
    ''' </summary>
    Private Sub relationDelete(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim err As String = ""
        If MsgBox(String.Format("Weet u zeker dat u deze realtie wilt verwijderen?"), vbQuestion + vbYesNo) = vbYes Then
            Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)

            ' Deletes the TBU037 record with that key. On failure err carries the message shown to
            ' the user.
            If Not SW.GetRecord("TBU037", "").Delete(sender.tag, err) Then
                MsgBox(err, vbCritical, "Fout bij verwijderen")
            Else
                ' A menu item's Parent is its ContextMenu, and SourceControl is the button the
                ' menu was opened on. The button is hidden, not removed, so it keeps its grid cell
                ' and the j/k counters do not move back.
                sender.parent.sourcecontrol.visible = False
            End If
        End If


    End Sub

    Private Sub btnPump_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)
        ' Resets every UltraButton sharing the clicked button's parent to the plain style, so only
        ' the clicked pump ends up marked as selected.
        For Each cnt In CType(sender, Infragistics.Win.Misc.UltraButton).Parent.Controls
            If TypeOf cnt Is Infragistics.Win.Misc.UltraButton Then
                CType(cnt, Infragistics.Win.Misc.UltraButton).StyleSetName = "ControlButtonPump"
            End If
        Next
        CType(sender, Infragistics.Win.Misc.UltraButton).StyleSetName = "ControlButtonPumpSelected"

        ' The Tag holds the pump id. It drives the group rebuild and is also remembered on
        ' btnPumpBRL.
        CreatePumpGroups(sender.tag)
        btnPumpBRL.Tag = sender.tag

    End Sub

    ''' <summary>
    ''' Copies TBU007 value records from the components of one pump to the matching components of
    ''' another, limited to the component type chosen in comboCopy.
    ''' </summary>
    Private Sub btnPumpCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)
        Dim query As String
        Dim qr034 As String
        Dim TAB034Right As DataTable = Nothing
        Dim TBU007Right As DataTable = Nothing
        Dim TAB034Right_row As DataRow = Nothing
        Dim TBU007Right_row As DataRow = Nothing
        Dim pumpCopyFrom As String
        Dim pumpIdFrom As Integer
        Dim pumpIdTo As Integer

        ' Under VB conversion rules a Nothing value in comboFrom or comboTo becomes 0 when
        ' assigned to an Integer, so the check below treats 0 as "not chosen".
        pumpCopyFrom = comboCopy.Value
        pumpIdFrom = comboFrom.Value
        pumpIdTo = comboTo.Value

        ' Copying from pump 5 to pump 5, or from 5 to 0, is rejected with the message in the Else
        ' branch.
        If pumpIdFrom <> pumpIdTo And pumpIdTo <> 0 And pumpIdFrom <> 0 And pumpCopyFrom IsNot Nothing Then
            ' Lists the distinct components (KEYID and definition FLU004) of the source pump whose
            ' type equals {1}. The type is '1' when TBU001.FLU003 is '1'; otherwise it is
            ' TAB034.FLU001, falling back to TBU001.FLU003. For example, FLU003 '3' with FLU001
            ' 'P1' gives 'P1', and with FLU001 null gives '3'. {2} lets TBU010 rows of the current
            ' organisation's base count alongside those of the component's own FLD_AD.
            query = "SELECT DISTINCT TAB034.KEYID, TAB034.FLU004 FROM TAB034 " _
                  & "INNER JOIN TBU010 ON (TAB034.FLU004 = TBU010.FLU001 AND (TBU010.FLD_AD = TAB034.FLD_AD OR TBU010.FLD_AD = {2})) " _
                  & "LEFT OUTER JOIN TBU007 ON (TBU007.FLU001 = TAB034.KEYID AND TBU010.FLU002 = TBU007.FLU002) " _
                  & "LEFT OUTER JOIN TBU001 ON (TAB034.FLU004 = TBU001.KEYID) " _
                  & "LEFT OUTER JOIN TBU008 ON (TBU010.FLU002 = TBU008.KEYID) " _
                  & "LEFT OUTER JOIN TBU013 ON (TBU013.FLU004 = TAB034.KEYID AND TBU013.FLU002 = '2') " _
                  & "LEFT OUTER JOIN TBU012 ON (TBU013.FLU001 = TBU012.KEYID) " _
                  & "WHERE TBU001.FLU006 = '2' AND TAB034.FLD009 = {0} AND (CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034.FLU001, TBU001.FLU003) END) = '{1}'"
            ' Finds the target pump's component with the same TBU001 key in FLU004 as the source
            ' component, within the chosen type.
            qr034 = "SELECT  TAB034.KEYID FROM TAB034 LEFT OUTER JOIN TBU001 ON (TAB034.FLU004 = TBU001.KEYID) " _
                  & "WHERE TAB034.FLD009 = {0} AND TAB034.FLU004 = {1} AND (CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034.FLU001, TBU001.FLU003) END) = '{2}'"


            ' Single quotes in the type are doubled because the type is placed inside an SQL
            ' string literal.
            If SW.GetDataDB(TAB034Right, String.Format(query, pumpIdFrom, pumpCopyFrom.Replace("'", "''"), SAMConfig.CurrentOrganisation.BaseId), "TAB034", "") Then
                For Each TAB034Row As DataRow In TAB034Right.Rows
                    ' Source components with no target component of the same definition and type
                    ' are skipped.
                    If SW.GetDataDB(TAB034Right_row, String.Format(qr034, pumpIdTo, TAB034Row("FLU004"), pumpCopyFrom.Replace("'", "''")), "TAB034", "") Then
                        Dim qr007 As String = "SELECT * FROM TBU007 WHERE TBU007.FLU001 = {0}"
                        ' Loads every value row of the source component.
                        If SW.GetDataDB(TBU007Right, String.Format(qr007, TAB034Row("KEYID")), "TBU007", "") Then

                            For Each TBU007Left_row As DataRow In TBU007Right.Rows
                                Dim qr0071 As String = "SELECT KEYID FROM TBU007 WHERE FLU001 = {0} AND FLU002 = {1}"
                                Dim TBU007RightDet As BelmeDex.AldeNor.Library.SWRecord
                                Dim err007 As String = ""
                                TBU007RightDet = SW.GetRecord("TBU007", "")
                                ' Looks for the target component's value row with the same value
                                ' type (FLU002). That pair decides between updating and adding.
                                If SW.GetDataDB(TBU007Right_row, String.Format(qr0071, TAB034Right_row("KEYID"), TBU007Left_row("FLU002")), "TBU007", "") Then
                                    If TBU007RightDet.Load(TBU007Right_row("KEYID")) Then
                                        ' For an existing row, only FLU003 to FLU007 are copied.
                                        ' FLU001 and FLU002 already identify the match.
                                        TBU007RightDet.PutField("FLU004", TBU007Left_row("FLU004"))
                                        TBU007RightDet.PutField("FLU003", TBU007Left_row("FLU003"))
                                        TBU007RightDet.PutField("FLU005", TBU007Left_row("FLU005"))
                                        TBU007RightDet.PutField("FLU006", TBU007Left_row("FLU006"))
                                        TBU007RightDet.PutField("FLU007", TBU007Left_row("FLU007"))
                                        If Not TBU007RightDet.Save(err007) Then
                                            ' A save error is shown for this row only. The loops
                                            ' go on, and rows saved earlier stay saved.
                                            MsgBox(err007, vbCritical, "Fout bij kopieren")
                                        End If
                                    End If
                                Else
                                    ' When no match exists, a new record is linked to the target
                                    ' component and given the source row's value type.
                                    If TBU007RightDet.Add Then
                                        TBU007RightDet.PutField("FLU001", TAB034Right_row("KEYID"))
                                        TBU007RightDet.PutField("FLU002", TBU007Left_row("FLU002"))
                                        TBU007RightDet.PutField("FLU004", TBU007Left_row("FLU004"))
                                        TBU007RightDet.PutField("FLU003", TBU007Left_row("FLU003"))
                                        TBU007RightDet.PutField("FLU005", TBU007Left_row("FLU005"))
                                        TBU007RightDet.PutField("FLU006", TBU007Left_row("FLU006"))
                                        TBU007RightDet.PutField("FLU007", TBU007Left_row("FLU007"))
                                        If Not TBU007RightDet.Save(err007) Then
                                            MsgBox(err007, vbCritical, "Fout bij kopieren")
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        Else
            MsgBox("De opgegeven pompen moeten verschillend zijn en alle velden moeten een waarde bevatten.", vbCritical, "Fout bij kopieren")
        End If

    End Sub

    ''' <summary>
    ''' Returns Nothing when the query fails or finds no rows. In that case no group is built and
    ''' comboCopy is left untouched.
    ''' </summary>
    Private Function CreatePumpGroups(ByVal Id As Integer) As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim query As String
        Dim dt As DataTable = Nothing
        Dim newG As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = Nothing
        Dim wc As New BelmeDex.Shared.Library.WaitCursor(Me)

        ' Returns one row per distinct type and pump name of pump {0}, ordered by type and then
        ' name, using the same type expression as the copy query. It also returns the BRL pump
        ' name from TAB017 (FLD016, else FLD_OM).
        query = "SELECT DISTINCT CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034.FLU001, TBU001.FLU003) END AS Soort, TAB034.FLU001 AS PumpName," _
              & " ISNULL(TAB017.FLD016, TAB017.FLD_OM) as BRLPumpName" _
              & " FROM TAB034 " _
              & "INNER JOIN TBU010 ON (TAB034.FLU004 = TBU010.FLU001 AND (TBU010.FLD_AD = TAB034.FLD_AD OR TBU010.FLD_AD = {1})) " _
              & "LEFT OUTER JOIN TBU007 ON (TBU007.FLU001 = TAB034.KEYID AND TBU010.FLU002 = TBU007.FLU002) " _
              & "LEFT OUTER JOIN TBU001 ON (TAB034.FLU004 = TBU001.KEYID) " _
              & "LEFT OUTER JOIN TBU008 ON (TBU010.FLU002 = TBU008.KEYID) " _
              & "LEFT OUTER JOIN TBU013 ON (TBU013.FLU004 = TAB034.KEYID AND TBU013.FLU002 = '2') " _
              & "LEFT OUTER JOIN TBU012 ON (TBU013.FLU001 = TBU012.KEYID) " _
              & "LEFT OUTER JOIN TAB017 ON (TAB034.FLD009 = TAB017.KEYID) " _
              & "WHERE TBU001.FLU006 = '2' AND TAB034.FLD009 = {0} " _
              & "ORDER BY CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034.FLU001, TBU001.FLU003) END, TAB034.FLU001 ASC"

        If SW.GetDataDB(dt, String.Format(query, Id, SAMConfig.CurrentOrganisation.BaseId), "TAB034", "") AndAlso dt.Rows.Count <> 0 Then
            ' comboCopy is emptied before the groups for the new pump are built.
            If comboCopy IsNot Nothing Then
                comboCopy.Items.Clear()
            End If

            ' createGroups receives the rows and the pump id. The group it returns is filled with
            ' components and expanded.
            newG = createGroups(dt, Id)
            FillGroup(newG)

            newG.Expanded = True
        End If
        Return newG

    End Function
    Private Sub FillGroup(ByVal group As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup)
        Dim query As String
        Dim dt As DataTable = Nothing

        ' A condition group is filled by FillConditions alone and needs no component query.
        If CType(group.Tag, groupTag).isConditions Then
            FillConditions(group)
            Exit Sub
        End If

        ' A pump group selects the components of its pump (FLD009 = pumpId). Otherwise the
        ' components come from the current object (FLD001 = _key) that belong to no pump (FLD009
        ' IS NULL).
        If CType(group.Tag, groupTag).isPump Then
            ' Rows are sorted by TBU001.FLU003, type, TBU001.FLU007, passport name plus component
            ' extension, TBU010.FLU005 and label. PaspoortV2 prefers FLU013, then FLU008, then
            ' FLD_OM, and NumValue defaults to 0 when no value row exists.
            query = "SELECT TBU001.KEYID AS TBU001_KEYID, TBU007.KEYID AS TBU007_KEYID, TAB034.KEYID AS TAB034_KEYID, " _
                  & "TBU008.KEYID AS TBU008_KEYID, TBU012.KEYID AS TBU012_KEYID, TBU012.FLU001 AS DocType, CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034.FLU001, TBU001.FLU003) END AS Soort, TAB034.FLU001 AS PumpName, " _
                  & "ISNULL(TBU010.FLD_OM, TBU008.FLD_OM) AS Label, ISNULL(TBU001.FLU008, TBU001.FLD_OM) AS Paspoort, ISNULL(ISNULL(TBU001.FLU013,TBU001.FLU008), TBU001.FLD_OM) AS PaspoortV2, " _
                  & "TBU010.FLU004 AS Editor, ISNULL(TBU007.FLU002,TBU008.KEYID) AS ValueType, TBU007.FLU003 AS Value , TBU007.FLU004 AS FreeValue, ISNULL(TBU007.FLU006,0) AS NumValue, TBU007.FLU007 AS MemoValue, " _
                  & "TBU012.FLU002 AS DocumentName, TBU012.FLU003 AS Document, TBU012.FLU001 AS DocumentType, ISNULL(TAB034.FLU003,'') AS ComponentExt " _
                  & "FROM TAB034 " _
                  & "INNER JOIN TBU010 ON (TAB034.FLU004 = TBU010.FLU001 AND (TBU010.FLD_AD = TAB034.FLD_AD OR TBU010.FLD_AD = {2})) " _
                  & "LEFT OUTER JOIN TBU007 ON (TBU007.FLU001 = TAB034.KEYID AND TBU010.FLU002 = TBU007.FLU002) " _
                  & "LEFT OUTER JOIN TBU001 ON (TAB034.FLU004 = TBU001.KEYID) " _
                  & "LEFT OUTER JOIN TBU008 ON (TBU010.FLU002 = TBU008.KEYID) " _
                  & "LEFT OUTER JOIN TBU013 ON (TBU013.FLU004 = TAB034.KEYID AND TBU013.FLU002 = '2') " _
                  & "LEFT OUTER JOIN TBU012 ON (TBU013.FLU001 = TBU012.KEYID) " _
                  & "WHERE (TBU001.FLU006 = '2' AND TAB034.FLD009 = {0}) AND CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034.FLU001, TBU001.FLU003) END = '{1}'" _
                  & "ORDER BY TBU001.FLU003, CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034.FLU001, TBU001.FLU003) END, TBU001.FLU007, ISNULL(TBU001.FLU008, TBU001.FLD_OM) + ISNULL(TAB034.FLU003, ''), TBU010.FLU005, TBU010.FLD_OM ASC"

            query = String.Format(query, CType(group.Tag, groupTag).pumpId, Replace(Convert.ToString(CType(group.Tag, groupTag).Soort), "'", "''"), SAMConfig.CurrentOrganisation.BaseId)
        Else
            ' This type expression lacks the '1' case of the pump query. A component whose
            ' TBU001.FLU003 is '1' and whose FLU001 is 'P1' therefore counts as type 'P1' here,
            ' but as '1' in a pump group.
            query = "SELECT TBU001.KEYID AS TBU001_KEYID, TBU007.KEYID AS TBU007_KEYID, TAB034.KEYID AS TAB034_KEYID, " _
                  & "TBU008.KEYID AS TBU008_KEYID, TBU012.KEYID AS TBU012_KEYID, TBU012.FLU001 AS DocType, ISNULL(TAB034.FLU001, TBU001.FLU003) AS Soort, " _
                  & "ISNULL(TBU010.FLD_OM, TBU008.FLD_OM) AS Label, ISNULL(TBU001.FLU008, TBU001.FLD_OM) AS Paspoort, ISNULL(ISNULL(TBU001.FLU013,TBU001.FLU008), TBU001.FLD_OM) AS PaspoortV2, " _
                  & "TBU010.FLU004 AS Editor, ISNULL(TBU007.FLU002,TBU008.KEYID) AS ValueType, TBU007.FLU003 AS Value , TBU007.FLU004 AS FreeValue, ISNULL(TBU007.FLU006,0) AS NumValue, TBU007.FLU007 AS MemoValue, " _
                  & "TBU012.FLU002 AS DocumentName, TBU012.FLU003 AS Document, TBU012.FLU001 AS DocumentType, ISNULL(TAB034.FLU003, '') AS ComponentExt " _
                  & "FROM TAB034 " _
                  & "INNER JOIN TBU010 ON (TAB034.FLU004 = TBU010.FLU001 AND (TBU010.FLD_AD = TAB034.FLD_AD OR TBU010.FLD_AD = {2})) " _
                  & "LEFT OUTER JOIN TBU007 ON (TBU007.FLU001 = TAB034.KEYID AND TBU010.FLU002 = TBU007.FLU002) " _
                  & "LEFT OUTER JOIN TBU001 ON (TAB034.FLU004 = TBU001.KEYID) " _
                  & "LEFT OUTER JOIN TBU008 ON (TBU010.FLU002 = TBU008.KEYID) " _
                  & "LEFT OUTER JOIN TBU013 ON (TBU013.FLU004 = TAB034.KEYID AND TBU013.FLU002 = '2') " _
                  & "LEFT OUTER JOIN TBU012 ON (TBU013.FLU001 = TBU012.KEYID) " _
                  & "WHERE (TBU001.FLU006 = '2' AND TAB034.FLD001 = {0} AND TAB034.FLD009 IS NULL) AND ISNULL(TAB034.FLU001, TBU001.FLU003) = '{1}'" _
                  & "ORDER BY TBU001.FLU003, TAB034.FLU001, TBU001.FLU007, ISNULL(TBU001.FLU008, TBU001.FLD_OM) + ISNULL(TAB034.FLU003, ''), TBU010.FLU005, TBU010.FLD_OM ASC"

            ' The groupTag's Soort is quote-doubled for the same literal reason as in the pump
            ' branch.
            query = String.Format(query, _key, Replace(Convert.ToString(CType(group.Tag, groupTag).Soort), "'", "''"), SAMConfig.CurrentOrganisation.BaseId)
        End If

        If SW.GetDataDB(dt, query, "TAB034", "") Then
            ' Only the admin value "1" selects fillComponents. Any other value uses
            ' fillComponentsV2.
            If GetAdminInfo("PASSPORTCOMPACT", "0", False) = "1" Then
                fillComponents(dt, group)
            Else
                fillComponentsV2(dt, group)
            End If
        End If

    End Sub

End Class
