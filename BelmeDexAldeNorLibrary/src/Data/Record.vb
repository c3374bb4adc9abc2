Option Explicit On
Option Strict Off

Imports System.Data
Imports System.Data.SqlClient
Imports BelmeDex.Shared.Library.ConfigFiles
Imports BelmeDex.Shared.Library
Imports BelmeDex.AldeNor.Library.Definitions.Base
Imports System.ComponentModel

Namespace Data

#Region "AldeNorRecord"
    Public Class Record
        Implements IDisposable

        Private _key As Integer
        Private _table As Table
        Private _admin As Integer
        Private _programKey As Integer
        Private _tag As String
        Private _guid As String
        Private _fields As New Generic.Dictionary(Of String, TableField)
        Private _comRecord As COMRecord
        Private _modus As RecordModusEnum = RecordModusEnum.BatchMode
        Private _lastFieldChanged As String
        Private _doNotFireAfterFieldChangedEvent As Boolean

        Public Sub New()

        End Sub
        Public Sub New(ByRef table As Table)
            _table = table
        End Sub

        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    If _comRecord IsNot Nothing Then _comRecord.Dispose()


                End If
            End If
            Me.disposedValue = True
        End Sub

#Region " IDisposable Support "
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
        End Sub
#End Region

        Public Class FieldIsChangedEventArgs
            Inherits EventArgs
            Public field As TableField
            Public Sub New(ByVal field As TableField)
                Me.field = field
            End Sub
        End Class
        Public Event FieldIsChanged(ByVal sender As Object, ByVal e As FieldIsChangedEventArgs)
        Public Class IsSavedEventArgs
            Inherits EventArgs
            Public Key As Integer
            Public Sub New(ByVal key As Integer)
                Me.Key = key
            End Sub
        End Class
        Public Event IsSaved(ByVal sender As Object, ByVal e As IsSavedEventArgs)

        Public ReadOnly Property Table() As Table
            Get
                Return _table
            End Get
        End Property

        Public ReadOnly Property COMRecord() As COMRecord
            Get
                Return _comRecord
            End Get
        End Property

        Friend WriteOnly Property SetCOMRecord() As COMRecord
            Set(ByVal value As COMRecord)
                _comRecord = value
            End Set
        End Property


        Friend WriteOnly Property SetKey() As Integer
            Set(ByVal value As Integer)
                _key = value
            End Set
        End Property

        Friend WriteOnly Property SetGUID() As Object
            Set(ByVal value As Object)
                If Not IsDBNull(value) Then
                    _guid = value
                End If
            End Set
        End Property
        Public ReadOnly Property Guid() As String
            Get
                Return _guid
            End Get
        End Property



        Public Property ProgramKey() As Object
            Get
                Return _programKey
            End Get
            Set(ByVal Value As Object)
                If Not IsDBNull(Value) Then
                    _programKey = Value
                End If
            End Set
        End Property


        Public Property Tag() As Object
            Get
                Return _tag
            End Get
            Set(ByVal Value As Object)
                If Not IsDBNull(Value) Then
                    _tag = Value
                End If
            End Set
        End Property


        Friend WriteOnly Property SetAdmin() As Object
            Set(ByVal value As Object)
                'LET OP: INVOEGBOEKINGEN HEBBEN GEEN ADMIN, GEEN WAARSCHUWING!!!
                If Not IsDBNull(value) AndAlso IsNumeric(value) Then
                    _admin = value
                End If
            End Set
        End Property
        Public ReadOnly Property Admin() As Integer
            Get
                Return _admin
            End Get
        End Property

        Public ReadOnly Property Key() As Integer
            Get
                Return _key
            End Get
        End Property


        Public ReadOnly Property IsChanged() As Boolean
            Get
                Dim myField As TableField
                For Each myField In _fields.Values
                    If myField.IsChanged = True Then Return True
                Next
                Return False
            End Get
        End Property

        Public Property Modus() As RecordModusEnum
            Get
                Return _modus
            End Get
            Set(ByVal value As RecordModusEnum)
                _modus = value
            End Set
        End Property
        Public ReadOnly Property Fields() As Generic.Dictionary(Of String, TableField)
            Get
                Return _fields
            End Get
        End Property
        Public ReadOnly Property LastFieldChanged() As String
            Get
                Return _lastFieldChanged
            End Get
        End Property
        Public Function Save() As Boolean
            Return Me.Table.Save(Me, "")
        End Function

        Public Overridable Sub BeforeFieldChanged(ByVal sender As Object, ByVal e As Data.Fields.BaseDataField.BeforeFieldChangeEventArgs)
            If Not e.Cancel Then
                Prevalidate(sender.Name)
                'set event args
                e.DoNotFireAfterFieldChangeEvent = _doNotFireAfterFieldChangedEvent
            End If
        End Sub
        Public Function SetField(ByVal fieldName As String, ByVal value As Object, Optional ByVal preValidate As Boolean = False) As Boolean
            If preValidate Then
                'fire the after event before the beforeevent
                _doNotFireAfterFieldChangedEvent = True
            End If
            _fields(fieldName).Value = IIf(value Is Nothing, DBNull.Value, value)
            _doNotFireAfterFieldChangedEvent = False

            If preValidate = True And _modus = RecordModusEnum.EditMode Then
                Return Me.Prevalidate(fieldName)
            End If
            Return True
        End Function

        Public Sub SetFieldSilent(ByRef fieldName As String, ByVal value As Object)
            If Fields.ContainsKey(fieldName) = True Then
                With Fields(fieldName)
                    RemoveHandler .BeforeFieldChange, AddressOf BeforeFieldChanged
                    .Value = IIf(value Is Nothing, DBNull.Value, value)
                    AddHandler .BeforeFieldChange, AddressOf BeforeFieldChanged
                End With
            End If
        End Sub


        Public Sub SetFieldProperties(ByVal fieldName As String, ByVal visible As Boolean, ByVal [readOnly] As Boolean, ByVal required As Boolean)
            If Fields.ContainsKey(fieldName) = True Then
                With Fields(fieldName)
                    .Required = required
                    .Visible = visible
                    .ReadOnly = [readOnly]
                End With
            End If
        End Sub
        Public Function GetField(ByVal fieldName As String) As Object
            Return _fields(fieldName).Value
        End Function
        Public Function Prevalidate(ByVal fieldName As String, Optional ByRef [error] As String = "") As Boolean
            _lastFieldChanged = fieldName
            Return Prevalidate([error])
        End Function
        Public Function Prevalidate(Optional ByRef [error] As String = "") As Boolean
            Return Me.Table.Prevalidate(Me, [error])
        End Function


        Public Function GetReferenceFilter(ByRef filter As String, ByVal fieldname As String, Optional ByVal queryname As String = "") As Boolean
            Return Me.Table.GetReferenceFilter(Me, filter, fieldname, queryname)
        End Function
    End Class
#End Region

End Namespace
