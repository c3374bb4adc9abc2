' Represents one stored value of an asset component and keeps it in step between an XML document
' and table TBU007. The value can be a list choice, free text, a number or a memo. It is built
' either from plain values or from an XML value element, and the XML route keeps that element so
' SaveXMLToDB can later read its changed flags. The pick list in ValueItems comes from the XML or
' is loaded from TBU009 on first use, and ComboValue merges the list choice and the free text into
' one bindable value. Setters call the overridable ValueChanged hook, and saveFieldToDB writes
' single fields to TBU007 when not offline.
Imports GaldeRia.SAM.Library.Models.BaseModel
Imports BelmeDex.Shared.Library.Extensions
Imports System.ComponentModel
Imports System.Xml

Namespace Models.Asset

    Public Class AssetComponentValue
        Inherits AssetBaseElement
        Implements INotifyPropertyChanged
        ' Raised when a property on this object has a new value.
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' While the list is empty, each read runs LoadValues again. A value with no pick items
        ''' therefore queries the database on every access, and reads made by Save2XML can start
        ''' that query too.
        ''' </summary>
        Public ReadOnly Property ValueItems As BindingList(Of baseModelValueItem)
            Get
                If _valueItems.Count = 0 Then LoadValues()
                Return _valueItems
            End Get
        End Property

#Region "Constructor"

        ''' <summary>
        ''' Builds a value from plain data. Editor and value type are not set here, so LoadValues
        ''' matches no editor until they are assigned through their properties.
        ''' </summary>
        Public Sub New(ByRef parent As Object, ByVal Id As Integer, ByVal value As Integer, ByVal freevalue As String, ByVal numvalue As Double, ByVal memoValue As String)
            MyBase.New(parent, Id)
            init()
            _value = New baseModelIntegerField(Me, "value", "FLU003", value)
            _freeValue = New baseModelField(Me, "freevalue", "FLU004", freevalue)
            _numvalue = New baseModelField(Me, "numvalue", "FLU006", numvalue)
            _memovalue = New baseModelField(Me, "memovalue", "FLU007", memoValue)
            _valueItems = New BindingList(Of baseModelValueItem)
        End Sub

        ''' <summary>
        ''' Builds a value from an XML value element. The base gets id 0, and the real id comes from
        ''' the element's id field.
        ''' </summary>
        Public Sub New(ByRef parent As Object, ByRef xml As XmlElement)
            MyBase.New(parent, 0)
            init()
            loadValueFromXML(xml)
        End Sub

        Private Sub init()
            _table = "TBU007"
        End Sub

#End Region

#Region "Load"

        Public Sub LoadValues()
            LoadValues("")
        End Sub

        ''' <summary>
        ''' Fills the pick list only for editors "1" and "3", and the parent must be an
        ''' AssetComponent. It first asks TBU009 for items tied to this value type and the parent
        ''' component, and falls back to the generic items whose component column is null. Example:
        ''' value type 4 for component 17 with no rows for 17 gives the items with FLU001 = 4 and
        ''' FLU002 null. The extra filter narrows only the component-specific query. When no query
        ''' succeeds, the current list stays as it is.
        ''' </summary>
        Public Sub LoadValues(ByVal extrafilter As String)
            Dim rs As DataTable = Nothing
            Dim result As Boolean = Nothing
            Select Case _editor
                Case "1", "3"
                    If _server.GetDataDB(rs, String.Format("SELECT KEYID, FLD_OM FROM TBU009 WHERE FLU001 = {0} AND FLU002 = {1} {2} ORDER BY FLD_OM", _valueType, CType(Parent, AssetComponent).ComponentId, extrafilter), "TBU009", True) Then
                        'Specificiek
                        If rs.Rows.Count = 0 Then
                            'Generiek
                            If _server.GetDataDB(rs, String.Format("SELECT KEYID, FLD_OM FROM TBU009 WHERE FLU001 = {0} AND FLU002 IS NULL ORDER BY FLD_OM", _valueType), "TBU009", True) Then
                                result = True
                            End If
                        Else
                            'Specifiek
                            result = True
                        End If
                    End If
            End Select

            ' The list is replaced, not merged, and PropertyChanged tells bound controls to
            ' refresh.
            If result Then
                _valueItems.Clear()
                For Each r As DataRow In rs.Rows
                    _valueItems.Add(New baseModelValueItem(r("KEYID"), CStr(r("FLD_OM"))))
                Next
                RaisePropertyChanged("ValueItems")
            End If

        End Sub

        ''' <summary>
        ''' Reads each fields/field child by its name attribute, and the inner text is converted
        ''' implicitly for the integer members. A field that is absent leaves its member untouched,
        ''' so numvalue and memovalue may stay Nothing, which Save2XML allows for.
        ''' </summary>
        Private Sub loadValueFromXML(ByRef xmlEle As XmlElement)
            _xmlElement = xmlEle
            For Each xmlField As XmlElement In xmlEle.SelectNodes("fields/field")
                Select Case xmlField.GetAttribute("name")
                    Case "id"
                        _id = xmlField.InnerText
                    Case "detailid"
                        _detailId = xmlField.InnerText
                    Case "valuetype"
                        _valueType = xmlField.InnerText
                    Case "editor"
                        _editor = xmlField.InnerText
                    Case "labeltext"
                        LabelText = xmlField.InnerText
                    Case "value"
                        _value = New baseModelIntegerField(Me, "value", xmlField)
                    Case "freevalue"
                        _freeValue = New baseModelField(Me, "freevalue", xmlField)
                    Case "numvalue"
                        _numvalue = New baseModelField(Me, "numvalue", xmlField)
                    Case "memovalue"
                        _memovalue = New baseModelField(Me, "memovalue", xmlField)
                End Select
            Next

            ' The pick list is rebuilt from listvalues, so a value loaded from XML needs the
            ' database only when the XML had no items.
            _valueItems = New BindingList(Of baseModelValueItem)
            For Each xmlItem As XmlElement In xmlEle.SelectNodes("listvalues/listvalue")
                _valueItems.Add(New baseModelValueItem(xmlItem.GetAttribute("id"), xmlItem.InnerText))
            Next
            _xmlElement = xmlEle

        End Sub

