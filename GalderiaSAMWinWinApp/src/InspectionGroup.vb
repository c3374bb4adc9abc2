Option Explicit On

Imports System.Data
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library.Extensions

Public Class InspectionGroup
    Inherits InspectionBaseElement

    ''' <summary>
    ''' Lazy cache for Components: filled either from XML or by loadComponents from the database.
    ''' </summary>
    Private _components As List(Of InspectionBaseComponent)
    ''' <summary>
    ''' True once a load has finished, even if it produced no components, so the database is not
    ''' queried again.
    ''' </summary>
    Private _componentsLoaded As Boolean
    Private _description As String

    ''' <summary>
    ''' These two constructors leave components unloaded; the first read of Components queries the
    ''' database.
    ''' </summary>
    Public Sub New(ByRef parent As Object, ByVal id As String, ByVal description As String)
        MyBase.New(parent, id)
        _description = description
    End Sub

    Public Sub New(ByRef parent As Object, ByVal id As String)
        MyBase.New(parent, id)
        _description = ""
    End Sub

    ''' <summary>
    ''' Id starts at 0 and is replaced by the "id" field in the XML, if that field is present.
    ''' </summary>
    Public Sub New(ByRef parent As Object, ByRef xmlGroup As Xml.XmlElement)
        MyBase.New(parent, 0)
        Me.loadGroupFromXML(xmlGroup)
    End Sub

    Private Sub loadGroupFromXML(ByRef xmlGroup As Xml.XmlElement)
        ' Kept so that SaveXMLToDB can later search this element for changed fields.
        _xmlElement = xmlGroup

        ' load fields
        For Each xmlField As Xml.XmlElement In xmlGroup.SelectNodes("fields/field")
            ' Fields are matched by their name attribute; any other names are ignored.
            Select Case xmlField.GetAttribute("name")
                Case "id"
                    Me._id = xmlField.InnerText
                Case "description"
                    Me._description = xmlField.InnerText
            End Select
        Next

        ' load component
        Me._components = New List(Of InspectionBaseComponent)
        ' A "components" child is required. Elements named "componentohp" become OHP components
        ' and every other element name becomes a BRL component, matching the type test in
        ' Save2XML.
        For Each xmlComponent As Xml.XmlElement In xmlGroup.SelectSingleNode("components").ChildNodes
            If xmlComponent.Name = "componentohp" Then
                Me._components.Add(New InspectionOHPComponent(Me, xmlComponent))
            Else
                Me._components.Add(New InspectionBRLComponent(Me, xmlComponent))
            End If
        Next

        _componentsLoaded = True
    End Sub

    ''' <summary>
    ''' Writes group/fields/components in the layout loadGroupFromXML reads. Id and description go
    ''' out as read-only fields.
    ''' </summary>
    Public Sub Save2XML(ByRef xmlGroups As Xml.XmlElement)
        Dim xmlGroup, xmlFields, xmlComponents As Xml.XmlElement

        ' create structure
        xmlGroup = xmlGroups.OwnerDocument.CreateElement("group")
        xmlGroups.AppendChild(xmlGroup)
        xmlFields = xmlGroup.OwnerDocument.CreateElement("fields")
        xmlGroup.AppendChild(xmlFields)

        ' add fields
        AddXMLReadOnlyField(xmlFields, "id", _id.ToString)
        AddXMLReadOnlyField(xmlFields, "description", _description)

        ' add components
        xmlComponents = xmlGroup.OwnerDocument.CreateElement("components")
        xmlGroup.AppendChild(xmlComponents)
        ' Goes through the Components property, so saving a group that has not been loaded yet
        ' first runs the database load. Every component must be either OHP or BRL, since anything
        ' that is not OHP is cast to BRL.
        For Each component As InspectionBaseComponent In Me.Components
            If TypeOf component Is InspectionOHPComponent Then
                CType(component, InspectionOHPComponent).Save2XML(xmlComponents)
            Else
                CType(component, InspectionBRLComponent).Save2XML(xmlComponents)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Relies on _xmlElement having been set by loadGroupFromXML. The ".//" search covers fields at
    ''' any depth, including inside components, so one changed field anywhere makes every component
    ''' save.
    ''' </summary>
    Public Sub SaveXMLToDB()
        ' Assure the a pump with changed data has been updates
        If _xmlElement.SelectNodes(".//fields/field[@changed='1']").Count > 0 Then

            For Each component As InspectionBaseComponent In Me.Components
                component.SaveXMLToDB()
            Next
        End If
    End Sub

    Public ReadOnly Property Description() As String
        Get
            Return CType(IIf(_description Is Nothing, "", _description), String)
        End Get
    End Property

    Public ReadOnly Property Components() As List(Of InspectionBaseComponent)
        Get
            ' If the load did not finish (for example because a query returned False), a fresh
            ' empty list is returned on each call. Anything added to it is lost, and the next
            ' access retries the load.
            If Not _componentsLoaded Then loadComponents()
            If _components Is Nothing Then Return New List(Of InspectionBaseComponent)
            Return _components
        End Get
    End Property

    ''' <summary>
    ''' Runs one joined query that returns rows per inspection detail (TBU005), then walks them in
    ''' order. An OHP row becomes a single component. A BRL row starts a component that also takes
    ''' the following rows with the same TBU005_KEYID as its values. Option lists come from three
    ''' cached lookup tables.
    ''' </summary>
    Private Sub loadComponents()
        Dim sqlStr As String, tbl As DataTable, strClause As String
        Dim component As InspectionBRLComponent
        Dim opComp As InspectionOHPComponent
        Dim row As DataRow

        ' Placeholders: {0} is the inspection id, {1} the quote-escaped group id, {2} the pump id
        ' or 0, and {3} the SQL expression compared with the group id. Condition and
        ' ConditionRemark first try a TBU034 row whose FLU004 is the inspection, then one whose
        ' FLU002 matches that inspection's TBU004.FLU002, then fall back to 0 or ''. Rows of one
        ' TBU005 share the same TAB034X and TBU001, so every sort key before TBU005.KEYID is equal
        ' for them and they come out adjacent. The grouping loop depends on this.
        sqlStr = "SELECT TBU005.KEYID AS TBU005_KEYID, ISNULL(TAB034.KEYID, TAB034X.KEYID) AS TAB034_KEYID, TAB034X.KEYID AS TAB034X_KEYID, " & _
                "ISNULL(TBU011.KEYID,0) AS TBU011_KEYID, TBU008.KEYID AS TBU008_KEYID, TBU010.KEYID AS TBU010_KEYID, {3} AS Soort, TAB034X.FLU001 AS PumpName, " & _
                "TAB034X.FLU003 AS ComponentExt, ISNULL(TBU010.FLD_OM, TBU008.FLD_OM) AS Label, ISNULL(TBU001.FLU009, TBU001.FLD_OM) AS InspectionText, ISNULL(TBU001.FLU010, TBU001.FLD_OM) AS OHPText, " & _
                "ISNULL(TBU005.FLU002, 0) AS Kwaliteit, TBU005.FLU003 AS Advise, ISNULL((select TOP 1 TBU034.FLU003 from TBU034 where TBU034.FLU001 = TAB034X.KEYID and TBU034.FLU004 = {0}), " & _
                "ISNULL((select TOP 1 TBU034.FLU003 from TBU034 where TBU034.FLU001 = TAB034X.KEYID and TBU034.FLU002 = (select TBU004.FLU002 from TBU004 where TBU004.KEYID = {0})), 0)) AS Condition, " & _
                "ISNULL((select TOP 1 TBU034.FLD_OM from TBU034 where TBU034.FLU001 = TAB034X.KEYID and TBU034.FLU004 = {0}), " & _
                "ISNULL((select TOP 1 TBU034.FLD_OM from TBU034 where TBU034.FLU001 = TAB034X.KEYID and TBU034.FLU002 = (select TBU004.FLU002 from TBU004 where TBU004.KEYID = {0})), '')) AS ConditionRemark, " & _
                "TBU010.FLU004 AS Editor, " & _
                "ISNULL(TBU011.FLU003, 0) AS Value , ISNULL(TBU011.FLU004,'') AS FreeValue, TBU010.FLU003 AS WaardeSoort, TBU001.FLU004 AS OHP, TBU001.FLU001, " & _
                "TBU001.KEYID AS TBU001_KEYID, ISNULL(TBU001.FLU002,'') AS ToolTip " & _
                "FROM TBU005 LEFT OUTER JOIN (TAB034 INNER JOIN TBU010 ON TAB034.FLU004 = TBU010.FLU001 AND TBU010.FLU003 = '2') ON TAB034.KEYID = TBU005.FLU001 LEFT OUTER JOIN " & _
                "TAB034 AS TAB034X ON TAB034X.KEYID = TBU005.FLU001 LEFT OUTER JOIN TBU011 ON (TBU011.FLU001 = TBU005.KEYID AND TBU010.FLU002 = TBU011.FLU002) LEFT OUTER JOIN " & _
                "TBU001 ON TAB034X.FLU004 = TBU001.KEYID LEFT OUTER JOIN TBU008 ON TBU010.FLU002 = TBU008.KEYID " & _
                "WHERE TBU005.FLU004 = {0} AND ISNULL(TAB034X.FLD009,0) = {2} AND {3} = '{1}' " & _
                "ORDER BY TBU001.FLU003, {3}, ISNULL(TBU001.FLU001, 0) DESC, TBU001.FLU004 DESC, TBU001.FLU007, TBU005.KEYID"

        ' Under a pump, a TBU001.FLU003 of '1' is used directly as the key, so group "1" matches
        ' those rows whatever their TAB034X.FLU001. Otherwise TAB034X.FLU001 is used, falling back
        ' to TBU001.FLU003. Outside a pump, only rows whose FLD009 is null or 0 qualify.
        If TypeOf Me.Parent Is InspectionPump Then
            ' Doubling quotes keeps the id inside the '{1}' literal, for example O'X becomes
            ' 'O''X'.
            sqlStr = String.Format(sqlStr, Inspection().Id, Replace(CStr(_id), "'", "''"), CType(Me.Parent, InspectionPump).Id, "CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034X.FLU001, TBU001.FLU003) END")
        Else
            sqlStr = String.Format(sqlStr, Inspection().Id, Replace(CStr(_id), "'", "''"), 0, "ISNULL(TAB034X.FLU001, TBU001.FLU003)")
        End If

        tbl = Nothing
        ' Returns False when the query fails; then nothing is built and _componentsLoaded stays
        ' False.
        If Main.SW.GetDataDB(tbl, sqlStr, "TBU005", "") Then
            Dim rowNr As Integer = 0
            Dim tblTemp, tblValues, tblOptions As DataTable, dvm As DataViewManager
            Dim ds As DataSet, itemList As List(Of baseModelValueItem)
            Dim row2 As DataRow

            tblTemp = Nothing
            tblValues = Nothing
            tblOptions = Nothing

            sqlStr = "SELECT KEYID, FLD_OM FROM TAB052 ORDER BY FLD_ID DESC"
            ' All three cached lookups must succeed. If any fails, the group stays unloaded.
            If Main.GetDataDBFromCache(tblTemp, sqlStr, "TAB052") Then

                If Main.GetDataDBFromCache(tblValues, "SELECT KEYID, FLD_OM, FLU001, FLU002, FLU003 FROM TBU009 ORDER BY FLD_OM", "TBU009") Then
                    ds = New DataSet
                    ds.Tables.Add(tblValues)
                    dvm = New DataViewManager(ds)

                    sqlStr = "SELECT KEYID, FLD_ID, FLD_OM, FLU001, FLU002, FLU003 FROM TBU003 ORDER BY FLU001"
                    If Main.GetDataDBFromCache(tblOptions, sqlStr, "TBU003") Then

                        ' Create loop for each group
                        _components = New List(Of InspectionBaseComponent)
                        ' The OHP branch advances rowNr by one row; the BRL branch advances it
                        ' through its inner loop.
                        While rowNr < tbl.Rows.Count
                            row = tbl.Rows(rowNr)

                            If row("OHP") = "1" Then
                                ' Use OHP component model
                                opComp = New InspectionOHPComponent(Me, CType(row("TBU005_KEYID"), Integer), CType(row("Condition"), Integer), row("ConditionRemark").ToString)

                                ' Set component data
                                opComp.ObjectDetailId = CType(row("TAB034_KEYID"), Integer)
                                opComp.ComponentId = CType(row("TBU001_KEYID"), Integer)
                                ' Label is the text plus a space and ComponentExt when that is
                                ' non-empty, e.g. "Motor" and "A" give "Motor A".
                                opComp.LabelText = row("OHPText").ToString & CType(IIf(row("ComponentExt").ToString.Length > 0, " " & row("ComponentExt").ToString, ""), String)
                                opComp.ToolTipText = CType(row("Tooltip"), String)

                                ' Create options list and fill with options
                                itemList = opComp.Fields("condition").Values
                                ' A blank entry with DBNull comes first, followed by every TAB052
                                ' row in descending FLD_ID order.
                                itemList.Add(New baseModelValueItem(DBNull.Value, ""))

                                ' Fill options list
                                For Each row2 In tblTemp.Rows
                                    itemList.Add(New baseModelValueItem(row2("KEYID"), CType(row2("FLD_OM"), String)))
                                Next
                                itemList = Nothing

                                Me._components.Add(opComp)

                                ' Select next row
                                rowNr += 1
                            Else
                                ' Use BRL Component Model
                                component = New InspectionBRLComponent(Me, CType(row("TBU005_KEYID"), Integer), CType(row("Kwaliteit"), Integer), row("Advise").ToString)

                                ' Set Component Data
                                component.ComponentId = CType(row("TBU001_KEYID"), Integer)
                                component.LabelText = row("InspectionText").ToString & CType(IIf(row("ComponentExt").ToString.Length > 0, " " & row("ComponentExt").ToString, ""), String)
                                component.ToolTipText = CType(row("Tooltip"), String)

                                ' Create options list and fill with options
                                itemList = component.Fields("condition").Values

                                ' Only TBU003 rows whose FLU003 equals this component's id are
                                ' used, sorted by FLU001. Codes other than 1, 2 and 3 are skipped.
                                For Each row2 In tblOptions.Select("FLU003 = " & CStr(component.ComponentId), "FLU001")
                                    Select Case row2("FLU001")
                                        Case "1"
                                            itemList.Add(New baseModelValueItem("1", "1 - Goed"))
                                        Case "2"
                                            itemList.Add(New baseModelValueItem("2", "2 - Redelijk"))
                                        Case "3"
                                            itemList.Add(New baseModelValueItem("3", "3 - Slecht"))
                                    End Select
                                Next

                                ' The blank entry and fixed codes 4 to 6 are added only when at
                                ' least one base code matched. For example, rows with FLU001 1 and
                                ' 3 give "", 1, 3, 4, 5, 6, while no matching rows leave the list
                                ' empty.
                                If itemList.Count > 0 Then
                                    itemList.Insert(0, New baseModelValueItem(DBNull.Value, ""))
                                    itemList.Add(New baseModelValueItem("4", "4 - Vervangen"))
                                    itemList.Add(New baseModelValueItem("5", "5 - Niet aanwezig"))
                                    itemList.Add(New baseModelValueItem("6", "6 - Niet van toepassing"))
                                End If

                                itemList = Nothing

                                Me._components.Add(component)

                                ' Fill component values with values
                                While rowNr < tbl.Rows.Count
                                    ' Incrementing before reading means the first pass rereads the
                                    ' row that created the component, so that row can also supply
                                    ' a value. At the end of the table rowNr equals Rows.Count,
                                    ' which also ends the outer loop.
                                    rowNr += 1
                                    row = tbl.Rows(rowNr - 1)

                                    ' Only continue to get values for group
                                    If row("TBU005_KEYID") = component.Id Then
                                        ' if row has value; Load value
                                        If Not row("TBU010_KEYID") Is DBNull.Value Then
                                            ' When no stored TBU011 value exists, the query's
                                            ' ISNULL defaults give key 0, Value 0 and FreeValue
                                            ' "".
                                            Dim v As New InspectionComponentValue(Me, row("TBU011_KEYID").ToString.ToInteger, CType(row("Value"), Integer), CType(row("FreeValue"), String))

                                            ' Set componet value data
                                            v.InspectionDetailId = component.Id
                                            v.LabelText = CType(row("Label"), String)
                                            v.Editor = CType(row("Editor"), String)
                                            v.ValueType = CType(row("TBU008_KEYID"), Integer)

                                            ' Load valueItems if necessary
                                            Select Case v.Editor
                                                ' Editors "1" and "3" get a value list. TBU009 rows
                                                ' for this value type and this component are
                                                ' preferred; if there are none, the generic rows
                                                ' with null FLU002 are used. For example, value type
                                                ' 7 on component 42 first tries "FLU001 = 7 AND
                                                ' FLU002 = 42".
                                                Case "1", "3"
                                                    strClause = String.Format("FLU001 = {0} AND FLU002 = {1}", v.ValueType, component.ComponentId)
                                                    If tblValues.Select(strClause).Count = 0 Then
                                                        strClause = String.Format("FLU002 IS NULL AND FLU001 = {0}", v.ValueType)
                                                    End If
                                                    For Each row2 In tblValues.Select(strClause)
                                                        v.ValueItems.Add(New baseModelValueItem(row2("KEYID"), CType(row2("FLD_OM"), String)))
                                                    Next
                                            End Select

                                            component.Values.Add(v)
                                        End If
                                    Else
                                        ' Group has no more components, so decrement rowNr again
                                        rowNr -= 1
                                        Exit While
                                    End If
                                End While
                            End If

                        End While

                        _componentsLoaded = True
                    End If

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' A group is saved as part of its owning inspection's XML, found through Inspection().
    ''' </summary>
    Protected Overrides Sub saveXML()
        ' Save parents XML load it from database if necessary
        Inspection.saveXML()
    End Sub

End Class
