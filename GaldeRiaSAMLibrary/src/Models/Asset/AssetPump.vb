' Represents a pump of an asset model together with groups of installation parts, keyed by a kind
' code. Built from a plain id and description, the pump loads its groups from the database on
' first use of Groups. Built from an XML pump element, it takes the groups from that element and
' marks them loaded. Save2XML writes the pump and its groups in the layout the XML constructor
' reads, and SaveXMLToDB hands changes down to each group against the model's pump with the same
' id.
Imports GaldeRia.SAM.Library.Models.BaseModel
Imports System.Xml

Namespace Models.Asset

    Public Class AssetPump
        Inherits BaseModel.baseModel

#Region "Private members"
        Private _description As String

        ''' <summary>
        ''' Guards the lazy load, and stays False after a failed query so the next read of Groups
        ''' retries.
        ''' </summary>
        Private _groupsLoaded As Boolean
        Private _groups As Dictionary(Of String, AssetBaseGroup)

#End Region

#Region "Constructors"

        Public Sub New(ByRef parent As Object, ByVal id As Integer, ByVal description As String)
            _parent = parent
            _id = id
            _description = description
        End Sub

        Public Sub New(ByRef parent As Object, ByRef xmlPump As XmlElement)
            _parent = parent
            loadPumpFromXML(xmlPump)
        End Sub

#End Region

#Region "Load"

        ''' <summary>
        ''' The groups element must be present. Each of its children becomes an AssetPumpGroup keyed
        ''' by its Id, and a repeated Id makes Dictionary.Add throw.
        ''' </summary>
        Private Sub loadPumpFromXML(ByRef xmlPump As XmlElement)
            _xmlElement = xmlPump
            For Each xmlField As XmlElement In xmlPump.SelectNodes("fields/field")
                Select Case xmlField.GetAttribute("name")
                    Case "id"
                        _id = xmlField.InnerText
                    Case "description"
                        _description = xmlField.InnerText
                End Select
            Next
            _groups = New Dictionary(Of String, AssetBaseGroup)
            Dim group As AssetPumpGroup
            For Each xmlGroup As XmlElement In xmlPump.SelectSingleNode("groups").ChildNodes
                group = New AssetPumpGroup(Me, xmlGroup)
                _groups.Add(group.Id, group)
            Next
            _groupsLoaded = True

        End Sub

#End Region

#Region "Save"

        ''' <summary>
        ''' Reading Groups here can run the database load for a pump built from plain values, and
        ''' every group must be an AssetPumpGroup for the cast.
        ''' </summary>
        Public Sub Save2XML(ByRef xmlPumps As XmlElement)
            Dim xmlPump As XmlElement
            Dim xmlGroups As XmlElement
            Dim xmlFields As XmlElement

            xmlPump = xmlPumps.OwnerDocument.CreateElement("pump")
            xmlPumps.AppendChild(xmlPump)
            xmlFields = CType(xmlPump.AppendChild(xmlPump.OwnerDocument.CreateElement("fields")), XmlElement)
            AddXMLReadOnlyField(xmlFields, "id", _id.ToString)
            AddXMLReadOnlyField(xmlFields, "description", _description.ToString)


            xmlGroups = xmlPump.OwnerDocument.CreateElement("groups")
            xmlPump.AppendChild(xmlGroups)
            For Each group In Groups.Values
                CType(group, AssetPumpGroup).Save2XML(xmlGroups)
            Next
        End Sub

        ''' <summary>
        ''' The .// path also finds changed flags inside the group elements. A change anywhere under
        ''' this pump therefore makes every group save against the model's pump with the same id.
        ''' </summary>
        Public Sub SaveXMLToDB(ByRef model As AssetModel)
            If _xmlElement.SelectNodes(".//fields/field[@changed='1']").Count > 0 Then
                For Each am In model.Pumps
                    If Id = am.Id Then
                        For Each component In Groups.Values
                            CType(component, AssetPumpGroup).SaveXMLToDB(am)
                        Next
                        Exit For
                    End If
                Next
            End If
        End Sub
#End Region