#End Region

#Region "Save"


        ''' <summary>
        ''' Appends a value element with the fields and, when there are any, the pick items, in the
        ''' same layout loadValueFromXML reads. The value and free-value fields are written without
        ''' a null check, so both must exist.
        ''' </summary>
        Public Sub Save2XML(ByRef xmlValues As XmlElement)
            Dim xmlValue As XmlElement
            Dim xmlListValues As XmlElement
            Dim xmlFields As XmlElement
            Dim xmlListValue As XmlElement
            xmlValue = xmlValues.OwnerDocument.CreateElement("value")
            xmlValues.AppendChild(xmlValue)
            xmlFields = CType(xmlValue.AppendChild(xmlValue.OwnerDocument.CreateElement("fields")), XmlElement)
            AddXMLReadOnlyField(xmlFields, "id", _id.ToString)
            AddXMLReadOnlyField(xmlFields, "valuetype", _valueType)
            AddXMLReadOnlyField(xmlFields, "detailid", _detailId)
            AddXMLReadOnlyField(xmlFields, "editor", _editor)
            AddXMLReadOnlyField(xmlFields, "labeltext", LabelText)
            _value.Save2XML(xmlFields)
            _freeValue.Save2XML(xmlFields)
            If _numvalue IsNot Nothing Then _numvalue.Save2XML(xmlFields)
            If _memovalue IsNot Nothing Then _memovalue.Save2XML(xmlFields)

            If ValueItems.Count > 0 Then
                xmlListValues = xmlValues.OwnerDocument.CreateElement("listvalues")
                xmlValue.AppendChild(xmlListValues)

                For Each val As baseModelValueItem In ValueItems
                    xmlListValue = xmlValues.OwnerDocument.CreateElement("listvalue")
                    xmlListValues.AppendChild(xmlListValue)
                    xmlListValue.SetAttribute("id", val.Id.ToString)
                    xmlListValue.InnerText = val.Description
                Next
            End If
        End Sub

        ''' <summary>
        ''' Runs only when a field of the kept XML element is flagged changed. While this value has
        ''' no id it matches a component value by value type and detail id; otherwise it matches by
        ''' id. Only Value and FreeValue are copied across. The changed flags are then set to 0 so
        ''' the same edits are not copied again, even when no match was found.
        ''' </summary>
        Public Sub SaveXMLToDB(ByRef component As AssetBaseComponent)
            Dim cmpvalue As AssetComponentValue = Nothing
            If _xmlElement.SelectNodes(".//fields/field[@changed='1']").Count > 0 Then
                For Each componentValue In component.Values
                    If Id = 0 Then
                        If componentValue.ValueType = ValueType And componentValue.DetailId = DetailId Then
                            cmpvalue = componentValue
                            Exit For
                        End If
                    Else
                        If Id = componentValue.Id Then
                            cmpvalue = componentValue
                            Exit For
                        End If
                    End If
                Next
                If Not cmpvalue Is Nothing Then
                    cmpvalue.Value = Value
                    cmpvalue.FreeValue = FreeValue
                End If
                For Each changedvalue As XmlElement In _xmlElement.SelectNodes("fields/field[@changed='1']")
                    changedvalue.SetAttribute("changed", "0")
                Next
            End If
        End Sub

#End Region

#Region "Properties"

        Public Property DetailId As Integer
            Get
                Return _detailId
            End Get
            Set(value As Integer)
                _detailId = value
            End Set
        End Property
        Public Property Editor As String
            Get
                Return _editor
            End Get
            Set(value As String)
                _editor = value
            End Set
        End Property
        Public Property FreeValue As String
            Get
                Return _freeValue.Value
            End Get
            Set(value As String)
                _freeValue.Value = value
            End Set
        End Property
        Public Property ValueType As Integer
            Get
                Return _valueType
            End Get
            Set(value As Integer)
                _valueType = value
            End Set
        End Property
        Public Property Value As Integer
            Get
                Return _value.Value
            End Get
            Set(value As Integer)
                _value.Value = value
                ValueChanged()
            End Set
        End Property
        Public Property NumValue As Double
            Get
                Return _numvalue.Value
            End Get
            Set(value As Double)
                _numvalue.Value = value
                ValueChanged()
            End Set
        End Property
        Public Property MemoValue As String
            Get
                Return _memovalue.Value
            End Get
            Set(value As String)
                _memovalue.Value = value
                ValueChanged()
            End Set
        End Property
        ''' <summary>
        ''' Returns the free text when there is any, otherwise the list choice, or DBNull when the
        ''' choice is 0, so a combo box shows no selection.
        ''' </summary>
        Public Property ComboValue As Object
            Get
                If _freeValue.ToString.Length = 0 Then
                    If _value.Value <> 0 Then
                        Return _value.Value
                    Else
                        Return DBNull.Value
                    End If
                Else
                    Return _freeValue.Value
                End If
            End Get
            Set(value As Object)
                ' Editor "1" stores the input straight into the list choice. Other editors treat
                ' integer-looking input as a choice and anything else as free text. Example: "12"
                ' sets the choice to 12 and clears the free text, while "north side" sets the free
                ' text and keeps the old choice.
                If _editor = "1" Then
                    _value.Value = value
                Else
                    If value.ToString.IsInteger Then
                        ' Clearing the free text also empties the stored choice, so the choice
                        ' is written again even when it equals the one held before.
                        If _freeValue.ToString.Length > 0 Then
                            _freeValue.Value = ""
                            _value.ResetValue(Nothing)
                        End If
                        _value.Value = value.ToString.ToInteger
                    Else
                        _freeValue.Value = value
                    End If
                End If
                ValueChanged()
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Writes one field to TBU007 unless the parent is offline, and returns False in that case
        ''' and after any failed step. A value with id 0 first looks up its row by detail id and
        ''' value type. If no row exists, a new one is added with those two keys and its KEYID is
        ''' kept in _id, so later saves update that row. Writing the free text in FLU004 nulls
        ''' FLU003, and writing the choice in FLU003 nulls FLU004, so a row holds one or the other.
        ''' </summary>
        Protected Overrides Function saveFieldToDB(ByVal dbField As String, ByVal value As Object) As Boolean
            saveFieldToDB = Nothing
            Dim mResult As String = ""
            Dim mrec As BelmeDex.AldeNor.Library.SWRecord
            Dim sql As String
            Dim row As DataRow = Nothing

            If Not BaseParent.IsOfflineMode Then
                Dim mId As Integer = Id
                If Id = 0 Then
                    sql = "SELECT KEYID FROM TBU007 WHERE FLU001 = {0} AND FLU002 = {1}"
                    If _server.GetDataDB(row, String.Format(sql, _detailId, _valueType), "TBU007") Then
                        mId = row("KEYID")
                    End If
                End If
                mrec = _server.GetRecord("TBU007")
                ' An Integer compared with Nothing is compared with 0, so only a missing row takes
                ' the Add path. Example: detail 5 and type 3 with an existing KEYID 42 loads and
                ' updates row 42.
                If mId = Nothing Then
                    If mrec.Add Then
                        mrec.PutField("FLU001", _detailId)
                        mrec.PutField("FLU002", _valueType)
                        If dbField = "FLU004" Then
                            mrec.PutField("FLU003", DBNull.Value)
                            mrec.PutField("FLU004", value)
                        Else
                            mrec.PutField("FLU004", DBNull.Value)
                            mrec.PutField("FLU003", value)
                        End If
                        ' On a failed save the record's message is shown to the user and the
                        ' function returns False.
                        If Not mrec.Save(mResult) Then
                            MsgBox(mResult, MsgBoxStyle.Critical, "Fout bij opslaan")
                            Exit Function
                        Else
                            saveFieldToDB = True
                            _id = mrec.GetField("KEYID")
                        End If
                    End If
                Else
                    If mrec.Load(mId) Then
                        If dbField = "FLU004" Then
                            mrec.PutField("FLU003", DBNull.Value)
                            mrec.PutField("FLU004", value)
                        Else
                            mrec.PutField("FLU004", DBNull.Value)
                            mrec.PutField("FLU003", value)
                        End If
                        If Not mrec.Save(mResult) Then
                            MsgBox(mResult, MsgBoxStyle.Critical, "Fout bij opslaan")
                            Exit Function
                        Else
                            saveFieldToDB = True
                        End If
                    End If
                End If
            End If
        End Function

        ''' <summary>
        ''' Empty hook for subclasses. The Value, NumValue, MemoValue and ComboValue setters call
        ''' it, but FreeValue does not.
        ''' </summary>
        Protected Overridable Sub ValueChanged()

        End Sub
        ''' <summary>
        ''' Hands XML saving to the asset returned by Asset, so saving happens at asset level rather
        ''' than per value.
        ''' </summary>
        Protected Friend Overrides Sub saveXML()
            Asset.saveXML()
        End Sub
#Region "Private members"

        Private _detailId As Integer
        ''' <summary>
        ''' "1" and "3" enable pick-list loading, and "1" makes ComboValue store its input only as a
        ''' list choice.
        ''' </summary>
        Private _editor As String
        Private _valueType As Integer
        Private _value As baseModelIntegerField
        Private _numvalue As baseModelField
        Private _memovalue As baseModelField
        Private _freeValue As baseModelField
        Private _valueItems As BindingList(Of baseModelValueItem)
#End Region

    End Class


End Namespace
