Imports System.IO
Imports System.Xml
Imports Microsoft.Win32
Imports Galderia.SAM.Win.WinApp

''' <summary>
''' Offline inspections (prepare, work offline, return, reset), the i-View and AquaView
''' tabs of an object and the outside web services that cannot be reached here.
''' </summary>
<Collection("Programma")>
Public Class OfflineIViewTests
    Implements IClassFixture(Of ProgramFixture)
    Implements IDisposable

    Private Const OrgKey As String = "Software\GaldeRia systems\SAM\WinApp\test"
    Private ReadOnly _program As ProgramFixture
    Private ReadOnly _offlineFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "test", "inspections.xml")
    Private ReadOnly _savedRegistry As New Dictionary(Of String, Object)
    Private ReadOnly _savedFile As Byte()

    Public Sub New(ByVal program As ProgramFixture)
        _program = program
        ' The registry and the offline file belong to everyone on this machine: they are put back.
        Using key = Registry.CurrentUser.OpenSubKey(OrgKey)
            For Each name In {"HasOfflineData", "OfflineFileName"}
                _savedRegistry(name) = If(key Is Nothing, Nothing, key.GetValue(name))
            Next
        End Using
        If File.Exists(_offlineFile) Then _savedFile = File.ReadAllBytes(_offlineFile)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Using key = Registry.CurrentUser.CreateSubKey(OrgKey)
            For Each pair In _savedRegistry
                If pair.Value Is Nothing Then key.DeleteValue(pair.Key, False) Else key.SetValue(pair.Key, pair.Value)
            Next
        End Using
        If _savedFile IsNot Nothing Then
            File.WriteAllBytes(_offlineFile, _savedFile)
        ElseIf File.Exists(_offlineFile) Then
            File.Delete(_offlineFile)
        End If
    End Sub

