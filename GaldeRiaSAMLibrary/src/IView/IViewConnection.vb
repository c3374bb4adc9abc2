' Connects to the remote station service for one customer prefix and wraps its stations, sensors,
' values and alarms in local objects. LoadByPrefix must succeed first, because it sets the prefix
' used by the parameterless calls and creates the object cache. GetObjects fills that cache on
' demand, and the objects in it call back through the Friend methods to fetch sensors, values and
' alarms. Most calls ask the service for one calendar day at a time, so a longer period means one
' call per day. LoadAllHistoricDataToLocalDB is separate: it takes the prefix of each customer and
' copies new alarms and values since each sensor's stored last date into a local database.
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions

Namespace IView

    Public Class IViewConnection

        ''' <summary>
        ''' Sent as the first argument of every service call.
        ''' </summary>
        Private _iViewKey As String = "YOUR_IVIEW_KEY"
        Private _prefix As String

        'The iViewService that is being referenced is the one that was added as a service reference
        Private iView As New iViewService.IiViewWCFServiceClient
        ''' <summary>
        ''' Created empty by LoadByPrefix and filled lazily by GetObjects. GetObject,
        ''' GetObjectsWithAlarm and the AlarmInfo constructor all read this same cache.
        ''' </summary>
        Private _objectInfoCollection As ObjectInfoDictionary
        Private _IsLoaded As Boolean

        ''' <summary>
        ''' The prefix is placed directly before the object id in the query value.
        ''' </summary>
        Private Const IViewUrl = "https://www.i-view.nl/Default.aspx?s={0}{1}"

        Public Function GetIViewUrl(ByVal objectId As String) As String
            Return String.Format(IViewUrl, _prefix, objectId)
        End Function

        Public ReadOnly Property IsLoaded() As Boolean
            Get
                Return _IsLoaded
            End Get
        End Property

        'Needs to be set as the first task to do, hence the return value
        Public Function LoadByPrefix(ByVal prefix As String, ByRef [error] As String) As Boolean
            ' Reset before the lookup, so a failed or unmatched call leaves the connection
            ' unloaded.
            _prefix = ""
            LoadByPrefix = False
            _IsLoaded = False

            Try
                'THe prefix was unkown in this form, retrieve a list of prefixes 
                'that are known to this customer. If the prefix that was provided
                'does not apply, raise and error! It is not possible to work with a list of prefixes
                'Refer to the Iview documentation to see if this a SW characterictic OR one that has to be accomodated
                Dim customers As iViewService.Customer() = iView.GetCustomers(_iViewKey)
                ' Matching ignores case, but the service's own spelling is stored; "abc" matches
                ' "ABC" and keeps "ABC". The first match wins and starts a new empty cache. With
                ' no match the result is False and [error] is left unchanged.
                For Each c As iViewService.Customer In customers
                    Dim d As iViewService.Customer = c
                    If d.CustomerPrefix.ToUpper = prefix.ToUpper Then
                        _prefix = c.CustomerPrefix
                        _objectInfoCollection = New ObjectInfoDictionary
                        _IsLoaded = True
                        Return True
                    End If
                Next
            Catch ex As Exception
                ' Only an exception fills [error]; the function still returns False.
                [error] = ex.Message
            End Try
        End Function

        Public Function GetAlarmsToDay() As List(Of AlarmInfo)
            ' Now is local time, and only its day, month and year are sent.
            Return GetAlarmsOn(Now)
        End Function

        ''' <summary>
        ''' Each AlarmInfo resolves its object and sensor through GetObject and GetSensor. Every
        ''' alarm therefore costs at least one GetSensors call and may trigger the first load of the
        ''' object cache.
        ''' </summary>
        Public Function GetAlarmsOn(ByVal alarmDate As DateTime) As List(Of AlarmInfo)
            Dim collAlarm As New List(Of AlarmInfo)
            Dim alarms = iView.GetAlarmsByCustomer(_iViewKey, _prefix, alarmDate.Day, alarmDate.Month, alarmDate.Year)
            For Each al In alarms
                collAlarm.Add(New AlarmInfo(Me, al))
            Next
            Return collAlarm
        End Function

        Public Function GetObjectsWithAlarm() As ObjectInfoDictionary
            Dim objectsInAlarm As New ObjectInfoDictionary

            ' Walks the cached objects. Objects in the result are the same instances as in the
            ' cache, so the sensors added here stay on the cached objects.
            For Each kvPair In GetObjects()
                Dim oi As ObjectInfo = kvPair.Value
                If oi.InAlarm Then
                    Dim stationSensors = iView.GetSensors(_iViewKey, _prefix, oi.Key)
                    'Add extra information that is only available in the object's sensors
                    For Each Sensor In stationSensors
                        If Sensor.IsAlarm Then
                            ' The AlarmSensorInfo constructor asks the service for the sensor's
                            ' current value. Only sensors whose value reports an alarm are kept,
                            ' and SensorDictionary.Add skips keys already present, so repeated
                            ' calls add no duplicates.
                            Dim ai As New AlarmSensorInfo(oi, Sensor)
                            'However, the sensor does not contain the information that is returned in a GetValues request
                            'This needs to be called extra an added to the object
                            If ai.InAlarm Then
                                oi.AlarmSensors.Add(ai)
                            End If
                        End If
                    Next
                    ' An object flagged as in alarm is returned even when none of its sensors
                    ' qualify.
                    objectsInAlarm.Add(oi)
                End If
            Next
            Return objectsInAlarm
        End Function


        Public Function GetObjects() As ObjectInfoDictionary
            Return GetObjects(False)
        End Function
        ''' <summary>
        ''' LoadByPrefix must have created the cache first. A refresh clears it, and an empty cache
        ''' is refilled. A prefix with no stations therefore queries the service on every call. When
        ''' reference numbers repeat, the first station is kept.
        ''' </summary>
        Public Function GetObjects(ByVal refresh As Boolean) As ObjectInfoDictionary
            If refresh Then _objectInfoCollection.Clear()
            If _objectInfoCollection.Count = 0 Then
                Dim stationPerPrefix = iView.GetStations(_iViewKey, _prefix)
                For Each Station In stationPerPrefix
                    Dim oi As New ObjectInfo(Station)
                    ' Must be set before any sensor is created, because SensorInfo copies this
                    ' reference in its constructor.
                    oi.iViewConnection = Me
                    _objectInfoCollection.Add(oi)
                Next
            End If
            Return _objectInfoCollection
        End Function

        Public Function GetObject(ByVal key As String) As ObjectInfo
            Dim collObjects As ObjectInfoDictionary = GetObjects()
            ' Returns Nothing for an unknown key. The first call may load the whole cache.
            If collObjects.ContainsKey(key) Then
                Return collObjects.Item(key)
            Else
                Return Nothing
            End If
        End Function

        Friend Function GetValue(ByRef oi As ObjectInfo, ByRef si As SensorInfo) As String
            Return iView.GetValue(_iViewKey, _prefix, oi.Key, si.Key)
        End Function

        Friend Function GetSensors(ByRef oi As ObjectInfo) As iViewService.Sensor()
            Return iView.GetSensors(_iViewKey, _prefix, oi.Key)
        End Function

        ''' <summary>
        ''' Picks the most specific wrapper: IsAlarm wins over HasLogs, and plain SensorInfo is the
        ''' fallback. No matching number gives Nothing. The subclass constructors call GetValue, so
        ''' one lookup can cost two service calls.
        ''' </summary>
        Friend Function GetSensor(ByRef oi As ObjectInfo, ByVal sensorKey As String) As SensorInfo
            GetSensor = Nothing
            Dim sensors = iView.GetSensors(_iViewKey, _prefix, oi.Key)
            For Each s In sensors
                If s.SensorNumber = sensorKey Then
                    If s.IsAlarm Then
                        GetSensor = New AlarmSensorInfo(oi, s)
                    ElseIf s.HasLogs Then
                        GetSensor = New ValueSensorInfo(oi, s)
                    Else
                        GetSensor = New SensorInfo(oi, s)
                    End If
                    Exit For
                End If
            Next
        End Function

        ''' <summary>
        ''' Makes one GetHistoricData call per calendar day, from Since's date through today
        ''' inclusive. For example, Since three days ago gives four calls. A repeated timestamp
        ''' makes ValueInfoCollection.Add throw.
        ''' </summary>
        Friend Function GetValuesSince(ByRef oi As ObjectInfo, ByRef si As SensorInfo, ByVal Since As DateTime) As ValueInfoCollection
            Dim vic As New ValueInfoCollection
            Dim selectedDate As DateTime = Since.Date
            Do While selectedDate <= Date.Today
                Dim vals = iView.GetHistoricData(_iViewKey, _prefix, oi.Key, si.Key, selectedDate.Day, selectedDate.Month, selectedDate.Year)
                For Each val As iViewService.HistoricData In vals
                    vic.Add(New ValueInfo(val))
                Next
                selectedDate = selectedDate.AddDays(1)
            Loop
            Return vic
        End Function

        ''' <summary>
        ''' Walks day by day in the same way as the values overload above, but each AlarmInfo is
        ''' built with the connection, so its object and sensor get resolved.
        ''' </summary>
        Friend Function GetAlarmsSince(ByRef oi As ObjectInfo, ByRef si As SensorInfo, ByVal Since As DateTime) As AlarmInfoCollection
            Dim alic As New AlarmInfoCollection
            Dim selectedDate As DateTime = Since.Date
            Dim alarm As AlarmInfo = Nothing
            Do While selectedDate <= Date.Today
                Dim als As iViewService.Alarm() = iView.GetAlarmsBySensor(_iViewKey, _prefix, oi.Key, si.Key, selectedDate.Day, selectedDate.Month, selectedDate.Year)
                For Each al In als
                    alarm = New AlarmInfo(Me, al)
                    alic.Add(alarm)
                Next
                selectedDate = selectedDate.AddDays(1)
            Loop

            Return alic
        End Function

        ''' <summary>
        ''' Used by the bulk import with an explicit prefix. Since keeps its time of day. Example:
        ''' Since at 14:30 two days ago gives calls for that day, yesterday and today. On the first
        ''' day only values after 14:30 are kept, and later days are taken whole. Till returns the
        ''' end of the covered period.
        ''' </summary>
        Friend Function GetValuesSince(ByVal prefix As String, ByVal StationID As String, ByVal SensorId As String, ByVal Since As DateTime, ByRef Till As DateTime) As ValueInfoCollection
            Dim vic As New ValueInfoCollection
            Dim selectedDate As DateTime = Since
            Till = Now.ToUniversalTime
            Dim myValueInfo As ValueInfo
            Do While selectedDate <= Till
                Dim vals = iView.GetHistoricData(_iViewKey, prefix, StationID, SensorId, selectedDate.Day, selectedDate.Month, selectedDate.Year)
                For Each val As iViewService.HistoricData In vals
                    myValueInfo = New ValueInfo(val)
                    'Because the day is already enotely downloaded only the ones above the last update should be taken
                    If myValueInfo.TimeStamp > selectedDate Then
                        vic.Add(myValueInfo)
                    End If
                Next
                ' After the first pass, selectedDate is the next midnight. Till is re-read each
                ' pass, so a run that crosses midnight also fetches the new day.
                selectedDate = selectedDate.Date.AddDays(1)
                Till = Now.ToUniversalTime
            Loop

            ' Returned as local time so the caller can store it as the next starting point; the
            ' caller converts it back with ToUniversalTime.
            Till = Till.ToLocalTime
            Return vic
        End Function

        ''' <summary>
        ''' Follows the same day walk as the values overload, but the service filters the first day
        ''' by hour, minute and second. The AlarmInfo is built without the connection, so its Object
        ''' and Sensor stay Nothing.
        ''' </summary>
        Friend Function GetAlarmsSince(ByVal prefix As String, ByVal StationID As String, ByVal SensorId As String, ByVal Since As DateTime, ByRef Till As DateTime) As AlarmInfoCollection
            Dim alic As New AlarmInfoCollection
            Dim selectedDate As DateTime = Since
            Dim alarm As AlarmInfo = Nothing
            Till = Now.ToUniversalTime
            Do While selectedDate <= Till 'Determine the current UTCNow. This needed to get everything within an interval
                Dim als = iView.GetAlarmsBySensorSince(_iViewKey, prefix, StationID, SensorId, selectedDate.Day, selectedDate.Month, selectedDate.Year, selectedDate.Hour, selectedDate.Minute, selectedDate.Second)
                For Each al In als

                    alarm = New AlarmInfo(al)
                    alic.Add(alarm)

                Next
                selectedDate = selectedDate.Date.AddDays(1)
                'Because the selection period can be resonbal long. UTCToday is expensive
                Till = Now.ToUniversalTime
            Loop
            Till = Till.ToLocalTime
            Return alic
        End Function

        ''' <summary>
        ''' The result carries the given oi and si instead of resolving them through the cache. A
        ''' year without alarms costs one call per day.
        ''' </summary>
        Friend Function GetCurrentAlarm(ByRef oi As ObjectInfo, ByRef si As SensorInfo) As AlarmInfo

            Dim currentTimeStamp As DateTime
            Dim found As Boolean
            Dim selectedDate As DateTime = Date.Today

            GetCurrentAlarm = Nothing
            ' Walks back from today one day at a time and stops after the first day that has
            ' alarms, or after a year without any (Nothing). On that day the latest timestamp wins,
            ' since currentTimeStamp starts at DateTime.MinValue.
            Do While Not found AndAlso selectedDate >= Date.Today.AddYears(-1)
                Dim als As iViewService.Alarm() = iView.GetAlarmsBySensor(_iViewKey, _prefix, oi.Key, si.Key, selectedDate.Day, selectedDate.Month, selectedDate.Year)
                For Each al In als
                    If al.TimeStamp > currentTimeStamp Then
                        currentTimeStamp = al.TimeStamp
                        GetCurrentAlarm = New AlarmInfo(oi, si, al)
                        found = True
                    End If
                Next
                selectedDate = selectedDate.AddDays(-1)
            Loop
        End Function

        Public Sub New()

        End Sub

        Public Sub LoadAllHistoricDataToLocalDB(ByVal pathSW As String)
            ' Clears the loaded prefix, so LoadByPrefix is needed again before the object methods
            ' are used. This routine passes each customer's prefix explicitly instead.
            _prefix = ""
            _IsLoaded = False
            Console.WriteLine("Verbinden met " & pathSW)
            Dim sensorTable As DataTable = Nothing, adminTable As DataTable = Nothing
            Dim till As DateTime
            Dim alarm As AlarmInfo
            Dim sensorValue As ValueInfo
            Dim sql As SQLBuilder
            Dim record As SWRecord
            Dim swConnection As New ConnectTo(pathSW, 2, 1)

            If swConnection IsNot Nothing Then
                Console.WriteLine("Verbonden met " & pathSW)
                Console.WriteLine("Ophalen IView Customers")
                For Each customer As iViewService.Customer In iView.GetCustomers(_iViewKey)
                    ' Looks up the admin numbers whose prefix setting equals the customer prefix.
                    ' Single quotes are doubled so the prefix stays inside the SQL string literal.
                    If swConnection.GetDataDD(adminTable, String.Format("SELECT FLD_AD FROM TBU016 WHERE FLD_ID = 'IVIEWPREFIX' AND FLD_OM = '{0}'", customer.CustomerPrefix.ToUpper.Replace("'", "''")), False, "") Then
                        Console.WriteLine("Gemeente(s) gevonden met prefix " & customer.CustomerPrefix.ToUpper)
                        For Each adminRow As DataRow In adminTable.Rows
                            ' Each matching admin is opened in turn, and the queries below run
                            ' against it.
                            swConnection.OpenAdmin(CInt(adminRow("FLD_AD")))

                            ' When a sensor has no stored last date, ISNULL falls back to GETDATE,
                            ' so only data from now on is fetched for it.
                            If swConnection.GetDataDB(sensorTable, "SELECT *, ISNULL(TBU020.FLU010, GETDATE()) AS LASTDATE FROM TBU020 WHERE TBU020.FLU006 = '2'", "TBU020", "") Then
                                For Each alarmRow As DataRow In sensorTable.Rows
                                    Console.WriteLine("Ophalen sensoralarmen voor: " & alarmRow("FLU002") & " " & alarmRow("FLU003") & " " & DirectCast(alarmRow("LASTDATE"), DateTime).ToString)
                                    ' LASTDATE is local and is converted to UTC for the service.
                                    ' till receives the end of the covered period.
                                    For Each kvPair In GetAlarmsSince(customer.CustomerPrefix.ToUpper, CStr(alarmRow("FLU002")), CStr(alarmRow("FLU003")), DirectCast(alarmRow("LASTDATE"), DateTime).ToUniversalTime, till)
                                        alarm = kvPair.Value
                                        Console.WriteLine(String.Format("Alarm op {0:yyyy-MM-dd hh:mm:ss} gevonden voor sensor {1}", alarm.TimeStamp.ToLocalTime, alarmRow("KEYID").ToString))
                                        record = swConnection.GetRecord("TBU023", "")
                                        record.Add()
                                        record.PutField("FLU001", alarmRow("KEYID"))
                                        record.PutField("FLU002", alarm.TimeStamp.ToLocalTime)
                                        ' Precedence is InActive, then Confirmed, then Forwarded.
                                        ' An alarm with several flags set gets the first one.
                                        If alarm.InActive Then
                                            record.PutField("FLU003", 4)
                                        ElseIf alarm.Confirmed Then
                                            record.PutField("FLU003", 3)
                                        ElseIf alarm.Forwarded Then
                                            record.PutField("FLU003", 2)
                                        Else
                                            record.PutField("FLU003", 1)
                                        End If
                                        record.Save("")
                                    Next
                                    ' FLU010 is written only after all of the row's alarms are
                                    ' saved, so the stored start point moves forward once per
                                    ' sensor.
                                    record = swConnection.GetRecord("TBU020", "")
                                    record.Load(alarmRow("KEYID"))
                                    record.PutField("FLU010", till)
                                    record.Save("")
                                Next
                            End If

                            ' Same flow for the other sensor rows, but values are inserted through
                            ' SQLBuilder instead of a record object.
                            If swConnection.GetDataDB(sensorTable, "SELECT *, ISNULL(TBU020.FLU010, GETDATE()) AS LASTDATE FROM TBU020 WHERE TBU020.FLU006 = '3'", "TBU020", "") Then
                                For Each valueRow As DataRow In sensorTable.Rows
                                    Console.WriteLine("Ophalen sensorwaarden voor: " & valueRow("FLU002") & " " & valueRow("FLU003") & " " & DirectCast(valueRow("LASTDATE"), DateTime).ToString)
                                    For Each kvPair In GetValuesSince(customer.CustomerPrefix.ToUpper, CStr(valueRow("FLU002")), CStr(valueRow("FLU003")), DirectCast(valueRow("LASTDATE"), DateTime).ToUniversalTime, till)
                                        sensorValue = kvPair.Value
                                        Console.WriteLine(String.Format("Waarde {2} op {0:yyyy-MM-dd hh:mm:ss} gevonden voor sensor {1}", sensorValue.TimeStamp.ToLocalTime, valueRow("KEYID").ToString, sensorValue.Value))
                                        sql = New SQLBuilder
                                        sql.SQLType = CType(3, SQLBuilder.SQLTypes)
                                        sql.Table = "TBU023"
                                        sql.AddFieldValue("FLD_AD", adminRow("FLD_AD"))
                                        sql.AddFieldValue("FLU001", valueRow("KEYID"))
                                        sql.AddFieldValue("FLU002", sensorValue.TimeStamp.ToLocalTime)
                                        ' Example: "2:15" becomes 2*60+15 = 135. "1:02:03" uses
                                        ' only the first and last tokens, giving 63. Values
                                        ' without a colon are stored as returned.
                                        If sensorValue.Value.Contains(":") Then
                                            sql.AddFieldValue("FLU003", CLng(sensorValue.Value.GetFirstToken(":"c).ToInteger * 60 + sensorValue.Value.GetLastToken(":"c).ToInteger))
                                        Else
                                            sql.AddFieldValue("FLU003", sensorValue.Value)
                                        End If
                                        swConnection.ExecuteDB(sql.SQL, False)
                                    Next
                                    ' Advances the sensor's last date to till, just as for alarms.
                                    record = swConnection.GetRecord("TBU020", "")
                                    record.Load(valueRow("KEYID"))
                                    record.PutField("FLU010", till)
                                    record.Save("")
                                Next
                            End If
                        Next
                    End If
                Next
            Else
                Console.WriteLine("Niet verbonden!")
            End If
        End Sub

    End Class

End Namespace
