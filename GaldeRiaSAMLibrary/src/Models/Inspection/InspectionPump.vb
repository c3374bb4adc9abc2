' Models a pump inspection as a tree: a pump holds groups keyed by string, each group holds a list
' of OHP or BRL components, and BRL components carry input values. Each level is filled either
' from a database query, run lazily the first time Groups or Components is read, or from an XML
' element. That XML uses the same layout Save2XML writes: a fields/field list followed by a child
' collection. SaveXMLToDB walks down the tree only when the element's XML subtree holds a field
' marked changed='1'. Every element reaches its owning InspectionModel through parent links, and
' saveXML at pump and group level hands off to that model.
Imports BelmeDex.[Shared].Library.Extensions

Namespace Models.Inspection
    Public Class InspectionPump
        Inherits Models.BaseModel.baseModel
        Private _description As String
        ''' <summary>
        ''' Set once the groups come from XML or the database; Groups checks it to decide whether to
        ''' query.
        ''' </summary>
        Private _groupsLoaded As Boolean
        ''' <summary>
        ''' Keyed by the group id from XML, or by the Soort column when loaded from the database.
        ''' </summary>
        Private _groups As Dictionary(Of String, InspectionGroup)
        'Dump/New
        Public Sub New(ByRef parent As Object, ByVal id As Integer, ByVal description As String)
            _parent = parent
            ' Inspection() walks _parent to find the model, so _parent must be assigned before
            ' this line or the server cannot be resolved.
            _server = Inspection.Server
            _id = id
            _description = description
        End Sub
        Public Sub New(ByRef parent As Object, ByRef xmlPump As Xml.XmlElement)
            _parent = parent
            ' As in the other constructor, the parent is set first because Inspection() depends on
            ' it to reach the server.
            _server = Inspection.Server
            loadPumpFromXML(xmlPump)
        End Sub
        Private Sub loadPumpFromXML(ByRef xmlPump As Xml.XmlElement)
            _xmlElement = xmlPump
            ' Fields are matched on their name attribute; names other than id and description are
            ' ignored, and id is taken from InnerText through implicit conversion.
            For Each xmlField As Xml.XmlElement In xmlPump.SelectNodes("fields/field")
                Select Case xmlField.GetAttribute("name")
                    Case "id"
                        _id = xmlField.InnerText
                    Case "description"
                        _description = xmlField.InnerText
                End Select
            Next
            ' Groups are rebuilt from every child of the groups node; Dictionary.Add throws if two
            ' groups share an id.
            _groups = New Dictionary(Of String, InspectionGroup)
            For Each xmlGroup As Xml.XmlElement In xmlPump.SelectSingleNode("groups").ChildNodes
                Dim group As New InspectionGroup(Me, xmlGroup)
                _groups.Add(group.Id, group)
            Next
            ' Marking the groups as loaded stops the Groups property from running the database
            ' query over data that came from XML.
            _groupsLoaded = True
        End Sub
        Public Sub Save2XML(ByRef xmlPumps As Xml.XmlElement)
            '<pump>
            Dim xmlPump As Xml.XmlElement = xmlPumps.OwnerDocument.CreateElement("pump")
            ' Writes the pump/fields and pump/groups layout that loadPumpFromXML reads back.
            xmlPumps.AppendChild(xmlPump)
            '<fields>
            Dim xmlFields As Xml.XmlElement
            ' AppendChild returns an XmlNode, which is narrowed to XmlElement here by implicit
            ' conversion.
            xmlFields = xmlPump.AppendChild(xmlPump.OwnerDocument.CreateElement("fields"))
            AddXMLReadOnlyField(xmlFields, "id", _id.ToString)
            AddXMLReadOnlyField(xmlFields, "description", _description.ToString)
            '<groups>
            Dim xmlGroups As Xml.XmlElement = xmlPump.OwnerDocument.CreateElement("groups")
            xmlPump.AppendChild(xmlGroups)
            ' Reading Groups rather than _groups runs the database load first if the groups are
            ' not loaded yet.
            For Each group As InspectionGroup In Groups.Values
                group.Save2XML(xmlGroups)
            Next
        End Sub
        Public Sub SaveXMLToDB()
            ' The .// path searches the whole subtree, so a changed field in any nested group or
            ' component starts the cascade; the pump itself writes nothing.
            If _xmlElement.SelectNodes(".//fields/field[@changed='1']").Count > 0 Then
                For Each group In Groups.Values
                    group.SaveXMLToDB()
                Next
            End If
        End Sub
        'Public Properties
        Public ReadOnly Property Description As String
            Get
                Return _description
            End Get
        End Property
        Public Overloads Function Inspection() As InspectionModel
            ' If the parent is the model, it is returned directly. Otherwise the late-bound call
            ' asks the parent for its own Inspection, which climbs further up the chain.
            If TypeOf _parent Is InspectionModel Then
                Return _parent
            Else
                Try
                    Return _parent.Inspection
                Catch ex As Exception
                    ' Any failure of the late-bound call, such as a parent without an Inspection
                    ' member, yields Nothing instead of an exception.
                    Return Nothing
                End Try
            End If
        End Function
        Public ReadOnly Property Groups As Dictionary(Of String, InspectionGroup)
            Get
                ' If the query in loadGroups fails, _groupsLoaded stays False and the query is
                ' tried again on the next read; until then _groups keeps its earlier value.
                If Not _groupsLoaded Then
                    loadGroups()
                End If
                Return _groups
            End Get
        End Property
        'Private Functions
        Private Sub loadGroups()
            Dim sSQL As String
            Dim dt As DataTable = Nothing
            ' Soort is the group key. It is '1' when TBU001.FLU003 is '1'; otherwise it is the
            ' TAB034X.FLU001 name, falling back to TBU001.FLU003. {0} receives the inspection id
            ' and {1} this pump's id.
            sSQL = "SELECT DISTINCT " & _
                        "CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034X.FLU001, TBU001.FLU003) END AS Soort, " & _
                        "ISNULL(TAB034X.FLU001,'') AS PumpName " & _
                        "FROM TBU005 LEFT OUTER JOIN (TAB034 INNER JOIN TBU010 ON TAB034.FLU004 = TBU010.FLU001 AND TBU010.FLU003 = '2') ON TAB034.KEYID = TBU005.FLU001 LEFT OUTER JOIN TAB034 AS TAB034X ON TAB034X.KEYID = TBU005.FLU001 LEFT OUTER JOIN TBU001 ON TAB034X.FLU004 = TBU001.KEYID " & _
                        "WHERE TBU005.FLU004 = {0} AND TAB034X.FLD009 = {1} " & _
                        "ORDER BY CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034X.FLU001, TBU001.FLU003) END, " & _
                        "ISNULL(TAB034X.FLU001,'') ASC"
            ' String.Format places both ids straight into the SQL text.
            If _server.GetDataDB(dt, String.Format(sSQL, Inspection.Id, _id), "TBU005") Then
                _groups = New Dictionary(Of String, InspectionGroup)
                For Each dr As DataRow In dt.Rows
                    ' DISTINCT works on the Soort and PumpName pair, so one Soort can appear more
                    ' than once. Only the first row is kept. Because rows are sorted by PumpName
                    ' within Soort, rows ('X','A') and ('X','B') give group X the description 'A'.
                    If Not _groups.Keys.Contains(dr("Soort")) Then
                        _groups.Add(dr("Soort"), New InspectionGroup(Me, dr("Soort"), dr("PumpName")))
                    End If
                Next
                ' This is set only when the query succeeded.
                _groupsLoaded = True
            End If
        End Sub
        Protected Friend Overrides Sub saveXML()
            ' Saving is handed to the owning inspection model.
            Inspection.saveXML()
        End Sub
    End Class
    Public Class InspectionDocument
        Inherits Models.BaseModel.baseModelDocument
        Public Sub New(ByRef server As Server)
            ' The base document is built from the fixed key "FLU006" and the given server.
            MyBase.New("FLU006", server)
        End Sub
    End Class
    Public Class InspectionGroup
        Inherits Models.Inspection.InspectionBaseElement
        ''' <summary>
        ''' Holds OHP and BRL components in query or XML order; filled by loadComponents or
        ''' loadGroupFromXML.
        ''' </summary>
        Private _components As List(Of InspectionBaseComponent)
        Private _componentsLoaded As Boolean
        Private _description As String

        'Dimp/New
        Public Sub New(ByRef parent As Object, ByVal id As String, ByVal description As String)
            MyBase.New(parent, id)
            _description = description
        End Sub
        Public Sub New(ByRef parent As Object, ByVal id As String)
            MyBase.New(parent, id)
            _description = ""
        End Sub
        Public Sub New(ByRef parent As Object, ByRef xmlGroup As Xml.XmlElement)
            ' The id 0 passed here is overwritten by the id field in the XML, if present.
            MyBase.New(parent, 0)
            loadGroupFromXML(xmlGroup)
        End Sub
        Private Sub loadGroupFromXML(ByRef xmlGroup As Xml.XmlElement)
            _xmlElement = xmlGroup
            For Each xmlField As Xml.XmlElement In xmlGroup.SelectNodes("fields/field")
                Select Case xmlField.GetAttribute("name")
                    Case "id"
                        _id = xmlField.InnerText
                    Case "description"
                        _description = xmlField.InnerText
                End Select
            Next
            _components = New List(Of InspectionBaseComponent)
            For Each xmlComponent As Xml.XmlElement In xmlGroup.SelectSingleNode("components").ChildNodes
                ' Only elements named componentohp become OHP components; a child with any other
                ' name is loaded as a BRL component.
                If xmlComponent.Name = "componentohp" Then
                    _components.Add(New InspectionOHPComponent(Me, xmlComponent))
                Else
                    _components.Add(New InspectionBRLComponent(Me, xmlComponent))
                End If
            Next
            _componentsLoaded = True
        End Sub
        ''' <summary>
        ''' Writes group/fields and group/components in the layout loadGroupFromXML reads back.
        ''' </summary>
        Public Sub Save2XML(ByRef xmlGroups As Xml.XmlElement)
            '<group>
            Dim xmlGroup As Xml.XmlElement = xmlGroups.OwnerDocument.CreateElement("group")
            xmlGroups.AppendChild(xmlGroup)
            '<fields>
            Dim xmlFields As Xml.XmlElement = xmlGroup.OwnerDocument.CreateElement("fields")
            xmlGroup.AppendChild(xmlFields)
            AddXMLReadOnlyField(xmlFields, "id", _id.ToString)
            AddXMLReadOnlyField(xmlFields, "description", _description)
            '<components>
            Dim xmlComponents As Xml.XmlElement = xmlGroup.OwnerDocument.CreateElement("components")
            xmlGroup.AppendChild(xmlComponents)
            For Each component As InspectionBaseComponent In Components
                ' Dispatch is on the runtime type; anything that is not OHP is cast to
                ' InspectionBRLComponent.
                If TypeOf (component) Is InspectionOHPComponent Then
                    CType(component, InspectionOHPComponent).Save2XML(xmlComponents)
                Else
                    CType(component, InspectionBRLComponent).Save2XML(xmlComponents)
                End If
            Next
        End Sub
        Public Sub SaveXMLToDB()
            ' Like the pump version, a change anywhere under this group's XML makes every
            ' component run its own SaveXMLToDB.
            If _xmlElement.SelectNodes(".//fields/field[@changed='1']").Count > 0 Then
                For Each component In Components
                    component.SaveXMLToDB()
                Next
            End If
        End Sub
        'Public Properties
        Public ReadOnly Property Description As String
            Get
                ' Returns "" when no description was set, for example when the XML held no
                ' description field.
                Return IIf(_description Is Nothing, "", _description)
            End Get
        End Property
        Public ReadOnly Property Components As List(Of InspectionBaseComponent)
            Get
                ' A failed load leaves _componentsLoaded False, so the next read runs the queries
                ' again.
                If Not _componentsLoaded Then
                    loadComponents()
                End If
                Return _components
            End Get
        End Property
        'Private functions
        Private Sub loadComponents()
            Dim sSQL As String
            Dim dt As DataTable = Nothing
            ' The placeholders are {0} inspection id, {1} group id, {2} pump id (or 0), and {3}
            ' the Soort expression. Condition is taken first from a TBU034 row for this
            ' inspection, then from a TBU034 row matching the inspection's TBU004.FLU002, then
            ' from TAB034X.FLU002, and finally 0. ConditionRemark uses the same fallback order.
            ' Every row of one TBU005 record shares the TBU001 sort keys, so sorting last on
            ' TBU005.KEYID keeps those rows together, which the loop below relies on.
            sSQL = "SELECT TBU005.KEYID AS TBU005_KEYID, ISNULL(TAB034.KEYID, TAB034X.KEYID) AS TAB034_KEYID, TAB034X.KEYID AS TAB034X_KEYID, ISNULL(TBU011.KEYID,0) AS TBU011_KEYID, " & _
                "TBU008.KEYID AS TBU008_KEYID, TBU010.KEYID AS TBU010_KEYID, " & _
                "{3} AS Soort, " & _
                "TAB034X.FLU001 AS PumpName, " & _
                "ISNULL(TBU010.FLD_OM, TBU008.FLD_OM) AS Label, " & _
                "ISNULL(TBU001.FLU009, TBU001.FLD_OM) AS InspectionText, " & _
                "ISNULL(TBU001.FLU010, TBU001.FLD_OM) AS OHPText, " & _
                "ISNULL(TBU005.FLU002, 0) AS Kwaliteit, TBU005.FLU003 AS Advise, " & _
                    "ISNULL((select TOP 1 TBU034.FLU003 from TBU034 where TBU034.FLU001 = TAB034X.KEYID and TBU034.FLU004 = {0}), ISNULL((select TOP 1 TBU034.FLU003 from TBU034 where TBU034.FLU001 = TAB034X.KEYID and TBU034.FLU002 = (select TBU004.FLU002 from TBU004 where TBU004.KEYID = {0})), ISNULL(TAB034X.FLU002, 0))) AS Condition, " & _
                    "ISNULL((select TOP 1 TBU034.FLD_OM from TBU034 where TBU034.FLU001 = TAB034X.KEYID and TBU034.FLU004 = {0}), ISNULL((select TOP 1 TBU034.FLD_OM from TBU034 where TBU034.FLU001 = TAB034X.KEYID and TBU034.FLU002 = (select TBU004.FLU002 from TBU004 where TBU004.KEYID = {0})),TAB034X.FLU007)) AS ConditionRemark, " & _
                "TBU010.FLU004 AS Editor, ISNULL(TBU011.FLU003, 0) AS Value , ISNULL(TBU011.FLU004,'') AS FreeValue, TBU010.FLU003 AS WaardeSoort, " & _
                "TBU001.FLU004 AS OHP, " & _
                "TBU001.FLU001, " & _
                "TBU001.KEYID AS TBU001_KEYID, ISNULL(TBU001.FLU002,'') AS ToolTip " & _
                        "FROM TBU005 LEFT OUTER JOIN " & _
                        "(TAB034 INNER JOIN TBU010 ON TAB034.FLU004 = TBU010.FLU001 AND TBU010.FLU003 = '2') ON TAB034.KEYID = TBU005.FLU001 LEFT OUTER JOIN " & _
                        "TAB034 AS TAB034X ON TAB034X.KEYID = TBU005.FLU001 LEFT OUTER JOIN " & _
                        "TBU011 ON (TBU011.FLU001 = TBU005.KEYID AND TBU010.FLU002 = TBU011.FLU002) LEFT OUTER JOIN " & _
                        "TBU001 ON TAB034X.FLU004 = TBU001.KEYID LEFT OUTER JOIN " & _
                        "TBU008 ON TBU010.FLU002 = TBU008.KEYID WHERE TBU005.FLU004 = {0} AND ISNULL(TAB034X.FLD009,0) = {2} AND {3} = '{1}' " & _
                        "ORDER BY TBU001.FLU003, {3}, ISNULL(TBU001.FLU001, 0) DESC, TBU001.FLU004 DESC, TBU001.FLU007, TBU005.KEYID"
            ' Under a pump, {3} repeats the CASE expression used in loadGroups, so this group's id
            ' matches the Soort that created it.
            If TypeOf Parent Is InspectionPump Then
                ' Single quotes in the id are doubled because {1} sits inside quotes in the SQL.
                sSQL = String.Format(sSQL, Inspection.Id, Replace(CStr(_id), "'", "''"), CType(Parent, InspectionPump).Id, "CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034X.FLU001, TBU001.FLU003) END")
            Else
                sSQL = String.Format(sSQL, Inspection.Id, Replace(CStr(_id), "'", "''"), 0, "ISNULL(TAB034X.FLU001, TBU001.FLU003)")
            End If
            ' The four loads are nested; components are built only if every one of them succeeds.
            If _server.GetDataDB(dt, sSQL, "TBU005") Then
                'Loop through the inspectiondetails to and build array of components.
                Dim t As Integer = 0 ' Components in dt
                Dim dr As DataRow ' Component row from dt
                Dim dtWaardes As DataTable = Nothing ' Defined condition and freevalues for BRL-items
                Dim dtExcludes As DataTable = Nothing ' Field to exclude conditions for BRL-items with no value
                Dim dtConditions As DataTable = Nothing ' Defined conditions for ohp components
                sSQL = "SELECT KEYID, FLD_OM FROM TAB052 ORDER BY FLD_ID DESC"
                If _server.GetDataDB(dtConditions, sSQL, "TAB052", True) Then ' Select from buffer
                    If _server.GetDataDB(dtWaardes, "SELECT KEYID, FLD_OM, FLU001, FLU002, FLU003 FROM TBU009 ORDER BY FLD_OM", "TBU009", True) Then
                        ' First fill dataview -> this will speed up the ability to retrieve filtered values from a dataview.
                        Dim ds As New DataSet
                        ds.Tables.Add(dtWaardes) ' Do we need an extra clone?
                        Dim dw As New DataViewManager(ds)
                        sSQL = "SELECT KEYID, FLD_ID, FLD_OM, FLU001, FLU002, FLU003 FROM TBU003 ORDER BY FLU001"
                        If _server.GetDataDB(dtExcludes, sSQL, "TBU003", True) Then
                            _components = New List(Of InspectionBaseComponent)
                            ' Rows are walked with a manual index. An OHP row uses one row. A BRL
                            ' row uses its own row plus every following row with the same
                            ' TBU005_KEYID.
                            While t < dt.Rows.Count
                                dr = dt.Rows(t)
                                If dr("OHP") = "1" Then ' OHP component found
                                    Dim ohpComponent As InspectionOHPComponent = New InspectionOHPComponent(Me, dr("TBU005_KEYID"), dr("Condition"), dr("ConditionRemark").ToString)
                                    ohpComponent.ObjectDetailId = dr("TAB034_KEYID")
                                    ohpComponent.ComponentId = dr("TBU001_KEYID")
                                    ohpComponent.LabelText = dr("OHPText")
                                    ohpComponent.ToolTipText = dr("Tooltip")
                                    ' The condition choices are a blank DBNull entry first, then
                                    ' every TAB052 row in descending FLD_ID order.
                                    Dim values As List(Of BaseModel.baseModelValueItem) = ohpComponent.Fields("condition").Values
                                    values.Add(New BaseModel.baseModelValueItem(DBNull.Value, ""))
                                    For Each condition As DataRow In dtConditions.Rows
                                        values.Add(New BaseModel.baseModelValueItem(condition.Item("KEYID"), condition.Item("FLD_OM")))
                                    Next
                                    values = Nothing
                                    _components.Add(ohpComponent)
                                    ' Ga verder met volgede record
                                    t += 1
                                Else ' BRL component found
                                    ' Unlike the OHP branch, t is not advanced here, so the inner
                                    ' loop below reads this same row again as the first value row.
                                    Dim brlComponent As InspectionBRLComponent = New InspectionBRLComponent(Me, dr("TBU005_KEYID"), dr("Kwaliteit"), dr("Advise").ToString)
                                    brlComponent.ComponentId = dr("TBU001_KEYID")
                                    brlComponent.LabelText = dr("InspectionText")
                                    brlComponent.ToolTipText = dr("Tooltip")
                                    Dim values As List(Of BaseModel.baseModelValueItem) = brlComponent.Fields("condition").Values
                                    ' Add conditions to brlComponent.
                                    Dim conditions() As DataRow = dtExcludes.Select("FLU003 = " & brlComponent.ComponentId, "FLU001")
                                    For Each dcondition As DataRow In conditions
                                        Select Case dcondition.Item("FLU001")
                                            Case "1"
                                                values.Add(New BaseModel.baseModelValueItem("1", "1 - Goed"))
                                            Case "2"
                                                values.Add(New BaseModel.baseModelValueItem("2", "2 - Redelijk"))
                                            Case "3"
                                                values.Add(New BaseModel.baseModelValueItem("3", "3 - Slecht"))
                                        End Select
                                    Next
                                    ' Choices 4, 5 and 6 and the leading blank are added only if
                                    ' at least one of codes 1 to 3 matched. For example, codes 1
                                    ' and 3 give: blank, 1, 3, 4, 5, 6. With no matches the list
                                    ' stays empty.
                                    If values.Count > 0 Then
                                        values.Insert(0, New BaseModel.baseModelValueItem(DBNull.Value, ""))
                                        values.Add(New BaseModel.baseModelValueItem("4", "4 - Vervangen"))
                                        values.Add(New BaseModel.baseModelValueItem("5", "5 - Niet aanwezig"))
                                        values.Add(New BaseModel.baseModelValueItem("6", "6 - Niet van toepassing"))
                                    End If
                                    values = Nothing
                                    _components.Add(brlComponent)
                                    '**********************************************************************
                                    ' Lees values voor dit component in
                                    While t < dt.Rows.Count
                                        t += 1
                                        dr = dt.Rows(t - 1)
                                        If dr("TBU005_KEYID") = brlComponent.Id Then
                                            ' Do we have a valid record
                                            If Not dr("TBU010_KEYID") Is DBNull.Value Then
                                                ' The query's ISNULL turns the TBU011 key into 0
                                                ' when no stored value exists; ToInteger comes from
                                                ' the imported extensions.
                                                Dim temp As InspectionComponentValue = New InspectionComponentValue(Me, dr("TBU011_KEYID").ToString.ToInteger, dr("Value"), dr("FreeValue"))
                                                temp.InspectionDetailId = brlComponent.Id
                                                temp.LabelText = dr("Label")
                                                temp.Editor = dr("Editor")
                                                temp.ValueType = dr("TBU008_KEYID")
                                                ' Als editor 1 of 3 (dropdown/lookup) is dan de drop down vullen
                                                Dim sFilter As String
                                                ' Only editors "1" and "3" get a list of choices;
                                                ' other editors get no ValueItems.
                                                Select Case temp.Editor
                                                    Case "1", "3"
                                                        ' Choices specific to this value type and component
                                                        ' are tried first. If none exist, the generic
                                                        ' choices with FLU002 null are used. For example,
                                                        ' type 7 with component 12 falls back to FLU001 = 7
                                                        ' AND FLU002 IS NULL when no row matches 7 and 12.
                                                        sFilter = String.Format("FLU001 = {0} AND FLU002 = {1}", temp.ValueType, brlComponent.ComponentId)
                                                        If dtWaardes.Select(sFilter).Count = 0 Then
                                                            sFilter = String.Format("FLU002 IS NULL AND FLU001 = {0}", temp.ValueType)
                                                        End If
                                                        For Each waarde As DataRow In dtWaardes.Select(sFilter)
                                                            temp.ValueItems.Add(New BaseModel.baseModelValueItem(waarde("KEYID"), waarde("FLD_OM")))
                                                        Next
                                                End Select
                                                ' Add the value to the list of values
                                                brlComponent.Values.Add(temp)
                                            End If
                                        Else
                                            ' This row belongs to the next component, so t steps
                                            ' back one and the outer loop takes the row from
                                            ' there.
                                            t -= 1
                                            Exit While
                                        End If
                                    End While
                                    ' Lees values voor dit component in
                                    '**********************************************************************
                                End If ' OHP component found
                            End While
                            ' This is set only when all four queries succeeded.
                            _componentsLoaded = True
                        End If
                    End If
                End If
            End If
        End Sub
        Protected Friend Overrides Sub saveXML()
            ' As with the pump, saving is handed to the owning inspection model.
            Inspection.saveXML()
        End Sub
    End Class
    ''' <summary>
    ''' Shared base for groups and components, holding the id, parent link, server, and display
    ''' text.
    ''' </summary>
    Public MustInherit Class InspectionBaseElement
        Inherits Models.BaseModel.baseModel
        Private _labelText As String
        Private _toolTipText As String
        ''' <summary>
        ''' Same parent-chain lookup as on the pump: the model itself if it is the parent, otherwise
        ''' the parent's Inspection, or Nothing when that call fails.
        ''' </summary>
        Public Overloads Function Inspection() As InspectionModel
            If TypeOf _parent Is InspectionModel Then
                Return _parent
            Else
                Try
                    Return _parent.Inspection
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Function
        ''' <summary>
        ''' The id is typed Object, so groups pass string keys and components pass integer keys.
        ''' </summary>
        Public Sub New(ByRef parent As Object, ByVal Id As Object)
            MyBase.New()
            _id = Id
            _parent = parent
            ' _parent is assigned before this line because Inspection() reads it to find the
            ' server.
            _server = Inspection.Server
        End Sub
        ' Public Properties
        Public Property LabelText As String
            Get
                Return _labelText
            End Get
            Set(ByVal value As String)
                _labelText = value
            End Set
        End Property
        Public Property ToolTipText As String
            Get
                Return _toolTipText
            End Get
            Set(ByVal value As String)
                _toolTipText = value
            End Set

        End Property
    End Class
    Public MustInherit Class InspectionBaseComponent
        Inherits Models.Inspection.InspectionBaseElement
        ''' <summary>
        ''' Holds the TBU001 key of the component definition; loadComponents also uses it to filter
        ''' the TBU003 and TBU009 rows.
        ''' </summary>
        Private _componentId As Integer

        ''' <summary>
        ''' Filled with BRL input values by loadComponents, or replaced by LoadValuesFromXML.
        ''' </summary>
        Public Values As List(Of InspectionComponentValue)
        'Abstract Functions
        Public MustOverride Sub SaveXMLToDB()
        ' Dump/New
        Public Sub New(ByRef parent As Object, ByVal Id As Integer)
            MyBase.New(parent, Id)
            ' Values starts empty, so a component built from a database row still has a list to
            ' add to.
            Values = New List(Of InspectionComponentValue)
        End Sub
        'Public Properties
        Public Property ComponentId As Integer
            Get
                Return _componentId
            End Get
            Set(value As Integer)
                _componentId = value
            End Set
        End Property
        'Public Functions
        Public Sub SaveValues2XML(ByRef xmlComponent As System.Xml.XmlElement)
            ' Writes a values element with one child per value, in the shape LoadValuesFromXML
            ' reads back.
            Dim xmlValues As System.Xml.XmlElement = xmlComponent.OwnerDocument.CreateElement("values")
            xmlComponent.AppendChild(xmlValues)
            For Each value As InspectionComponentValue In Values
                value.Save2XML(xmlValues)
            Next
        End Sub
        Public Sub LoadValuesFromXML(ByRef xmlComponent As System.Xml.XmlElement)
            ' Any values already in the list are discarded; each child of the values node becomes
            ' a value owned by this component.
            Values = New List(Of InspectionComponentValue)
            For Each xmlValue As Xml.XmlElement In xmlComponent.SelectSingleNode("values").ChildNodes
                Values.Add(New InspectionComponentValue(Me, xmlValue))
            Next
        End Sub
    End Class
End Namespace
