' Loads, edits, copies and persists one inspection row of table TBU004 together with its object,
' pumps, groups and active document. From the database, loadData turns the row into an XML
' document, taken from FLU005 or built from the row's columns when that is empty, and LoadFromXML
' then binds every field to that document. Offline, the model is filled from an XML element
' instead. Pumps and groups load lazily from the database unless LoadFromXML already filled them.
' Edits land in the XML, and SaveXMLToDB writes changed fields, pumps and groups back before
' storing the whole document in FLU005 or in an offline file.
Imports System.Xml
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library.Registry
Imports BelmeDex.Shared.Library.Extensions
Imports GaldeRia.SAM.Library.Models.BaseModel


Namespace Models.Inspection



    Public Class InspectionModel
        Inherits baseModel

        ''' <summary>
        ''' Registry key whose Organisation value names a subkey; that subkey's OfflineFileName
        ''' value is the file saveXML writes to in offline mode.
        ''' </summary>
        Private Const CURegistryPath = "Software\GaldeRia systems\SAM\WinApp"

        ''' <summary>
        ''' Document the inspection was loaded from by loadData(id); its inspections/inspection
        ''' element is what the fields, pumps and groups are bound to.
        ''' </summary>
        Private _xmlDocument As XmlDocument

        Private _key As String
        Private _inspectionDate As baseModelDateField
        Private _description As baseModelField
        Private _inspectedBy As baseModelField
        Private _xmlField As baseModelField
        Private _objectId As Integer
        Private _state As baseModelField

        ''' <summary>
        ''' Set once pumps or groups are filled, by LoadFromXML or by a successful query, so the
        ''' Pumps and Groups getters stop querying.
        ''' </summary>
        Private _pumpsLoaded As Boolean = False
        Private _groupsLoaded As Boolean = False

        Private _pumps As List(Of InspectionPump)

        ''' <summary>
        ''' Keyed by group Id when read from XML and by the Soort value when read from the database.
        ''' </summary>
        Private _groups As Dictionary(Of String, InspectionGroup)

        Private _object As InspectionObject

        ''' <summary>
        ''' Active document for this inspection; stays Nothing until loadDocument or AddDocument
        ''' sets it.
        ''' </summary>
        Private _document As InspectionDocument

        ''' <summary>
        ''' Inserts a TBU004 row for the object with state "1" and clears cached TBU004 data so the
        ''' reload sees the row. It then returns the fully loaded model through the ByRef inspection
        ''' argument. On a failed Add or Save it returns False and leaves inspection untouched;
        ''' Save's message lands in Error.
        ''' </summary>
        Public Shared Function CreateInspection(ByRef server As Server, ByVal objectId As Integer, ByRef inspection As InspectionModel, Optional ByRef [Error] As String = "") As Boolean
            Dim blnReturn As Boolean = False

            Dim SWRecord As SWRecord = server.GetRecord("TBU004")

            If SWRecord.Add Then
                SWRecord.PutField("FLU001", objectId)
                SWRecord.PutField("FLU003", "1")

                If SWRecord.Save([Error]) Then
                    server.Cache.ClearWithtag("TBU004")
                    inspection = New InspectionModel(SWRecord.GetField("KEYID"), server)
                    blnReturn = True
                End If
            End If

            SWRecord = Nothing

            Return blnReturn
        End Function

        Public Sub New(ByRef server As Server)

            Call init(server)
        End Sub

        Public Sub New(ByVal Id As Integer, ByRef server As Server)

            Call init(server)
            Call loadData(Id)
        End Sub

        Public Sub New(ByVal objectId As Integer, ByVal id As Integer, ByRef server As Server)

            Call init(server)
            Call loadData(objectId, id)
        End Sub

        Public Sub New(ByRef drInspection As DataRow, ByRef xmlDocument As XmlDocument, ByRef server As Server)

            Call init(server)
            Call loadData(drInspection, xmlDocument)

        End Sub

        Public Sub New(ByRef xmlInspection As XmlElement)
            ' Offline mode is set before init so later saves go to the offline file instead of the
            ' database; no server is kept.
            Me.OfflineMode = True
            Call init(Nothing)
            Me.LoadFromXML(xmlInspection)
        End Sub

        Public Sub New(ByRef xmlInspection As XmlElement, ByRef server As Server)

            Call init(server)
            Me.LoadFromXML(xmlInspection)
        End Sub

        Public ReadOnly Property Key() As String
            Get
                Return _key
            End Get
        End Property

        Public Property ObjectId() As Integer
            Get
                Return _objectId
            End Get
            Set(ByVal value As Integer)
                _objectId = value

            End Set
        End Property

        Public Property InspectionDate() As Date?
            Get
                Return _inspectionDate.Value
            End Get
            Set(ByVal value As Date?)
                _inspectionDate.Value = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return _description.Value
            End Get
            Set(ByVal value As String)
                _description.Value = value
            End Set
        End Property

        Public Property InspectedBy() As String
            Get
                Return _inspectedBy.Value
            End Get
            Set(ByVal value As String)
                _inspectedBy.Value = value
            End Set
        End Property

        Public Property State() As String
            Get
                Return _state.Value
            End Get
            Set(ByVal value As String)
                _state.Value = value
            End Set
        End Property

        Public ReadOnly Property ObjectInfo() As InspectionObject
            Get
                Return _object
            End Get
        End Property

        Public ReadOnly Property Document() As InspectionDocument
            Get
                Return _document
            End Get
        End Property


        ''' <summary>
        ''' A failed query leaves the flag False, so the next access retries, and returns whatever
        ''' _groups held before.
        ''' </summary>
        Public ReadOnly Property Groups() As Dictionary(Of String, InspectionGroup)
            Get
                If Not _groupsLoaded Then
                    Call loadInspectionGroups()
                End If

                Return _groups
            End Get
        End Property

        ''' <summary>
        ''' A failed query leaves an empty list and the flag False, so the next access queries
        ''' again.
        ''' </summary>
        Public ReadOnly Property Pumps() As List(Of InspectionPump)
            Get
                If Not _pumpsLoaded Then
                    loadInspectionPumps()
                End If

                Return _pumps
            End Get
        End Property

        ''' <summary>
        ''' Copies the current TBU004 row and, on success, reloads this same instance from the new
        ''' row. Afterwards the object represents the copy, not the original.
        ''' </summary>
        Public Function CopyInspection(Optional ByRef [Error] As String = "") As Boolean

            CopyInspection = False

            Dim newRecord As SWRecord = _server.GetRecord("TBU004")
            If newRecord.Copy(_id) Then
                ' The copy gets no key, no inspection date and no stored XML, and its state goes
                ' back to "1".
                newRecord.PutField("FLD_ID", Nothing)
                newRecord.PutField("FLU002", Nothing)
                newRecord.PutField("FLU003", "1")
                newRecord.PutField("FLU005", Nothing)

                If newRecord.Save([Error]) Then
                    _server.Cache.ClearWithTag("TBU004")
                    ' The cache was cleared just before, so loadData reads the fresh row by its
                    ' new key.
                    Call loadData(CInt(newRecord.GetField("KEYID")))

                    CopyInspection = True
                End If
            End If
        End Function


        ''' <summary>
        ''' Binds each known field to its XML field element, so later edits change the XML in place.
        ''' The element is expected to hold both a pumps and a groups child. Each field is added to
        ''' Fields, which is why loadData(id) clears Fields before calling this.
        ''' </summary>
        Public Sub LoadFromXML(ByRef xmlEle As XmlElement)

            _xmlElement = xmlEle
            For Each child As XmlElement In xmlEle.SelectNodes("fields/field")
                Select Case child.GetAttribute("name")
                    Case "id"
                        _id = child.InnerText
                    Case "key"
                        _key = child.InnerText
                    Case "description"
                        _description = New baseModelField(Me, "description", child)
                        Fields.Add("description", _description)
                    Case "inspectiondate"
                        _inspectionDate = New baseModelDateField(Me, "inspectiondate", child)
                        Fields.Add("inspectiondate", _inspectionDate)
                    Case "inspectedby"
                        _inspectedBy = New baseModelField(Me, "inspectedby", child)
                        Fields.Add("inspectedby", _inspectedBy)
                    Case "state"
                        _state = New baseModelField(Me, "state", child)
                        Fields.Add("state", _state)
                    Case "objectid"
                        _objectId = CInt(child.InnerText)
                End Select
            Next

            _object = New InspectionObject(Me, xmlEle)

            _pumps = New List(Of InspectionPump)
            For Each pump As XmlElement In xmlEle.SelectSingleNode("pumps").ChildNodes
                _pumps.Add(New InspectionPump(Me, pump))
            Next

            ' Marking the list loaded keeps the Pumps getter from replacing these XML-backed items
            ' with a database query; the same holds for groups below.
            _pumpsLoaded = True

            _groups = New Dictionary(Of String, InspectionGroup)
            For Each group As XmlElement In xmlEle.SelectSingleNode("groups").ChildNodes
                Dim myGroup As New InspectionGroup(Me, group)
                ' Dictionary.Add throws if two group elements yield the same Id.
                _groups.Add(myGroup.Id, myGroup)
            Next

            _groupsLoaded = True

        End Sub

        ''' <summary>
        ''' Writes an inspection element in the layout LoadFromXML reads back: fields/field entries,
        ''' the object, then pumps and groups. Going through the Pumps and Groups properties means
        ''' unloaded lists are queried from the database first.
        ''' </summary>
        Public Function Save2XML(ByRef xmlDocEle As XmlElement) As Boolean

            Dim xmlInspectionEle As XmlElement = xmlDocEle.OwnerDocument.CreateElement("inspection")
            xmlDocEle.AppendChild(xmlInspectionEle)

            Dim xmlFieldsEle As XmlElement = xmlInspectionEle.OwnerDocument.CreateElement("fields")
            xmlInspectionEle.AppendChild(xmlFieldsEle)

            baseModel.AddXMLReadOnlyField(xmlFieldsEle, "id", _id.ToString)
            baseModel.AddXMLReadOnlyField(xmlFieldsEle, "objectid", _objectId.ToString)
            baseModel.AddXMLReadOnlyField(xmlFieldsEle, "key", _key)

            _state.Save2XML(xmlFieldsEle)
            _description.Save2XML(xmlFieldsEle)
            _inspectionDate.Save2XML(xmlFieldsEle)
            _inspectedBy.Save2XML(xmlFieldsEle)

            _object.Save2XML(xmlInspectionEle)

            Dim xmlPumpsEle As XmlElement = xmlInspectionEle.OwnerDocument.CreateElement("pumps")
            xmlInspectionEle.AppendChild(xmlPumpsEle)

            For Each pump As InspectionPump In Pumps
                Call pump.Save2XML(xmlPumpsEle)
            Next

            Dim xmlGroupsEle As XmlElement = xmlInspectionEle.OwnerDocument.CreateElement("groups")
            xmlInspectionEle.AppendChild(xmlGroupsEle)

            For Each group As InspectionGroup In Groups.Values
                Call group.Save2XML(xmlGroupsEle)
            Next

        End Function

        ''' <summary>
        ''' The outer test finds changed fields anywhere under the inspection, including those of
        ''' pumps and groups. The inner test looks only at the inspection's own fields. Example: if
        ''' only a pump field changed, the inspection fields are skipped but pumps, groups and the
        ''' whole XML are still saved. With no change at all, nothing is written and False is
        ''' returned.
        ''' </summary>
        Public Function SaveXMLToDB() As Boolean

            SaveXMLToDB = False

            ' Batch mode spans all field, pump and group saves and is stopped on both paths.
            Me.StartBatchMode()

            If _xmlElement.SelectNodes(".//fields/field[@changed='1']").Count > 0 Then
                If _xmlElement.SelectNodes("fields/field[@changed='1']").Count > 0 Then
                    If _description.isChanged Then _description.SaveValue()
                    If _inspectionDate.isChanged Then _inspectionDate.SaveValue()
                    If _inspectedBy.isChanged Then _inspectedBy.SaveValue()
                    If _state.isChanged Then _state.SaveValue()

                    ' Clearing the flags after saving keeps the same edits from being written
                    ' again on the next call, and the stored XML carries the cleared flags.
                    For Each element As XmlElement In _xmlElement.SelectNodes("fields/field[@changed='1']")
                        element.SetAttribute("changed", "0")
                    Next

                End If

                For Each pump As InspectionPump In Pumps
                    pump.SaveXMLToDB()
                Next

                For Each group As InspectionGroup In Groups.Values
                    group.SaveXMLToDB()
                Next

                saveXML()

                SaveXMLToDB = True
            End If

            Me.StopBatchMode()

        End Function

        ''' <summary>
        ''' Adds a TBU013 row linking the document to this inspection with FLU002 "2", then sets
        ''' FLU002 to "1" on every other TBU013 row of this inspection. The new link is then the
        ''' only one left at "2". In offline mode nothing happens and False is returned.
        ''' </summary>
        Public Function AddDocument(ByVal documentId As Integer) As Boolean

            Dim lastError As String = ""
            AddDocument = False

            If Not Me.IsOfflineMode Then
                Dim SWRecord As SWRecord = _server.GetRecord("TBU013")
                If SWRecord.Add Then
                    SWRecord.PutField("FLU001", documentId)
                    SWRecord.PutField("FLU002", "2")
                    SWRecord.PutField("FLU006", _id)

                    If SWRecord.Save(lastError) Then
                        _server.ExecuteDB(String.Format("UPDATE TBU013 SET FLU002 = '1' WHERE FLU006= {0} AND KEYID <> {1}", SWRecord.GetField("FLU006"), SWRecord.GetField("KEYID")), False)
                        _server.Cache.ClearWithtag("TBU013")

                        ' Creates the document holder if loadDocument never ran, then reloads it
                        ' so it picks up the new link.
                        If _document Is Nothing Then _document = New InspectionDocument(_server)
                        _document.LoadActiveDocument(CInt(_id))
                        AddDocument = True
                    End If
                End If
            End If
        End Function

        ''' <summary>
        ''' Online and outside cache mode, the whole owner document goes into FLU005 and cached rows
        ''' of the table are dropped. In offline mode it is written to the file named under
        ''' CURegistryPath. In cache mode nothing is written on either branch.
        ''' </summary>
        Protected Friend Overrides Sub saveXML()

            If Not Me.IsOfflineMode And Not Me.IsCacheMode Then
                If Not _xmlElement Is Nothing Then
                    If saveFieldToDB("FLU005", _xmlElement.OwnerDocument.OuterXml) Then
                        _server.Cache.ClearWithtag(table)
                    End If
                End If
            Else
                If Not Me.IsCacheMode Then _xmlElement.OwnerDocument.Save(Functions.ReadCUString(CURegistryPath.EndWithSlash & Functions.ReadCUString(CURegistryPath, "Organisation", ""), "OfflineFileName", ""))
            End If
        End Sub

        ''' <summary>
        ''' With id above zero this is just loadData(id). Otherwise it loads the object's TBU004 row
        ''' that comes first in descending FLD_ID order among rows whose state is not "3". Example:
        ''' with FLD_ID 10 in state "3" and FLD_ID 9 in state "1", the row with FLD_ID 9 is loaded.
        ''' If no row matches, the model stays unloaded.
        ''' </summary>
        Protected Sub loadData(ByVal objectId As Integer, ByVal id As Integer)
            '
            ' NOTE: deze methode is niet volledig uitgewerkt, mocht dit traject nog enige kans van slagen krijgen dan moet dit even worden aangepast telkens wanneer daar in de toekomst gebruik van gemaakt wordt
            '
            Dim sqlSelect As String

            Dim DR As DataRow = Nothing

            If id > 0 Then
                '
                ' Laden inspectie met id > 0
                '
                Call loadData(id)
            Else
                sqlSelect = "SELECT TOP 1 TBU004.KEYID AS KEYID" & _
                    " FROM TBU004" & _
                    " WHERE TBU004.FLU001 = {0} AND TBU004.FLU003 <> '3' ORDER BY TBU004.FLD_ID DESC"

                sqlSelect = String.Format(sqlSelect, objectId)

                If _server.GetDataDB(DR, sqlSelect, "TBU004", True) Then
                    Call loadData(CInt(DR("KEYID")))
                End If
            End If


        End Sub


        ''' <summary>
        ''' Reads the row and its XML from FLU005. When that column is empty, a throwaway
        ''' InspectionModel is built from the row only for a side effect. _xmlDocument is passed
        ''' ByRef down to loadData(DataRow, XmlDocument), which assigns the freshly built document
        ''' to it, so this instance's field ends up holding that XML.
        ''' </summary>
        Protected Sub loadData(ByVal id As Integer)
            Dim sqlSelect As String

            Dim DR As DataRow = Nothing

            sqlSelect = "SELECT TOP 1 TBU004.KEYID AS KEYID, ISNULL(TBU004.FLU005, '') AS TBU004_FLU005, TBU004.FLD_ID AS TBU004_FLD_ID, TBU004.FLD_OM AS TBU004_FLD_OM, TBU004.FLU002 AS TBU004_FLU002, TBU004.FLU003 AS TBU004_FLU003, TBU004.FLU004 AS TBU004_FLU004, TBU004.FLU001 AS TBU004_FLU001" + _
                        " FROM TBU004" + _
                        " WHERE TBU004.KEYID = {0} "

            If _server.GetDataDB(DR, String.Format(sqlSelect, id), "TBU004", True) Then
                If DR("TBU004_FLU005").ToString.Length = 0 Then
                    Dim newInspection As New InspectionModel(DR, _xmlDocument, _server)
                Else
                    _xmlDocument = New XmlDocument
                    _xmlDocument.LoadXml(CStr(DR("TBU004_FLU005")))
                End If
                ' LoadFromXML adds every field again, so the old entries must go first.
                Fields.Clear()
                Me.StartCacheMode()

                ' pc van changed attribuut af halen cache laden zetten ze weer op 1 dan werken we vanuit cache
                For Each element As XmlElement In _xmlDocument.SelectNodes(".//fields/field[@changed='1']")
                    element.SetAttribute("changed", "0")
                Next

                ' Fields, pumps and groups are rebound to this instance from the document; those
                ' built by the throwaway model are discarded.
                LoadFromXML(CType(_xmlDocument.SelectSingleNode("inspections/inspection"), XmlElement))

                ' Option lists are filled only after LoadFromXML, because they add to the
                ' _description and _inspectedBy objects it just created.
                Call loadDescriptionValues()
                Call loadInspectedbyValues()
                Call loadDocument()

            End If

        End Sub

        ''' <summary>
        ''' Maps the row's columns to fields and serialises the result into a new XML document
        ''' assigned to the ByRef argument. _id and _objectId must be set before Save2XML, because
        ''' it triggers the group query on the inspection id and the pump query on the object id.
        ''' </summary>
        Protected Sub loadData(ByRef drInspection As DataRow, ByRef xmlDocument As XmlDocument)

            _id = drInspection("KEYID")
            _key = drInspection("TBU004_FLD_ID")
            _description = New baseModelField(Me, "description", "FLD_OM", drInspection("TBU004_FLD_OM").ToString)

            If Not IsDBNull(drInspection("TBU004_FLU002")) Then
                ' A NULL FLU002 becomes an empty date field rather than a conversion of DBNull.
                _inspectionDate = New baseModelDateField(Me, "inspectiondate", "FLU002", drInspection("TBU004_FLU002"))
            Else
                _inspectionDate = New baseModelDateField(Me, "inspectiondate", "FLU002", Nothing)
            End If

            _inspectedBy = New baseModelField(Me, "inspectedby", "FLU004", drInspection("TBU004_FLU004").ToString)

            _state = New baseModelField(Me, "state", "FLU003", drInspection("TBU004_FLU003"))
            _objectId = drInspection("TBU004_FLU001")
            _object = New InspectionObject(Me, _objectId)

            _xmlField = New baseModelField(Me, "xml", "FLU005", "")

            xmlDocument = New XmlDocument
            xmlDocument.AppendChild(xmlDocument.CreateElement("inspections"))
            Call Save2XML(xmlDocument.DocumentElement)
            ' The serialised document becomes the value of the field object for column FLU005.
            _xmlField.Value = xmlDocument.OuterXml

        End Sub

        ''' <summary>
        ''' Every constructor passes through here, so the table used for saves and cache clearing is
        ''' TBU004.
        ''' </summary>
        Private Sub init(ByRef server As Server)
            _server = server
            _table = "TBU004"
        End Sub

        Private Sub init()
            _table = "TBU004"
        End Sub

        ''' <summary>
        ''' Adds each non-NULL FLD_OM from TAB031 as an inspected-by choice, passing the text as
        ''' both arguments.
        ''' </summary>
        Private Sub loadInspectedbyValues()

            Dim DT As DataTable = Nothing

            If _server.GetDataDB(DT, "SELECT FLD_OM FROM TAB031 WHERE NOT FLD_OM IS NULL", "TAB031", True) Then

                For Each DR As DataRow In DT.Rows
                    _inspectedBy.Values.Add(New baseModelValueItem(DR("FLD_OM"), CStr(DR("FLD_OM"))))
                Next
            End If
        End Sub

        ''' <summary>
        ''' Replaces the description choices with TBU017 entries whose FLU001 is "2"; a failed query
        ''' keeps the previous choices.
        ''' </summary>
        Private Sub loadDescriptionValues()

            Dim DT As DataTable = Nothing

            If _server.GetDataDB(DT, "SELECT FLD_OM FROM TBU017 WHERE FLU001 = '2' AND NOT FLD_OM IS NULL", "TBU017", True) Then
                _description.Values.Clear()

                For Each DR As DataRow In DT.Rows
                    _description.Values.Add(New baseModelValueItem(DR("FLD_OM"), CStr(DR("FLD_OM"))))
                Next
            End If

        End Sub

        ''' <summary>
        ''' Makes a new document holder each time, replacing any earlier one.
        ''' </summary>
        Private Sub loadDocument()
            _document = New InspectionDocument(_server)
            _document.LoadActiveDocument(CInt(_id))
        End Sub

        ''' <summary>
        ''' Builds one group per distinct Soort from this inspection's TBU005 rows where
        ''' TAB034X.FLD009 is NULL. Soort is TAB034X.FLU001, or the linked TBU001.FLU003 when that
        ''' is NULL.
        ''' </summary>
        Private Sub loadInspectionGroups()
            '
            '   Ophalen van inspectie-groepen voor deze inspectie.
            '
            Dim DT As DataTable = Nothing

            Dim sqlSelect As String

            sqlSelect = "SELECT DISTINCT ISNULL(TAB034X.FLU001, TBU001.FLU003) AS Soort" + _
                        " FROM TBU005" + _
                        " LEFT OUTER JOIN (TAB034 INNER JOIN TBU010 ON TAB034.FLU004 = TBU010.FLU001" + _
                        " AND TBU010.FLU003 = '2') ON TAB034.KEYID = TBU005.FLU001" + _
                        " LEFT OUTER JOIN TAB034 AS TAB034X ON TAB034X.KEYID = TBU005.FLU001" + _
                        " LEFT OUTER JOIN TBU001 ON TAB034X.FLU004 = TBU001.KEYID" + _
                        " WHERE TBU005.FLU004 = {0}" + _
                        " AND TAB034X.FLD009 IS NULL" + _
                        " ORDER BY ISNULL(TAB034X.FLU001, TBU001.FLU003)"


            If _server.GetDataDB(DT, String.Format(sqlSelect, _id), "TBU005") Then
                _groups = New Dictionary(Of String, InspectionGroup)

                For Each DR As DataRow In DT.Rows
                    ' The Keys check guards Add against repeated keys, since different rows can
                    ' give the same string.
                    If Not _groups.Keys.Contains(DR("Soort").ToString) Then
                        _groups.Add(DR("Soort").ToString, New InspectionGroup(Me, DR("Soort").ToString))
                    End If
                Next

                _groupsLoaded = True
            End If
        End Sub

        ''' <summary>
        ''' Pumps come from TAB017 rows whose FLD019 matches the object id, sorted by FLD_OM. The
        ''' list is replaced before the query runs.
        ''' </summary>
        Private Sub loadInspectionPumps()
            Dim DT As DataTable = Nothing
            _pumps = New List(Of InspectionPump)

            Dim sqlSelect As String
            sqlSelect = "SELECT KEYID, FLD_OM FROM TAB017 WHERE FLD019 = {0} ORDER BY FLD_OM"

            If _server.GetDataDB(DT, String.Format(sqlSelect, _objectId), "TAB017", True) Then

                For Each DR As DataRow In DT.Rows
                    _pumps.Add(New InspectionPump(Me, CInt(DR("KEYID")), DR("FLD_OM").ToString))
                Next

                _pumpsLoaded = True
            End If
        End Sub

    End Class
End Namespace
