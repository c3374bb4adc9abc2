' Base for models that mirror one SmartWare record: each keeps the record id, its table, an XML
' element holding the record's fields and a dictionary of field objects. A field change goes
' through changedValue. It first writes the value into the XML and flags it changed. Then, when
' the root model is neither offline nor in cache mode, it saves the value to the database, clears
' server cache entries tagged with the table and raises ValueChanged. Outside batch mode it ends
' by calling the overridable saveXML hook. Models can be chained through a parent, and the
' offline, cache and batch flags are read from the root of that chain.
Namespace Models.BaseModel
Public MustInherit Class baseModel

#Region "Event: Error occurred"

    ''' <summary>
    ''' Event data for ErrorOccurred, pairing a numeric error id with a message.
    ''' </summary>
    Public Class ErrorOccuredEventArgs
        Inherits System.EventArgs

        Private _Message As String
        Public Property Message() As String
            Get
                Return _Message
            End Get
            Set(ByVal value As String)
                _Message = value
            End Set
        End Property

        Private _Id As Integer
        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal value As Integer)
                _Id = value
            End Set
        End Property

        Public Sub New(ByVal errorId As Integer, ByVal msg As String)
            Id = errorId
            Message = msg
        End Sub

    End Class

    Public Delegate Sub ErrorOccuredEventHandler(sender As Object, e As ErrorOccuredEventArgs)
    Public Event ErrorOccurred As ErrorOccuredEventHandler
    ''' <summary>
    ''' Lets subclasses raise ErrorOccurred with this model as sender.
    ''' </summary>
    Protected Sub RaiseErrorOccured(ByRef e As ErrorOccuredEventArgs)
        RaiseEvent ErrorOccurred(Me, e)
    End Sub

#End Region


#Region "Event: Value changed"

    ''' <summary>
    ''' Event data for ValueChanged; carries the field object whose value was saved.
    ''' </summary>
    Public Class ValueChangedEventArgs
        Inherits System.EventArgs

        Private _field As baseModelField
        Public ReadOnly Property Field() As baseModelField
            Get
                Return _field
            End Get
        End Property

        Public Sub New(ByVal f As baseModelField)
            _field = f
        End Sub
    End Class

    Public Delegate Sub ValueChangedEventHandler(sender As Object, e As ValueChangedEventArgs)
    Public Event ValueChanged As ValueChangedEventHandler
    Protected Sub RaiseValueChanged(ByRef e As ValueChangedEventArgs)
        RaiseEvent ValueChanged(Me, e)
    End Sub

#End Region

#Region "Properties"

    'SmartWare record id
    Protected _id, _copyBaseId As Object
    'SmartWare table name
    Protected _table As String
    'XML element with all SmartWare table data
    Protected _xmlElement As System.Xml.XmlElement
    ''' <summary>
    ''' Per-instance mode flags. Only the root's values count for IsOfflineMode, IsCacheMode and
    ''' IsBatchMode, but saveFieldToDB reads this instance's own offline and cache flags.
    ''' </summary>
    Private _offlineMode, _cacheMode, _batchMode As Boolean
    'parent record
    Protected _parent As Object
    'Is the current record new?
    Protected _addMode As Boolean
    'Is current record a copy from another record?
    Protected _copyMode As Boolean
    'Last error occured
    Protected _lastError As String
    'Connection to the SmartWare data; a model that is handed none uses the program's own
    Protected _server As Server = Server.Current

    ''' <summary>
    ''' Field objects keyed by name; Fields hands out this same dictionary, so changes made through
    ''' it affect the model.
    ''' </summary>
    Protected _fields As New Dictionary(Of String, baseModelField)

    ''' <summary>
    ''' Get all fields
    ''' </summary>
    Public ReadOnly Property Fields() As Dictionary(Of String, baseModelField)
        Get
            Return _fields
        End Get
    End Property

    Public ReadOnly Property LastError() As String
        Get
            Return _lastError
        End Get
    End Property

    ''' <summary>
    ''' De tabel van het huidige item
    ''' </summary>
    Public Property table() As String
        Get
            Return _table
        End Get
        Set(ByVal value As String)
            _table = value
        End Set
    End Property


    ''' <summary>
    ''' Get SmartWare record id
    ''' </summary>
    Public ReadOnly Property Id() As Object
        Get
            Return _id
        End Get
    End Property

    ''' <summary>
    ''' Get parent 
    ''' </summary>
    Public ReadOnly Property Parent() As Object
        Get
            Return _parent
        End Get
    End Property

    ''' <summary>
    ''' Walks up the parent chain to the model that has no parent. For a grandchild whose parent's
    ''' parent is the root, it returns that root, and a model without a parent returns itself. The
    ''' parent is held as Object, so the BaseParent call on it is resolved at run time and the
    ''' parent must expose that property.
    ''' </summary>
    Public ReadOnly Property BaseParent() As baseModel
        Get
            If Me._parent Is Nothing Then
                Return Me
            Else
                Return Me._parent.BaseParent
            End If
        End Get
    End Property

    Public ReadOnly Property AddMode() As Boolean
        Get
            Return _addMode
        End Get
    End Property

    Public WriteOnly Property OfflineMode() As Boolean
        Set(ByVal value As Boolean)
            _offlineMode = value
        End Set
    End Property

    ''' <summary>
    ''' A child ignores its own flag and reports the root's, so OfflineMode set on a child has no
    ''' effect here.
    ''' </summary>
    Public ReadOnly Property IsOfflineMode() As Boolean
        Get
            If Me._parent Is Nothing Then
                Return _offlineMode
            Else
                Return BaseParent.IsOfflineMode
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as IsOfflineMode: for a child, the root's flag set through StartCacheMode and
    ''' StopCacheMode decides.
    ''' </summary>
    Public ReadOnly Property IsCacheMode() As Boolean
        Get
            If Me._parent Is Nothing Then
                Return _cacheMode
            Else
                Return BaseParent.IsCacheMode
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule again: for a child, only the root's StartBatchMode and StopBatchMode count.
    ''' </summary>
    Public ReadOnly Property IsBatchMode() As Boolean
        Get
            If Me._parent Is Nothing Then
                Return _batchMode
            Else
                Return BaseParent.IsBatchMode
            End If
        End Get
    End Property

