' Saves and loads dashboard KPI definitions held as XML, one element per child of the document
' element. SaveKPI deletes a child flagged isdeleted="1"; otherwise it gives a new KPI the next
' free id and rewrites its definition and user links, using ExecuteDD for the WORK tables and
' ExecuteUserDD for the USER tables. GetKPIs reads every WORKKPI definition back under a new
' dashboard root and marks each isdeleted="0", so the returned document can be edited and passed
' straight back to SaveKPI. Both return True only when they run to the end without an exception.
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions

''' <summary>
''' Id pair handed to the base constructor by the web service constructor of DashBoard.
''' </summary>
Public Class WebServiceData
    Public DataId As Integer
    Public UserId As Integer

    Public Sub New(dataId As Integer, userId As Integer)
        Me.DataId = dataId
        Me.UserId = userId
    End Sub
End Class

Public Class DashBoard
    Inherits BelmeDex.AldeNor.Library.ConnectTo

    Public Sub New(datapath As String, adminId As Integer, userId As Integer)
        MyBase.New(datapath, adminId, userId)
    End Sub

    Public Sub New(wsUrl As String, wsData As WebServiceData)
        MyBase.New(wsUrl, wsData)
    End Sub

    ''' <summary>
    ''' Any exception is caught, which stops the walk at that child and gives False. Statements
    ''' already run for earlier children stay done. Each child is cast to XmlElement, so a text or
    ''' comment child also stops the walk this way.
    ''' </summary>
    Public Function SaveKPI(xmlDef As System.Xml.XmlDocument, Optional ByRef [error] As String = "") As Boolean
        Dim cmdError As String = ""
        Dim retvalue As Boolean
        Dim sql As SQLBuilder
        Dim docEl As System.Xml.XmlElement
        Dim el As System.Xml.XmlElement
        Dim u As System.Xml.XmlElement

        Try

            docEl = xmlDef.DocumentElement
            For Each el In docEl.ChildNodes
                ' In this branch only the WORKKPI row is removed; USERKPI and the two user link
                ' tables are left as they are.
                If el.GetAttribute("isdeleted") = "1" Then
                    sql = New SQLBuilder
                    sql.SQLType = SQLBuilder.SQLTypes.Delete
                    sql.Table = "WORKKPI"
                    sql.AddFilter("KPI = " & el.GetAttribute("id").Quotes)
                    Me.ExecuteDD(sql.SQL, True)
                Else
                    ' isnew is removed before the element is stored, so the saved OuterXml no
                    ' longer carries it and a reloaded KPI keeps its id on its next save.
                    If el.GetAttribute("isnew") = "1" Then
                        el.Attributes.RemoveNamedItem("isnew")
                        ' cmdError is reused to receive the highest existing KPI id; when the
                        ' lookup fails the counter restarts from KPI000.
                        If Not Me.GetDataDDValue("SELECT TOP 1 KPI FROM WORKKPI ORDER BY KPI DESC", "KPI", cmdError, True, "") Then
                            cmdError = "KPI000"
                        End If
                        '6 chars for KPI and 3 last for the counter
                        cmdError = "KPI" & ("000" & (cmdError.Substring(3).ToInteger + 1).ToString).Right(3)
                        ' Example: highest id KPI041 gives 41 + 1 = 42, padded to 00042 and cut to
                        ' its last three characters, so KPI042; after KPI999 the counter 1000 cuts
                        ' to 000, giving KPI000.
                        el.SetAttribute("id", cmdError)
                    End If
                    ' Each kept KPI is rewritten by delete then insert, so the row holds the
                    ' element's current OuterXml, including the id just set; USERKPI is mirrored
                    ' the same way below.
                    sql = New SQLBuilder
                    sql.SQLType = SQLBuilder.SQLTypes.Delete
                    sql.Table = "WORKKPI"
                    sql.AddFilter("KPI = " & el.GetAttribute("id").Quotes)
                    Me.ExecuteDD(sql.SQL, True)
                    sql = New SQLBuilder
                    sql.SQLType = SQLBuilder.SQLTypes.Insert
                    sql.Table = "WORKKPI"
                    sql.AddFieldValue("KPI", el.GetAttribute("id"))
                    sql.AddFieldValue("Definition", el.OuterXml)
                    Me.ExecuteDD(sql.SQL, True)
                    sql = New SQLBuilder
                    sql.SQLType = SQLBuilder.SQLTypes.Delete
                    sql.Table = "USERKPI"
                    sql.AddFilter("KPI = " & el.GetAttribute("id").Quotes)
                    Me.ExecuteUserDD(sql.SQL, True)
                    sql = New SQLBuilder
                    sql.SQLType = SQLBuilder.SQLTypes.Insert
                    sql.Table = "USERKPI"
                    sql.AddFieldValue("KPI", el.GetAttribute("id"))
                    sql.AddFieldValue("Definition", el.OuterXml)
                    Me.ExecuteUserDD(sql.SQL, True)
                    'delete the kpi depending of the user
                    sql = New SQLBuilder
                    sql.SQLType = SQLBuilder.SQLTypes.Delete
                    sql.Table = "WORKKPIUSER"
                    sql.AddFilter("KPI = " & el.GetAttribute("id").Quotes)
                    Me.ExecuteDD(sql.SQL, True)
                    sql = New SQLBuilder
                    sql.SQLType = SQLBuilder.SQLTypes.Delete
                    sql.Table = "USERKPIUSER"
                    sql.AddFilter("KPI = " & el.GetAttribute("id").Quotes)
                    Me.ExecuteUserDD(sql.SQL, True)
                    ' All links for this KPI were deleted just above, so the links left are
                    ' exactly the user elements found now. GetElementsByTagName searches every
                    ' descendant, not only direct children, and each user adds one row to both
                    ' link tables.
                    For Each u In el.GetElementsByTagName("user")
                        sql = New SQLBuilder
                        sql.SQLType = SQLBuilder.SQLTypes.Insert
                        sql.Table = "WORKKPIUSER"
                        sql.AddFieldValue("KPI", el.GetAttribute("id"))
                        sql.AddFieldValue("User", u.GetAttribute("id"))
                        Me.ExecuteDD(sql.SQL, True)
                        sql = New SQLBuilder
                        sql.SQLType = SQLBuilder.SQLTypes.Insert
                        sql.Table = "USERKPIUSER"
                        sql.AddFieldValue("KPI", el.GetAttribute("id"))
                        sql.AddFieldValue("User", u.GetAttribute("id"))
                        Me.ExecuteUserDD(sql.SQL, True)
                    Next u
                End If
            Next el

            ' Reached only after every child is processed; the Catch leaves retvalue at its
            ' default False.
            retvalue = True
        Catch
        End Try
        Return retvalue
    End Function

    ''' <summary>
    ''' xmlDef is replaced by a new document whose dashboard root gets one imported element per
    ''' WORKKPI row, in KPI order. If the query does not succeed, the empty dashboard is still
    ''' returned with True. A Definition that is not well-formed XML throws, which gives False and
    ''' keeps what was built so far.
    ''' </summary>
    Public Function GetKPIs(ByRef xmlDef As System.Xml.XmlDocument, Optional ByRef [error] As String = "") As Boolean
        Dim dt As DataTable = Nothing
        Dim retvalue As Boolean
        Dim docEl, el As System.Xml.XmlElement
        Dim doc As System.Xml.XmlDocument
        Dim row As DataRow
        Dim ex As Exception

        Try
            xmlDef = New System.Xml.XmlDocument
            docEl = xmlDef.CreateElement("dashboard")
            xmlDef.AppendChild(docEl)
            If Me.GetDataDD(dt, "SELECT * FROM WORKKPI ORDER BY [KPI]", True, "") Then
                For Each row In dt.Rows
                    'the definition is stored as an xml so we convert it to Xml Element so that we can import it
                    doc = New System.Xml.XmlDocument
                    doc.LoadXml(CStr(row("Definition")))
                    el = xmlDef.ImportNode(doc.DocumentElement, True)
                    ' Loaded KPIs are flagged as not deleted, matching the isdeleted check in
                    ' SaveKPI.
                    el.SetAttribute("isdeleted", "0")
                    docEl.AppendChild(el)
                Next row
            End If
            retvalue = True
        Catch ex
        End Try
        Return retvalue
    End Function

End Class
