' Represents one TAB033 asset as a set of baseModelField objects with child pumps, groups and
' conditions, backed by an XML snapshot that records which fields were edited. Loading by id reads
' the row and either parses the stored XML column or, when that column is empty, builds a snapshot
' from the row and parses it, so the fields end up bound to XML elements before lookup lists and
' images are loaded. Pumps, groups and conditions come from the XML when it is parsed, or
' otherwise from the database the first time their property is read, guarded by the loaded flags.
' Save either validates and writes a new or copied record while the add flag is set, or writes
' back only the changed fields and children inside a batch.
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.[Shared].Library
Imports GaldeRia.SAM.Library.Models.BaseModel
Imports GaldeRia.SAM.Library.Models.Pump
Imports GaldeRia.SAM.Library.Models.Asset

Namespace Models.Asset
    Public Class AssetModel
        Inherits BaseModel.baseModel

#Region "Private variables"
        ''' <summary>
        ''' Snapshot document whose assets/asset element is handed to loadFromXML; loadData(Integer)
        ''' fills it either by parsing the stored XML column or through the ByRef parameter of
        ''' loadData(DataRow, XmlDocument).
        ''' </summary>
        Private _xmlDocument As Xml.XmlDocument
        Private _key As String
        Private _description As baseModelField
        Private _deleted As baseModelField
        Private WithEvents _constructionYear As baseModelField
        Private _assetType As baseModelField
        Private _assetSort As baseModelField
        ''' <summary>
        ''' Plain string rather than a baseModelField, so it is display-only: it is never added to
        ''' Fields, written to XML as an editable field or sent to the record on save.
        ''' </summary>
        Private _assetSortName As String
        Private _zipcode As baseModelField
        Private _houseNumber As baseModelField
        Private _city As baseModelField
        Private _wijk As baseModelField
        Private _street As baseModelField
        Private _gpsx As baseModelField
        Private _gpsy As baseModelField
        Private _gpsz As baseModelField
        Private _remarks As baseModelField
        ''' <summary>
        ''' Only set by loadData(DataRow, XmlDocument), where it receives the serialized snapshot
        ''' under column name FLU061.
        ''' </summary>
        Private _xmlField As baseModelField

        Private _documents As List(Of baseModelDocument)
        Private _images As List(Of baseModelDocument)
        ''' <summary>
        ''' Lazy-load flags for the Pumps, Groups and Conditions properties; loadFromXML sets all
        ''' three, and the database loaders set theirs only when the query succeeds, so a failed
        ''' query is retried on the next property read.
        ''' </summary>
        Private _pumpsLoaded As Boolean
        Private _groupsLoaded As Boolean
        Private _conditionsLoaded As Boolean

        ''' <summary>
        ''' Created by loadImages and refreshed by _addDocument after a document link is saved.
        ''' </summary>
        Private _imageNavigator As DocNavigator

        Private _pumps As List(Of AssetPump)
        Private _conditions As List(Of AssetCondition)
        ''' <summary>
        ''' Keyed by the group identifier text, which is the Soort value in loadGroups and
        ''' CStr(group.Id) in loadFromXML.
        ''' </summary>
        Private _groups As Dictionary(Of String, AssetBaseGroup)

#End Region

#Region "New"

        ''' <summary>
        ''' Sets only the server and table name; no data is loaded, so fields stay Nothing until a
        ''' load method runs.
        ''' </summary>
        Public Sub New(ByRef server As Server)
            Me.init(server)
        End Sub

        ''' <summary>
        ''' Full database load: row, XML snapshot, lookup lists and images, as done by
        ''' loadData(Integer).
        ''' </summary>
        Public Sub New(ByVal Id As Integer, ByRef server As Server)
            Me.init(server)
            Me.loadData(Id)
        End Sub

        ''' <summary>
        ''' Builds fields from an existing row and replaces the caller's XmlDocument variable with a
        ''' new snapshot, because the parameter is passed ByRef.
        ''' </summary>
        Public Sub New(ByRef drAsset As DataRow, ByRef xmlDocument As Xml.XmlDocument, ByRef server As Server)
            Me.init(server)
            Me.loadData(drAsset, xmlDocument)
        End Sub

        ''' <summary>
        ''' Offline constructor: OfflineMode is set before init, and init() leaves _server unset, so
        ''' everything must come from the XML element; _addDocument checks IsOfflineMode and does
        ''' nothing in this mode.
        ''' </summary>
        Public Sub New(ByRef xmlAsset As Xml.XmlElement)
            Me.OfflineMode = True
            Me.init()
            Me.loadFromXML(xmlAsset)
        End Sub

        ''' <summary>
        ''' Same XML parsing as the offline constructor, but keeps the server so that later saves
        ''' and document links can reach the database.
        ''' </summary>
        Public Sub New(ByRef xmlAsset As Xml.XmlElement, ByRef server As Server)
            Me.init(server)
            Me.loadFromXML(xmlAsset)
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Creates an empty TAB033 record, saves it and returns a freshly loaded model through the
        ''' ByRef asset argument; if Add or Save fails, the function falls through to its default
        ''' False and asset is left unchanged.
        ''' </summary>
        Public Shared Function CreateAsset(ByRef server As Server, ByRef asset As AssetModel, Optional ByRef [Error] As String = "") As Boolean
            Dim record As SWRecord = server.GetRecord("TAB033")
            ' Save receives [Error] by reference, so a save failure message reaches the caller
            ' through the optional argument.
            If record.Add Then
                If record.Save([Error]) Then
                    server.Cache.ClearWithTag("TAB033")
                    ' The new KEYID is read back from the saved record, and the model is loaded
                    ' through the (Id, server) constructor so that its snapshot and lists match
                    ' the stored row.
                    asset = New AssetModel(CInt(record.GetField("KEYID")), server)
                    ' Marks the model as new, so its first Save goes through the validating
                    ' CreateAsset path instead of SaveXMLToDB.
                    asset._addMode = True
                    Return True
                End If
            End If
        End Function

        ''' <summary>
        ''' Turns this instance into an unsaved copy: the current id is kept in _copyBaseId so the
        ''' private CreateAsset can call record.Copy on it, while id, key and description are
        ''' blanked for the new record.
        ''' </summary>
        Public Function CopyAsset() As Boolean
            Me._addMode = True
            Me._copyMode = True
            Me._copyBaseId = _id
            Me._id = ""
            Me._key = ""
            Me.Description.Value = ""

            ' Reading Pumps and Groups first triggers their lazy load if needed, so the loaded
            ' flags are True afterwards and the emptied collections are not refilled from the
            ' database.
            Me.Pumps.Clear()
            Me.Groups.Clear()

            Return True
        End Function

        ''' <summary>
        ''' Dispatches on _addMode: new or copied assets are validated and written as a whole
        ''' record, while loaded assets only write the fields and children flagged as changed.
        ''' </summary>
        Public Function Save(ByRef [error] As String) As Boolean
            If Me._addMode Then
                ' Resolves to the private instance overload taking a single String, not the Shared
                ' CreateAsset that takes a server.
                Return Me.CreateAsset([error])
            Else
                Return Me.SaveXMLToDB()
            End If
        End Function

        ''' <summary>
        ''' Validates the required fields in a fixed order and reports only the first one missing in
        ''' [error]; if any check fails the function returns its default False and nothing is
        ''' written.
        ''' </summary>
        Private Function CreateAsset(ByRef [error] As String) As Boolean
            Dim bSaved As Boolean
            ' Get the Correct record for this model
            Dim wait As New WaitCursor(Me)
            ' Key is read-only here and CopyAsset blanks it, so this check passes only if _key was
            ' filled through loadData or loadFromXML.
            If Me.Key.Length = 0 Then
                [error] = "Code is een verplicht veld"
            ElseIf Me._description.ToString.Length = 0 Then
                [error] = "Omschrijving is een verplicht veld"
            ElseIf Me.AssetType.ToString.Length = 0 Then
                [error] = "Type is een verplicht veld"
            ElseIf Me.AssetSort.ToString.Length = 0 Then
                [error] = "Soort is een verplicht veld"
            ElseIf Me.City.ToString.Length = 0 Then
                [error] = "Plaats (Locatie) is een verplicht veld"
            Else

                ' For a plain add the record created by the Shared CreateAsset is reloaded by _id;
                ' for a copy the source record is copied so that columns not set below are carried
                ' over.
                Dim record As SWRecord = _server.GetRecord("TAB033")
                ' bSaved here means the record was loaded or copied successfully; the actual save
                ' result comes from record.Save further down.
                If Not Me._copyMode Then
                    bSaved = record.Load(Me._id)
                Else
                    bSaved = record.Copy(Me._copyBaseId)
                End If

                If bSaved Then
                    record.PutField("FLD_ID", Me._key)
                    record.PutField("FLD_OM", Me._description.ToString)
                    record.PutField("FLD013", Me._constructionYear.ToString)
                    record.PutField("FLU006", Me._zipcode.ToString)
                    record.PutField("FLD005", Me._assetType.Value)
                    record.PutField("FLD001", Me._city.Value)
                    record.PutField("FLD002", Me._wijk.Value)
                    record.PutField("FLD003", Me._street.Value)
                    record.PutField("FLD006", Me._assetSort.Value)
                    record.PutField("FLD014", Me._remarks.ToString)
                    record.PutField("FLU003", Me._gpsx.ToString)
                    record.PutField("FLU004", Me._gpsy.ToString)
                    record.PutField("FLU005", Me._gpsz.ToString)
                    ' FLU061 is the column that loadData(Integer) selects as XML; blanking it
                    ' makes the next load rebuild the snapshot from the freshly written columns
                    ' instead of parsing stale XML.
                    record.PutField("FLU061", "")
                    If record.Save([error]) Then
                        Me._server.Cache.ClearWithTag("TAB033")
                        ' Reloads through loadData(Integer), which reparses the snapshot;
                        ' loadFromXML then clears _addMode and _copyMode, so later saves take the
                        ' SaveXMLToDB path.
                        Me.loadData(CInt(record.GetField("KEYID").ToString))
                        Return True
                    End If
                End If
            End If
        End Function

#End Region

#Region "Properties"

        ''' <summary>
        ''' The asset code as defined in SAM
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Key() As String
            Get
                Return Me._key
            End Get
        End Property

        Public ReadOnly Property Description() As baseModelField
            Get
                Return Me._description
            End Get
        End Property

        Public ReadOnly Property Deleted() As baseModelField
            Get
                Return Me._deleted
            End Get
        End Property

        Public ReadOnly Property ConstructionYear() As baseModelField
            Get
                Return Me._constructionYear
            End Get
        End Property

        Public ReadOnly Property HouseNumber() As baseModelField
            Get
                Return Me._houseNumber
            End Get
        End Property

        Public ReadOnly Property AssetSortName() As String
            Get
                Return Me._assetSortName
            End Get
        End Property

        Public ReadOnly Property Zipcode() As baseModelField
            Get
                Return Me._zipcode
            End Get
        End Property

        Public ReadOnly Property AssetType() As baseModelField
            Get
                Return Me._assetType
            End Get
        End Property

        Public ReadOnly Property AssetSort() As baseModelField
            Get
                Return Me._assetSort
            End Get
        End Property

        Public ReadOnly Property City() As baseModelField
            Get
                Return Me._city
            End Get
        End Property

        Public ReadOnly Property Wijk() As baseModelField
            Get
                Return Me._wijk
            End Get
        End Property

        Public ReadOnly Property Street() As baseModelField
            Get
                Return Me._street
            End Get
        End Property

        Public ReadOnly Property GPSX() As baseModelField
            Get
                Return Me._gpsx
            End Get
        End Property

        Public ReadOnly Property GPSY() As baseModelField
            Get
                Return Me._gpsy
            End Get
        End Property

        Public ReadOnly Property GPSZ() As baseModelField
            Get
                Return Me._gpsz
            End Get
        End Property

        Public ReadOnly Property Remarks() As baseModelField
            Get
                Return Me._remarks
            End Get
        End Property

        ''' <summary>
        ''' The first read runs loadGroups; if that query fails, _groupsLoaded stays False and
        ''' _groups keeps whatever it held before, which may be Nothing.
        ''' </summary>
        Public ReadOnly Property Groups() As Dictionary(Of String, AssetBaseGroup)
            Get
                If Not Me._groupsLoaded Then
                    Me.loadGroups()
                End If
                Return Me._groups
            End Get
        End Property

        Public ReadOnly Property Images() As List(Of baseModelDocument)
            Get
                Return Me._images
            End Get
        End Property

        Public ReadOnly Property ImageNavigator() As DocNavigator
            Get
                Return Me._imageNavigator
            End Get
        End Property

        ''' <summary>
        ''' The first read runs loadPumps, which replaces _pumps with a new list before querying, so
        ''' a failed query yields an empty list that is queried again on the next read.
        ''' </summary>
        Public ReadOnly Property Pumps() As List(Of AssetPump)
            Get
                If Not Me._pumpsLoaded Then
                    Me.loadPumps()
                End If
                Return Me._pumps
            End Get
        End Property

#End Region

#Region "Load Data"

        ''' <summary>
        ''' Loads the asset row by KEYID and turns it into XML-bound fields; when GetDataDB fails,
        ''' nothing is changed and the method simply returns.
        ''' </summary>
        Protected Sub loadData(ByVal id As Integer)
            Dim drAsset As DataRow = Nothing
            Dim sql As String

            ' The RIGHT JOIN keeps the asset row even when FLD006 matches no TAB002 row; in that
            ' case AssetSortName comes back null and ToString gives an empty string.
            sql = "SELECT TAB002.FLD_OM AS AssetSortName, TAB033.*, TAB033.FLU061 AS XML FROM TAB002 RIGHT JOIN TAB033 ON TAB002.KEYID = TAB033.FLD006 WHERE TAB033.KEYID = {0}"
            If Me._server.GetDataDB(drAsset, String.Format(sql, id), "TAB033") Then
                ' Fields is cleared before any loader adds entries, so that field names added
                ' again by loadFromXML do not collide with stale entries.
                Me.Fields.Clear()
                Me.StartCacheMode()

                ' Check if there is an XML present
                If drAsset("XML").ToString.Length = 0 Then
                    ' A snapshot is built from the row and loaded, so the asset can be saved from XML.
                    Me.loadData(drAsset, Me._xmlDocument)
                    ' loadData(DataRow) filled Fields with row-based fields; they are cleared here
                    ' so that loadFromXML can add XML-bound fields under the same names.
                    Me.Fields.Clear()
                    ' Rebuilding from the snapshot just created makes a fresh asset behave like
                    ' one loaded from stored XML, so SaveXMLToDB can later find changed='1'
                    ' attributes on its elements.
                    Me.loadFromXML(CType(Me._xmlDocument.SelectSingleNode("assets/asset"), Xml.XmlElement))
                    ' The generated snapshot has no conditions element, so loadFromXML leaves an
                    ' empty list and marks it loaded; resetting the flag makes the Conditions
                    ' property query the database instead.
                    Me._conditionsLoaded = False
                Else
                    ' Stored snapshot path: the XML column is parsed as is, so conditions come
                    ' from its conditions element if present, and no database loaders run for the
                    ' children.
                    Me._xmlDocument = New Xml.XmlDocument
                    Me._xmlDocument.LoadXml(CStr(drAsset("XML")))
                    Me.loadFromXML(CType(Me._xmlDocument.SelectSingleNode("assets/asset"), Xml.XmlElement))
                End If

                ' load Lists 
                ' ==================
                Me.loadAssetSortValues()
                ' The value lists are filled after loadFromXML because each loader writes into the
                ' Values of a field object that must already exist; a snapshot lacking one of
                ' these fields would leave it Nothing.
                Me.loadAssetTypeValues()
                Me.loadCityValues()
                Me.loadStreetValues()
                Me.loadWijkValues()


                ' ========= Load Images
                Me.loadImages()

            End If


            Return
        End Sub

        ''' <summary>
        ''' Creates each baseModelField with its logical name, its database column and the row
        ''' value, and registers it in Fields under that name; Fields is cleared first so the method
        ''' can be called again.
        ''' </summary>
        Protected Sub loadData(ByRef drAsset As DataRow)

            Me.Fields.Clear()
            Me._id = drAsset("KEYID")
            Me._key = drAsset("FLD_ID").ToString
            Me._description = New baseModelField(Me, "description", "FLD_OM", drAsset("FLD_OM").ToString)
            Me.Fields.Add("description", Me._description)
            Me._deleted = New baseModelField(Me, "vervallen", "FLU060", drAsset("FLU060").ToString)
            Me.Fields.Add("vervallen", Me._deleted)
            Me._assetSortName = drAsset("AssetSortName").ToString
            Me._constructionYear = New baseModelField(Me, "constructionyear", "FLD013", drAsset("FLD013").ToString)
            Me.Fields.Add("constructionyear", Me._constructionYear)
            Me._houseNumber = New baseModelField(Me, "housenumber", "FLU001", drAsset("FLU001").ToString)
            Me.Fields.Add("housenumber", Me._houseNumber)
            Me._assetType = New baseModelField(Me, "assettype", "FLD005", drAsset("FLD005").ToString)
            Me.Fields.Add("assettype", Me._assetType)
            Me._assetSort = New baseModelField(Me, "assetsort", "FLD006", drAsset("FLD006").ToString)
            Me.Fields.Add("assetsort", Me._assetSort)
            Me._zipcode = New baseModelField(Me, "zipcode", "FLU006", drAsset("FLU006").ToString)
            Me.Fields.Add("zipcode", Me._zipcode)
            Me._city = New baseModelField(Me, "city", "FLD001", drAsset("FLD001").ToString)
            Me.Fields.Add("city", Me._city)
            Me._wijk = New baseModelField(Me, "wijk", "FLD002", drAsset("FLD002").ToString)
            Me.Fields.Add("wijk", Me._wijk)
            Me._street = New baseModelField(Me, "street", "FLD003", drAsset("FLD003").ToString)
            Me.Fields.Add("street", Me._street)
            Me._gpsx = New baseModelField(Me, "gpsx", "FLU003", drAsset("FLU003").ToString)
            Me.Fields.Add("gpsx", Me._gpsx)
            Me._gpsy = New baseModelField(Me, "gpsy", "FLU004", drAsset("FLU004").ToString)
            Me.Fields.Add("gpsy", Me._gpsy)
            Me._gpsz = New baseModelField(Me, "gpsz", "FLU005", drAsset("FLU005").ToString)
            Me.Fields.Add("gpsz", Me._gpsz)
            ' Bare line feeds are widened to CR LF, so "a" + vbLf + "b" is shown as two lines in
            ' controls that expect vbCrLf.
            Me._remarks = New baseModelField(Me, "remarks", "FLD014", drAsset("FLD014").ToString.Replace(vbLf, vbCrLf))
            Me.Fields.Add("remarks", Me._remarks)

        End Sub

        ''' <summary>
        ''' Builds an assets root in a brand-new document, appends the asset via Save2XML and stores
        ''' the serialized text in _xmlField; the caller's variable is replaced, because xmlDocument
        ''' is ByRef.
        ''' </summary>
        Protected Sub loadData(ByRef drAsset As DataRow, ByRef xmlDocument As Xml.XmlDocument)

            Me.loadData(drAsset)
            Me._xmlField = New baseModelField(Me, "xml", "FLU061", "")
            ' Any document the caller passed in is discarded here and never modified.
            xmlDocument = New Xml.XmlDocument
            'Create Document Element
            xmlDocument.AppendChild(xmlDocument.CreateElement("assets"))
            ' Save2XML reads Pumps and Groups through their properties, so on this path the
            ' children are pulled from the database while the snapshot is built.
            Me.Save2XML(xmlDocument.DocumentElement)

            ' OuterXml is taken after Save2XML, so the stored text includes the fields, pumps and
            ' groups.
            Me._xmlField.Value = xmlDocument.OuterXml
        End Sub

        Protected Friend Overrides Sub saveXML()

        End Sub


        ''' <summary>
        ''' Offline variant: _server is left unset, so only members that do not reach the database
        ''' may be used afterwards.
        ''' </summary>
        Private Sub init()
            Me._table = "TAB033"
        End Sub

        Private Sub init(ByRef server As Server)
            Me._server = server
            Me._table = "TAB033"
        End Sub

#End Region

#Region "XML"
        ''' <summary>
        ''' Rebuilds fields and children from an asset element shaped like the output of Save2XML; a
        ''' field element whose name attribute is not listed is ignored, and a repeated name reaches
        ''' Fields.Add a second time.
        ''' </summary>
        Private Sub loadFromXML(ByRef xmlEle As Xml.XmlElement)
            Dim field As Xml.XmlElement
            Me._xmlElement = xmlEle
            ' Each baseModelField keeps the XML element it was built from, which is how edits
            ' later appear as changed='1' on these elements.
            For Each field In xmlEle.SelectNodes("fields/field")
                Select Case field.GetAttribute("name")
                    Case "id"
                        Me._id = field.InnerText
                    Case "key"
                        Me._key = field.InnerText
                    Case "assetsortname"
                        Me._assetSortName = field.InnerText
                    Case "description"
                        Me._description = New baseModelField(Me, field.GetAttribute("name"), field)
                        Me.Fields.Add(field.GetAttribute("name"), Me._description)
                    Case "vervallen"
                        Me._deleted = New baseModelField(Me, field.GetAttribute("name"), field)
                        Me.Fields.Add(field.GetAttribute("name"), Me._deleted)
                    Case "constructionyear"
                        Me._constructionYear = New baseModelField(Me, field.GetAttribute("name"), field)
                        Me.Fields.Add(field.GetAttribute("name"), Me._constructionYear)
                    Case "assettype"
                        Me._assetType = New baseModelField(Me, field.GetAttribute("name"), field)
                        Me.Fields.Add(field.GetAttribute("name"), Me._assetType)
                    Case "assetsort"
                        Me._assetSort = New baseModelField(Me, field.GetAttribute("name"), field)
                        Me.Fields.Add(field.GetAttribute("name"), Me._assetSort)
                    Case "zipcode"
                        Me._zipcode = New baseModelField(Me, field.GetAttribute("name"), field)
                        Me.Fields.Add(field.GetAttribute("name"), Me._zipcode)
                    Case "housenumber"
                        Me._houseNumber = New baseModelField(Me, field.GetAttribute("name"), field)
                        Me.Fields.Add(field.GetAttribute("name"), Me._houseNumber)
                    Case "city"
                        Me._city = New baseModelField(Me, field.GetAttribute("name"), field)
                        Me.Fields.Add(field.GetAttribute("name"), Me._city)
                    Case "wijk"
                        Me._wijk = New baseModelField(Me, field.GetAttribute("name"), field)
                        Me.Fields.Add(field.GetAttribute("name"), Me._wijk)
                    Case "street"
                        Me._street = New baseModelField(Me, field.GetAttribute("name"), field)
                        Me.Fields.Add(field.GetAttribute("name"), Me._street)
                    Case "gpsx"
                        Me._gpsx = New baseModelField(Me, field.GetAttribute("name"), field)
                        Me.Fields.Add(field.GetAttribute("name"), Me._gpsx)
                    Case "gpsy"
                        Me._gpsy = New baseModelField(Me, field.GetAttribute("name"), field)
                        Me.Fields.Add(field.GetAttribute("name"), Me._gpsy)
                    Case "gpsz"
                        Me._gpsz = New baseModelField(Me, field.GetAttribute("name"), field)
                        Me.Fields.Add(field.GetAttribute("name"), Me._gpsz)
                    Case "remarks"
                        Me._remarks = New baseModelField(Me, field.GetAttribute("name"), field)
                        Me.Fields.Add(field.GetAttribute("name"), Me._remarks)
                End Select
            Next
            ' Load the Conditions
            Me._conditions = New List(Of AssetCondition)
            ' The conditions element is optional; when it is missing, the list stays empty but is
            ' still marked loaded.
            If xmlEle.SelectSingleNode("conditions") IsNot Nothing Then
                For Each condition As Xml.XmlElement In xmlEle.SelectSingleNode("conditions").ChildNodes
                    Me._conditions.Add(New AssetCondition(Me, condition))
                Next
            End If
            Me._conditionsLoaded = True


            ' Load the pumps
            Me._pumps = New List(Of AssetPump)
            ' Unlike conditions, pumps and groups elements are required: SelectSingleNode returns
            ' Nothing when one is missing, and reading ChildNodes on Nothing throws.
            For Each pump As Xml.XmlElement In xmlEle.SelectSingleNode("pumps").ChildNodes
                Me._pumps.Add(New AssetPump(Me, pump))
            Next
            Me._pumpsLoaded = True


            ' Load the Groups
            Me._groups = New Dictionary(Of String, AssetBaseGroup)
            ' Each group is keyed by CStr(group.Id), so two group elements with the same id make
            ' Dictionary.Add throw.
            For Each groupEle As Xml.XmlElement In xmlEle.SelectSingleNode("groups").ChildNodes
                Dim group As New AssetGroup(Me, groupEle)
                Me._groups.Add(CStr(group.Id), group)
            Next
            Me._groupsLoaded = True

            ' set add mode to false since asset is loaded from XML
            Me._addMode = False
            ' Parsing resets the copy state too, so a reload after a save never carries an old
            ' copy source into a later CreateAsset.
            Me._copyMode = False
            Me._copyBaseId = 0
        End Sub

