Namespace Data
    ''' <summary>
    ''' Holds one query parameter. name matches a definition parameter, value is the single value or
    ''' range start, and valuetill is the range end. Both values are Object, so they may carry
    ''' dates, strings or definition defaults.
    ''' </summary>
    Public Class QueryParameterValue
        Private _name As String
        Private _value As Object
        Private _valuetill As Object


        Public Property name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property
        Public Property value() As Object
            Get
                Return _value
            End Get
            Set(ByVal valuein As Object)
                _value = valuein
            End Set
        End Property
        ''' <summary>
        ''' Stays Nothing for single-value date parameters built by Query.GetParameters.
        ''' </summary>
        Public Property valuetill() As Object
            Get
                Return _valuetill
            End Get
            Set(ByVal valuein As Object)
                _valuetill = valuein
            End Set
        End Property

        Public Sub New()

        End Sub
    End Class
End Namespace
