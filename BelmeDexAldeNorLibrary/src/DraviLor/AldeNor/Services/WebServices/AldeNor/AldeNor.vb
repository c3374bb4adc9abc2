Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace DraviLor.AldeNor.Services.WebServices.AldeNor
    
    ''' <summary>
    ''' Client proxy built on SoapHttpClientProtocol that exposes each remote operation in two ways.
    ''' The blocking form is a Function that calls Invoke. The non-blocking form is a pair of Async
    ''' subs that call InvokeAsync and later raise a matching Completed event. Blocking calls take
    ''' the operation's return value from index 0 of the response array and copy the later entries
    ''' back into the ByRef parameters, in declaration order. The shadowing Url and
    ''' UseDefaultCredentials properties keep the process's default credentials on only while the
    ''' endpoint is a local high-port address and the caller has not set credentials.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="AldeNorSoap", [Namespace]:="http://www.fm-service.example/")>  _
    Public Class AldeNor
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegate for DownloadImageAsync. It stays Nothing until the first async call
        ''' binds it to OnDownloadImageOperationCompleted, and every later call reuses the same
        ''' instance. All the other OperationCompleted fields below follow this pattern, one field
        ''' per remote operation.
        ''' </summary>
        Private DownloadImageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadDocumentImageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadDocumentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Bound on the first UploadDocumentAsync call. Its handler hands back documentId, savedAs
        ''' and Error through the raw results array only.
        ''' </summary>
        Private UploadDocumentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDatabasesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDatabaseOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAuthorizationsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAuthorizationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Shared by every GetDataDBSetAsync call on this instance, so concurrent calls can only be
        ''' told apart by the userState they pass.
        ''' </summary>
        Private GetDataDBSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataDBOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataSysOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataDDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataFromQueryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoadDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Bound on the first TestWebserviceV2Async call, independently of the field for
        ''' TestWebservice, which has no parameters.
        ''' </summary>
        Private TestWebserviceV2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private TestWebserviceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteDBOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteDDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteUserDDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataDBXMLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once UseDefaultCredentials reflects a deliberate setting, and False while it holds
        ''' only the automatic choice made for a local endpoint. The Url setter reads this flag
        ''' before it switches credentials off. The constructor also sets it to True for a non-local
        ''' starting URL, even though no caller chose anything, so later URL changes never touch
        ''' credentials in that case.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Takes the starting endpoint from application settings, then decides whether default
        ''' credentials should be switched on automatically.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowing setter below rather than writing the
            ' base property directly, so the credential check in that setter also runs for this
            ' first assignment.
            Me.Url = Global.BelmeDex.AldeNor.Library.My.MySettings.Default.DraviLor_AldeNor_Libraries_v3_5_DraviLor_AldeNor_Services_WebService_AldeNor
            ' Example: a settings URL whose host is localhost and whose port is 8080 counts as
            ' local, so default credentials are enabled. A host of localhost with no port under
            ' http reports port 80 and does not count as local.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowing property, which sets the explicit flag to True
                ' as a side effect.
                Me.UseDefaultCredentials = true
                ' Must follow the assignment above. It puts the flag back to False so the
                ' automatic choice can still be withdrawn when Url moves to a non-local address.
                ' Swapping the two lines would leave the flag True, and default credentials would
                ' never be dropped.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Treating a non-local start as an explicit choice means a later switch to a local
                ' URL does not enable default credentials, because the setter only ever turns them
                ' off.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base member without overriding it. Code that reaches this object
        ''' through a SoapHttpClientProtocol or WebClientProtocol reference sets the base Url
        ''' directly and skips the credential check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold before credentials are turned off: the current
                ' base URL is local, credentials were switched on only automatically, and the new
                ' value is not local. Example: a local start at port 8080 followed by assigning a
                ' remote server URL on port 80 disables default credentials. Making the same
                ' change after the caller has set UseDefaultCredentials leaves credentials
                ' untouched.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, so the explicit flag stays False. The
                    ' setter never turns credentials back on, so returning to a local URL later
                    ' leaves them off.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Stored after the test because the test must see the old address through
                ' MyBase.Url. If IsLocalFileSystemWebService throws on a malformed value, this
                ' line is never reached and the old URL stays in place.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like Url, this is a Shadows member, so the flag is maintained only when callers go
        ''' through this class's type.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment counts as explicit, even one that writes False or the current
                ' value. After this the Url setter no longer changes credentials for the life of
                ' the instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised from OnDownloadImageOperationCompleted. The base class posts the completion
        ''' through the AsyncOperation it created in InvokeAsync, so handlers run on the
        ''' synchronization context that was current when the call started, such as the UI thread of
        ''' a forms application. Every other Completed event below is delivered the same way by its
        ''' own handler.
        ''' </summary>
        Public Event DownloadImageCompleted As DownloadImageCompletedEventHandler
        
        Public Event DownloadDocumentImageCompleted As DownloadDocumentImageCompletedEventHandler
        
        Public Event DownloadDocumentCompleted As DownloadDocumentCompletedEventHandler
        
        Public Event DownloadFileCompleted As DownloadFileCompletedEventHandler
        
        Public Event UploadDocumentCompleted As UploadDocumentCompletedEventHandler
        
        Public Event UploadFileCompleted As UploadFileCompletedEventHandler
        
        Public Event GetDatabasesCompleted As GetDatabasesCompletedEventHandler
        
        Public Event GetDatabaseCompleted As GetDatabaseCompletedEventHandler
        
        Public Event GetAuthorizationsCompleted As GetAuthorizationsCompletedEventHandler
        
        Public Event GetAuthorizationCompleted As GetAuthorizationCompletedEventHandler
        
        Public Event GetDataDBSetCompleted As GetDataDBSetCompletedEventHandler
        
        Public Event GetDataDBCompleted As GetDataDBCompletedEventHandler
        
        Public Event GetDataSysCompleted As GetDataSysCompletedEventHandler
        
        Public Event GetDataDDCompleted As GetDataDDCompletedEventHandler
        
        Public Event GetDataFromQueryCompleted As GetDataFromQueryCompletedEventHandler
        
        Public Event SaveDataCompleted As SaveDataCompletedEventHandler
        
        Public Event LoadDataCompleted As LoadDataCompletedEventHandler
        
        Public Event DeleteDataCompleted As DeleteDataCompletedEventHandler
        
        Public Event TestWebserviceV2Completed As TestWebserviceV2CompletedEventHandler
        
        Public Event TestWebserviceCompleted As TestWebserviceCompletedEventHandler
        
        Public Event ExecuteDBCompleted As ExecuteDBCompletedEventHandler
        
        Public Event ExecuteDDCompleted As ExecuteDDCompletedEventHandler
        
        Public Event ExecuteUserDDCompleted As ExecuteUserDDCompletedEventHandler
        
        Public Event GetDataDBXMLCompleted As GetDataDBXMLCompletedEventHandler
        
        ''' <summary>
        ''' The SOAP attribute sends the request as document/literal with wrapped parameters.
        ''' Element names come from the parameter names, so renaming a parameter changes the XML on
        ''' the wire. f and Error are ByRef, so their incoming values are serialized into the
        ''' request as well as read back from the response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/DownloadImage", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadImage(ByVal fileName As String, ByVal width As Integer, ByVal height As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByRef f() As Byte, ByRef [Error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            ' Invoke finds this method by the name string to read its SOAP attributes, and
            ' serializes the array by position. The string must match the method name and the
            ' array order must match the parameter list. The call blocks until the reply arrives.
            ' A SOAP fault surfaces as a SoapException and a transport failure as a WebException.
            Dim results() As Object = Me.Invoke("DownloadImage", New Object() {fileName, width, height, f, [Error], dataId, userId})
            ' Response layout: index 0 is the Boolean result, 1 is f and 2 is Error. Example: a
            ' reply of True, some image bytes and no error text leaves f holding those bytes,
            ' Error holding Nothing, and the function returning True.
            f = CType(results(1),Byte())
            [Error] = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as the userState, which leaves CancelAsync with
        ''' no distinguishing state for this call.
        ''' </summary>
        Public Overloads Sub DownloadImageAsync(ByVal fileName As String, ByVal width As Integer, ByVal height As Integer, ByVal f() As Byte, ByVal [Error] As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.DownloadImageAsync(fileName, width, height, f, [Error], dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' f and Error are ByVal here. Their values are still sent, but the server's replacements
        ''' reach the caller only through the Completed event's results array, at indexes 1 and 2 as
        ''' in the synchronous form.
        ''' </summary>
        Public Overloads Sub DownloadImageAsync(ByVal fileName As String, ByVal width As Integer, ByVal height As Integer, ByVal f() As Byte, ByVal [Error] As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            ' Lazy binding means no delegate is allocated for operations that are never called
            ' asynchronously.
            If (Me.DownloadImageOperationCompleted Is Nothing) Then
                Me.DownloadImageOperationCompleted = AddressOf Me.OnDownloadImageOperationCompleted
            End If
            ' Returns at once. The userState travels with the operation and comes back in the
            ' event arguments, and it is also the key CancelAsync uses to find this call. The base
            ' class rejects a userState that matches a call still pending.
            Me.InvokeAsync("DownloadImage", New Object() {fileName, width, height, f, [Error], dataId, userId}, Me.DownloadImageOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per finished DownloadImageAsync call, whether it succeeded, failed or was
        ''' cancelled.
        ''' </summary>
        Private Sub OnDownloadImageOperationCompleted(ByVal arg As Object)
            ' DownloadImageCompletedEvent is the hidden delegate field that Visual Basic creates
            ' for the event. When no handler is attached, the outcome is discarded, including any
            ' exception held in Error.
            If (Not (Me.DownloadImageCompletedEvent) Is Nothing) Then
                ' The base class passes an InvokeCompletedEventArgs as the state object, carrying
                ' the results array, error, cancelled flag and userState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results array is passed on unchanged, so whatever reads it uses the same
                ' index layout as the blocking DownloadImage.
                RaiseEvent DownloadImageCompleted(Me, New DownloadImageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same pattern as DownloadImage, except the source is named by an integer document
        ''' identifier instead of a file name. width and height are sent exactly as given, with no
        ''' checking in this method.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/DownloadDocumentImage", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadDocumentImage(ByVal documentId As Integer, ByVal width As Integer, ByVal height As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByRef f() As Byte, ByRef [Error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            ' The array order must match the parameter list: documentId, width, height, f, Error,
            ' dataId, userId.
            Dim results() As Object = Me.Invoke("DownloadDocumentImage", New Object() {documentId, width, height, f, [Error], dataId, userId})
            ' Index 1 holds the returned bytes and index 2 the error text, both following the
            ' Boolean at index 0.
            f = CType(results(1),Byte())
            [Error] = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub DownloadDocumentImageAsync(ByVal documentId As Integer, ByVal width As Integer, ByVal height As Integer, ByVal f() As Byte, ByVal [Error] As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.DownloadDocumentImageAsync(documentId, width, height, f, [Error], dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Any byte array passed as f is serialized into the request even though the asynchronous
        ''' caller cannot receive the returned one through this parameter.
        ''' </summary>
        Public Overloads Sub DownloadDocumentImageAsync(ByVal documentId As Integer, ByVal width As Integer, ByVal height As Integer, ByVal f() As Byte, ByVal [Error] As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.DownloadDocumentImageOperationCompleted Is Nothing) Then
                Me.DownloadDocumentImageOperationCompleted = AddressOf Me.OnDownloadDocumentImageOperationCompleted
            End If
            Me.InvokeAsync("DownloadDocumentImage", New Object() {documentId, width, height, f, [Error], dataId, userId}, Me.DownloadDocumentImageOperationCompleted, userState)
        End Sub
        
        Private Sub OnDownloadDocumentImageOperationCompleted(ByVal arg As Object)
            ' Without a handler, the returned image and error text are dropped.
            If (Not (Me.DownloadDocumentImageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DownloadDocumentImageCompleted(Me, New DownloadDocumentImageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The only download that also returns a file name, so it has three ByRef outputs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/DownloadDocument", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadDocument(ByVal documentId As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByRef f() As Byte, ByRef fileName As String, ByRef [Error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            ' fileName is sent in its ByRef position, so a value the caller left in it reaches the
            ' server too.
            Dim results() As Object = Me.Invoke("DownloadDocument", New Object() {documentId, f, fileName, [Error], dataId, userId})
            ' Four-entry layout: 0 is the Boolean, 1 the document bytes, 2 the file name and 3 the
            ' error text. Adding or reordering ByRef parameters would move these indexes.
            f = CType(results(1),Byte())
            fileName = CType(results(2),String)
            [Error] = CType(results(3),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub DownloadDocumentAsync(ByVal documentId As Integer, ByVal f() As Byte, ByVal fileName As String, ByVal [Error] As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.DownloadDocumentAsync(documentId, f, fileName, [Error], dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The returned bytes, file name and error arrive only in the event's results, at indexes
        ''' 1, 2 and 3.
        ''' </summary>
        Public Overloads Sub DownloadDocumentAsync(ByVal documentId As Integer, ByVal f() As Byte, ByVal fileName As String, ByVal [Error] As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.DownloadDocumentOperationCompleted Is Nothing) Then
                Me.DownloadDocumentOperationCompleted = AddressOf Me.OnDownloadDocumentOperationCompleted
            End If
            Me.InvokeAsync("DownloadDocument", New Object() {documentId, f, fileName, [Error], dataId, userId}, Me.DownloadDocumentOperationCompleted, userState)
        End Sub
        
        Private Sub OnDownloadDocumentOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadDocumentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DownloadDocumentCompleted(Me, New DownloadDocumentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches bytes for a named file. Its shape matches DownloadImage without the size
        ''' arguments.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/DownloadFile", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFile(ByVal fileName As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByRef f() As Byte, ByRef [Error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("DownloadFile", New Object() {fileName, f, [Error], dataId, userId})
            ' Here the layout is 0 for the Boolean, 1 for the bytes and 2 for the error text,
            ' because only f and Error are ByRef.
            f = CType(results(1),Byte())
            [Error] = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub DownloadFileAsync(ByVal fileName As String, ByVal f() As Byte, ByVal [Error] As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.DownloadFileAsync(fileName, f, [Error], dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily binds the shared DownloadFile completion delegate before starting the call.
        ''' </summary>
        Public Overloads Sub DownloadFileAsync(ByVal fileName As String, ByVal f() As Byte, ByVal [Error] As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.DownloadFileOperationCompleted Is Nothing) Then
                Me.DownloadFileOperationCompleted = AddressOf Me.OnDownloadFileOperationCompleted
            End If
            Me.InvokeAsync("DownloadFile", New Object() {fileName, f, [Error], dataId, userId}, Me.DownloadFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnDownloadFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DownloadFileCompleted(Me, New DownloadFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' f is ByVal here, unlike in the downloads. The bytes go out in the request and take no
        ''' slot in the response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/UploadDocument", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadDocument(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal f() As Byte, ByVal fileName As String, ByRef documentId As Integer, ByRef savedAs As String, ByRef [Error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            ' documentId and savedAs are ByRef, so whatever the caller holds in them on entry is
            ' sent as well.
            Dim results() As Object = Me.Invoke("UploadDocument", New Object() {f, fileName, documentId, savedAs, [Error], dataId, userId})
            ' Because f takes no response slot, the outputs start at index 1: documentId at 1,
            ' savedAs at 2 and Error at 3. Example: a reply of True, 42, a stored name and Nothing
            ' sets documentId to 42 and savedAs to that name, and returns True.
            documentId = CType(results(1),Integer)
            savedAs = CType(results(2),String)
            [Error] = CType(results(3),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UploadDocumentAsync(ByVal f() As Byte, ByVal fileName As String, ByVal documentId As Integer, ByVal savedAs As String, ByVal [Error] As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.UploadDocumentAsync(f, fileName, documentId, savedAs, [Error], dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' documentId, savedAs and Error are plain inputs in this form. The values the server
        ''' assigns are readable only from the Completed event's results.
        ''' </summary>
        Public Overloads Sub UploadDocumentAsync(ByVal f() As Byte, ByVal fileName As String, ByVal documentId As Integer, ByVal savedAs As String, ByVal [Error] As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.UploadDocumentOperationCompleted Is Nothing) Then
                Me.UploadDocumentOperationCompleted = AddressOf Me.OnUploadDocumentOperationCompleted
            End If
            Me.InvokeAsync("UploadDocument", New Object() {f, fileName, documentId, savedAs, [Error], dataId, userId}, Me.UploadDocumentOperationCompleted, userState)
        End Sub
        
        Private Sub OnUploadDocumentOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadDocumentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadDocumentCompleted(Me, New UploadDocumentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The smallest upload: only Error comes back besides the Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/UploadFile", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadFile(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal f() As Byte, ByVal fileName As String, ByRef [Error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("UploadFile", New Object() {f, fileName, [Error], dataId, userId})
            ' Error is the sole ByRef parameter, so it sits at index 1.
            [Error] = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UploadFileAsync(ByVal f() As Byte, ByVal fileName As String, ByVal [Error] As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.UploadFileAsync(f, fileName, [Error], dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The file bytes are serialized into the request when this call starts, before it returns.
        ''' </summary>
        Public Overloads Sub UploadFileAsync(ByVal f() As Byte, ByVal fileName As String, ByVal [Error] As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.UploadFileOperationCompleted Is Nothing) Then
                Me.UploadFileOperationCompleted = AddressOf Me.OnUploadFileOperationCompleted
            End If
            Me.InvokeAsync("UploadFile", New Object() {f, fileName, [Error], dataId, userId}, Me.UploadFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnUploadFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadFileCompleted(Me, New UploadFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A single ByRef string that is both sent and replaced. The reply's text lands in xml, and
        ''' the function's result is the Boolean at index 0.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/GetDatabases", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDatabases(ByRef xml As String) As Boolean
            Dim results() As Object = Me.Invoke("GetDatabases", New Object() {xml})
            ' If the reply carries no xml element, the deserialized entry and hence xml can be
            ' Nothing.
            xml = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub GetDatabasesAsync(ByVal xml As String)
            Me.GetDatabasesAsync(xml, Nothing)
        End Sub
        
        Public Overloads Sub GetDatabasesAsync(ByVal xml As String, ByVal userState As Object)
            If (Me.GetDatabasesOperationCompleted Is Nothing) Then
                Me.GetDatabasesOperationCompleted = AddressOf Me.OnGetDatabasesOperationCompleted
            End If
            Me.InvokeAsync("GetDatabases", New Object() {xml}, Me.GetDatabasesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDatabasesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDatabasesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDatabasesCompleted(Me, New GetDatabasesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up a name and hands back an integer through dataId. The incoming dataId is sent as
        ''' well, because ByRef values are part of the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/GetDatabase", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDatabase(ByVal name As String, ByRef dataId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("GetDatabase", New Object() {name, dataId})
            ' CType unboxes the Integer the serializer placed at index 1.
            dataId = CType(results(1),Integer)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub GetDatabaseAsync(ByVal name As String, ByVal dataId As Integer)
            Me.GetDatabaseAsync(name, dataId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The dataId given here is input only. The server's value is at index 1 of the event's
        ''' results.
        ''' </summary>
        Public Overloads Sub GetDatabaseAsync(ByVal name As String, ByVal dataId As Integer, ByVal userState As Object)
            If (Me.GetDatabaseOperationCompleted Is Nothing) Then
                Me.GetDatabaseOperationCompleted = AddressOf Me.OnGetDatabaseOperationCompleted
            End If
            Me.InvokeAsync("GetDatabase", New Object() {name, dataId}, Me.GetDatabaseOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDatabaseOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDatabaseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDatabaseCompleted(Me, New GetDatabaseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The local array is named invokeResults because the name results is taken by the ByRef
        ''' parameter that receives the reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/GetAuthorizations", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAuthorizations(ByRef results() As Integer, ByVal app As Integer, ByVal formName() As String, ByVal fieldName() As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            ' formName and fieldName are sent as whole arrays in the order given. The incoming
            ' contents of results are serialized too.
            Dim invokeResults() As Object = Me.Invoke("GetAuthorizations", New Object() {results, app, formName, fieldName, dataId, userId})
            ' The returned Integer array replaces the caller's array reference outright. Its
            ' length is whatever the server sends, not the length passed in.
            results = CType(invokeResults(1),Integer())
            Return CType(invokeResults(0),Boolean)
        End Function
        
        Public Overloads Sub GetAuthorizationsAsync(ByVal results() As Integer, ByVal app As Integer, ByVal formName() As String, ByVal fieldName() As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.GetAuthorizationsAsync(results, app, formName, fieldName, dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Arrays passed here are serialized when the call starts, so changing them afterwards does
        ''' not affect the request.
        ''' </summary>
        Public Overloads Sub GetAuthorizationsAsync(ByVal results() As Integer, ByVal app As Integer, ByVal formName() As String, ByVal fieldName() As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.GetAuthorizationsOperationCompleted Is Nothing) Then
                Me.GetAuthorizationsOperationCompleted = AddressOf Me.OnGetAuthorizationsOperationCompleted
            End If
            Me.InvokeAsync("GetAuthorizations", New Object() {results, app, formName, fieldName, dataId, userId}, Me.GetAuthorizationsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAuthorizationsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAuthorizationsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAuthorizationsCompleted(Me, New GetAuthorizationsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Single-field version of GetAuthorizations. It has no ByRef parameters, so the answer is
        ''' the return value itself.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/GetAuthorization", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAuthorization(ByVal app As Integer, ByVal formName As String, ByVal fieldName As String, ByVal dataId As Integer, ByVal userId As Integer) As Integer
            Dim results() As Object = Me.Invoke("GetAuthorization", New Object() {app, formName, fieldName, dataId, userId})
            ' The response array holds only the return value, at index 0.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub GetAuthorizationAsync(ByVal app As Integer, ByVal formName As String, ByVal fieldName As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.GetAuthorizationAsync(app, formName, fieldName, dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The Integer answer comes back as the first entry of the event's results.
        ''' </summary>
        Public Overloads Sub GetAuthorizationAsync(ByVal app As Integer, ByVal formName As String, ByVal fieldName As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.GetAuthorizationOperationCompleted Is Nothing) Then
                Me.GetAuthorizationOperationCompleted = AddressOf Me.OnGetAuthorizationOperationCompleted
            End If
            Me.InvokeAsync("GetAuthorization", New Object() {app, formName, fieldName, dataId, userId}, Me.GetAuthorizationOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAuthorizationOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAuthorizationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAuthorizationCompleted(Me, New GetAuthorizationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes parallel string arrays and returns a DataSet. The DataSet is ByRef, so the
        ''' caller's instance is serialized into the request as well.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/GetDataDBSet", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataDBSet(ByRef dataSet As DataSet, ByVal sql() As String, ByVal fromTableName() As String, ByRef [error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            ' The order is dataSet, sql, fromTableName, error, dataId, userId, matching the
            ' parameters one to one.
            Dim results() As Object = Me.Invoke("GetDataDBSet", New Object() {dataSet, sql, fromTableName, [error], dataId, userId})
            ' The caller's reference is replaced by the deserialized DataSet at index 1. Other
            ' references to the original object do not see the server's data.
            dataSet = CType(results(1),DataSet)
            ' Error text sits at index 2, after the DataSet.
            [error] = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub GetDataDBSetAsync(ByVal dataSet As DataSet, ByVal sql() As String, ByVal fromTableName() As String, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.GetDataDBSetAsync(dataSet, sql, fromTableName, [error], dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The DataSet passed here is serialized at call time. The filled one comes back only
        ''' through the event's results.
        ''' </summary>
        Public Overloads Sub GetDataDBSetAsync(ByVal dataSet As DataSet, ByVal sql() As String, ByVal fromTableName() As String, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.GetDataDBSetOperationCompleted Is Nothing) Then
                Me.GetDataDBSetOperationCompleted = AddressOf Me.OnGetDataDBSetOperationCompleted
            End If
            Me.InvokeAsync("GetDataDBSet", New Object() {dataSet, sql, fromTableName, [error], dataId, userId}, Me.GetDataDBSetOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataDBSetOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataDBSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataDBSetCompleted(Me, New GetDataDBSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Single-table counterpart of GetDataDBSet: one SQL string and one table name, with a
        ''' DataTable sent and received.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/GetDataDB", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataDB(ByRef dataTable As DataTable, ByVal sql As String, ByVal fromTableName As String, ByRef [error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("GetDataDB", New Object() {dataTable, sql, fromTableName, [error], dataId, userId})
            ' Index 1 carries the deserialized DataTable that replaces the caller's reference.
            dataTable = CType(results(1),DataTable)
            ' Index 2 carries the error string, which the caller can inspect when the Boolean at
            ' index 0 is False.
            [error] = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub GetDataDBAsync(ByVal dataTable As DataTable, ByVal sql As String, ByVal fromTableName As String, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.GetDataDBAsync(dataTable, sql, fromTableName, [error], dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The DataTable argument is input only in the async form, so any table the server returns
        ''' must be taken from the event's results.
        ''' </summary>
        Public Overloads Sub GetDataDBAsync(ByVal dataTable As DataTable, ByVal sql As String, ByVal fromTableName As String, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.GetDataDBOperationCompleted Is Nothing) Then
                Me.GetDataDBOperationCompleted = AddressOf Me.OnGetDataDBOperationCompleted
            End If
            Me.InvokeAsync("GetDataDB", New Object() {dataTable, sql, fromTableName, [error], dataId, userId}, Me.GetDataDBOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataDBOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataDBCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataDBCompleted(Me, New GetDataDBCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same exchange as GetDataDB but with no table-name argument. The layout is table at 1 and
        ''' error at 2.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/GetDataSys", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataSys(ByRef dataTable As DataTable, ByVal sql As String, ByRef [error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("GetDataSys", New Object() {dataTable, sql, [error], dataId, userId})
            ' The DataTable is replaced by the deserialized reply.
            dataTable = CType(results(1),DataTable)
            [error] = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub GetDataSysAsync(ByVal dataTable As DataTable, ByVal sql As String, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.GetDataSysAsync(dataTable, sql, [error], dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Shares nothing with GetDataDBAsync except the base class. Its own completion field and
        ''' event carry the result.
        ''' </summary>
        Public Overloads Sub GetDataSysAsync(ByVal dataTable As DataTable, ByVal sql As String, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.GetDataSysOperationCompleted Is Nothing) Then
                Me.GetDataSysOperationCompleted = AddressOf Me.OnGetDataSysOperationCompleted
            End If
            Me.InvokeAsync("GetDataSys", New Object() {dataTable, sql, [error], dataId, userId}, Me.GetDataSysOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataSysOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataSysCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataSysCompleted(Me, New GetDataSysCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Adds a Boolean filterOnAdmin between the SQL and the error output. It is sent in the
        ''' request and not returned.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/GetDataDD", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataDD(ByRef dataTable As DataTable, ByVal sql As String, ByVal filterOnAdmin As Boolean, ByRef [error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("GetDataDD", New Object() {dataTable, sql, filterOnAdmin, [error], dataId, userId})
            ' Table at index 1 and error at 2, the same layout as GetDataDB, since filterOnAdmin
            ' is ByVal.
            dataTable = CType(results(1),DataTable)
            [error] = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub GetDataDDAsync(ByVal dataTable As DataTable, ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.GetDataDDAsync(dataTable, sql, filterOnAdmin, [error], dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' filterOnAdmin is serialized as a plain Boolean element in the request.
        ''' </summary>
        Public Overloads Sub GetDataDDAsync(ByVal dataTable As DataTable, ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.GetDataDDOperationCompleted Is Nothing) Then
                Me.GetDataDDOperationCompleted = AddressOf Me.OnGetDataDDOperationCompleted
            End If
            Me.InvokeAsync("GetDataDD", New Object() {dataTable, sql, filterOnAdmin, [error], dataId, userId}, Me.GetDataDDOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataDDOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataDDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataDDCompleted(Me, New GetDataDDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Selects data by a query name plus a filter string rather than raw SQL, returning a
        ''' DataTable and error text in the same positions as GetDataDB.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/GetDataFromQuery", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataFromQuery(ByRef dataTable As DataTable, ByVal queryName As String, ByVal filter As String, ByRef [error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("GetDataFromQuery", New Object() {dataTable, queryName, filter, [error], dataId, userId})
            ' Index 1 is the DataTable, index 2 the error text.
            dataTable = CType(results(1),DataTable)
            [error] = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub GetDataFromQueryAsync(ByVal dataTable As DataTable, ByVal queryName As String, ByVal filter As String, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.GetDataFromQueryAsync(dataTable, queryName, filter, [error], dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' queryName and filter are sent as given. Nothing in this method checks for Nothing or
        ''' empty strings.
        ''' </summary>
        Public Overloads Sub GetDataFromQueryAsync(ByVal dataTable As DataTable, ByVal queryName As String, ByVal filter As String, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.GetDataFromQueryOperationCompleted Is Nothing) Then
                Me.GetDataFromQueryOperationCompleted = AddressOf Me.OnGetDataFromQueryOperationCompleted
            End If
            Me.InvokeAsync("GetDataFromQuery", New Object() {dataTable, queryName, filter, [error], dataId, userId}, Me.GetDataFromQueryOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataFromQueryOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataFromQueryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataFromQueryCompleted(Me, New GetDataFromQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a DataTable with a table name and form name. The server's version of the table
        ''' comes back and replaces the caller's reference.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/SaveData", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveData(ByRef dataTable As DataTable, ByVal tableName As String, ByVal formName As String, ByRef resultValue As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("SaveData", New Object() {dataTable, tableName, formName, resultValue, dataId, userId})
            ' Whatever changes the server makes, such as filled keys, reach the caller only
            ' through this replaced table.
            dataTable = CType(results(1),DataTable)
            ' resultValue follows the table at index 2 and is both sent and returned.
            resultValue = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SaveDataAsync(ByVal dataTable As DataTable, ByVal tableName As String, ByVal formName As String, ByVal resultValue As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.SaveDataAsync(dataTable, tableName, formName, resultValue, dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' In the async form the edited table and resultValue are sent, and their replacements are
        ''' read from the event's results.
        ''' </summary>
        Public Overloads Sub SaveDataAsync(ByVal dataTable As DataTable, ByVal tableName As String, ByVal formName As String, ByVal resultValue As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.SaveDataOperationCompleted Is Nothing) Then
                Me.SaveDataOperationCompleted = AddressOf Me.OnSaveDataOperationCompleted
            End If
            Me.InvokeAsync("SaveData", New Object() {dataTable, tableName, formName, resultValue, dataId, userId}, Me.SaveDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveDataCompleted(Me, New SaveDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Loads by a Long key. There is no error output, so only the Boolean and the table come
        ''' back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/LoadData", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoadData(ByRef dataTable As DataTable, ByVal tableName As String, ByVal keyid As Long, ByVal formName As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("LoadData", New Object() {dataTable, tableName, keyid, formName, dataId, userId})
            ' The DataTable at index 1 replaces the caller's reference. Any table passed in is
            ' sent but not merged.
            dataTable = CType(results(1),DataTable)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub LoadDataAsync(ByVal dataTable As DataTable, ByVal tableName As String, ByVal keyid As Long, ByVal formName As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.LoadDataAsync(dataTable, tableName, keyid, formName, dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' keyid is a Long, so it is serialized as a 64-bit integer element.
        ''' </summary>
        Public Overloads Sub LoadDataAsync(ByVal dataTable As DataTable, ByVal tableName As String, ByVal keyid As Long, ByVal formName As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.LoadDataOperationCompleted Is Nothing) Then
                Me.LoadDataOperationCompleted = AddressOf Me.OnLoadDataOperationCompleted
            End If
            Me.InvokeAsync("LoadData", New Object() {dataTable, tableName, keyid, formName, dataId, userId}, Me.LoadDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnLoadDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.LoadDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoadDataCompleted(Me, New LoadDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends no table. It identifies the record by table name and Long key, and returns status
        ''' text through resultValue.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/DeleteData", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteData(ByVal tableName As String, ByVal keyid As Long, ByVal formName As String, ByRef resultValue As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("DeleteData", New Object() {tableName, keyid, formName, resultValue, dataId, userId})
            ' resultValue is the only ByRef parameter, so it is at index 1.
            resultValue = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub DeleteDataAsync(ByVal tableName As String, ByVal keyid As Long, ByVal formName As String, ByVal resultValue As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.DeleteDataAsync(tableName, keyid, formName, resultValue, dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The status text appears in the event's results at index 1.
        ''' </summary>
        Public Overloads Sub DeleteDataAsync(ByVal tableName As String, ByVal keyid As Long, ByVal formName As String, ByVal resultValue As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.DeleteDataOperationCompleted Is Nothing) Then
                Me.DeleteDataOperationCompleted = AddressOf Me.OnDeleteDataOperationCompleted
            End If
            Me.InvokeAsync("DeleteData", New Object() {tableName, keyid, formName, resultValue, dataId, userId}, Me.DeleteDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteDataCompleted(Me, New DeleteDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one Long and returns the Long found at index 0. There are no ByRef parameters and
        ''' no output besides the return value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/TestWebserviceV2", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TestWebserviceV2(ByVal value As Long) As Long
            Dim results() As Object = Me.Invoke("TestWebserviceV2", New Object() {value})
            Return CType(results(0),Long)
        End Function
        
        Public Overloads Sub TestWebserviceV2Async(ByVal value As Long)
            Me.TestWebserviceV2Async(value, Nothing)
        End Sub
        
        ''' <summary>
        ''' The Long reply is at index 0 of the event's results.
        ''' </summary>
        Public Overloads Sub TestWebserviceV2Async(ByVal value As Long, ByVal userState As Object)
            If (Me.TestWebserviceV2OperationCompleted Is Nothing) Then
                Me.TestWebserviceV2OperationCompleted = AddressOf Me.OnTestWebserviceV2OperationCompleted
            End If
            Me.InvokeAsync("TestWebserviceV2", New Object() {value}, Me.TestWebserviceV2OperationCompleted, userState)
        End Sub
        
        Private Sub OnTestWebserviceV2OperationCompleted(ByVal arg As Object)
            If (Not (Me.TestWebserviceV2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TestWebserviceV2Completed(Me, New TestWebserviceV2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameterless round trip that returns a Long.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/TestWebservice", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TestWebservice() As Long
            ' New Object(-1) {} creates an array with upper bound -1, that is zero elements,
            ' matching an operation with no parameters.
            Dim results() As Object = Me.Invoke("TestWebservice", New Object(-1) {})
            Return CType(results(0),Long)
        End Function
        
        Public Overloads Sub TestWebserviceAsync()
            Me.TestWebserviceAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Like the blocking form, this sends an empty argument array.
        ''' </summary>
        Public Overloads Sub TestWebserviceAsync(ByVal userState As Object)
            If (Me.TestWebserviceOperationCompleted Is Nothing) Then
                Me.TestWebserviceOperationCompleted = AddressOf Me.OnTestWebserviceOperationCompleted
            End If
            Me.InvokeAsync("TestWebservice", New Object(-1) {}, Me.TestWebserviceOperationCompleted, userState)
        End Sub
        
        Private Sub OnTestWebserviceOperationCompleted(ByVal arg As Object)
            If (Not (Me.TestWebserviceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TestWebserviceCompleted(Me, New TestWebserviceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends SQL, an admin flag and the ids, and returns only a Boolean. Failure detail is
        ''' available only through a SOAP fault exception, not through any output parameter.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/ExecuteDB", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteDB(ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            ' The response array has a single entry, the Boolean at index 0.
            Dim results() As Object = Me.Invoke("ExecuteDB", New Object() {sql, filterOnAdmin, dataId, userId})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub ExecuteDBAsync(ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal dataId As Integer, ByVal userId As Integer)
            Me.ExecuteDBAsync(sql, filterOnAdmin, dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The Boolean result is the first entry of the event's results.
        ''' </summary>
        Public Overloads Sub ExecuteDBAsync(ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.ExecuteDBOperationCompleted Is Nothing) Then
                Me.ExecuteDBOperationCompleted = AddressOf Me.OnExecuteDBOperationCompleted
            End If
            Me.InvokeAsync("ExecuteDB", New Object() {sql, filterOnAdmin, dataId, userId}, Me.ExecuteDBOperationCompleted, userState)
        End Sub
        
        Private Sub OnExecuteDBOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteDBCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteDBCompleted(Me, New ExecuteDBCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape and layout as ExecuteDB. Only the operation name, and therefore the SOAP
        ''' action, differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/ExecuteDD", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteDD(ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("ExecuteDD", New Object() {sql, filterOnAdmin, dataId, userId})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub ExecuteDDAsync(ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal dataId As Integer, ByVal userId As Integer)
            Me.ExecuteDDAsync(sql, filterOnAdmin, dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds its own completion field, so ExecuteDD and ExecuteDB completions are never mixed
        ''' up.
        ''' </summary>
        Public Overloads Sub ExecuteDDAsync(ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.ExecuteDDOperationCompleted Is Nothing) Then
                Me.ExecuteDDOperationCompleted = AddressOf Me.OnExecuteDDOperationCompleted
            End If
            Me.InvokeAsync("ExecuteDD", New Object() {sql, filterOnAdmin, dataId, userId}, Me.ExecuteDDOperationCompleted, userState)
        End Sub
        
        Private Sub OnExecuteDDOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteDDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteDDCompleted(Me, New ExecuteDDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Third operation with the ExecuteDB shape, sending sql, filterOnAdmin, dataId and userId
        ''' under its own name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/ExecuteUserDD", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteUserDD(ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("ExecuteUserDD", New Object() {sql, filterOnAdmin, dataId, userId})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub ExecuteUserDDAsync(ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal dataId As Integer, ByVal userId As Integer)
            Me.ExecuteUserDDAsync(sql, filterOnAdmin, dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Completion is reported through ExecuteUserDDCompleted only.
        ''' </summary>
        Public Overloads Sub ExecuteUserDDAsync(ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.ExecuteUserDDOperationCompleted Is Nothing) Then
                Me.ExecuteUserDDOperationCompleted = AddressOf Me.OnExecuteUserDDOperationCompleted
            End If
            Me.InvokeAsync("ExecuteUserDD", New Object() {sql, filterOnAdmin, dataId, userId}, Me.ExecuteUserDDOperationCompleted, userState)
        End Sub
        
        Private Sub OnExecuteUserDDOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteUserDDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteUserDDCompleted(Me, New ExecuteUserDDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends only sql and dataId, with no user id, and receives the reply element as a raw
        ''' XmlNode instead of a typed object.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.fm-service.example/GetDataDBXML", RequestNamespace:="http://www.fm-service.example/", ResponseNamespace:="http://www.fm-service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataDBXML(ByVal sql As String, ByVal dataId As Integer) As System.Xml.XmlNode
            Dim results() As Object = Me.Invoke("GetDataDBXML", New Object() {sql, dataId})
            ' The serializer turns the return element into an XmlNode, so the caller navigates the
            ' XML itself.
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        Public Overloads Sub GetDataDBXMLAsync(ByVal sql As String, ByVal dataId As Integer)
            Me.GetDataDBXMLAsync(sql, dataId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The XmlNode reply is at index 0 of the event's results.
        ''' </summary>
        Public Overloads Sub GetDataDBXMLAsync(ByVal sql As String, ByVal dataId As Integer, ByVal userState As Object)
            If (Me.GetDataDBXMLOperationCompleted Is Nothing) Then
                Me.GetDataDBXMLOperationCompleted = AddressOf Me.OnGetDataDBXMLOperationCompleted
            End If
            Me.InvokeAsync("GetDataDBXML", New Object() {sql, dataId}, Me.GetDataDBXMLOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataDBXMLOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataDBXMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataDBXMLCompleted(Me, New GetDataDBXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The base CancelAsync is protected, and this public Shadows member exposes it. A
        ''' cancelled call still completes through its OperationCompleted handler, with Cancelled
        ''' set to True.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an address counts as local, for the credential rules in the constructor
        ''' and the Url setter.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing, or the String.Empty instance, counts as not local. This keeps the first Url
            ' assignment from parsing an unset base URL.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed address makes the Uri constructor throw UriFormatException.
            ' The exception reaches the constructor or the Url setter before anything is stored.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' The host is compared as text, ignoring case, and the port must be at least 1024.
            ' Example: LOCALHOST on port 8080 gives True; localhost on port 80 gives False; a
            ' numeric loopback address gives False because the host text is not localhost.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
