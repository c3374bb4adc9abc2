Imports System.IO
Imports System.Net
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions
Imports BelmeDex.AldeNor.Library

''' <summary>
''' Start of GaldeRia SAM: the login, the connections to the data web service and what every
''' screen shares (settings, rights, cache, documents and the main window).
''' </summary>
Public Module Main

    Public Const TABOBJECT As String = "TAB033"
    Public Const FLD_GPSX As String = "FLU003"
    Public Const FLD_GPSZ As String = "FLU004"

    Public Enum ActionFlag
        Copy = 16
        Delete = 8
    End Enum

    Public SW As ConnectTo
    Public SWLongActions As ConnectTo
    Public Server As GaldeRia.SAM.Library.Server
    Public SAMConfig As New SamConfigClass
    Public MainForm As FormMain
    Public MainPG As ProgressForm
    Public IView As New GaldeRia.SAM.Library.IView.IViewConnection
    Public IViewPrefix As String = ""
    Public AView As Boolean
    Public UserSettings As XMLSettings
    Public BetaVersionEnabled As Boolean
    Public Const bypassUrlList As String = "localhost;127.0.0.1"
    Public ReadOnly updateServerUrl As String = My.Settings.UpdateServerUrl

    Private _isInOfflineMode As Boolean
    Private _isPreloading As Boolean
    Private ReadOnly authorizations As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

    Public ReadOnly Property IsInOfflineMode As Boolean
        Get
            Return _isInOfflineMode
        End Get
    End Property

    Public Function IsPreloading() As Boolean
        Return _isPreloading
    End Function

    Public ReadOnly Property Cache As CacheCollection
        Get
            Return Server.Cache
        End Get
    End Property

    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        ' A beta build is one whose settings (GaldeRiaSAM.exe.config) say so.
        BetaVersionEnabled = My.Settings.BetaVersionEnabled

        Dim login As New LoginForm
        AddHandler login.CheckCredentials, AddressOf checkCredentials
        login.ShowDialog()
        _isInOfflineMode = login.IsOffline
        If IsInOfflineMode Then
            ' The main window reads the user through SW in both modes; offline that read may fail.
            connect(SAMConfig.CurrentOrganisation.Name, 0, "")
        ElseIf Not login.IsLoginOK Then
            Exit Sub
        End If

        Dim settingsFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "GaldeRia SAM")
        Directory.CreateDirectory(settingsFolder)
        UserSettings = New XMLSettings(Path.Combine(settingsFolder, "UserSettings.xml"))
        MainPG = New ProgressForm
        MainForm = New FormMain
        Application.Run(MainForm)
    End Sub

    ''' <summary>
    ''' Connects to "GaldeRia SAM org" and checks the user's name and password against Users.
    ''' Names compare without case, as the database does; passwords compare exactly.
    ''' </summary>
    Private Sub checkCredentials(ByVal user As String, ByVal password As String, ByVal org As String, ByRef ok As Boolean)
        Dim err As String = ""
        Dim users As DataTable = Nothing

        ok = False
        If Not connect(org, 0, err) OrElse Not SW.GetDataSys(users, "SELECT [Key], Name, Password, Description FROM Users WHERE [Type] = 1", err) Then
            MsgBox("Er kan geen verbinding worden gemaakt met de gegevens van " & org & "." & ControlChars.NewLine & "Foutmelding: " & err, MsgBoxStyle.Critical, "Aanmelden GaldeRia SAM")
            Exit Sub
        End If

        For Each row As DataRow In users.Rows
            If String.Equals(row("Name").ToString, user, StringComparison.OrdinalIgnoreCase) AndAlso row("Password").ToString = password Then
                If Not connect(org, CInt(row("Key")), err) Then Exit For
                SAMConfig.CurrentUser.Id = CInt(row("Key"))
                SAMConfig.CurrentUser.Name = row("Name").ToString
                SAMConfig.CurrentUser.Description = row("Description").ToString
                SAMConfig.CurrentOrganisation.Name = org
                ok = loadConfig(err)
                Exit For
            End If
        Next
    End Sub

    Private Function connect(ByVal org As String, ByVal userId As Integer, ByRef err As String) As Boolean
        Dim useHTTP10 As Boolean = Registry.Functions.ReadCUInteger("Software\GaldeRia systems\SAM\WinApp\Proxy", "UseHTTP10", 0) = 1
        ServicePointManager.Expect100Continue = Registry.Functions.ReadCUInteger("Software\GaldeRia systems\SAM\WinApp\Proxy", "Expect100Continue", 1) = 1
        SW = New ConnectTo(My.Settings.WebServiceUrl, GetProxy(), "GaldeRia SAM " & org, userId, useHTTP10, err)
        If err.Length > 0 Then Return False
        SWLongActions = New ConnectTo(My.Settings.WebServiceUrl, GetProxy(), "GaldeRia SAM " & org, userId, useHTTP10, err)
        Server = New GaldeRia.SAM.Library.Server(SW)
        GaldeRia.SAM.Library.Server.Current = Server
        authorizations.Clear()
        Return err.Length = 0
    End Function

    ''' <summary>
    ''' Fills SAMConfig with the organisation (Admins), the person with the user's name (TAB031),
    ''' that person's supplier (TAB022) and the object kinds the supplier sees (TBU028).
    ''' </summary>
    Private Function loadConfig(ByRef err As String) As Boolean
        Dim dt As DataTable = Nothing

        If Not SW.GetDataSys(dt, "SELECT [Key], Name FROM Admins", err) Then Return False
        For Each row As DataRow In dt.Rows
            If String.Equals(row("Name").ToString, SAMConfig.CurrentOrganisation.Name, StringComparison.OrdinalIgnoreCase) Then SAMConfig.CurrentOrganisation.Id = CInt(row("Key"))
        Next
        SAMConfig.CurrentOrganisation.BaseId = GetAdminInfo("BASEADMIN", "1").ToInteger
        SAMConfig.Version = GetAdminInfo("VERSION", "1").ToInteger

        If Not SW.GetDataDB(dt, "SELECT KEYID, FLD_OM, FLD_AD, FLD_KS, FLD011, FLU001, FLU002, FLU003, FLU005 FROM TAB031", "TAB031", err) Then Return False
        For Each row As DataRow In dt.Rows
            If String.Equals(row("FLD_KS").ToString, SAMConfig.CurrentUser.Name, StringComparison.OrdinalIgnoreCase) Then
                With SAMConfig.CurrentPerson
                    .Id = CInt(row("KEYID"))
                    .AdminId = Val(row("FLD_AD").ToString)
                    .Name = row("FLD_OM").ToString
                    .Function = Val(row("FLD011").ToString)
                    .ShowAllPersons = row("FLU005").ToString = "1"
                    .JobStates = row("FLU002").ToString
                    .TicketStates = row("FLU003").ToString
                End With
                SAMConfig.CurrentSupplier.Id = Val(row("FLU001").ToString)
            End If
        Next

        If SAMConfig.CurrentSupplier.Id <> 0 Then
            If Not SW.GetDataDB(dt, "SELECT KEYID, FLD_OM, FLD_AD, FLU001, FLU005, FLU006, FLU007 FROM TAB022", "TAB022", err) Then Return False
            For Each row As DataRow In dt.Select("KEYID = " & SAMConfig.CurrentSupplier.Id)
                With SAMConfig.CurrentSupplier
                    .Name = row("FLD_OM").ToString
                    .AdminId = Val(row("FLD_AD").ToString)
                    .ServiceID = Val(row("FLU001").ToString)
                    .ShowJobs = If(Val(row("FLU005").ToString) = 0, 1, Val(row("FLU005").ToString))
                    .ShowTickets = If(Val(row("FLU006").ToString) = 0, 1, Val(row("FLU006").ToString))
                    .ShowInspections = If(Val(row("FLU007").ToString) = 0, 1, Val(row("FLU007").ToString))
                End With
            Next
            If Not SW.GetDataDB(dt, "SELECT FLU001, FLU002 FROM TBU028 WHERE NOT FLU002 IS NULL", "TBU028", err) Then Return False
            For Each row As DataRow In dt.Select("FLU001 = " & SAMConfig.CurrentSupplier.Id)
                SAMConfig.CurrentSupplier.ObjectSoort.Add(row("FLU002"))
            Next
        End If

        IViewPrefix = GetAdminInfo("IVIEWPREFIX", "")
        AView = GetAdminInfo("AQUAVIEW", "").Length > 0
        If IViewPrefix.Length > 0 Then IView.LoadByPrefix(IViewPrefix, err)
        Return True
    End Function

    ''' <summary>
    ''' A setting of the organisation (TBU016: FLD_ID key, FLD_OM value, FLU001 memo value); offline, with no server to ask, its default.
    ''' </summary>
    Public Function GetAdminInfo(ByVal key As String, ByVal [default] As String, Optional ByVal memo As Boolean = False) As String
        If IsInOfflineMode Then Return [default]
        Return Server.GetAdminInfo(key, [default], memo)
    End Function

    Public Function GetDataDBFromCache(ByRef dataTable As DataTable, ByVal sql As String, ByVal table As String) As Boolean
        Return Server.GetDataDB(dataTable, sql, table, True)
    End Function

    Public Function GetDataDBFromCache(ByRef dataRow As DataRow, ByVal sql As String, ByVal table As String) As Boolean
        Return Server.GetDataDB(dataRow, sql, table, True)
    End Function

    ''' <summary>
    ''' The rights of the user on a form are asked once per session. Offline there is no user and
    ''' no server to ask: the inspections in the offline file were taken out by a user with the
    ''' rights, and the offline screens offer only their editing.
    ''' </summary>
    Public Function HasWinAuthorizationFromCache(ByVal authorization As Integer, ByVal formName As String) As Boolean
        If IsInOfflineMode Then Return True
        If Not authorizations.ContainsKey(formName) Then authorizations(formName) = SW.GetAuthorization(1, formName)
        Return authorizations(formName).BitWiseAnd(authorization)
    End Function

    ''' <summary>
    ''' Whether a user (0 is the current user) is a member of the group (a Users row) with this name.
    ''' </summary>
    Public Function IsMemberOf(ByVal groupName As String, ByVal userKey As Integer) As Boolean
        Dim dt As DataTable = Nothing
        If userKey = 0 Then userKey = SAMConfig.CurrentUser.Id
        If Not GetDataDBFromCache(dt, "SELECT UserRole.[User], Users.Name FROM UserRole INNER JOIN Users ON UserRole.[Role] = Users.[Key]", "UserRole") Then Return False
        Return dt.Rows.Cast(Of DataRow).Any(Function(r) CInt(r("User")) = userKey AndAlso String.Equals(r("Name").ToString, groupName, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>
    ''' Adds to filter (on TAB033) what limits the objects a supplier's user sees: the object kinds
    ''' of the supplier. Without a limit, filter stays as it is.
    ''' </summary>
    Public Sub LoadObjectFilter(ByRef filter As String)
        If SAMConfig.CurrentSupplier.Id <> 0 AndAlso SAMConfig.CurrentSupplier.ObjectSoort.Count > 0 Then
            Dim kinds As String = String.Join(", ", SAMConfig.CurrentSupplier.ObjectSoort.ToArray.Select(Function(k) CInt(k).ToString))
            If filter.Length > 0 Then filter &= " AND "
            filter &= "TAB033.FLD006 IN (" & kinds & ")"
        End If
    End Sub

    ''' <summary>
    ''' A sub-query that gives the keys of the objects the user sees, for "IN (...)".
    ''' </summary>
    Public Function GetObjectFilter() As String
        Dim filter As String = ""
        LoadObjectFilter(filter)
        Return "SELECT TAB033.KEYID FROM TAB033" & If(filter.Length > 0, " WHERE " & filter, "")
    End Function

    Public Function LoadPersonelForComboDataSource(ByRef dt As DataTable, ByVal currentId As Integer) As Boolean
        If Not GetDataDBFromCache(dt, "SELECT KEYID, FLD_OM, FLD005 FROM TAB031 ORDER BY FLD_OM", "TAB031") Then Return False
        dt = dt.Copy
        For Each row As DataRow In dt.Rows
            If IsDate(row("FLD005")) AndAlso CDate(row("FLD005")) < Date.Today AndAlso CInt(row("KEYID")) <> currentId Then row.Delete()
        Next
        dt.AcceptChanges()
        Return True
    End Function

    Public Function LoadSupplierForComboDataSource(ByRef dt As DataTable, ByVal currentId As Integer) As Boolean
        If Not GetDataDBFromCache(dt, "SELECT KEYID, FLD_OM, FLU008 FROM TAB022 ORDER BY FLD_OM", "TAB022") Then Return False
        dt = dt.Copy
        For Each row As DataRow In dt.Rows
            If row("FLU008").ToString <> "1" AndAlso CInt(row("KEYID")) <> currentId Then row.Delete()
        Next
        dt.AcceptChanges()
        Return True
    End Function

    ''' <summary>
    ''' Downloads a document (TBU012) to the temporary folder and opens it in a tab of the program,
    ''' or with the program that Windows has for it.
    ''' </summary>
    Public Sub DownloadShowFile(ByVal documentId As Integer, ByVal inApplication As Boolean)
        Dim file As String = downloadToTemp(documentId)
        If file Is Nothing Then Exit Sub
        If inApplication Then
            MainForm.OpenBrowser("F" & documentId, Path.GetFileName(file), file)
        Else
            Process.Start(file)
        End If
    End Sub

    Public Sub DownloadSaveFile(ByVal documentId As Integer)
        Dim f As Byte() = Nothing
        Dim fileName As String = ""
        Dim err As String = ""
        If Not SW.DownloadDocument(documentId, f, fileName, err) Then
            MsgBox("Het document kan niet worden opgehaald." & ControlChars.NewLine & "Foutmelding: " & err, MsgBoxStyle.Critical)
            Exit Sub
        End If
        Using dlg As New SaveFileDialog With {.FileName = fileName}
            If dlg.ShowDialog = DialogResult.OK Then File.WriteAllBytes(dlg.FileName, f)
        End Using
    End Sub

    Private Function downloadToTemp(ByVal documentId As Integer) As String
        Dim f As Byte() = Nothing
        Dim fileName As String = ""
        Dim err As String = ""
        If Not SW.DownloadDocument(documentId, f, fileName, err) Then
            MsgBox("Het document kan niet worden opgehaald." & ControlChars.NewLine & "Foutmelding: " & err, MsgBoxStyle.Critical)
            Return Nothing
        End If
        Dim file As String = Path.Combine(Path.GetTempPath, documentId & "_" & Path.GetFileName(fileName))
        IO.File.WriteAllBytes(file, f)
        Return file
    End Function

    ''' <summary>
    ''' A picture document scaled to size; on failure fileName holds the error.
    ''' </summary>
    Public Function DownloadImage(ByVal documentId As Integer, ByVal size As Size, ByRef ms As MemoryStream, ByRef fileName As String) As Boolean
        Dim f As Byte() = Nothing
        If Not SW.DownloadDocumentImage(documentId, size, f, fileName) Then Return False
        ms = New MemoryStream(f)
        Return True
    End Function

    ''' <summary>
    ''' An image from the internet, or Nothing when it cannot be had.
    ''' </summary>
    Public Function GetImageFromUrl(ByVal url As String) As Image
        Try
            Using client As New WebClient With {.Proxy = GetProxy()}
                Return Image.FromStream(New MemoryStream(client.DownloadData(url)))
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The marker image of the map from its url, or the program's own marker when it cannot be had.
    ''' </summary>
    Public Function GetMapMarker(ByVal url As String) As Image
        Dim img As Image = GetImageFromUrl(url)
        If img Is Nothing Then img = My.Resources.marker
        Return img
    End Function

    Public Sub OpenBrowserPage(ByVal url As String, ByVal title As String, ByVal key As String, ByVal inApplication As Boolean)
        If inApplication Then
            MainForm.OpenBrowser(key, title, url)
        Else
            Process.Start(url)
        End If
    End Sub

    Public Sub OpenConnectionForm()
        Using frm As New ConnectionForm With {.org = SAMConfig.CurrentOrganisation.Name, .userid = SAMConfig.CurrentUser.Id}
            frm.ShowDialog(MainForm)
        End Using
    End Sub

    ''' <summary>
    ''' The proxy of the connection settings (ConnectionForm), or Nothing for a direct connection.
    ''' </summary>
    Public Function GetProxy() As WebProxy
        Const key As String = "Software\GaldeRia systems\SAM\WinApp\Proxy"
        Dim proxy As WebProxy = Nothing
        If Registry.Functions.ReadCUInteger(key, "UseIE", 0) = 1 Then
            Try
                proxy = TryCast(WebRequest.GetSystemWebProxy, WebProxy)
            Catch
            End Try
        ElseIf Registry.Functions.ReadCUString(key, "Server", "").Length > 0 Then
            proxy = New WebProxy(Registry.Functions.ReadCUString(key, "Server", ""), Registry.Functions.ReadCUInteger(key, "Port", 0))
            If Registry.Functions.ReadCUInteger(key, "ByPassUrl", 0) = 1 Then proxy.BypassList = Registry.Functions.ReadCUString(key, "ByPassUrlList", bypassUrlList).Split(";"c)
        End If
        If proxy IsNot Nothing Then
            If Registry.Functions.ReadCUInteger(key, "UseDefaultCredentials", 0) = 1 Then
                proxy.Credentials = CredentialCache.DefaultCredentials
            ElseIf Registry.Functions.ReadCUString(key, "UserName", "").Length > 0 Then
                proxy.Credentials = New NetworkCredential(Registry.Functions.ReadCUString(key, "UserName", ""), BelmeDex.Shared.Library.Functions.AXCryptography.Decrypt(Registry.Functions.ReadCUString(key, "PassWord", "")), Registry.Functions.ReadCUString(key, "Domain", ""))
            End If
        End If
        Return proxy
    End Function

    ''' <summary>
    ''' Whether the web server answers the url; otherwise err holds why and errNo the HTTP status.
    ''' </summary>
    Public Function CheckWebServer(ByVal url As String, ByRef err As String, ByRef errNo As Integer, ByVal proxy As WebProxy) As Boolean
        Try
            Dim request As HttpWebRequest = WebRequest.Create(url)
            request.Proxy = proxy
            request.Timeout = 10000
            Using response As HttpWebResponse = request.GetResponse
                errNo = response.StatusCode
                Return True
            End Using
        Catch ex As WebException
            err = ex.Message
            If TypeOf ex.Response Is HttpWebResponse Then errNo = CType(ex.Response, HttpWebResponse).StatusCode
        Catch ex As Exception
            err = ex.Message
        End Try
        Return False
    End Function

End Module
