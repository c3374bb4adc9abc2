Namespace Extensions
''' <summary>
''' This class contains a number of extension methods to simplify a range of common tasks.  
''' </summary>
''' <remarks></remarks>
<System.Runtime.CompilerServices.Extension()> _
Public Module ObjectExtensions

    ''' <summary>
    ''' Dispose the object if it is disposable and set it to Nothing
    ''' </summary>
    ''' <param name="obj">Object to process</param>
    ''' <remarks></remarks>
    <System.Runtime.CompilerServices.Extension()> _
    Public Sub Clear(ByRef obj As Object)
        ' obj is ByRef, so the caller's variable is set to Nothing. A Nothing obj fails the TypeOf
        ' test and is not disposed.
        If TypeOf obj Is IDisposable Then
            DirectCast(obj, IDisposable).Dispose()
        End If
        obj = Nothing
    End Sub

End Module
End Namespace
