Imports BelmeDex.[Shared].Library.Extensions

Namespace Models.BaseModel
Public Class baseModelField
    Implements ComponentModel.INotifyPropertyChanged
    Protected _value As Object
    Protected _oriValue As Object
    Protected _DBField As String
    Protected _name As String
    Protected _parent As baseModel
    Protected _isnull As Boolean
    Protected _isChanged As Boolean
    Protected _values As List(Of baseModelValueItem)

    Public Class BeforeValueChangeEventArgs
        Inherits System.EventArgs
        Private _newValue As Object
        Private _Cancel As Boolean = False
        Public Property Cancel() As Boolean
            Get
                Return _Cancel
            End Get
            Set(ByVal value As Boolean)
                _Cancel = value
            End Set
        End Property
        ReadOnly Property NewValue() As Object
            Get
                Return _newValue
            End Get
        End Property
        Public Sub New(ByVal newValue As Object)
            _newValue = newValue
        End Sub
    End Class

    Public Event BeforeValueChange(ByVal sender As Object, ByVal e As BeforeValueChangeEventArgs)
    Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' ResetValue makes the starting value both current and original, with no pending change.
    ''' </summary>
    Sub New(ByRef parentModel As baseModel, ByVal name As String, ByVal dbfield As String, ByVal value As Object)
        _parent = parentModel
        ResetValue(value)
        _DBField = dbfield
        _name = name
        _values = New List(Of baseModelValueItem)
    End Sub

    Sub New(ByRef parentModel As baseModel, ByVal name As String, ByRef fieldXML As System.Xml.XmlElement)
        _parent = parentModel
        _DBField = fieldXML.GetAttribute("dbfield")
        _name = name
        ' From XML the value is always the raw element text. Subclasses convert it after this
        ' constructor returns.
        _value = fieldXML.SelectSingleNode("value").InnerText
        _oriValue = _value
        ' Only the attribute value "1" marks the field as changed.
        _isChanged = fieldXML.GetAttribute("changed") = "1"
        _values = New List(Of baseModelValueItem)
        For Each xmlLsv As System.Xml.XmlElement In fieldXML.SelectNodes("listvalues/listvalue")
            _values.Add(New baseModelValueItem(xmlLsv.GetAttribute("id"), xmlLsv.InnerText))
        Next
    End Sub

    ReadOnly Property Values() As List(Of baseModelValueItem)
        Get
            Return _values
        End Get
    End Property

    Overridable Property Value() As Object
        Get
            Dim result As Object = _value
            Return result
        End Get
        Set(value As Object)
            setValue(value)
        End Set
    End Property

    ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    ReadOnly Property DBField() As String
        Get
            Return _DBField
        End Get
    End Property

    Protected Friend ReadOnly Property isChanged() As Boolean
        Get
            Return _isChanged
        End Get
    End Property

    Function Save2XML(ByRef xmlParentElement As System.Xml.XmlElement) As System.Xml.XmlElement
        Dim xmlField As System.Xml.XmlElement
        Dim xmlValue As System.Xml.XmlElement
        Dim xmlLValues As System.Xml.XmlElement
        Dim xmlLValue As System.Xml.XmlElement

        xmlField = xmlParentElement.OwnerDocument.CreateElement("field")
        xmlParentElement.AppendChild(xmlField)
        xmlField.SetAttribute("name", _name)
        xmlField.SetAttribute("dbfield", _DBField)
        If _isChanged Then xmlField.SetAttribute("changed", "1")

        ' value
        xmlValue = xmlField.OwnerDocument.CreateElement("value")
        xmlField.AppendChild(xmlValue)
        xmlValue.InnerText = Me.XMLValue()
        'set list item values
        If _values.Count > 0 Then
            xmlLValues = xmlField.OwnerDocument.CreateElement("listvalues")
            xmlField.AppendChild(xmlLValues)
            For Each lVal As baseModelValueItem In _values
                xmlLValue = xmlField.OwnerDocument.CreateElement("listvalue")
                xmlLValues.AppendChild(xmlLValue)
                xmlLValue.SetAttribute("id", lVal.Id.ToString)
                xmlLValue.InnerText = lVal.Description
            Next
        End If

        Return xmlField
    End Function

    Overridable Function DBValue() As Object
        ' A missing value is sent to the database as DBNull.
        If _value Is Nothing Then Return DBNull.Value
        Return DBValue(_value)
    End Function

    Overridable Function DBValue(ByVal value As Object) As Object
        Dim result As Object = value
        ' An empty string is stored as DBNull, not as an empty text.
        If TypeOf value Is String AndAlso CType(value, String).Length = 0 Then result = DBNull.Value
        Return result
    End Function

    Overridable Function XMLValue() As String
        If Not _value Is Nothing Then
            Return _value.ToString
        Else
            Return ""
        End If
    End Function

    Overrides Function ToString() As String
        ' Both Nothing and DBNull display as an empty string.
        If _value Is Nothing Then
            Return ""
        ElseIf _value Is DBNull.Value Then
            Return ""
        Else
            Return _value.ToString
        End If
    End Function


    Public Function SaveValue() As Boolean
        Return _parent.changedValue(Me, False)
    End Function

    Public Sub ResetValue(ByVal value As Object)
        _value = value
        _oriValue = value
        _isChanged = False
    End Sub

    Protected Sub raiseBeforeValueChange(ByVal value As Object, ByRef cancel As Boolean)
        Dim vcea As New baseModelField.BeforeValueChangeEventArgs(value)
        RaiseEvent BeforeValueChange(Me, vcea)
        ' All handlers share one args object, so any handler may set Cancel. The value left after
        ' the last handler decides the veto.
        cancel = vcea.Cancel
    End Sub

    Protected Sub raisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Sub setValue(ByVal value As Object)
        Dim cancel As Boolean
        Dim isChanged As Boolean
        Dim oldValue As Object

        oldValue = _value
        ' The comparison is against _oriValue, the last accepted value, not the current _value.
        ' Assigning the accepted value again raises no events and does not call the parent.
        ' The operator is not defined for DBNull, so a database null compares by reference.
        If If(value Is DBNull.Value OrElse _oriValue Is DBNull.Value, value IsNot _oriValue, value <> _oriValue) Then ' If biffer from OriginalValue
            raiseBeforeValueChange(value, cancel)
            If Not cancel Then
                _value = value
                ' _value is assigned before the parent is asked, so the parent sees the proposed
                ' value through this field. If the parent refuses, the old value is restored.
                If _parent.changedValue(Me, isChanged) Then
                    ' The local flag starts False, so _isChanged is only raised when changedValue
                    ' reports a change. Only ResetValue clears it again.
                    If isChanged Then _isChanged = True
                    ' Once accepted, the new value becomes the baseline for the next comparison.
                    _oriValue = value
                    _value = value
                    raisePropertyChanged("Value")
                Else
                    _value = oldValue
                End If
            End If
        End If
    End Sub

End Class
'--------------------------------------------------------------------------------
Public Class baseModelDateField
    Inherits baseModelField
    Sub New(ByRef parentModel As baseModel, ByVal name As String, ByVal dbfield As String, ByVal value As Object)
        MyBase.New(parentModel, name, dbfield, value)
        ' A database null becomes Nothing and sets _isnull, so Value returns Nothing for it.
        If value Is DBNull.Value Then
            _isnull = True
            _value = Nothing
            _oriValue = Nothing
        End If
    End Sub

    Sub New(ByRef parentModel As baseModel, ByVal name As String, ByRef fieldXML As System.Xml.XmlElement)
        MyBase.New(parentModel, name, fieldXML)
        ' Empty text means null. Otherwise the text must be in yyyy-MM-dd form to become a Date.
        If fieldXML.SelectSingleNode("value").InnerText.Length = 0 Then
            _isnull = True
            _value = Nothing
            _oriValue = Nothing
        Else
            If TypeOf _value Is String Then _value = CType(_value, String).ToDate("yyyy-MM-dd")
            _oriValue = _value
        End If
    End Sub

    Overrides Property Value() As Object
        Get
            If _value Is Nothing Then Return Nothing
            ' A string assigned through the setter is parsed on every read, so callers still get a
            ' Date.
            If TypeOf _value Is String Then Return CType(_value, String).ToDate("yyyy-MM-dd")
            Return _value
        End Get
        Set(value As Object)
            setValue(value)
        End Set
    End Property

    Overrides Function XMLValue() As String
        If _value Is Nothing Then
            Return ""
        ElseIf TypeOf _value Is Date Then
            ' Dates are written in yyyy-MM-dd, the same format the XML constructor parses.
            Return CType(_value, Date).ToString("yyyy-MM-dd")
        End If
        Return CType(_value, String)
    End Function

    Overrides Function DBValue(ByVal value As Object) As Object
        If TypeOf value Is Date Then
            ' A Date with zero ticks, the default Date value, is treated as no date.
            If CType(value, Date).Ticks = 0 Then Return DBNull.Value
            Return value
        End If
        ' Values that are neither Date nor parseable yyyy-MM-dd strings become DBNull. Parse
        ' errors are swallowed here.
        Dim result As Object = DBNull.Value
        If TypeOf value Is String Then
            Try
                result = CType(value, String).ToDate("yyyy-MM-dd")
            Catch ex As Exception

            End Try
        End If
        Return result
    End Function
End Class
'--------------------------------------------------------------------------------
Public Class baseModelIntegerField
    Inherits baseModelField
    Sub New(ByRef parentModel As baseModel, ByVal name As String, ByVal dbfield As String, ByVal value As Object)
        MyBase.New(parentModel, name, dbfield, value)
        If value Is DBNull.Value Then
            _isnull = True
            _value = Nothing
            _oriValue = Nothing
        End If
    End Sub

    Sub New(ByRef parentModel As baseModel, ByVal name As String, ByRef fieldXML As System.Xml.XmlElement)
        MyBase.New(parentModel, name, fieldXML)
        If fieldXML.SelectSingleNode("value").InnerText.Length = 0 Then
            _isnull = True
            _value = Nothing
            _oriValue = Nothing
        Else
            If TypeOf _value Is String Then _value = CType(_value, String).ToInteger
            ' This reads the Value getter, so a converted result that is not an Integer is stored
            ' as 0.
            _oriValue = Value
        End If
    End Sub

    Overrides Property Value() As Object
        Get
            ' Value must be not nothing or integer
            If _value Is Nothing Then Return Nothing
            ' Any non-Integer content reads as 0 rather than raising an error.
            If TypeOf _value Is Integer Then
                Return _value
            Else
                Return 0
            End If
        End Get
        Set(value As Object)
            setValue(value)
        End Set
    End Property

    Overrides Function DBValue(ByVal value As Object) As Object
        Dim result As Object = DBNull.Value
        ' Zero and non-Integer values are stored as DBNull. For example, 0 becomes DBNull and 7
        ' stays 7.
        If TypeOf value Is Integer AndAlso value <> 0 Then result = value
        Return result
    End Function

    Overrides Function XMLValue() As String
        If _value Is Nothing Then
            Return ""
        ElseIf TypeOf _value Is Integer Then
            Return CType(_value, Integer).ToString
        Else
            ' A non-Integer value is written to XML as empty text, which reads back as null.
            Return ""
        End If
    End Function
End Class
End Namespace
