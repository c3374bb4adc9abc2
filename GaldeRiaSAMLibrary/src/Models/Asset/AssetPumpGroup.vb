' Group of pump components, read from the database on first use like AssetGroup but selected
' differently. It takes rows whose TAB034.FLD009 equals the parent's id and groups them by a key
' that uses TBU001.FLU003 directly when that value is '1'.
Imports BelmeDex.[Shared].Library.Extensions

Namespace Models.Asset

    Public Class AssetPumpGroup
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
            ' Example of the group key: a row with TBU001.FLU003 = '1' and TAB034.FLU001 = '5'
            ' belongs to group '1' here. With TBU001.FLU003 = '3' the same row belongs to group
            ' '5', or to '3' when TAB034.FLU001 is null.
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
                        "TAB034.FLD009 = {0}) AND " & _
                        "CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034.FLU001, TBU001.FLU003) END = '{1}'" & _
                    "ORDER BY TBU001.FLU003, CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034.FLU001, TBU001.FLU003) END, TBU001.FLU007, ISNULL(TBU001.FLU008, TBU001.FLD_OM) "

            ' {0} is the parent's id in invariant digits and {1} this group's id with single
            ' quotes doubled.
            qry = String.Format(qry, CLng(Parent.Id).ToString(Globalization.CultureInfo.InvariantCulture), Replace(Convert.ToString(Me.Id), "'", "''"), Me._server.GetAdminInfo("BASEADMIN", "1", False))

            Dim dt As DataTable = Nothing
            If Me._server.GetDataDB(dt, qry, "TAB034") Then
                Me._components = New List(Of AssetBaseComponent)
                For Each row As DataRow In dt.Rows
                    ' Each row becomes an AssetComponent keyed by TAB034_KEYID, with ComponentId
                    ' from TBU001 and the label from FLU008, or FLD_OM when FLU008 is null.
                    Dim component As AssetComponent = New AssetComponent(Me, row("TAB034_KEYID").ToString.ToInteger)
                    component.ComponentId = CInt(row("TBU001_KEYID"))
                    component.LabelText = row("Paspoort").ToString
                    ' Only rows with a non-null TBU012.FLU003 get an AssetDocument loaded from the
                    ' joined link and document ids.
                    If Not IsDBNull(row("Document")) Then
                        Dim document As AssetDocument = New AssetDocument(Me._server)
                        document.LoadDocument(CInt(row("TBU013_KEYID")), CInt(row("TBU012_KEYID")), CInt(row("DocumentType")), CStr(row("FileName")), CStr(row("Document")), True)
                        component.Document = document
                    End If

                    Me._components.Add(component)

                Next
                ' Left False on a failed query, so the next Components read retries.
                Me._componentsLoaded = True
            End If
        End Sub


#End Region

    End Class

End Namespace
