' Wraps a late-bound COM document object and passes property reads and writes and operations
' (loading, creating, saving, deleting, connecting to table records) straight through to it. All
' state lives in the object given to the constructor. Most calls let COM exceptions reach the
' caller. Only CreatePropertiesRecord and GetPropertiesRecord catch failures, keep the message in
' ErrMsg and return False.
Imports System.Runtime.InteropServices


Public Class Document
    Implements IDisposable

#Region " Properties "
    ''' <summary>
    ''' The wrapped COM object, reached through late binding. Every property and method here
    ''' forwards to it, and Dispose releases it.
    ''' </summary>
    Private _COMDocument As Object
    ''' <summary>
    ''' Last caught exception message. Only the two properties-record methods set it and nothing
    ''' clears it, so it may be stale after a later success.
    ''' </summary>
    Private _errMsg As String

    ''' <summary>
    ''' The object is stored without a check, so passing Nothing makes each forwarding member throw
    ''' when it is called.
    ''' </summary>
    Public Sub New(ByVal comDoc As Object)
        _COMDocument = comDoc
    End Sub

    Private disposedValue As Boolean = False        ' Ermittelt, ob Dispose bereits aufgerufen wurde.

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' The disposedValue guard limits the COM release to the first Dispose call, whether
        ' disposing is True or False.
        If Not Me.disposedValue Then
            If disposing Then
                ' Weitere, von Ihnen bereitgestellte Freigabeanweisungen, werden hier eingefügt.
            End If
            If _COMDocument IsNot Nothing Then
                ' Decrements the runtime callable wrapper's reference count; the field itself
                ' still holds the reference afterwards.
                Marshal.ReleaseComObject(_COMDocument)
            End If
            ' Gemeinsam genutzte, nicht verwaltete Ressourcen werden hier freigegeben.
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Dieser Code wird von Visual Basic hinzugefügt, um das Dispose-Muster richtig zu implementieren.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Ändern Sie diesen Code nicht. Fügen Sie weiter oben in dieser Klasse Bereinigungscode in Dispose(ByVal disposing As Boolean) ein.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
    Public ReadOnly Property ErrMsg() As String
        Get
            Return _errMsg
        End Get
    End Property
    Public ReadOnly Property COMDocument() As Object
        Get
            Return _COMDocument
        End Get
    End Property
    Public ReadOnly Property Id() As Integer
        Get
            Return _COMDocument.Id
        End Get
    End Property
    Public Property Name() As String
        Get
            Return _COMDocument.Name
        End Get
        Set(ByVal Value As String)
            _COMDocument.Name = Value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return _COMDocument.Description
        End Get
        Set(ByVal Value As String)
            _COMDocument.Description = Value
        End Set
    End Property

    Public ReadOnly Property GUID() As String
        Get
            Return _COMDocument.GUID
        End Get
    End Property

    Public ReadOnly Property FileExtension() As String
        Get
            Return _COMDocument.FileExtension
        End Get
    End Property

    Public ReadOnly Property FileName() As String
        Get
            Return _COMDocument.FileName
        End Get
    End Property

    Public ReadOnly Property CompressedOnServer() As Boolean
        Get
            Return _COMDocument.CompressedOnServer
        End Get
    End Property

    Public ReadOnly Property Link() As String
        Get
            ' The getter returns by assigning to the property name: the COM Link text when
            ' IsWebLink is true, otherwise an empty string.
            If _COMDocument.IsWebLink Then
                Link = _COMDocument.Link
            Else
                Link = String.Empty
            End If
        End Get
    End Property

    Public ReadOnly Property LinkOnServer() As String
        Get
            ' Reads the same COM Link as Link, but gated by SavedOnServer instead of IsWebLink, so
            ' both can return the same text.
            If _COMDocument.SavedOnServer Then
                LinkOnServer = _COMDocument.Link
            Else
                LinkOnServer = String.Empty
            End If

        End Get
    End Property

#End Region


    Public Function Load(ByVal documentId As Integer) As Boolean
        Return _COMDocument.Load(documentId)
    End Function

    ''' <summary>
    ''' Overload resolution by argument type picks this one for a String, calling LoadGUID instead
    ''' of Load.
    ''' </summary>
    Public Function Load(ByVal guid As String) As Boolean
        Return _COMDocument.LoadGUID(guid)
    End Function

    Public Function LoadFromPropertyRecord(ByVal recordId As Integer) As Boolean
        Return _COMDocument.LoadFromPropTable(recordId)
    End Function

    Public Function Create(ByVal link As String, ByVal name As String, ByVal description As String, ByVal saveOnServer As Boolean) As Boolean
        Return _COMDocument.NewDocument(link, name, description, saveOnServer)
    End Function

    ''' <summary>
    ''' Passed ByRef so the COM Delete can write an error text back into the caller's variable.
    ''' </summary>
    Public Function Delete(Optional ByRef [error] As String = "") As Boolean
        Return _COMDocument.Delete([error])
    End Function

    Public Function Save() As Boolean
        Return _COMDocument.SaveDocument
    End Function

    Public Function Connect(ByVal keyid As Integer, ByVal tableName As String) As Boolean
        Return _COMDocument.Connect(keyid, tableName)
    End Function

    Public Function Connect(ByVal keyid As Integer, ByVal tableName As String, ByVal fieldName As String) As Boolean
        Return _COMDocument.Connect(keyid, tableName, fieldName)
    End Function

    Public Function Disconnect(ByVal keyid As Integer, ByVal tableName As String) As Boolean
        ' Routes through DisConnectFromField with an empty field name, while the two-argument
        ' Connect calls the COM Connect without one.
        Return Disconnect(keyid, tableName, "")
    End Function

    Public Function Disconnect(ByVal keyid As Integer, ByVal tableName As String, ByVal fieldName As String) As Boolean
        Return _COMDocument.DisConnectFromField(keyid, tableName, fieldName)
    End Function

    Public Function CreatePropertiesRecord() As Boolean
        Try
            Return _COMDocument.CreatePropertiesRecord
        Catch ex As Exception
            _errMsg = ex.Message
        End Try
        Return False
    End Function

    Public Function GetPropertiesRecord(ByRef propertiesRecord As COMRecord) As Boolean
        Dim MyDocPropRecord As Object
        ' Called outside the Try, so a COM failure here propagates. A Nothing result returns False
        ' without setting ErrMsg and leaves propertiesRecord unchanged.
        MyDocPropRecord = _COMDocument.GetPropertiesRecord
        If Not (MyDocPropRecord Is Nothing) Then
            Try
                ' Only the inner Record of the returned object is wrapped into the COMRecord.
                propertiesRecord = New COMRecord(MyDocPropRecord.Record)
                Return True
            Catch ex As Exception
                _errMsg = ex.Message
            End Try
        End If
        Return False
    End Function

    Public Function CountConnections() As Integer
        Return COMDocument.CountConnections
    End Function

End Class
