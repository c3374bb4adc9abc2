' Lets a user pick files in a file-open dialog, sends each file's bytes to the server through
' SWLongActions.UploadDocument, and then creates or updates a TBU012 record that describes the
' stored file. It can also delete a TBU013 record, and rename or flag the TBU012 record that a
' TBU013 row points to. Show drives the upload path: for each chosen file it calls uploadDocument,
' which calls uploadFile first and writes the record only if that upload succeeded. Upload results
' reach the caller through the three events. Delete, rename and classify report through their
' return values and message boxes.
Imports Galderia.SAM.Events
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions
Imports BelmeDex.AldeNor.Library
Imports System.Windows.Forms
Imports System.IO

Public Class Document
    Public Tag As Object
    ''' <summary>
    ''' Filter, Title, MultipleFiles and InitialDirectory are copied into the dialog only when Show
    ''' runs, so set them before calling it.
    ''' </summary>
    Public Filter As String = "All Files|*.*"
    Public Title As String = "Uploaden document"
    Public MultipleFiles As Boolean
    Public InitialDirectory As String = "C:\"
    ''' <summary>
    ''' The constructor copies the caller's cursor reference into this field. Reassigning the field
    ''' later in Show does not change the caller's variable; the visible cursor changes only through
    ''' Cursor.Current.
    ''' </summary>
    Private _cursor As Cursor

    ''' <summary>
    ''' DocumentUploaded fires once per stored file with its record key, AllDocumentsUploaded fires
    ''' once with the success count, and ErrorDuringUploading carries a message and the full path.
    ''' </summary>
    Event DocumentUploaded(ByVal sender As Object, ByVal document As String, ByVal documentId As Integer)
    Event AllDocumentsUploaded(ByVal documents As Integer)
    Event ErrorDuringUploading(ByVal [error] As String, ByVal document As String)

    Public Sub New(ByRef cursor As System.Windows.Forms.Cursor)
        _cursor = cursor
    End Sub
    ''' <summary>
    ''' Returns True only when the user confirms and the TBU013 delete succeeds. Answering No
    ''' returns the default False without touching the database, and a failed delete shows the error
    ''' text.
    ''' </summary>
    Public Function DeleteFromDocuments(ByVal lDocId As Integer) As Boolean
        Dim sError As String = "", ds As DataSet
        Dim swRecordTBU013 As SWRecord, sCon As String = ""

        If MsgBox(String.Format("Weet u zeker dat het document wil verwijderen?"), MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            'Delete document
            swRecordTBU013 = SW.GetRecord("TBU013")
            If Not swRecordTBU013.Delete(lDocId, sError) Then
                MsgBox(sError)
            Else
                DeleteFromDocuments = True
            End If
        End If
    End Function
    ''' <summary>
    ''' The InputBox is prefilled with the current name, and a blank answer leaves everything
    ''' unchanged and returns False. The caller's name is overwritten only after the save succeeds;
    ''' every other path returns False by default.
    ''' </summary>
    Public Function Rename(ByVal lDocId As Integer, ByRef name As String) As Boolean
        Dim s As String = "", dr As System.Data.DataRow = Nothing, sCon As String = ""
        Dim swRecordTBU012 As SWRecord
        s = InputBox("Nieuwe naam", "Document hernoemen", name)

        If s.Length > 0 Then
            ' FLU001 of the TBU013 row holds the key of the TBU012 record to change. Rows with a
            ' null FLU001 are excluded, so a missing link ends in False.
            If SW.GetDataDB(dr, "SELECT FLU001 FROM TBU013 WHERE not FLU001 is null and KEYID = " & lDocId, "TBU013") Then
                swRecordTBU012 = SW.GetRecord("TBU012")
                If swRecordTBU012.Load(dr.Item("FLU001")) Then
                    swRecordTBU012.PutField("FLD_OM", s)

                    If swRecordTBU012.Save(sCon) Then
                        name = s
                        Return True
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Uses the same TBU013-to-TBU012 lookup as Rename. Classified is only read here, never
    ''' changed.
    ''' </summary>
    Public Function MarkClassified(ByVal lDocId As Integer, ByRef Classified As Boolean) As Boolean
        Dim sCon As String = ""
        Dim swRecordTBU012 As SWRecord
        Dim dr As System.Data.DataRow = Nothing

        If SW.GetDataDB(dr, "SELECT FLU001 FROM TBU013 WHERE not FLU001 is null and KEYID = " & lDocId, "TBU013") Then
            swRecordTBU012 = SW.GetRecord("TBU012")
            If swRecordTBU012.Load(dr.Item("FLU001")) Then
                ' FLU006 is written as "2" when Classified is True and "1" when it is False.
                swRecordTBU012.PutField("FLU006", IIf(Classified, "2", "1"))  'Vertouwelijk opslaan

                If swRecordTBU012.Save(sCon) Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function
    Public Sub Show() 'SAM: Show the uploaded documents file open dialog (possible to define the initialdirectory: the org structure of the project)
        Dim dialog As New OpenFileDialog, documentId As Integer, saveId As Integer
        dialog.Title = Title
        dialog.Filter = Filter
        dialog.FileName = ""
        ' Any exception from setting the start folder is swallowed, so the dialog still opens with
        ' its own default folder.
        Try
            dialog.InitialDirectory = InitialDirectory
        Catch
        End Try
        dialog.Multiselect = MultipleFiles
        ' The dialog result is not checked; a blank entry in FileNames ends the loop instead.
        dialog.ShowDialog()
        Dim counter As Integer

        _cursor = Cursors.WaitCursor
        Cursor.Current = _cursor

        For Each fileName As String In dialog.FileNames
            If fileName = "" Then Exit For
            ' Resetting to 0 gives each file a fresh id. Whether uploadDocument adds or updates
            ' depends on what the upload call writes back into it.
            saveId = 0
            If uploadDocument(fileName, saveId) Then
                RaiseEvent DocumentUploaded(Me, fileName, saveId)
                counter = counter + 1
            End If
        Next

        _cursor = Cursors.Default
        Cursor.Current = _cursor

        ' For example, three files picked with one failure raises AllDocumentsUploaded(2). When
        ' nothing succeeds, no summary event fires.
        If counter > 0 Then
            RaiseEvent AllDocumentsUploaded(counter)
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when both the file upload and the record save succeed. In the add path,
    ''' documentId comes back as the new record's KEYID.
    ''' </summary>
    Private Function uploadDocument(ByVal fileName As String, ByRef documentId As Integer) As Boolean
        Dim docTypeId As Integer

        Dim savedAs As String = "", error_ As String = ""
        Dim sCon As String = ""
        'Upload file
        If uploadFile(fileName, documentId, savedAs, error_) Then
            Dim swRecordTBU012 As SWRecord = SW.GetRecord("TBU012")
            Dim fileType As String = ""
            If documentId = 0 Then
                'add
                If swRecordTBU012.Add() Then
                    ' The type code comes from the text after the last dot, in upper case. For
                    ' example, "C:\a\Report.final.pdf" gives "PDF" and stores "5", and any
                    ' unlisted extension stores "7".
                    fileType = fileName.GetLastToken("."c).ToUpper

                    Select Case fileType
                        Case "JPG", "BMP", "PNG", "JPEG"
                            swRecordTBU012.PutField("FLU001", "1") 'actor Stg Img Tek
                        Case "DOC", "DOCX"
                            swRecordTBU012.PutField("FLU001", "2") 'actor Wrd Doc
                        Case "XLS", "XLSX"
                            swRecordTBU012.PutField("FLU001", "3") 'actor Xls Sht
                        Case "PPT", "PPTX"
                            swRecordTBU012.PutField("FLU001", "4") 'actor "Ppt Pre"
                        Case "PDF"
                            swRecordTBU012.PutField("FLU001", "5") 'actor PDF
                        Case "TIF", "TIFF"
                            swRecordTBU012.PutField("FLU001", "6") 'actor "Tif Tif File"
                        Case Else
                            swRecordTBU012.PutField("FLU001", "7") 'actor weet ik niet
                    End Select
                    ' The description is the part after the last backslash, for example
                    ' "Report.final.pdf".
                    swRecordTBU012.PutField("FLD_OM", fileName.GetLastToken("\"c)) 'omschrijving
                    ' FLU002 keeps the server-side name returned by the upload. The update path
                    ' below does not rewrite it.
                    swRecordTBU012.PutField("FLU002", savedAs) 'filename
                    swRecordTBU012.PutField("FLU003", fileName) 'filename

                    If Not swRecordTBU012.Save(sCon) Then
                        RaiseEvent ErrorDuringUploading(sCon, fileName)
                    Else
                        documentId = swRecordTBU012.GetField("KEYID")
                        Return True
                    End If
                Else
                    RaiseEvent ErrorDuringUploading("Het document kon niet worden toegevoegd.", fileName)
                End If
            Else
                'update
                If swRecordTBU012.Load(documentId) Then
                    fileType = fileName.GetLastToken("."c).ToUpper
                    Select Case fileType
                        Case "JPG", "BMP", "PNG", "JPEG"
                            swRecordTBU012.PutField("FLU001", "1") 'actor Stg Img Tek
                        Case "DOC", "DOCX"
                            swRecordTBU012.PutField("FLU001", "2") 'actor Wrd Doc
                        Case "XLS", "XLSX"
                            swRecordTBU012.PutField("FLU001", "3") 'actor Xls Sht
                        Case "PPT", "PPTX"
                            swRecordTBU012.PutField("FLU001", "4") 'actor "Ppt Pre"
                        Case "PDF"
                            swRecordTBU012.PutField("FLU001", "5") 'actor PDF
                        Case "TIF", "TIFF"
                            swRecordTBU012.PutField("FLU001", "6") 'actor "Tif Tif File"
                        Case Else
                            swRecordTBU012.PutField("FLU001", "7") 'actor weet ik niet
                    End Select
                    swRecordTBU012.PutField("FLD_OM", fileName.GetLastToken("\"c)) 'omschrijving uit TBU012
                    swRecordTBU012.PutField("FLU003", fileName) 'filename uit TBU012

                    If Not swRecordTBU012.Save(sCon) Then
                        RaiseEvent ErrorDuringUploading(sCon, fileName)
                    Else
                        Return True
                    End If
                Else
                    RaiseEvent ErrorDuringUploading("Het document kon niet worden toegevoegd.", fileName)
                End If
            End If
        End If


    End Function
    ''' <summary>
    ''' Returns True only when SWLongActions.UploadDocument succeeds. Every failure, including any
    ''' exception, is raised as ErrorDuringUploading and returns False.
    ''' </summary>
    Private Function uploadFile(ByVal filename As String, ByRef documentId As Integer, ByRef savedAs As String, Optional ByRef [error] As String = "") As Boolean
        Try
            Dim name As String = IO.Path.GetFileName(filename)
            Dim file As IO.FileInfo = New IO.FileInfo(filename)

            ' Only the exact ".JPG" extension, in any case, takes the resize path; ".JPEG" files
            ' are read like any other file.
            If file.Extension.ToUpper = ".JPG" Then
                Dim imgProp As ImageProperties = New ImageProperties(filename)
                If Not SWLongActions.UploadDocument(imgProp.resize4Upload(10, 500).ToArray, name, documentId, savedAs, [error]) Then
                    RaiseEvent ErrorDuringUploading([error], filename)
                Else
                    Return True
                End If
            Else
                Dim size As Long = file.Length
                ' The size limit is in decimal megabytes: 9,999,999 bytes gives 9.999999 and is
                ' uploaded, while 10,000,000 bytes gives 10 and is rejected.
                If Convert.ToDouble(file.Length / 1000000) < 10 Then
                    Dim stream As New FileStream(filename, FileMode.Open, FileAccess.Read)
                    Dim binaryReader As New BinaryReader(stream)

                    ' The whole file is read into memory in one call. The size check above keeps
                    ' the length well inside the Integer range that CInt needs.
                    Dim bytes As Byte() = binaryReader.ReadBytes(CInt(size))
                    binaryReader.Close()

                    If Not SWLongActions.UploadDocument(bytes, name, documentId, savedAs, [error]) Then
                        RaiseEvent ErrorDuringUploading([error], filename)
                    Else
                        Return True
                    End If

                    stream.Close()
                    stream.Dispose()
                Else
                    RaiseEvent ErrorDuringUploading("Bestanden die groter zijn dan 10MB kunnen niet worden geüpload in SAM. Probeer de bestanden te comprimeren of neem contact op met SAM Support.", filename)
                End If

            End If
        Catch e As Exception
            RaiseEvent ErrorDuringUploading(e.Message.ToString, filename)
        End Try
    End Function
End Class
