' Declares the client-side contract for a remote WCF service. The service exposes customers, their
' stations, the sensors on each station, sensor values, historic data and alarms. Callers narrow
' each request down the same chain: a customer prefix, then a station reference number, then a
' sensor number. Read operations take a key, and the two write operations take a writeKey instead.
' Dates travel as separate day, month and year integers, and the "Since" alarm variants add hours,
' minutes and seconds.
Namespace iViewService
    
    ''' <summary>
    ''' Namespace fixes the XML namespace of every message, so it must match the service.
    ''' ConfigurationName is the string a client endpoint's contract setting in configuration must
    ''' use. Renaming the interface therefore leaves configuration working, but editing this string
    ''' requires matching configuration changes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://wcf.i-view.nl/V1", ConfigurationName:="iViewService.IiViewWCFService")>  _
    Public Interface IiViewWCFService
        
        ''' <summary>
        ''' Each Action and ReplyAction pair is the SOAP action the service expects on the request
        ''' and returns on the reply. Renaming the VB method does not change the wire name, but
        ''' editing these strings breaks the match with the service.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://wcf.i-view.nl/V1/IiViewWCFService/GetCustomer", ReplyAction:="http://wcf.i-view.nl/V1/IiViewWCFService/GetCustomerResponse")>  _
        Function GetCustomer(ByVal key As String, ByVal customerPrefix As String) As Customer
        
        ''' <summary>
        ''' Takes only the key, with no customer prefix, so the set of customers returned depends on
        ''' the key alone.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://wcf.i-view.nl/V1/IiViewWCFService/GetCustomers", ReplyAction:="http://wcf.i-view.nl/V1/IiViewWCFService/GetCustomersResponse")>  _
        Function GetCustomers(ByVal key As String) As Customer()
        
        ''' <summary>
        ''' Identifies a single station by customer prefix plus station reference number. The
        ''' reference number alone is not passed as the whole identity.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://wcf.i-view.nl/V1/IiViewWCFService/GetStation", ReplyAction:="http://wcf.i-view.nl/V1/IiViewWCFService/GetStationResponse")>  _
        Function GetStation(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String) As Station
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://wcf.i-view.nl/V1/IiViewWCFService/GetStations", ReplyAction:="http://wcf.i-view.nl/V1/IiViewWCFService/GetStationsResponse")>  _
        Function GetStations(ByVal key As String, ByVal customerPrefix As String) As Station()
        
        ''' <summary>
        ''' A sensor needs all three levels of the hierarchy: customer prefix, station reference
        ''' number and sensor number, each sent as a string.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://wcf.i-view.nl/V1/IiViewWCFService/GetSensor", ReplyAction:="http://wcf.i-view.nl/V1/IiViewWCFService/GetSensorResponse")>  _
        Function GetSensor(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String) As Sensor
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://wcf.i-view.nl/V1/IiViewWCFService/GetSensors", ReplyAction:="http://wcf.i-view.nl/V1/IiViewWCFService/GetSensorsResponse")>  _
        Function GetSensors(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String) As Sensor()
        
        ''' <summary>
        ''' Returns the sensor's value as a String rather than a typed number or Boolean, so callers
        ''' must parse it themselves.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://wcf.i-view.nl/V1/IiViewWCFService/GetValue", ReplyAction:="http://wcf.i-view.nl/V1/IiViewWCFService/GetValueResponse")>  _
        Function GetValue(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String) As String
        
        ''' <summary>
        ''' The date is split into three Integer parameters rather than a DateTime. Callers must
        ''' decompose a date themselves, for example 5 March 2024 becomes day 5, month 3, year 2024.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://wcf.i-view.nl/V1/IiViewWCFService/GetHistoricData", ReplyAction:="http://wcf.i-view.nl/V1/IiViewWCFService/GetHistoricDataResponse")>  _
        Function GetHistoricData(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer) As HistoricData()
        
        ''' <summary>
        ''' The three GetAlarmsBy operations differ only in how far down the hierarchy they filter:
        ''' customer, station or sensor. Each takes the same day, month and year triple as
        ''' GetHistoricData.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://wcf.i-view.nl/V1/IiViewWCFService/GetAlarmsByCustomer", ReplyAction:="http://wcf.i-view.nl/V1/IiViewWCFService/GetAlarmsByCustomerResponse")>  _
        Function GetAlarmsByCustomer(ByVal key As String, ByVal customerPrefix As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer) As Alarm()
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://wcf.i-view.nl/V1/IiViewWCFService/GetAlarmsByStation", ReplyAction:="http://wcf.i-view.nl/V1/IiViewWCFService/GetAlarmsByStationResponse")>  _
        Function GetAlarmsByStation(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer) As Alarm()
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://wcf.i-view.nl/V1/IiViewWCFService/GetAlarmsBySensor", ReplyAction:="http://wcf.i-view.nl/V1/IiViewWCFService/GetAlarmsBySensorResponse")>  _
        Function GetAlarmsBySensor(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer) As Alarm()
        
        ''' <summary>
        ''' Adds a time of day through hours, minutes and seconds after the date. A call for
        ''' 14:05:30 on 1 June 2024 passes 1, 6, 2024, 14, 5, 30 in that order.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://wcf.i-view.nl/V1/IiViewWCFService/GetAlarmsByCustomerSince", ReplyAction:="http://wcf.i-view.nl/V1/IiViewWCFService/GetAlarmsByCustomerSinceResponse")>  _
        Function GetAlarmsByCustomerSince(ByVal key As String, ByVal customerPrefix As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer, ByVal hours As Integer, ByVal minutes As Integer, ByVal seconds As Integer) As Alarm()
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://wcf.i-view.nl/V1/IiViewWCFService/GetAlarmsByStationSince", ReplyAction:="http://wcf.i-view.nl/V1/IiViewWCFService/GetAlarmsByStationSinceResponse")>  _
        Function GetAlarmsByStationSince(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer, ByVal hours As Integer, ByVal minutes As Integer, ByVal seconds As Integer) As Alarm()
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://wcf.i-view.nl/V1/IiViewWCFService/GetAlarmsBySensorSince", ReplyAction:="http://wcf.i-view.nl/V1/IiViewWCFService/GetAlarmsBySensorSinceResponse")>  _
        Function GetAlarmsBySensorSince(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer, ByVal hours As Integer, ByVal minutes As Integer, ByVal seconds As Integer) As Alarm()
        
        ''' <summary>
        ''' Uses writeKey instead of key, and the value is a Boolean for a digital sensor. The
        ''' Boolean return is the service's reply to the write.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://wcf.i-view.nl/V1/IiViewWCFService/SetDigitalSensorValue", ReplyAction:="http://wcf.i-view.nl/V1/IiViewWCFService/SetDigitalSensorValueResponse")>  _
        Function SetDigitalSensorValue(ByVal writeKey As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String, ByVal value As Boolean) As Boolean
        
        ''' <summary>
        ''' Mirrors SetDigitalSensorValue with a Double value for analogue sensors. It addresses the
        ''' sensor through the same customer, station and sensor chain and returns a Boolean.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://wcf.i-view.nl/V1/IiViewWCFService/SetAnalogueSensorValue", ReplyAction:="http://wcf.i-view.nl/V1/IiViewWCFService/SetAnalogueSensorValueResponse")>  _
        Function SetAnalogueSensorValue(ByVal writeKey As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String, ByVal value As Double) As Boolean
    End Interface
    
End Namespace
