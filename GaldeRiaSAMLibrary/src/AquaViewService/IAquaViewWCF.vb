' Declares the contract of a remote alarm and station service, and a thin client that calls it.
' Each client method hands its call to the channel that ClientBase opens, so every call is one
' request and reply over the wire. The result is the string the service returns, and nothing here
' parses it. A failed call throws a WCF exception instead of returning a value.
Option Strict On
Option Explicit On


Namespace AquaViewService
    
    ''' <summary>
    ''' ConfigurationName is the contract name that an endpoint in a configuration file would use to
    ''' match this interface.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="AquaViewService.IAquaViewWCF")>  _
    Public Interface IAquaViewWCF
        
        ''' <summary>
        ''' Action and ReplyAction must match the service's message actions exactly; if they differ,
        ''' the service cannot dispatch the call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAquaViewWCF/IsAlive", ReplyAction:="http://tempuri.org/IAquaViewWCF/IsAliveResponse")>  _
        Function IsAlive() As Boolean
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAquaViewWCF/GetActiveAlarms", ReplyAction:="http://tempuri.org/IAquaViewWCF/GetActiveAlarmsResponse")>  _
        Function GetActiveAlarms() As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAquaViewWCF/GetAlarmHistory", ReplyAction:="http://tempuri.org/IAquaViewWCF/GetAlarmHistoryResponse")>  _
        Function GetAlarmHistory(ByVal fromDate As Date) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IAquaViewWCF/GetStations", ReplyAction:="http://tempuri.org/IAquaViewWCF/GetStationsResponse")>  _
        Function GetStations() As String
    End Interface
    
    ''' <summary>
    ''' The client for IAquaViewWCF. AquaViewConnection builds it with its own binding and
    ''' address, so no configuration is read.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Partial Public Class AquaViewWCFClient
        Inherits System.ServiceModel.ClientBase(Of GaldeRia.SAM.Library.AquaViewService.IAquaViewWCF)
        Implements GaldeRia.SAM.Library.AquaViewService.IAquaViewWCF
        
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        Public Function IsAlive() As Boolean Implements GaldeRia.SAM.Library.AquaViewService.IAquaViewWCF.IsAlive
            ' The channel is opened from the binding and address on first use; once it faults,
            ' every later call throws until a new client is built.
            Return MyBase.Channel.IsAlive
        End Function
        
        Public Function GetActiveAlarms() As String Implements GaldeRia.SAM.Library.AquaViewService.IAquaViewWCF.GetActiveAlarms
            Return MyBase.Channel.GetActiveAlarms
        End Function
        
        Public Function GetAlarmHistory(ByVal fromDate As Date) As String Implements GaldeRia.SAM.Library.AquaViewService.IAquaViewWCF.GetAlarmHistory
            Return MyBase.Channel.GetAlarmHistory(fromDate)
        End Function
        
        Public Function GetStations() As String Implements GaldeRia.SAM.Library.AquaViewService.IAquaViewWCF.GetStations
            Return MyBase.Channel.GetStations
        End Function
    End Class
End Namespace
