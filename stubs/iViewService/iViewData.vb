' Stand-in for the iView telemetry WCF service: the operations of IiViewWCFService that the program
' calls, answered from the XML data file the tester writes, read again on every call:
' <iview>
'   <customer prefix="AB">
'     <station referenceNumber="123" name="Gemaal 1" online="true" inAlarm="true" connectionStatus="OK" gps="52.1,5.3" lastData="2024-05-01T12:00:00Z">
'       <sensor number="1" text="Hoogwater" unit="" isAlarm="true" hasLogs="false" value="Ja">
'         <alarm time="2024-05-01T10:00:00Z" priority="1" active="true" confirmed="false" forwarded="false" inactive="false"/>
'       </sensor>
'       <sensor number="2" text="Niveau" unit="m" isAlarm="false" hasLogs="true" value="1.25">
'         <value time="2024-05-01T10:00:00Z">1.20</value>
'       </sensor>
'     </station>
'   </customer>
' </iview>
' Times are UTC. Any key is accepted; an unknown prefix, station or sensor gives empty answers.
Public Class iViewData
    Implements IiViewWCFService

    Public Shared DataFile As String

    Public Shared Function Start(ByVal port As Integer, ByVal dataFile As String) As ServiceHost
        iViewData.DataFile = dataFile
        Dim host As New ServiceHost(GetType(iViewData), New Uri(String.Format("http://127.0.0.1:{0}/iView", port)))
        host.AddServiceEndpoint(GetType(IiViewWCFService), New BasicHttpBinding, "")
        host.Open()
        Return host
    End Function

    Private Shared Function Stations(ByVal prefix As String) As IEnumerable(Of XElement)
        Return XDocument.Load(DataFile).Root.Elements("customer").Where(Function(c) String.Equals(c.@prefix, prefix, StringComparison.OrdinalIgnoreCase)).Elements("station")
    End Function

    Private Shared Function Sensors(ByVal prefix As String, ByVal station As String) As IEnumerable(Of XElement)
        Return Stations(prefix).Where(Function(s) s.@referenceNumber = station).Elements("sensor")
    End Function

    Private Shared Function Sensor(ByVal prefix As String, ByVal station As String, ByVal number As String) As IEnumerable(Of XElement)
        Return Sensors(prefix, station).Where(Function(s) s.@number = number)
    End Function

    Private Shared Function Time(ByVal e As XElement, ByVal name As String) As Date
        Return If(e.Attribute(name) Is Nothing, Date.MinValue, XmlConvert.ToDateTime(e.Attribute(name).Value, XmlDateTimeSerializationMode.Utc))
    End Function

    Private Shared Function OnDay(ByVal e As XElement, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer) As Boolean
        Return Time(e, "time").Date = New Date(year, month, day)
    End Function

    Private Shared Function Flag(ByVal e As XElement, ByVal name As String) As Boolean
        Return e.Attribute(name) IsNot Nothing AndAlso XmlConvert.ToBoolean(e.Attribute(name).Value)
    End Function

    Private Shared Function Alarms(ByVal sensors As IEnumerable(Of XElement), ByVal keep As Func(Of XElement, Boolean)) As Alarm()
        Return (From s In sensors From a In s.Elements("alarm") Where keep(a)
                Select New Alarm With {.TimeStamp = Time(a, "time"), .AlarmPriority = CByte(a.@priority), .IsAcive = Flag(a, "active"),
                    .IsConfirmed = Flag(a, "confirmed"), .IsForwarded = Flag(a, "forwarded"), .IsInactive = Flag(a, "inactive"),
                    .SensorNumber = s.@number, .StationReferenceNumber = s.Parent.@referenceNumber}).ToArray
    End Function

    Public Function GetCustomers(ByVal key As String) As Customer() Implements IiViewWCFService.GetCustomers
        Return XDocument.Load(DataFile).Root.Elements("customer").Select(Function(c) New Customer With {.CustomerPrefix = c.@prefix}).ToArray
    End Function

    Public Function GetStations(ByVal key As String, ByVal customerPrefix As String) As Station() Implements IiViewWCFService.GetStations
        Return Stations(customerPrefix).Select(Function(s) New Station With {.ReferenceNumber = s.@referenceNumber, .StationName = s.@name,
            .Online = Flag(s, "online"), .OsInAlarm = Flag(s, "inAlarm"), .ConnectionStatus = s.@connectionStatus, .GpsCoordinates = s.@gps,
            .LastData = Time(s, "lastData")}).ToArray
    End Function

    Public Function GetSensors(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String) As Sensor() Implements IiViewWCFService.GetSensors
        Return Sensors(customerPrefix, stationReferenceNumber).Select(Function(s) New Sensor With {.SensorNumber = s.@number, .SensorText = s.@text,
            .Unit = s.@unit, .IsAlarm = Flag(s, "isAlarm"), .HasLogs = Flag(s, "hasLogs")}).ToArray
    End Function

    Public Function GetValue(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String) As String Implements IiViewWCFService.GetValue
        Return Sensor(customerPrefix, stationReferenceNumber, sensorNumber).Select(Function(s) s.@value).FirstOrDefault
    End Function

    Public Function GetHistoricData(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer) As HistoricData() Implements IiViewWCFService.GetHistoricData
        Return Sensor(customerPrefix, stationReferenceNumber, sensorNumber).Elements("value").Where(Function(v) OnDay(v, day, month, year)).
            Select(Function(v) New HistoricData With {.TimeStamp = Time(v, "time"), .Value = v.Value}).ToArray
    End Function

    Public Function GetAlarmsByCustomer(ByVal key As String, ByVal customerPrefix As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer) As Alarm() Implements IiViewWCFService.GetAlarmsByCustomer
        Return Alarms(Stations(customerPrefix).Elements("sensor"), Function(a) OnDay(a, day, month, year))
    End Function

    Public Function GetAlarmsBySensor(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer) As Alarm() Implements IiViewWCFService.GetAlarmsBySensor
        Return Alarms(Sensor(customerPrefix, stationReferenceNumber, sensorNumber), Function(a) OnDay(a, day, month, year))
    End Function

    ''' <summary>
    ''' The alarms of that day from the given time of day on.
    ''' </summary>
    Public Function GetAlarmsBySensorSince(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer, ByVal hours As Integer, ByVal minutes As Integer, ByVal seconds As Integer) As Alarm() Implements IiViewWCFService.GetAlarmsBySensorSince
        Dim since As New Date(year, month, day, hours, minutes, seconds)
        Return Alarms(Sensor(customerPrefix, stationReferenceNumber, sensorNumber), Function(a) OnDay(a, day, month, year) AndAlso Time(a, "time") >= since)
    End Function

    ' Not called by the program.
    Public Function GetCustomer(ByVal key As String, ByVal customerPrefix As String) As Customer Implements IiViewWCFService.GetCustomer
        Throw New NotSupportedException
    End Function

    Public Function GetStation(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String) As Station Implements IiViewWCFService.GetStation
        Throw New NotSupportedException
    End Function

    Public Function GetSensor(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String) As Sensor Implements IiViewWCFService.GetSensor
        Throw New NotSupportedException
    End Function

    Public Function GetAlarmsByStation(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer) As Alarm() Implements IiViewWCFService.GetAlarmsByStation
        Throw New NotSupportedException
    End Function

    Public Function GetAlarmsByCustomerSince(ByVal key As String, ByVal customerPrefix As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer, ByVal hours As Integer, ByVal minutes As Integer, ByVal seconds As Integer) As Alarm() Implements IiViewWCFService.GetAlarmsByCustomerSince
        Throw New NotSupportedException
    End Function

    Public Function GetAlarmsByStationSince(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer, ByVal hours As Integer, ByVal minutes As Integer, ByVal seconds As Integer) As Alarm() Implements IiViewWCFService.GetAlarmsByStationSince
        Throw New NotSupportedException
    End Function

    Public Function SetDigitalSensorValue(ByVal writeKey As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String, ByVal value As Boolean) As Boolean Implements IiViewWCFService.SetDigitalSensorValue
        Throw New NotSupportedException
    End Function

    Public Function SetAnalogueSensorValue(ByVal writeKey As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String, ByVal value As Double) As Boolean Implements IiViewWCFService.SetAnalogueSensorValue
        Throw New NotSupportedException
    End Function

End Class
