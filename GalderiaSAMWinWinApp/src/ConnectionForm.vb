' Lets the user edit proxy and connection settings kept per user in the registry, and test them
' against several remote endpoints. Load fills the controls from the Proxy registry key and then
' runs TestConnections at once; OK writes the controls back and closes the form. Every test builds
' its proxy through getTestProxy, which picks one of two getProxy overloads. Both overloads
' rebuild the shared proxyLog text, so each caller copies it into a log button's Tag right after
' the call and before the next proxy is built. Results go into label text, picture boxes and
' button Tags, and one click handler shows the Tag of the clicked button.
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library.Extensions
Public Class ConnectionForm

    ''' <summary>
    ''' Only the group a value falls in matters in this form: checkMapsService picks the Referer
    ''' header from it, and the two surfer members get no Referer at all.
    ''' </summary>
    Public Enum MapType As Integer
        None = 0
        GoogleMap = 1
        GoogleSatellite = 4
        GoogleLabels = 8
        GoogleTerrain = 16
        GoogleHybrid = 20
        OpenStreetMap = 32
        OpenStreetOsm = 33
        OpenStreetMapSurfer = 34
        OpenStreetMapSurferTerrain = 35
    End Enum

    ''' <summary>
    ''' Trace of the last proxy decision. Each getProxy call rewrites it from scratch, so it only
    ''' describes the most recent request URL.
    ''' </summary>
    Private proxyLog As String
    ''' <summary>
    ''' org and userid fill the window title and are passed to ConnectTo. With the defaults the
    ''' title reads "Verbindingsinstellingen (base, 1)", and org is lower-cased before it goes to
    ''' ConnectTo.
    ''' </summary>
    Public org As String = "base"
    Public userid As Integer = 1


    ''' <summary>
    ''' Writes every control back to the same registry key that ProxyForm_Load reads, so the next
    ''' Load shows what was saved. Flags are stored as 1 or 0.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        BelmeDex.Shared.Library.Registry.Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp\Proxy", "Server", ServerTextBox.Text)
        ' Port text that is not numeric is not saved, so the Port value stored earlier stays in
        ' place.
        If BelmeDex.Shared.Library.Extensions.StringExtensions.IsNumeric(PortTextBox.Text) Then
            BelmeDex.Shared.Library.Registry.Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp\Proxy", "Port", BelmeDex.Shared.Library.Extensions.StringExtensions.ToInteger(PortTextBox.Text))
        End If
        BelmeDex.Shared.Library.Registry.Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp\Proxy", "Domain", DomainTextBox.Text)
        BelmeDex.Shared.Library.Registry.Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp\Proxy", "UserName", UsernameTextBox.Text)
        ' Only the encrypted form of the password is stored; ProxyForm_Load passes the stored
        ' value through Decrypt to refill the box.
        BelmeDex.Shared.Library.Registry.Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp\Proxy", "PassWord", BelmeDex.Shared.Library.Functions.AXCryptography.Encrypt(PasswordTextBox.Text))
        If chkIE.Checked Then
            BelmeDex.Shared.Library.Registry.Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp\Proxy", "UseIE", 1)
        Else
            BelmeDex.Shared.Library.Registry.Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp\Proxy", "UseIE", 0)
        End If
        If chkDefaultUserSettings.Checked Then
            BelmeDex.Shared.Library.Registry.Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp\Proxy", "UseDefaultCredentials", 1)
        Else
            BelmeDex.Shared.Library.Registry.Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp\Proxy", "UseDefaultCredentials", 0)
        End If
        ' This flag is stored inverted: checking the box that disables Expect100Continue writes 0.
        ' Load treats a missing value as 1, which leaves the box unchecked.
        If ChkDisableExpect100Continue.Checked Then
            BelmeDex.Shared.Library.Registry.Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp\Proxy", "Expect100Continue", 0)
        Else
            BelmeDex.Shared.Library.Registry.Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp\Proxy", "Expect100Continue", 1)
        End If
        If chkHTTP10.Checked Then
            BelmeDex.Shared.Library.Registry.Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp\Proxy", "UseHTTP10", 1)
        Else
            BelmeDex.Shared.Library.Registry.Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp\Proxy", "UseHTTP10", 0)
        End If

        ' The bypass list is written only while bypass is checked. It is skipped when the text
        ' equals the list Load would read, which is bypassUrlList when no list is stored.
        If chkByPass.Checked Then
            BelmeDex.Shared.Library.Registry.Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp\Proxy", "ByPassUrl", 1)
            If Not txtChkByPassUrl.Text = BelmeDex.Shared.Library.Registry.Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp\Proxy", "ByPassUrlList", bypassUrlList) Then
                BelmeDex.Shared.Library.Registry.Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp\Proxy", "ByPassUrlList", txtChkByPassUrl.Text)
            End If
        Else
            ' Unchecking bypass leaves any stored ByPassUrlList untouched, so the same list comes
            ' back when bypass is checked again.
            BelmeDex.Shared.Library.Registry.Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp\Proxy", "ByPassUrl", 0)
        End If

        Me.Close()

    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Each control falls back to its default when no value is stored: empty text, 0, or unchecked
    ''' boxes. After the controls are filled, the connection tests run.
    ''' </summary>
    Private Sub ProxyForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = String.Format("Verbindingsinstellingen ({0}, {1})", org, userid.ToString)
        ServerTextBox.Text = BelmeDex.Shared.Library.Registry.Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp\Proxy", "Server", "")
        ' Port is read as an integer, so a missing value shows as "0" in the text box.
        PortTextBox.Text = BelmeDex.Shared.Library.Registry.Functions.ReadCUInteger("Software\GaldeRia systems\SAM\WinApp\Proxy", "Port", 0)
        DomainTextBox.Text = BelmeDex.Shared.Library.Registry.Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp\Proxy", "Domain", "")
        UsernameTextBox.Text = BelmeDex.Shared.Library.Registry.Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp\Proxy", "UserName", "")
        PasswordTextBox.Text = BelmeDex.Shared.Library.Functions.AXCryptography.Decrypt(BelmeDex.Shared.Library.Registry.Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp\Proxy", "PassWord", ""))
        chkIE.Checked = BelmeDex.Shared.Library.Registry.Functions.ReadCUInteger("Software\GaldeRia systems\SAM\WinApp\Proxy", "UseIE", 0) = 1
        chkDefaultUserSettings.Checked = BelmeDex.Shared.Library.Registry.Functions.ReadCUInteger("Software\GaldeRia systems\SAM\WinApp\Proxy", "UseDefaultCredentials", 0) = 1
        ChkDisableExpect100Continue.Checked = BelmeDex.Shared.Library.Registry.Functions.ReadCUInteger("Software\GaldeRia systems\SAM\WinApp\Proxy", "Expect100Continue", 1) = 0
        chkByPass.Checked = BelmeDex.Shared.Library.Registry.Functions.ReadCUInteger("Software\GaldeRia systems\SAM\WinApp\Proxy", "ByPassUrl", 0) = 1
        chkHTTP10.Checked = BelmeDex.Shared.Library.Registry.Functions.ReadCUInteger("Software\GaldeRia systems\SAM\WinApp\Proxy", "UseHTTP10", 0) = 1
        Me.txtChkByPassUrl.Text = BelmeDex.Shared.Library.Registry.Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp\Proxy", "ByPassUrlList", bypassUrlList)
        Me.txtWebserviceUrl.Text = My.Settings.WebServiceUrl

        ' Tests run every time the form opens, so Load does not return until all network checks
        ' finish or time out.
        TestConnections()
    End Sub

    ''' <summary>
    ''' chkProxyWithUrl chooses between the overload that asks the system proxy about this specific
    ''' URL and the one that ignores the URL.
    ''' </summary>
    Private Function getTestProxy(ByVal url As String) As System.Net.WebProxy
        If chkProxyWithUrl.Checked Then
            Return getProxy(url)
        Else
            Return getProxy()
        End If
    End Function

    ''' <summary>
    ''' Builds a proxy without looking at any target URL. With the IE box checked it returns the
    ''' system proxy as is. Otherwise it builds a proxy from the server and port boxes, or returns
    ''' Nothing when the server box is empty.
    ''' </summary>
    Private Function getProxy() As System.Net.WebProxy
        Dim proxy As System.Net.WebProxy = Nothing
        proxyLog = "GetProxy(no url)"

        If Me.chkIE.Checked Then
            proxyLog = proxyLog & vbCrLf & "IE Checked"
            Try
                ' Any exception while fetching the system proxy is swallowed; proxy then stays
                ' Nothing, and the log records "IE proxy not found".
                proxy = System.Net.WebRequest.GetSystemWebProxy
            Catch
            End Try

            If Not proxy Is Nothing Then
                proxyLog = proxyLog & vbCrLf & "IE proxy found url: " & Convert.ToString(proxy.Address)

            Else
                proxyLog = proxyLog & vbCrLf & "IE proxy not found"

            End If
        Else
            proxyLog = proxyLog & vbCrLf & "IE not Checked"

            ' Manual proxy settings are used only while the IE box is unchecked.
            Dim serverUrl As String = Me.ServerTextBox.Text
            Dim userName As String
            Dim password As String
            Dim domain As String
            Dim serverPort As Integer

            userName = Me.UsernameTextBox.Text

            'Create proxy
            If serverUrl.Length > 0 Then
                serverPort = Me.PortTextBox.Text.ToInteger
                proxy = New System.Net.WebProxy(serverUrl, serverPort)
                proxyLog = proxyLog & vbCrLf & "Defined proxy-url is used: " & proxy.Address.ToString

                'Set credentials
                If Me.chkDefaultUserSettings.Checked Then
                    proxyLog = proxyLog & vbCrLf & "Default credentials are used."
                    ' Default credentials win over anything typed in the user name, password and
                    ' domain boxes.
                    proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
                Else
                    ' If default credentials are off and the user name is empty, the proxy is
                    ' given no credentials.
                    If userName.Length > 0 Then
                        proxyLog = proxyLog & vbCrLf & "Specified credentials are used."

                        password = Me.PasswordTextBox.Text
                        domain = Me.DomainTextBox.Text

                        proxy.Credentials = New System.Net.NetworkCredential(userName, password, domain)
                    End If
                End If
            Else
                proxyLog = proxyLog & vbCrLf & "No proxy is used"
                proxy = Nothing
            End If

        End If

        Return proxy
    End Function

    ''' <summary>
    ''' Like getProxy(), but with the IE box checked it asks the system proxy which proxy serves
    ''' this URL and honours its bypass rules. The URL must parse as a Uri; a malformed one throws
    ''' from New Uri.
    ''' </summary>
    Private Function getProxy(ByVal url As String) As System.Net.WebProxy
        Dim proxy As System.Net.WebProxy = Nothing
        Dim proxyIE As System.Net.WebProxy = Nothing
        proxyLog = String.Format("GetProxy({0})", url)

        If Me.chkIE.Checked Then
            proxyLog = proxyLog & vbCrLf & "IE Checked"
            Try
                proxyIE = System.Net.WebRequest.GetSystemWebProxy
            Catch
            End Try

            If Not proxyIE Is Nothing Then
                proxyLog = proxyLog & vbCrLf & "IE proxy found url: " & Convert.ToString(proxyIE.Address)
                ' The system proxy is applied unless it bypasses this URL; checking chkByPass
                ' forces the proxy even for bypassed URLs. The text in txtChkByPassUrl plays no
                ' part here.
                If proxyIE.IsBypassed(New System.Uri(url)) = False Or Me.chkByPass.Checked Then

                    proxyLog = proxyLog & vbCrLf & "Url not bypassed: " & url

                    ' GetProxy resolves the proxy address for this URL, and a new WebProxy is
                    ' built from that address so credentials can be attached to it.
                    Dim requestWebProxyUrl As Uri = proxyIE.GetProxy(New Uri(url))

                    proxyLog = proxyLog & vbCrLf & "Get proxy for request-url: " & requestWebProxyUrl.ToString

                    proxy = New System.Net.WebProxy(requestWebProxyUrl)
                    proxyLog = proxyLog & vbCrLf & "proxy-url for request-url: " & proxy.Address.ToString

                    ' Uses the same credential rules as getProxy(): default credentials first,
                    ' otherwise a NetworkCredential only when a user name is filled in.
                    If Me.chkDefaultUserSettings.Checked Then
                        proxyLog = proxyLog & vbCrLf & "Default credentials are used."
                        proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
                    Else
                        Dim userName As String = Me.UsernameTextBox.Text
                        If userName.Length > 0 Then
                            proxyLog = proxyLog & vbCrLf & "Specified credentials are used."
                            Dim password As String = Me.PasswordTextBox.Text
                            Dim domain As String = Me.DomainTextBox.Text
                            proxy.Credentials = New System.Net.NetworkCredential(userName, password, domain)
                        End If
                    End If

                Else
                    proxyLog = proxyLog & vbCrLf & "Url bypassed: " & url
                    proxyLog = proxyLog & vbCrLf & "No proxy is used"
                    proxy = Nothing
                End If
            Else
                ' With no system proxy available, proxy stays Nothing and the request goes direct.
                proxyLog = proxyLog & vbCrLf & "IE proxy not found"
            End If
        Else
            ' Same as the manual branch of getProxy(): server text, port and credentials. The URL
            ' is only written to the log.
            proxyLog = proxyLog & vbCrLf & "IE not Checked"

            Dim serverUrl As String = Me.ServerTextBox.Text
            Dim userName As String
            Dim password As String
            Dim domain As String
            Dim serverPort As Integer


            If serverUrl.Length > 0 Then
                serverPort = Me.PortTextBox.Text.ToInteger
                userName = Me.UsernameTextBox.Text
                proxy = New System.Net.WebProxy(serverUrl, serverPort)
                proxyLog = proxyLog & vbCrLf & "Defined proxy-url is used: " & proxy.Address.ToString
                'Proxycredentials toekennen
                If Me.chkDefaultUserSettings.Checked Then
                    proxyLog = proxyLog & vbCrLf & "Default credentials are used."
                    proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
                Else
                    If userName.Length > 0 Then
                        proxyLog = proxyLog & vbCrLf & "Specified credentials are used."
                        password = Me.PasswordTextBox.Text
                        domain = Me.DomainTextBox.Text
                        proxy.Credentials = New System.Net.NetworkCredential(userName, password, domain)
                    End If
                End If
            Else
                proxyLog = proxyLog & vbCrLf & "No proxy is used"
                proxy = Nothing
            End If

        End If

        Return proxy
    End Function

    Private Sub btnTestConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestConnection.Click
        TestConnections()
    End Sub

    ''' <summary>
    ''' Runs every check in a fixed order: update server, web service, licence server, three map
    ''' tile hosts, then the chart API. Each check sets its label to "OK" or "FOUT" and stores its
    ''' proxy trace and error text in button Tags.
    ''' </summary>
    Private Sub TestConnections()
        Dim errUpdate As String = ""
        Dim errorData As String = ""
        Dim errLicense As String = ""

        Dim lngerrLicense As Integer
        Dim lngerrUpdate As Integer

        Dim wshTo As ConnectTo
        Dim proxy As System.Net.WebProxy = Nothing

        ' Each label is set to "..." and repainted immediately, because the checks below run on
        ' the UI thread and the form would not repaint until they end.
        Me.lblResultUpdate.Text = "..."
        Me.lblResultUpdate.Refresh()
        Me.lblResultData.Text = "..."
        Me.lblResultData.Refresh()
        Me.lblResultLicense.Text = "..."
        Me.lblResultLicense.Refresh()

        'Update server (Webserver)
        If My.Application.IsNetworkDeployed Then
            ' On a network-deployed install, the deployment's own update location is probed
            ' without changes.
            proxy = getTestProxy(My.Application.Deployment.UpdateLocation.ToString)
            Me.btnShowUpdateLog.Tag = proxyLog
            If Not CheckWebServer(My.Application.Deployment.UpdateLocation.ToString, errUpdate, lngerrUpdate, proxy) = True Then
                Me.lblResultUpdate.Text = "FOUT"
                Me.btnShowUpdateError.Visible = True
                Me.btnShowUpdateError.Tag = errUpdate
            Else
                Me.lblResultUpdate.Text = "OK"
                Me.btnShowUpdateError.Visible = False
            End If

        Else
            proxy = getTestProxy(updateServerUrl)
            Me.btnShowUpdateLog.Tag = proxyLog

            ' Otherwise the manifest file name is appended directly to updateServerUrl, so that
            ' value has to end with a path separator.
            If Not CheckWebServer(updateServerUrl & "galderia sam.application", errUpdate, lngerrUpdate, proxy) = True Then
                Me.lblResultUpdate.Text = "FOUT"
                Me.btnShowUpdateError.Visible = True
                Me.btnShowUpdateError.Tag = errUpdate
            Else
                Me.lblResultUpdate.Text = "OK"
                Me.btnShowUpdateError.Visible = False
            End If
        End If

        'Webservice
        Try
            errorData = ""

            ' ServicePointManager.Expect100Continue is process-wide, so this choice also affects
            ' every later request the application makes, not only this test.
            If ChkDisableExpect100Continue.Checked Then
                System.Net.ServicePointManager.Expect100Continue = False
            Else
                System.Net.ServicePointManager.Expect100Continue = True
            End If

            ' Holds the Boolean that ConnectTo receives for the HTTP 1.0 option.
            Dim useProtocol10 As Object

            If chkHTTP10.Checked Then
                useProtocol10 = True
            Else
                useProtocol10 = False
            End If


            proxy = getTestProxy(Me.txtWebserviceUrl.Text)
            Me.btnShowDataLog.Tag = proxyLog

            ' A non-empty errorData after construction is treated as a failed connect. The third
            ' argument becomes "GaldeRia SAM base" when org is "base".
            wshTo = New ConnectTo(Me.txtWebserviceUrl.Text, proxy, String.Format("GaldeRia SAM {0}", org.ToLower), userid, useProtocol10, errorData)

            If errorData.Length = 0 Then
                Dim result As String = ""
                Dim drUser As DataRow = Nothing
                Dim drAdmin As DataRow = Nothing
                If wshTo.TestWebService(result, errorData) Then
                    ' The System user row is fetched first because its Key feeds the admin query.
                    ' Each step runs only if the one before it succeeded, and a failure message is
                    ' prefixed with the name of its stage.
                    If wshTo.GetDataSys(drUser, "SELECT * FROM Users WHERE Name ='System'", errorData) Then
                        If wshTo.GetDataSys(drAdmin, String.Format("SELECT Admins.[Key], Admins.Name, Admins.Description, Admins.Dirty FROM Admins WHERE Admins.[Name] = '{0}' AND dbo.HasAdminAuthorization(1, {1}, [Key], 1) = 1 ", _
                                             "Base", drUser("Key")), _
                                             errorData) Then
                            Me.lblResultData.Text = "OK"
                            ' On success the data button still becomes visible; its Tag then holds
                            ' the test result and the admin fields instead of an error.
                            errorData = String.Format("Result TestService: {0} AdminKey: {1} AdminDesc: {2} AdminDirty: {3}", result, drAdmin("Key"), drAdmin("Description"), drAdmin("Dirty"))
                            Me.btnShowDataError.Visible = True
                        Else
                            errorData = "Error during GetAdminInfo: " & vbCrLf & errorData
                            Me.lblResultData.Text = "FOUT"
                            Me.btnShowDataError.Visible = True
                        End If
                    Else
                        errorData = "Error during GetUserInfo: " & vbCrLf & errorData
                        Me.lblResultData.Text = "FOUT"
                        Me.btnShowDataError.Visible = True
                    End If
                Else
                    errorData = "Error during Testing webservice: " & vbCrLf & errorData & vbCrLf & "Result: " & result
                    Me.lblResultData.Text = "FOUT"
                    Me.btnShowDataError.Visible = True
                End If

            Else
                errorData = "Error after ConnectTo Webservice: " & vbCrLf & errorData
                Me.lblResultData.Text = "FOUT"
                Me.btnShowDataError.Visible = True
            End If

        Catch ex As Exception
            ' Any exception thrown while constructing or querying ConnectTo lands here, including
            ' a DataRow field lookup.
            errorData = "Error during ConnectTo Webservice: " & vbCrLf & ex.Message
            Me.lblResultData.Text = "FOUT"
            Me.btnShowDataError.Visible = True
        Finally
            wshTo = Nothing
        End Try
        ' Assigned after the Try block, so the Tag holds whatever message the branches or the
        ' Catch left in errorData.
        Me.btnShowDataError.Tag = errorData

        'Licence server
        errLicense = ""
        ' The licence check uses the same CheckWebServer probe as the update check; errLicense is
        ' shown only when the probe fails.
        proxy = getTestProxy("http://www.support.example")
        Me.btnShowLicenceLog.Tag = proxyLog

        If Not CheckWebServer("http://www.support.example", errLicense, lngerrLicense, proxy) = True Then
            Me.lblResultLicense.Text = "FOUT"
            Me.btnShowLicenceError.Visible = True
            Me.btnShowLicenceError.Tag = errLicense
        Else
            Me.lblResultLicense.Text = "OK"
            Me.btnShowLicenceError.Visible = False
        End If

        'Maps types testen
        checkMapsService(ConnectionForm.MapType.OpenStreetMap, "http://a.tile.openstreetmap.org/10/525/338.png", btnShowMapsLogA, pbMapsA, lblResultMapsA, btnShowMapsErrorA)

        ' Each tile host is probed separately and has its own log button, picture box, result
        ' label and error button.
        checkMapsService(ConnectionForm.MapType.OpenStreetMap, "http://b.tile.openstreetmap.org/10/525/338.png", btnShowMapsLogB, pbMapsB, lblResultMapsB, btnShowMapsErrorB)

        checkMapsService(ConnectionForm.MapType.OpenStreetMap, "http://c.tile.openstreetmap.org/10/525/338.png", btnShowMapsLogC, pbMapsC, lblResultMapsC, btnShowMapsErrorC)

        ' Runs after the map checks and, like them, fills its own picture box, label and buttons.
        checkGoogleChartApi()

        ' Only the data, update and licence results decide lblError; map and chart failures appear
        ' only on their own controls.
        If Me.btnShowDataError.Visible = True Or _
                    Me.btnShowUpdateError.Visible = True Or _
                    Me.btnShowLicenceError.Visible = True Then
            Me.lblError.Visible = True
        Else
            Me.lblError.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Fetches a single marker image through the test proxy. Showing the decoded image counts as
    ''' success; any failure to connect, read or decode sets "FOUT" and stores the URL with the
    ''' exception message.
    ''' </summary>
    Private Sub checkGoogleChartApi()
        Dim timeout As Integer = 10000

        Dim urlMarker As String = "http://chart.apis.google.com/chart?chst=d_map_pin_letter&chld=G|7F00FF|000000"

        Dim proxy As System.Net.WebProxy = getTestProxy(urlMarker)
        Me.btnShowGoogleChartLog.Tag = proxyLog

        Dim req As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(urlMarker)
        If Not proxy Is Nothing Then
            req.Proxy = proxy
        End If
        req.PreAuthenticate = True
        req.UserAgent = "Mozilla/5.0 (Windows; U; Windows NT 6.0; en-US; rv:1.9.1.7) Gecko/20091221 Firefox/3.5.7"
        req.Timeout = timeout
        ' Timeout limits the wait for the response to 10000 ms. ReadWriteTimeout limits stream
        ' reads to 10000 * 6 = 60000 ms.
        req.ReadWriteTimeout = timeout * 6
        req.Accept = "*/*"

        Dim res As System.Net.HttpWebResponse = Nothing
        Try
            res = req.GetResponse
            ' If the response is not a valid image, FromStream throws and the Catch reports it
            ' like a network failure.
            Me.pbGoogleChart.Image = Image.FromStream(res.GetResponseStream)
            res.Close()
            Me.lblResultGoogleChart.Text = "OK"
            Me.btnShowGoogleChartError.Visible = False
        Catch ex As Exception
            Me.pbGoogleChart.Image = Nothing
            Me.lblResultGoogleChart.Text = "FOUT"
            Me.btnShowGoogleChartError.Visible = True
            Me.btnShowGoogleChartError.Tag = "Error during get url: " & urlMarker & vbCrLf & ex.Message
            ' On success the response was already closed in the Try block, so it only needs
            ' closing here when the failure came after GetResponse.
            If res IsNot Nothing Then res.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same probe as checkGoogleChartApi, but the target controls are passed in so one routine
    ''' serves all three tile hosts. A Referer is added only for the Google and the first two
    ''' OpenStreetMap types.
    ''' </summary>
    Private Sub checkMapsService(ByVal type As ConnectionForm.MapType, ByVal url As String, ByRef btnShowMapsLog As Object, ByRef pbMaps As PictureBox, ByRef lblResultMaps As Object, ByVal btnShowMapsError As Object)
        Dim timeout As Integer = 10000


        Dim proxy As System.Net.WebProxy = getTestProxy(url)
        btnShowMapsLog.Tag = proxyLog

        Dim req As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(url)
        If Not proxy Is Nothing Then
            req.Proxy = proxy
        End If
        req.PreAuthenticate = True
        req.UserAgent = "Mozilla/5.0 (Windows; U; Windows NT 6.0; en-US; rv:1.9.1.7) Gecko/20091221 Firefox/3.5.7"
        req.Timeout = timeout
        req.ReadWriteTimeout = timeout * 6
        req.Accept = "*/*"

        ' The surfer map types match neither case, so their requests carry no Referer.
        Select Case type
            Case MapType.GoogleMap, MapType.GoogleSatellite, MapType.GoogleLabels, MapType.GoogleTerrain, MapType.GoogleHybrid
                req.Referer = "http://maps.google.com/"

            Case MapType.OpenStreetMap, MapType.OpenStreetOsm
                req.Referer = "http://www.openstreetmap.org/"
        End Select

        Dim res As System.Net.HttpWebResponse = Nothing
        Try
            res = req.GetResponse
            pbMaps.Image = Image.FromStream(res.GetResponseStream)

            lblResultMaps.Text = "OK"
            btnShowMapsError.Visible = False
        Catch ex As Exception
            pbMaps.Image = Nothing
            lblResultMaps.Text = "FOUT"
            btnShowMapsError.Visible = True
            btnShowMapsError.Tag = "Error during get url: " & url & vbCrLf & ex.Message
        Finally
            ' The response is closed on both paths, and only after FromStream has read from its
            ' stream.
            If res IsNot Nothing Then res.Close()
        End Try

    End Sub

    ''' <summary>
    ''' One handler serves every log and error button and shows the clicked button's Tag. The Tag is
    ''' late-bound from sender, so a button shows empty text until a test has set its Tag.
    ''' </summary>
    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowDataError.Click, btnShowLicenceError.Click, btnShowUpdateError.Click, btnShowGoogleChartError.Click, btnShowMapsErrorA.Click, btnShowMapsErrorB.Click, btnShowMapsErrorC.Click, btnShowDataLog.Click, btnShowLicenceLog.Click, btnShowUpdateLog.Click, btnShowGoogleChartLog.Click, btnShowMapsLogA.Click, btnShowMapsLogB.Click, btnShowMapsLogC.Click
        MsgBox(sender.tag)
    End Sub

    Private Sub chkByPass_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkByPass.CheckedChanged
        ' The bypass list box is editable only while bypass is checked. Load also fires this
        ' handler when it sets chkByPass, which keeps the box's state matched to the stored flag.
        Me.txtChkByPassUrl.Enabled = chkByPass.Checked
    End Sub

    Private Sub chkIE_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkIE.CheckedChanged

    End Sub

End Class
