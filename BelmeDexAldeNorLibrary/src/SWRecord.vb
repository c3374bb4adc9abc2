''' <summary>
''' Wraps one row of a named table, fetched and stored through a ConnectTo, with formName passed
''' along on every call. Load, Copy or Add must succeed first, because they fill dataTable and point
''' dataRow at its first row. PutField and GetField then work on that row, and Save sends the table
''' back and takes row 0 again. Delete works by id alone and needs no loaded row.
''' </summary>
Public Class SWRecord

    Private dataTable As System.Data.DataTable
    Private dataRow As System.Data.DataRow
    Private connectTo As ConnectTo
    Private tableName As String
    Private formName As String
    Private dataLoaded As Boolean
    Private fields As SWFieldCollection


    Sub New(ByRef connectTo As ConnectTo, ByVal TableName As String, ByVal formName As String)
        Me.formName = formName
        Me.connectTo = connectTo
        Me.tableName = TableName
        Me.fields = New SWFieldCollection()
        Me.dataLoaded = False
    End Sub

    Sub New(ByRef connectTo As ConnectTo, ByVal TableName As String)
        ' The two-argument form uses an empty form name.
        Me.New(connectTo, TableName, "")
    End Sub

    Public Function Load(ByRef id As Integer) As Boolean
        If connectTo.EditData(dataTable, tableName, id, formName) Then
            ' Only the first row is used, so the call is expected to return at least one row.
            dataRow = dataTable.Rows(0)
            dataLoaded = True
            Return True
        Else
            Return False
        End If
    End Function

    Public Function Copy(ByRef id As Integer) As Boolean
        If (Load(id)) Then
            ' Clears the key of the loaded row so that it no longer carries the source record's
            ' id. This has no effect if the table lacks a KEYID column, because PutField skips
            ' unknown columns.
            PutField("KEYID", 0)
            Return True
        Else
            Return False
        End If
    End Function

    Public Function Add() As Boolean
        If (connectTo.NewData(dataTable, tableName, formName)) Then
            dataRow = dataTable.Rows(0)
            dataLoaded = True
            Return True
        Else
            Return False
        End If
    End Function

    Public Function Delete(ByRef id As Integer, ByRef [error] As String) As Boolean
        Return connectTo.DeleteData(tableName, id, formName, [error])
    End Function

    Public Sub PutField(fieldName As String, value As Object)
        If dataTable.Columns.Contains(fieldName) Then
            ' Nothing is stored as DBNull.Value, the DataTable null marker. Column names not in
            ' the table are ignored silently.
            dataRow(fieldName) = IIf(value Is Nothing, DBNull.Value, value)
        End If
    End Sub

    Public Function GetField(fieldName As String) As Object
        If dataTable.Columns.Contains(fieldName) Then
            Return dataRow(fieldName)
        Else
            ' A missing column gives the same DBNull.Value as a null column, so callers cannot
            ' tell the two apart.
            Return DBNull.Value
        End If
    End Function

    Public Function Save(Optional ByRef [error] As String = "") As Boolean
        If connectTo.SaveData(dataTable, tableName, formName, [error]) Then
            ' SaveData takes the table ByRef and may return a different one, so the row reference
            ' is taken again.
            dataRow = dataTable.Rows(0)
            dataLoaded = True
            Return True
        Else
            Return False
        End If
    End Function

End Class


''' <summary>
''' Holds the settings and value state of one field. Only Name is set by the constructor, and every
''' other member keeps its type default until assigned.
''' </summary>
Public Class SWField

    Sub New(fieldName As String)
        Me.Name = fieldName
    End Sub

    Public Name As String
    Public DataType As SW_FieldType
    Public Mask As String
    Public Value As Object
    Public OriginalValue As Object
    Public Changed As Boolean
    Public EditChanged As Boolean
    Public UserChanged As Boolean
    Public Enabled As Boolean
    Public Visible As Boolean
    Public [ReadOnly] As Boolean
    Public SQL As String
    Public Relation As String
    Public Required As Boolean
    Public OriginalRequired As Boolean
    Public AfterCaption As String
    Public Caption As String
    Public LogChanges As Integer
    Public Length As Integer
    Public IsParameter As Boolean

End Class


''' <summary>
''' Dictionary of SWField objects keyed by name. Add and Create throw on a duplicate key, while Item
''' returns Nothing for a missing key.
''' </summary>
Class SWFieldCollection
    Inherits System.Collections.DictionaryBase

    Public Function Contains(ByVal key As String) As Boolean
        Return Dictionary.Contains(key)
    End Function

    Public Function Create(fieldName As String) As SWField
        ' Create uses the field name itself as the key.
        Dim newField As SWField = New SWField(fieldName)
        Dictionary.Add(fieldName, newField)
        Return newField
    End Function

    Default Public ReadOnly Property Item(ByVal key As String) As SWField
        Get
            Return CType(Dictionary.Item(key), SWField)
        End Get
    End Property

    Public Sub Add(ByVal key As String, ByVal value As SWField)
        Dictionary.Add(key, value)
    End Sub

End Class
