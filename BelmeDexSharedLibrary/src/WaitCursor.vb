''' <summary>
''' Shows the wait cursor through the late-bound parent's cursor property and restores the saved
''' cursor on Dispose, suiting a Using block.
''' </summary>
Public Class WaitCursor
    Implements IDisposable
    Private previousCursor As Windows.Forms.Cursor
    Private parent As Object
    Public Sub New(ByRef parentObject As Object)
        'change the cursor state to WAIT  
        previousCursor = (parentObject.cursor.current)
        parent = parentObject
        parent.cursor.current = Windows.Forms.Cursors.WaitCursor
    End Sub
    Sub Dispose() Implements IDisposable.Dispose
        ' Held per instance, so repeated Dispose calls restore only once.
        Static disposed As Boolean
        Try
            If disposed Then Exit Sub
            disposed = True
            parent.cursor.current = previousCursor
        Catch
        End Try
    End Sub
End Class
