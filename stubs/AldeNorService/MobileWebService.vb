' Stand-in for the Mobile web service, namespace http://www.dravilor.nl/: the operations the Mobile
' class calls on its proxy. The mobile forms are <database folder>/Mobile/<form>.xml (GRID and ENTRY
' definitions), their tables come from WORKFORM and list relations from WORKDD, as on the local route.
Imports System.Xml

Public Class MobileWebService
    Private ReadOnly _store As DataStore

    Public Sub New(ByVal store As DataStore)
        _store = store
    End Sub

    Private Shared Function Definition(ByVal s As Session, ByVal formName As String, ByVal tag As String) As XmlElement
        Dim doc As New XmlDocument With {.XmlResolver = Nothing}
        doc.Load(Path.Combine(s.Folder, "Mobile", Session.Checked(formName) & ".xml"))
        Return doc.DocumentElement.ChildNodes.OfType(Of XmlElement).First(Function(e) e.Name = tag)
    End Function

    Public Function GetMobileGrid(ByRef xml As String, ByVal formName As String, ByRef [error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Dim result As String = ""
        Dim ok = _store.Run(dataId, userId, [error], Sub(s) result = Definition(s, formName, "GRID").OuterXml)
        If ok Then xml = result
        Return ok
    End Function

    Public Function GetMobileEntry(ByRef xml As String, ByVal formName As String, ByVal keyId As Integer, ByRef [error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Dim result As String = ""
        Dim ok = _store.Run(dataId, userId, [error], Sub(s) result = Entry(s, formName, keyId))
        If ok Then xml = result
        Return ok
    End Function

    Private Shared Function Entry(ByVal s As Session, ByVal formName As String, ByVal keyId As Integer) As String
        Dim entryDef = Definition(s, formName, "ENTRY")
        Dim tableName = Session.Checked(CStr(s.Scalar("SELECT [TABLE] FROM WORKFORM WHERE [FORM] = @p0", formName)))
        Dim entryData = s.LoadRecord(tableName, keyId).Rows(0)
        Dim result As New XmlDocument
        Dim root = result.CreateElement("ENTRY")
        result.AppendChild(root)
        root.SetAttribute("KEYID", keyId.ToString)
        root.SetAttribute("FORM", formName)
        root.SetAttribute("TABLE", tableName)
        For Each fieldDef As XmlElement In entryDef.GetElementsByTagName("FIELD")
            Dim name = fieldDef.GetAttribute("NAME")
            Dim field = result.CreateElement("FIELD")
            root.AppendChild(field)
            For Each attribute In {"NAME", "CAPTION", "TYPE", "OBLIGED"}
                field.SetAttribute(attribute, fieldDef.GetAttribute(attribute))
            Next
            field.SetAttribute("VALUE", entryData(name).ToString)
            Dim relation = s.Scalar("SELECT [RELATION] FROM WORKDD WHERE [TABLE] = @p0 AND [FIELD] = @p1", tableName, name).ToString
            Select Case fieldDef.GetAttribute("TYPE")
                Case "2" 'LIST
                    If relation.Length > 0 Then
                        For Each [option] As DataRow In s.Query("SELECT KEYID, FLD_ID, FLD_OM FROM " & Session.Checked(relation), relation).Rows
                            Dim optionElement = result.CreateElement("OPTION")
                            field.AppendChild(optionElement)
                            optionElement.SetAttribute("VALUE", [option]("KEYID").ToString)
                            optionElement.SetAttribute("DISPLAYVALUE", [option](fieldDef.GetAttribute("DISPLAYVALUE")).ToString)
                        Next
                    End If
                Case "3" 'REFERENCE
                    If relation.Length > 0 Then
                        If Not IsDBNull(entryData(name)) Then
                            Dim related = s.Query("SELECT FLD_ID, FLD_OM FROM " & Session.Checked(relation) & " WHERE KEYID = @p0", relation, entryData(name))
                            If related.Rows.Count > 0 Then field.SetAttribute("DISPLAYVALUE", related.Rows(0)(fieldDef.GetAttribute("DISPLAYVALUE")).ToString)
                        End If
                        field.SetAttribute("DISPLAYVALUEFIELD", fieldDef.GetAttribute("DISPLAYVALUE"))
                        field.SetAttribute("RELATION", relation)
                    End If
                Case "4"
                    field.SetAttribute("MASK", fieldDef.GetAttribute("MASK"))
                    If Not IsDBNull(entryData(name)) Then field.SetAttribute("VALUE", CDate(entryData(name)).ToString("dd-MM-yyyy HH:mm:ss"))
            End Select
        Next
        Return result.OuterXml
    End Function

    ''' <summary>Saves the ENTRY's FIELD values (TYPE 4 as dd-MM-yyyy HH:mm:ss, empty as NULL) into the record KEYID
    ''' (0: a new one); resultValue gives its KEYID.</summary>
    Public Function SaveMobileData(ByVal xml As String, ByVal tableName As String, ByVal formName As String, ByRef resultValue As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
        Dim key As String = ""
        Dim ok = _store.Run(dataId, userId, resultValue, Sub(s)
                                                             Dim doc As New XmlDocument With {.XmlResolver = Nothing}
                                                             doc.LoadXml(xml)
                                                             Dim record = s.LoadRecord(tableName, CLng("0" & doc.DocumentElement.GetAttribute("KEYID")))
                                                             For Each field As XmlElement In doc.DocumentElement.GetElementsByTagName("FIELD")
                                                                 Dim name = field.GetAttribute("NAME"), value = field.GetAttribute("VALUE")
                                                                 If name = "KEYID" OrElse Not record.Columns.Contains(name) Then Continue For
                                                                 record.Rows(0)(name) = If(value.Length = 0, DBNull.Value,
                                                                     If(field.GetAttribute("TYPE") = "4", CObj(Date.ParseExact(value, "dd-MM-yyyy HH:mm:ss", Nothing)), value))
                                                             Next
                                                             key = s.SaveRecords(record, tableName).Rows(0)("KEYID").ToString
                                                         End Sub)
        If ok Then resultValue = key
        Return ok
    End Function
End Class