#End Region

#Region "Load Lists"

        ''' <summary>
        ''' Fills the sort field's choice list with (KEYID, description) pairs from TAB002 ordered
        ''' by description; the trailing True argument to GetDataDB is passed the same way by every
        ''' list loader.
        ''' </summary>
        Private Sub loadAssetSortValues()
            Dim dt As DataTable = Nothing
            ' Unlike the street, city and type queries, this one and the wijk query do not wrap
            ' FLD_OM in ISNULL, so their CStr calls receive the raw column value.
            If Me._server.GetDataDB(dt, "SELECT KEYID, FLD_ID, FLD_OM FROM TAB002 ORDER BY FLD_OM", "TAB002", True) Then
                Me._assetSort.Values.Clear()
                For Each dr As DataRow In dt.Rows
                    Me._assetSort.Values.Add(New baseModelValueItem(dr("KEYID"), CStr(dr("FLD_OM"))))
                Next
            End If
        End Sub

        Private Sub loadWijkValues()
            Dim dt As DataTable
            If Me._server.GetDataDB(dt, "SELECT KEYID, FLD_ID, FLD_OM FROM TAB009 ORDER BY FLD_OM", "TAB009", True) Then
                Me._wijk.Values.Clear()
                For Each dr As DataRow In dt.Rows
                    Me._wijk.Values.Add(New baseModelValueItem(dr("KEYID"), CStr(dr("FLD_OM"))))
                Next
            End If
        End Sub

        Private Sub loadStreetValues()
            Dim dt As DataTable
            ' ISNULL turns a null description into an empty string, so CStr always gets a string
            ' rather than DBNull.
            If Me._server.GetDataDB(dt, "SELECT KEYID, FLD_ID, ISNULL(FLD_OM,'') AS FLD_OM FROM TAB008 ORDER BY FLD_OM", "TAB008", True) Then
                Me._street.Values.Clear()
                For Each dr As DataRow In dt.Rows
                    Me._street.Values.Add(New baseModelValueItem(dr("KEYID"), CStr(dr("FLD_OM"))))
                Next
            End If
        End Sub

        Private Sub loadCityValues()
            Dim dt As DataTable
            If Me._server.GetDataDB(dt, "SELECT KEYID, FLD_ID, ISNULL(FLD_OM,'') AS FLD_OM FROM TAB023 ORDER BY FLD_OM", "TAB023", True) Then
                Me._city.Values.Clear()
                For Each dr As DataRow In dt.Rows
                    Me._city.Values.Add(New baseModelValueItem(dr("KEYID"), CStr(dr("FLD_OM"))))
                Next
            End If
        End Sub

        Private Sub loadAssetTypeValues()
            Dim dt As DataTable
            ' Only TAB035 rows whose FLU001 is null are offered as asset types.
            If Me._server.GetDataDB(dt, "SELECT KEYID, FLD_ID, ISNULL(FLD_OM,'') AS FLD_OM FROM TAB035 WHERE FLU001 IS NULL ORDER BY FLD_OM", "TAB035", True) Then
                Me._assetType.Values.Clear()
                For Each dr As DataRow In dt.Rows
                    Me._assetType.Values.Add(New baseModelValueItem(dr("KEYID"), CStr(dr("FLD_OM"))))
                Next
            End If
        End Sub

        ''' <summary>
        ''' Loads the documents for this asset id and wraps them in a new navigator, replacing any
        ''' previous one; CInt(_id) requires _id to hold a numeric id.
        ''' </summary>
        Private Sub loadImages()
            Me._images = baseModelDocument.GetDocuments(Me._server, 1, "FLU003", CInt(Me._id))
            Me._imageNavigator = New DocNavigator(Me._server, Me._images)
        End Sub

        ''' <summary>
        ''' Builds one group per distinct Soort value of the TAB034 rows of this asset that have
        ''' FLD009 null, where Soort is TAB034.FLU001 or, when that is null, TBU001.FLU003.
        ''' </summary>
        Private Sub loadGroups()
            Dim dt As DataTable = Nothing
            ' The {0} placeholder is filled with _id by String.Format, so the asset id is inserted
            ' straight into the SQL text.
            Dim sql As String = "SELECT DISTINCT ISNULL(TAB034.FLU001, TBU001.FLU003) AS Soort FROM TAB034 INNER JOIN TBU010 ON TAB034.FLU004 = TBU010.FLU001 LEFT OUTER JOIN TBU007 ON (TBU007.FLU001 = TAB034.KEYID AND TBU010.FLU002 = TBU007.FLU002) LEFT OUTER JOIN TBU001 ON (TAB034.FLU004 = TBU001.KEYID) LEFT OUTER JOIN TBU008 ON (TBU010.FLU002 = TBU008.KEYID) LEFT OUTER JOIN TBU013 ON (TBU013.FLU004 = TAB034.KEYID AND TBU013.FLU002 = '2') LEFT OUTER JOIN TBU012 ON (TBU013.FLU001 = TBU012.KEYID) WHERE (TBU001.FLU006 = '2' AND TAB034.FLD001 = {0} AND TAB034.FLD009 IS NULL) ORDER BY ISNULL(TAB034.FLU001, TBU001.FLU003) ASC"

            If Me._server.GetDataDB(dt, String.Format(sql, Me._id), "TAB034") Then
                Me._groups = New Dictionary(Of String, AssetBaseGroup)
                For Each dr As DataRow In dt.Rows
                    ' add group
                    If Not Me._groups.Keys.Contains(dr("Soort").ToString) Then
                        Me._groups.Add(CStr(dr("Soort")), New AssetGroup(Me, dr("Soort").ToString))
                    End If
                    ' Codes 1 to 4 get fixed descriptions; any other value is used as its own
                    ' description, so a Soort of "7" is shown as "7".
                    Select Case dr("Soort")
                        Case "1"
                            Me._groups(CStr(dr("Soort"))).Description = "Pomp"
                        Case "2"
                            Me._groups(CStr(dr("Soort"))).Description = "Mechanische installatie"
                        Case "3"
                            Me._groups(CStr(dr("Soort"))).Description = "Electrische installatie"
                        Case "4"
                            Me._groups(CStr(dr("Soort"))).Description = "Bouwkundig"
                        Case Else
                            Me._groups(CStr(dr("Soort"))).Description = CStr(dr("Soort")) ' Maak tijdelijk een eigen volgorde om
                    End Select
                Next
                Me._groupsLoaded = True
            End If
        End Sub

        ''' <summary>
        ''' Alternative group loader: it keys groups by the TBU026 description found through
        ''' TAB034.FLU008 or TBU001.FLU012, ordered by TBU001.FLU007, and sets no descriptions.
        ''' </summary>
        Private Sub loadGroupsSAM2()
            Dim dt As DataTable = Nothing
            ' DISTINCT covers the pair (Soort, FLU007), so one Soort can appear on several rows;
            ' the Keys.Contains check below keeps only the first one.
            Dim sql As String = "SELECT DISTINCT ISNULL(T26_1.FLD_OM, T26_2.FLD_OM) AS Soort, TBU001.FLU007 FROM TAB034 INNER JOIN TBU010 ON TAB034.FLU004 = TBU010.FLU001 LEFT OUTER JOIN TBU007 ON (TBU007.FLU001 = TAB034.KEYID AND TBU010.FLU002 = TBU007.FLU002) LEFT OUTER JOIN TBU001 ON (TAB034.FLU004 = TBU001.KEYID) LEFT OUTER JOIN TBU026 As T26_1 ON (TAB034.FLU008 = T26_1.KEYID) LEFT OUTER JOIN TBU026 As T26_2 ON (TBU001.FLU012 = T26_2.KEYID) LEFT OUTER JOIN TBU008 ON (TBU010.FLU002 = TBU008.KEYID) LEFT OUTER JOIN TBU013 ON (TBU013.FLU004 = TAB034.KEYID AND TBU013.FLU002 = '2') LEFT OUTER JOIN TBU012 ON (TBU013.FLU001 = TBU012.KEYID) WHERE (TBU001.FLU006 = '2' AND TAB034.FLD001 = {0} AND TAB034.FLD009 IS NULL) ORDER BY TBU001.FLU007 ASC"

            If Me._server.GetDataDB(dt, String.Format(sql, Me._id), "TAB034") Then
                Me._groups = New Dictionary(Of String, AssetBaseGroup)
                For Each dr As DataRow In dt.Rows
                    ' add group
                    If Not Me._groups.Keys.Contains(dr("Soort").ToString) Then
                        Me._groups.Add(CStr(dr("Soort")), New AssetGroup(Me, dr("Soort").ToString))
                    End If
                Next
                Me._groupsLoaded = True
            End If
        End Sub

#End Region

#Region "Load data from SAM DB"

        ''' <summary>
        ''' Loads the condition rows of TAB034 for this asset where TBU001.FLU004 = '1', turning
        ''' each row into an AssetCondition; the list is replaced before the query, so a failed
        ''' query leaves it empty with the flag unset.
        ''' </summary>
        Private Sub loadConditions()
            Dim dt As DataTable = Nothing
            ' InspectionDate is null when no condition is set, and otherwise falls back from
            ' FLD008 to TBU004.FLU002 to the current date; Component is the TBU001 description
            ' when FLD009 is null, the TAB017 description alone when the group code is longer than
            ' one character or equals '1', and both joined by a space otherwise, so a group code
            ' "3" with TBU001 "Motor" and TAB017 "P1" gives "Motor P1".
            Dim sql As String = _
        "SELECT " + _
            "TAB034.KEYID AS TAB034_KEYID, " + _
            "TAB034.FLU007 as ConditionRemark, " + _
            "CASE WHEN TAB034.FLU002 IS NULL THEN NULL ELSE  ISNULL(TAB034.FLD008, ISNULL(TBU004.FLU002, GETDATE())) END as InspectionDate, " + _
            "TAB034.FLU002 as Condition, " + _
            "CASE " + _
            "WHEN TAB034.FLD009 IS NULL THEN TBU001.FLD_OM " + _
            "WHEN LEN(ISNULL(TAB034.FLU001, TBU001.FLU003)) > 1 OR ISNULL(TAB034.FLU001, TBU001.FLU003) = '1' THEN (select TAB017X.FLD_OM from TAB017 as TAB017X where TAB017X.KEYID = TAB034.FLD009) " + _
            "ELSE TBU001.FLD_OM + ' ' + (select TAB017Y.FLD_OM from TAB017 as TAB017Y where TAB017Y.KEYID = TAB034.FLD009) " + _
        "END AS Component, " + _
            "TAB033.FLD_ID AS [TAB034_FLD001], " + _
            "TAB034.FLD007 AS [TAB034_FLD007], " + _
            "TBU001.FLD_OM AS [TAB034_FLU004_FLD_OM], " + _
            "TAB017.FLD_ID AS [TAB034_FLD009_FLD_ID], " + _
            "TAB052.FLD_OM AS [TAB034_FLU002_FLD_OM], " + _
            "TAB052.FLU001 AS [TAB034_FLU002_FLU001] " + _
    "FROM " + _
            "TBU004 RIGHT JOIN (TAB052 RIGHT JOIN (TAB017 RIGHT JOIN (TBU001 RIGHT JOIN (TAB033 RIGHT JOIN TAB034 ON TAB033.KEYID = TAB034.FLD001) ON TBU001.KEYID = TAB034.FLU004) ON TAB017.KEYID = TAB034.FLD009) ON TAB052.KEYID = TAB034.FLU002) ON TBU004.KEYID = TAB034.FLU006 " + _
    "WHERE " + _
            "((TBU001.FLU004 = '1' AND TAB034.FLD001 = {0})) " + _
    "ORDER BY " + _
            "TBU001.FLU003,  " + _
        "ISNULL(CASE " + _
            "WHEN TAB034.FLD009 IS NULL THEN TBU001.FLD_OM " + _
            "WHEN LEN(ISNULL(TAB034.FLU001, TBU001.FLU003)) > 1 OR ISNULL(TAB034.FLU001, TBU001.FLU003) = '1' THEN (select TAB017X.FLD_OM from TAB017 as TAB017X where TAB017X.KEYID = TAB034.FLD009) " + _
            "ELSE TBU001.FLD_OM + ' ' + (select TAB017Y.FLD_OM from TAB017 as TAB017Y where TAB017Y.KEYID = TAB034.FLD009) " + _
        "END, TBU001.FLU003) " + _
        "ASC"

            ' A new list is created before the query, so callers holding the previous list keep
            ' their old reference.
            Me._conditions = New List(Of AssetCondition)
            If Me._server.GetDataDB(dt, String.Format(sql, Me._id), "TAB034", True) Then
                For Each dr As DataRow In dt.Rows
                    Me._conditions.Add(New AssetCondition(Me, dr))
                Next
                ' The flag is set only after a successful query, so a failed load is retried the
                ' next time Conditions is read.
                Me._conditionsLoaded = True
            End If
        End Sub

        ''' <summary>
        ''' Pumps are the TAB017 rows whose FLD019 equals this asset's id, ordered by description,
        ''' each built from its KEYID and FLD_OM.
        ''' </summary>
        Private Sub loadPumps()
            Dim dt As DataTable = Nothing
            Me._pumps = New List(Of AssetPump)
            ' Rows whose KEYID cannot be converted by CInt make the AssetPump construction throw.
            If Me._server.GetDataDB(dt, String.Format("SELECT KEYID, FLD_OM, FLD019 FROM TAB017 WHERE FLD019 = {0} ORDER BY FLD_OM", Me._id), "TAB017", True) Then
                For Each dr As DataRow In dt.Rows
                    Me._pumps.Add(New AssetPump(Me, CInt(dr("KEYID")), dr("FLD_OM").ToString))
                Next
                Me._pumpsLoaded = True
            End If
        End Sub