#Region "Properties"

        Public ReadOnly Property Description As String
            Get
                Return _description
            End Get
        End Property
        ''' <summary>
        ''' Returns the parent when it is an AssetModel; otherwise it asks the parent for its Asset
        ''' by late binding, and any failure there gives Nothing.
        ''' </summary>
        Public Function Asset() As AssetModel
            If TypeOf _parent Is AssetModel Then
                Asset = CType(_parent, AssetModel)
            Else
                Try
                    Asset = CType(_parent.Asset, AssetModel)
                Catch ex As Exception
                    Asset = Nothing
                End Try
            End If
        End Function

        Public ReadOnly Property Groups As Dictionary(Of String, AssetBaseGroup)
            Get
                If Not _groupsLoaded Then loadGroups()
                Return _groups
            End Get
        End Property

        ''' <summary>
        ''' Builds one group per distinct kind (Soort) among this pump's details, with {0} the pump
        ''' id and {1} the admin setting. Kind "1" gets the pump name or "Pomp", kinds 2 to 4 get a
        ''' fixed label followed by pumpname, and other kinds show the code itself. Rows come
        ''' ordered by kind, so pumpname carries the name from the last kind 1 row into later
        ''' labels, and it is empty when no kind 1 row came first. Example: rows (1, P-01) then (3,
        ''' P-01) give "P-01" and "Electrische installatie P-01".
        ''' </summary>
        Private Sub loadGroups()

            Dim sql As String = "SELECT DISTINCT " & _
"CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034.FLU001, TBU001.FLU003) END AS Soort, " & _
"ISNULL(TAB034.FLU001,'') AS PumpName " & _
"FROM TAB034 " & _
"INNER JOIN TBU010 ON (TAB034.FLU004 = TBU010.FLU001 AND (TBU010.FLD_AD = TAB034.FLD_AD OR TBU010.FLD_AD = {1})) " & _
"LEFT OUTER JOIN TBU007 ON (TBU007.FLU001 = TAB034.KEYID AND TBU010.FLU002 = TBU007.FLU002) " & _
"LEFT OUTER JOIN TBU001 ON (TAB034.FLU004 = TBU001.KEYID) " & _
"LEFT OUTER JOIN TBU008 ON (TBU010.FLU002 = TBU008.KEYID) " & _
"LEFT OUTER JOIN TBU013 ON (TBU013.FLU004 = TAB034.KEYID AND TBU013.FLU002 = '2') " & _
"LEFT OUTER JOIN TBU012 ON (TBU013.FLU001 = TBU012.KEYID) " & _
"WHERE TBU001.FLU006 = '2' AND TAB034.FLD009 = {0} " & _
"ORDER BY CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034.FLU001, TBU001.FLU003) END, ISNULL(TAB034.FLU001,'') ASC"

            _groups = New Dictionary(Of String, AssetBaseGroup)

            Dim rDetails As DataTable = Nothing

            If _server.GetDataDB(rDetails, String.Format(sql, Id, _server.GetAdminInfo("BASEADMIN", "1", False)), "TAB034") Then
                Dim pumpname As String
                For Each row As DataRow In rDetails.Rows
                    ' A group is created the first time a kind appears; later rows for the same
                    ' kind only overwrite its description.
                    If Not _groups.Keys.Contains(row("Soort")) Then
                        _groups.Add(row("Soort"), New AssetPumpGroup(Me, row("Soort"), ""))
                    End If
                    Select Case row("Soort")
                        Case "1"
                            pumpname = ""
                            If row("PumpName").ToString.Length > 0 Then
                                pumpname = row("PumpName")
                                _groups(row("Soort")).Description = pumpname
                            Else
                                _groups(row("Soort")).Description = "Pomp"
                            End If
                        Case "2"
                            _groups(row("Soort")).Description = String.Format("Mechanische installatie {0}", pumpname)
                        Case "3"
                            _groups(row("Soort")).Description = String.Format("Electrische installatie {0}", pumpname)
                        Case "4"
                            _groups(row("Soort")).Description = String.Format("Bouwkundig {0}", pumpname)
                        Case Else
                            _groups(row("Soort")).Description = String.Format("{0} {1}", row("Soort"), pumpname)
                    End Select
                Next
                _groupsLoaded = True
            End If
        End Sub
#End Region

        ''' <summary>
        ''' Hands XML saving to the asset returned by Asset, so saving happens at asset level.
        ''' </summary>
        Protected Friend Overrides Sub saveXML()
            Asset.saveXML()
        End Sub

    End Class

End Namespace
