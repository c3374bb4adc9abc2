''' <summary>
''' Builds a panel of downloadable documents grouped by kind. LoadDocuments queries the database and
''' starts a new explorer-bar group whenever the Soort value changes. It then calls addDocument for
''' each visible row, which adds a label, an open button and a context menu to the current group's
''' container. The shared fields row and containerControl carry that layout state between calls. The
''' context-menu handlers and the upload handlers work through the WithEvents field uploadDocuments,
''' creating a Document each time and setting the field back to Nothing when done.
''' </summary>
Public Class DocsForm

    ''' <summary>
    ''' Position of the last document placed in the current group container; LoadDocuments resets it
    ''' to 0 at each new group and addDocument increments it before laying out, so the first
    ''' document uses slot 1.
    ''' </summary>
    Private row As Integer
    ''' <summary>
    ''' Container of the most recently created group; addDocument always adds into this one, and it
    ''' stays Nothing until LoadDocuments creates its first group.
    ''' </summary>
    Private containerControl As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl = Nothing

#Region "Constructors"

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

#End Region

    Public Function GetTitle() As String
        ' Returns whatever caption lblTop currently shows.
        Return lblTop.Text
    End Function

#Region "Functions"

    ''' <summary>
    ''' Rebuilds every group from the query result; rows must arrive sorted by group, because a new
    ''' group is started only when Soort differs from the previous row.
    ''' </summary>
    Public Sub LoadDocuments()
        Dim DT As DataTable = Nothing
        Dim errorText As String = ""
        ' Starts at "-1", a value the CASE expression never returns, so the first qualifying row
        ' always opens a group.
        Dim group As String = "-1"
        Dim bInfoFound As Boolean
        ' Decides whether rows with Classified = "2" are shown in this load; the same check is
        ' repeated per document in addDocument.
        bInfoFound = Main.HasWinAuthorizationFromCache(256, "FRU013")
        Me.UltraExplorerBar1.Groups.Clear()
        ' The RIGHT JOIN keeps TBU013 rows that have no matching TBU012 row, and the ORDER BY on
        ' FLD_AD keeps each Soort value together.
        Dim strSQL = "SELECT TBU013.KEYID, TBU012.KEYID AS DocumentId, TBU012.FLU001 As DocType," &
            " ISNULL(TBU013.FLD_OM, TBU012.FLD_OM) AS Omschrijving, TBU012.FLU002 AS FileName," &
            " TBU012.FLU006 AS Classified, CASE WHEN TBU013.FLD_AD = 1 THEN 'Algemeen' ELSE 'Organisatie' END as Soort" &
            " FROM TBU012 RIGHT JOIN TBU013 ON TBU012.KEYID = TBU013.FLU001" &
            " WHERE TBU013.FLU004 IS NULL AND TBU013.FLU003 IS NULL " &
            "AND TBU013.FLU008 IS NULL AND TBU013.FLU006 IS NULL" &
            " AND TBU013.FLU005 IS NULL AND TBU013.FLU007 IS NULL AND TBU013.FLU009 = '2' ORDER BY TBU013.FLD_AD"
        ' GetDataDB fills DT on success; on failure only errorText is shown and no groups are
        ' built.
        If Main.SW.GetDataDB(DT, strSQL, "TBU013", errorText) Then
            For Each row As DataRow In DT.Rows
                ' Classified "1" rows are always listed, and "2" rows only with the authorization
                ' above; unmatched join rows give an empty string here and are skipped.
                If (bInfoFound And (row.Item("Classified").ToString = "2")) Or (row.Item("Classified").ToString = "1") Then
                    If group <> row.Item("Soort").ToString Then
                        group = row.Item("Soort").ToString
                        ' Me.row is needed because the loop variable row shadows the field inside
                        ' this loop.
                        Me.row = 0
                        Dim container As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
                        container.Location = New System.Drawing.Point(28, 47)
                        container.Size = New System.Drawing.Size(699, 82)
                        Me.UltraExplorerBar1.Controls.Add(container)

                        Dim containerGroup As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
                        containerGroup.Container = container
                        containerGroup.Settings.ContainerHeight = 82
                        containerGroup.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.Panel
                        containerGroup.Text = row.Item("Soort")
                        Me.UltraExplorerBar1.Groups.Add(containerGroup)
                        ' Later documents of this group go into this container until Soort changes
                        ' again.
                        containerControl = container
                    End If
                    addDocument(row.Item("KeyId").ToString, row.Item("DocumentId").ToString, row.Item("Omschrijving").ToString, row.Item("DocType"), row.Item("Classified"))
                End If
            Next
        Else
            MsgBox(errorText)
        End If
        btnAddDocument.Visible = Main.IsMemberOf("Configuration", 0)
    End Sub

    ''' <summary>
    ''' Lays out one document as the next row of the current container; with 33 pixels per row,
    ''' document 3 gets label y = 70, button y = 68 and a container height of 94.
    ''' </summary>
    Private Sub addDocument(id As Integer, docId As Integer, description As String, docType As String, classified As String)
        Dim bDeleteFound, bClassified As Boolean
        bDeleteFound = Main.HasWinAuthorizationFromCache(8, "FRU013")
        bClassified = Main.HasWinAuthorizationFromCache(256, "FRU013")
        row += 1

        Dim label As Infragistics.Win.Misc.UltraLabel = New Infragistics.Win.Misc.UltraLabel()
        label.Size = New System.Drawing.Size(300, 18)
        label.Text = description
        label.StyleSetName = "ControlLabelDocuments"
        ' Worked number: row 1 gives y = 4, row 2 gives y = 37.
        label.Location = New System.Drawing.Point(0, (row - 1) * 33 + 4)
        label.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        label.WrapText = False
        label.Tag = id
        containerControl.Controls.Add(label)
        label.Visible = True

        Dim button As Infragistics.Win.Misc.UltraButton = New Infragistics.Win.Misc.UltraButton()
        Dim btnDescription As Infragistics.Win.Misc.UltraButton = button
        ' Type codes "1", "2", "3" and "5" get their own images; any other code, including the "0"
        ' used for fresh uploads, gets the generic icon.
        Select Case docType
            Case "1"
                btnDescription.Appearance.Image = My.Resources.Image
            Case "2"
                btnDescription.Appearance.Image = My.Resources.Word

            Case "3"
                btnDescription.Appearance.Image = My.Resources.Excel

            Case "5"
                btnDescription.Appearance.Image = My.Resources.Pdf

            Case Else
                btnDescription.Appearance.Image = My.Resources.Others

        End Select
        btnDescription.ImageTransparentColor = Color.White

        Dim ultraToolTipInfo1 As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo()
        ultraToolTipInfo1.ToolTipText = description
        Me.UltraToolTipManager1.SetUltraToolTip(button, ultraToolTipInfo1)

        btnDescription.Text = "Openen"
        ' The "* " prefix marks classified documents, and documentNotClassified removes exactly
        ' these two characters again.
        If classified = "2" Then
            btnDescription.Text = "* " + btnDescription.Text
        End If
        ' The button carries the document id, while the label and menu items carry the TBU013 key,
        ' so open and save-as work on the document and the other actions work on the link record.
        btnDescription.Tag = docId
        btnDescription.Location = New System.Drawing.Point(300, (row - 1) * 33 + 2)
        btnDescription.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        btnDescription.Size = New System.Drawing.Size(150, 25)
        btnDescription.StyleSetName = "ControlButtonDocuments"
        containerControl.Controls.Add(button)
        AddHandler button.Click, AddressOf ButtonDocument_Click
        btnDescription.Visible = True

        button.ContextMenu = New System.Windows.Forms.ContextMenu()
        Dim m As System.Windows.Forms.MenuItem
        ' Rename, delete and the classification items are added only for a positive link key;
        ' "Opslaan als..." is added in every case.
        If id > 0 Then
            m = button.ContextMenu.MenuItems.Add("Naam wijzigen", AddressOf Me.documentRename)
            m.Tag = id
            If bDeleteFound Then
                m = button.ContextMenu.MenuItems.Add("Verwijderen", AddressOf Me.documentDelete)
                m.Tag = id
            End If
            If bClassified Then
                Dim mk As System.Windows.Forms.MenuItem = button.ContextMenu.MenuItems.Add("Markeer als vertrouwlijk", AddressOf Me.documentClassified)
                mk.Tag = id
                ' Only one of the two marking items is visible at a time, and the classified
                ' handlers swap them by the Name values set here.
                mk.Visible = (classified = "1")
                mk.Name = "MarkClassified"

                Dim mn As System.Windows.Forms.MenuItem = button.ContextMenu.MenuItems.Add("Markeer als niet vertrouwlijk", AddressOf Me.documentNotClassified)
                mn.Tag = id
                mn.Visible = (classified = "2")
                mn.Name = "MarkNotClassified"
            End If

            button.ContextMenu.MenuItems.Add(New System.Windows.Forms.MenuItem())
        End If
        m = button.ContextMenu.MenuItems.Add("Opslaan als...", AddressOf Me.documentSaveAs)
        m.Tag = docId


        btnDescription = Nothing
        ' Grows the container to fit all rows placed so far, overriding the fixed height it was
        ' created with.
        containerControl.Size = New System.Drawing.Size(containerControl.Size.Width, ((row - 1) * 33) + 28)
    End Sub

    ''' <summary>
    ''' The sender is the menu item, its parent is the context menu, and SourceControl is the button
    ''' that opened it; these late-bound calls rely on Option Strict being off.
    ''' </summary>
    Private Sub documentDelete(sender As Object, e As System.EventArgs)
        uploadDocuments = New Document(Me.Cursor)
        If uploadDocuments.DeleteFromDocuments(sender.tag) Then
            ' Only the button is hidden; the row's label stays in the container.
            sender.parent.sourcecontrol.visible = False
        End If
        uploadDocuments = Nothing
    End Sub

    Private Sub documentRename(sender As Object, e As EventArgs)
        uploadDocuments = New Document(Me.Cursor)
        ' Finds the label whose Tag matches the menu item's key and passes its current text to
        ' Rename.
        For Each object1 In containerControl.Controls
            If TypeOf object1 Is Infragistics.Win.Misc.UltraLabel Then
                If DirectCast(object1, Control).Tag = sender.tag Then
                    uploadDocuments.Rename(sender.tag, object1.text)
                    Exit For
                End If
            End If
        Next
        uploadDocuments = Nothing
    End Sub

    Private Sub documentClassified(sender As Object, e As EventArgs)
        Dim btn As Infragistics.Win.Misc.UltraButton = sender.parent.SourceControl
        uploadDocuments = New Document(Me.Cursor)
        If uploadDocuments.MarkClassified(sender.tag, True) Then
            btn.Text = "* " + btn.Text
            sender.parent.MenuItems("MarkNotClassified").Visible = True
            sender.parent.MenuItems("MarkClassified").Visible = False
        End If
        uploadDocuments = Nothing
    End Sub

    Private Sub documentNotClassified(sender As Object, e As EventArgs)
        Dim btn As Infragistics.Win.Misc.UltraButton = sender.parent.SourceControl
        uploadDocuments = New Document(Me.Cursor)
        If uploadDocuments.MarkClassified(sender.tag, False) Then
            ' Drops the two-character "* " prefix added when the document was marked.
            btn.Text = btn.Text.Substring(2)
            sender.parent.MenuItems("MarkNotClassified").Visible = False
            sender.parent.MenuItems("MarkClassified").Visible = True
        End If
        uploadDocuments = Nothing
    End Sub


    Private Sub documentSaveAs(sender As Object, e As System.EventArgs)
        Main.DownloadSaveFile(sender.tag)
    End Sub

    Private Sub ButtonDocument_Click(sender As Object, e As EventArgs)
        ' The second argument is True unless Ctrl alone is held; with Ctrl+Shift, ModifierKeys is
        ' not equal to Keys.Control, so it is still True.
        Main.DownloadShowFile(sender.tag, Control.ModifierKeys <> System.Windows.Forms.Keys.Control)
    End Sub

#End Region

#Region "Events"

#Region "Global Events"

#Region "Buttons"

    ''' <summary>
    ''' Assigning a Document here connects the two Handles methods below to it, and setting it to
    ''' Nothing disconnects them.
    ''' </summary>
    Dim WithEvents uploadDocuments As Document

    Private Sub btnAddDocument_Click(sender As Object, e As EventArgs) Handles btnAddDocument.Click
        uploadDocuments = New Document(Me.Cursor)
        uploadDocuments.Title = "Selecteer documenten"
        uploadDocuments.Filter = "Image Files|*.*"
        uploadDocuments.InitialDirectory = "C:\Temp"
        uploadDocuments.MultipleFiles = True
        uploadDocuments.Show()
        uploadDocuments = Nothing
    End Sub

    ''' <summary>
    ''' Links each uploaded document with a new TBU013 record whose FLU009 is "2", the value
    ''' LoadDocuments filters on.
    ''' </summary>
    Private Sub uploadDocuments_DocumentUploaded(sender As Object, document As String, documentId As Integer) Handles uploadDocuments.DocumentUploaded
        Dim errorText As String = ""
        Dim record As BelmeDex.AldeNor.Library.SWRecord = Main.SW.GetRecord("TBU013", "")
        If record.Add Then
            record.PutField("FLU001", documentId)
            record.PutField("FLU002", "1")
            record.PutField("FLU009", "2")
            If record.Save(errorText) Then
                ' With no group built yet there is no container to add to, so the whole list is
                ' reloaded; otherwise the new row is appended to the last group with type "0" and
                ' classification "1".
                If containerControl Is Nothing Then
                    LoadDocuments()
                Else
                    addDocument(record.GetField("KEYID"), documentId, "Nieuw document", "0", "1")
                End If
            End If
        End If
    End Sub

    Private Sub uploadDocuments_AllDocumentsUploaded(documents As Integer) Handles uploadDocuments.AllDocumentsUploaded
        MsgBox(String.Format("Er zijn {0} bestand(en) geupload.", documents))
    End Sub

#End Region

#End Region

#End Region

End Class
