' Builds and edits a list of condition rows for one object inside an explorer-bar group.
' FillConditions queries the object's condition records, then adds four controls per row to the
' group's container: a label, a read-only date editor, a condition drop-down and a remark text
' editor. Rows are stacked 28 pixels apart. The drop-down and text editor carry the record key in
' their Tag and are added to listControls. Their handlers load that record, write the edited field
' and save it, showing a message on failure. Controls of one row share a numeric name suffix,
' which the drop-down handler uses to find its row's date and remark editors.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinChart
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinTabControl
Imports BelmeDex.AldeNor
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions
Imports Galderia.SAM.Library
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

Partial Public Class ObjectDetailsCtrl
    Inherits UserControl

#Region "Construction & Destruction"
#End Region

#Region "Interface"
#End Region

#Region "Variable Section"

#End Region

#Region "Main procedures"

    ''' <summary>
    ''' Reads the object key from _key; if it isn't a number the query runs with 0. Nothing is added
    ''' when either query fails, and an empty result adds no controls and leaves the container size
    ''' unchanged.
    ''' </summary>
    Private Sub FillConditions(ByVal group As UltraExplorerBarGroup)
        Dim strSQL As String
        Dim existingDt As DataTable = Nothing
        Dim listDt As DataTable = Nothing
        Dim flLabelID As Integer
        Dim flSoftID As Integer
        Dim rowCnt As Integer
        Dim lab As New UltraLabel
        Dim combo As UltraComboEditor
        Dim textBox As UltraTextEditor
        Dim container As UltraExplorerBarContainerControl = Nothing
        container = group.Container

        ' Selects the object's condition rows whose TBU001 row has FLU004 = '1'. InspectionDate is
        ' NULL while no condition is set, else the first non-null of FLD008, the TBU004 date and
        ' the current date. Component is the TBU001 name when FLD009 is empty, the TAB017 name
        ' alone when the code (TAB034.FLU001, else TBU001.FLU003) is longer than one character or
        ' is '1', otherwise both names joined by a space. Rows sort by TBU001.FLU003, then by that
        ' component text.
        strSQL = "SELECT TAB034.KEYID AS TAB034_KEYID, TAB034.FLU007 as ConditionRemark, " & _
                        "CASE WHEN TAB034.FLU002 IS NULL THEN NULL ELSE  ISNULL(TAB034.FLD008, " & _
                            "ISNULL(TBU004.FLU002, GETDATE())) END as InspectionDate, " & _
                         "TAB034.FLU002 as Condition, " & _
                            "CASE WHEN TAB034.FLD009 IS NULL THEN TBU001.FLD_OM " & _
                            "WHEN LEN(ISNULL(TAB034.FLU001, TBU001.FLU003)) > 1 " & _
                        "OR ISNULL(TAB034.FLU001, TBU001.FLU003) = '1' " & _
                        "THEN " & _
                            "(select TAB017X.FLD_OM from TAB017 as TAB017X where TAB017X.KEYID = TAB034.FLD009) " & _
                        "ELSE TBU001.FLD_OM + ' ' + (select TAB017Y.FLD_OM from TAB017 as TAB017Y where TAB017Y.KEYID = TAB034.FLD009) " & _
                        "END AS Component, TAB033.FLD_ID AS [TAB034_FLD001], TAB034.FLD007 AS [TAB034_FLD007], TBU001.FLD_OM AS [TAB034_FLU004_FLD_OM], TAB017.FLD_ID AS [TAB034_FLD009_FLD_ID], TAB052.FLD_OM AS [TAB034_FLU002_FLD_OM], TAB052.FLU001 AS [TAB034_FLU002_FLU001] FROM TBU004 RIGHT JOIN (TAB052 RIGHT JOIN (TAB017 RIGHT JOIN (TBU001 RIGHT JOIN (TAB033 RIGHT JOIN TAB034 ON TAB033.KEYID = TAB034.FLD001) ON TBU001.KEYID = TAB034.FLU004) ON TAB017.KEYID = TAB034.FLD009) ON TAB052.KEYID = TAB034.FLU002) ON TBU004.KEYID = TAB034.FLU006 " & _
                        "WHERE ((TBU001.FLU004 = '1' AND TAB034.FLD001 = {0})) " & _
                        "ORDER BY TBU001.FLU003,  " & _
                        "ISNULL(CASE WHEN TAB034.FLD009 IS NULL THEN TBU001.FLD_OM " & _
                             "WHEN LEN(ISNULL(TAB034.FLU001, TBU001.FLU003)) > 1 " & _
                             "OR ISNULL(TAB034.FLU001, TBU001.FLU003) = '1' " & _
                             "THEN " & _
                             "(select TAB017X.FLD_OM from TAB017 as TAB017X where TAB017X.KEYID = TAB034.FLD009) " & _
                             "ELSE TBU001.FLD_OM + ' ' + (select TAB017Y.FLD_OM from TAB017 as TAB017Y where TAB017Y.KEYID = TAB034.FLD009) " & _
                             "END, TBU001.FLU003) ASC"

        ' The parsed number, not the raw string, fills {0}, so only a number reaches the SQL text.
        Dim keyId As Long = 0
        Long.TryParse(_key, keyId)
        If SW.GetDataDB(existingDt, String.Format(strSQL, keyId), "TAB034", "") Then
            strSQL = "SELECT KEYID, FLD_ID, FLD_OM FROM TAB052 ORDER BY FLD_ID"
            ' Every drop-down gets all TAB052 entries as choices; KEYID becomes the item value,
            ' matching the TAB034.FLU002 value returned as Condition.
            If GetDataDBFromCache(listDt, strSQL, "TAB052") Then
                For Each rowExisting As DataRow In existingDt.Rows
                    ' rowCnt, flLabelID and flSoftID count up together from 1, so each row's
                    ' controls share one suffix.
                    rowCnt = rowCnt + 1
                    flLabelID = flLabelID + 1
                    flSoftID = flSoftID + 1
                    lab = New UltraLabel

                    lab.Name = "Label" & flLabelID
                    lab.StyleSetName = "ComponentLabelObjectCondition"
                    lab.Text = rowExisting("Component").ToString
                    ' The label sits 4 pixels below the editors of its row. Example: the third row
                    ' has rowCnt 3, so its editors sit at y 56 and its label at y 60.
                    lab.Location = New Point(0, (rowCnt - 1) * 28 + 4)
                    lab.WrapText = False
                    lab.Size = New Drawing.Size(250, 18)
                    container.Controls.Add(lab)
                    lab.Visible = True

                    ' Read-only here; its value changes only when ComboBoxOHP_ValueChanged saves a
                    ' new condition.
                    Dim dateEd As UltraDateTimeEditor = New UltraDateTimeEditor
                    dateEd.Name = "InspectionDate" & flSoftID

                    dateEd.ReadOnly = True
                    dateEd.Value = rowExisting.Item("InspectionDate")

                    dateEd.Location = New System.Drawing.Point(300, (rowCnt - 1) * 28)
                    dateEd.StyleSetName = "ControlObjectEditor"
                    dateEd.Size = New System.Drawing.Size(100, 22)

                    container.Controls.Add(dateEd)
                    dateEd.Visible = True

                    ' The name is the row number after an underscore; ComboBoxOHP_ValueChanged
                    ' appends the text after the last underscore to "InspectionDate" and
                    ' "TextAdvise", so those names must keep the same prefix and number.
                    combo = New UltraComboEditor
                    combo.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
                    ' Lets the list show no selection when Condition is NULL.
                    combo.Nullable = True
                    combo.Name = "Combo_" & flSoftID
                    combo.StyleLibraryName = ""

                    combo.StyleSetName = "ControlComboObjectCondition"
                    ' After the loop this equals the number of rows built.
                    combosLoaded = flSoftID

                    For Each rowList As DataRow In listDt.Rows
                        combo.Items.Add(New ValueListItem(rowList("KEYID"), rowList("FLD_OM")))
                    Next
                    combo.Location = New Point(420, (rowCnt - 1) * 28)
                    combo.Size = New System.Drawing.Size(100, 22)
                    combo.TabIndex = flSoftID
                    RemoveHandler combo.ValueChanged, AddressOf ComboBoxOHP_ValueChanged


                    ' The handler is attached only after Value is set, so loading the stored
                    ' condition doesn't save the record and overwrite its date and remark.
                    combo.Value = rowExisting.Item("Condition")
                    ' The TAB034 key that the handler loads and saves.
                    combo.Tag = rowExisting.Item("TAB034_KEYID")

                    ' Grows the container to the bottom of the current row: after row 3 it is 2 *
                    ' 28 + 24 = 80 pixels high.
                    container.Size = New Drawing.Size(container.Size.Width, (rowCnt - 1) * 28 + 24)


                    AddHandler combo.ValueChanged, AddressOf ComboBoxOHP_ValueChanged


                    combo.Visible = True
                    ' Outside edit mode the drop-down is read-only and hides its button.
                    combo.ReadOnly = Not editMode
                    combo.DropDownButtonDisplayStyle = If(editMode, Infragistics.Win.ButtonDisplayStyle.Always, Infragistics.Win.ButtonDisplayStyle.Never)

                    container.Controls.Add(combo)
                    listControls.Add(combo)

                    textBox = New UltraTextEditor
                    textBox.Name = "TextAdvise" & flSoftID


                    textBox.Location = New System.Drawing.Point(540, (rowCnt - 1) * 28)
                    textBox.Size = New System.Drawing.Size(250, 20)

                    textBox.TabIndex = flSoftID
                    textBox.ReadOnly = Not editMode

                    textBox.Value = rowExisting.Item("ConditionRemark")
                    ' TextBoxOHP_Validated reads this tag as a BaseEditorTag for IsChanged and as
                    ' a ConditionEditorTag for the TAB034 key.
                    textBox.Tag = New ConditionEditorTag(rowExisting.Item("TAB034_KEYID"))
                    textBox.StyleSetName = "ControlObjectEditor"
                    ' The remark is saved on Validated, when focus leaves the box, not on each
                    ' keystroke.
                    AddHandler textBox.Validated, AddressOf TextBoxOHP_Validated
                    AddHandler textBox.ValueChanged, AddressOf Editor_ValueChanged
                    container.Controls.Add(textBox)
                    listControls.Add(textBox)
                    textBox.Visible = True
                Next
            End If
        End If
    End Sub

    Private Sub ComboBoxOHP_ValueChanged(sender As Object, e As EventArgs)
        Dim conditionId As Integer
        Dim id As Integer
        Dim errText As String = ""

        Dim wait As New WaitCursor(Me)

        ' Changes made outside edit mode save nothing, and neither does clearing the selection.
        If Not IsEditMode Then Return

        With DirectCast(sender, UltraComboEditor)
            If .Value Is Nothing OrElse IsDBNull(.Value) Then Return
            conditionId = CInt(.Value)
            ' Tag holds the TAB034 key set in FillConditions.
            id = CInt(CType(sender, Control).Tag)
            Dim rec As SWRecord = sw.GetRecord("TAB034", "")

            If rec.Load(id) Then
                ' Picking a condition stamps today's date and clears the remark, so an old remark
                ' does not stay with a new condition.
                rec.PutField("FLD008", Today)
                rec.PutField("FLU002", conditionId)
                rec.PutField("FLU007", "")

                ' On a failed save the error is shown and the row's date and remark editors keep
                ' their old values.
                If Not rec.Save(errText) Then
                    MsgBox(errText, MsgBoxStyle.Critical, "Fout bij opslaan")
                    Exit Sub
                Else
                    ' Copies the saved date and the cleared remark into the same row's editors.
                    ' For example, Combo_3 updates InspectionDate3 and TextAdvise3.
                    CType(sender.Parent.Controls.Item("InspectionDate" & sender.name.ToString.GetLastToken("_"c)), Infragistics.Win.UltraWinEditors.UltraDateTimeEditor).Value = rec.GetField("FLD008")
                    CType(sender.Parent.Controls.Item("TextAdvise" & sender.name.ToString.GetLastToken("_"c)), Infragistics.Win.UltraWinEditors.UltraTextEditor).Value = rec.GetField("FLU007")
                End If
            End If

        End With
    End Sub

    ''' <summary>
    ''' Writes an edited value to the TAB028 record and field named by the editor's OHPEditorTag,
    ''' only when the tag reports a change.
    ''' </summary>
    Private Sub OHPTextBox_Validated(sender As Object, e As EventArgs)
        Dim ohp As Object
        Dim errText As String = ""

        Dim wait As New WaitCursor(Me)
        If CType(sender.tag, BaseEditorTag).IsChanged Then
            ohp = sender.Value
            Dim rec As SWRecord = sw.GetRecord("TAB028", "")

            If rec.Load(CType(sender.Tag, OHPEditorTag).OHPId) Then
                rec.PutField(CType(sender.Tag, OHPEditorTag).OHPField, ohp)

                If Not rec.Save(errText) Then
                    MsgBox(errText, MsgBoxStyle.Critical, "Fout bij opslaan")
                    Exit Sub
                Else
                    ' After saving, each listed control tagged with the same TAB028 key is
                    ' refreshed with its own field from the saved record, so other editors on that
                    ' record stay in step.
                    For Each CB In listControls
                        If TypeOf CB.tag() Is OHPEditorTag AndAlso CType(CB.tag(), OHPEditorTag).OHPId = rec.GetField("KEYID") Then
                            CB.value = rec.GetField(CType(CB.tag(), OHPEditorTag).OHPField)
                        End If
                    Next
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Saves an edited remark to FLU007 of the row's TAB034 record; unlike the drop-down handler it
    ''' leaves the date and condition as they are.
    ''' </summary>
    Private Sub TextBoxOHP_Validated(sender As Object, e As EventArgs)
        Dim newText As String
        Dim id As Integer
        Dim errText As String = ""

        Dim wait As New WaitCursor(Me)

        ' Both a reported change and edit mode are required before anything is saved.
        If CType(sender.tag, BaseEditorTag).IsChanged AndAlso IsEditMode Then

            With DirectCast(sender, UltraTextEditor)
                newText = CStr(.Value)
                id = CType(CType(sender, Control).Tag, ConditionEditorTag).Id
                Dim rec As SWRecord = sw.GetRecord("TAB034", "")

                If rec.Load(id) Then
                    rec.PutField("FLU007", newText)

                    ' A failed save only shows the error; the box keeps the typed text.
                    If Not rec.Save(errText) Then
                        MsgBox(errText, MsgBoxStyle.Critical, "Fout bij opslaan")
                    End If
                End If

            End With
        End If
    End Sub

#End Region
End Class
