' Loads the rows for one explorer-bar group from the database and writes editor changes back to
' component records. FillGroup fills a query with the control's _key, the group tag's Soort and
' the current organisation's BaseId, then passes the result table to fillComponents. The event
' handlers save edits through Main.SW records and run only when the sender's tag marks a change or
' the control is in edit mode. The combo handler clears TAB034.FLU007, the same field
' TextBoxOHP_Validated writes, and updates sibling editors. OHPTextBox_Validated saves to TAB028
' and refreshes every editor in listControls that points to the same record.
#Region "Imports"

Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinEditors
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinToolbars
#End Region

#Region "Partial Class"
Partial Public Class ObjectDetailsCivielCtrl
    Inherits UserControl

    'Hold all created controls

#Region "Procedures"
    'This entire sub-routine fills the contents of a group
    Private Sub FillGroup(ByVal group As UltraExplorerBarGroup)
        Dim sSQL As String
        Dim dt As DataTable = Nothing 'Instantiate variables and set them to a default value
        'Generate SQL statement

        sSQL = "SELECT TBU001.KEYID AS TBU001_KEYID, " & _
               "TBU007.KEYID AS TBU007_KEYID, " & _
               "TAB034.KEYID AS TAB034_KEYID, " & _
               "TBU008.KEYID AS TBU008_KEYID, " & _
               "TBU012.KEYID AS TBU012_KEYID, " & _
               "TBU012.FLU001 AS DocType, " & _
               "ISNULL(T26_1.FLD_OM, T26_2.FLD_OM) AS Soort, " & _
               "ISNULL(TBU010.FLD_OM, TBU008.FLD_OM) AS Label, " & _
               "ISNULL(TBU001.FLU008, TBU001.FLD_OM) AS Paspoort, " & _
               "TAB034.FLU003 AS ComponentTitle, " & _
               "TBU010.FLU004 AS Editor, " & _
               "ISNULL(TBU007.FLU002,TBU008.KEYID) AS ValueType, " & _
               "TBU007.FLU003 AS Value , " & _
               "TBU007.FLU004 AS FreeValue, " & _
               "ISNULL(TBU007.FLU006,0) AS NumValue, " & _
               "TBU007.FLU007 AS MemoValue, " & _
               "TBU012.FLU002 AS DocumentName, " & _
               "TBU012.FLU003 AS Document, " & _
               "TBU012.FLU001 AS DocumentType " & _
               "FROM TAB034 " & _
               "INNER JOIN TBU010 ON (TAB034.FLU004 = TBU010.FLU001 " & _
               "AND (TBU010.FLD_AD = TAB034.FLD_AD OR TBU010.FLD_AD = {2})) " & _
               "LEFT OUTER JOIN TBU007 ON (TBU007.FLU001 = TAB034.KEYID AND TBU010.FLU002 = TBU007.FLU002) " & _
               "LEFT OUTER JOIN TBU001 ON (TAB034.FLU004 = TBU001.KEYID) " & _
               "LEFT OUTER JOIN TBU008 ON (TBU010.FLU002 = TBU008.KEYID) " & _
               "LEFT OUTER JOIN TBU026 As T26_1 ON (TAB034.FLU008 = T26_1.KEYID) " & _
               "LEFT OUTER JOIN TBU026 As T26_2 ON (TBU001.FLU012 = T26_2.KEYID) " & _
               "LEFT OUTER JOIN TBU013 ON (TBU013.FLU004 = TAB034.KEYID AND TBU013.FLU002 = '2') " & _
               "LEFT OUTER JOIN TBU012 ON (TBU013.FLU001 = TBU012.KEYID) " & _
               "WHERE (TBU001.FLU006 = '2' AND TAB034.FLD001 = {0} AND TAB034.FLD009 IS NULL) AND ISNULL(T26_1.FLD_OM, T26_2.FLD_OM) = '{1}'" & _
               "ORDER BY ISNULL(T26_1.FLD_OM, T26_2.FLD_OM), TAB034.KEYID, TBU001.FLU007, ISNULL(TBU001.FLU008, TBU001.FLD_OM), TBU010.FLU005, TBU010.FLD_OM ASC"

        ' Single quotes in Soort are doubled because it sits inside a SQL literal, so Brug's
        ' becomes 'Brug''s'. _key and BaseId are inserted unquoted.
        sSQL = String.Format(sSQL, _key, Replace(DirectCast(group.Tag, groupTag).Soort, "'", "''"), Main.SAMConfig.CurrentOrganisation.BaseId)

        ' Only when GetDataDB returns True is the table passed on. Otherwise this call adds
        ' nothing to the group.
        If Main.SW.GetDataDB(dt, sSQL, "TAB034") Then
            fillComponents(dt, group)
        End If


    End Sub
