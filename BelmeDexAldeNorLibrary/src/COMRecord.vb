''' <summary>
''' Wraps a late-bound COM record object for one table and passes add, edit, copy, delete,
''' validation, field and save calls to it, returning its results. The main constructor opens the
''' object through the connection's COM engine. The single-argument constructor takes an object that
''' is already open. Dispose closes and releases it, and Close calls Dispose. Load works apart from
''' the COM object: it fills a DataTable through the connection and keeps the first row.
''' </summary>
Public Class COMRecord : Implements IDisposable
    Private dataTable As DataTable
    Private dataRow As DataRow

    Private connectTo As ConnectTo
    Private tableName As String
    Private _formName As String
    Private dataLoaded As Boolean
    Private comRecord As Object

    Public Sub New(ByRef connectTo As ConnectTo, ByVal tableName As String, ByVal formName As String)
        _formName = formName
        Me.connectTo = connectTo
        Me.tableName = tableName
        ' OpenTable must run before the next line, which sets a property on the object it returns.
        comRecord = connectTo.COM.OpenTable(Me.tableName)
        ' Me.FormName reads _formName, which was assigned first, so the caller's form name reaches
        ' the COM object.
        comRecord.formName = Me.FormName

        dataLoaded = False
    End Sub

    Public Sub New(ByRef connectTo As ConnectTo, ByVal tableName As String)
        Me.New(connectTo, tableName, "")
    End Sub

    Public Sub New(ByRef comRecord As Object)
        Me.comRecord = comRecord
        Me.tableName = comRecord.TableName
        ' The supplied object counts as loaded without calling Load, and its own TableName becomes
        ' this wrapper's table name.
        dataLoaded = True
    End Sub

#Region "Disposing"
    Private disposedValue As Boolean        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If

            ' Errors from closeTable are swallowed so that the Finally block still releases the
            ' COM reference.
            Try
                comRecord.closeTable()
            Catch ex As Exception
            Finally
                If Not comRecord Is Nothing Then
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(comRecord)
                End If
            End Try
        End If
        ' The flag is set after cleanup, so a second Dispose or Close skips closeTable and the
        ' release.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region
    Public Property FormName As String
        Set(value As String)
            _formName = value
            ' Reading FormName here returns the value just stored, so the wrapper and the COM
            ' object keep the same form name.
            comRecord.formName = FormName
        End Set
        Get
            Return _formName
        End Get
    End Property
    Public Function Add() As Boolean
        Return comRecord.AddNew()
    End Function

    Public Function Edit(ByVal id As Integer) As Boolean
        Return comRecord.Edit(id)
    End Function

    Public Function Copy(ByVal id As Integer) As Boolean
        Return comRecord.copy(id)
    End Function

    Public Function Delete(ByVal id As Integer, Optional ByRef [error] As String = "") As Boolean
        ' The COM object fills the ByRef error text, which passes back to the caller's variable.
        Return comRecord.Delete(id, [error])
    End Function

    Public Function Prevalidate(Optional ByRef [error] As String = "") As Boolean
        Return comRecord.Prevalidate([error])
    End Function

    Public ReadOnly Property Fields()
        Get
            Return comRecord.Fields
        End Get
    End Property

    Public Function Load(ByRef Id As Integer) As Boolean
        ' LoadData fills dataTable through the ByRef argument, and only row 0 is kept. When
        ' LoadData returns False, the function ends without a Return and gives the default False.
        If connectTo.LoadData(dataTable, tableName, Id) Then
            dataRow = dataTable.Rows(0)
            dataLoaded = True
            Return True
        End If
    End Function

    Public Property RecordFunction As RecordFunction
        Get
            ' The COM value is converted to the RecordFunction enum, and the setter passes the
            ' enum straight back.
            Return CType(comRecord.RecordFunction, RecordFunction)
        End Get
        Set(value As RecordFunction)
            comRecord.RecordFunction = value
        End Set
    End Property

    Public Function SetField(ByVal fieldName As String, ByVal value As Object, Optional ByRef [error] As String = "") As Boolean
        Return comRecord.putField(fieldName, value, [error])
    End Function

    Public Function SetLastEditedField(ByVal fieldName As String) As Boolean
        ' Engine errors give False instead of an exception.
        Try
            comRecord.SetLastEditedField(fieldName)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function GetReferenceFilter(ByRef filter As String, ByVal fieldName As String, Optional ByVal queryname As String = "") As Boolean
        Return comRecord.GetReferenceFilter(filter, fieldName, queryname)
    End Function

    Public Function IsFieldVisible(ByVal fieldName As String) As Boolean
        Return comRecord.IsVisible(fieldName)
    End Function

    Public Function IsFieldRequired(ByVal fieldName As String) As Boolean
        Return comRecord.IsRequired(fieldName)
    End Function

    Public Function IsFieldEnabled(ByVal fieldName As String) As Boolean
        Return comRecord.IsEnabled(fieldName)
    End Function

    Public Function GetFieldReferenceFilter(ByVal fieldName As String) As Object
        Try
            ' Any failure, such as an unknown field name, gives an empty string instead of an
            ' exception.
            Return comRecord.Fields(fieldName).ReferenceFilter
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function GetOriFieldValue(ByVal fieldName As String)
        Return comRecord.GetOriField(fieldName)
    End Function

    Public Function GetFieldValue(ByVal fieldName As String)
        Return comRecord.GetField(fieldName)
    End Function

    Public Function GetField(ByVal fieldName As String)
        ' This gives the same result as GetFieldValue, since both call GetField on the COM object.
        Return comRecord.GetField(fieldName)
    End Function

    Public Function Save(Optional ByRef [error] As String = "") As Boolean
        If comRecord.SaveData([error]) Then
            ' On success, a Nothing error becomes "" so callers get a string. On failure the
            ' function returns False and keeps whatever text the COM object wrote.
            If [error] Is Nothing Then [error] = ""
            Return True
        End If
    End Function

    Public Sub Close()
        ' Close is another name for Dispose, so the COM object is released and the wrapper should
        ' not be used afterwards.
        Me.Dispose()
    End Sub

End Class