#End Region

#Region "Constructors"
    Public Sub New()

    End Sub

    Public Sub New(ByVal table As String)
        _table = table
    End Sub
#End Region

#Region "XML methods"

    ''' <summary>
    ''' Adds a readonly field element, needed for add mode
    ''' </summary>
    ''' <param name="xmlParentNode">XmlElement</param>
    ''' <param name="fieldName">String</param>
    ''' <param name="value">String</param>
    ''' <returns>XmlElement</returns>
    Public Shared Function AddXMLReadOnlyField(ByRef xmlParentNode As System.Xml.XmlElement, ByVal fieldName As String, ByVal value As String) As System.Xml.XmlElement

        ' Puts the value straight into the text of the new field element, which is named by its
        ' name attribute, whereas AddXMLField nests it in a value child. The parent node must
        ' belong to a document because its OwnerDocument creates the element.
        Dim xmlField As System.Xml.XmlElement = DirectCast(xmlParentNode.AppendChild(xmlParentNode.OwnerDocument.CreateElement("field")), System.Xml.XmlElement)
        xmlField.SetAttribute("name", fieldName)
        xmlField.InnerText = value
        Return xmlField

    End Function

    ''' <summary>
    ''' Adds a field element, needed for add mode
    ''' </summary>
    ''' <param name="xmlParentNode">XmlElement</param>
    ''' <param name="fieldName">String</param>
    ''' <param name="value">String</param>
    ''' <returns>XmlElement</returns>
    Public Shared Function AddXMLField(ByRef xmlParentNode As System.Xml.XmlElement, ByVal fieldName As String, ByVal value As String) As System.Xml.XmlElement

        ' Produces a field element named by its name attribute, with the value in a child value
        ' element; this is the same field-plus-value shape that saveXMLValuex reads and writes.
        Dim xmlField As System.Xml.XmlElement = DirectCast(xmlParentNode.AppendChild(xmlParentNode.OwnerDocument.CreateElement("field")), System.Xml.XmlElement)
        xmlField.SetAttribute("name", fieldName)
        xmlField.AppendChild(xmlParentNode.OwnerDocument.CreateElement("value")).InnerText = value
        Return xmlField

    End Function

    ''' <summary>
    ''' Records a change in the XML by finding or creating the named field under the fields element
    ''' and making sure it has a value child. It then stores the value and marks the field with
    ''' changed set to 1 and with the database field name. Dates are stored as year-month-day with
    ''' the time dropped, and Nothing is stored as empty text. It returns True in every case, also
    ''' when there is no XML and nothing is written.
    ''' </summary>
    Protected Overridable Function saveXMLValuex(ByVal [field] As String, ByVal DBfield As String, ByVal value As Object) As Boolean

        'Als er geen XML is mogen we ook geen wijzigingen opslaan...
        If _xmlElement IsNot Nothing Then


            ' Creating a missing field needs an existing fields child under the record element.
            If _xmlElement.SelectSingleNode("fields/field[@name = '" & [field] & "']") Is Nothing Then
                CType(_xmlElement.SelectSingleNode("fields").AppendChild(_xmlElement.OwnerDocument.CreateElement("field")), System.Xml.XmlElement).SetAttribute("name", [field])
            End If

            ' Looked up again so the same path covers a field that already existed and one just
            ' appended.
            Dim fieldElement As System.Xml.XmlElement = CType(_xmlElement.SelectSingleNode("fields/field[@name = '" & [field] & "']"), System.Xml.XmlElement)


            If fieldElement.SelectSingleNode("value") Is Nothing Then
                fieldElement.AppendChild(_xmlElement.OwnerDocument.CreateElement("value"))
            End If

            If TypeOf value Is Date Then
                fieldElement.SelectSingleNode("value").InnerText = CDate(value).ToString("yyyy-MM-dd")
            ElseIf value Is Nothing Then
                fieldElement.SelectSingleNode("value").InnerText = ""
            Else
                fieldElement.SelectSingleNode("value").InnerText = value.ToString
            End If

            fieldElement.SetAttribute("changed", "1")
            fieldElement.SetAttribute("dbfield", DBfield)

            fieldElement = Nothing
        End If

        Return True

    End Function

#End Region

#Region "Database methods"

    ''' <summary>
    ''' Reads this instance's own offline and cache flags, not the root's. True is also returned
    ''' when the save is skipped; False when the record does not load.
    ''' </summary>
    Protected Overridable Function saveFieldToDB(ByVal fieldName As String, ByVal value As Object) As Boolean

        ' Handed to Save and copied to _lastError only when the save fails.
        Dim lastError As String = ""

        'Alleen als de pc online en niet in cache-mode is saven, anders niets doen
        If Not (_offlineMode Or _cacheMode) Then

            With _server.GetRecord(_table, "")

                If .Load(_id) Then

                    .PutField(fieldName, value)

                    If Not .Save(lastError) Then

                        _lastError = lastError
                        Return False
                    Else
                        ' When the model had id 0, the KEYID read back after saving becomes its
                        ' id, so later saves load that record.
                        If _id = 0 Then _id = .GetField("KEYID")
                    End If

                Else

                    _lastError = "Record could not be loaded."
                    Return False

                End If

            End With

        End If

        Return True

    End Function

    ''' <summary>
    ''' Saves the field's DBField and DBValue; on success it clears server cache entries tagged with
    ''' this table and raises ValueChanged. Because saveFieldToDB also returns True when it skips
    ''' the save, both happen then too. On failure no Return runs, so the function yields False and
    ''' LastError holds the reason.
    ''' </summary>
    Protected Function saveField2DB(ByRef [field] As baseModelField, Optional startAsync As Boolean = False) As Boolean

        If saveFieldToDB([field].DBField, [field].DBValue) Then
            _server.Cache.ClearWithTag(table)
            RaiseEvent ValueChanged(Me, New ValueChangedEventArgs([field]))
            Return True
        End If

    End Function

    ''' <summary>
    ''' Entry point for a field change; the result is False when the XML write or the database save
    ''' fails, otherwise True. isCached is only assigned when the root is offline or in cache mode,
    ''' and it then takes the root's cache flag; online, the caller's value is left as it was.
    ''' Example: with the root in cache mode, the value lands in the XML, no database save runs,
    ''' isCached becomes True and saveXML still runs unless batch mode is on.
    ''' </summary>
    Protected Friend Function changedValue(ByRef [field] As baseModelField, ByRef isCached As Boolean) As Boolean

        changedValue = True

        If saveXMLValuex([field].Name, [field].DBField, [field].XMLValue) Then

            If Not BaseParent.IsOfflineMode And Not BaseParent.IsCacheMode Then
                If Not saveField2DB([field], True) Then
                    changedValue = False
                End If

            Else
                isCached = BaseParent.IsCacheMode
            End If

            ' Batch mode only defers saveXML; the XML still holds the change, flagged with changed
            ' set to 1.
            If Not BaseParent.IsBatchMode Then
                saveXML()
            End If

        Else

            changedValue = False

        End If

    End Function

    ''' <summary>
    ''' Empty hook for subclasses to persist the XML; changedValue calls it after each change
    ''' outside batch mode.
    ''' </summary>
    Protected Friend Overridable Sub saveXML()

    End Sub

    Protected Friend Overridable Sub ValueIsChanged(ByRef [field] As baseModelField)

    End Sub

    ''' <summary>
    ''' True when any field element under a fields node carries changed set to 1. It expects
    ''' _xmlElement to be set, and nothing in this class resets the flag.
    ''' </summary>
    Public Function IsChanged() As Boolean
        Return _xmlElement.SelectNodes(".//fields/field[@changed='1']").Count > 0
    End Function

    ''' <summary>
    ''' Only the root's flag matters for changedValue, but this instance's flag on its own also
    ''' makes saveFieldToDB skip its save.
    ''' </summary>
    Public Sub StartCacheMode()
        _cacheMode = True
    End Sub

    Public Sub StopCacheMode()
        _cacheMode = False
    End Sub

    ''' <summary>
    ''' Batch mode only delays saveXML; database saves still happen while online.
    ''' </summary>
    Public Sub StartBatchMode()
        _batchMode = True
    End Sub

    Public Sub StopBatchMode()
        _batchMode = False
    End Sub


#End Region

End Class
End Namespace
