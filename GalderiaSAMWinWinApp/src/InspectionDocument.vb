Option Strict On
Option Explicit On


Public Class InspectionDocument
    Inherits baseModelDocument

    ''' <summary>
    ''' Every InspectionDocument hands the same fixed code to baseModelDocument.
    ''' </summary>
    Public Sub New()
        MyBase.New("FLU006")
    End Sub
End Class
