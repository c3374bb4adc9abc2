' Loads a component's values with one query on TAB034 by Id. It joins the TBU010 field definitions
' for the component's type, matching either its own admin or the base admin. Stored entries from
' TBU007 are left-joined, so every defined field appears even when nothing has been saved for it.
Imports System.Xml
Imports GaldeRia.SAM.Library.Models.Facilities
Imports SmartWare.Library
Namespace Models.Asset
    Public Class AssetComponent
        Inherits AssetBaseComponent

#Region "properties"
     

#End Region
#Region "Methods"


        Protected Overrides Sub loadValues()
            Dim sqlQuery As String
            ' {0} is the component Id and {1} the base admin from GetAdminInfo. Rows are ordered
            ' by TBU010.FLU005, then by label.
            sqlQuery = "SELECT ISNULL(TBU007.KEYID,0) AS TBU007_KEYID, TBU008.KEYID AS TBU008_KEYID, ISNULL(TBU010.FLD_OM, TBU008.FLD_OM) AS Label, TBU010.FLU004 AS Editor, ISNULL(TBU007.FLU002,TBU008.KEYID) AS ValueType, ISNULL(TBU007.FLU003,0) AS Value , ISNULL(TBU007.FLU004, '') AS FreeValue, ISNULL(TBU007.FLU006,0) AS NumValue, ISNULL(TBU007.FLU007,'') AS MemoValue " & _
            "FROM TAB034 INNER JOIN TBU010 ON (TAB034.FLU004 = TBU010.FLU001 AND (TBU010.FLD_AD = TAB034.FLD_AD OR TBU010.FLD_AD = {1})) " & _
            "LEFT OUTER JOIN TBU007 ON (TBU007.FLU001 = TAB034.KEYID AND TBU010.FLU002 = TBU007.FLU002) " & _
            "LEFT OUTER JOIN TBU008 ON (TBU010.FLU002 = TBU008.KEYID) " & _
            "WHERE (TAB034.KEYID = {0} ) " & _
            "ORDER BY TBU010.FLU005, TBU010.FLD_OM ASC"
            sqlQuery = String.Format(sqlQuery, Id, _server.GetAdminInfo("BASEADMIN", "1", False))

            Dim dt As DataTable
            ' If GetDataDB returns False, no values are added, yet the list still counts as
            ' loaded, so later reads do not retry.
            If _server.GetDataDB(dt, sqlQuery, "TAB034") Then
                For Each dr In dt.Rows
                    _values.Add(loadValue(dr))
                Next
            End If

            _valuesLoaded = True

        End Sub

#End Region

#Region "Constructors"
        Public Sub New(ByRef parent As Object, ByVal Id As Integer)
            MyBase.New(parent, Id)
        End Sub
        Public Sub New(ByRef parent As Object, ByRef xml As XmlElement)
            MyBase.New(parent, xml)
        End Sub

#End Region

        Private Sub valueChanged()

        End Sub
    End Class
End Namespace
