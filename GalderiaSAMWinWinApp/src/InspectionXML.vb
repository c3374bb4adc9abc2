' Builds an XML tree for one inspection id from a chain of database queries, run from the
' constructor and kept in the private document field. The header row for that id becomes a
' "fields" list. One of its values then selects pump rows, and each pump gets groups of component
' rows whose TAB034X.FLD009 equals that pump's KEYID. Rows whose FLD009 is NULL go into a separate
' root-level "groups" list. Header, pump and component rows become "field" elements named after
' their SQL column aliases, so renaming an alias changes the XML. If the header lookup returns
' False, nothing is added below the root.
Imports System.Data
Imports System.Xml
Public Class InspectionXML

    ''' <summary>
    ''' Holds the document built by createXML; each run of createXML replaces it with a new
    ''' XmlDocument.
    ''' </summary>
    Private xml As XmlDocument


  Public Sub New(inspectionId As Integer)
    createXML(inspectionId)
  End Sub

  ''' <summary>
  ''' The tree is built top-down in a fixed order. Header fields come first because the pump query
  ''' reads a value back out of them, then pumps with their groups, then groups with no pump. Each
  ''' component query repeats its group's Soort expression in the WHERE clause, so a component lands
  ''' only under the group it was listed for.
  ''' </summary>
  Private Sub createXML(inspectionId As Integer)
    xml = New XmlDocument
    xml.AppendChild(xml.CreateElement("inspection")) 'root-element

    Dim sql As String
    Dim rowInfo As DataRow
    Dim dtInfo As DataTable
    Dim rowDtl As DataRow
    Dim dtGroup As DataTable
    Dim dtCmp As DataTable

    Dim node As XmlElement
    Dim rootNode As XmlElement
    Dim rootPumpNode As XmlElement
    Dim groupsNode As XmlElement
    Dim groupNode As XmlElement
    Dim componentsNode As XmlElement
    Dim componentNode As XmlElement


    'Hoofd tabel
    sql = "SELECT TOP 1 TBU004.KEYID AS KEYID, TBU004.FLD_ID AS TBU004_FLD_ID, TBU004.FLD_OM AS TBU004_FLD_OM, " &
             "TBU004.FLU002 AS TBU004_FLU002, TBU004.FLU003 AS TBU004_FLU003, TBU004.FLU004 AS TBU004_FLU004 " &
             "FROM TBU004 " &
             "WHERE TBU004.KEYID = {0} "
    ' Main.GetDataDBFromCache fills rowInfo; a False result skips everything below, leaving only
    ' the empty root element.
    If Main.GetDataDBFromCache(rowInfo, String.Format(sql, inspectionId), "TBU004") Then
      rootNode = xml.DocumentElement.AppendChild(xml.CreateElement("fields"))
      For Each col As DataColumn In rowInfo.Table.Columns
        node = rootNode.AppendChild(xml.CreateElement("field"))
        node.SetAttribute("name", col.ColumnName)
        ' IIf turns DBNull into empty text, so a NULL column and an empty string give the same
        ' XML.
        node.InnerText = IIf(IsDBNull(rowInfo(col.ColumnName)), "", rowInfo(col.ColumnName))
      Next

      'Pomp
      sql = "SELECT KEYID, FLD_OM FROM TAB017 WHERE FLD019 = {0} ORDER BY FLD_OM"
      ' The XPath finds the header field whose name attribute is the TBU004_FLU003 alias, so
      ' renaming that alias in the header query breaks this lookup.
      If Main.GetDataDBFromCache(dtInfo, String.Format(sql, rootNode.SelectSingleNode("field[@name='TBU004_FLU003']").InnerText), "TAB017") Then
        rootPumpNode = xml.DocumentElement.AppendChild(xml.CreateElement("pumps"))
        ' One pump element is made per TAB017 row, in FLD_OM order. Its KEYID is reused below to
        ' select the groups and components belonging to this pump.
        For Each row In dtInfo.Rows
          rowDtl = row
          Dim rootPumpElement As XmlNode = rootPumpNode.AppendChild(xml.CreateElement("pump"))

          For Each col As DataColumn In dtInfo.Columns
            node = rootPumpElement.AppendChild(xml.CreateElement("field"))
            node.SetAttribute("name", col.ColumnName)
            node.InnerText = rowDtl(col.ColumnName)
          Next


          'Groep
          sql = "SELECT DISTINCT " &
                "CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034X.FLU001, TBU001.FLU003) END AS Soort, " &
                "TAB034X.FLU001 AS PumpName " &
                "FROM TBU005 " &
                "LEFT OUTER JOIN (TAB034 INNER JOIN TBU010 ON TAB034.FLU004 = TBU010.FLU001 AND TBU010.FLU003 = '2') ON TAB034.KEYID = TBU005.FLU001 " &
                "LEFT OUTER JOIN TAB034 AS TAB034X ON TAB034X.KEYID = TBU005.FLU001 " &
                "LEFT OUTER JOIN TBU001 ON TAB034X.FLU004 = TBU001.KEYID " &
                "WHERE TBU005.FLU004 = {0} " &
                "AND TAB034X.FLD009 = {1} " &
                "ORDER BY CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034X.FLU001, TBU001.FLU003) END, TAB034X.FLU001 ASC"
          ' Groups are the distinct Soort values of this inspection's TBU005 rows whose
          ' TAB034X.FLD009 equals the pump KEYID. Soort is '1' when TBU001.FLU003 is '1',
          ' otherwise TAB034X.FLU001 with TBU001.FLU003 as fallback. For example, FLU003 '3' with
          ' TAB034X.FLU001 'A' gives 'A', and with FLU001 NULL gives '3'.
          If Main.SW.GetDataDB(dtGroup, String.Format(sql, inspectionId, rowDtl("KEYID")), "TBU005", "") Then
            groupsNode = rootPumpElement.AppendChild(xml.CreateElement("groups"))
            For Each rowInfoN As DataRow In dtGroup.Rows
              groupNode = groupsNode.AppendChild(xml.CreateElement("group"))
              ' id carries Soort (column 0), which the component query below matches as text; name
              ' carries PumpName (column 1).
              groupNode.SetAttribute("id", rowInfoN(0))
              groupNode.SetAttribute("name", Convert.ToString(rowInfoN(1)))


              '3 Relatie: Onderdeel - Component - Opname
              sql = "SELECT TBU005.KEYID AS TBU005_KEYID, " &
                    "ISNULL(TAB034.KEYID, TAB034X.KEYID) AS TAB034_KEYID, " &
                    "TAB034X.KEYID AS TAB034X_KEYID, " &
                    "TBU011.KEYID AS TBU011_KEYID, " &
                    "TBU008.KEYID AS TBU008_KEYID, " &
                    "TBU010.KEYID AS TBU010_KEYID, " &
                    "CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034X.FLU001, TBU001.FLU003) END AS Soort, " &
                    "TAB034X.FLU001 AS PumpName, " &
                    "ISNULL(TBU010.FLD_OM, TBU008.FLD_OM) AS Label, " &
                    "ISNULL(TBU001.FLU009, TBU001.FLD_OM) AS InspectionText, " &
                    "ISNULL(TBU001.FLU010, TBU001.FLD_OM) AS OHPText, " &
                    "TBU005.FLU002 AS Kwaliteit, " &
                    "TBU005.FLU003 AS Advise, " &
                    "TAB034X.FLU002 AS Condition, " &
                    "TAB034X.FLU007 AS ConditionRemark, " &
                    "TBU010.FLU004 AS Editor, " &
                    "TBU011.FLU003 AS Value , " &
                    "TBU011.FLU004 AS FreeValue, " &
                    "TBU010.FLU003 AS WaardeSoort, " &
                    "TBU001.FLU004 AS OHP, " &
                    "TBU001.FLU001, " &
                    "TBU001.KEYID AS TBU001_KEYID " &
                    "FROM TBU005 " &
                    "LEFT OUTER JOIN (TAB034 INNER JOIN TBU010 ON TAB034.FLU004 = TBU010.FLU001 AND TBU010.FLU003 = '2') " &
                    "ON TAB034.KEYID = TBU005.FLU001 " &
                    "LEFT OUTER JOIN TAB034 AS TAB034X ON TAB034X.KEYID = TBU005.FLU001 " &
                    "LEFT OUTER JOIN TBU011 ON (TBU011.FLU001 = TBU005.KEYID AND TBU010.FLU002 = TBU011.FLU002) " &
                    "LEFT OUTER JOIN TBU001 ON TAB034X.FLU004 = TBU001.KEYID " &
                    "LEFT OUTER JOIN TBU008 ON TBU010.FLU002 = TBU008.KEYID " &
                    "WHERE TBU005.FLU004 = {0} " &
                    "AND TAB034X.FLD009 = {1} " &
                    "AND CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034X.FLU001, TBU001.FLU003) END = '{2}'" &
                    "ORDER BY TBU001.FLU003, CASE WHEN TBU001.FLU003 = '1' THEN TBU001.FLU003 ELSE ISNULL(TAB034X.FLU001, TBU001.FLU003) END, ISNULL(TBU001.FLU001, TBU001.KEYID), TBU001.FLU004 DESC, TBU001.FLU007"
              ' Single quotes in the Soort value are doubled so it fits inside the quoted '{2}'
              ' literal; inspectionId and the pump KEYID go in without quotes.
              sql = String.Format(sql, inspectionId, rowDtl("KEYID"), Convert.ToString(rowInfoN(0)).Replace("'", "''"))
              If Main.SW.GetDataDB(dtCmp, sql, "TBU005", "") Then
                componentsNode = groupNode.AppendChild(xml.CreateElement("components"))
                ' One component element is made per joined row, each column becoming a field named
                ' by its alias, such as Label, Value or TBU001_KEYID.
                For Each rowAnswer As DataRow In dtCmp.Rows
                  componentNode = componentsNode.AppendChild(xml.CreateElement("component"))
                  For Each col As DataColumn In dtCmp.Columns
                    node = componentNode.AppendChild(xml.CreateElement("field"))
                    node.SetAttribute("name", col.ColumnName)
                    node.InnerText = IIf(IsDBNull(rowAnswer(col.ColumnName)), "", rowAnswer(col.ColumnName))
                  Next
                  ' Only the local reference is cleared; the element stays in the document because
                  ' it was already appended.
                  componentNode = Nothing
                Next
              End If

            Next
          End If
          ' The pump element stays in the document; clearing the variable only drops the local
          ' reference.
          rootPumpElement = Nothing
        Next
      End If

      'Groep zonder pomp
      sql = "SELECT DISTINCT " &
            "ISNULL(TAB034X.FLU001, TBU001.FLU003) AS Soort " &
            "FROM TBU005 " &
            "LEFT OUTER JOIN (TAB034 INNER JOIN TBU010 ON TAB034.FLU004 = TBU010.FLU001 AND TBU010.FLU003 = '2') ON TAB034.KEYID = TBU005.FLU001 " &
            "LEFT OUTER JOIN TAB034 AS TAB034X ON TAB034X.KEYID = TBU005.FLU001 " &
            "LEFT OUTER JOIN TBU001 ON TAB034X.FLU004 = TBU001.KEYID " &
            "WHERE TBU005.FLU004 = {0} " &
            "AND TAB034X.FLD009 IS NULL " &
            "ORDER BY ISNULL(TAB034X.FLU001, TBU001.FLU003)"
      ' dtInfo is reused here because the pump rows it held are no longer needed once the pump
      ' loop has finished. This query takes the FLD009 IS NULL rows and uses the plain
      ' ISNULL(TAB034X.FLU001, TBU001.FLU003) Soort, without the '1' case used for pumps.
      If Main.SW.GetDataDB(dtInfo, String.Format(sql, inspectionId), "TBU005", "") Then
        groupsNode = xml.DocumentElement.AppendChild(xml.CreateElement("groups"))
        For Each row In dtInfo.Rows
          rowDtl = row

          ' These root-level groups get only an id attribute, since this query returns no PumpName
          ' column.
          groupNode = groupsNode.AppendChild(xml.CreateElement("group"))
          groupNode.SetAttribute("id", rowDtl(0))


          '3 Relatie: Onderdeel - Component - Opname
          sql = "SELECT TBU005.KEYID AS TBU005_KEYID, " &
                "ISNULL(TAB034.KEYID, TAB034X.KEYID) AS TAB034_KEYID, " &
                "TAB034X.KEYID AS TAB034X_KEYID, " &
                "TBU011.KEYID AS TBU011_KEYID, " &
                "TBU008.KEYID AS TBU008_KEYID, " &
                "TBU010.KEYID AS TBU010_KEYID, " &
                "ISNULL(TAB034X.FLU001, TBU001.FLU003) AS Soort, " &
                "ISNULL(TBU010.FLD_OM, TBU008.FLD_OM) AS Label, " &
                "ISNULL(TBU001.FLU009, TBU001.FLD_OM) AS InspectionText, " &
                "ISNULL(TBU001.FLU010, TBU001.FLD_OM) AS OHPText, " &
                "TBU005.FLU002 AS Kwaliteit, " &
                "TBU005.FLU003 AS Advise, " &
                "TAB034X.FLU002 AS Condition, " &
                "TAB034X.FLU007 AS ConditionRemark, " &
                "TBU010.FLU004 AS Editor, " &
                "TBU011.FLU003 AS Value , " &
                "TBU011.FLU004 AS FreeValue, " &
                "TBU010.FLU003 AS WaardeSoort, " &
                "TBU001.FLU004 AS OHP, " &
                "TBU001.FLU001, " &
                "TBU001.KEYID AS TBU001_KEYID " &
                "FROM TBU005 " &
                "LEFT OUTER JOIN (TAB034 INNER JOIN TBU010 ON TAB034.FLU004 = TBU010.FLU001 AND TBU010.FLU003 = '2') " &
                "ON TAB034.KEYID = TBU005.FLU001 " &
                "LEFT OUTER JOIN TAB034 AS TAB034X ON TAB034X.KEYID = TBU005.FLU001 " &
                "LEFT OUTER JOIN TBU011 ON (TBU011.FLU001 = TBU005.KEYID AND TBU010.FLU002 = TBU011.FLU002) " &
                "LEFT OUTER JOIN TBU001 ON TAB034X.FLU004 = TBU001.KEYID " &
                "LEFT OUTER JOIN TBU008 ON TBU010.FLU002 = TBU008.KEYID " &
                "WHERE TBU005.FLU004 = {0} " &
                "AND TAB034X.FLD009 IS NULL " &
                "AND ISNULL(TAB034X.FLU001, TBU001.FLU003) = '{1}'" &
                "ORDER BY TBU001.FLU003, TAB034X.FLU001, ISNULL(TBU001.FLU001, TBU001.KEYID), TBU001.FLU004 DESC, TBU001.FLU007"
          ' The group's Soort text is quoted the same way as in the pump branch. The WHERE clause
          ' repeats the same ISNULL expression so the rows match this group exactly.
          sql = String.Format(sql, inspectionId, Convert.ToString(rowDtl(0)).Replace("'", "''"))
          If Main.SW.GetDataDB(dtCmp, sql, "TBU005", "") Then
            componentsNode = groupNode.AppendChild(xml.CreateElement("components"))
            For Each rowAnswer As DataRow In dtCmp.Rows
              componentNode = componentsNode.AppendChild(xml.CreateElement("component"))
              For Each col As DataColumn In dtCmp.Columns
                node = componentNode.AppendChild(xml.CreateElement("field"))
                node.SetAttribute("name", col.ColumnName)
                node.InnerText = IIf(IsDBNull(rowAnswer(col.ColumnName)), "", rowAnswer(col.ColumnName))
              Next
              ' Only the reference is cleared; the component was already appended to its group.
              componentNode = Nothing
            Next
          End If

        Next
      End If
    End If

  End Sub


End Class
