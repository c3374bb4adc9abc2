' Connects to a WCF service with username credentials, fetches stations and alarms as XML, and
' copies them into local database tables. Load builds the secured client and must succeed before
' GetObjects, GetCurrentAlarms or GetAlarmsSince are called, because those methods use the client
' field it sets. Each fetch method parses the returned XML into ObjectInfo or AlarmInfo instances
' and collects them in the matching dictionary subclass. The shared LoadAllHistoricDataToLocalDB
' runs the whole flow for each configured account: it upserts objects into TBU029 first, then
' alarms newer than the latest stored one into TBU030, linked to their object rows.
Imports System.ServiceModel
Imports System.Xml
Imports System.Data
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library.Extensions

Namespace AquaView
''' <summary>
''' Holds one service client per instance; create a new instance for each account, as
''' LoadAllHistoricDataToLocalDB does.
''' </summary>
Public Class AquaViewConnection

    ''' <summary>
    ''' Set only by Load; stays Nothing until Load is called, and the Get methods dereference it
    ''' without a null check.
    ''' </summary>
    Private aquaViewClient As AquaViewService.AquaViewWCFClient
    ''' <summary>
    ''' True only after Load created a client whose IsAlive reported true; every call to Load resets
    ''' it to False first.
    ''' </summary>
    Private _IsLoaded As Boolean
    ''' <summary>
    ''' Keeps the message of the last failed Load; a later successful Load does not clear it.
    ''' </summary>
    Private _error As String

    Public ReadOnly Property ErrorMsg() As String
        Get
            Return _error
        End Get
    End Property

    Public ReadOnly Property IsLoaded() As Boolean
        Get
            Return _IsLoaded
        End Get
    End Property

    ''' <summary>
    ''' Uses an empty URL, which makes GetWCFBinding fall back to its built-in default endpoint.
    ''' </summary>
    Public Function Load(userName As String, _
                         passWord As String) As Boolean
        Return Load("", userName, passWord)
    End Function
    ''' <summary>
    ''' Returns False without setting ErrorMsg when the client is created but IsAlive is false.
    ''' Exceptions never escape, including a malformed URL raised from the Uri constructor. Only
    ''' their message is kept.
    ''' </summary>
    Public Function Load(urlWS As String, userName As String, passWord As String) As Boolean
        _IsLoaded = False
        Try
            aquaViewClient = GetWCFBinding(urlWS, userName, passWord)
            ' IsAlive is the first call that actually reaches the service, so connection and
            ' credential failures usually surface here and land in the Catch blocks.
            If Not aquaViewClient Is Nothing AndAlso aquaViewClient.IsAlive Then
                _IsLoaded = True
                Return True
            End If
        Catch sae As ServiceActivationException
            _error = sae.Message
        Catch ex As Exception
            ' Wrapped exceptions often carry the useful cause inside, so the inner message is
            ' preferred when one exists.
            If ex.InnerException IsNot Nothing Then
                _error = ex.InnerException.Message
            Else
                _error = ex.Message
            End If
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Builds the client only and does not contact the service. A Nothing urlWS throws on Length,
    ''' which Load then catches as a general exception.
    ''' </summary>
    Private Function GetWCFBinding(urlWS As String, userName As String, passWord As String) As AquaViewService.AquaViewWCFClient
        Dim tmp As String
        If urlWS.Length = 0 Then
            tmp = "https://webservice.xdm-online.nl/aquaviewwcf.svc"
        Else
            tmp = urlWS
        End If
        ' The DNS identity must match the identity the service presents, or message security
        ' rejects the endpoint.
        Dim address As New EndpointAddress(New Uri(tmp), EndpointIdentity.CreateDnsIdentity("XylemAquaViewWCF"))

        Dim binding As New WSHttpBinding
        With binding
            ' Transport security over HTTPS plus a username and password carried in the message;
            ' the URL must therefore be an https address.
            .Security.Mode = SecurityMode.TransportWithMessageCredential
            .Security.Message.ClientCredentialType = MessageCredentialType.UserName

            ' 10 * 1024 * 1024 = 10485760 bytes. This raises both limits well above the WCF
            ' defaults (65536 and 8192), because the station and alarm lists arrive as one large
            ' XML string.
            .MaxReceivedMessageSize = 10 * 1024 * 1024
            .ReaderQuotas.MaxStringContentLength = 10 * 1024 * 1024
        End With

        Dim res As New AquaViewService.AquaViewWCFClient(binding, address)
        res.ClientCredentials.UserName.UserName = userName
        res.ClientCredentials.UserName.Password = passWord
        Return res
    End Function


    ''' <summary>
    ''' Replaces the caller's dictionary with a new one even when the call returns False, so the
    ''' result is always non-null. A False result means IsAlive was false; XML or service errors
    ''' throw instead of returning False.
    ''' </summary>
    Public Function GetObjects(ByRef objects As ObjectInfoDictionary) As Boolean
        objects = New ObjectInfoDictionary
        Dim SWData As New XmlDocument()
        Dim retVal As String
        GetObjects = False
        If aquaViewClient.IsAlive Then
            retVal = aquaViewClient.GetStations
            SWData.LoadXml(retVal)
            ' Only direct children named station of the root element are read. Stations sharing
            ' the same station id keep the first one seen.
            For Each node As XmlElement In SWData.DocumentElement.SelectNodes("station")
                Dim co As New ObjectInfo(node)
                objects.Add(co)
            Next
            GetObjects = True
        End If
    End Function

    ''' <summary>
    ''' Works like GetObjects but reads alarm children. A repeated alarm id overwrites the earlier
    ''' entry instead of being skipped.
    ''' </summary>
    Public Function GetCurrentAlarms(ByRef alarms As AlarmInfoDictionary) As Boolean
        alarms = New AlarmInfoDictionary
        Dim SWData As New XmlDocument()
        Dim retVal As String
        GetCurrentAlarms = False
        If aquaViewClient.IsAlive Then
            retVal = aquaViewClient.GetActiveAlarms
            SWData.LoadXml(retVal)
            For Each node As XmlElement In SWData.DocumentElement.SelectNodes("alarm")
                Dim co As New AlarmInfo(node)
                alarms.Add(co)
            Next
            GetCurrentAlarms = True
        End If

    End Function
    ''' <summary>
    ''' The since value is passed to the service unchanged. The caller adds one second so the newest
    ''' alarm it already stored is not fetched again.
    ''' </summary>
    Public Function GetAlarmsSince(ByRef alarms As AlarmInfoDictionary, since As Date) As Boolean
        alarms = New AlarmInfoDictionary
        Dim SWData As New XmlDocument()
        Dim retVal As String
        GetAlarmsSince = False
        If aquaViewClient.IsAlive Then
            retVal = aquaViewClient.GetAlarmHistory(since)
            SWData.LoadXml(retVal)
            For Each node As XmlElement In SWData.DocumentElement.SelectNodes("alarm")
                Dim co As New AlarmInfo(node)
                alarms.Add(co)
            Next
            GetAlarmsSince = True
        End If
    End Function


    ''' <summary>
    ''' Reads accounts from TBU016, then for each one connects, upserts objects and imports new
    ''' alarms. Progress and errors are written to the console, and nothing is thrown back.
    ''' </summary>
    Public Shared Sub LoadAllHistoricDataToLocalDB(pathSW As String)
        ' Declared outside the loop but reassigned for every row, so one account's URL never
        ' carries over to the next.
        Dim decPwd As String = ""

        Console.WriteLine("Verbinden met " & pathSW)
        Dim conn As New ConnectTo(pathSW, 1, 1)
        If Not conn Is Nothing Then
            Console.WriteLine("Verbonden met " & pathSW)
            Dim st As DataTable = Nothing
            ' Each matching row describes one account: FLD_AD is handed to OpenAdmin, and FLD_OM
            ' holds the credentials as tokens.
            If conn.GetDataDD(st, "SELECT FLD_AD, FLD_OM FROM TBU016 WHERE FLD_ID = 'AQUAVIEW'", False, "") Then
                For Each rij As DataRow In st.Rows
                    conn.OpenAdmin(rij("FLD_AD"))

                    ' Token 1 is the user, token 2 the password, and an optional token 3 the
                    ' service URL; with only two tokens the URL is empty and the default endpoint
                    ' is used.
                    Dim decStr As String = rij("FLD_OM")
                    Dim user As String = decStr.GetFirstToken
                    Dim password As String = decStr.GetToken(2)
                    ' decPwd holds the endpoint URL, not a password, and is passed as the first
                    ' argument of Load.
                    If (decStr.CountTokens > 2) Then decPwd = decStr.GetToken(3) Else decPwd = ""

                    Dim avConn As New AquaViewConnection
                    Console.WriteLine(String.Format("Verbinden met AquaView voor {0} via {1} met {2}", user, decPwd, "***"))
                    If avConn.Load(decPwd, user, password) Then
                        If avConn.IsLoaded Then
                            Console.WriteLine("Verbonden met AquaView")
                            Console.WriteLine("Objecten ophalen uit AquaView")
                            Dim objList As ObjectInfoDictionary = Nothing
                            If avConn.GetObjects(objList) Then
                                Console.WriteLine(String.Format("{0} Objecten gevonden", objList.Count))
                                For Each cob In objList
                                    Dim co As ObjectInfo = cob.Value
                                    Console.WriteLine(String.Format("Object {0} verwerken", co.Id))
                                    Dim dt As DataTable = Nothing
                                    ' Quotes in the id are doubled so the literal stays valid,
                                    ' e.g. a'b becomes a''b. No row means a new record keyed by
                                    ' FLD_ID; otherwise the existing record is loaded by its KEYID
                                    ' and overwritten.
                                    If conn.GetDataDB(dt, String.Format("SELECT KEYID FROM TBU029 WHERE FLD_ID = '{0}'", co.Id.Replace("'", "''")), "TBU029", "") Then
                                        Dim swr As SWRecord = conn.GetRecord("TBU029", "")
                                        If dt.Rows.Count = 0 Then
                                            swr.Add()
                                            swr.PutField("FLD_ID", co.Id)
                                        Else
                                            With dt.Rows(0)
                                                swr.Load(.Item("KEYID"))
                                            End With
                                        End If
                                        ' The service's station id goes into FLU001, while FLD_ID
                                        ' holds the reference id that matches later imports.
                                        swr.PutField("FLU001", co.Key)
                                        swr.PutField("FLD_OM", co.Description)
                                        swr.PutField("FLU002", co.GroupName)
                                        swr.Save("") ' Saves the record
                                    End If
                                Next
                            End If

                            ' The fallback is a seven-day window, used when TBU030 has no dated
                            ' alarm yet.
                            Dim sinceDate As Date = Date.Now.AddDays(-7)
                            Dim st2 As DataTable = Nothing
                            ' FLU004 is the alarm timestamp written below, so the newest stored
                            ' alarm sets the start of the next import. If this query fails, no
                            ' alarms are fetched for this account.
                            If conn.GetDataDB(st2, "SELECT TOP 1 FLU004 AS LASTDATE FROM TBU030 WHERE NOT FLU004 IS NULL ORDER BY FLU004 DESC", "TBU030", "") Then
                                If st2.Rows.Count > 0 Then
                                    sinceDate = st2.Rows(0)("LASTDATE")
                                End If
                                Console.WriteLine(String.Format("Alarmen ophalen sinds {0:yyyy-MM-dd hh:mm:ss}", sinceDate))
                                Dim alarmList As AlarmInfoDictionary = Nothing
                                ' One second is added to exclude the alarm that supplied
                                ' sinceDate, assuming the service treats since as inclusive.
                                If avConn.GetAlarmsSince(alarmList, sinceDate.AddSeconds(1)) Then
                                    Console.WriteLine(String.Format("{0} Alarmen gevonden", alarmList.Count))
                                    For Each calob In alarmList
                                        Dim cal As AlarmInfo = calob.Value
                                        Console.WriteLine(String.Format("Alarm {0} verwerken", cal.Id))
                                        Dim dt As DataTable = Nothing
                                        If conn.GetDataDB(dt, String.Format("SELECT KEYID FROM TBU030 WHERE FLD_ID = '{0}'", cal.Id.Replace("'", "''")), "TBU030", "") Then
                                            Dim swr As SWRecord = conn.GetRecord("TBU030", "")
                                            If dt.Rows.Count = 0 Then
                                                swr.Add()
                                                swr.PutField("FLD_ID", cal.Id)
                                            Else
                                                With dt.Rows(0)
                                                    swr.Load(.Item("KEYID"))
                                                End With
                                            End If
                                            Dim cDt As DataTable = Nothing
                                            ' Links the alarm to its object row's KEYID. This
                                            ' works because objects were upserted earlier in the
                                            ' same run; if the object is unknown, FLU001 is left
                                            ' unchanged.
                                            If conn.GetDataDB(cDt, String.Format("SELECT KEYID FROM TBU029 WHERE FLD_ID = '{0}'", cal.Object.Id.Replace("'", "''")), "TBU029", "") Then
                                                If cDt.Rows.Count > 0 Then
                                                    swr.PutField("FLU001", cDt.Rows(0)("KEYID"))
                                                End If
                                            End If
                                            swr.PutField("FLD_OM", cal.Description)
                                            swr.PutField("FLU002", cal.Code)
                                            swr.PutField("FLU003", cal.Priority)
                                            swr.PutField("FLU004", cal.TimeStamp)
                                            ' FLU005 encodes the state: 0 inactive, 2 confirmed, 1
                                            ' otherwise. The timestamp also goes into a
                                            ' state-specific column: FLU006, FLU008 or FLU007.
                                            If cal.InActive Then
                                                swr.PutField("FLU005", 0)
                                                swr.PutField("FLU006", cal.TimeStamp)
                                            ElseIf cal.Confirmed Then
                                                swr.PutField("FLU005", 2)
                                                swr.PutField("FLU008", cal.TimeStamp)
                                            Else
                                                swr.PutField("FLU005", 1)
                                                swr.PutField("FLU007", cal.TimeStamp)
                                            End If

                                            swr.Save("") ' Saves the record
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Else
                        ' Geen verbinding met AquaView...
                        Console.WriteLine(avConn.ErrorMsg)
                    End If
                Next
            End If
        Else
            Console.WriteLine("Niet verbonden!")
        End If

    End Sub
