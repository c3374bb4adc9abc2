' Local models for stations, sensors, values and alarms returned by IViewConnection. Each
' ObjectInfo wraps one station and keeps a back-reference to the connection; its sensors copy that
' reference and use it to fetch live values and history. Sensors are split into alarm and value
' kinds, and each kind calls the service for its current value when constructed. Dictionary
' subclasses give key-based Add overloads: objects and sensors ignore duplicate keys, while value
' and alarm collections are keyed by timestamp.
Namespace IView

    Public Class ObjectInfoDictionary
        Inherits Dictionary(Of String, ObjectInfo)

        Public Overloads Sub Add(ByVal oi As ObjectInfo)
            ' A duplicate key is silently ignored, and the first object added stays.
            If Not Me.ContainsKey(oi.Key) Then MyBase.Add(oi.Key, oi)
        End Sub

    End Class

    Public Class ObjectInfo

        Private _Key As String
        Private _Description As String
        Private _InAlarm As Boolean
        Private _Online As Boolean
        Private _GPSCoordinates As String
        Private _Status As String
        Private _ReceivedData As Date
        ''' <summary>
        ''' Set by IViewConnection.GetObjects. LoadSensors, GetSensor and sensor construction all
        ''' need it.
        ''' </summary>
        Private _iViewConnection As IViewConnection
        ''' <summary>
        ''' Filled by LoadSensors or by IViewConnection.GetObjectsWithAlarm.
        ''' </summary>
        Private _AlarmSensors As SensorDictionary
        Private _ValueSensors As SensorDictionary


        Public Property iViewConnection() As IViewConnection
            Get
                Return _iViewConnection
            End Get
            Set(ByVal value As IViewConnection)

                _iViewConnection = value
            End Set

        End Property
        Public Property AlarmSensors() As SensorDictionary
            Get
                Return _AlarmSensors
            End Get
            Set(ByVal value As SensorDictionary)
                _AlarmSensors = value
            End Set
        End Property
        Public Property ValueSensors() As SensorDictionary
            Get
                Return _ValueSensors
            End Get
            Set(ByVal value As SensorDictionary)
                _ValueSensors = value
            End Set
        End Property
        Public ReadOnly Property Key() As String
            Get
                Return _Key
            End Get
        End Property

        Public ReadOnly Property Description() As String
            Get
                Return _Description
            End Get
        End Property

        Public ReadOnly Property InAlarm() As Boolean
            Get
                Return _InAlarm
            End Get
        End Property


        Friend Sub New(ByRef iViewStation As iViewService.Station)
            LoadData(iViewStation)
        End Sub

        ''' <summary>
        ''' Both sensor dictionaries start empty on every load.
        ''' </summary>
        Private Sub LoadData(ByRef iViewStation As iViewService.Station)
            _Key = iViewStation.ReferenceNumber
            _Description = iViewStation.StationName
            _GPSCoordinates = iViewStation.GpsCoordinates
            _InAlarm = iViewStation.OsInAlarm
            _Online = iViewStation.Online
            _Status = iViewStation.ConnectionStatus
            _ReceivedData = iViewStation.LastData
            ValueSensors = New SensorDictionary
            AlarmSensors = New SensorDictionary
        End Sub

        'Alleen nodig wanneer dit object nog niet eerder geladen is
        Public Sub LoadSensors()
            LoadSensors(False)
        End Sub

        ''' <summary>
        ''' A refresh clears both dictionaries. The service is queried again whenever either one is
        ''' empty, so an object with sensors of only one kind queries on every call, and sensors
        ''' already present are skipped by Add. Each newly built sensor costs a GetValue call.
        ''' </summary>
        Public Sub LoadSensors(ByVal refresh As Boolean)
            Dim loadAlarmSensors As Boolean = True
            If refresh Then ValueSensors.Clear()
            If refresh Then AlarmSensors.Clear()
            If AlarmSensors.Count = 0 Or ValueSensors.Count = 0 Then
                For Each iViewSensor In iViewConnection.GetSensors(Me)
                    ' loadAlarmSensors is always True, so alarm sensors go to AlarmSensors and
                    ' every other sensor goes to ValueSensors, including ones without logs.
                    If loadAlarmSensors = iViewSensor.IsAlarm Then
                        AlarmSensors.Add(New AlarmSensorInfo(Me, iViewSensor))
                    Else
                        ValueSensors.Add(New ValueSensorInfo(Me, iViewSensor))
                    End If
                Next
            End If
        End Sub

        Public Function GetSensor(ByVal sensorKey As String) As SensorInfo
            ' Performs a fresh service lookup each time instead of reading the dictionaries.
            Return iViewConnection.GetSensor(Me, sensorKey)
        End Function

    End Class

    Public Class SensorDictionary
        Inherits Dictionary(Of String, SensorInfo)

        ''' <summary>
        ''' Returns the added instance, or Nothing when the key already exists; the existing sensor
        ''' is kept.
        ''' </summary>
        Public Overloads Function Add(ByVal si As SensorInfo) As SensorInfo
            If Not Me.ContainsKey(si.Key) Then
                MyBase.Add(si.Key, si)
                Return si
            Else
                Return Nothing
            End If
        End Function

    End Class

    Public Class SensorInfo

        Private _Key As String
        Private _Description As String
        Private _ObjectInfo As ObjectInfo
        Private _IViewConnection As IViewConnection

        Public ReadOnly Property Key() As String
            Get
                Return _Key
            End Get
        End Property
        Public ReadOnly Property Description() As String
            Get
                Return _Description
            End Get
        End Property
        Friend Property ObjectInfo() As ObjectInfo
            Get
                Return _ObjectInfo
            End Get
            Set(ByVal value As ObjectInfo)
                _ObjectInfo = value
            End Set
        End Property
        Friend Property IViewConnection() As IViewConnection
            Get
                Return _IViewConnection
            End Get
            Set(ByVal value As IViewConnection)

                _IViewConnection = value
            End Set
        End Property

        ''' <summary>
        ''' Copies the object's connection at construction time, so the object's connection must be
        ''' set first.
        ''' </summary>
        Friend Sub New(ByRef oi As ObjectInfo, ByRef iViewSensor As iViewService.Sensor)
            _ObjectInfo = oi
            _IViewConnection = oi.iViewConnection
            _Key = iViewSensor.SensorNumber
            _Description = iViewSensor.SensorText
        End Sub
    End Class

    Public Class AlarmSensorInfo
        Inherits SensorInfo

        Private _inAlarm As Boolean
        Private _alarmTimeStamp As DateTime
        Private _alarmInfo As AlarmInfo

        Public AlarmsCollection As AlarmInfoCollection
        Private _valuesSince As DateTime
        'Since the calls to this sensor could be expensive.
        'The time in UTC can be set to retieve only the values after this time
        Public ReadOnly Property ValuesSince() As DateTime
            Get
                Return _valuesSince
            End Get
        End Property
        Public ReadOnly Property TimeStamp() As DateTime
            Get
                Return _alarmTimeStamp
            End Get
        End Property

        'Only availabel by Query
        Public ReadOnly Property InAlarm() As Boolean
            Get
                Return _inAlarm
            End Get
        End Property

        'Only there when the sensor was included in the questioned results
        Friend Sub New(ByRef oi As ObjectInfo, ByRef iViewSensor As iViewService.Sensor)
            MyBase.New(oi, iViewSensor)
            ' The sensor counts as in alarm only when its current value equals "Ja" exactly; any
            ' other value leaves it False.
            If IViewConnection.GetValue(oi, Me) = "Ja" Then
                _inAlarm = True
            End If
        End Sub

        ''' <summary>
        ''' Queries with Since converted to UTC, while ValuesSince keeps the value as it was passed.
        ''' Each call replaces the collection.
        ''' </summary>
        Public Sub LoadAlarmsSince(ByVal Since As DateTime)
            AlarmsCollection = IViewConnection.GetAlarmsSince(ObjectInfo, Me, Since.ToUniversalTime)
            _valuesSince = Since
        End Sub

    End Class

    Public Class AlarmInfo
        Private _active As Boolean
        Private _confirmed As Boolean
        Private _forwarded As Boolean
        Private _inActive As Boolean
        Private _priority As Byte
        Private _timeStamp As Date

        Private _sensor As SensorInfo
        Private _object As ObjectInfo
        Public ReadOnly Property Sensor() As SensorInfo
            Get
                Return _sensor
            End Get
        End Property
        Public ReadOnly Property [Object]() As ObjectInfo
            Get
                Return _object
            End Get
        End Property
        Public ReadOnly Property Active() As Boolean
            Get
                Return _active
            End Get
        End Property

        Public ReadOnly Property Confirmed() As Boolean
            Get
                Return _confirmed
            End Get
        End Property

        Public ReadOnly Property Forwarded() As Boolean
            Get
                Return _forwarded
            End Get
        End Property

        Public ReadOnly Property InActive() As Boolean
            Get
                Return _inActive
            End Get
        End Property

        Public ReadOnly Property Priority() As Byte
            Get
                Return _priority
            End Get
        End Property

        Public ReadOnly Property TimeStamp() As Date
            Get
                Return _timeStamp
            End Get
        End Property

        ''' <summary>
        ''' Used by the bulk import: Object and Sensor stay Nothing.
        ''' </summary>
        Public Sub New(ByRef alarm As iViewService.Alarm)
            _timeStamp = alarm.TimeStamp
            _active = alarm.IsAcive
            _inActive = alarm.IsInactive
            _forwarded = alarm.IsForwarded
            _confirmed = alarm.IsConfirmed
            _priority = alarm.AlarmPriority
        End Sub

        Public Sub New(ByRef iViewConnection As IViewConnection, ByRef alarm As iViewService.Alarm)
            _timeStamp = alarm.TimeStamp
            _active = alarm.IsAcive
            _inActive = alarm.IsInactive
            _forwarded = alarm.IsForwarded
            _confirmed = alarm.IsConfirmed
            _priority = alarm.AlarmPriority

            ' Resolved through the connection's cache. This can load the cache and always costs a
            ' GetSensors call.
            _object = iViewConnection.GetObject(alarm.StationReferenceNumber)
            _sensor = iViewConnection.GetSensor(_object, alarm.SensorNumber)
        End Sub

        Public Sub New(ByRef oi As ObjectInfo, ByRef si As SensorInfo, ByRef alarm As iViewService.Alarm)
            _timeStamp = alarm.TimeStamp
            _active = alarm.IsAcive
            _inActive = alarm.IsInactive
            _forwarded = alarm.IsForwarded
            _confirmed = alarm.IsConfirmed
            _priority = alarm.AlarmPriority

            _object = oi
            _sensor = si
        End Sub

    End Class

    Public Class ValueSensorInfo
        Inherits SensorInfo

        Private _unit As String
        Private _currentValue As String
        Private _currentValueInfo As ValueInfo

        Public ValuesCollection As ValueInfoCollection
        Private _valuesSince As DateTime
        'Since the calls to this sensor could be expensive.
        'Hereth time in UTC can be set to retieve only the values after this time
        Public ReadOnly Property ValuesSince() As DateTime
            Get
                Return _valuesSince
            End Get
        End Property

        Public ReadOnly Property Unit() As String
            Get
                Return _unit
            End Get
        End Property

        Public ReadOnly Property CurrentValue() As String
            Get
                Return _currentValue
            End Get
        End Property

        'Only there when the sensor was included in the questioned results
        Friend Sub New(ByRef oi As ObjectInfo, ByRef iViewSensor As iViewService.Sensor)
            MyBase.New(oi, iViewSensor)
            _unit = iViewSensor.Unit
            ' Fetched once at construction and never refreshed afterwards.
            _currentValue = IViewConnection.GetValue(oi, Me)
            _currentValueInfo = New ValueInfo(_currentValue)
        End Sub

        ''' <summary>
        ''' Works like LoadAlarmsSince: the query uses UTC, and the collection is replaced.
        ''' </summary>
        Public Sub LoadValuesSince(ByVal Since As DateTime)
            ValuesCollection = IViewConnection.GetValuesSince(ObjectInfo, Me, Since.ToUniversalTime)
            _valuesSince = Since
        End Sub

    End Class

    Public Class ValueInfoCollection
        Inherits Dictionary(Of Date, ValueInfo)
        Public Overloads Sub Add(ByRef vi As ValueInfo)
            ' Keyed by timestamp; Dictionary.Add throws ArgumentException when two items share a
            ' timestamp.
            MyBase.Add(vi.TimeStamp, vi)
        End Sub
    End Class

    Public Class AlarmInfoCollection
        Inherits Dictionary(Of Date, AlarmInfo)
        Public Overloads Sub Add(ByRef ai As AlarmInfo)
            ' Two alarms with the same timestamp make Dictionary.Add throw, which stops the fill
            ' that is adding them.
            MyBase.Add(ai.TimeStamp, ai)
        End Sub
    End Class

End Namespace
