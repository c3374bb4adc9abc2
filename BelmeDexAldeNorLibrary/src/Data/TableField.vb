Imports BelmeDex.AldeNor.Library.Definitions.Table
Imports BelmeDex.AldeNor.Library.Definitions.Base

Namespace Data
Public Class TableField
    Inherits BelmeDex.AldeNor.Library.Data.Fields.BaseDataField

    Private _caption As String = ""
    Private _afterCaption As String = ""
    Private _table As Table

    ''' <summary>
    ''' The table's Definition must already be loaded, which TableName does. A field missing from
    ''' the definition gets only its FieldName, and all other properties keep the base defaults.
    ''' </summary>
    Public Sub New(ByRef table As Table, ByVal fieldName As String)
        Me.FieldName = fieldName

        If table.Definition.Fields.ContainsKey(fieldName) Then
            Me.loadFromDefinition(table.Definition.Fields(fieldName))
        End If

    End Sub

    Public Property AfterCaption() As String
        Get
            ' An empty own value falls back to the definition's AfterLabel. IIf evaluates both
            ' branches, so AfterLabel is read every time.
            Return IIf(_afterCaption.Length = 0, Me.AfterLabel, _afterCaption)
        End Get
        Set(ByVal value As String)
            _afterCaption = value
        End Set
    End Property

    Public Property Caption() As String
        Get
            ' An empty own caption falls back to FormLabel from the definition.
            Return IIf(_caption.Length = 0, Me.FormLabel, _caption)
        End Get
        Set(ByVal value As String)
            _caption = value
        End Set
    End Property

    ''' <summary>
    ''' Converts the value to the form the COM record expects. Relations and documents become
    ''' Integer, or Nothing when empty. Numeric and valuta values become Decimal, or Nothing for
    ''' DBNull. Integer list ids become their one-character code, for example 10 becomes "A".
    ''' </summary>
    Public ReadOnly Property COMValue() As Object
        Get
            Select Case Me.DataType
                Case FieldTypeEnum.Relation, FieldTypeEnum.Document
                    If Me._value Is DBNull.Value Or Me._value Is Nothing Then
                        Return Nothing
                    Else
                        Return CInt(Me._value)
                    End If
                Case FieldTypeEnum.Numeric, FieldTypeEnum.Valuta
                    If Me._value Is DBNull.Value Then
                        Return Nothing
                    End If
                    Return CDec(Me._value)
                Case FieldTypeEnum.List
                    If TypeOf Me._value Is Integer Or TypeOf Me._value Is Long Then
                        Return BaseListItem.ConvertId(CInt(Me._value))
                    End If
                    Return Me._value
                Case Else
                    Return Me._value
            End Select

        End Get
    End Property

    Public Property COMOriValue() As Object
        Get
            Return Me.OriValue
        End Get
        Set(ByVal value As Object)
            ' Setting both values makes a freshly loaded field start equal to its original value.
            Me._oriValue = value
            Me._value = value
        End Set
    End Property

    Private Sub loadFromDefinition(ByRef fieldDefinition As TableFieldDefinition)
        Me.AfterLabel = fieldDefinition.AfterLabel

        Me.DataType = fieldDefinition.DataType

        ' Items are appended to the existing ListItems, so this should run only once per field, as
        ' the constructor does.
        For Each li As BaseListItem In fieldDefinition.ListItems
            Me.ListItems.Add(li)
        Next

        Me.FormLabel = fieldDefinition.FormLabel
        Me.GridLabel = fieldDefinition.GridLabel
        Me.Length = fieldDefinition.Length
        Me.Mask = fieldDefinition.Mask
        Me.Name = fieldDefinition.Name
        Me.ReadOnly = fieldDefinition.ReadOnly
        Me.Relation = fieldDefinition.Relation
        Me.RelationFilter = fieldDefinition.RelationFilter
        Me.Required = fieldDefinition.Required
        Me.Tooltip = fieldDefinition.Tooltip
        Me.Visible = fieldDefinition.Visible

    End Sub

End Class
End Namespace