#End Region

        ''' <summary>
        ''' Lazy like Pumps and Groups, but after a parse of stored XML the conditions come from the
        ''' snapshot and the database is not queried.
        ''' </summary>
        Public ReadOnly Property Conditions() As List(Of AssetCondition)
            Get
                If Not Me._conditionsLoaded Then
                    Me.loadConditions()
                End If
                Return Me._conditions
            End Get
        End Property

        ''' <summary>
        ''' Links a document to this asset through a new TBU013 record and refreshes the images;
        ''' errors are reported through the ErrorOccured event instead of a return value, and a
        ''' failed record.Add does nothing.
        ''' </summary>
        Private Sub _addDocument(ByVal documentId As Integer)
            Dim record As SWRecord
            Dim [error] As String = ""
            ' Offline instances have no server, so linking is skipped without any error.
            If Not Me.IsOfflineMode Then
                record = Me._server.GetRecord("TBU013")
                If record.Add Then
                    record.PutField("FLU001", documentId)
                    ' The new link row gets FLU002 = '2'; the UPDATE after the save sets every
                    ' other TBU013 row with the same FLU003 to '1', so only the newest link keeps
                    ' '2'.
                    record.PutField("FLU002", "2")
                    record.PutField("FLU003", Me._id)
                    If record.Save([error]) Then
                        ' The KEYID <> condition uses the key of the row just saved, so that row
                        ' keeps its value; the cache tag is cleared right after so readers see the
                        ' change.
                        Me._server.ExecuteDB(String.Format("UPDATE TBU013 SET FLU002 = '1' WHERE FLU003 = {0} AND KEYID <> {1}", record.GetField("FLU003"), record.GetField("KEYID")), False)
                        Me._server.Cache.ClearWithTag("TBU013")
                        ' The navigator is reused when it exists so that code holding it sees the
                        ' new list via Reload; otherwise loadImages creates both the list and the
                        ' navigator.
                        If Me._imageNavigator Is Nothing Then
                            Me.loadImages()
                        Else
                            Me._imageNavigator.Reload(baseModelDocument.GetDocuments(Me._server, 1, "FLU003", CInt(Me._id)))
                        End If
                    Else
                        ' Error code -2 is raised together with the save message, which is also
                        ' kept in _lastError for later reading.
                        Me._lastError = [error]
                        Dim args As New BaseModel.baseModel.ErrorOccuredEventArgs(-2, Me._lastError)
                        Me.RaiseErrorOccured(args)
                    End If
                End If
            End If
        End Sub

#Region "Events"
#End Region

#Region "XML_New"

        ''' <summary>
        ''' Writes the asset as asset/fields, pumps and groups under the given element, the shape
        ''' loadFromXML reads back; id and key are added as read-only fields, so they are not edited
        ''' through the snapshot.
        ''' </summary>
        Public Overloads Function Save2XML(ByRef xmlDocEle As Xml.XmlElement) As Boolean

            Dim xmlAssetElement As Xml.XmlElement = xmlDocEle.OwnerDocument.CreateElement("asset")
            xmlDocEle.AppendChild(xmlAssetElement)

            '**** Fields to be stored in XMLDoc ****
            Dim xmlFieldsElement As Xml.XmlElement = xmlAssetElement.OwnerDocument.CreateElement("fields")
            xmlAssetElement.AppendChild(xmlFieldsElement)
            ' _id is written as text here and read back in loadFromXML from the field named "id".
            BaseModel.baseModel.AddXMLReadOnlyField(xmlFieldsElement, "id", _id.ToString)
            BaseModel.baseModel.AddXMLReadOnlyField(xmlFieldsElement, "key", Me._key)
            Me._description.Save2XML(xmlFieldsElement)
            ' Deleted and HouseNumber are guarded because they may be Nothing, while the other
            ' fields are expected to exist, so a snapshot missing one of them makes its Save2XML
            ' call throw.
            If Me._deleted IsNot Nothing Then Me._deleted.Save2XML(xmlFieldsElement)
            If Me._houseNumber IsNot Nothing Then Me._houseNumber.Save2XML(xmlFieldsElement)
            Me._constructionYear.Save2XML(xmlFieldsElement)
            Me._assetType.Save2XML(xmlFieldsElement)
            Me._assetSort.Save2XML(xmlFieldsElement)
            Me._remarks.Save2XML(xmlFieldsElement)

            Me._city.Save2XML(xmlFieldsElement)
            Me._zipcode.Save2XML(xmlFieldsElement)
            Me._wijk.Save2XML(xmlFieldsElement)
            Me._street.Save2XML(xmlFieldsElement)
            Me._gpsx.Save2XML(xmlFieldsElement)
            Me._gpsy.Save2XML(xmlFieldsElement)
            Me._gpsz.Save2XML(xmlFieldsElement)

            '**** Pumps to be stored in the XMLDoc ****
            Dim xmlPumpsElement As Xml.XmlElement = xmlAssetElement.OwnerDocument.CreateElement("pumps")
            xmlAssetElement.AppendChild(xmlPumpsElement)
            ' Iterating through the Pumps and Groups properties triggers their lazy database load,
            ' so the children are included even when they were never read before.
            For Each _pump As AssetPump In Me.Pumps
                _pump.Save2XML(xmlPumpsElement)
            Next

            '**** Groups to be stored in the XMLDoc ****
            Dim xmlGroupsElement As Xml.XmlElement = xmlAssetElement.OwnerDocument.CreateElement("groups")
            xmlAssetElement.AppendChild(xmlGroupsElement)
            ' Each dictionary value is cast to AssetGroup by the loop variable, so any other
            ' AssetBaseGroup subtype in Groups would make this loop throw.
            For Each _group As AssetGroup In Me.Groups.Values
                _group.Save2XML(xmlGroupsElement)
            Next

        End Function


        ''' <summary>
        ''' Save asset and child objects to SAM Database
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function SaveXMLToDB() As Boolean
            Dim _return As Boolean = False
            Me.StartBatchMode()
            ' The descendant search also matches fields of pumps and groups, so children get a
            ' chance to save even when the asset's own fields are unchanged; when nothing is
            ' flagged, the method saves nothing and returns False.
            If Me._xmlElement.SelectNodes(".//fields/field[@changed='1']").Count > 0 Then
                ' The direct path matches only the asset's own fields; each isChanged field writes
                ' its value and the flags are then reset to '0', so the same edit is not written
                ' twice.
                If Me._xmlElement.SelectNodes("fields/field[@changed='1']").Count > 0 Then
                    If Me._description.isChanged Then Me._description.SaveValue()
                    If Me._constructionYear.isChanged Then Me._constructionYear.SaveValue()
                    If Me._zipcode.isChanged Then Me._zipcode.SaveValue()
                    If Me._assetSort.isChanged Then Me._assetSort.SaveValue()
                    If Me._assetType.isChanged Then Me._assetType.SaveValue()
                    If Me._city.isChanged Then Me._city.SaveValue()
                    If Me._wijk.isChanged Then Me._wijk.SaveValue()
                    If Me._street.isChanged Then Me._street.SaveValue()
                    If Me._remarks.isChanged Then Me._remarks.SaveValue()
                    If Me._gpsx.isChanged Then Me._gpsx.SaveValue()
                    If Me._gpsy.isChanged Then Me._gpsy.SaveValue()
                    If Me._gpsz.isChanged Then Me._gpsz.SaveValue()

                    ' The flags are reset only for elements that were flagged before the save, and
                    ' SaveValue results are not checked, so the reset happens even if a write
                    ' failed.
                    For Each fieldEle As Xml.XmlElement In Me._xmlElement.SelectNodes("fields/field[@changed='1']")
                        fieldEle.SetAttribute("changed", "0")
                    Next
                End If

                ' Each child receives this asset and decides for itself what to save.
                For Each _pump As AssetPump In Me.Pumps
                    _pump.SaveXMLToDB(Me)
                Next

                For Each _group As AssetGroup In Me.Groups.Values
                    _group.SaveXMLToDB(Me)
                Next

                Me.saveXML()
                _return = True
            End If
            ' StopBatchMode runs whether or not anything was saved, balancing the StartBatchMode
            ' at the top; an exception in between would skip it.
            Me.StopBatchMode()
            Return _return
        End Function

#End Region


        ''' <summary>
        ''' Delegates directly to _addDocument, so the link is made and the images refreshed before
        ''' this call returns.
        ''' </summary>
        Public Overloads Sub AddDocument(ByVal documentId As Integer, ByVal startAsync As Boolean)
            Me._addDocument(documentId)
        End Sub

    End Class

End Namespace