End Class

''' <summary>
''' Keyed by ObjectInfo.Key, the station id, not by Id.
''' </summary>
Public Class ObjectInfoDictionary
    Inherits Dictionary(Of String, ObjectInfo)
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Hides the base Add; duplicates are ignored silently, so the first instance wins.
    ''' </summary>
    Public Overloads Sub Add(oi As ObjectInfo)
        If Not ContainsKey(oi.Key) Then
            MyBase.Add(oi.Key, oi)
        End If
    End Sub
End Class
''' <summary>
''' Built only from an XML element; the values cannot change after construction.
''' </summary>
Public Class ObjectInfo
    Private _Key As String
    Private _Description As String
    Private _GroupName As String

    Private _Id As String

    Public ReadOnly Property Key() As String
        Get
            Return _Key
        End Get
    End Property
    Public ReadOnly Property Id() As String
        Get
            Return _Id
        End Get
    End Property
    Public ReadOnly Property Description() As String
        Get
            Return _Description
        End Get
    End Property
    Public ReadOnly Property GroupName() As String
        Get
            Return _GroupName
        End Get
    End Property

    ''' <summary>
    ''' Accepts both station elements and alarm elements, since AlarmInfo passes its own element
    ''' here.
    ''' </summary>
    Friend Sub New(ByRef AquaviewObjectElement As XmlElement)
        LoadData(AquaviewObjectElement)
    End Sub
    Private Sub LoadData(ByRef AquaviewObjectElement As XmlElement)
        ' Each child must exist; a missing one makes SelectSingleNode return Nothing and the
        ' InnerText access throws.
        _Id = AquaviewObjectElement.SelectSingleNode("st_ref_id").InnerText
        _Key = AquaviewObjectElement.SelectSingleNode("st_station_id").InnerText
        _Description = AquaviewObjectElement.SelectSingleNode("st_name").InnerText
        _GroupName = AquaviewObjectElement.SelectSingleNode("st_groupname").InnerText
    End Sub
End Class

''' <summary>
''' Keyed by the alarm's reference id.
''' </summary>
Public Class AlarmInfoDictionary
    Inherits Dictionary(Of String, AlarmInfo)
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The last instance wins: a repeated id replaces the stored alarm instead of being dropped.
    ''' </summary>
    Public Overloads Sub Add(oi As AlarmInfo)
        If Not ContainsKey(oi.Id) Then
            MyBase.Add(oi.Id, oi)
        Else
            Item(oi.Id) = oi
        End If
    End Sub
End Class

''' <summary>
''' Built from one alarm element; the status value drives the three flags.
''' </summary>
Public Class AlarmInfo
    Private _id As String
    Private _code As String
    Private _description As String

    Private _active As Boolean
    Private _confirmed As Boolean
    Private _inActive As Boolean
    Private _priority As String

    Private _timeStamp As Date
    Private _object As ObjectInfo

    Public ReadOnly Property Id() As String
        Get
            Return _id
        End Get
    End Property
    Public ReadOnly Property Code() As String
        Get
            Return _code
        End Get
    End Property
    Public ReadOnly Property Description() As String
        Get
            Return _description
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
    Public ReadOnly Property InActive() As Boolean
        Get
            Return _inActive
        End Get
    End Property
    Public ReadOnly Property Priority() As String
        Get
            Return _priority
        End Get
    End Property
    Public ReadOnly Property TimeStamp() As Date
        Get
            Return _timeStamp
        End Get
    End Property

    Public Sub New(ByRef alarm As XmlElement)
        ' ParseExact requires exactly this shape; the literal T separates date and time, and
        ' fractional seconds or a zone suffix make it throw.
        _timeStamp = Date.ParseExact(alarm.SelectSingleNode("al_timestamp").InnerText, "yyyy-MM-ddTHH:mm:ss", Nothing)
        ' Status 1 is active, 2 is active and confirmed, and 0 is inactive. Any other value leaves
        ' all three flags False, which the importer stores as state 1.
        _active = (alarm.SelectSingleNode("status").InnerText = "1") Or (alarm.SelectSingleNode("status").InnerText = "2")
        _inActive = (alarm.SelectSingleNode("status").InnerText = "0")
        _confirmed = (alarm.SelectSingleNode("status").InnerText = "2")
        _priority = alarm.SelectSingleNode("al_prio").InnerText
        _id = alarm.SelectSingleNode("tg_ref_id").InnerText
        _code = alarm.SelectSingleNode("al_code").InnerText
        _description = alarm.SelectSingleNode("tg_description").InnerText
        ' The alarm element must also carry the station children st_ref_id, st_station_id, st_name
        ' and st_groupname, or this constructor throws.
        _object = New ObjectInfo(alarm)
    End Sub
End Class
End Namespace
