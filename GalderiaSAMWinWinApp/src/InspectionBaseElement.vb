Option Explicit On

Public MustInherit Class InspectionBaseElement
    Inherits baseModel

    Private _labelText As String
    Private _toolTipText As String

    ''' <summary>
    ''' Id is typed Object, so groups can pass string ids while components pass integers; both are
    ''' kept in the shared base field.
    ''' </summary>
    Public Sub New(ByRef parent As Object, ByVal Id As Object)
        _id = Id
        _parent = parent
    End Sub

    ''' <summary>
    ''' Finds the owning inspection by walking up: the parent itself if it is an InspectionModel,
    ''' otherwise a late-bound call to the parent's own Inspection, which can recurse through
    ''' several levels. Any failure along the way yields Nothing.
    ''' </summary>
    Public Function Inspection() As InspectionModel
        If TypeOf _parent Is InspectionModel Then
            Return CType(_parent, InspectionModel)
        Else
            Try
                Return CType(_parent.Inspection, InspectionModel)
            Catch ex As Exception
                Return Nothing
            End Try
        End If
    End Function

    Public Property LabelText() As String
        Get
            Return _labelText
        End Get
        Set(ByVal value As String)
            _labelText = value
        End Set
    End Property

    Public Property ToolTipText() As String
        Get
            Return _toolTipText
        End Get
        Set(ByVal value As String)
            _toolTipText = value
        End Set
    End Property

End Class
