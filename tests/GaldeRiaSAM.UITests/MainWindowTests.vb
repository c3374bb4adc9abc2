Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports BelmeDex.Shared.Library.Registry
Imports Galderia.SAM.Win.WinApp
Imports Galderia.SAM.Win.WinApp.Main
Imports GaldeRia.SAM.Library.Models.BaseModel
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTree

''' <summary>Start offline, the main window's settings, ribbon, navigator, search, lists and tabs.</summary>
<Collection("Programma")>
Public Class MainWindowTests
    Implements IClassFixture(Of ProgramFixture)

    Private Const AppKey As String = "Software\GaldeRia systems\SAM\WinApp"
    Private ReadOnly _program As ProgramFixture

    Public Sub New(ByVal program As ProgramFixture)
        _program = program
    End Sub

    ''' <summary>The main window with two kinds of objects in the navigator and one list; it is started again when it does not show them yet.</summary>
    Private Function MainWithObjects() As FormMain
        If Not Exists("SELECT KEYID FROM TAB002 WHERE FLD_ID = 'MWGEM'") Then
            For Each statement In {"INSERT INTO TAB002 (FLD_ID, FLD_OM, FLD_AD, FLD001) VALUES ('MWGEM', 'Gemaal', 1, 'MW Gemalen')",
                                   "INSERT INTO TAB002 (FLD_ID, FLD_OM, FLD_AD, FLD001) VALUES ('MWPUT', 'Put', 1, 'MW Putten')",
                                   "INSERT INTO TAB023 (FLD_ID, FLD_OM, FLD_AD) VALUES ('MWA', 'Mwdorp', 1)",
                                   "INSERT INTO TAB033 (FLD_ID, FLD_OM, FLD_AD, FLD001, FLD006, FLU001, FLU060) SELECT 'MW-G1', 'Gemaal Dijk', 1, TAB023.KEYID, TAB002.KEYID, '1', '1' FROM TAB023, TAB002 WHERE TAB023.FLD_ID = 'MWA' AND TAB002.FLD_ID = 'MWGEM'",
                                   "INSERT INTO TAB033 (FLD_ID, FLD_OM, FLD_AD, FLD001, FLD006, FLU001, FLU060) SELECT 'MW-G2', 'Gemaal Dijk Zuid', 1, TAB023.KEYID, TAB002.KEYID, '2', '1' FROM TAB023, TAB002 WHERE TAB023.FLD_ID = 'MWA' AND TAB002.FLD_ID = 'MWGEM'",
                                   "INSERT INTO TAB033 (FLD_ID, FLD_OM, FLD_AD, FLD001, FLD006, FLU001, FLU060) SELECT 'MW-P1', 'Put Kerkplein', 1, TAB023.KEYID, TAB002.KEYID, '3', '1' FROM TAB023, TAB002 WHERE TAB023.FLD_ID = 'MWA' AND TAB002.FLD_ID = 'MWPUT'",
                                   "INSERT INTO TBU015 (FLD_OM, FLU001, FLU002, FLU004, FLU005, FLU007, FLU010) VALUES ('MW Objecten', '1', 'vwQRU032_22', 'MW Lijsten', 'Code', '1', '1')"}
                Assert.True(_program.Data.ExecuteDB(statement, False), statement)
            Next
        End If
        Dim main = _program.MainWindow()
        If Not _program.OnUi(main, Function() Navigator(main).Groups.Cast(Of UltraExplorerBarGroup).Any(Function(g) g.Text = "MW Gemalen")) Then
            CloseMain(main)
            main = _program.MainWindow()
        End If
        Return main
    End Function

    Private Function Exists(ByVal sql As String) As Boolean
        Dim dt As DataTable = Nothing
        Return _program.Data.GetDataDB(dt, sql, "X") AndAlso dt.Rows.Count > 0
    End Function

    Private Function Key(ByVal code As String) As String
        Dim dt As DataTable = Nothing
        _program.Data.GetDataDB(dt, "SELECT KEYID FROM TAB033 WHERE FLD_ID = '" & code & "'", "TAB033")
        Return dt.Rows(0)(0).ToString
    End Function

    ''' <summary>Closes the main window as the user does, answering its question with OK.</summary>
    Private Function CloseMain(ByVal main As FormMain) As String
        _program.Press(main, Sub() main.Close())
        Dim question = _program.AnswerMessage()
        Dim until = Date.Now.AddSeconds(30)
        Do While Not main.IsDisposed AndAlso Date.Now < until
            Threading.Thread.Sleep(100)
        Loop
        Return question
    End Function

    ''' <summary>Waits for a message box and presses its last button (Annuleren / Nee).</summary>
    Private Sub Refuse()
        Dim box As Form = _program.WaitFor(Of Form)(30, Function(f) f.GetType.Name = "MessageBoxForm")
        _program.Press(box, Sub() box.Controls.OfType(Of Button).OrderBy(Function(b) b.Left).Last.PerformClick())
        _program.WaitClosed(box)
    End Sub

    Private Shared Function Navigator(ByVal main As FormMain) As UltraExplorerBar
        Return ProgramFixture.Find(Of UltraExplorerBar)(main, "NavigatorBar")
    End Function

    Private Function Tree(ByVal main As FormMain, ByVal groupText As String) As UltraTree
        Return _program.OnUi(main, Function() Navigator(main).Groups.Cast(Of UltraExplorerBarGroup).First(Function(g) g.Text = groupText).Container.Controls.OfType(Of UltraTree).First)
    End Function

    Private Shared Function Leaves(ByVal nodes As IEnumerable) As List(Of UltraTreeNode)
        Dim result As New List(Of UltraTreeNode)
        For Each n As UltraTreeNode In nodes
            If n.Tag IsNot Nothing Then result.Add(n)
            result.AddRange(Leaves(n.Nodes))
        Next
        Return result
    End Function

    Private Shared Function Path(ByVal node As UltraTreeNode) As String
        Return If(node.Parent Is Nothing, "", Path(node.Parent) & "/") & node.Text
    End Function

    ''' <summary>Clicks a node as the user does: the tree's MouseClick on the node.</summary>
    Private Sub Click(ByVal main As FormMain, ByVal tree As UltraTree, ByVal text As String)
        _program.OnUi(main, Sub()
                                Dim node = Leaves(tree.Nodes).First(Function(n) n.Text = text)
                                Dim shown = Flatten(CType(tree, TreeView).Nodes).First(Function(t) t.Tag Is node)
                                shown.EnsureVisible()
                                Raise(tree, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, shown.Bounds.X + 2, shown.Bounds.Y + 2, 0))
                            End Sub)
    End Sub

    Private Shared Function Flatten(ByVal nodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
        Return nodes.Cast(Of TreeNode).SelectMany(Function(t) {t}.Concat(Flatten(t.Nodes)))
    End Function

    Private Shared Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType}, Nothing).Invoke(control, {e})
    End Sub

    Private Shared Function Toolbars(ByVal screen As Control) As UltraToolbarsManager
        Return CType(screen.GetType.GetProperty("UltraToolbarsManager1", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(screen), UltraToolbarsManager)
    End Function

    ''' <summary>A click on a tool of the manager, as its ribbon or menu raises it.</summary>
    Private Shared Sub ClickTool(ByVal manager As UltraToolbarsManager, ByVal toolKey As String)
        Dim handlers = CType(GetType(UltraToolbarsManager).GetField("ToolClickEvent", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(manager), [Delegate])
        handlers.DynamicInvoke(manager, New ToolClickEventArgs(manager.Tools(toolKey), Nothing))
    End Sub

    Private Function Tabs(ByVal main As FormMain) As List(Of String)
        Return _program.OnUi(main, Function() main.windowContainer.UltraTabControl1.Tabs.Cast(Of Infragistics.Win.UltraWinTabControl.UltraTab).Select(Function(t) t.Key).ToList)
    End Function

    Private Function Selected(ByVal main As FormMain) As String
        Return _program.OnUi(main, Function() main.windowContainer.UltraTabControl1.SelectedTab.Key)
    End Function

    ''' <summary>Types a search in the navigator's search box and presses Enter.</summary>
    Private Sub Search(ByVal main As FormMain, ByVal text As String)
        _program.Press(main, Sub()
                                 main.txtSearch.Value = text
                                 Raise(main.txtSearch, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
                             End Sub)
    End Sub

    <Fact>
    Public Sub StartsOfflineWithTheNavigatorFromTheOfflineFile()
        ' The file as InspectionModel.SaveInspectionsToOfflineMap writes it.
        Dim doc As New XmlDocument
        Dim root = doc.CreateElement("inspections")
        root.SetAttribute("version", "2")
        doc.AppendChild(root)
        For Each inspection In {New String() {"9002", "MW-O2", "Gemaal Offline Zuid", ""}, New String() {"9001", "MW-O1", "Gemaal Offline", "Noord"}}
            Dim element = CType(root.AppendChild(doc.CreateElement("inspection")), XmlElement)
            Dim fields = CType(element.AppendChild(doc.CreateElement("fields")), XmlElement)
            baseModel.AddXMLReadOnlyField(fields, "id", inspection(0))
            baseModel.AddXMLReadOnlyField(fields, "key", "1")
            Dim obj = CType(element.AppendChild(doc.CreateElement("object")), XmlElement)
            fields = CType(obj.AppendChild(doc.CreateElement("fields")), XmlElement)
            For Each field In {New String() {"key", inspection(1)}, New String() {"description", inspection(2)}, New String() {"soort", "77"}, New String() {"soortdesc", "MW Offline gemalen"}, New String() {"plaats", "Mwdorp"}, New String() {"wijk", inspection(3)}}
                baseModel.AddXMLReadOnlyField(fields, field(0), field(1))
            Next
        Next
        Dim file = IO.Path.Combine(IO.Path.GetTempPath, "mw-offline-inspections.xml")
        doc.Save(file)
        Functions.WriteCU(AppKey & "\test", "OfflineFileName", file)
        Functions.WriteCU(AppKey & "\test", "HasOfflineData", 2)
        Try
            If Galderia.SAM.Win.WinApp.Main.MainForm IsNot Nothing AndAlso Not Galderia.SAM.Win.WinApp.Main.MainForm.IsDisposed Then CloseMain(_program.MainWindow())
            Dim login = _program.Start()
            Dim offline = ProgramFixture.Find(Of Button)(login, "btnOffline")
            Assert.True(_program.OnUi(login, Function()
                                                 login.OrgCombo.Text = "test"
                                                 Return offline.Visible
                                             End Function))
            _program.Press(login, Sub() offline.PerformClick())
            Dim main = _program.WaitFor(Of FormMain)()
            Assert.Contains("- test (Offline)", _program.OnUi(main, Function() main.Text))
            Dim inspections = Tree(main, "MW Offline gemalen")
            Assert.Equal({"Mwdorp/MW-O2 - Gemaal Offline Zuid", "Mwdorp/Noord/MW-O1 - Gemaal Offline"}, _program.OnUi(main, Function() Leaves(inspections.Nodes).Select(AddressOf Path).ToArray))
            CloseMain(main)
        Finally
            Functions.WriteCU(AppKey & "\test", "HasOfflineData", 0)
        End Try
    End Sub

    <Fact>
    Public Sub RestartAndCloseAskFirstAndStayOpenWhenRefused()
        Dim main = _program.MainWindow()
        _program.Press(main, Sub() Raise(main.btnRestart, "OnClick", EventArgs.Empty))
        Refuse()
        _program.Press(main, Sub() main.Close())
        Refuse()
        Assert.True(_program.OnUi(main, Function() main.Visible))
        Assert.Equal("SAM sluiten?", CloseMain(main).Split(":"c)(1).Trim)
        Assert.True(main.IsDisposed)
    End Sub

    <Fact>
    Public Sub ObjectTabShowsTheStationRibbonWhoseToolsFollowTheObjectScreen()
        Dim main = MainWithObjects()
        Dim code = Key("MW-G1")
        _program.OnUi(main, Sub() main.OpenObject(code))
        Dim ribbon = Toolbars(main)
        Dim screen = _program.OnUi(main, Function() CType(main.windowContainer.GetWindowObject("O" & code), ObjectForm))
        Try
            Assert.Equal("Station", _program.OnUi(main, Function() ribbon.Ribbon.SelectedTab.Key))
            Assert.Same(screen.ObjectDetailsCtrl1, _program.OnUi(main, Function() ribbon.Ribbon.Tabs("Station").Tag))
            Assert.Equal({True, False}, _program.OnUi(main, Function() {ribbon.Tools("StationEdit").SharedProps.Enabled, ribbon.Tools("StationEditFinish").SharedProps.Enabled}))
            _program.OnUi(main, Sub() ClickTool(ribbon, "StationEdit"))
            Assert.True(_program.OnUi(main, Function() screen.ObjectDetailsCtrl1.IsEditMode))
            Assert.Equal({False, True}, _program.OnUi(main, Function() {ribbon.Tools("StationEdit").SharedProps.Enabled, ribbon.Tools("StationEditFinish").SharedProps.Enabled}))
        Finally
            _program.OnUi(main, Sub() main.CloseObjectWindow(code))
        End Try
        Assert.False(_program.OnUi(main, Function() ribbon.Ribbon.Tabs("Station").Visible))
    End Sub

    <Fact>
    Public Sub BrowsesTheNavigatorAndOpensAnObject()
        Dim main = MainWithObjects()
        Dim gemalen = Tree(main, "MW Gemalen")
        Assert.Equal({"Mwdorp/MW-G1 - Gemaal Dijk", "Mwdorp/MW-G2 - Gemaal Dijk Zuid"}, _program.OnUi(main, Function() Leaves(gemalen.Nodes).Select(AddressOf Path).ToArray))
        Click(main, gemalen, "MW-G1 - Gemaal Dijk")
        Assert.Equal("O" & Key("MW-G1"), Selected(main))
        Assert.Equal("Gemaal: MW-G1", _program.OnUi(main, Function() main.windowContainer.UltraTabControl1.SelectedTab.Text))
        _program.OnUi(main, Sub() main.windowContainer.CloseWindows("O"))
    End Sub

    <Fact>
    Public Sub RefreshedNavigatorShowsANewObject()
        Dim main = MainWithObjects()
        Dim dt As DataTable = Nothing
        _program.Data.GetDataDB(dt, "SELECT FLD006, FLD001 FROM TAB033 WHERE FLD_ID = 'MW-P1'", "TAB033")
        If Not Exists("SELECT KEYID FROM TAB033 WHERE FLD_ID = 'MW-P2'") Then
            Assert.True(_program.Data.ExecuteDB(String.Format("INSERT INTO TAB033 (FLD_ID, FLD_OM, FLD_AD, FLD001, FLD006, FLU060) VALUES ('MW-P2', 'Put Markt', 1, {0}, {1}, '1')", dt.Rows(0)("FLD001"), dt.Rows(0)("FLD006")), False))
        End If
        Dim putten = Tree(main, "MW Putten")
        _program.OnUi(main, Sub() main.RebuildNavigationTree(dt.Rows(0)("FLD006").ToString, dt.Rows(0)("FLD001").ToString))
        Assert.Equal({"Mwdorp/MW-P1 - Put Kerkplein", "Mwdorp/MW-P2 - Put Markt"}, _program.OnUi(main, Function() Leaves(putten.Nodes).Select(AddressOf Path).ToArray))
    End Sub

    <Fact>
    Public Sub SearchOpensOneHitListsMoreAndReportsNone()
        Dim main = MainWithObjects()
        Search(main, "MW-G2")
        _program.OnUi(main, Sub() Application.DoEvents())
        Assert.Equal("O" & Key("MW-G2"), Selected(main))
        Search(main, "Gemaal Dijk")
        _program.OnUi(main, Sub() Application.DoEvents())
        Assert.Equal("S-Gemaal Dijk", Selected(main))
        Dim list = _program.OnUi(main, Function() CType(main.windowContainer.GetWindowObject("S-Gemaal Dijk"), ListCtrl))
        Assert.Equal({"MW-G1", "MW-G2"}, _program.OnUi(main, Function() CType(list.UltraGrid1.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r("Object").ToString).ToArray))
        Search(main, "MW-bestaat-niet")
        Assert.Contains("Geen voorziening gevonden.", _program.AnswerMessage())
        _program.OnUi(main, Sub() main.windowContainer.CloseWindows("O"))
    End Sub

    <Fact>
    Public Sub ClosesAllSearchWindowsAndNothingElse()
        Dim main = MainWithObjects()
        _program.OnUi(main, Sub() main.OpenObject(Key("MW-P1")))
        Search(main, "Gemaal Dijk")
        Search(main, "MW-")
        _program.OnUi(main, Sub() Application.DoEvents())
        Assert.Contains("S-MW-", Tabs(main))
        _program.OnUi(main, Sub() main.btnCloseSearchWindows.PerformClick())
        Assert.DoesNotContain(Tabs(main), Function(t) t.StartsWith("S-"))
        Assert.Contains("O" & Key("MW-P1"), Tabs(main))
        _program.OnUi(main, Sub() main.windowContainer.CloseWindows("O"))
    End Sub

    <Fact>
    Public Sub OpensAListFromTheListsTree()
        Dim main = MainWithObjects()
        Dim lists = Tree(main, "Overzichten")
        Click(main, lists, "MW Objecten")
        Dim tab = Selected(main)
        Dim list = _program.OnUi(main, Function() CType(main.windowContainer.GetWindowObject(tab), ListCtrl))
        Dim rows = _program.OnUi(main, Function() CType(list.UltraGrid1.DataSource, DataTable))
        Assert.False(rows.Columns.Contains("Admin"))
        Assert.Equal({"MW-G1", "MW-G2", "MW-P1"}, rows.Rows.Cast(Of DataRow).Select(Function(r) r("Code").ToString).Where(Function(c) c.StartsWith("MW-") AndAlso c.Length = 5).ToArray)
        _program.OnUi(main, Sub() main.windowContainer.CloseWindow(tab))
    End Sub

    <Fact>
    Public Sub OpensTheStartPageAndTheConfiguredWebTabs()
        For Each setting In {"('BGURL', 'http://localhost:9/start')", "('BROWSER1', 'Kaartviewer;http://localhost:9/kaart')", "('BROWSER2', 'http://localhost:9/meldingen')", "('BROWSER4', 'http://localhost:9/nooit')"}
            Assert.True(_program.Data.ExecuteDB("INSERT INTO TBU016 (FLD_ID, FLD_OM) VALUES " & setting, False))
        Next
        Try
            Dim main = _program.MainWindow()
            CloseMain(main)
            main = _program.MainWindow()
            Assert.Equal({"STARTUP:Start", "BROWSER1:Kaartviewer", "BROWSER2:Internet 2"}, _program.OnUi(main, Function() main.windowContainer.UltraTabControl1.Tabs.Cast(Of Infragistics.Win.UltraWinTabControl.UltraTab).Select(Function(t) t.Key & ":" & t.Text).ToArray))
        Finally
            Assert.True(_program.Data.ExecuteDB("DELETE FROM TBU016 WHERE FLD_ID IN ('BGURL', 'BROWSER1', 'BROWSER2', 'BROWSER4')", False))
        End Try
        CloseMain(_program.MainWindow())
    End Sub

    <Fact>
    Public Sub TabMenuClosesObjectsOrAllButTheCurrentTab()
        Dim main = MainWithObjects()
        Dim container = _program.OnUi(main, Function() main.windowContainer)
        _program.OnUi(main, Sub()
                                main.OpenObject(Key("MW-G1"))
                                main.OpenObject(Key("MW-P1"))
                                main.OpenDocuments()
                            End Sub)
        _program.OnUi(main, Sub() ClickTool(Toolbars(container), "CloseObjects"))
        Assert.Equal({"Docs"}, Tabs(main).Where(Function(t) t.StartsWith("O") OrElse t = "Docs").ToArray)
        _program.OnUi(main, Sub()
                                main.OpenObject(Key("MW-G2"))
                                ClickTool(Toolbars(container), "CloseAllButThis")
                            End Sub)
        Assert.Equal({"O" & Key("MW-G2")}, Tabs(main).ToArray)
        _program.OnUi(main, Sub() ClickTool(Toolbars(container), "CloseTab"))
        Assert.Empty(Tabs(main))
    End Sub

    ''' <summary>Closing an object whose inspection is not saved asks once; answered No, the tab closes.</summary>
    <Fact>
    Public Sub ClosingAnObjectWithAnUnsavedInspectionAsksOnce()
        Dim main = MainWithObjects()
        Dim code = Key("MW-G1")
        If Not Exists("SELECT KEYID FROM TBU004 WHERE FLD_ID = 'MW-I1'") Then
            Assert.True(_program.Data.ExecuteDB("INSERT INTO TBU004 (FLD_ID, FLD_OM, FLU001, FLU003) VALUES ('MW-I1', 'Ronde', " & code & ", '1')", False))
        End If
        Dim inspection = _program.OnUi(main, Function()
                                                 main.OpenObject(code)
                                                 Dim form = CType(main.windowContainer.GetWindowObject("O" & code), ObjectForm)
                                                 ProgramFixture.Find(Of Infragistics.Win.UltraWinTabControl.UltraTabStripControl)(form, "MainTabStrip").Tabs("Inspection").Selected = True
                                                 Dim control = ProgramFixture.Find(Of ObjectInspectionV2Ctrl)(form, "ObjectInspectionV2Ctrl")
                                                 control.ListInspections.UltraGrid1.ActiveRow = control.ListInspections.UltraGrid1.Rows(0)
                                                 control.txtRemarks.Value = "Niet bewaard"
                                                 Raise(control.txtRemarks, "OnValidated", EventArgs.Empty)
                                                 Return control
                                             End Function)
        Assert.True(_program.OnUi(main, Function() inspection.Inspection.IsChanged))
        _program.Press(main, Sub() main.windowContainer.CloseWindow("O" & code))
        Refuse()
        Dim until = Date.Now.AddSeconds(10)
        Do While Tabs(main).Contains("O" & code) AndAlso Date.Now < until
            Threading.Thread.Sleep(100)
        Loop
        Threading.Thread.Sleep(1000)
        Assert.False(Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType.Name = "MessageBoxForm"), "De vraag kwam een tweede keer")
        Assert.DoesNotContain("O" & code, Tabs(main))
    End Sub

    <Fact>
    Public Sub SelectingAnotherTabHidesTheObjectRibbonAndBackShowsIt()
        Dim main = MainWithObjects()
        Dim code = Key("MW-G1")
        Dim ribbon = Toolbars(main)
        _program.OnUi(main, Sub()
                                main.OpenObject(code)
                                main.OpenDocuments()
                            End Sub)
        Assert.False(_program.OnUi(main, Function() ribbon.Ribbon.Tabs("Station").Visible))
        _program.OnUi(main, Sub() main.windowContainer.ShowWindow("O" & code))
        Assert.True(_program.OnUi(main, Function() ribbon.Ribbon.Tabs("Station").Visible))
        _program.OnUi(main, Sub() main.windowContainer.CloseWindows(False))
    End Sub

    ''' <summary>The style libraries next to the program are listed for user 12 only, and one is loaded from the navigator.</summary>
    <Fact>
    Public Sub StyleLibrariesAreListedForTheStyleUserOnly()
        Dim folder = IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "StyleLibraries")
        Directory.CreateDirectory(folder)
        File.WriteAllText(IO.Path.Combine(folder, "Blauw.isl"), "<styleLibrary />")
        File.WriteAllText(IO.Path.Combine(folder, "Groen.isl"), "<styleLibrary />")
        If Not Exists("SELECT [Key] FROM Users WHERE [Key] = 12") Then
            Assert.True(_program.Data.ExecuteDB("INSERT INTO Users ([Key], Name, Description, [Type], Password) VALUES (12, 'stijl', 'Stijl Beheer', 1, 'kleur')", False))
            Assert.True(_program.Data.ExecuteDB("INSERT INTO Authorizations (Admin, UserRole, [Application], Granted, Denied) VALUES (1, 12, 1, 1, 0)", False))
        End If
        Try
            CloseMain(_program.MainWindow())
            _program.SignIn(_program.Start(), "stijl", "kleur")
            Dim main = _program.WaitFor(Of FormMain)()
            Dim styles = _program.OnUi(main, Function() Navigator(main).Groups("AppStyling"))
            Assert.True(_program.OnUi(main, Function() styles.Visible))
            Assert.Equal({"Blauw.isl", "EditAppStyle", "Groen.isl"}, _program.OnUi(main, Function() styles.Items.Cast(Of UltraExplorerBarItem).Select(Function(i) i.Key).OrderBy(Function(k) k).ToArray))
            _program.OnUi(main, Sub()
                                    styles.Expanded = True
                                    Navigator(main).PerformLayout()
                                    Dim link = Navigator(main).Controls.OfType(Of FlowLayoutPanel).SelectMany(Function(p) p.Controls.OfType(Of LinkLabel)).Single(Function(l) l.Text = "Groen.isl")
                                    GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
                                End Sub)
            CloseMain(main)
            main = _program.MainWindow()
            Assert.False(_program.OnUi(main, Function() Navigator(main).Groups.Exists("AppStyling")))
        Finally
            CloseMain(_program.MainWindow())
            Directory.Delete(folder, True)
        End Try
    End Sub

End Class
