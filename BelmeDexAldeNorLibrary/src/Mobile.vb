Imports BelmeDex.Shared.Library.Functions
Imports BelmeDex.Shared.Library.Functions.IO
Imports BelmeDex.Shared.Library.Functions.Xml
Imports BelmeDex.Shared.Library.Extensions
Imports System.Xml
Imports BelmeDex.AldeNor.Library.DraviLor.AldeNor.Services.WebServices

''' <summary>
''' Class implementing the mobile client
''' </summary>
Public Class Mobile
    Inherits ConnectTo

    ''' <summary>
    ''' Created only by the web-service constructor; the local constructor leaves it Nothing, and it
    ''' is used only in branches guarded by _connectedWebservice.
    ''' </summary>
    Private _ws As DraviLor.AldeNor.Services.WebServices.Mobile.Mobile

    ''' <summary>
    ''' Create instance and connect locally
    ''' </summary>
    ''' <param name="datapath">Full path to the data</param>
    ''' <param name="adminId">Id of the SmartWare admin to use</param>
    ''' <param name="userId">Id of the user</param>
    Public Sub New(ByVal datapath As String, ByVal adminId As Integer, ByVal userId As Integer)
        ' Local mode: no web-service proxy is created, so the public methods read form files and
        ' the database directly.
        MyBase.New(datapath, adminId, userId)
    End Sub

    ''' <summary>
    ''' Create instance and connect via Webserver
    ''' </summary>
    ''' <param name="wsUrl">Url of the Mobile webservice</param>
    ''' <param name="wsData">Object containing connection information</param>
    Public Sub New(ByVal wsUrl As String, ByRef wsData As WebServiceData)
        MyBase.New(wsUrl, wsData)
        _ws = New DraviLor.AldeNor.Services.WebServices.Mobile.Mobile
        ' An empty URL keeps the proxy's built-in default address.
        If wsUrl.Length > 0 Then
            _ws.Url = wsUrl
        End If
    End Sub

    ''' <summary>
    ''' Builds dataPath\Mobile\&lt;formName&gt;.xml. GetFullPath collapses ".." segments before the
    ''' prefix test, so a name such as "..\x" resolves outside the Mobile folder and raises
    ''' ArgumentException. Because baseFolder ends in a backslash, a sibling folder such as Mobile2
    ''' does not pass the test.
    ''' </summary>
    Private Function GetMobileFormPath(ByVal formName As String) As String
        Dim baseFolder As String = System.IO.Path.GetFullPath(dataPath.EndWithSlash & "Mobile\")
        Dim fullPath As String = System.IO.Path.GetFullPath(baseFolder & formName & ".xml")
        If Not fullPath.StartsWith(baseFolder, StringComparison.OrdinalIgnoreCase) Then
            Throw New ArgumentException("Invalid form name", "formName")
        End If
        Return fullPath
    End Function

    ''' <summary>Gets the mobile form displaying the data in a grid</summary>
    ''' <param name="xml">Returns the form</param>
    ''' <param name="formName">Name of the form</param>
    ''' <param name="error">Returns an error if not succesful</param>
    ''' <returns>True if successful</returns>
    Public Function GetMobileGrid(ByRef xml As String, ByVal formName As String, ByRef [error] As String) As Boolean
        ' Remote mode forwards the request with the stored DataId and UserId; the proxy's result
        ' and ByRef outputs are returned unchanged.
        If _connectedWebservice Then
            Return _ws.GetMobileGrid(xml, formName, [error], _wsData.DataId, _wsData.UserId)
        Else
            Try
                Dim formDoc As New XmlDocument
                ' With no resolver, external DTDs and entities referenced by the form file are not
                ' loaded.
                formDoc.XmlResolver = Nothing
                formDoc.Load(GetMobileFormPath(formName))
                Dim docElement As XmlElement = formDoc.DocumentElement

                ' Only the first GRID element is returned. If there is none, reading OuterXml
                ' throws, the catch stores the message, and the function falls through to its
                ' default False.
                Dim gridDef As XmlElement = Misc.GetFirstChildElementByTagName(docElement, "GRID")
                xml = gridDef.OuterXml
                Return True
            Catch ex As Exception
                [error] = ex.Message
            End Try
        End If
    End Function

    ''' <summary>Gets a mobile form and fills it with the DB data</summary>
    ''' <param name="xml">Returns the filled form</param>
    ''' <param name="formName">Name of the form</param>
    ''' <param name="keyId">KEYID of the record to be displayed</param>
    ''' <param name="error">Returns an error if unsuccesful</param>
    ''' <returns>True if successful</returns>
    Public Function GetMobileEntry(ByRef xml As String, ByVal formName As String, ByVal keyId As Integer, ByRef [error] As String) As Boolean
        ' Unlike GetMobileGrid, the local branch has no Try, so file, XML and database exceptions
        ' reach the caller instead of being placed in error.
        If _connectedWebservice Then
            Return _ws.GetMobileEntry(xml, formName, keyId, [error], _wsData.DataId, _wsData.UserId)
        Else
            Dim entryData As DataRow = Nothing
            Dim relationData As DataRow = Nothing
            Dim tableName As String = ""
            Dim relation As String = ""

            Dim formDoc As New XmlDocument
            formDoc.XmlResolver = Nothing
            formDoc.Load(GetMobileFormPath(formName))
            Dim docElement As XmlElement = formDoc.DocumentElement

            Dim entryDef As XmlElement = Misc.GetFirstChildElementByTagName(docElement, "ENTRY")

            ' The form's table name comes from WORKFORM; the form name has its single quotes
            ' doubled before being placed in the SQL text.
            If GetDataDDValue("SELECT [TABLE] FROM WORKFORM WHERE [FORM] = '" & Replace(formName, "'", "''") & "'", "TABLE", tableName, True, "") Then
                ' The table name is inserted into the SQL as read from WORKFORM, and KEYID is an
                ' Integer, so only its digits enter the statement.
                If GetDataDB(entryData, "SELECT * FROM " & tableName & " WHERE KEYID = " & keyId.ToString(), tableName, "") Then

                    Dim result As New XmlDocument()
                    Dim root As XmlElement = result.CreateElement("ENTRY")
                    result.AppendChild(root)

                    root.SetAttribute("KEYID", keyId.ToString)
                    root.SetAttribute("FORM", formName.ToString)
                    root.SetAttribute("TABLE", tableName.ToString)

                    ' GetElementsByTagName finds FIELD elements at any depth inside ENTRY, and
                    ' they are returned in document order.
                    For Each fieldDef As XmlElement In entryDef.GetElementsByTagName("FIELD")
                        Dim resultField As XmlElement = result.CreateElement("FIELD")
                        root.AppendChild(resultField)

                        resultField.SetAttribute("NAME", fieldDef.GetAttribute("NAME"))
                        resultField.SetAttribute("CAPTION", fieldDef.GetAttribute("CAPTION"))
                        resultField.SetAttribute("TYPE", fieldDef.GetAttribute("TYPE"))
                        resultField.SetAttribute("OBLIGED", fieldDef.GetAttribute("OBLIGED"))

                        ' Each field's NAME must be a column of the fetched row, otherwise the
                        ' indexer throws.
                        resultField.SetAttribute("VALUE", CStr(Misc.GetValue(entryData(fieldDef.GetAttribute("NAME")), "")))

                        Select Case fieldDef.GetAttribute("TYPE")
                            ' For list fields, WORKDD supplies the related table; every row of
                            ' that table becomes an OPTION whose VALUE is its KEYID.
                            Case "2" 'LIST

                                If GetDataDDValue("SELECT [RELATION] FROM WORKDD WHERE [TABLE] = '" & Replace(tableName, "'", "''") & "' AND [FIELD] = '" & Replace(fieldDef.GetAttribute("NAME"), "'", "''") & "'", _
                                                "RELATION", relation, False, "") Then
                                    If relation.Length > 0 Then
                                        Dim options As DataTable = Nothing
                                        If GetDataDB(options, "SELECT KEYID, FLD_ID, FLD_OM FROM " & relation, relation, "") Then
                                            For Each option_ As DataRow In options.Rows
                                                Dim optionElement As XmlElement = result.CreateElement("OPTION")
                                                resultField.AppendChild(optionElement)

                                                optionElement.SetAttribute("VALUE", CStr(Misc.GetValue(option_("KEYID"), "")))
                                                ' The form's DISPLAYVALUE attribute names the column
                                                ' shown; only KEYID, FLD_ID and FLD_OM are selected,
                                                ' so any other name throws.
                                                optionElement.SetAttribute("DISPLAYVALUE", CStr(Misc.GetValue(option_(fieldDef.GetAttribute("DISPLAYVALUE")), "")))
                                            Next
                                        End If
                                    End If
                                End If

                            ' For reference fields, the stored key is resolved to a single related
                            ' row to show its display text.
                            Case "3" 'REFERENCE

                                If GetDataDDValue("SELECT [RELATION] FROM WORKDD WHERE [TABLE] = '" & Replace(tableName, "'", "''") & "' AND [FIELD] = '" & Replace(fieldDef.GetAttribute("NAME"), "'", "''") & "'", _
                                                "RELATION", relation, False, "") Then

                                    ' A NULL foreign key skips the lookup, so no DISPLAYVALUE
                                    ' attribute is written.
                                    If Not IsDBNull(entryData(fieldDef.GetAttribute("NAME"))) Then
                                        If GetDataDB(relationData, "SELECT FLD_ID, FLD_OM FROM " & relation & " WHERE KEYID = " & entryData(fieldDef.GetAttribute("NAME")).ToString, relation, "") Then
                                            resultField.SetAttribute("DISPLAYVALUE", CStr(Misc.GetValue(relationData(fieldDef.GetAttribute("DISPLAYVALUE")), "")))
                                        End If
                                    End If
                                    ' These two attributes are written whenever the WORKDD lookup
                                    ' succeeds, even when the key was NULL.
                                    resultField.SetAttribute("DISPLAYVALUEFIELD", fieldDef.GetAttribute("DISPLAYVALUE"))
                                    resultField.SetAttribute("RELATION", relation)

                                End If
                            ' For date fields, the value is rewritten as dd-MM-yyyy HH:mm:ss, the
                            ' same format SaveMobileData parses when it writes type 4 fields back.
                            Case "4"
                                resultField.SetAttribute("MASK", fieldDef.GetAttribute("MASK"))
                                ' An empty VALUE, meaning no stored date, is left empty instead of
                                ' being converted.
                                If resultField.GetAttribute("VALUE").Length > 0 Then
                                    resultField.SetAttribute("VALUE", CType(entryData(fieldDef.GetAttribute("NAME")), Date).ToString("dd-MM-yyyy HH:mm:ss"))
                                End If
                        End Select
                    Next

                    ' When either lookup fails, this point is never reached and the function
                    ' returns its default False with xml unchanged.
                    xml = result.OuterXml
                    Return True

                End If
            End If

        End If
    End Function

    ''' <summary>Saves the data into its database table</summary>
    ''' <param name="xmlDoc">The xmlDocument containing the data</param>
    ''' <param name="tableName">Name of the table</param>
    ''' <param name="formName">Name of the mobile form</param>
    ''' <returns>True if successful</returns>
    Public Function SaveMobileData(ByVal xmlDoc As XmlDocument, ByVal tableName As String, Optional ByVal formName As String = "", Optional ByRef [error] As String = "") As Boolean
        If _connectedWebservice Then
            ' Remote mode sends the document as a string; error comes back through the proxy.
            Return _ws.SaveMobileData(xmlDoc.OuterXml, tableName, formName, [error], _wsData.DataId, _wsData.UserId)
        Else
            Dim table As Object
            Dim keyId As Integer

            keyId = 0

            Try
                ' table is late-bound, so method names such as edit and PutField are resolved at
                ' run time.
                table = _com.OpenTable(tableName)
                If formName.Length > 0 Then
                    table.FormName = formName
                End If

                Dim rowElement As XmlElement = xmlDoc.DocumentElement

                ' The root ENTRY element must carry a KEYID; a missing or non-numeric value throws
                ' in CInt, and the catch turns that into an error message.
                table.edit(CInt(rowElement.GetAttribute("KEYID")))

                For Each fieldElement As XmlElement In rowElement.GetElementsByTagName("FIELD")
                    ' KEYID is skipped so that the record key is never overwritten from the posted
                    ' fields.
                    If fieldElement.GetAttribute("NAME") <> "KEYID" Then
                        ' An empty VALUE is stored as DBNull rather than an empty string.
                        If fieldElement.GetAttribute("VALUE").Length = 0 Then
                            table.PutField(fieldElement.GetAttribute("NAME"), DBNull.Value)
                        Else
                            If fieldElement.GetAttribute("TYPE") = "4" Then
                                ' Type 4 values are parsed with the exact format GetMobileEntry
                                ' writes.
                                table.PutField(fieldElement.GetAttribute("NAME"), fieldElement.GetAttribute("VALUE").ToDate("dd-MM-yyyy HH:mm:ss"))
                            Else
                                table.PutField(fieldElement.GetAttribute("NAME"), fieldElement.GetAttribute("VALUE"))
                            End If
                        End If
                    End If
                Next

                If table.SaveData() Then
                    keyId = table.GetField("KEYID")

                    ' On success, error carries the saved record's KEYID as text instead of an
                    ' error message.
                    [error] = keyId.ToString

                    Return True
                Else
                    ' When SaveData fails, this message is stored and the function returns its
                    ' default False.
                    [error] = "Error tijdens opslaan"
                End If

            Catch ex As Exception
                [error] = ex.Message
            End Try
        End If
    End Function

End Class
