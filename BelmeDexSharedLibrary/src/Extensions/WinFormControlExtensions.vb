Imports System.Runtime.CompilerServices
Namespace Extensions
''' <summary>
''' This class contains a number of extension methods to simplify a range of common tasks.  
''' </summary>
''' <remarks></remarks>
<Extension()> _
Public Module WinFormControlExtensions
    ''' <summary>
    ''' Return the Control with the desired name found anywhere in the collection
    ''' </summary>
    ''' <param name="parentControl">The Container Control where to look for</param>
    ''' <param name="Name">The name of the Control</param>
    ''' <returns>A Winforms Control</returns>
    ''' <remarks></remarks>
    <Extension()> _
    Public Function GetControlByName(ByRef parentControl As Windows.Forms.Control, ByVal Name As String) _
        As Windows.Forms.Control
        Dim _c As Windows.Forms.Control = Nothing
        Dim i As Integer = 0
        ' Depth-first search: each child is checked by name, then its own children, before the
        ' next sibling. The loop stops at the first match and returns Nothing when there is none.
        While _c Is Nothing AndAlso (i < parentControl.Controls.Count)
            If parentControl.Controls(i).Name = Name Then
                _c = parentControl.Controls(i)
            ElseIf parentControl.Controls(i).Controls.Count > 0 Then
                _c = parentControl.Controls(i).GetControlByName(Name)
            End If
            i += 1
        End While
        Return _c
    End Function
End Module
End Namespace
