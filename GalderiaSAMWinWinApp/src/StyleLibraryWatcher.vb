Imports System.IO

''' <summary>
''' Watches the style library (.isl) that the main window uses and loads it again when the file
''' changes on disk.
''' </summary>
Public Class StyleLibraryWatcher

    Private ReadOnly _owner As Form
    Private _watcher As FileSystemWatcher

    Public Sub New(ByVal owner As Form)
        _owner = owner
    End Sub

    Public Sub UpdateStatus(ByVal fi As FileInfo)
        If _watcher IsNot Nothing Then _watcher.Dispose()
        _watcher = Nothing
        If fi Is Nothing Then Exit Sub
        _watcher = New FileSystemWatcher(fi.DirectoryName, fi.Name)
        AddHandler _watcher.Changed, Sub() _owner.BeginInvoke(Sub() Infragistics.Win.AppStyling.StyleManager.Load(fi.FullName))
        _watcher.EnableRaisingEvents = True
    End Sub

End Class
