' Packs a list of files into a DotNetZip archive, and extracts archives either to a folder or, by
' entry index, into a stream. Folder extraction skips entries that IsInsideFolder places outside
' the target and restores each file's write time.
Imports Ionic.Zip
Imports System.IO

Public Class PkZip
    ''' <summary>
    ''' An empty list still saves an archive with no entries.
    ''' </summary>
    Public Shared Sub Zip(ByVal zipFileName As String, ByVal sourceFiles As List(Of String))
        Dim archive As New ZipFile
        For Each sourceFile As String In sourceFiles
            archive.AddFile(sourceFile) '2nd param here can either be a directory where you want your file to go (always use forward slashes)
        Next
        archive.Save(zipFileName)
    End Sub

    Public Shared Sub Unzip(ByVal zipFileName As String, ByVal destinationPath As String)
        Using archive As ZipFile = ZipFile.Read(zipFileName)
            Dim destinationFolder As String = ""
            Dim filename As String = ""
            Dim lastWrite As DateTime
            Dim m_defaultDateTime As New DateTime(1970, 1, 1)
            Dim fileDest As String

            For Each zipItem As ZipEntry In archive
                If zipItem.IsDirectory = True Then
                    Continue For
                End If
                filename = zipItem.FileName
                ' Timestamp is taken as milliseconds after 1970-01-01. That base has unspecified
                ' kind, so ToLocalTime treats it as UTC: 3,600,000 becomes 01:00 UTC shown in
                ' local time.
                lastWrite = m_defaultDateTime.AddMilliseconds(zipItem.Timestamp): lastWrite = lastWrite.ToLocalTime()

                destinationFolder = Path.Combine(destinationPath, Path.GetDirectoryName(filename))
                ' An entry such as ../x.txt resolves outside destinationPath and is skipped rather
                ' than written.
                If Not IsInsideFolder(destinationPath, destinationFolder) OrElse
                   Not IsInsideFolder(destinationPath, Path.Combine(destinationFolder, filename)) Then
                    Continue For
                End If
                If Not Directory.Exists(destinationFolder) Then Directory.CreateDirectory(destinationFolder)

                fileDest = Path.Combine(destinationFolder, Path.GetFileName(filename))
                ' Extract writes under destinationPath using the entry's own relative path. That
                ' is the same file fileDest names, so the timestamp lands on the extracted file.
                zipItem.Extract(destinationPath, ExtractExistingFileAction.OverwriteSilently)
                File.SetLastWriteTime(fileDest, lastWrite)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Both paths are made absolute and given a trailing separator. So C:\database\ fails against
    ''' root C:\data\, while the root itself passes. An empty base means the current directory.
    ''' </summary>
    Private Shared Function IsInsideFolder(ByVal basePath As String, ByVal candidate As String) As Boolean
        Dim separator As String = Path.DirectorySeparatorChar.ToString()
        Dim root As String = Path.GetFullPath(If(String.IsNullOrEmpty(basePath), ".", basePath))
        If Not root.EndsWith(separator) Then root &= separator
        Dim full As String = Path.GetFullPath(candidate)
        If Not full.EndsWith(separator) Then full &= separator
        Return full.StartsWith(root, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' An index past the last entry yields Nothing, whose IsDirectory access throws. That and any
    ''' other exception set error, and the function falls through to return False. A directory entry
    ''' returns True with nothing written.
    ''' </summary>
    Public Shared Function Unzip(ByVal zipFileName As String, ByRef stream As Stream, ByVal entry As Integer, Optional ByRef [error] As String = "") As Boolean

        Try
            Using archive As ZipFile = ZipFile.Read(zipFileName)
                Dim zipItem As ZipEntry = archive.Entries.ElementAtOrDefault(entry)
                If (Not zipItem.IsDirectory) Then
                    zipItem.Extract(stream)
                End If
            End Using
            Return True
        Catch ex As Exception
            [error] = ex.Message
        End Try
    End Function
End Class
