' Group of asset components whose list is read from the database on first use. The query picks
' TAB034 rows of the owning asset where FLD009 is null and ISNULL(TAB034.FLU001, TBU001.FLU003)
' equals this group's id. It also attaches any linked document; everything else comes from
' AssetBaseGroup.
Imports BelmeDex.[Shared].Library.Extensions

Namespace Models.Asset

    Public Class AssetGroup
        Inherits AssetBaseGroup

#Region "Constructors"
        Public Sub New(ByRef parent As Object, ByVal id As String, ByVal description As String)
            MyBase.New(parent, id, description)
        End Sub

        Public Sub New(ByRef parent As Object, ByVal id As String)
            MyBase.New(parent, id)
        End Sub

        Public Sub New(ByRef parent As Object, ByRef xmlGroup As Xml.XmlElement)
            MyBase.New(parent, xmlGroup)
        End Sub
#End Region

#Region "Private methodes"
        Protected Overrides Sub loadComponents()
            ' Left joins keep condition rows that have no linked document; only TBU013 links with
            ' FLU002 = '2' are joined, and only TBU001 rows with FLU006 = '2' pass the filter.
            Dim qry As String = _
                "SELECT TBU001.KEYID AS TBU001_KEYID, " & _
                    "TAB034.KEYID AS TAB034_KEYID, " & _
                    "TBU013.KEYID AS TBU013_KEYID, " & _
                    "TBU012.KEYID AS TBU012_KEYID, " & _
                    "TBU012.FLU001 AS DocType, " & _
                    "ISNULL(TAB034.FLU001, TBU001.FLU003) AS Soort, " & _
                    "ISNULL(TBU001.FLU008, TBU001.FLD_OM) AS Paspoort, " & _
                    "ISNULL(TBU012.FLU002,'') AS FileName, " & _
                    "TBU012.FLU003 AS Document, " & _
                    "TBU012.FLU001 AS DocumentType " & _
                "FROM TAB034 LEFT OUTER JOIN " & _
                        "TBU001 ON (TAB034.FLU004 = TBU001.KEYID) LEFT OUTER JOIN " & _
                        "TBU013 ON (TBU013.FLU004 = TAB034.KEYID AND TBU013.FLU002 = '2') LEFT OUTER JOIN " & _
                        "TBU012 ON (TBU013.FLU001 = TBU012.KEYID) " & _
                "WHERE (TBU001.FLU006 = '2' AND " & _
                        "TAB034.FLD001 = {0} AND TAB034.FLD009 IS NULL) AND ISNULL(TAB034.FLU001, TBU001.FLU003) = '{1}'" & _
                    "ORDER BY TBU001.FLU003, TAB034.FLU001, TBU001.FLU007, ISNULL(TBU001.FLU008, TBU001.FLD_OM)"

            ' {0} is the owning asset's id in invariant digits and {1} the group id with single
            ' quotes doubled, so a group id of A'B is matched as 'A''B'.
            qry = String.Format(qry, CLng(Me.Asset.Id).ToString(Globalization.CultureInfo.InvariantCulture), Replace(Convert.ToString(Me.Id), "'", "''"), Me._server.GetAdminInfo("BASEADMIN", "1", False))

            Dim dt As DataTable = Nothing
            If Me._server.GetDataDB(dt, qry, "TAB034") Then
                Dim i As Integer = 0

                Me._components = New List(Of AssetBaseComponent)
                For Each row As DataRow In dt.Rows
                    ' The component id comes from TAB034_KEYID via ToInteger, while ComponentId
                    ' and the label come from the joined TBU001 row.
                    Dim component As AssetComponent = New AssetComponent(Me, row("TAB034_KEYID").ToString.ToInteger)
                    component.ComponentId = CInt(row("TBU001_KEYID"))
                    ' The label is TBU001.FLU008, or FLD_OM when FLU008 is null.
                    component.LabelText = row("Paspoort").ToString

                    ' A document is attached only when TBU012.FLU003 is not null for this row.
                    If Not IsDBNull(row("Document")) Then
                        Dim document As AssetDocument = New AssetDocument(Me._server)
                        document.LoadDocument(CInt(row("TBU013_KEYID")), CInt(row("TBU012_KEYID")), CInt(row("DocumentType")), CStr(row("FileName")), CStr(row("Document")), True)
                        component.Document = document
                    End If

                    Me._components.Add(component)

                    i = i + 1
                Next
                ' If the query fails, the flag stays False and the next Components read queries
                ' again.
                Me._componentsLoaded = True
            End If
        End Sub


#End Region


    End Class

End Namespace
