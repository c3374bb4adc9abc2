' Builds the editable detail view of one explorer bar group from a table of component field rows,
' grouping consecutive rows that share a TAB034_KEYID into one component block. For each new key
' it lays out a separator line, a header label and title editor, add and delete buttons, an
' optional panel of TAB028 rows with a column header line, an upload button and a picture box.
' Every row then adds one label and one editor in a three-column grid. The running offsets
' nextlabeltop, y and x carry the layout from one block to the next. Editors are added to
' listControls and wired to the shared Validated and ValueChanged handlers, with visibility and
' ReadOnly taken from editMode. When done, the group's groupTag is marked Filled.
Imports System
Imports System.Deployment.Application
Imports System.Collections.Generic
Imports System.Collections
Imports System.IO

Imports Infragistics.Win.UltraWinExplorerBar

Imports Galderia.SAM.Win.AppStyling

Imports BelmeDex.Shared.Library
Imports BelmeDex.AldeNor.Library

Imports Galderia.SAM.Win.WinApp.Main
Imports Galderia.SAM.Extensions

Imports Infragistics.Win

Partial Public Class ObjectDetailsCivielCtrl
  Inherits System.Windows.Forms.UserControl

#Region " Private Method(s) "

  ''' <summary>
  ''' Rows must arrive with equal TAB034_KEYID values next to each other, because a new component
  ''' block starts whenever the key differs from the previous row's. The rows must also carry the
  ''' columns read below (Paspoort, ComponentTitle, TBU001_KEYID, Document, DocType, TBU012_KEYID,
  ''' Label, Editor, NumValue, FreeValue, MemoValue, Value, TBU007_KEYID, TBU008_KEYID). An empty
  ''' table adds no fields, leaves the container size as it was and still marks the group Filled.
  ''' </summary>
  Private Sub fillComponents(ByRef dtDetails As DataTable, group As UltraExplorerBarGroup)

    ' show wait cursor while loading components (can take up a few seconds)
    Dim wc As New WaitCursor(Me)

    ' measure time to load component details
    Dim watch As New Stopwatch
    watch.Start()

    Dim explorerBarContainerControl As UltraExplorerBarContainerControl = group.Container

    ' componentcount numbers the component blocks (1 for the first) and drives the separator and
    ' add-button choices. labelcount goes up for every label so label names differ. editorcount
    ' feeds editor names and TabIndex. nextlabeltop is the container y-offset of the current
    ' block's first field row.
    Dim componentcount As Integer = 0
    Dim labelcount As Integer = 0
    Dim editorcount As Integer = 0
    Dim nextlabeltop As Integer = 0

    ' The container is emptied before the TBU009 lookup, so if that lookup fails the group is left
    ' empty and not marked Filled.
    explorerBarContainerControl.Controls.Clear()

    Dim groupDetailDataRow As DataRow

    ' Nothing here becomes 0, so the first row opens a block unless its TAB034_KEYID is 0.
    Dim keyid As Integer = Nothing

    ' Holds the panel of the current block, or Nothing when that block had no TAB028 rows. While
    ' it is set, later field rows push it down, and the next block starts below its height.
    Dim pnlDetail As Infragistics.Win.Misc.UltraPanel = Nothing

    ' Receives the image stream from DownloadImage before it is turned into the picture box image.
    Dim ms As MemoryStream = Nothing

    ' Created once, on the second block, and reused for every separator line in this container.
    Dim shcContainer As Microsoft.VisualBasic.PowerPacks.ShapeContainer = Nothing
    ' Each block gets its picture box when its header is built. The box is only sized and loaded
    ' when the next header or the end of the loop is reached, because only then is the block's
    ' full height known.
    Dim picDocument As Infragistics.Win.UltraWinEditors.UltraPictureBox = Nothing

    ' load combo items for tbu009 in datatable
    Dim dtTBU009 As DataTable = Nothing
    ' The TBU009 list is loaded once and shared by every combo built below. If loading fails, the
    ' method exits with no fields added.
    If Not Main.GetDataDBFromCache(dtTBU009, "SELECT KEYID, FLD_OM, FLU001, FLU002, FLU003 FROM TBU009 ORDER BY FLD_OM", "TBU009") Then
      Exit Sub
    End If

    ' create dataviewmanager
    Dim ds As New System.Data.DataSet
    ' Wrapping the table in a DataViewManager lets each combo get its own DataView, each with its
    ' own RowFilter over the same rows.
    ds.Tables.Add(dtTBU009)
    Dim dvm As DataViewManager
    dvm = New DataViewManager(ds)


    Dim lblComponent As New Infragistics.Win.Misc.UltraLabel
    Dim txtTitle As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Dim numOHP As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Dim editCurrency As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Dim cmbComponent As Infragistics.Win.UltraWinGrid.UltraCombo

    Dim tbu009 As Infragistics.Win.UltraWinGrid.UltraGridBand
    Dim colKEYID As Infragistics.Win.UltraWinGrid.UltraGridColumn
    Dim colFLD_OM As Infragistics.Win.UltraWinGrid.UltraGridColumn
    Dim colFLU001 As Infragistics.Win.UltraWinGrid.UltraGridColumn
    Dim colFLU002 As Infragistics.Win.UltraWinGrid.UltraGridColumn
    Dim colFLU003 As Infragistics.Win.UltraWinGrid.UltraGridColumn

    explorerBarContainerControl = group.Container

    ' y is the 1-based field row within the current block, and x counts the fields placed in it. x
    ' mod 3 picks the column. Both are reset when a new block starts.
    Dim y As Integer = 0
    Dim x As Integer = 0

    For Each groupDetailDataRow In dtDetails.Rows

      If keyid <> groupDetailDataRow("TAB034_KEYID") Then

        componentcount += 1
        ' Skips past the previous block's field rows. y is 0 before the first block, so nothing is
        ' added then; after a block that used three rows, 84 is added.
        nextlabeltop += y * 28

        If (Not pnlDetail Is Nothing) Then
          ' The previous block's panel sits below its field rows, so its height is added too.
          ' Clearing the variable keeps it from being counted again for the next block.
          nextlabeltop += pnlDetail.Size.Height
          pnlDetail = Nothing
        End If
        ' y = 1 makes the (y - 1) * 28 terms below 0, so header controls sit right at
        ' nextlabeltop.
        y = 1

        If Not picDocument Is Nothing Then
          ' The previous block's picture box is stretched from its top to 4 pixels above the new
          ' block. For example, a box at y 5 with nextlabeltop at 200 gets height 191.
          picDocument.Size = New Size(174, nextlabeltop - picDocument.Location.Y - 4)

          ' The picture box is only added to the container when a document key was stored in its
          ' Tag and DownloadImage succeeds; otherwise it is hidden.
          If Not picDocument.Tag Is Nothing Then
            Dim filename As String = ""
            If DownloadImage(CInt(picDocument.Tag), picDocument.Size, ms, filename) Then
              picDocument.Image = Drawing.Image.FromStream(ms)
              explorerBarContainerControl.Controls.Add(picDocument)
            End If
          Else
            picDocument.Visible = False
          End If
        End If

        picDocument = Nothing
        picDocument = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        ' Placed 204 pixels in from the right edge and anchored there, so it follows the
        ' container's width. Because it is placed before the 10-pixel separator gap is added, it
        ' starts slightly above the header it belongs to.
        picDocument.Location = New Point(group.Container.ClientSize.Width - 204, nextlabeltop + 5 + (y - 1) * 28)

        picDocument.Anchor = AnchorStyles.Top Or AnchorStyles.Right

        ' From the second block on, a 10-pixel gap is added and a line is drawn 4 pixels above the
        ' new header.
        If componentcount > 1 Then
          nextlabeltop += 10

          If shcContainer Is Nothing Then
            shcContainer = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
            shcContainer.Location = New Point(0, 0)
            shcContainer.Margin = New Padding(0)
            shcContainer.Size = New Size(group.Container.ClientSize.Width, group.Container.ClientSize.Height)
            shcContainer.Dock = DockStyle.Fill
            group.Container.Controls.Add(shcContainer)
          End If

          Dim lineComponentShape As New Microsoft.VisualBasic.PowerPacks.LineShape
          ' The line spans the full container width and is anchored left and right, so it
          ' stretches when the container resizes.
          lineComponentShape.StartPoint = New Point(0, nextlabeltop - 4)
          lineComponentShape.EndPoint = New Point(group.Container.ClientSize.Width, nextlabeltop - 4)
          lineComponentShape.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
          lineComponentShape.BorderColor = Color.Black
          shcContainer.Shapes.Add(lineComponentShape)

        End If
        labelcount += 1

        ' Maak label aan
        lblComponent = New Infragistics.Win.Misc.UltraLabel
        lblComponent.Name = "Label" & labelcount
        lblComponent.Size = New Size(300, 18)
        ' Paspoort is the fallback text; a non-empty ComponentTitle replaces it.
        lblComponent.Text = groupDetailDataRow("Paspoort").ToString()
        If Not String.IsNullOrEmpty(groupDetailDataRow("ComponentTitle").ToString) Then
          lblComponent.Text = groupDetailDataRow("ComponentTitle").ToString
        End If

        lblComponent.StyleSetName = "ComponentLabel"
        lblComponent.Appearance.FontData.Bold = DefaultableBoolean.True
        lblComponent.Location = New Point(0, nextlabeltop + ((y - 1) * 28) + 4)
        lblComponent.WrapText = False

        explorerBarContainerControl.Controls.Add(lblComponent)

        ' The header label and the title editor below share one spot. The label shows only in view
        ' mode and the editor only in edit mode.
        lblComponent.Visible = Not Me.editMode

        ' Voeg textbox toe , alleen in edit-mode 
        txtTitle = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.listControls.Add(txtTitle)
        txtTitle.Name = "Text" & editorcount
        txtTitle.Location = New Point(0, nextlabeltop + ((y - 1) * 28))
        txtTitle.Size = New Size(283, 22)
        txtTitle.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        txtTitle.TabIndex = editorcount
        txtTitle.Value = lblComponent.Text
        txtTitle.StyleSetName = "ControlObjectEditor"

        ' The tag carries the component key and the header label, so
        ' TextBoxComponentTitle_Validated can reach both the record and the label it shows.
        txtTitle.Tag = New ComponentTitleFieldTag(CType(groupDetailDataRow("TAB034_KEYID"), Integer), lblComponent)


        AddHandler txtTitle.Validated, AddressOf TextBoxComponentTitle_Validated
        AddHandler txtTitle.ValueChanged, AddressOf Editor_ValueChanged

        explorerBarContainerControl.Controls.Add(txtTitle)

        txtTitle.ReadOnly = Not editMode
        txtTitle.Visible = Me.editMode

        editorcount += 1

        ' if cselopjuist then we can add deleting component
        Dim deleteComponent As New Infragistics.Win.Misc.UltraButton
        deleteComponent.Text = "-"
        ' The delete button's tag holds the component key and the group, so
        ' btnDeleteComponent_Click knows what to remove and which group it affects.
        deleteComponent.Tag = New DeleteComponentTag(groupDetailDataRow("TAB034_KEYID"), group)
        deleteComponent.Location = New Point(293, nextlabeltop + ((y - 1) * 28) + 1)
        deleteComponent.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        deleteComponent.Size = New Size(20, 20)
        explorerBarContainerControl.Controls.Add(deleteComponent)

        Dim toolTipDeleteComponent As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
        ' componentcount is shown after the Paspoort text to tell blocks with the same Paspoort
        ' apart in the tooltip.
        toolTipDeleteComponent.ToolTipText = String.Format("Component '{0} {1}' verwijderen", groupDetailDataRow("Paspoort").ToString(), componentcount)
        UltraToolTipManager1.SetUltraToolTip(deleteComponent, toolTipDeleteComponent)

        AddHandler deleteComponent.Click, AddressOf btnDeleteComponent_Click
        Me.listComponentAddDeleteControls.Add(deleteComponent)
        deleteComponent.Visible = Me.editMode
        deleteComponent = Nothing

        ' Only the first block gets the add button, keyed on its TBU001_KEYID, so the group has
        ' one add button in total.
        If componentcount = 1 Then
          Dim addComponent As New Infragistics.Win.Misc.UltraButton
          addComponent.Text = "+"
          addComponent.Tag = New AddComponentTag(CType(groupDetailDataRow("TBU001_KEYID"), Integer), group)
          addComponent.Location = New Point(323, nextlabeltop + ((y - 1) * 28) + 1)
          addComponent.Anchor = AnchorStyles.Top Or AnchorStyles.Left
          addComponent.Size = New Size(20, 20)
          explorerBarContainerControl.Controls.Add(addComponent)

          Dim toolTipAddComponent As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
          toolTipAddComponent.ToolTipText = String.Format("Component '{0}' toevoegen", groupDetailDataRow("Paspoort").ToString())
          UltraToolTipManager1.SetUltraToolTip(addComponent, toolTipAddComponent)

          AddHandler addComponent.Click, AddressOf btnAddComponent_Click
          ' Both the add and delete buttons go into listComponentAddDeleteControls, so code that
          ' changes the edit mode can reach them.
          Me.listComponentAddDeleteControls.Add(addComponent)
          addComponent.Visible = Me.editMode
        End If

        ' 26 pixels are kept for the header row, so the first field row starts below the title
        ' editor.
        nextlabeltop += 26

        editorcount += 1

        Dim dtOHP As DataTable = Nothing
        ' Selects the TAB028 rows that have FLD035 'PP' and FLD004 equal to this component's key,
        ' with the unit text from TBU008 and TAB001.FLU002 joined in. CInt makes sure only an
        ' integer is formatted into the SQL.
        Dim selOHPfields As String =
            String.Format("SELECT TAB028.KEYID, TAB028.FLD_OM," &
                          "TAB028.FLD047, TAB028.FLD025, TAB028.FLD007, TAB028.FLD053, TAB028.FLD033," &
                          " TBU008.FLD_OM as EENHEID, TAB028.FLU008, TAB001.FLU002 " &
                          "FROM TAB028 LEFT JOIN TBU008 ON TAB028.FLU008 = TBU008.KEYID LEFT JOIN TAB001 ON TAB028.FLD019 = TAB001.KEYID WHERE TAB028.FLD035 = 'PP' AND TAB028.FLD004 = {0} ORDER BY TAB028.FLD_OM",
                          CInt(groupDetailDataRow("TAB034_KEYID")))

        ' The panel is only built when the query succeeds and returns rows; otherwise pnlDetail
        ' stays Nothing and no space is kept for it.
        If SW.GetDataDB(dtOHP, selOHPfields, "TAB028") AndAlso dtOHP.Rows.Count > 0 Then
          pnlDetail = New Infragistics.Win.Misc.UltraPanel()
          pnlDetail.Name = "Panel" & editorcount
          ' This position is provisional. After every field row the panel is moved below the
          ' block's current rows.
          pnlDetail.Location = New Point(1, nextlabeltop)
          pnlDetail.Size = New Size(group.Container.ClientSize.Width, 28)
          pnlDetail.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
          pnlDetail.StyleSetName = "OHPPanelSAM2"
          pnlDetail.Visible = True
          explorerBarContainerControl.Controls.Add(pnlDetail)

          '-------OHP----Beschrijving--------------------Start jr.--------Interval----Aantal--------Kstn/ehd-----Kstn/keer ---------

          Dim i As Integer = 1

          ' 1. kostenaard:
          labelcount += 1
          lblComponent = New Infragistics.Win.Misc.UltraLabel
          lblComponent.Name = "Label" & labelcount
          lblComponent.Size = New Size(45, 18)
          lblComponent.Text = "OHP"
          lblComponent.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
          lblComponent.Appearance.FontData.Bold = DefaultableBoolean.True
          lblComponent.Location = New Point(3, ((i - 1) * 28) + 4)
          lblComponent.WrapText = False
          pnlDetail.ClientArea.Controls.Add(lblComponent)
          lblComponent.Visible = True
          ' Voeg de addregel button toe bovenaan 
          Dim addOHPComponent As New Infragistics.Win.Misc.UltraButton
          addOHPComponent.Text = "OHP+"
          addOHPComponent.Location = New Point(3, ((i - 1) * 28) + 4)
          addOHPComponent.Anchor = AnchorStyles.Top Or AnchorStyles.Left
          addOHPComponent.Size = New Size(45, 20)
          pnlDetail.ClientArea.Controls.Add(addOHPComponent)

          Dim toolTipAddOHPComponent As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
          toolTipAddOHPComponent.ToolTipText = String.Format("OHP regel aan Component '{0}' toevoegen", groupDetailDataRow("Paspoort").ToString())
          UltraToolTipManager1.SetUltraToolTip(addOHPComponent, toolTipAddOHPComponent)

          addOHPComponent.Visible = False
          addOHPComponent.BringToFront()

          ' 3. Beschrijving (FLD_OM):
          labelcount += 1
          lblComponent = New Infragistics.Win.Misc.UltraLabel
          lblComponent.Name = "Label" & labelcount
          lblComponent.Size = New Size(300, 18)
          lblComponent.Text = "Beschrijving"
          lblComponent.Appearance.FontData.Bold = DefaultableBoolean.True
          lblComponent.Location = New Point(50, ((i - 1) * 28) + 4)
          lblComponent.WrapText = False
          pnlDetail.ClientArea.Controls.Add(lblComponent)
          lblComponent.Visible = True

          ' 4. Start jr.:
          labelcount += 1
          lblComponent = New Infragistics.Win.Misc.UltraLabel
          lblComponent.Name = "Label" & labelcount
          lblComponent.Size = New Size(50, 18)
          lblComponent.Text = "Start Jr."
          lblComponent.Appearance.FontData.Bold = DefaultableBoolean.True
          ' The header x-positions (3, 50, 360, 410, 460, 530, 600) line up with the editors
          ' placed in each data row below.
          lblComponent.Location = New Point(360, ((i - 1) * 28) + 4)
          lblComponent.WrapText = False
          pnlDetail.ClientArea.Controls.Add(lblComponent)
          lblComponent.Visible = True

          ' 5. interval
          labelcount += 1
          lblComponent = New Infragistics.Win.Misc.UltraLabel
          lblComponent.Name = "Label" & labelcount
          lblComponent.Size = New Size(50, 18)
          lblComponent.Text = "Interval"
          lblComponent.Appearance.FontData.Bold = DefaultableBoolean.True
          lblComponent.Location = New Point(410, ((i - 1) * 28) + 4)
          lblComponent.WrapText = False
          pnlDetail.ClientArea.Controls.Add(lblComponent)
          lblComponent.Visible = True

          ' 6.aantal maal
          labelcount += 1
          lblComponent = New Infragistics.Win.Misc.UltraLabel
          lblComponent.Name = "Label" & labelcount
          lblComponent.Size = New Size(60, 18)
          lblComponent.Text = "Aantal"
          lblComponent.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
          lblComponent.Appearance.FontData.Bold = DefaultableBoolean.True
          lblComponent.Location = New Point(460, ((i - 1) * 28) + 4)
          lblComponent.WrapText = False
          pnlDetail.ClientArea.Controls.Add(lblComponent)
          lblComponent.Visible = True

          ' 7.kstn/ehd
          labelcount += 1
          lblComponent = New Infragistics.Win.Misc.UltraLabel
          lblComponent.Name = "Label" & labelcount
          lblComponent.Size = New Size(60, 18)
          lblComponent.Text = "Kstn/ehd"
          lblComponent.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
          lblComponent.Appearance.FontData.Bold = DefaultableBoolean.True
          lblComponent.Location = New Point(530, ((i - 1) * 28) + 4)
          lblComponent.WrapText = False
          pnlDetail.ClientArea.Controls.Add(lblComponent)
          lblComponent.Visible = True

          ' 8.kosten per keer --> we should call it opname  A2016001
          labelcount += 1
          lblComponent = New Infragistics.Win.Misc.UltraLabel
          lblComponent.Name = "Label" & labelcount
          lblComponent.Size = New Size(70, 18)
          lblComponent.Text = "Kstn/keer"
          lblComponent.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
          lblComponent.Appearance.FontData.Bold = DefaultableBoolean.True
          lblComponent.Location = New Point(600, ((i - 1) * 28) + 4)
          lblComponent.WrapText = False
          pnlDetail.ClientArea.Controls.Add(lblComponent)
          lblComponent.Visible = True

          For Each ohpDetailDataRow As DataRow In dtOHP.Rows

            i += 1

            ' 9.delete button voor de regel
            Dim deleteOHPComponent As New Infragistics.Win.Misc.UltraButton
            deleteOHPComponent.Text = "-"
            deleteOHPComponent.Location = New Point(15, ((i - 1) * 28) + 4)
            deleteOHPComponent.Anchor = AnchorStyles.Top Or AnchorStyles.Left
            deleteOHPComponent.Size = New Size(20, 20)
            pnlDetail.ClientArea.Controls.Add(deleteOHPComponent)

            Dim toolTipDeleteOHPComponent As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
            toolTipDeleteOHPComponent.ToolTipText = String.Format("OHP regel verwijderen", groupDetailDataRow("Paspoort").ToString(), componentcount)
            UltraToolTipManager1.SetUltraToolTip(deleteOHPComponent, toolTipDeleteOHPComponent)

            deleteOHPComponent.Visible = False

            deleteOHPComponent = Nothing

            ' 10.Beschrijving
            txtTitle = New Infragistics.Win.UltraWinEditors.UltraTextEditor
            Me.listControls.Add(txtTitle)
            txtTitle.Name = "Text" & editorcount
            txtTitle.Location = New Point(50, ((i - 1) * 28))
            txtTitle.Size = New Size(300, 22)
            txtTitle.Anchor = AnchorStyles.Top Or AnchorStyles.Left
            txtTitle.TabIndex = editorcount
            txtTitle.Value = ohpDetailDataRow("FLD_OM")
            txtTitle.StyleSetName = "ControlObjectEditor"

            ' Every row editor gets a tag with the TAB028 key and the column name, so the single
            ' OHPTextBox_Validated handler knows which field of which record to write.
            txtTitle.Tag = New OHPEditorTag(ohpDetailDataRow("KEYID"), "FLD_OM")

            AddHandler txtTitle.Validated, AddressOf OHPTextBox_Validated '<--Deze functie handelt de validated van elke textbox in de OHP-lijn af
            AddHandler txtTitle.ValueChanged, AddressOf Editor_ValueChanged
            pnlDetail.ClientArea.Controls.Add(txtTitle)
            txtTitle.ReadOnly = Not editMode
            txtTitle.Visible = True

            '11.Start          50
            editorcount += 1
            txtTitle = New Infragistics.Win.UltraWinEditors.UltraTextEditor
            Me.listControls.Add(txtTitle)
            txtTitle.Name = "Text" & editorcount
            txtTitle.Location = New Point(360, ((i - 1) * 28))
            txtTitle.Size = New Size(50, 22)
            txtTitle.Anchor = AnchorStyles.Top Or AnchorStyles.Left
            txtTitle.TabIndex = editorcount
            txtTitle.Value = ohpDetailDataRow("FLD047")
            txtTitle.StyleSetName = "ControlObjectEditor"
            txtTitle.Tag = New OHPEditorTag(ohpDetailDataRow("KEYID"), "FLD047")

            AddHandler txtTitle.Validated, AddressOf OHPTextBox_Validated '<--Deze functie handelt de validated van elke textbox in de OHP-lijn af
            AddHandler txtTitle.ValueChanged, AddressOf Editor_ValueChanged
            pnlDetail.ClientArea.Controls.Add(txtTitle)
            txtTitle.ReadOnly = Not editMode
            txtTitle.Visible = True

            '12.Interval        50
            editorcount += 1
            numOHP = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
            Me.listControls.Add(numOHP)
            numOHP.Name = "Numeric" & editorcount
            ' Interval accepts whole numbers of up to two digits.
            numOHP.MaskInput = "nn"
            numOHP.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
            numOHP.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Integer
            numOHP.Location = New Point(420, ((i - 1) * 28))
            numOHP.Size = New Size(30, 22)
            numOHP.Anchor = AnchorStyles.Top Or AnchorStyles.Left
            numOHP.TabIndex = editorcount
            numOHP.Value = ohpDetailDataRow("FLD025")
            numOHP.Tag = New OHPEditorTag(ohpDetailDataRow("KEYID"), "FLD025")
            numOHP.StyleSetName = "ControlObjectEditor"
            numOHP.ReadOnly = Not editMode
            numOHP.Visible = True
            AddHandler numOHP.Validated, AddressOf OHPTextBox_Validated '<--Deze functie handelt de validated van elke textbox in de OHP-lijn af
            AddHandler numOHP.ValueChanged, AddressOf Editor_ValueChanged
            pnlDetail.ClientArea.Controls.Add(numOHP)

            '13.aantal maal
            editorcount += 1
            numOHP = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
            Me.listControls.Add(numOHP)
            numOHP.Name = "Numeric" & editorcount
            numOHP.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
            numOHP.MaskInput = "nnnnn.nn"
            numOHP.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
            numOHP.Location = New Point(460, ((i - 1) * 28))
            numOHP.Size = New Size(60, 22)
            numOHP.Anchor = AnchorStyles.Top Or AnchorStyles.Left
            numOHP.TabIndex = editorcount
            numOHP.Value = ohpDetailDataRow("FLD007")
            ' This count editor is always read-only, whatever editMode is. Its tag gets a third
            ' argument of True, unlike the other row editors.
            numOHP.Tag = New OHPEditorTag(ohpDetailDataRow("KEYID"), "FLD007", True) '<-- Nieuw veld om bij te houden of het estimation default aangepast blijft
            numOHP.StyleSetName = "ControlObjectEditor"
            numOHP.ReadOnly = True
            numOHP.Visible = True
            AddHandler numOHP.Validated, AddressOf OHPTextBox_Validated '<--Deze functie handelt de validated van elke textbox in de OHP-lijn af
            AddHandler numOHP.ValueChanged, AddressOf Editor_ValueChanged
            pnlDetail.ClientArea.Controls.Add(numOHP)

            '14.€ p.e.        100
            editorcount += 1
            editCurrency = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
            Me.listControls.Add(editCurrency)
            editCurrency.Name = "Currency" & editorcount
            ' The per-unit cost allows 7 digits with 2 decimals. The per-time cost below allows 7
            ' digits with no decimals.
            editCurrency.MaskInput = "{currency:7.2}"
            editCurrency.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
            editCurrency.Location = New Point(530, ((i - 1) * 28))
            editCurrency.Size = New Size(60, 22)
            editCurrency.Anchor = AnchorStyles.Top Or AnchorStyles.Left
            editCurrency.TabIndex = editorcount
            editCurrency.Value = ohpDetailDataRow("FLD053")
            editCurrency.Tag = New OHPEditorTag(ohpDetailDataRow("KEYID"), "FLD053")
            editCurrency.StyleSetName = "ControlObjectEditor"
            editCurrency.ReadOnly = Not editMode
            editCurrency.Visible = True
            AddHandler editCurrency.Validated, AddressOf OHPTextBox_Validated '<--Deze functie handelt de validated van elke textbox in de OHP-lijn af
            AddHandler editCurrency.ValueChanged, AddressOf Editor_ValueChanged
            pnlDetail.ClientArea.Controls.Add(editCurrency)

            '15.Kosten per keer (€)
            editorcount += 1
            editCurrency = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
            Me.listControls.Add(editCurrency)
            editCurrency.Name = "Currency" & editorcount
            editCurrency.MaskInput = "{currency:7.0}"
            editCurrency.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
            editCurrency.Location = New Point(600, ((i - 1) * 28))
            editCurrency.Size = New Size(140, 22)
            editCurrency.Anchor = AnchorStyles.Top Or AnchorStyles.Left
            editCurrency.TabIndex = editorcount
            editCurrency.Value = ohpDetailDataRow("FLD033")
            editCurrency.StyleSetName = "ControlObjectEditor"
            editCurrency.Tag = New OHPEditorTag(ohpDetailDataRow("KEYID"), "FLD033")
            ' The per-time cost is always read-only and gets no handlers, so nothing written here
            ' is sent back.
            editCurrency.ReadOnly = True
            editCurrency.Visible = True
            pnlDetail.ClientArea.Controls.Add(editCurrency)

            ' 2de Kostenaard en eenheid
            editorcount += 1

            Dim tbuItems = New ArrayList

            Dim cmbKostenAardEnEenheid = New Infragistics.Win.UltraWinEditors.UltraComboEditor

            Me.listControls.Add(cmbKostenAardEnEenheid)

            cmbKostenAardEnEenheid.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
            cmbKostenAardEnEenheid.Nullable = True
            ' The unit combo starts hidden, and nothing here makes it visible. It is still
            ' registered in listControls and given its handlers.
            cmbKostenAardEnEenheid.Visible = False
            Dim dtTBU008 As DataTable = Nothing

            ' Choices are loaded only when the row's unit (FLU008) differs from TAB001.FLU002. The
            ' TBU008 query then returns at most those two entries. When the two keys are equal,
            ' the list stays empty, but Value is still set.
            If Not ohpDetailDataRow("FLU008").Equals(ohpDetailDataRow("FLU002")) Then
              If SW.GetDataDB(dtTBU008, String.Format("SELECT * FROM TBU008 WHERE TBU008.KEYID in ({0}, {1})", ohpDetailDataRow("FLU008"), ohpDetailDataRow("FLU002")), "TBU008") Then

                For Each eenheidDataRow As DataRow In dtTBU008.Rows
                  tbuItems.Add(New ValueListItem(eenheidDataRow("KEYID"), eenheidDataRow("FLD_OM")))
                Next
                Dim tbuArray As Object() = tbuItems.ToArray()
                For Each item As ValueListItem In tbuArray
                  cmbKostenAardEnEenheid.Items.Add(item)
                Next item
              End If
            End If

            cmbKostenAardEnEenheid.Name = "Combo" & editorcount
            cmbKostenAardEnEenheid.StyleSetName = "ControlComboEditorInspectionOHPSAM2"
            cmbKostenAardEnEenheid.Location = New Point(750, ((i - 1) * 28))
            cmbKostenAardEnEenheid.Size = New Size(100, 22)
            cmbKostenAardEnEenheid.TabIndex = editorcount

            ' The combo's value is the row's own unit key, matched against the ValueListItem keys
            ' added above.
            cmbKostenAardEnEenheid.Value = ohpDetailDataRow("FLU008")
            cmbKostenAardEnEenheid.Tag = New OHPEditorTag(ohpDetailDataRow("KEYID"), "FLU008")

            AddHandler cmbKostenAardEnEenheid.Validated, AddressOf OHPTextBox_Validated '<--Deze functie handelt de validated van elke textbox in de OHP-lijn af
            AddHandler cmbKostenAardEnEenheid.ValueChanged, AddressOf Editor_ValueChanged
            cmbKostenAardEnEenheid.ReadOnly = Not editMode
            cmbKostenAardEnEenheid.DropDownButtonDisplayStyle = If(IsEditMode, Infragistics.Win.ButtonDisplayStyle.Always, Infragistics.Win.ButtonDisplayStyle.OnMouseEnter)
            pnlDetail.ClientArea.Controls.Add(cmbKostenAardEnEenheid)

            ' The panel height is reset after each row to fit i rows minus a 4-pixel margin; three
            ' data rows give i = 4 and a height of 108. The width leaves the right-hand strip for
            ' the picture box.
            pnlDetail.Size = New Size(group.Container.ClientSize.Width - 225, i * 28 - 4)

          Next
        End If

        Dim btnaddDocument As Infragistics.Win.Misc.UltraButton
        btnaddDocument = New Infragistics.Win.Misc.UltraButton
        listDocumentAddControls.Add(btnaddDocument)

        btnaddDocument.Text = "+"

        ' The tag text "TAB034;" plus the key tells btnAddDocument_Click which table and record
        ' the upload belongs to.
        btnaddDocument.Tag = "TAB034;" & groupDetailDataRow("TAB034_KEYID").ToString
        btnaddDocument.Location = New Point(group.Container.ClientSize.Width - 25, nextlabeltop + ((y - 1) * 28) + 2)
        btnaddDocument.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnaddDocument.Size = New Size(20, 20)
        explorerBarContainerControl.Controls.Add(btnaddDocument)

        Dim tt As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
        tt.ToolTipText = "Document uploaden"
        UltraToolTipManager1.SetUltraToolTip(btnaddDocument, tt)

        AddHandler btnaddDocument.Click, AddressOf btnAddDocument_Click

        ' Starts hidden. It is kept in listDocumentAddControls so other code can show it.
        btnaddDocument.Visible = False

        ' Only a document of DocType "1" stores its TBU012_KEYID in the picture box tag. Without
        ' that key, the box is later hidden instead of loaded.
        If Not IsDBNull(groupDetailDataRow("Document")) Then
          If (groupDetailDataRow("DocType") = "1") Then
            picDocument.Tag = groupDetailDataRow("TBU012_KEYID")
          End If
        End If

        ' always start 'new' group with new tab034_keyid on a new line
        x = 0

        ' Remembering the key lets the next row with the same TAB034_KEYID skip the header and
        ' only add its field.
        keyid = groupDetailDataRow("TAB034_KEYID")

      End If

      ' Every row, including the one that opened the block, adds one field. Fields fill three
      ' columns left to right and wrap to a new line after the third.
      x += 1
      labelcount += 1

      ' Plaats de label onder voorgaande controles
      lblComponent = New Infragistics.Win.Misc.UltraLabel
      lblComponent.Name = "Label" & labelcount
      lblComponent.StyleSetName = "ComponentDetailLabel"
      lblComponent.Size = New Size(80, 18)

      ' Field numbers 1, 2, 3, 4 fall in columns 1, 2, 3 and then column 1 again. Only a column-1
      ' field after the first moves down a row by increasing y, so fields 1 to 3 share row 1 and
      ' field 4 goes to row 2.
      Select Case (x Mod 3)
        Case 1
          lblComponent.Size = New Size(120, 18)
          If x = 1 Then
            lblComponent.Text = groupDetailDataRow("Label").ToString
          Else
            y += 1
            lblComponent.Text = groupDetailDataRow("Label").ToString
          End If
          lblComponent.Location = New Point(0, nextlabeltop + ((y - 1) * 28) + 4)
        Case 2
          lblComponent.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
          lblComponent.Text = groupDetailDataRow("Label").ToString
          lblComponent.Location = New Point(290, nextlabeltop + ((y - 1) * 28) + 4)
        Case Else
          lblComponent.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
          lblComponent.Text = groupDetailDataRow("Label").ToString

          lblComponent.Location = New Point(540, nextlabeltop + ((y - 1) * 28) + 4)
      End Select

      lblComponent.WrapText = False
      explorerBarContainerControl.Controls.Add(lblComponent)
      lblComponent.Visible = True

      ' Toon de bijbehorende controle ( edit-mode )
      Dim location As Point

      ' Each editor is placed 133, 383 or 623 pixels in from the left, 4 pixels above its label's
      ' top, so the taller editor and the label line up.
      Select Case x Mod 3
        Case 1
          location = New Point(133, nextlabeltop + ((y - 1) * 28))
        Case 2
          location = New Point(383, nextlabeltop + ((y - 1) * 28))
        Case Else 'cleaner would be Case 0, here we assume all others than 1 or 2 are 0
          location = New Point(623, nextlabeltop + ((y - 1) * 28))
      End Select

      ' Editor code "5" gives a numeric editor, "2" a one-line text editor, "6" a multiline memo,
      ' and "1" or "3" a TBU009 combo. Any other code gets its label but no editor.
      Select Case groupDetailDataRow("Editor").ToString
        Case "5"       'numeric!
          numOHP = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
          Me.listControls.Add(numOHP)
          With numOHP
            .Name = "Numeric" & editorcount
            .NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
            .MaskInput = "nnnnn.nn"
            .MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
            .Location = location
            .Size = New Size(150, 22)
            .Anchor = AnchorStyles.Top Or AnchorStyles.Left
            .TabIndex = editorcount
            .Value = groupDetailDataRow("NumValue")
            ' When TBU007_KEYID is present, the tag points at the existing value record and adds
            ' the component key and editor type. Otherwise the tag is built from the component
            ' key, TBU008_KEYID and the editor type, for a value that does not exist yet.
            If Not IsDBNull(groupDetailDataRow("TBU007_KEYID")) Then
              .Tag = New ComponentValueBaseEditorTag(groupDetailDataRow("TBU007_KEYID"))
              With CType(.Tag, ComponentValueBaseEditorTag)
                .ObjectDetailId = groupDetailDataRow("TAB034_KEYID")
                .EditorType = 5
              End With
            Else
              .Tag = New ComponentValueBaseEditorTag(groupDetailDataRow("TAB034_KEYID"), groupDetailDataRow("TBU008_KEYID"), 5)
            End If
            .StyleSetName = "ControlObjectEditor"
            explorerBarContainerControl.Controls.Add(numOHP)
            .ReadOnly = Not editMode
            .Visible = True
          End With
          AddHandler numOHP.Validated, AddressOf TextBox_Validated
          AddHandler numOHP.ValueChanged, AddressOf Editor_ValueChanged
        Case "2", "6"
          txtTitle = New Infragistics.Win.UltraWinEditors.UltraTextEditor
          Me.listControls.Add(txtTitle)
          txtTitle.Name = "Text" & editorcount
          txtTitle.Location = location
          txtTitle.TabIndex = editorcount
          If groupDetailDataRow("Editor").ToString = "2" Then
            txtTitle.Value = groupDetailDataRow("FreeValue")
            txtTitle.Size = New Size(150, 22)
          Else
            txtTitle.Value = groupDetailDataRow("MemoValue")
            txtTitle.Multiline = True
            txtTitle.AcceptsReturn = True

            ' The memo stretches to x 773 whatever column it starts in. It is 640 pixels wide in
            ' column 1, 390 in column 2 and 150 in column 3.
            txtTitle.Size = New Size(773 - location.X, 78)

            'for this combination: use the rest of the line;
            'at the first column (x mod 3 = 1, increase x by 2
            'at the second column (x mod 3 = 2, increase x by 1
            'combined with x += 1 for the next field, x will start a new line
            Select Case x Mod 3
              Case 1
                x += 2
              Case 2
                x += 1
            End Select

            ' reserve two extra lines for the memo field
            y += 2

          End If
          ' The tag follows the same existing-or-new rule as the numeric editor, with the editor
          ' code taken from the row.
          If Not IsDBNull(groupDetailDataRow("TBU007_KEYID")) Then
            txtTitle.Tag = New ComponentValueBaseEditorTag(groupDetailDataRow("TBU007_KEYID"))
            With CType(txtTitle.Tag, ComponentValueBaseEditorTag)
              .ObjectDetailId = groupDetailDataRow("TAB034_KEYID")
              .EditorType = CInt(groupDetailDataRow("Editor"))
            End With
          Else
            txtTitle.Tag = New ComponentValueBaseEditorTag(groupDetailDataRow("TAB034_KEYID"), groupDetailDataRow("TBU008_KEYID"), CInt(groupDetailDataRow("Editor")))
          End If

          txtTitle.StyleSetName = "ControlObjectEditor"

          ' textvalidated hier toevoegen
          AddHandler txtTitle.Validated, AddressOf TextBox_Validated
          AddHandler txtTitle.ValueChanged, AddressOf Editor_ValueChanged

          explorerBarContainerControl.Controls.Add(txtTitle)

          txtTitle.ReadOnly = Not editMode

          txtTitle.Visible = True

        Case "1", "3"
          cmbComponent = New Infragistics.Win.UltraWinGrid.UltraCombo
          Me.listControls.Add(cmbComponent)
          cmbComponent.Name = "Combo" & editorcount

          ' compensate indexoffset for later use in code (where editormode changes: we reload the codering tbu009)

          combosLoaded = editorcount

          ' Each combo gets its own band with the same five columns as the TBU009 query. Only
          ' FLD_OM is shown, at 200 pixels wide.
          colKEYID = New Infragistics.Win.UltraWinGrid.UltraGridColumn("KEYID")
          colKEYID.Header.VisiblePosition = 0
          colKEYID.Hidden = True

          colFLD_OM = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLD_OM")
          colFLD_OM.Header.Caption = "Omschrijving"
          colFLD_OM.Header.VisiblePosition = 2
          colFLD_OM.Width = 200

          colFLU001 = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLU001")
          colFLU001.Header.VisiblePosition = 0
          colFLU001.Hidden = True

          colFLU002 = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLU002")
          colFLU002.Header.VisiblePosition = 0
          colFLU002.Hidden = True

          colFLU003 = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FLU003")
          colFLU003.Header.VisiblePosition = 0
          colFLU003.Hidden = True

          tbu009 = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
          tbu009.Columns.AddRange(New Object() {colKEYID,
                                               colFLD_OM,
                                               colFLU001,
                                               colFLU002,
                                               colFLU003})

          tbu009.HeaderVisible = False

          cmbComponent.DisplayLayout.BandsSerializer.Add(tbu009)
          cmbComponent.CheckedListSettings.CheckStateMember = ""

          cmbComponent.Location = location
          cmbComponent.Size = New Size(150, 22)
          cmbComponent.TabIndex = editorcount

          cmbComponent.StyleSetName = "ControlObjectEditor"

          Dim dv As DataView = Nothing
          ' A separate DataView per combo keeps each combo's RowFilter from affecting the others.
          dv = dvm.CreateDataView(dtTBU009)

          ' First only the entries for this field (FLU001) and this component type (FLU002) are
          ' shown. If none match, the general entries for the field with no component type are
          ' shown instead.
          dv.RowFilter = String.Format("FLU001 = {0} AND FLU002 = {1}", groupDetailDataRow("TBU008_KEYID"), groupDetailDataRow("TBU001_KEYID"))
          If dv.Count = 0 Then
            dv.RowFilter = String.Format("FLU002 IS NULL AND FLU001 = {0}", groupDetailDataRow("TBU008_KEYID"))
          End If
          cmbComponent.DataSource = dv

          cmbComponent.ValueMember = "KEYID"
          cmbComponent.DisplayMember = "FLD_OM"
          cmbComponent.AllowNull = DefaultableBoolean.True
          ' een freevalue mag nooit een waarde in de lijst hebben, Free! hoeft verder geen tbu007!
          If groupDetailDataRow("Editor").ToString = "3" Then
            cmbComponent.LimitToList = False
          Else
            cmbComponent.LimitToList = True
            AddHandler cmbComponent.ItemNotInList, AddressOf ComboBox_ItemNotInList
          End If

          If Not IsDBNull(groupDetailDataRow("TBU007_KEYID")) Then
            ' An existing value shows its FreeValue text when that is non-empty, and otherwise the
            ' stored list key in Value. A new value starts empty with DBNull.
            If groupDetailDataRow("FreeValue").ToString.Length = 0 Then
              cmbComponent.Value = groupDetailDataRow("Value")
            Else
              cmbComponent.Value = groupDetailDataRow("FreeValue")
            End If

            cmbComponent.Tag = New ComponentValueBaseEditorTag(groupDetailDataRow("TBU007_KEYID"))
            With CType(cmbComponent.Tag, ComponentValueBaseEditorTag)
              .ObjectDetailId = groupDetailDataRow("TAB034_KEYID")
              .EditorType = CInt(groupDetailDataRow("Editor"))
            End With
          Else
            cmbComponent.Value = DBNull.Value
            cmbComponent.Tag = New ComponentValueBaseEditorTag(groupDetailDataRow("TAB034_KEYID"), groupDetailDataRow("TBU008_KEYID"), CInt(groupDetailDataRow("Editor")))
          End If

          AddHandler cmbComponent.BeforeDropDown, AddressOf comboBox_BeforeDropDown
          AddHandler cmbComponent.Validated, AddressOf ComboBox_Validated
          AddHandler cmbComponent.ValueChanged, AddressOf Editor_ValueChanged

          cmbComponent.Visible = True
          cmbComponent.ReadOnly = Not editMode
          ' In edit mode the drop-down button is always shown. Otherwise it only appears on
          ' mouse-over.
          cmbComponent.DropDownButtonDisplayStyle = If(editMode, Infragistics.Win.ButtonDisplayStyle.Always, Infragistics.Win.ButtonDisplayStyle.OnMouseEnter)
          explorerBarContainerControl.Controls.Add(cmbComponent)
      End Select

      ' After each field, the panel is moved just below the block's current rows and the container
      ' height is grown to cover everything so far. Because this repeats for each row, the last
      ' row's size is the one that stays.
      If (Not pnlDetail Is Nothing) Then
        pnlDetail.Location = New Point(1, nextlabeltop + (y * 28))
        pnlDetail.Appearance.BackColor = Color.Red
        ' For example, nextlabeltop 100, y 2 and a panel 108 high give a container height of 100 +
        ' 56 + 108 = 264.
        group.Container.Size = New Size(group.Container.Size.Width, nextlabeltop + (y * 28) + pnlDetail.Size.Height)
      Else
        group.Container.Size = New Size(group.Container.Size.Width, nextlabeltop + (y * 28))
      End If

    Next

    ' No next header follows the last block, so its panel height is added here to match what the
    ' header branch does.
    If Not pnlDetail Is Nothing Then
      nextlabeltop += pnlDetail.Size.Height
    End If

    If Not picDocument Is Nothing Then
      ' The last picture box is sized like the others, except the end of its block is nextlabeltop
      ' + y * 28, because y * 28 was never added to nextlabeltop for the last block.
      picDocument.Size = New Size(174, (nextlabeltop + (y * 28)) - picDocument.Location.Y - 4)
      If Not picDocument.Tag Is Nothing Then
        'Load document
        Dim filename As String = ""
        If DownloadImage(picDocument.Tag, picDocument.Size, ms, filename) Then
          picDocument.Image = Drawing.Image.FromStream(ms)
          explorerBarContainerControl.Controls.Add(picDocument)
        End If
      Else
        'Clear document
        picDocument.Visible = False
      End If
    End If
    picDocument = Nothing

    ' group.Tag must hold a groupTag. Setting Filled tells other code this group's controls are
    ' built; this is only reached when the TBU009 lookup succeeded.
    CType(group.Tag, groupTag).Filled = True

    watch.Stop()

  End Sub

#End Region

End Class
