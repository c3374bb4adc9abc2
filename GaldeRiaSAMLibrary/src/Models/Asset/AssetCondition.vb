' Condition entry of an asset tied to a TAB034 record, built either from a DataRow or from a saved
' XML condition element. Remark and condition are model fields registered in Fields by name, and
' Save2XML writes them together with the id, label and inspection date. When the FLU002 field
' changes, ValueIsChanged re-reads the record, sets the inspection date and restores the stored
' remark. saveFieldToDB writes single fields back unless the base parent is offline, and
' ValueItems supplies a value list read from TAB052.
Imports BelmeDex.AldeNor.Library
Imports System.ComponentModel

Namespace Models.Asset

    Public Class AssetCondition
        Inherits AssetBaseElement
        Implements INotifyPropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Private _valueItems As BindingList(Of BaseModel.baseModelValueItem)
        ''' <summary>
        ''' Loads lazily from TAB052, ordered by FLD_ID; while the list is empty, including after a
        ''' failed or empty query, every read queries again.
        ''' </summary>
        Public ReadOnly Property ValueItems() As BindingList(Of BaseModel.baseModelValueItem)
            Get
                If _valueItems.Count = 0 Then
                    loadValues()
                End If
                Return _valueItems
            End Get
        End Property

        Protected _remark As BaseModel.baseModelField
        Public ReadOnly Property Remark() As BaseModel.baseModelField
            Get
                Return Me._remark
            End Get
        End Property

        Public ReadOnly Property Condition() As BaseModel.baseModelField
            Get
                Return Me._condition
            End Get
        End Property

        Protected WithEvents _condition As BaseModel.baseModelIntegerField

        ''' <summary>
        ''' Appends a condition element with a fields child; _remark and _condition are
        ''' dereferenced, so both must have been created.
        ''' </summary>
        Public Sub Save2XML(ByRef xmlComponents As Xml.XmlElement)
            Dim componentElement As Xml.XmlElement
            componentElement = xmlComponents.AppendChild(xmlComponents.OwnerDocument.CreateElement("condition"))
            Dim xmlFields As Xml.XmlElement
            xmlFields = componentElement.AppendChild(componentElement.OwnerDocument.CreateElement("fields"))
            AddXMLReadOnlyField(xmlFields, "id", Me._id.ToString)
            AddXMLReadOnlyField(xmlFields, "component", Me.LabelText)
            AddXMLReadOnlyField(xmlFields, "inspectiondate", Me._inspectionDate)

            Me._remark.Save2XML(xmlFields)
            Me._condition.Save2XML(xmlFields)

        End Sub

        Protected _inspectionDate As Date
        ''' <summary>
        ''' An unset date (zero ticks, the Date default) reads as DBNull.Value, so a condition
        ''' loaded from a DataRow, which never sets the date, reports no date. The setter converts
        ''' the assigned object to Date and notifies listeners.
        ''' </summary>
        Public Property InspectionDate() As Object
            Get
                If Me._inspectionDate.Ticks = 0 Then
                    Return DBNull.Value
                Else
                    Return Me._inspectionDate
                End If
            End Get
            Set(ByVal value As Object)
                Me._inspectionDate = value
                RaisePropertyChanged("InspectionDate")
            End Set
        End Property

        Public Sub New(ByRef parent As Object, ByRef dr As DataRow)
            ' loadData runs before init, so Fields and the label are filled before _table and the
            ' value list are set.
            MyBase.New(parent, dr("TAB034_KEYID"))
            loadData(dr)
            init()
        End Sub

        Public Sub New(ByRef parent As Object, ByRef xml As Xml.XmlElement)
            ' The id is 0 until the "id" field is read. The remark and condition exist only if the
            ' XML has "remark" and "condition" fields.
            MyBase.New(parent, 0)
            init()
            loadComponentFromXML(xml)
        End Sub


        ''' <summary>
        ''' Binds the element to table TAB034 and starts an empty value list, which ValueItems fills
        ''' on demand.
        ''' </summary>
        Private Sub init()
            Me._table = "TAB034"
            _valueItems = New BindingList(Of BaseModel.baseModelValueItem)
        End Sub


        Private Sub loadValues()

            Dim dt As DataTable = Nothing
            ' On failure the current list is kept and no change is raised.
            If Me._server.GetDataDB(dt, "SELECT KEYID, FLD_ID, FLD_OM FROM TAB052 ORDER BY FLD_ID", "TAB052", True) Then
                _valueItems.Clear()
                For Each row As DataRow In dt.Rows
                    _valueItems.Add(New BaseModel.baseModelValueItem(row("KEYID"), CStr(row("FLD_OM"))))
                Next
                RaisePropertyChanged("ValueItems")
            End If

        End Sub
        Private Sub loadData(ByRef dr As DataRow)
            ' Cleared first so that only the two fields from this row are registered.
            Me.Fields.Clear()
            Me._remark = New BaseModel.baseModelField(Me, "remark", "FLU007", dr("ConditionRemark").ToString)
            Me.Fields.Add("remark", _remark)
            Me._condition = New BaseModel.baseModelIntegerField(Me, "condition", "FLU002", dr("Condition"))
            Me.Fields.Add("condition", Me._condition)
            Me.LabelText = CStr(dr("Component"))
        End Sub

        Protected Sub loadComponentFromXML(ByRef xmlEle As Xml.XmlElement)
            For Each xmlFld As Xml.XmlElement In xmlEle.SelectNodes("fields/field")

                Select Case xmlFld.GetAttribute("name")
                    Case "id"
                        Me._id = xmlFld.InnerText
                    Case "component"
                        Me.LabelText = xmlFld.InnerText
                    Case "inspectiondate"
                        ' The text is converted implicitly to Date, so its format must parse under
                        ' the current culture.
                        Me._inspectionDate = xmlFld.InnerText
                    Case "condition"
                        Me._condition = New BaseModel.baseModelIntegerField(Me, "condition", xmlFld)
                        Me.Fields.Add("condition", Me._condition)
                    Case "remark", "remarks"
                        ' The remark is read from a field named "remark" (or "remarks").
                        Me._remark = New BaseModel.baseModelField(Me, "remark", xmlFld)
                        Me.Fields.Add("remark", Me._remark)

                End Select
            Next

            Me._xmlElement = xmlEle
        End Sub

        ''' <summary>
        ''' Returns True only when online and the record with this id both loads and saves; a failed
        ''' save shows its error text in a message box and returns False.
        ''' </summary>
        Protected Overrides Function saveFieldToDB(ByVal dbField As String, ByVal value As Object) As Boolean
            Dim errorMSG As String = ""
            saveFieldToDB = False

            If Not Me.BaseParent.IsOfflineMode Then
                Dim rec As SWRecord = _server.GetRecord(Me._table)
                If rec.Load(Me._id) Then
                    rec.PutField(dbField, value)
                    If Not rec.Save(errorMSG) Then
                        MsgBox(errorMSG, MsgBoxStyle.Critical, "Fout bij opslaan")
                    Else
                        saveFieldToDB = True
                    End If
                End If
            End If
        End Function
        Protected Friend Overrides Sub ValueIsChanged(ByRef field As BaseModel.baseModelField)
            ' Only a change of the FLU002 field triggers this.
            If field.DBField = "FLU002" Then
                Dim itemRow As DataRow = Nothing
                ' The id is formatted with the invariant culture, so an id of 1234 becomes "KEYID
                ' = 1234". When the row is read, the inspection date becomes one day after today
                ' and the remark resets to the stored FLU007 value.
                If Me._server.GetDataDB(itemRow, "SELECT * FROM TAB034 WHERE TAB034.KEYID = " & CLng(Me._id).ToString(Globalization.CultureInfo.InvariantCulture), "TAB034", True) Then
                    Me.InspectionDate = Date.Today.AddDays(1)
                    Me.Fields("remark").ResetValue(itemRow("FLU007"))
                End If
            End If
        End Sub


        ''' <summary>
        ''' Saving XML is delegated to the owning asset.
        ''' </summary>
        Protected Friend Overrides Sub saveXML()
            Me.Asset.saveXML()
        End Sub

    End Class

End Namespace
