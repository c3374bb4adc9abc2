' Common base for asset parts: stores the given id and parent, carries a display label, and finds
' the owning AssetModel through the parent chain.
Namespace Models.Asset

    Public MustInherit Class AssetBaseElement
        Inherits BaseModel.baseModel

#Region "Private Data"
        Private _labelText As String
#End Region

#Region "Constructors"
        Public Sub New(ByRef parent As Object, ByVal Id As Object)
            Me._id = Id
            Me._parent = parent
        End Sub
#End Region

#Region "Public properties"
        ''' <summary>
        ''' Returns the parent when it is an AssetModel; otherwise asks the parent for its Asset
        ''' late-bound, recursing upward, and yields Nothing on any failure.
        ''' </summary>
        Public Function Asset() As AssetModel
            If TypeOf Me._parent Is AssetModel Then
                Return CType(Me._parent, AssetModel)
            Else
                Try
                    Return CType(Me._parent.Asset, AssetModel)
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Function

        Public Property LabelText() As String
            Get
                Return Me._labelText
            End Get
            Set(ByVal value As String)
                Me._labelText = value
            End Set
        End Property

#End Region


    End Class

End Namespace