#Region "Helpers"

    Private Function Key(ByVal table As String, ByVal where As String) As Integer
        Dim row As DataRow = Nothing
        Assert.True(_program.Data.GetDataDB(row, "SELECT KEYID FROM " & table & " WHERE " & where, "X"), table & " " & where)
        Return CInt(row("KEYID"))
    End Function

    Private Sub Execute(ByVal ParamArray statements As String())
        For Each statement In statements
            Assert.True(_program.Data.ExecuteDB(statement, False), statement)
        Next
    End Sub

    ''' <summary>An object of its own type and city with one open inspection; gives the inspection's key.</summary>
    Private Function SeedInspection(ByVal code As String, ByVal typeCode As String) As Integer
        Dim existing As DataRow = Nothing
        If Not _program.Data.GetDataDB(existing, "SELECT KEYID FROM TAB002 WHERE FLD_ID = '" & typeCode & "'", "X") Then
            Execute("INSERT INTO TAB002 (FLD_ID, FLD_OM, FLD001, FLD_AD) VALUES ('" & typeCode & "', 'Gemaal " & typeCode & "', 'Gemalen " & typeCode & "', 1)",
                    "INSERT INTO TAB023 (FLD_ID, FLD_OM, FLD_AD) VALUES ('" & typeCode & "', 'Dorp " & typeCode & "', 1)")
        End If
        Execute(String.Format("INSERT INTO TAB033 (FLD_ID, FLD_OM, FLD_AD, FLD006, FLD001, FLU060) VALUES ('{0}', 'Gemaal {0}', 1, {1}, {2}, '1')",
                              code, Key("TAB002", "FLD_ID = '" & typeCode & "'"), Key("TAB023", "FLD_ID = '" & typeCode & "'")))
        Dim objectKey = Key("TAB033", "FLD_ID = '" & code & "'")
        Execute(String.Format("INSERT INTO TBU004 (GUID, FLD_ID, FLD_OM, FLD_AD, FLU001, FLU003) VALUES ('{0}', '{1}', 'Inspectie {1}', 1, {2}, '1')", Guid.NewGuid, code, objectKey))
        Return Key("TBU004", "FLU001 = " & objectKey)
    End Function

    ''' <summary>All controls of a type under a control, also in closed tabs.</summary>
    Private Shared Function FindAll(Of T As Control)(ByVal parent As Control) As List(Of T)
        Dim found As New List(Of T)
        For Each child As Control In parent.Controls
            If TypeOf child Is T Then found.Add(DirectCast(child, T))
            found.AddRange(FindAll(Of T)(child))
        Next
        Return found
    End Function

    ''' <summary>Clicks, as the user does, the cell in column of the list row that shows text.</summary>
    Private Sub ClickCell(ByVal list As ListCtrl, ByVal text As String, ByVal column As String)
        Dim view = FindAll(Of DataGridView)(list.UltraGrid1).First
        _program.OnUi(list, Sub()
                                Dim row = view.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells.Cast(Of DataGridViewCell).Any(Function(c) CStr(c.FormattedValue) = text))
                                GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                    Invoke(view, {New DataGridViewCellEventArgs(view.Columns(column).Index, row.Index)})
                            End Sub)
    End Sub

    ''' <summary>Opens the group "Beheer &amp; configuratie" of the navigator and clicks one of its buttons.</summary>
    Private Sub ClickManagement(ByVal main As FormMain, ByVal button As Button)
        Dim navigator = ProgramFixture.Find(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar)(main, "NavigatorBar")
        _program.OnUi(main, Sub() navigator.Groups.Item("Management").Expanded = True)
        Assert.True(_program.OnUi(main, Function() button.Visible), button.Name)
        _program.OnUi(main, Sub() button.PerformClick())
    End Sub

    ''' <summary>Waits for the progress window to offer its close button, gives its message and closes it.</summary>
    Private Function CloseProgress() As String
        Dim until = Date.Now.AddSeconds(20)
        Do
            Dim progress = Application.OpenForms.OfType(Of FormProgress).FirstOrDefault(Function(f) f.Visible AndAlso f.btnClose.Visible AndAlso f.btnClose.Text = "Sluiten")
            If progress IsNot Nothing Then
                Dim message = _program.OnUi(progress, Function() progress.lblText.Text)
                _program.OnUi(progress, Sub() progress.btnClose.PerformClick())
                Return message
            End If
            Threading.Thread.Sleep(100)
        Loop While Date.Now < until
        Throw New TimeoutException("Geen voortgangsvenster; " & _program.AnswerMessage(1))
    End Function

    ''' <summary>Puts the inspections in the offline file, as the list's action button does in PreparesInspectionsForOfflineUse.</summary>
    Private Function TakeOffline(ByVal main As FormMain, ByVal ParamArray inspections As Integer()) As String
        Registry.CurrentUser.CreateSubKey(OrgKey).SetValue("HasOfflineData", 0)
        _program.Press(main, Sub() InspectionModel.SaveInspectionsToOfflineMap(New ArrayList(inspections)))
        Assert.Contains("opgehaald voor offline gebruik", CloseProgress())
        Return CStr(Registry.CurrentUser.OpenSubKey(OrgKey).GetValue("OfflineFileName"))
    End Function

    ''' <summary>Closes the main window as the user does, answering its question.</summary>
    Private Sub CloseProgram(ByVal main As FormMain)
        _program.Press(main, Sub() main.Close())
        Assert.Contains("SAM sluiten?", _program.AnswerMessage())
        Dim until = Date.Now.AddSeconds(30)
        Do While Not main.IsDisposed AndAlso Date.Now < until
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>Runs the protected event method of a control, as the user's action does.</summary>
    Private Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        _program.OnUi(control, Sub() GetType(Control).GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {e}))
    End Sub

    ''' <summary>
    ''' The object with the i-View station "123" of customer AB: the stand-in answers on the program's
    ''' endpoint from the data written here, the program has the prefix "ab" and the user the right
    ''' FRU021. Everything is put back after work.
    ''' </summary>
    Private Sub WithIView(ByVal code As String, ByVal work As Action(Of FormMain, ObjectForm, Integer))
        Dim today = Date.UtcNow.Date, yesterday = today.AddDays(-1)
        Dim t = Function(d As Date, time As String) d.ToString("yyyy-MM-dd") & "T" & time & "Z"
        Dim dataFile = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString("N") & ".xml")
        File.WriteAllText(dataFile, "<iview><customer prefix=""AB"">" &
            "<station referenceNumber=""123"" name=""Gemaal 1"" online=""true"" inAlarm=""true"">" &
            "<sensor number=""1"" text=""Hoogwater"" isAlarm=""true"" value=""Ja""><alarm time=""" & t(yesterday, "10:00:00") & """ priority=""2"" active=""true""/></sensor>" &
            "<sensor number=""2"" text=""Niveau"" unit=""m"" hasLogs=""true"" value=""1.25"">" &
            "<value time=""" & t(yesterday, "10:00:00") & """>1.20</value><value time=""" & t(yesterday, "11:00:00") & """>2:30</value></sensor>" &
            "</station><station referenceNumber=""124"" name=""Gemaal 2""/></customer></iview>")
        ' The port of the program's i-View endpoint (App.config; System.Web's configuration hides the section here).
        Dim endpoint = XDocument.Load(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile).Descendants("endpoint").First.@address
        Dim host = iViewStub.iViewData.Start(New Uri(endpoint).Port, dataFile)
        Execute("INSERT INTO Authorizations (Admin, UserRole, [Application], [Form], Granted, Denied) VALUES (1, 2, 1, 'FRU021', 1, 0)",
                "INSERT INTO TAB033 (FLD_ID, FLD_OM, FLD_AD, FLU060) VALUES ('" & code & "', 'Gemaal " & code & "', 1, '1')")
        Dim objectKey = Key("TAB033", "FLD_ID = '" & code & "'")
        Try
            ' What the login does with the setting IVIEWPREFIX (loadConfig), here on this thread: see OnUiFree.
            Dim main = _program.MainWindow()
            Galderia.SAM.Win.WinApp.Main.IViewPrefix = "ab"
            Dim err As String = ""
            Assert.True(Galderia.SAM.Win.WinApp.Main.IView.LoadByPrefix("ab", err), err)
            OnUiFree(main, Sub() main.OpenObject(CStr(objectKey)))
            Dim passport = _program.OnUi(main, Function() DirectCast(main.windowContainer.GetWindowObject("O" & objectKey), ObjectForm))
            work(main, passport, objectKey)
            _program.OnUi(main, Sub() main.windowContainer.CloseWindow("O" & objectKey))
        Finally
            Execute("DELETE FROM Authorizations WHERE [Form] = 'FRU021'")
            Galderia.SAM.Win.WinApp.Main.IViewPrefix = ""
            Galderia.SAM.Win.WinApp.Main.IView.LoadByPrefix("", "")
            host.Close()
            File.Delete(dataFile)
        End Try
    End Sub

    ''' <summary>
    ''' OnUi for work that calls i-View. Mono's WCF client, called on a thread with the WinForms
    ''' synchronization context, at times waits for a continuation posted to that very thread and
    ''' times out after a minute; the work runs there without it (also for the controls it creates).
    ''' </summary>
    Private Sub OnUiFree(ByVal control As Control, ByVal work As Action)
        _program.OnUi(control, Sub()
                                   Dim context = Threading.SynchronizationContext.Current
                                   ' New controls put it back unless told not to.
                                   WindowsFormsSynchronizationContext.AutoInstall = False
                                   Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
                                   Try
                                       work()
                                   Finally
                                       Threading.SynchronizationContext.SetSynchronizationContext(context)
                                       WindowsFormsSynchronizationContext.AutoInstall = True
                                   End Try
                               End Sub)
    End Sub

    ''' <summary>Selects, as a click does, the list row that shows text.</summary>
    Private Sub SelectRow(ByVal list As ListCtrl, ByVal text As String)
        Dim view = FindAll(Of DataGridView)(list.UltraGrid1).First
        OnUiFree(list, Sub()
                                Dim row = view.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells.Cast(Of DataGridViewCell).Any(Function(c) CStr(c.FormattedValue) = text))
                                view.CurrentCell = row.Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
                            End Sub)
    End Sub

#End Region

    <Fact>
    Public Sub PreparesInspectionsForOfflineUse()
        Dim first = SeedInspection("OFL-105A", "OFL")
        Dim second = SeedInspection("OFL-105B", "OFL")
        Dim main = _program.MainWindow()
        ClickManagement(main, main.btnOfflineData)
        Dim list = _program.OnUi(main, Function() DirectCast(main.windowContainer.GetWindowObject("L-OFFLINEINSPECTIONS"), ListCtrl))
        ClickCell(list, "OFL-105A", "CheckBox")
        ClickCell(list, "OFL-105B", "CheckBox")
        ' An earlier offline file is there: the program asks before it is overwritten.
        Registry.CurrentUser.CreateSubKey(OrgKey).SetValue("HasOfflineData", 2)
        _program.Press(main, Sub() list.btnAction.PerformClick())
        Assert.Contains("overschreven", _program.AnswerMessage())
        Assert.Contains("Er zijn 2 inspecties opgehaald voor offline gebruik", CloseProgress())
        _program.OnUi(main, Sub() main.windowContainer.CloseWindow("L-OFFLINEINSPECTIONS"))

        Assert.Equal(2, CInt(Registry.CurrentUser.OpenSubKey(OrgKey).GetValue("HasOfflineData")))
        Dim xml As New XmlDocument
        xml.Load(CStr(Registry.CurrentUser.OpenSubKey(OrgKey).GetValue("OfflineFileName")))
        Assert.Equal("2", xml.DocumentElement.GetAttribute("version"))
        Assert.Equal({first.ToString, second.ToString}, xml.SelectNodes("inspections/inspection/fields/field[@name='id']").Cast(Of XmlElement).Select(Function(f) f.InnerText).ToArray)
        Assert.Equal("Gemalen OFL", xml.SelectSingleNode("inspections/inspection/object/fields/field[@name='soortdesc']").InnerText)
    End Sub

    <Fact>
    Public Sub WorksOfflineAndSavesTheInspectionInTheFile()
        Dim inspection = SeedInspection("OFL-106", "OFL6")
        ' Two suppliers: the offline file carries them for the inspection's choice of supplier.
        Execute("INSERT INTO TAB022 (FLD_OM, FLD_AD, FLU008) VALUES ('Pompservice BV', 1, '1')", "INSERT INTO TAB022 (FLD_OM, FLD_AD, FLU008) VALUES ('Elektro BV', 1, '1')")
        Dim supplier = Key("TAB022", "FLD_OM = 'Pompservice BV'")
        Dim offlineFile = TakeOffline(_program.MainWindow(), inspection)
        CloseProgram(_program.MainWindow())

        ' A new start with the data service stopped: the program has no server.
        Dim url = Galderia.SAM.Win.WinApp.My.MySettings.Default("WebServiceUrl")
        Galderia.SAM.Win.WinApp.My.MySettings.Default("WebServiceUrl") = "http://localhost:1/SmartWare.asmx"
        Galderia.SAM.Win.WinApp.Main.Server = Nothing
        Dim login = _program.Start()
        Assert.True(_program.OnUi(login, Function() login.btnOffline.Visible))
        _program.Press(login, Sub() login.btnOffline.PerformClick())
        Dim main = _program.WaitFor(Of FormMain)()
        Try
            Assert.True(Galderia.SAM.Win.WinApp.Main.IsInOfflineMode)
            Assert.Contains("test (Offline)", _program.OnUi(main, Function() main.Text))
            ' The navigator has a group per kind of object, with the places and the objects of the file.
            Dim navigator = ProgramFixture.Find(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar)(main, "NavigatorBar")
            Dim group = _program.OnUi(main, Function() navigator.Groups.Cast(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup).Single(Function(g) g.Text = "Gemalen OFL6"))
            Dim tree = DirectCast(_program.OnUi(main, Function() group.Container.Controls(0)), TreeView)
            _program.OnUi(main, Sub()
                                    group.Expanded = True
                                    tree.ExpandAll()
                                End Sub)
            Dim node = _program.OnUi(main, Function() tree.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "OFL-106 - Gemaal OFL-106"))
            Assert.Equal("Dorp OFL6", _program.OnUi(main, Function() node.Parent.Text))
            Dim bounds = _program.OnUi(main, Function() node.Bounds)
            Raise(tree, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, bounds.X + 2, bounds.Y + 2, 0))

            ' The inspection opens from the file; a remark is entered, a supplier chosen and both saved back to the file.
            Dim page = _program.OnUi(main, Function() DirectCast(main.windowContainer.GetWindowObject("I" & inspection), ObjectInspectionV2Ctrl))
            Assert.Equal("OFL-106", _program.OnUi(main, Function() page.txtObject.Text))
            Assert.False(_program.OnUi(main, Function() page.btnCloseInspection.Visible))
            _program.OnUi(main, Sub() page.txtRemarks.Value = "Pomp 2 maakt lawaai")
            Raise(page.txtRemarks, "OnValidated", EventArgs.Empty)
            _program.OnUi(main, Sub() page.cmbSupplier.Value = supplier)
            Raise(page.cmbSupplier, "OnValidated", EventArgs.Empty)
            _program.OnUi(main, Sub() page.btnSave.PerformClick())
            Dim xml As New XmlDocument
            xml.Load(offlineFile)
            Dim remarks = DirectCast(xml.SelectSingleNode("inspections/inspection[fields/field[@name='id']='" & inspection & "']/fields/field[@name='remarks']"), XmlElement)
            Assert.Equal("Pomp 2 maakt lawaai", remarks.InnerText)
            Assert.Equal("1", remarks.GetAttribute("changed"))
            Assert.Equal(supplier.ToString, remarks.SelectSingleNode("../field[@name='supplier'][@changed='1']/value").InnerText)
            Assert.True(IsDBNull(_program.Value("SELECT FLU008 FROM TBU004 WHERE KEYID = " & inspection)), "offline blijft de database zoals hij was")
        Finally
            CloseProgram(main)
            Galderia.SAM.Win.WinApp.My.MySettings.Default("WebServiceUrl") = url
        End Try
    End Sub

    <Fact>
    Public Sub ReturnsTheOfflineInspectionsToTheDatabase()
        Dim changed = SeedInspection("OFL-107A", "OFL7")
        Dim untouched = SeedInspection("OFL-107B", "OFL7")
        Dim offlineFile = TakeOffline(_program.MainWindow(), changed, untouched)
        ' The file as the offline program leaves it: a remark and a meter reading entered for one inspection.
        Dim xml As New XmlDocument
        xml.Load(offlineFile)
        Dim inspection = xml.SelectSingleNode("inspections/inspection[fields/field[@name='id']='" & changed & "']")
        Dim remarks = DirectCast(inspection.SelectSingleNode("fields/field[@name='remarks']"), XmlElement)
        remarks.SetAttribute("changed", "1")
        remarks.SelectSingleNode("value").InnerText = "Vlotter vervangen"
        DirectCast(inspection.SelectSingleNode("measurements/general/measurement[@unitid='KWH1']"), XmlElement).SetAttribute("value", "1234")
        xml.Save(offlineFile)

        ' The button to return them shows after a new start, once the file is there.
        CloseProgram(_program.MainWindow())
        Dim main = _program.MainWindow()
        ClickManagement(main, main.btnSaveOfflineData)
        Assert.Contains("Er zijn 1 inspecties opgeslagen", CloseProgress())
        Assert.Equal("Vlotter vervangen", _program.Value("SELECT FLU008 FROM TBU004 WHERE KEYID = " & changed))
        Assert.True(IsDBNull(_program.Value("SELECT FLU008 FROM TBU004 WHERE KEYID = " & untouched)))
        Assert.Equal("1234", _program.Value("SELECT FLD_OM FROM TBU025 WHERE FLU003 = 'KWH1' AND FLU005 = '" & changed & "'").ToString)
        ' The file is kept.
        xml.Load(offlineFile)
        Assert.Equal(2, xml.SelectNodes("inspections/inspection").Count)
    End Sub

    <Fact>
    Public Sub ResetsOfflineInspections()
        Dim first = SeedInspection("OFL-108A", "OFL8")
        Dim second = SeedInspection("OFL-108B", "OFL8")
        Execute("UPDATE TBU004 SET FLU003 = '4', FLU002 = '2024-05-01 00:00:00' WHERE KEYID IN (" & first & ", " & second & ")")
        Dim main = _program.MainWindow()
        ClickManagement(main, main.btnConfigInspections)
        Dim config = _program.OnUi(main, Function() DirectCast(main.windowContainer.GetWindowObject("CONFIG3"), ConfigForm))
        _program.OnUi(main, Sub() config.MainTabStrip.Tabs("ResetInspections").Selected = True)
        Dim list = _program.OnUi(main, Function() FindAll(Of ListInspectionsCtrl)(config).Single(Function(l) l.Visible))
        ClickCell(list, "OFL-108A", "CheckBox")
        ClickCell(list, "OFL-108B", "CheckBox")
        _program.Press(main, Sub() list.btnAction.PerformClick())
        Assert.Contains("Er zijn 2 offline inspecties hersteld", CloseProgress())
        For Each inspection In {first, second}
            Assert.Equal("1", _program.Value("SELECT FLU003 FROM TBU004 WHERE KEYID = " & inspection))
            Assert.True(IsDBNull(_program.Value("SELECT FLU002 FROM TBU004 WHERE KEYID = " & inspection)))
        Next
        ' The list shows what is still offline: with nothing left, "no records" instead of the grid.
        Assert.True(_program.OnUi(main, Function() Not list.UltraGrid1.Visible OrElse Not FindAll(Of DataGridView)(list).First.Rows.Cast(Of DataGridViewRow).Any(Function(r) r.Cells.Cast(Of DataGridViewCell).Any(Function(c) CStr(c.FormattedValue) = "OFL-108A"))))
        _program.OnUi(main, Sub() main.windowContainer.CloseWindow("CONFIG3"))
    End Sub

    <Fact>
    Public Sub ShowsTheIViewPortalOfTheObject()
        WithIView("IVW-109", Sub(main, passport, objectKey)
                                 ' The object's tab shows the portal once a station is linked.
                                 Execute("INSERT INTO TBU020 (FLU001, FLU002, FLU004) VALUES ('AB', '123', " & objectKey & ")")
                                 Dim tabs = passport.MainTabStrip
                                 Assert.True(_program.OnUi(main, Function() tabs.Tabs("IView").Visible))
                                 _program.OnUi(main, Sub() tabs.Tabs("IView").Selected = True)
                                 Assert.True(_program.OnUi(main, Function() passport.IViewBrowser.Visible))
                                 ' Mono's browser has no engine and keeps no address: the page is the one the login's prefix
                                 ' (in the service's spelling) and the linked station give.
                                 Assert.Equal("https://www.i-view.nl/Default.aspx?s=AB123", Galderia.SAM.Win.WinApp.Main.IView.GetIViewUrl("123"))
                             End Sub)
    End Sub

    <Fact>
    Public Sub LinksIViewSensorsAndImportsTheirHistory()
        WithIView("IVW-110", Sub(main, passport, objectKey)
                                 OnUiFree(main, Sub() passport.MainTabStrip.Tabs("IViewData").Selected = True)
                                 Dim page = _program.OnUi(main, Function() FindAll(Of ObjectIViewCtrl)(passport).Single)
                                 ' Link the station: both stations of customer AB are offered.
                                 Assert.Equal(2, _program.OnUi(main, Function() DirectCast(page.cmbIViewStation.DataSource, Infragistics.Win.UltraWinDataSource.UltraDataSource).Rows.Count))
                                 OnUiFree(main, Sub() page.cmbIViewStation.Value = "123")
                                 Assert.Equal("123", _program.Value("SELECT FLU002 FROM TBU020 WHERE FLU003 IS NULL AND FLU004 = " & objectKey))
                                 ' The station's sensors with their live values; link the level sensor.
                                 OnUiFree(main, Sub() page.btnAddFromIView.PerformClick())
                                 SelectRow(page.ListCtrl1, "Niveau")
                                 Assert.Equal("1.25", _program.OnUi(main, Function() CStr(page.txtValue.Value)))
                                 OnUiFree(main, Sub() page.uccDatumBeginStand.Value = New Date(2024, 3, 1))
                                 OnUiFree(main, Sub() page.btnSave.PerformClick())
                                 Dim sensor = Key("TBU020", "FLU003 = '2' AND FLU004 = " & objectKey)
                                 ' The start reading's date has a field of its own.
                                 Assert.Equal(New Date(2024, 3, 1), CDate(_program.Value("SELECT FLU014 FROM TBU020 WHERE KEYID = " & sensor)))
                                 Assert.Equal("3", _program.Value("SELECT FLU006 FROM TBU020 WHERE KEYID = " & sensor))
                                 Assert.Equal("Niveau", _program.Value("SELECT FLD_OM FROM TBU020 WHERE KEYID = " & sensor))
                                 ' Back to the linked sensors: the history since yesterday comes from i-View.
                                 OnUiFree(main, Sub() page.btnAddFromIView.PerformClick())
                                 SelectRow(page.ListCtrl1, "Niveau")
                                 ' A stored value sensor (type 3) keeps its meter fields open.
                                 Assert.True(_program.OnUi(main, Function() page.txtBeginStand.Enabled))
                                 OnUiFree(main, Sub() page.uccHistorySince.Value = Date.Today.AddDays(-1))
                                 Assert.Equal(2, _program.OnUi(main, Function() page.lvHistory.Items.Count))
                                 ' The import continues from the last one (a day ago) and stores "2:30" as 150 minutes.
                                 Execute("UPDATE TBU020 SET FLU010 = '" & Date.Today.AddDays(-1).ToString("yyyy-MM-dd") & " 00:00:00' WHERE KEYID = " & sensor)
                                 OnUiFree(main, Sub() page.btnLoadHistoryFromIView.PerformClick())
                                 Dim history As DataTable = Nothing
                                 Assert.True(_program.Data.GetDataDB(history, "SELECT FLU003 FROM TBU023 WHERE FLU001 = " & sensor & " ORDER BY FLU002", "X"))
                                 Assert.Equal({1.2D, 150D}, history.Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0))).ToArray)
                                 Assert.False(IsDBNull(_program.Value("SELECT FLU010 FROM TBU020 WHERE KEYID = " & sensor)))
                             End Sub)
    End Sub

    <Fact>
    Public Sub LinksAnAquaViewStationAndItsAlarmCodes()
        Execute("INSERT INTO TBU016 (FLD_ID, FLD_OM, FLD_AD) VALUES ('AQUAVIEW', 'gebruiker;geheim', 1)",
                "INSERT INTO Authorizations (Admin, UserRole, [Application], [Form], Granted, Denied) VALUES (1, 2, 1, 'FRU033', 1, 0)",
                "INSERT INTO TAB033 (FLD_ID, FLD_OM, FLD_AD, FLU060) VALUES ('AQV-111', 'Gemaal AQV-111', 1, '1')",
                "INSERT INTO TBU029 (FLD_ID, FLD_OM, FLU001, FLU002, FLD_AD) VALUES ('R111', 'Aquaview Noord', 'S111', 'Noord', 1)",
                "INSERT INTO TBU029 (FLD_ID, FLD_OM, FLU001, FLU002, FLD_AD) VALUES ('R112', 'Aquaview Zuid', 'S112', 'Zuid', 1)",
                "INSERT INTO TBU031 (FLD_ID, FLD_OM, FLD_AD) VALUES ('HW111', 'Hoogwater', 1)",
                "INSERT INTO TBU031 (FLD_ID, FLD_OM, FLD_AD) VALUES ('SP111', 'Spanning weg', 1)")
        Dim objectKey = Key("TAB033", "FLD_ID = 'AQV-111'"), station = Key("TBU029", "FLD_ID = 'R111'")
        Execute("INSERT INTO TBU030 (FLD_ID, FLD_OM, FLU001, FLU002, FLU003, FLU004, FLU005, FLD_AD) VALUES ('A111', 'Hoog niveau put', " & station & ", 'HW111', '2', '2024-05-01 10:15:31', '1', 1)")
        Try
            CloseProgram(_program.MainWindow())
            Dim main = _program.MainWindow()
            Assert.True(Galderia.SAM.Win.WinApp.Main.AView)
            _program.OnUi(main, Sub() main.OpenObject(CStr(objectKey)))
            Dim passport = _program.OnUi(main, Function() DirectCast(main.windowContainer.GetWindowObject("O" & objectKey), ObjectForm))
            Assert.True(_program.OnUi(main, Function() passport.MainTabStrip.Tabs("AquaView").Visible))
            _program.OnUi(main, Sub() passport.MainTabStrip.Tabs("AquaView").Selected = True)
            Dim page = _program.OnUi(main, Function() FindAll(Of ObjectAquaViewCtrl)(passport).Single)
            ' Both unlinked stations are offered; the chosen one shows its alarms and is linked to the object.
            Assert.Equal(2, _program.OnUi(main, Function() DirectCast(page.cmbAquaViewStation.DataSource, DataTable).Select("FLU001 IN ('S111', 'S112')").Length))
            _program.OnUi(main, Sub() page.cmbAquaViewStation.Value = station)
            _program.OnUi(main, Sub() page.btnConnectAquaView.PerformClick())
            Assert.Equal(objectKey, CInt(_program.Value("SELECT FLU003 FROM TBU029 WHERE KEYID = " & station)))
            Assert.Equal(station, _program.OnUi(main, Function() CInt(page.cmbAquaViewStation.Value)))
            Dim alarms = FindAll(Of DataGridView)(page.ListCtrl1).First
            Assert.True(_program.OnUi(main, Function() alarms.Rows.Cast(Of DataGridViewRow).Any(Function(r) r.Cells.Cast(Of DataGridViewCell).Any(Function(c) CStr(c.FormattedValue) = "Hoog niveau put"))))
            ' An alarm code needs a code and a description.
            _program.Press(main, Sub() page.btnAddCode.PerformClick())
            Assert.Contains("Alarmcode en omschrijving zijn verplicht", _program.AnswerMessage())
            _program.OnUi(main, Sub()
                                    page.cmbAlarmCodes.ToggleDropdown()
                                    page.cmbAlarmCodes.ToggleDropdown()
                                    page.cmbAlarmCodes.Value = Key("TBU031", "FLD_ID = 'HW111'")
                                    page.txtDescription.Value = "Put loopt over"
                                End Sub)
            _program.OnUi(main, Sub() page.btnAddCode.PerformClick())
            Assert.Equal("Put loopt over", _program.Value("SELECT FLD_OM FROM TBU032 WHERE FLU003 = " & objectKey & " AND FLU001 = " & Key("TBU031", "FLD_ID = 'HW111'")))
            ' The code now applies to the object, so it is no longer offered; the other is.
            _program.OnUi(main, Sub() page.cmbAlarmCodes.ToggleDropdown())
            Dim offered = _program.OnUi(main, Function() DirectCast(page.cmbAlarmCodes.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("FLD_OM"))).ToList)
            _program.OnUi(main, Sub() page.cmbAlarmCodes.ToggleDropdown())
            Assert.Contains("SP111 - Spanning weg", offered)
            Assert.DoesNotContain("HW111 - Hoogwater", offered)
            _program.OnUi(main, Sub() main.windowContainer.CloseWindow("O" & objectKey))
        Finally
            Execute("DELETE FROM TBU016 WHERE FLD_ID = 'AQUAVIEW'", "DELETE FROM Authorizations WHERE [Form] = 'FRU033'")
        End Try
    End Sub

    <Fact>
    Public Sub KeepsWorkingWithoutTheOutsideWebServices()
        Execute(String.Format("INSERT INTO TAB033 (FLD_ID, FLD_OM, FLD_AD, FLU060, FLU003, FLU004) VALUES ('WEB-112', 'Gemaal WEB-112', 1, '1', '{0}', '{1}')", 51.833, 4.753))
        Dim objectKey = Key("TAB033", "FLD_ID = 'WEB-112'")
        Dim main = _program.MainWindow()
        _program.OnUi(main, Sub() main.OpenObject(CStr(objectKey)))
        Dim details = _program.OnUi(main, Function() DirectCast(main.windowContainer.GetWindowObject("O" & objectKey), ObjectForm).ObjectDetailsCtrl1)
        Try
            ' The map of the location: the pin from Google's chart service cannot be had, the program's own marker stands.
            _program.OnUi(main, Sub() details.ebPassPort.Groups("Location").Expanded = True)
            Dim pin = _program.OnUi(main, Function() details.MapControl1.l.Overlays.SelectMany(Function(o) o.Markers).OfType(Of MapControl.GMapMarkerLabel).Single)
            Assert.Equal(Galderia.SAM.Win.WinApp.My.Resources.marker.Size, _program.OnUi(main, Function() pin.Size))
            ' Street View gives no photo here, in any direction; the screen stays usable.
            _program.OnUi(main, Sub() details.btnShowStreetView.PerformClick())
            _program.OnUi(main, Sub() details.utscStreetview.Tabs("Z").Selected = True)
            Assert.Null(_program.OnUi(main, Function() details.UltraPictureBox2.Image))
            Assert.True(_program.OnUi(main, Function() details.btnShowMap.Visible))
        Finally
            _program.OnUi(main, Sub() main.windowContainer.CloseWindow("O" & objectKey))
        End Try
    End Sub

End Class
