Imports System.IO
Imports System.Threading
Imports BelmeDex.AldeNor.Library
Imports Galderia.SAM.Win.WinApp

''' <summary>
''' Runs the program as its user does: the data stand-in (stubs/AldeNorService) on this machine at the
''' address in the program's settings (App.config), and Main.Main on a thread of its own. The tests
''' work the screens on that thread through OnUi.
''' </summary>
Public Class ProgramFixture
    Implements IDisposable

    Public ReadOnly Service As AldeNorService.SoapHost
    ''' <summary>The tester's own connection, to put data in place and to check what the program wrote.</summary>
    Public ReadOnly Data As ConnectTo
    Private _ui As Thread

    Public Sub New()
        ' As in the program, its iView connection and its settings are read before any web service
        ' call: under Mono, the first one puts System.Web's configuration in place of App.config.
        Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(Main).TypeHandle)
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        ' The program's setting points at the stand-in on this machine, on a port that is free.
        Dim url As String = String.Format("http://localhost:{0}/SmartWare.asmx", port)
        Galderia.SAM.Win.WinApp.My.MySettings.Default("WebServiceUrl") = url
        Service = New AldeNorService.SoapHost(port, Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString("N")))
        Service.Start()
        Dim err As String = ""
        Data = New ConnectTo(url, Nothing, "GaldeRia SAM test", 0, False, err)
        Assert.Equal("", err)
        For Each statement In {"INSERT INTO Admins ([Key], Name, Description, Dirty) VALUES (1, 'test', 'Gemeente Test', 0)",
                         "INSERT INTO Users ([Key], Name, Description, [Type], Password) VALUES (1, 'System', 'Systeem', 1, '')",
                         "INSERT INTO Users ([Key], Name, Description, [Type], Password) VALUES (2, 'beheer', 'Bea Beheer', 1, 'welkom')",
                         "INSERT INTO Users ([Key], Name, Description, [Type], Password) VALUES (360, 'Configuration', 'Applicatiebeheerder', 2, '')",
                         "INSERT INTO UserRole ([User], [Role]) VALUES (2, 360)",
                         "INSERT INTO Authorizations (Admin, UserRole, [Application], Granted, Denied) VALUES (1, 2, 1, 1, 0)",
                         "INSERT INTO Authorizations (Admin, UserRole, [Application], [Form], Granted, Denied) VALUES (1, 2, 1, 'FRA033', 8191, 0)",
                         "INSERT INTO Authorizations (Admin, UserRole, [Application], [Form], Granted, Denied) VALUES (1, 2, 1, 'FRU005', 8191, 0)",
                         "INSERT INTO Authorizations (Admin, UserRole, [Application], [Form], Granted, Denied) VALUES (1, 2, 1, 'FRA057', 8191, 0)"}
            Assert.True(Data.ExecuteDB(statement, False), statement)
        Next
    End Sub

    ''' <summary>The rows of a query on the data stand-in.</summary>
    Public Function Rows(ByVal sql As String) As DataTable
        Dim dt As DataTable = Nothing
        Assert.True(Data.GetDataDB(dt, sql, "X"), sql)
        Return dt
    End Function

    ''' <summary>The first value of a query on the data stand-in.</summary>
    Public Function Value(ByVal sql As String) As Object
        Dim row As DataRow = Nothing
        Assert.True(Data.GetDataDB(row, sql, "X"), sql)
        Return row(0)
    End Function

    ''' <summary>Starts the program and gives its login window.</summary>
    Public Function Start() As LoginForm
        _ui = New Thread(Sub() Main.Main())
        _ui.SetApartmentState(ApartmentState.STA)
        _ui.IsBackground = True
        _ui.Start()
        Return WaitFor(Of LoginForm)()
    End Function

    ''' <summary>Fills in the login window and presses OK, as the user does.</summary>
    Public Sub SignIn(ByVal login As LoginForm, ByVal user As String, ByVal password As String)
        Press(login, Sub()
                        login.OrgCombo.Text = "test"
                        login.UserNameTextBox.Text = user
                        login.PassWordTextBox.Text = password
                        login.Ok.PerformClick()
                    End Sub)
    End Sub

    ''' <summary>The running main window, after starting the program and signing in when needed.</summary>
    Public Function MainWindow() As FormMain
        If Main.MainForm Is Nothing OrElse Main.MainForm.IsDisposed Then SignIn(Start(), "beheer", "welkom")
        Return WaitFor(Of FormMain)()
    End Function

    Public Function WaitFor(Of T As Form)(Optional ByVal seconds As Integer = 30) As T
        Dim until = Date.Now.AddSeconds(seconds)
        Do
            Dim found = OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.IsHandleCreated AndAlso f.Visible)
            If found IsNot Nothing Then Return found
            Thread.Sleep(100)
        Loop While Date.Now < until
        Throw New TimeoutException("Geen venster " & GetType(T).Name & ", wel: " & String.Join(", ", OpenForms.Select(Function(f) f.GetType.Name & " " & f.Text)))
    End Function

    ''' <summary>Waits for a message box, gives its text and presses its first button (OK or Ja).</summary>
    Public Function AnswerMessage(Optional ByVal seconds As Integer = 30) As String
        Dim box As Form = WaitFor(Of Form)(seconds, Function(f) f.GetType.Name = "MessageBoxForm")
        Dim text As String = ""
        OnUi(box, Sub()
                      ' Mono's message box draws its text itself and keeps it in this field.
                      text = box.Text & ": " & CStr(box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                  End Sub)
        Press(box, Sub() box.Controls.OfType(Of Button).OrderBy(Function(b) b.Left).First.PerformClick())
        WaitClosed(box)
        Return text
    End Function

    ''' <summary>Waits until a window that was answered is gone, so that the next question is not taken for it.</summary>
    Public Sub WaitClosed(ByVal window As Form)
        Dim until = Date.Now.AddSeconds(30)
        Do While Not window.IsDisposed AndAlso window.Visible AndAlso Date.Now < until
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>The bytes of a file the program writes, once it has closed it: Mono refuses a read while the writer has it open.</summary>
    Public Function Written(ByVal file As String) As Byte()
        Dim until = Date.Now.AddSeconds(30)
        Do
            Try
                If IO.File.Exists(file) AndAlso New IO.FileInfo(file).Length > 0 Then Return IO.File.ReadAllBytes(file)
            Catch ex As IOException When Date.Now < until
            End Try
            Thread.Sleep(100)
        Loop While Date.Now < until
        Return IO.File.ReadAllBytes(file)
    End Function

    Public Function WaitFor(Of T As Form)(ByVal seconds As Integer, ByVal match As Func(Of Form, Boolean)) As Form
        Dim until = Date.Now.AddSeconds(seconds)
        Do
            Dim found = OpenForms.FirstOrDefault(Function(f) match(f) AndAlso f.IsHandleCreated AndAlso f.Visible)
            If found IsNot Nothing Then Return found
            Thread.Sleep(100)
        Loop While Date.Now < until
        Throw New TimeoutException("Geen melding")
    End Function

    ''' <summary>A control of a screen by its name, also where the screen keeps it private.</summary>
    Public Shared Function Find(Of T As Control)(ByVal screen As Control, ByVal name As String) As T
        Return screen.Controls.Find(name, True).OfType(Of T).First
    End Function

    Private Shared Function OpenForms() As List(Of Form)
        Try
            Return Application.OpenForms.Cast(Of Form).ToList
        Catch ex As InvalidOperationException
            Return New List(Of Form)
        End Try
    End Function

    ''' <summary>Runs work on the program's thread, as an event of the screen would.</summary>
    Public Sub OnUi(ByVal control As Control, ByVal work As Action)
        Dim failure As Exception = Nothing
        control.Invoke(Sub()
                           Try
                               work()
                           Catch ex As Exception
                               failure = ex
                           End Try
                       End Sub)
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Works the display as the user does, with xdotool: its clicks and keys go through Mono's message loop.</summary>
    Public Sub User(ByVal ParamArray words() As String)
        Using xdotool = Process.Start(New ProcessStartInfo("xdotool", String.Join(" ", words.Select(Function(w) """" & w & """"))) With {.UseShellExecute = False})
            xdotool.WaitForExit()
        End Using
        Thread.Sleep(500)
    End Sub

    ''' <summary>Clicks a point of a control on the display.</summary>
    Public Sub ClickOn(ByVal control As Control, ByVal x As Integer, ByVal y As Integer)
        Dim p = OnUi(control, Function() control.PointToScreen(New Drawing.Point(x, y)))
        User("mousemove", p.X.ToString, p.Y.ToString, "click", "1")
    End Sub

    ''' <summary>Starts work on the program's thread without waiting for it, for a click that may open a dialog.</summary>
    Public Sub Press(ByVal control As Control, ByVal work As Action)
        control.BeginInvoke(work)
    End Sub

    ''' <summary>Mono's file dialog makes thumbnails of a folder's pictures on a thread that holds a lock while it waits for
    ''' the window's thread, and closing the dialog waits for that lock: a dialog answered meanwhile hangs. Once the folder
    ''' is shown, this stops the thumbnails from the tests' thread, before the dialog is answered.</summary>
    Public Sub StopThumbnails(ByVal dialog As Form)
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim owner = TryCast(dialog.GetType.GetField("owner", flags).GetValue(dialog), FileDialog)
        If owner Is Nothing Then Return
        Dim view = GetType(FileDialog).GetField("mwfFileView", flags).GetValue(owner)
        Dim until = Date.Now.AddSeconds(5)
        Do While view.GetType.GetField("thumbCreator", flags).GetValue(view) Is Nothing AndAlso Date.Now < until
            Thread.Sleep(50)
        Loop
        view.GetType.GetMethod("StopThumbnailCreation", flags).Invoke(view, Nothing)
    End Sub

    Public Function OnUi(Of T)(ByVal control As Control, ByVal work As Func(Of T)) As T
        Dim result As T
        OnUi(control, Sub() result = work())
        Return result
    End Function

    ''' <summary>Closes the program as its user does, so that its thread ends with the tests.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dim main = Galderia.SAM.Win.WinApp.Main.MainForm
        If main IsNot Nothing AndAlso Not main.IsDisposed AndAlso _ui IsNot Nothing AndAlso _ui.IsAlive Then
            Press(main, Sub() main.Close())
            AnswerMessage()
            _ui.Join(TimeSpan.FromSeconds(30))
        End If
        Service.Stop()
    End Sub
End Class

''' <summary>
''' The program's test classes run one after another. Each class has a program of its own
''' (IClassFixture(Of ProgramFixture)): its own data and a fresh start, closed at the end of the class.
''' </summary>
<CollectionDefinition("Programma")>
Public Class ProgramCollection
End Class
