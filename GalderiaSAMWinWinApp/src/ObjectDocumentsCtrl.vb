''' <summary>
''' Shows the documents linked to one object as buttons grouped in an explorer bar, and handles
''' opening, saving, renaming, deleting, classifying and uploading them. LoadData clears the
''' previous layout, stores the object key, runs a two-part UNION query and walks the sorted rows.
''' It opens a group whenever Soort changes, adds a label whenever Component changes, and places one
''' button per document, up to five per line. Each button's Tag holds the DocumentId, and its
''' context-menu items hold the link KEYID, which the handlers read back. Uploads go through the
''' WithEvents field uploadDocuments: each uploaded file gets a TBU013 link to the stored key, and
''' the view is rebuilt with LoadData(key) once all files are done, so LoadData must have run first.
''' </summary>
Public Class ObjectDocumentsCtrl

    Private labelsLoaded As Integer
    Private combosLoaded As Integer
    Private containersLoaded As Integer
    Private _controls As New Collection
    Private dataIsLoading As Boolean
    ''' <summary>
    ''' Object key from the latest LoadData call, used both to link uploaded documents and to reload
    ''' the view after uploading.
    ''' </summary>
    Private key As Long

    Public Sub LoadData(ByVal objectKey As Long)

        Dim dt As DataTable = Nothing
        Dim sqlText As String
        Dim sameDocType As String = "-1"
        Dim sameObject As String = "-1"
        Dim objectIndex As Integer
        Dim rowIndex As Integer
        Dim container As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
        Dim _group As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim lastContainer As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl = Nothing
        Dim lbl As Infragistics.Win.Misc.UltraLabel
        Dim uButton As Infragistics.Win.Misc.UltraButton
        Dim ttiDocuments As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
        Dim canDelete As Boolean = False
        Dim canClassify As Boolean = False

        ' canDelete decides whether the delete menu item is added. canClassify decides whether
        ' rows with Classified "2" are shown and whether the classification menu items are added.
        canDelete = Main.HasWinAuthorizationFromCache(8 _
                                                      , "FRU013" _
                                                      )

        canClassify = Main.HasWinAuthorizationFromCache(256 _
                                                        , "FRU013" _
                                                        )

        ' Clearing the groups does not remove their container controls, so the loop below disposes
        ' them, along with the context menus created for their buttons.
        UltraExplorerBar1.Groups.Clear()

        ' Runs backwards because disposing a container removes it from Controls, which would shift
        ' later indexes under a forward loop.
        For i As Integer = UltraExplorerBar1.Controls.Count - 1 To 0 Step -1
            If TypeOf UltraExplorerBar1.Controls(i) Is Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl Then
                For Each child As Control In UltraExplorerBar1.Controls(i).Controls
                    If child.ContextMenu IsNot Nothing Then child.ContextMenu.Dispose()
                Next
                UltraExplorerBar1.Controls(i).Dispose()
            End If
        Next

        ' Uploads attach new links to this key.
        Me.key = objectKey

        ' The first part selects link rows whose TBU013.FLU003, or whose TAB034 FLD001, equals the
        ' object key. The second part reaches documents through TBU007 and returns KEYID 0, which
        ' LoadData uses to withhold rename, delete and classify. The ORDER BY keeps rows with the
        ' same Soort and Component next to each other, which the change detection in the loop
        ' depends on.
        sqlText = "SELECT TBU013.KEYID, TBU012.KEYID AS DocumentId, " & _
                    "TBU012.FLU001 As DocType, " & _
                    "ISNULL(TBU013.FLD_OM, TBU012.FLD_OM) AS Omschrijving, " & _
                    "TBU012.FLU002 AS FileName, " & _
                    "TBU001.FLU003 AS SoortId, " & _
                    "ISNULL(TAB034.FLU001, TBU001.FLU003) As Soort, " & _
                    "ISNULL(TAB034.FLU003, TBU001.FLD_OM) As Component, " & _
                    "TBU001.FLU007 AS TBU001_FLU007, " & _
                    "TBU012.FLU006 AS Classified " & _
                    "FROM TBU001 RIGHT JOIN (TAB034 RIGHT JOIN (TBU012 RIGHT JOIN TBU013 " & _
                    "ON TBU012.KEYID = TBU013.FLU001) ON TAB034.KEYID = TBU013.FLU004) " & _
                    "ON TBU001.KEYID = TAB034.FLU004 WHERE (ISNULL(TBU013.FLU003,0) = {0} OR ISNULL(TAB034.FLD001,0) = {0}) " & _
                    "UNION " & _
                    "SELECT 0 AS KEYID, TBU012.KEYID AS DocumentId, " & _
                    "TBU012.FLU001 AS DocType, " & _
                    "TBU013.FLD_OM AS Omschrijving, " & _
                    "TBU012.FLU002 AS FileName, " & _
                    "TBU001.FLU003 AS SoortId, " & _
                    "ISNULL(TAB034.FLU001, TBU001.FLU003) As Soort, " & _
                    "ISNULL(TAB034.FLU003, TBU001.FLD_OM) As Component, " & _
                    "TBU001.FLU007 AS TBU001_FLU007, " & _
                    "TBU012.FLU006 AS Classified " & _
                    " FROM TBU001 RIGHT JOIN (TBU012 RIGHT JOIN (TAB033 RIGHT JOIN (TAB034 " & _
                    "RIGHT JOIN TBU013 INNER JOIN TBU007 ON (TBU013.FLU005 = TBU007.FLU003) " & _
                    "ON TAB034.KEYID = TBU007.FLU001) ON TAB034.FLD001 = TAB033.KEYID) " & _
                    "ON TBU012.KEYID = TBU013.FLU001) ON TBU001.KEYID = TAB034.FLU004 " & _
                    "WHERE TAB034.FLD001 = {0} " & _
                    "ORDER BY SoortId, Soort, TBU001_FLU007"

        ' If the query fails, no groups are built, but the add button's visibility is still set
        ' below.
        If Main.SW.GetDataDB(dt _
                             , String.Format(sqlText _
                                             , objectKey.ToString _
                                             ) _
                             , "TBU013" _
                             , "" _
                             ) Then

            For Each row As DataRow In dt.Rows

                ' A row is shown if Classified is "1", or if it is "2" and the user may classify.
                ' Any other value, including null (which ToString turns into ""), hides the row.
                If (canClassify And (row("Classified").ToString = "2")) Or row("Classified").ToString = "1" Then

                    ' sameDocType starts at "-1", so the first shown row opens a group. Resetting
                    ' sameObject to "-" makes the first component of every group get its own
                    ' label.
                    If sameDocType <> row("Soort").ToString Then

                        sameDocType = row("Soort").ToString

                        sameObject = "-"
                        objectIndex = 0

                        container = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()

                        ' This size is only a starting value; the height is recomputed after each
                        ' button is placed.
                        container.Location = New System.Drawing.Point(28, 47)
                        container.Size = New System.Drawing.Size(699, 82)

                        UltraExplorerBar1.Controls.Add(container)

                        _group = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
                        _group.Container = container
                        _group.Settings.ContainerHeight = 82
                        _group.Settings.Style = CType(6, Infragistics.Win.UltraWinExplorerBar.GroupStyle)

                        ' A null Soort becomes "" through ToString and gets the general group
                        ' caption. Values other than "1" to "4" are shown as they are.
                        Select Case row("Soort").ToString

                            Case "1" : _group.Text = "Pomp"
                            Case "2" : _group.Text = "Mechanische installatie"
                            Case "3" : _group.Text = "Electrische installatie"
                            Case "4" : _group.Text = "Bouwkundig"
                            Case "" : _group.Text = "Algemene object documenten"
                            Case Else : _group.Text = row("Soort")

                        End Select

                        UltraExplorerBar1.Groups.Add(_group)

                        lastContainer = container

                    End If

                    ' objectIndex is the line number inside the current container. The label sits
                    ' at y = (objectIndex - 1) * 33 + 4, so the third line's label is at y = 70.
                    If sameObject <> row("Component").ToString Then

                        objectIndex += 1
                        sameObject = row("Component").ToString
                        rowIndex = 0

                        lbl = New Infragistics.Win.Misc.UltraLabel()
                        lbl.Size = New System.Drawing.Size(150, 18)
                        lbl.Text = row("Component").ToString
                        lbl.StyleSetName = "ControlLabelDocuments"
                        lbl.Location = New System.Drawing.Point(0, ((objectIndex - 1) * 33) + 4)
                        lbl.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                        lbl.WrapText = False

                        lastContainer.Controls.Add(lbl)
                        lbl.Visible = True

                    End If

                    ' rowIndex is the button column on the current line. When it reaches 6, the
                    ' button moves to column 1 of a new line, so a line holds at most five buttons
                    ' and only a component's first line gets a label.
                    rowIndex += 1

                    If rowIndex = 6 Then

                        rowIndex = 1
                        objectIndex += 1

                    End If

                    uButton = New Infragistics.Win.Misc.UltraButton()

                    With uButton

                        ' DocType values "1", "2", "3" and "5" get a specific icon; every other
                        ' value gets the generic one.
                        Select Case row("DocType")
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

                        .ImageTransparentColor = Color.White

                        ttiDocuments = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
                        ' Without a description, the tooltip is built from FileName by taking its
                        ' last token split on a backslash, then the first token of that split on a
                        ' dot.
                        ttiDocuments.ToolTipText = IIf(IsDBNull(row("Omschrijving")), BelmeDex.Shared.Library.Extensions.StringExtensions.GetFirstToken(BelmeDex.Shared.Library.Extensions.StringExtensions.GetLastToken(row("FileName").ToString, "\"c), "."c), row("Omschrijving"))
                        Me.UltraToolTipManager1.SetUltraToolTip(uButton, ttiDocuments)

                        .Text = IIf(IsDBNull(row("Omschrijving")), BelmeDex.Shared.Library.Extensions.StringExtensions.GetFirstToken(BelmeDex.Shared.Library.Extensions.StringExtensions.GetLastToken(row("FileName").ToString, "\"c), "."c), row("Omschrijving"))

                        ' The "* " prefix marks classified documents. documentNotClassified
                        ' removes exactly these two characters.
                        If row("Classified") = "2" Then .Text = "* " & .Text

                        ' ButtonDocument_Click reads this Tag when the button is clicked.
                        .Tag = row("DocumentId").ToString

                        ' x = 150 + (rowIndex - 1) * 160 leaves the first 150 pixels for the
                        ' label. For example, rowIndex 3 gives x = 470, and the second line gives
                        ' y = 35.
                        .Location = New System.Drawing.Point(150 + ((rowIndex - 1) * 160), ((objectIndex - 1) * 33) + 2)
                        .Anchor = AnchorStyles.Top Or AnchorStyles.Left

                        .Size = New System.Drawing.Size(150, 25)
                        .StyleSetName = "ControlButtonDocuments"

                        lastContainer.Controls.Add(uButton)
                        AddHandler uButton.Click, AddressOf ButtonDocument_Click
                        .Visible = True

                        uButton.ContextMenu = New System.Windows.Forms.ContextMenu

                        ' Only rows from the first query part have a KEYID above 0. Rows from the
                        ' second part get only the save item.
                        If row("KEYID") > 0 Then
                            uButton.ContextMenu.MenuItems.Add("Naam wijzigen", AddressOf Me.documentRename).Tag = row("KEYID")
                            If canDelete Then uButton.ContextMenu.MenuItems.Add("Verwijderen", AddressOf Me.documentDelete).Tag = row("KEYID")

                            If canClassify Then
                                ' Both classification items are added, but only the one matching
                                ' the current state is visible. Their names let the classify
                                ' handlers toggle them without reloading.
                                With uButton.ContextMenu.MenuItems.Add("Markeer als vertrouwlijk", AddressOf Me.documentClassified)
                                    .Tag = row("KEYID")
                                    .Visible = (row("Classified") = "1")
                                    .Name = "MarkClassified"
                                End With
                                With uButton.ContextMenu.MenuItems.Add("Markeer als niet vertrouwlijk", AddressOf Me.documentNotClassified)
                                    .Tag = row("KEYID")
                                    .Visible = (row("Classified") = "2")
                                    .Name = "MarkNotClassified"
                                End With

                            End If

                            uButton.ContextMenu.MenuItems.Add("-")

                        End If

                        uButton.ContextMenu.MenuItems.Add("Opslaan als...", AddressOf Me.documentSaveAs).Tag = row("DocumentId")

                    End With

                    ' Runs after every button, so the container ends up tall enough for its last
                    ' line. For example, two lines give a height of 61.
                    lastContainer.Size = New Size(lastContainer.Size.Width, ((objectIndex - 1) * 33) + 28)

                End If

            Next

        End If

        ' Set on every load, whatever the query returned.
        btnAddDocument.Visible = Main.HasWinAuthorizationFromCache(4 _
                                                                   , "FRU013" _
                                                                   )

    End Sub

    ''' <summary>
    ''' The sender is the menu item, whose Tag is the link KEYID. On success, only the source button
    ''' is hidden; the layout is not rebuilt. The late-bound member access requires Option Strict
    ''' Off.
    ''' </summary>
    Private Sub documentDelete(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.uploadDocuments = New Document(Me.Cursor)
        If uploadDocuments.DeleteFromDocuments(sender.tag) Then sender.parent.sourcecontrol.visible = False
        uploadDocuments = Nothing

    End Sub

    ''' <summary>
    ''' Passes the link KEYID and the button's current text to Document.Rename; the control is not
    ''' updated or reloaded here.
    ''' </summary>
    Private Sub documentRename(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.uploadDocuments = New Document(Me.Cursor)
        uploadDocuments.Rename(sender.tag, sender.parent.sourcecontrol.text)
        uploadDocuments = Nothing

    End Sub

    ''' <summary>
    ''' The SourceControl of the item's parent menu is the button that opened it. On success, the
    ''' button text and the two menu items are updated in place to match the new state.
    ''' </summary>
    Private Sub documentClassified(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim uButton As Infragistics.Win.Misc.UltraButton = CType(CType(sender, System.Windows.Forms.MenuItem).Parent, System.Windows.Forms.ContextMenu).SourceControl
        Me.uploadDocuments = New Document(Me.Cursor)
        If uploadDocuments.MarkClassified(sender.tag, True) Then
            uButton.Text = "* " & uButton.Text
            CType(sender, System.Windows.Forms.MenuItem).Parent.MenuItems("MarkNotClassified").Visible = True
            CType(sender, System.Windows.Forms.MenuItem).Parent.MenuItems("MarkClassified").Visible = False
        End If

        uploadDocuments = Nothing

    End Sub

    ''' <summary>
    ''' Substring(2) removes the "* " prefix added in LoadData or documentClassified, and the item
    ''' visibility is swapped back.
    ''' </summary>
    Private Sub documentNotClassified(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim uButton As Infragistics.Win.Misc.UltraButton = CType(CType(sender, System.Windows.Forms.MenuItem).Parent, System.Windows.Forms.ContextMenu).SourceControl
        Me.uploadDocuments = New Document(Me.Cursor)
        If uploadDocuments.MarkClassified(sender.tag, False) Then
            uButton.Text = uButton.Text.Substring(2)
            CType(sender, System.Windows.Forms.MenuItem).Parent.MenuItems("MarkNotClassified").Visible = False
            CType(sender, System.Windows.Forms.MenuItem).Parent.MenuItems("MarkClassified").Visible = True
        End If

        uploadDocuments = Nothing

    End Sub

    ''' <summary>
    ''' The Tag set in LoadData holds the DocumentId, not the link KEYID.
    ''' </summary>
    Private Sub documentSaveAs(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Main.DownloadSaveFile(sender.tag)
    End Sub

    ''' <summary>
    ''' Holding Ctrl while clicking passes False as the second argument; a plain click passes True.
    ''' </summary>
    Private Sub ButtonDocument_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Main.DownloadShowFile(sender.tag, Not (Control.ModifierKeys = Keys.Control))


    End Sub

#Region "Upload documents"

    ''' <summary>
    ''' Each action creates a new Document in this field and sets it back to Nothing afterwards. The
    ''' handlers below receive events only while the field references an instance.
    ''' </summary>
    Private WithEvents uploadDocuments As Document

    ''' <summary>
    ''' Allows several files to be selected; the filter matches every file despite its label.
    ''' </summary>
    Private Sub btnAddDocument_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddDocument.Click

        Me.uploadDocuments = New Document(Me.Cursor)

        uploadDocuments.Title = "Selecteer documenten"
        uploadDocuments.Filter = "Image Files|*.*"
        uploadDocuments.InitialDirectory = "C:\Temp"
        uploadDocuments.MultipleFiles = True

        uploadDocuments.Show()

        Me.uploadDocuments = Nothing

    End Sub

    ''' <summary>
    ''' Adds a TBU013 record linking documentId to the stored key through FLU003, the column the
    ''' first query part matches on. FLU004 is left unset, so on reload the link's Soort is null and
    ''' it appears in the general group. If Add fails, no record is written.
    ''' </summary>
    Private Sub uploadDocuments_DocumentUploaded(ByVal sender As Object, ByVal document As String, ByVal documentId As Integer) Handles uploadDocuments.DocumentUploaded

        Dim record As BelmeDex.AldeNor.Library.SWRecord
        Dim message As String = ""

        record = Main.SW.GetRecord("TBU013", "")

        If record.Add() Then

            record.PutField("FLU001", documentId)
            record.PutField("FLU002", "1")
            record.PutField("FLU003", Me.key)
            record.Save(message)

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the whole view so that the new links appear.
    ''' </summary>
    Private Sub uploadDocuments_AllDocumentsUploaded(ByVal documents As Integer) Handles uploadDocuments.AllDocumentsUploaded

        MsgBox(String.Format("Er zijn {0} bestand(en) geupload.", documents))

        Me.LoadData(Me.key)

    End Sub

    ''' <summary>
    ''' The error text is used as a format string, with the document name filling {0}.
    ''' </summary>
    Private Sub uploadDocuments_ErrorDuringUploading(ByVal [error] As String, ByVal document As String) Handles uploadDocuments.ErrorDuringUploading

        MsgBox(String.Format([error], document), MsgBoxStyle.Information)

    End Sub

#End Region

End Class
