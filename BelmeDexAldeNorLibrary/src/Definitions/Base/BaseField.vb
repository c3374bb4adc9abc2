' Holds the description of one data field: its storage and display names, data type and length, an
' optional relation table with filter, display flags, labels, mask, default value, password
' character, tooltip and a list of choice items. Each value is a plain get/set pair over a private
' field with no validation, so any value is stored as given, including Nothing or a negative
' length. The choice list is created once in the constructor and exposed read-only, so callers add
' items to it rather than assign a new list.
Option Strict On
Namespace Definitions.Base
Public Class BaseField

#Region "Private properties"

    ''' <summary>
    ''' Protected so derived classes can reach the same list that ListItems returns by default.
    ''' </summary>
    Protected _listItems As List(Of BaseListItem)
    Private _FieldName As String
    Private _Name As String
    Private _DataType As FieldTypeEnum
    Private _Length As Integer
    Private _Relation As String
    Private _RelationFilter As String
    ''' <summary>
    ''' Fields start visible. FormLabel and AfterLabel start as empty strings, while the other
    ''' string fields start as Nothing, so readers must handle both.
    ''' </summary>
    Private _Visible As Boolean = True
    Private _ReadOnly As Boolean
    Private _Required As Boolean
    Private _FormLabel As String = ""
    Private _GridLabel As String
    Private _AfterLabel As String = ""
    Private _Mask As String
    Private _DefaultValue As Object
    Private _PasswordChar As Char
    Private _Tooltip As String
#End Region

#Region "Public properties"
    ''' <summary>
    ''' Creates the choice list up front so ListItems never returns Nothing for a field built
    ''' through this constructor.
    ''' </summary>
    Public Sub New()
        _listItems = New List(Of BaseListItem)
    End Sub

    Public Property FieldName() As String
        Get
            Return _FieldName
        End Get
        Set(ByVal value As String)
            _FieldName = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Property DataType() As FieldTypeEnum
        Get
            Return _DataType
        End Get
        Set(ByVal value As FieldTypeEnum)
            _DataType = value
        End Set
    End Property

    Public Property Length() As Integer
        Get
            Return _Length
        End Get
        Set(ByVal value As Integer)
            _Length = value
        End Set
    End Property

    Public Property Relation() As String
        Get
            Return _Relation
        End Get
        Set(ByVal value As String)
            _Relation = value
        End Set
    End Property

    Public Property RelationFilter() As String
        Get
            Return _RelationFilter
        End Get
        Set(ByVal value As String)
            _RelationFilter = value
        End Set
    End Property

    ''' <summary>
    ''' The reference cannot be replaced from outside, but any caller can change the list's
    ''' contents. It is overridable so a derived field can supply its items differently.
    ''' </summary>
    Public Overridable ReadOnly Property ListItems() As List(Of BaseListItem)
        Get
            Return _listItems
        End Get
    End Property

    Public Overridable Property Visible() As Boolean
        Get
            Return _Visible
        End Get
        Set(ByVal value As Boolean)
            _Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Bracketed because ReadOnly is a Visual Basic keyword. Like Visible it is overridable, so a
    ''' derived field may compute the flag instead of storing it.
    ''' </summary>
    Public Overridable Property [ReadOnly]() As Boolean
        Get
            Return _ReadOnly
        End Get
        Set(ByVal value As Boolean)
            _ReadOnly = value
        End Set
    End Property

    Public Property Required() As Boolean
        Get
            Return _Required
        End Get
        Set(ByVal value As Boolean)
            _Required = value
        End Set
    End Property

    Public Property FormLabel() As String
        Get
            Return _FormLabel
        End Get
        Set(ByVal value As String)
            _FormLabel = value
        End Set
    End Property

    Public Property GridLabel() As String
        Get
            Return _GridLabel
        End Get
        Set(ByVal value As String)
            _GridLabel = value
        End Set
    End Property

    Public Property AfterLabel() As String
        Get
            Return _AfterLabel
        End Get
        Set(ByVal value As String)
            _AfterLabel = value
        End Set
    End Property

    Public Property Mask() As String
        Get
            Return _Mask
        End Get
        Set(ByVal value As String)
            _Mask = value
        End Set
    End Property

    ''' <summary>
    ''' Typed as Object so any kind of default fits; nothing ties it to DataType.
    ''' </summary>
    Public Property DefaultValue() As Object
        Get
            Return _DefaultValue
        End Get
        Set(ByVal value As Object)
            _DefaultValue = value
        End Set
    End Property

    Public Property PasswordChar() As Char
        Get
            Return _PasswordChar
        End Get
        Set(ByVal value As Char)
            _PasswordChar = value
        End Set
    End Property

    Public Property Tooltip() As String
        Get
            Return _Tooltip
        End Get
        Set(ByVal value As String)
            _Tooltip = value
        End Set
    End Property
#End Region

End Class
End Namespace
