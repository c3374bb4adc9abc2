' Stand-in for the AldeNor ("SmartWare") data web service host: an HttpListener on 127.0.0.1 that
' answers SOAP 1.1 document/literal wrapped calls. The XML of every call is read and written by .NET's
' own XmlSerializer from the signatures of AldeNorWebService and MobileWebService, so DataSet,
' DataTable, string, int and byte arrays reach the client in the form its proxy expects.
Imports System.Net
Imports System.Reflection
Imports System.Xml
Imports System.Xml.Serialization

Public Class SoapHost
    Private Const SoapNs As String = "http://schemas.xmlsoap.org/soap/envelope/"

    Private Class Operation
        Public Target As Object
        Public Method As MethodInfo
        Public Request As XmlSerializer
        Public Response As XmlSerializer
    End Class

    Private ReadOnly _listener As New HttpListener
    Private ReadOnly _operations As New Dictionary(Of String, Operation)
    Public ReadOnly Store As DataStore

    Public Sub New(ByVal port As Integer, ByVal dataFolder As String)
        Store = New DataStore(dataFolder)
        Register(New AldeNorWebService(Store), "http://www.fm-service.example/")
        Register(New MobileWebService(Store), "http://www.dravilor.nl/")
        _listener.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", port))
        _listener.Prefixes.Add(String.Format("http://localhost:{0}/", port))
    End Sub

    Private Sub Register(ByVal target As Object, ByVal ns As String)
        Dim importer As New XmlReflectionImporter
        For Each m As MethodInfo In target.GetType.GetMethods(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
            Dim input As New List(Of XmlReflectionMember)
            Dim output As New List(Of XmlReflectionMember)
            output.Add(New XmlReflectionMember With {.MemberName = m.Name & "Result", .MemberType = m.ReturnType})
            For Each p As ParameterInfo In m.GetParameters
                Dim member As New XmlReflectionMember With {.MemberName = p.Name, .MemberType = If(p.ParameterType.IsByRef, p.ParameterType.GetElementType, p.ParameterType)}
                input.Add(member)
                If p.ParameterType.IsByRef Then output.Add(member)
            Next
            Dim request = importer.ImportMembersMapping(m.Name, ns, input.ToArray, True)
            Dim response = importer.ImportMembersMapping(m.Name & "Response", ns, output.ToArray, True)
            request.SetKey(ns & m.Name & ":Request")
            response.SetKey(ns & m.Name & ":Response")
            Dim maps = XmlSerializer.FromMappings(New XmlMapping() {request, response})
            _operations(ns & m.Name) = New Operation With {.Target = target, .Method = m, .Request = maps(0), .Response = maps(1)}
        Next
    End Sub

    Public Sub Start()
        _listener.Start()
        Dim t As New Threading.Thread(AddressOf Listen) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Sub [Stop]()
        _listener.Close()
    End Sub

    Private Sub Listen()
        Do While _listener.IsListening
            Try
                Dim context = _listener.GetContext
                Threading.ThreadPool.QueueUserWorkItem(Sub() Handle(context))
            Catch
                Exit Do
            End Try
        Loop
    End Sub

    Private Sub Handle(ByVal context As HttpListenerContext)
        Dim body As Byte()
        Dim status As Integer = 200
        Try
            If context.Request.HttpMethod <> "POST" Then
                body = Text.Encoding.UTF8.GetBytes("AldeNorService stand-in: POST SOAP 1.1 requests to this address.")
            Else
                body = Invoke(context.Request.InputStream)
            End If
        Catch ex As Exception
            status = 500
            body = Fault(If(TypeOf ex Is TargetInvocationException AndAlso ex.InnerException IsNot Nothing, ex.InnerException, ex).Message)
        End Try
        Try
            context.Response.StatusCode = status
            context.Response.ContentType = "text/xml; charset=utf-8"
            context.Response.ContentLength64 = body.Length
            context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        Catch
        End Try
    End Sub

    ' Reads the envelope, runs the operation named by the body's element and writes its response element.
    Private Function Invoke(ByVal input As Stream) As Byte()
        Using reader = XmlReader.Create(input, New XmlReaderSettings With {.IgnoreWhitespace = True})
            reader.ReadToFollowing("Body", SoapNs)
            reader.Read()
            Do While reader.NodeType <> XmlNodeType.Element
                reader.Read()
            Loop
            Dim op As Operation = Nothing
            If Not _operations.TryGetValue(reader.NamespaceURI & reader.LocalName, op) Then
                Throw New InvalidOperationException("Onbekende operatie: " & reader.NamespaceURI & reader.LocalName)
            End If
            Dim args = CType(op.Request.Deserialize(reader), Object())
            Dim result = op.Method.Invoke(op.Target, args)
            Dim output As New List(Of Object) From {result}
            Dim ps = op.Method.GetParameters
            For i = 0 To ps.Length - 1
                If ps(i).ParameterType.IsByRef Then output.Add(args(i))
            Next
            Return Envelope(Sub(w) op.Response.Serialize(w, output.ToArray))
        End Using
    End Function

    Private Shared Function Envelope(ByVal writeBody As Action(Of XmlWriter)) As Byte()
        Using ms As New MemoryStream
            Using w = XmlWriter.Create(ms, New XmlWriterSettings With {.Encoding = New Text.UTF8Encoding(False)})
                w.WriteStartDocument()
                w.WriteStartElement("soap", "Envelope", SoapNs)
                w.WriteAttributeString("xmlns", "xsi", Nothing, "http://www.w3.org/2001/XMLSchema-instance")
                w.WriteAttributeString("xmlns", "xsd", Nothing, "http://www.w3.org/2001/XMLSchema")
                w.WriteStartElement("soap", "Body", SoapNs)
                writeBody(w)
                w.WriteEndElement()
                w.WriteEndElement()
            End Using
            Return ms.ToArray
        End Using
    End Function

    Private Shared Function Fault(ByVal message As String) As Byte()
        Return Envelope(Sub(w)
                            w.WriteStartElement("soap", "Fault", SoapNs)
                            w.WriteElementString("faultcode", "soap:Server")
                            w.WriteElementString("faultstring", message)
                            w.WriteEndElement()
                        End Sub)
    End Function
End Class