#End Region

End Class
#End Region

#Region "Events"
Partial Public Class ObjectDetailsCivielCtrl

    Private Sub ComboBoxOHP_ValueChanged(sender As Object, e As EventArgs)
        Dim newValue As Integer
        Dim componentId As Integer
        Dim message As String = ""

        Dim busyCursor As New WaitCursor(Me)

        ' Outside edit mode a value change is ignored and nothing is saved.
        If Me.IsEditMode Then


            With DirectCast(sender, UltraComboEditor)
                newValue = .Value
                ' The editor's Tag carries the TAB034 key of the component being edited.
                componentId = CInt(.Tag)
            End With


            With Main.SW.GetRecord("TAB034")

                If .Load(componentId) Then
                    ' All three fields are staged before a single Save. Choosing a new value
                    ' stamps today's date and resets the advice text.
                    .PutField("FLD008", Date.Today)
                    .PutField("FLU002", newValue)
                    .PutField("FLU007", "")

                    ' On failure the sibling editors keep their old contents.
                    If Not .Save(message) Then
                        MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
                        Exit Sub
                    Else
                        ' Sibling editors are found by name, using the token that GetLastToken
                        ' takes from the combo's name with '_' as separator. They show the values
                        ' read back from the saved record.
                        DirectCast(sender.Parent.Controls.Item("InspectionDate" & sender.name.ToString.GetLastToken("_"c)), UltraDateTimeEditor).Value = .GetField("FLD008")
                        DirectCast(sender.Parent.Controls.Item("TextAdvise" & sender.name.ToString.GetLastToken("_"c)), UltraTextEditor).Value = .GetField("FLU007")

                    End If
                End If
            End With
        End If

    End Sub

    Private Sub OHPTextBox_Validated(sender As Object, e As EventArgs)
        Dim newValue As Object
        Dim message As String = ""

        Dim busyCursor As New WaitCursor(Me)
        ' Late-bound access on sender needs Option Strict Off. Without a change flag, losing focus
        ' triggers no save.
        If DirectCast(sender.tag, BaseEditorTag).IsChanged Then
            newValue = sender.Value

            With Main.SW.GetRecord("TAB028")
                If .Load(DirectCast(sender.Tag, OHPEditorTag).OHPId) Then
                    .PutField(DirectCast(sender.Tag, OHPEditorTag).OHPField, newValue)
                    If Not .Save(message) Then
                        MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
                        Exit Sub
                    Else
                        'update all editors pointing to the ohp record
                        For Each editor In Me.listControls
                            ' The sender also matches here, so every editor for this TAB028
                            ' record, the sender included, shows the stored value.
                            If TypeOf editor.tag Is OHPEditorTag AndAlso DirectCast(editor.tag, OHPEditorTag).OHPId = .GetField("KEYID") Then
                                editor.value = .GetField(DirectCast(editor.tag, OHPEditorTag).OHPField)
                            End If
                        Next

                    End If
                End If
            End With
        End If
    End Sub


    Private Sub TextBoxOHP_Validated(sender As Object, e As EventArgs)
        Dim newValue As String
        Dim componentId As Integer
        Dim message As String = ""

        Dim busyCursor As New WaitCursor(Me)

        ' Unlike the OHP text box, this save also requires edit mode.
        If DirectCast(sender.tag, BaseEditorTag).IsChanged AndAlso Me.IsEditMode Then
            With DirectCast(sender, UltraTextEditor)
                newValue = .Value
                ' The ConditionEditorTag Id is the TAB034 key whose FLU007 holds this text. It is
                ' the same field the combo handler clears.
                componentId = DirectCast(.Tag, ConditionEditorTag).Id
            End With

            With Main.SW.GetRecord("TAB034")

                If .Load(componentId) Then
                    .PutField("FLU007", newValue)
                    If Not .Save(message) Then
                        MsgBox(message, MsgBoxStyle.Critical, "Fout bij opslaan")
                    End If
                End If
            End With
        End If

    End Sub

End Class
#End Region
