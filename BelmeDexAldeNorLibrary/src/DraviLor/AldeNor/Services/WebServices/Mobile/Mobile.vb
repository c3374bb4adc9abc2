' Client-side proxy for a SOAP web service: each remote operation is exposed as a blocking method
' plus two asynchronous overloads. Blocking calls pass their arguments to the base Invoke and
' unpack the returned object array into the Boolean or Long result and any ByRef parameters.
' Asynchronous calls pass the same arguments to InvokeAsync with a per-operation completion
' delegate. That delegate wraps the base InvokeCompletedEventArgs in an operation-specific args
' object and raises the matching Completed event. The Url and UseDefaultCredentials properties
' share one flag so that credentials switched on automatically for a localhost URL are switched
' off again when the URL moves to another host.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace DraviLor.AldeNor.Services.WebServices.Mobile
    
    ''' <summary>
    ''' The class gets its HTTP transport and SOAP serialization from SoapHttpClientProtocol. Every
    ''' operation below goes through the base Invoke or InvokeAsync, which build the request from
    ''' the method name, the argument array and the SoapDocumentMethod attribute on the matching
    ''' blocking method.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="MobileSoap", [Namespace]:="http://www.dravilor.nl/")>  _
    Public Class Mobile
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of the thirteen completion delegates starts as Nothing. It is created on the first
        ''' asynchronous call of its operation and reused for every later call, so one delegate per
        ''' operation is bound to this instance.
        ''' </summary>
        Private GetMobileEntryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMobileGridOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveMobileDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMobileMenuOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataDBOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataSysOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataDDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataFromQueryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TestWebserviceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDatabasesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteDDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExecuteUserDDOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether credentials were chosen by a caller rather than by the constructor. It
        ''' stays False only while the constructor has switched on default credentials by itself for
        ''' a local URL. Any assignment through the UseDefaultCredentials property makes it True,
        ''' and the Url setter reads it.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The address comes from application settings and is assigned through the shadowed Url
            ' setter. At this point MyBase.Url is still Nothing, so the local-host test on the old
            ' URL returns False and the setter only stores the value.
            Me.Url = Global.BelmeDex.AldeNor.Library.My.MySettings.Default.DraviLor_AldeNor_Library_v3_5_DraviLor_AldeNor_Services_WebService1_Mobile
            ' For a localhost URL on port 1024 or above, default credentials are turned on here. A
            ' URL that is not absolute makes the System.Uri constructor throw, and construction
            ' fails with it.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must come after the line above: assigning through the shadowed
                ' UseDefaultCredentials property has just set the flag to True, and this resets it
                ' to mark the choice as automatic.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other address the flag is set to True, so later Url changes never touch
                ' the credential setting.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that a move away from a local endpoint can undo credentials that
        ''' were applied automatically.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' The old address is tested through MyBase.Url before the new value overwrites it.
                ' Example: after constructing with localhost on port 8080, assigning an address on
                ' another host, or localhost on port 80, turns default credentials off. Had the
                ' caller set UseDefaultCredentials earlier, the flag is True and nothing changes.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property only to record that the value was chosen explicitly, including
        ''' when it is set to False.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' The thirteen Completed events are raised from the completion handlers below. The base
        ''' class runs those handlers through the synchronization context that was current when the
        ''' asynchronous call began, so WinForms or WPF subscribers run on the calling UI thread.
        ''' </summary>
        Public Event GetMobileEntryCompleted As GetMobileEntryCompletedEventHandler
        
        Public Event GetMobileGridCompleted As GetMobileGridCompletedEventHandler
        
        Public Event SaveMobileDataCompleted As SaveMobileDataCompletedEventHandler
        
        Public Event GetMobileMenuCompleted As GetMobileMenuCompletedEventHandler
        
        Public Event GetDataDBCompleted As GetDataDBCompletedEventHandler
        
        Public Event GetDataSysCompleted As GetDataSysCompletedEventHandler
        
        Public Event GetDataDDCompleted As GetDataDDCompletedEventHandler
        
        Public Event GetDataFromQueryCompleted As GetDataFromQueryCompletedEventHandler
        
        Public Event SaveDataCompleted As SaveDataCompletedEventHandler
        
        Public Event TestWebserviceCompleted As TestWebserviceCompletedEventHandler
        
        Public Event GetDatabasesCompleted As GetDatabasesCompletedEventHandler
        
        Public Event ExecuteDDCompleted As ExecuteDDCompletedEventHandler
        
        Public Event ExecuteUserDDCompleted As ExecuteUserDDCompletedEventHandler
        
        ''' <summary>
        ''' Blocking call that sends all six arguments, including the current xml and error values.
        ''' The response array holds the return value first, then the ByRef parameters in declared
        ''' order: results(0) is the Boolean, results(1) is xml and results(2) is error. If Invoke
        ''' throws on a SOAP fault or transport failure, the ByRef variables keep their old values.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.dravilor.nl/GetMobileEntry", RequestNamespace:="http://www.dravilor.nl/", ResponseNamespace:="http://www.dravilor.nl/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMobileEntry(ByRef xml As String, ByVal formName As String, ByVal keyId As Integer, ByRef [error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            ' Value-type arguments are boxed into the array, and the order must match the
            ' parameter order of the remote operation.
            Dim results() As Object = Me.Invoke("GetMobileEntry", New Object() {xml, formName, keyId, [error], dataId, userId})
            xml = CType(results(1),String)
            [error] = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Convenience overload that forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetMobileEntryAsync(ByVal xml As String, ByVal formName As String, ByVal keyId As Integer, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.GetMobileEntryAsync(xml, formName, keyId, [error], dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous form whose parameters are all ByVal, so the values returned for xml and
        ''' error reach the caller only through GetMobileEntryCompleted. Pass a distinct userState
        ''' to tell concurrent calls apart in the event or to cancel one of them.
        ''' </summary>
        Public Overloads Sub GetMobileEntryAsync(ByVal xml As String, ByVal formName As String, ByVal keyId As Integer, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.GetMobileEntryOperationCompleted Is Nothing) Then
                Me.GetMobileEntryOperationCompleted = AddressOf Me.OnGetMobileEntryOperationCompleted
            End If
            ' Returns at once; the base class later invokes the stored delegate with an
            ' InvokeCompletedEventArgs.
            Me.InvokeAsync("GetMobileEntry", New Object() {xml, formName, keyId, [error], dataId, userId}, Me.GetMobileEntryOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler that turns the base completion arguments into the operation's typed
        ''' event.
        ''' </summary>
        Private Sub OnGetMobileEntryOperationCompleted(ByVal arg As Object)
            ' When nobody has subscribed, the outcome is dropped silently, including any error the
            ' call produced.
            If (Not (Me.GetMobileEntryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results array, exception, cancellation flag and userState are passed on
                ' unchanged to the typed args object.
                RaiseEvent GetMobileEntryCompleted(Me, New GetMobileEntryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends five arguments. The result array comes back as results(0) the Boolean, results(1)
        ''' the new xml and results(2) the error text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.dravilor.nl/GetMobileGrid", RequestNamespace:="http://www.dravilor.nl/", ResponseNamespace:="http://www.dravilor.nl/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMobileGrid(ByRef xml As String, ByVal formName As String, ByRef [error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("GetMobileGrid", New Object() {xml, formName, [error], dataId, userId})
            xml = CType(results(1),String)
            [error] = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetMobileGridAsync(ByVal xml As String, ByVal formName As String, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.GetMobileGridAsync(xml, formName, [error], dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The returned xml and error are reported only through GetMobileGridCompleted.
        ''' </summary>
        Public Overloads Sub GetMobileGridAsync(ByVal xml As String, ByVal formName As String, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.GetMobileGridOperationCompleted Is Nothing) Then
                Me.GetMobileGridOperationCompleted = AddressOf Me.OnGetMobileGridOperationCompleted
            End If
            Me.InvokeAsync("GetMobileGrid", New Object() {xml, formName, [error], dataId, userId}, Me.GetMobileGridOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetMobileGridCompleted only when a handler is attached; otherwise the result is
        ''' discarded.
        ''' </summary>
        Private Sub OnGetMobileGridOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMobileGridCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMobileGridCompleted(Me, New GetMobileGridCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Here xml is ByVal, so it is only sent. The sole ByRef parameter, resultValue, comes back
        ''' at results(1) after the Boolean at results(0).
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.dravilor.nl/SaveMobileData", RequestNamespace:="http://www.dravilor.nl/", ResponseNamespace:="http://www.dravilor.nl/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveMobileData(ByVal xml As String, ByVal tableName As String, ByVal formName As String, ByRef resultValue As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("SaveMobileData", New Object() {xml, tableName, formName, resultValue, dataId, userId})
            resultValue = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub SaveMobileDataAsync(ByVal xml As String, ByVal tableName As String, ByVal formName As String, ByVal resultValue As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.SaveMobileDataAsync(xml, tableName, formName, resultValue, dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The resultValue argument is sent with the request; its returned value arrives only
        ''' through SaveMobileDataCompleted.
        ''' </summary>
        Public Overloads Sub SaveMobileDataAsync(ByVal xml As String, ByVal tableName As String, ByVal formName As String, ByVal resultValue As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.SaveMobileDataOperationCompleted Is Nothing) Then
                Me.SaveMobileDataOperationCompleted = AddressOf Me.OnSaveMobileDataOperationCompleted
            End If
            Me.InvokeAsync("SaveMobileData", New Object() {xml, tableName, formName, resultValue, dataId, userId}, Me.SaveMobileDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SaveMobileDataCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnSaveMobileDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveMobileDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveMobileDataCompleted(Me, New SaveMobileDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three arguments are sent, with xml both sent and returned: results(0) is the Boolean and
        ''' results(1) the replacement xml.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.dravilor.nl/GetMobileMenu", RequestNamespace:="http://www.dravilor.nl/", ResponseNamespace:="http://www.dravilor.nl/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMobileMenu(ByRef xml As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("GetMobileMenu", New Object() {xml, dataId, userId})
            xml = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetMobileMenuAsync(ByVal xml As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.GetMobileMenuAsync(xml, dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The menu xml is delivered through GetMobileMenuCompleted.
        ''' </summary>
        Public Overloads Sub GetMobileMenuAsync(ByVal xml As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.GetMobileMenuOperationCompleted Is Nothing) Then
                Me.GetMobileMenuOperationCompleted = AddressOf Me.OnGetMobileMenuOperationCompleted
            End If
            Me.InvokeAsync("GetMobileMenu", New Object() {xml, dataId, userId}, Me.GetMobileMenuOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Without a subscriber the menu result is dropped.
        ''' </summary>
        Private Sub OnGetMobileMenuOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMobileMenuCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMobileMenuCompleted(Me, New GetMobileMenuCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The DataTable argument is serialized into the request, even when it is Nothing. The
        ''' table at results(1) is a new deserialized instance, so the caller's variable is rebound
        ''' to it rather than the original table being filled in place. The error text is at
        ''' results(2).
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.dravilor.nl/GetDataDB", RequestNamespace:="http://www.dravilor.nl/", ResponseNamespace:="http://www.dravilor.nl/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataDB(ByRef dataTable As System.Data.DataTable, ByVal sql As String, ByVal fromTableName As String, ByRef [error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("GetDataDB", New Object() {dataTable, sql, fromTableName, [error], dataId, userId})
            dataTable = CType(results(1),System.Data.DataTable)
            [error] = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetDataDBAsync(ByVal dataTable As System.Data.DataTable, ByVal sql As String, ByVal fromTableName As String, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.GetDataDBAsync(dataTable, sql, fromTableName, [error], dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The returned table and error are available only through GetDataDBCompleted.
        ''' </summary>
        Public Overloads Sub GetDataDBAsync(ByVal dataTable As System.Data.DataTable, ByVal sql As String, ByVal fromTableName As String, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.GetDataDBOperationCompleted Is Nothing) Then
                Me.GetDataDBOperationCompleted = AddressOf Me.OnGetDataDBOperationCompleted
            End If
            Me.InvokeAsync("GetDataDB", New Object() {dataTable, sql, fromTableName, [error], dataId, userId}, Me.GetDataDBOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetDataDBCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnGetDataDBOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataDBCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataDBCompleted(Me, New GetDataDBCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same result layout as GetDataDB, without the table-name argument: results(0) is the
        ''' Boolean, results(1) the new DataTable and results(2) the error.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.dravilor.nl/GetDataSys", RequestNamespace:="http://www.dravilor.nl/", ResponseNamespace:="http://www.dravilor.nl/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataSys(ByRef dataTable As System.Data.DataTable, ByVal sql As String, ByRef [error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("GetDataSys", New Object() {dataTable, sql, [error], dataId, userId})
            dataTable = CType(results(1),System.Data.DataTable)
            [error] = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetDataSysAsync(ByVal dataTable As System.Data.DataTable, ByVal sql As String, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.GetDataSysAsync(dataTable, sql, [error], dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The returned table reaches the caller through GetDataSysCompleted.
        ''' </summary>
        Public Overloads Sub GetDataSysAsync(ByVal dataTable As System.Data.DataTable, ByVal sql As String, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.GetDataSysOperationCompleted Is Nothing) Then
                Me.GetDataSysOperationCompleted = AddressOf Me.OnGetDataSysOperationCompleted
            End If
            Me.InvokeAsync("GetDataSys", New Object() {dataTable, sql, [error], dataId, userId}, Me.GetDataSysOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetDataSysCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnGetDataSysOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataSysCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataSysCompleted(Me, New GetDataSysCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The filterOnAdmin Boolean travels as the third argument. The response again carries the
        ''' Boolean, the new DataTable and the error at indexes 0, 1 and 2.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.dravilor.nl/GetDataDD", RequestNamespace:="http://www.dravilor.nl/", ResponseNamespace:="http://www.dravilor.nl/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataDD(ByRef dataTable As System.Data.DataTable, ByVal sql As String, ByVal filterOnAdmin As Boolean, ByRef [error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("GetDataDD", New Object() {dataTable, sql, filterOnAdmin, [error], dataId, userId})
            dataTable = CType(results(1),System.Data.DataTable)
            [error] = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetDataDDAsync(ByVal dataTable As System.Data.DataTable, ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.GetDataDDAsync(dataTable, sql, filterOnAdmin, [error], dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Results arrive only through GetDataDDCompleted.
        ''' </summary>
        Public Overloads Sub GetDataDDAsync(ByVal dataTable As System.Data.DataTable, ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.GetDataDDOperationCompleted Is Nothing) Then
                Me.GetDataDDOperationCompleted = AddressOf Me.OnGetDataDDOperationCompleted
            End If
            Me.InvokeAsync("GetDataDD", New Object() {dataTable, sql, filterOnAdmin, [error], dataId, userId}, Me.GetDataDDOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetDataDDCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnGetDataDDOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataDDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataDDCompleted(Me, New GetDataDDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends queryName and filter as plain strings next to the DataTable. The caller's table
        ''' variable is replaced from results(1) and the error from results(2).
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.dravilor.nl/GetDataFromQuery", RequestNamespace:="http://www.dravilor.nl/", ResponseNamespace:="http://www.dravilor.nl/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataFromQuery(ByRef dataTable As System.Data.DataTable, ByVal queryName As String, ByVal filter As String, ByRef [error] As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("GetDataFromQuery", New Object() {dataTable, queryName, filter, [error], dataId, userId})
            dataTable = CType(results(1),System.Data.DataTable)
            [error] = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetDataFromQueryAsync(ByVal dataTable As System.Data.DataTable, ByVal queryName As String, ByVal filter As String, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.GetDataFromQueryAsync(dataTable, queryName, filter, [error], dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Results arrive only through GetDataFromQueryCompleted.
        ''' </summary>
        Public Overloads Sub GetDataFromQueryAsync(ByVal dataTable As System.Data.DataTable, ByVal queryName As String, ByVal filter As String, ByVal [error] As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.GetDataFromQueryOperationCompleted Is Nothing) Then
                Me.GetDataFromQueryOperationCompleted = AddressOf Me.OnGetDataFromQueryOperationCompleted
            End If
            Me.InvokeAsync("GetDataFromQuery", New Object() {dataTable, queryName, filter, [error], dataId, userId}, Me.GetDataFromQueryOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetDataFromQueryCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnGetDataFromQueryOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataFromQueryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataFromQueryCompleted(Me, New GetDataFromQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Both ByRef parameters come back: results(1) replaces the caller's DataTable and
        ''' results(2) supplies resultValue, so after a successful call the caller holds the table
        ''' as returned by the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.dravilor.nl/SaveData", RequestNamespace:="http://www.dravilor.nl/", ResponseNamespace:="http://www.dravilor.nl/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveData(ByRef dataTable As System.Data.DataTable, ByVal tableName As String, ByVal formName As String, ByRef resultValue As String, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("SaveData", New Object() {dataTable, tableName, formName, resultValue, dataId, userId})
            dataTable = CType(results(1),System.Data.DataTable)
            resultValue = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub SaveDataAsync(ByVal dataTable As System.Data.DataTable, ByVal tableName As String, ByVal formName As String, ByVal resultValue As String, ByVal dataId As Integer, ByVal userId As Integer)
            Me.SaveDataAsync(dataTable, tableName, formName, resultValue, dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The returned table and resultValue are reported only through SaveDataCompleted.
        ''' </summary>
        Public Overloads Sub SaveDataAsync(ByVal dataTable As System.Data.DataTable, ByVal tableName As String, ByVal formName As String, ByVal resultValue As String, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.SaveDataOperationCompleted Is Nothing) Then
                Me.SaveDataOperationCompleted = AddressOf Me.OnSaveDataOperationCompleted
            End If
            Me.InvokeAsync("SaveData", New Object() {dataTable, tableName, formName, resultValue, dataId, userId}, Me.SaveDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SaveDataCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnSaveDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveDataCompleted(Me, New SaveDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments, and its only result is the Long at results(0).
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.dravilor.nl/TestWebservice", RequestNamespace:="http://www.dravilor.nl/", ResponseNamespace:="http://www.dravilor.nl/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TestWebservice() As Long
            ' New Object(-1) {} declares an upper bound of -1, which is a zero-length array, so
            ' the request carries no parameters.
            Dim results() As Object = Me.Invoke("TestWebservice", New Object(-1) {})
            Return CType(results(0),Long)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub TestWebserviceAsync()
            Me.TestWebserviceAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses the same empty argument array as the blocking call.
        ''' </summary>
        Public Overloads Sub TestWebserviceAsync(ByVal userState As Object)
            If (Me.TestWebserviceOperationCompleted Is Nothing) Then
                Me.TestWebserviceOperationCompleted = AddressOf Me.OnTestWebserviceOperationCompleted
            End If
            Me.InvokeAsync("TestWebservice", New Object(-1) {}, Me.TestWebserviceOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises TestWebserviceCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnTestWebserviceOperationCompleted(ByVal arg As Object)
            If (Not (Me.TestWebserviceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TestWebserviceCompleted(Me, New TestWebserviceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The single xml parameter is both sent and returned: results(0) is the Boolean and
        ''' results(1) the new xml.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.dravilor.nl/GetDatabases", RequestNamespace:="http://www.dravilor.nl/", ResponseNamespace:="http://www.dravilor.nl/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDatabases(ByRef xml As String) As Boolean
            Dim results() As Object = Me.Invoke("GetDatabases", New Object() {xml})
            xml = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetDatabasesAsync(ByVal xml As String)
            Me.GetDatabasesAsync(xml, Nothing)
        End Sub
        
        ''' <summary>
        ''' The returned xml is delivered through GetDatabasesCompleted.
        ''' </summary>
        Public Overloads Sub GetDatabasesAsync(ByVal xml As String, ByVal userState As Object)
            If (Me.GetDatabasesOperationCompleted Is Nothing) Then
                Me.GetDatabasesOperationCompleted = AddressOf Me.OnGetDatabasesOperationCompleted
            End If
            Me.InvokeAsync("GetDatabases", New Object() {xml}, Me.GetDatabasesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetDatabasesCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnGetDatabasesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDatabasesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDatabasesCompleted(Me, New GetDatabasesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' No parameter is ByRef, so only the Boolean at results(0) is read, and nothing but that
        ''' flag tells the caller the outcome.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.dravilor.nl/ExecuteDD", RequestNamespace:="http://www.dravilor.nl/", ResponseNamespace:="http://www.dravilor.nl/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteDD(ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("ExecuteDD", New Object() {sql, filterOnAdmin, dataId, userId})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub ExecuteDDAsync(ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal dataId As Integer, ByVal userId As Integer)
            Me.ExecuteDDAsync(sql, filterOnAdmin, dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Four arguments in the same order as the blocking call.
        ''' </summary>
        Public Overloads Sub ExecuteDDAsync(ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.ExecuteDDOperationCompleted Is Nothing) Then
                Me.ExecuteDDOperationCompleted = AddressOf Me.OnExecuteDDOperationCompleted
            End If
            Me.InvokeAsync("ExecuteDD", New Object() {sql, filterOnAdmin, dataId, userId}, Me.ExecuteDDOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ExecuteDDCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnExecuteDDOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteDDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteDDCompleted(Me, New ExecuteDDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same signature and result layout as ExecuteDD, but it is bound to its own SOAP action,
        ''' so the service tells the two apart only by the operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.dravilor.nl/ExecuteUserDD", RequestNamespace:="http://www.dravilor.nl/", ResponseNamespace:="http://www.dravilor.nl/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteUserDD(ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal dataId As Integer, ByVal userId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("ExecuteUserDD", New Object() {sql, filterOnAdmin, dataId, userId})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub ExecuteUserDDAsync(ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal dataId As Integer, ByVal userId As Integer)
            Me.ExecuteUserDDAsync(sql, filterOnAdmin, dataId, userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Four arguments in the same order as the blocking call.
        ''' </summary>
        Public Overloads Sub ExecuteUserDDAsync(ByVal sql As String, ByVal filterOnAdmin As Boolean, ByVal dataId As Integer, ByVal userId As Integer, ByVal userState As Object)
            If (Me.ExecuteUserDDOperationCompleted Is Nothing) Then
                Me.ExecuteUserDDOperationCompleted = AddressOf Me.OnExecuteUserDDOperationCompleted
            End If
            Me.InvokeAsync("ExecuteUserDD", New Object() {sql, filterOnAdmin, dataId, userId}, Me.ExecuteUserDDOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ExecuteUserDDCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnExecuteUserDDOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteUserDDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteUserDDCompleted(Me, New ExecuteUserDDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base implementation, which cancels the pending asynchronous call started
        ''' with this same userState object. The Completed event raised for that call reports it as
        ''' cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether the URL points at a local development endpoint; the constructor and the
        ''' Url setter use it to switch default credentials on or off.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or an empty string counts as not local, so no Uri is built for them.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' An address that is not a valid absolute URI makes this constructor throw, and the
            ' exception reaches whichever caller is setting the URL.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
