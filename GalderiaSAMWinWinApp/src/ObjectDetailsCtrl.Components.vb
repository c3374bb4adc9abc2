' Builds the editor layout for one explorer-bar group from a table of detail rows. Each run of
' rows sharing a TAB034_KEYID becomes a block headed by an upload button, and each row adds a
' label and a numeric, text, memo or combo editor on a three-column grid of 28-pixel rows. Every
' combo list comes from one cached TBU009 lookup table, filtered per combo through its own
' DataView. Created editors and add buttons are recorded in listControls and
' listDocumentAddControls, and their initial state follows editMode and documentAddMode. Option
' Strict Off allows the late-bound reads of location and size from the editor held as Object.
Option Strict Off
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.ComponentModel
Imports Galderia.SAM.Shared.Library
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinToolTip
Imports BelmeDex.Shared.Library
Imports Infragistics.Win.Misc
Imports BelmeDex.Shared.Library.Extensions

Partial Public Class ObjectDetailsCtrl
  Inherits UserControl

#Region " Declaration "

#End Region

  ''' <summary>
  ''' Expects dtDetails grouped by TAB034_KEYID, because a new block starts whenever the id differs
  ''' from the previous row's, so interleaved ids produce repeated blocks. detailId starts at 0, so
  ''' the first row opens a block unless its id is 0. The container is cleared first, and the group
  ''' tag is marked filled only when the lookup query succeeds.
  ''' </summary>
  Private Sub fillComponents(ByRef dtDetails As DataTable, ByVal group As UltraExplorerBarGroup)

    ' number and index count rows across the whole group and give unique control names and tab
    ' order. cPosition is the top pixel of the current block, rowNumber is the 1-based grid row
    ' within it, and controlCount is the cell position within the block.
    Dim detailId, groupNumber, number, index, cPosition As Integer
    Dim rowNumber, controlCount As Integer
    Dim editor As Object
    Dim dtCombos As DataTable = Nothing
    Dim editingTemplate As New UltraLabel
    Dim dvm As DataViewManager
    Dim dv As DataView
    Dim c As UltraExplorerBarContainerControl
    Dim myWait = New BelmeDex.Shared.Library.WaitCursor(Me)
    Dim elapsedTime As New System.Diagnostics.Stopwatch()

    elapsedTime.Start()

    c = group.Container
    c.Controls.Clear()

    ' When the cached lookup query fails nothing is built: the container stays empty and the group
    ' is not marked filled.
    If Main.GetDataDBFromCache(dtCombos, "SELECT KEYID, FLD_OM, FLU001, FLU002, FLU003 FROM TBU009 ORDER BY FLD_OM", "TBU009") Then

      'generate set containing key values
      With New DataSet
        .Tables.Add(dtCombos)
        ' The manager lets each combo get its own DataView over the same table, so one combo's row
        ' filter does not affect another.
        dvm = New DataViewManager(.Tables(0).DataSet)
      End With

      c = group.Container

      rowNumber = 0
      controlCount = 0

      For Each row As DataRow In dtDetails.Rows

        ' The previous block's height is rowNumber rows of 28 pixels, so a first block ending on
        ' row 3 puts the next block at cPosition 84. For the first block rowNumber is still 0, so
        ' cPosition stays 0.
        If detailId <> row.Item("TAB034_KEYID") Then
          groupNumber += 1
          cPosition += rowNumber * 28
          rowNumber = 1

          Dim btnAdd As New UltraButton
          Me.listDocumentAddControls.Add(btnAdd)
          btnAdd.Text = "+"
          btnAdd.Tag = String.Concat("TAB034;", row.Item("TAB034_KEYID").ToString)
          ' Sits against the container's right edge on the block's first row and is anchored right
          ' so it follows resizing.
          btnAdd.Location = New Point(c.ClientSize.Width - 25, (cPosition + ((rowNumber - 1) * 28)) + 2)
          btnAdd.Anchor = AnchorStyles.Top Or AnchorStyles.Right
          btnAdd.Size = New Size(20, 20)
          c.Controls.Add(btnAdd)

          Dim toolTipInfo As New UltraToolTipInfo()
          toolTipInfo.ToolTipText = "Document uploaden"
          Me.UltraToolTipManager1.SetUltraToolTip(btnAdd, toolTipInfo)

          AddHandler btnAdd.Click, AddressOf btnAddDocument_Click

          btnAdd.Visible = Me.documentAddMode

          ' When the row carries a document, an entry for it is added next to the button, passing
          ' only the file name after the last backslash.
          If IsDBNull(row.Item("Document")) = False Then
            Me.AddDocumentButton(btnAdd, row.Item("TBU012_KEYID").ToString, CStr(row.Item("DocType")), row.Item("Document").ToString.GetLastToken("\"c))
          End If

          ' Reset so the block's first row lands in the left column with the component caption.
          controlCount = 0
          detailId = CInt(row.Item("TAB034_KEYID"))
        End If

        controlCount += 1
        number += 1
        index += 1

        editingTemplate = New UltraLabel
        editingTemplate.Name = "Label" & number
        editingTemplate.StyleSetName = "ComponentDetailLabel"
        editingTemplate.Size = New Size(80, 18)

        ' Memo editors must start in the left column. A count in the right column (mod 0) gets +1
        ' and one in the centre (mod 2) gets +2, and both land on mod 1; for example, 5 becomes 7.
        If row.Item("Editor").ToString = "6" Then '	LaTex
          If controlCount Mod 3 = 0 Then
            controlCount += 1
          ElseIf controlCount Mod 3 = 2 Then
            controlCount += 2
          End If
        End If

        ' controlCount mod 3 picks the column: 1 is left, 2 is centre, 0 is right. Counts 1, 2 and
        ' 3 fill row 1, then count 4 moves to the left column and raises rowNumber to 2, which
        ' puts its label at cPosition + 32.
        Select Case controlCount Mod 3
          Case 1 'label -> left side
            editingTemplate.Size = New Size(120, 18)

            ' Only the block's first cell shows the component caption (Paspoort plus an optional
            ' ComponentExt) in bold instead of its own Label, and it does not advance the row.
            If controlCount = 1 Then
              editingTemplate.Text = row.Item("Paspoort").ToString & IIf(row.Item("ComponentExt").ToString.Length > 0, " " & row.Item("ComponentExt").ToString, "")
              editingTemplate.StyleSetName = "ComponentLabel"
              editingTemplate.Appearance.FontData.Bold = DefaultableBoolean.True
            Else
              rowNumber += 1
              editingTemplate.Text = row.Item("Label").ToString
            End If

            ' Labels sit 4 pixels below their editors' top so the 18-pixel label lines up with the
            ' 22-pixel editor.
            editingTemplate.Location = New Point(0, (cPosition + ((rowNumber - 1) * 28)) + 4)
          Case 2 'label -> center
            editingTemplate.Appearance.TextHAlign = HAlign.Right
            editingTemplate.Text = row.Item("Label").ToString
            editingTemplate.Location = New Point(290, (cPosition + ((rowNumber - 1) * 28)) + 4)
          Case Else 'label -> right
            editingTemplate.Appearance.TextHAlign = HAlign.Right
            editingTemplate.Text = row.Item("Label").ToString
            editingTemplate.Location = New Point(540, (cPosition + ((rowNumber - 1) * 28)) + 4)
        End Select

        editingTemplate.WrapText = False

        c.Controls.Add(editingTemplate)
        editingTemplate.Visible = True

        ' Editor x positions 133, 383 and 623 sit to the right of the label columns at 0, 290 and
        ' 540.
        Dim cLocation As Point
        Select Case controlCount Mod 3
          Case 1
            cLocation = New Point(133, cPosition + ((rowNumber - 1) * 28))
          Case 2
            cLocation = New Point(383, cPosition + ((rowNumber - 1) * 28))
          Case Else
            cLocation = New Point(623, cPosition + ((rowNumber - 1) * 28))
        End Select

        Select Case row.Item("Editor").ToString

          'Numerieke waarde - numeric
          Case "5"
            Dim neValue As UltraNumericEditor
            neValue = New UltraNumericEditor
            Me.listControls.Add(neValue)

            With neValue
              .Name = "Numeric" & index
              .NumericType = NumericType.Double
              .MaskInput = "nnnnn.nn"
              .MaskDisplayMode = UltraWinMaskedEdit.MaskMode.IncludeLiterals
              .Location = cLocation
              .Size = New Size(150, 22)
              .Anchor = AnchorStyles.Top Or AnchorStyles.Left
              .TabIndex = index
              .Value = row.Item("NumValue")
              ' With a TBU007_KEYID the tag is built from that id and then given the detail id and
              ' editor type. Otherwise it is built from the detail id, TBU008_KEYID and the editor
              ' code.
              If IsDBNull(row.Item("TBU007_KEYID")) = False Then
                .Tag = New ComponentValueBaseEditorTag(CInt(row.Item("TBU007_KEYID")))
                With DirectCast(.Tag, ComponentValueBaseEditorTag)
                  .ObjectDetailId = CInt(row.Item("TAB034_KEYID"))
                  .EditorType = 5
                End With
              Else
                .Tag = New ComponentValueBaseEditorTag(CInt(row.Item("TAB034_KEYID")), CInt(row.Item("TBU008_KEYID")), 5)
              End If
              .StyleSetName = "ControlObjectEditor"
              c.Controls.Add(neValue)
              .ReadOnly = Not editMode
              .Visible = True
            End With

            editor = neValue

            AddHandler neValue.Validated, AddressOf TextBox_Validated
            AddHandler neValue.ValueChanged, AddressOf Editor_ValueChanged
          Case ("2"), ("6")
            Dim teValue As New UltraTextEditor
            Me.listControls.Add(teValue)

            With teValue
              .Name = "Text" & index
              .Location = cLocation
              .TabIndex = index

              ' "2" is a single-line field bound to FreeValue. "6" is a multiline memo bound to
              ' MemoValue, stretched from its x to 773 (640 pixels from the left column) and 78
              ' pixels high.
              If (row.Item("Editor").ToString = "2") Then
                .Value = row.Item("FreeValue")
                .Size = New Size(150, 22)
              Else
                .Value = row.Item("MemoValue")
                .Multiline = True
                .AcceptsReturn = True
                .Size = New Size(773 - cLocation.X, 78)

                ' Pushes controlCount to the end of the grid row so the next field starts a new
                ' row. Because of the earlier adjustment the memo is always in the left column
                ' here, so count 4 becomes 6.
                Select Case controlCount Mod 3
                  Case 1
                    controlCount += 2
                  Case 2
                    controlCount += 1
                End Select

                ' Together with the increment the next left-column field makes, the memo takes
                ' three grid rows (84 pixels), enough for its 78-pixel height.
                rowNumber += 2
              End If

              If IsDBNull(row.Item("TBU007_KEYID")) = False Then
                .Tag = New ComponentValueBaseEditorTag(CInt(row.Item("TBU007_KEYID")))
                With DirectCast(.Tag, ComponentValueBaseEditorTag)
                  .ObjectDetailId = CInt(row.Item("TAB034_KEYID"))
                  .EditorType = CInt(row.Item("Editor"))
                End With
              Else
                .Tag = New ComponentValueBaseEditorTag(CInt(row.Item("TAB034_KEYID")), _
                                                       CInt(row.Item("TBU008_KEYID")), _
                                                       CInt(row.Item("Editor")))
              End If

              .StyleSetName = "ControlObjectEditor"
              AddHandler teValue.Validated, AddressOf TextBox_Validated
              AddHandler teValue.ValueChanged, AddressOf Editor_ValueChanged
              c.Controls.Add(teValue)
              .ReadOnly = Not editMode
              .Visible = True
            End With

            editor = teValue

          'rule & drop down - ultracombo
          Case ("1"), ("3")
            Dim cb As New UltraCombo
            Me.listControls.Add(cb)

            cb.Name = "Combo" & index
            ' After the loop, combosLoaded holds the index of the last combo built.
            combosLoaded = index

            ' Only FLD_OM is shown. The key and FLU columns are hidden but stay in the band so it
            ' matches the lookup table's columns.
            Dim keyidColumn As New UltraGridColumn("KEYID")
            keyidColumn.Header.VisiblePosition = 0
            keyidColumn.Hidden = True

            Dim fld_omColumn As New UltraGridColumn("FLD_OM")
            fld_omColumn.Header.Caption = "Omschrijving"
            fld_omColumn.Header.VisiblePosition = 2
            fld_omColumn.Width = 200

            Dim flu001Column As New UltraGridColumn("FLU001")
            flu001Column.Header.VisiblePosition = 0
            flu001Column.Hidden = True

            Dim flu002Column As New UltraGridColumn("FLU002")
            flu002Column.Header.VisiblePosition = 0
            flu002Column.Hidden = True

            Dim flu003Column As New UltraGridColumn("FLU003")
            flu003Column.Header.VisiblePosition = 0
            flu003Column.Hidden = True

            'create & add bands
            Dim band As New UltraGridBand("Band 0", -1)
            band.Columns.AddRange(New Object() {keyidColumn, _
                                                fld_omColumn, _
                                                flu001Column, _
                                                flu002Column, _
                                                flu003Column})
            band.HeaderVisible = False

            'add bands
            cb.DisplayLayout.BandsSerializer.Add(band)
            cb.CheckedListSettings.CheckStateMember = ""
            cb.Location = cLocation
            cb.Size = New Size(150, 22)
            cb.TabIndex = index
            cb.StyleSetName = "ControlObjectEditor"

            dv = Nothing
            dv = dvm.CreateDataView(dtCombos)

            ' First tries entries tied to both TBU008_KEYID and TBU001_KEYID. When none match, it
            ' falls back to entries with no FLU002 for that TBU008_KEYID. The key values are
            ' formatted straight into the filter expression without quotes.
            dv.RowFilter = String.Format("FLU001 = {0} AND FLU002 = {1}", row.Item("TBU008_KEYID"), row.Item("TBU001_KEYID"))
            If dv.Count = 0 Then
              dv.RowFilter = String.Format("FLU002 IS NULL AND FLU001 = {0}", row.Item("TBU008_KEYID"))
            End If
            cb.DataSource = dv
            cb.ValueMember = "KEYID"
            cb.DisplayMember = "FLD_OM"
            cb.AllowNull = DefaultableBoolean.True

            ' "3" accepts typed text that is not in the list. "1" limits input to list items and
            ' sends rejected input to ComboBox_ItemNotInList.
            If row.Item("Editor").ToString = "3" Then
              cb.LimitToList = False
            Else
              cb.LimitToList = True
              AddHandler cb.ItemNotInList, AddressOf ComboBox_ItemNotInList
            End If

            If IsDBNull(row.Item("TBU007_KEYID")) = False Then
              ' A non-empty FreeValue takes precedence over Value as the combo's starting value.
              If row.Item("FreeValue").ToString.Length = 0 Then
                cb.Value = row.Item("Value")
              Else
                cb.Value = row.Item("FreeValue")
              End If

              cb.Tag = New ComponentValueBaseEditorTag(CInt(row.Item("TBU007_KEYID")))
              With DirectCast(cb.Tag, ComponentValueBaseEditorTag)
                .ObjectDetailId = CInt(row.Item("TAB034_KEYID"))
                .EditorType = CInt(row.Item("Editor"))
              End With
            Else
              ' Without a TBU007_KEYID the combo starts empty.
              cb.Value = DBNull.Value
              cb.Tag = New ComponentValueBaseEditorTag(CInt(row.Item("TAB034_KEYID")), _
                                                       CInt(row.Item("TBU008_KEYID")), _
                                                       CInt(row.Item("Editor")))
            End If

            AddHandler cb.BeforeDropDown, AddressOf comboBox_BeforeDropDown
            AddHandler cb.Validated, AddressOf ComboBox_Validated
            AddHandler cb.ValueChanged, AddressOf Editor_ValueChanged
            cb.Visible = True
            ' Read-only state and the drop-down button both follow editMode as it stands when the
            ' group is built.
            cb.ReadOnly = Not editMode
            cb.DropDownButtonDisplayStyle = If(editMode, ButtonDisplayStyle.Always, ButtonDisplayStyle.Never)

            c.Controls.Add(cb)

            editor = cb
        End Select

        ' Grows the container to the bottom of the most recent editor plus 4 pixels. The read is
        ' late-bound because editor is typed Object.
        c.Size = New Size(c.Size.Width, CType(editor.location, Point).Y + CType(editor.size, Size).Height + 4)
      Next

      ' Marks the group as filled. group.Tag must hold a groupTag or this cast fails.
      CType(group.Tag, groupTag).Filled = True

    End If

    elapsedTime.Stop()
  End Sub

End Class
