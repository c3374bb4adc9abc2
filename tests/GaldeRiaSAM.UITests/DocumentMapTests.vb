Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Galderia.SAM.Win.WinApp
Imports GMap.NET.WindowsForms

''' <summary>
''' The general documents window, uploading from the main window, the documents of an
''' object, the maps (all objects, one kind, a list, a marker that opens its object, PDOK) and the
''' dashboard at start in a beta build.
''' </summary>
<Collection("Programma")>
Public Class DocumentMapTests
    Implements IClassFixture(Of ProgramFixture)

    Private ReadOnly _program As ProgramFixture
    Private Shared _seeded As Boolean

    Public Sub New(ByVal program As ProgramFixture)
        _program = program
        If _seeded Then Return
        For Each statement In {"INSERT INTO TAB002 (KEYID, FLD_ID, FLD_OM, FLD001, FLU001) VALUES (9101, 'DMG', 'DM Gemaal', 'DM Gemalen', 'FF0000')",
                               "INSERT INTO TAB002 (KEYID, FLD_ID, FLD_OM, FLD001, FLU001) VALUES (9102, 'DMR', 'DM Riool', 'DM Riolen', '0000FF')",
                               "INSERT INTO TAB023 (KEYID, FLD_OM) VALUES (9101, 'DM Stad')",
                               "INSERT INTO TAB033 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLD001, FLD006, FLU003, FLU004, FLU060) VALUES (9101, 'DM01', 'DM-gemaal Amersfoort', 1, 9101, 9101, '155000', '463000', '1')",
                               "INSERT INTO TAB033 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLD001, FLD006, FLU003, FLU004, FLU060) VALUES (9102, 'DM02', 'DM-gemaal Utrecht', 1, 9101, 9101, '136013', '455959', '1')",
                               "INSERT INTO TAB033 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLD001, FLD006, FLU003, FLU004, FLU060) VALUES (9103, 'DM03', 'Riool Almere', 1, 9101, 9102, '141000', '486000', '1')",
                               "INSERT INTO TAB033 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLD001, FLD006, FLU003, FLU004, FLU060) VALUES (9104, 'DM04', 'Riool zonder plek', 1, 9101, 9102, 'onbekend', '486000', '1')",
                               "INSERT INTO Users ([Key], Name, Description, [Type], Password) VALUES (9301, 'dmlezer', 'Lea Lezer', 1, 'lezen')",
                               "INSERT INTO Users ([Key], Name, Description, [Type], Password) VALUES (9302, 'SAMBEH', 'SAM beheer', 2, '')",
                               "INSERT INTO Authorizations (Admin, UserRole, [Application], Granted, Denied) VALUES (1, 9301, 1, 1, 0)",
                               "INSERT INTO Authorizations (Admin, UserRole, [Application], [Form], Granted, Denied) VALUES (1, 2, 1, 'FRU013', 8191, 0)"}
            Assert.True(_program.Data.ExecuteDB(statement, False), statement)
        Next
        _seeded = True
        ' The rights on documents are read once per session: start again with them in place.
        Restart("beheer", "welkom")
    End Sub

    <Fact>
    Public Sub GeneralDocumentsOpenSaveRenameMarkDeleteAndAdd()
        Dim open = AddDocument("Algemeen.txt", "algemeen", "1", "2")
        Dim secret = AddDocument("Geheim.txt", "geheim", "2", "2")
        Dim main = _program.MainWindow()
        Dim docs = OpenDocuments(main)
        Dim buttons = _program.OnUi(main, Function() FindAll(Of Infragistics.Win.Misc.UltraButton)(docs).Where(Function(b) b.Tag IsNot Nothing).ToList)
        Dim openButton = buttons.Single(Function(b) CInt(b.Tag) = open.document)
        Dim secretButton = buttons.Single(Function(b) CInt(b.Tag) = secret.document)
        Assert.Equal("* Openen", _program.OnUi(main, Function() secretButton.Text))
        Assert.True(_program.OnUi(main, Function() docs.btnAddDocument.Visible))

        ' Open: the document lands in the temporary folder and gets a tab.
        _program.OnUi(main, Sub() openButton.PerformClick())
        Assert.Equal("algemeen", File.ReadAllText(Path.Combine(Path.GetTempPath, open.document & "_Algemeen.txt")))
        Assert.True(_program.OnUi(main, Function() main.windowContainer.WindowExists("F" & open.document)))
        OpenDocuments(main)

        ' Save as.
        Dim target = Path.Combine(NewFolder(), "kopie.txt")
        ChooseFromMenu(main, openButton, "Opslaan als...")
        PickFiles(target)
        WaitUntil(Function() File.Exists(target))
        Assert.Equal("algemeen", File.ReadAllText(target))

        ' Rename, mark confidential and back.
        ChooseFromMenu(main, openButton, "Naam wijzigen")
        AnswerInput("Document hernoemen", "Jaarplan")
        WaitUntil(Function() Field("TBU012", open.document, "FLD_OM") = "Jaarplan")
        Assert.Contains("Jaarplan", _program.OnUi(main, Function() FindAll(Of Infragistics.Win.Misc.UltraLabel)(docs).Select(Function(l) l.Text).ToList))
        ChooseFromMenu(main, openButton, "Markeer als vertrouwlijk")
        WaitUntil(Function() _program.OnUi(main, Function() openButton.Text) = "* Openen")
        Assert.Equal("2", Field("TBU012", open.document, "FLU006"))
        ChooseFromMenu(main, openButton, "Markeer als niet vertrouwlijk")
        WaitUntil(Function() _program.OnUi(main, Function() openButton.Text) = "Openen")
        Assert.Equal("1", Field("TBU012", open.document, "FLU006"))

        ' Delete only the link, after a yes.
        ChooseFromMenu(main, secretButton, "Verwijderen")
        Assert.Contains("Weet u zeker", _program.AnswerMessage())
        WaitUntil(Function() Not _program.OnUi(main, Function() secretButton.Visible))
        Assert.Equal(0, Count("SELECT COUNT(*) FROM TBU013 WHERE KEYID = " & secret.link))
        Assert.Equal(1, Count("SELECT COUNT(*) FROM TBU012 WHERE KEYID = " & secret.document))

        ' Add: a general document (no object) that the window shows at once.
        Dim upload = Path.Combine(NewFolder(), "Nieuw.pdf")
        IO.File.WriteAllText(upload, "%PDF-1.4")
        _program.Press(main, Sub() docs.btnAddDocument.PerformClick())
        PickFiles(upload)
        Assert.Contains("Er zijn 1 bestand(en) geupload.", _program.AnswerMessage())
        Dim added = Count("SELECT MAX(KEYID) FROM TBU012")
        Assert.Equal(1, Count("SELECT COUNT(*) FROM TBU013 WHERE FLU009 = '2' AND FLU003 IS NULL AND FLU001 = " & added))
        Assert.Contains(_program.OnUi(main, Function() FindAll(Of Infragistics.Win.Misc.UltraButton)(docs).ToList), Function(b) b.Tag IsNot Nothing AndAlso CInt(b.Tag) = added)
        CloseWindow(main, "Docs")
    End Sub

    <Fact>
    Public Sub GeneralDocumentsHideConfidentialOnesWithoutTheRight()
        Dim open = AddDocument("Rooster.txt", "rooster", "1", "2")
        Dim secret = AddDocument("Salarissen.txt", "salaris", "2", "2")
        Restart("dmlezer", "lezen")
        Try
            Dim main = _program.MainWindow()
            Dim docs = OpenDocuments(main)
            Dim tags = _program.OnUi(main, Function() FindAll(Of Infragistics.Win.Misc.UltraButton)(docs).Where(Function(b) b.Tag IsNot Nothing).Select(Function(b) CInt(b.Tag)).ToList)
            Assert.Contains(open.document, tags)
            Assert.DoesNotContain(secret.document, tags)
            Assert.False(_program.OnUi(main, Function() docs.btnAddDocument.Visible))
        Finally
            Restart("beheer", "welkom")
        End Try
    End Sub

    <Fact>
    Public Sub GeneralDocumentsOpenWithALinkWhoseDocumentIsGone()
        Dim kept = AddDocument("Notulen.txt", "notulen", "1", "2")
        Assert.True(_program.Data.ExecuteDB("INSERT INTO TBU013 (FLD_AD, FLU001, FLU002, FLU009) VALUES (1, 999999, '1', '2')", False))
        Dim gone = Count("SELECT MAX(KEYID) FROM TBU013")
        Dim main = _program.MainWindow()
        Try
            Dim docs = OpenDocuments(main)
            Assert.Contains(kept.document, _program.OnUi(main, Function() FindAll(Of Infragistics.Win.Misc.UltraButton)(docs).Where(Function(b) b.Tag IsNot Nothing).Select(Function(b) CInt(b.Tag)).ToList))
        Finally
            _program.Data.ExecuteDB("DELETE FROM TBU013 WHERE KEYID = " & gone, False)
            If _program.OnUi(main, Function() main.windowContainer.WindowExists("Docs")) Then CloseWindow(main, "Docs")
        End Try
    End Sub

    <Fact>
    Public Sub GeneralDocumentsShowAFirstUpload()
        ' With no general document yet the window has no group: the first upload makes one.
        Assert.True(_program.Data.ExecuteDB("UPDATE TBU013 SET FLU009 = '9' WHERE FLU009 = '2'", False))
        Dim main = _program.MainWindow()
        Try
            Dim docs = OpenDocuments(main)
            Dim upload = Path.Combine(NewFolder(), "Eerste.pdf")
            IO.File.WriteAllText(upload, "%PDF-1.4")
            _program.Press(main, Sub() docs.btnAddDocument.PerformClick())
            PickFiles(upload)
            Assert.Contains("Er zijn 1 bestand(en) geupload.", _program.AnswerMessage())
            Dim added = Count("SELECT MAX(KEYID) FROM TBU012")
            WaitUntil(Function() _program.OnUi(main, Function() FindAll(Of Infragistics.Win.Misc.UltraButton)(docs).Any(Function(b) b.Tag IsNot Nothing AndAlso CInt(b.Tag) = added)))
        Finally
            _program.Data.ExecuteDB("UPDATE TBU013 SET FLU009 = '2' WHERE FLU009 = '9'", False)
            If _program.OnUi(main, Function() main.windowContainer.WindowExists("Docs")) Then CloseWindow(main, "Docs")
        End Try
    End Sub

    <Fact>
    Public Sub UploadsFromTheMainWindowWithoutLinkingAndRefusesLargeFiles()
        ' The button stands in the group "Settings", which the main window shows in version 2 only.
        _program.Data.ExecuteDB("INSERT INTO UserRole ([User], [Role]) VALUES (2, 9302)", False)
        _program.Data.ExecuteDB("INSERT INTO TBU016 (FLD_ID, FLD_OM, FLD_AD) VALUES ('VERSION', '2', 1)", False)
        Try
            Restart("beheer", "welkom")
            Dim main = _program.MainWindow()
            Dim navigator = ProgramFixture.Find(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar)(main, "NavigatorBar")
            _program.OnUi(main, Sub() navigator.Groups.Item("Settings").Expanded = True)
            Dim button = ProgramFixture.Find(Of Infragistics.Win.Misc.UltraButton)(main, "btnUploadDocument")
            Assert.True(_program.OnUi(main, Function() button.Visible))
            Dim folder = NewFolder()
            IO.File.WriteAllText(Path.Combine(folder, "Handleiding.pdf"), "%PDF-1.4 handleiding")
            Using big = IO.File.Create(Path.Combine(folder, "Groot.bin"))
                big.SetLength(10000000)
            End Using
            Dim before = Count("SELECT COUNT(*) FROM TBU013")
            _program.Press(main, Sub() button.PerformClick())
            PickFiles(Path.Combine(folder, "Groot.bin"), Path.Combine(folder, "Handleiding.pdf"))
            Dim refused = _program.AnswerMessage()
            Dim done = _program.AnswerMessage()
            Assert.Contains("groter zijn dan 10MB", refused)
            Assert.Contains("Er zijn 1 bestand(en) geupload.", done)
            Dim row = Record("SELECT KEYID, FLU001, FLU002 FROM TBU012 WHERE FLU003 = '" & Path.Combine(folder, "Handleiding.pdf") & "'")
            Assert.Equal("5", row("FLU001").ToString)
            Assert.Equal(0, Count("SELECT COUNT(*) FROM TBU012 WHERE FLU003 LIKE '%Groot.bin'"))
            Assert.Equal(before, Count("SELECT COUNT(*) FROM TBU013"))
            Dim content As Byte() = Nothing
            Assert.True(_program.Data.DownloadDocument(CInt(row("KEYID")), content))
            Assert.Equal("%PDF-1.4 handleiding", Text.Encoding.ASCII.GetString(content))
        Finally
            _program.Data.ExecuteDB("DELETE FROM UserRole WHERE [Role] = 9302", False)
            _program.Data.ExecuteDB("DELETE FROM TBU016 WHERE FLD_ID = 'VERSION'", False)
            Restart("beheer", "welkom")
        End Try
    End Sub

    <Fact>
    Public Sub ObjectDocumentsTabOpensRenamesDeletesAndAdds()
        Dim photo = AddDocument("Foto.txt", "foto", "1", Nothing, 9103)
        ' A document without a classification is left out; the tab still opens.
        Assert.True(_program.Data.ExecuteDB("UPDATE TBU012 SET FLU006 = NULL WHERE KEYID = " & AddDocument("Los.txt", "los", "1", Nothing, 9103).document, False))
        Dim main = _program.MainWindow()
        _program.OnUi(main, Sub() main.OpenObject("9103"))
        Dim page = _program.OnUi(main, Function() CType(main.windowContainer.GetWindowObject("O9103"), ObjectForm))
        Dim tabs = page.MainTabStrip
        Assert.True(_program.OnUi(main, Function() tabs.Tabs("Docs").Visible))
        _program.OnUi(main, Sub() tabs.Tabs("Docs").Selected = True)
        Dim docs = _program.OnUi(main, Function() FindAll(Of ObjectDocumentsCtrl)(page).Single)
        Dim button = _program.OnUi(main, Function() FindAll(Of Infragistics.Win.Misc.UltraButton)(docs).Single(Function(b) b.Tag IsNot Nothing AndAlso CInt(b.Tag) = photo.document))

        _program.OnUi(main, Sub() button.PerformClick())
        Assert.Equal("foto", File.ReadAllText(Path.Combine(Path.GetTempPath, photo.document & "_Foto.txt")))
        _program.OnUi(main, Sub() main.windowContainer.ShowWindow("O9103"))
        ChooseFromMenu(main, button, "Naam wijzigen")
        AnswerInput("Document hernoemen", "Voorgevel")
        WaitUntil(Function() Field("TBU012", photo.document, "FLD_OM") = "Voorgevel")
        Assert.Equal("Voorgevel", _program.OnUi(main, Function() button.Text))
        ChooseFromMenu(main, button, "Verwijderen")
        Assert.Contains("Weet u zeker", _program.AnswerMessage())
        WaitUntil(Function() Count("SELECT COUNT(*) FROM TBU013 WHERE KEYID = " & photo.link) = 0)

        Dim upload = Path.Combine(NewFolder(), "Tekening.docx")
        IO.File.WriteAllText(upload, "tekening")
        _program.Press(main, Sub() docs.btnAddDocument.PerformClick())
        PickFiles(upload)
        Assert.Contains("Er zijn 1 bestand(en) geupload.", _program.AnswerMessage())
        Dim added = Count("SELECT MAX(KEYID) FROM TBU012")
        Assert.Equal("2", Field("TBU012", added, "FLU001"))
        Assert.Equal(1, Count("SELECT COUNT(*) FROM TBU013 WHERE FLU003 = 9103 AND FLU001 = " & added))
        WaitUntil(Function() _program.OnUi(main, Function() FindAll(Of Infragistics.Win.Misc.UltraButton)(docs).Any(Function(b) b.Tag IsNot Nothing AndAlso CInt(b.Tag) = added)))
        ' A document whose properties cannot be saved is reported, not counted as uploaded.
        Assert.True(_program.Data.ExecuteDB("CREATE TRIGGER Geweigerd BEFORE UPDATE ON TBU012 BEGIN SELECT RAISE(ABORT, 'geweigerd'); END", False))
        Try
            _program.Press(main, Sub() docs.btnAddDocument.PerformClick())
            PickFiles(upload)
            Assert.Contains("geweigerd", _program.AnswerMessage())
        Finally
            _program.Data.ExecuteDB("DROP TRIGGER Geweigerd", False)
        End Try
        CloseWindow(main, "O9103")
    End Sub

    <Fact>
    Public Sub CloseFilesClosesTheOpenedDocumentsOfAnObject()
        Dim drawing = AddDocument("Tekening.txt", "tekening", "1", Nothing, 9102)
        Dim photo = AddDocument("Foto.txt", "foto", "1", Nothing, 9102)
        Dim main = _program.MainWindow()
        _program.OnUi(main, Sub() main.OpenObject("9102"))
        Dim page = _program.OnUi(main, Function() CType(main.windowContainer.GetWindowObject("O9102"), ObjectForm))
        _program.OnUi(main, Sub() page.MainTabStrip.Tabs("Docs").Selected = True)
        Dim docs = _program.OnUi(main, Function() FindAll(Of ObjectDocumentsCtrl)(page).Single)
        Dim tabs = Function() _program.OnUi(main, Function() main.windowContainer.UltraTabControl1.Tabs.Cast(Of Infragistics.Win.UltraWinTabControl.UltraTab).Select(Function(t) t.Key).ToList)
        Dim before = tabs()
        ' Each document opens in a tab of its own, from the object's tab.
        For Each document In {drawing.document, photo.document}
            _program.OnUi(main, Sub()
                                    main.windowContainer.ShowWindow("O9102")
                                    FindAll(Of Infragistics.Win.Misc.UltraButton)(docs).Single(Function(b) b.Tag IsNot Nothing AndAlso CInt(b.Tag) = document).PerformClick()
                                End Sub)
        Next
        Dim opened = tabs().Except(before).ToList
        Assert.Equal(2, opened.Count)
        ' "Sluit alle bestanden" of the tabs' menu closes both; the object's tab stays.
        ClickTool(main, main.windowContainer.UltraToolbarsManager1, "CloseFiles")
        Assert.Empty(tabs().Intersect(opened))
        Assert.Contains("O9102", tabs())
        CloseWindow(main, "O9102")
    End Sub

    <Fact>
    Public Sub AllObjectsOnTheMapWithTheirOwnMarkerWhereTheWebHasNone()
        Dim main = _program.MainWindow()
        _program.OnUi(main, Sub() ProgramFixture.Find(Of Infragistics.Win.Misc.UltraButton)(main, "btnObjectsOnMap").PerformClick())
        Dim markers = MapMarkers(main)
        ' DM04's coordinate is no number: it is left out, the others are shown.
        Assert.Equal({9101, 9102, 9103}, markers.Keys.Where(Function(k) k > 9100 AndAlso k < 9200).OrderBy(Function(k) k))
        Dim amersfoort = markers(9101)
        Assert.Equal(52.1552, amersfoort.Position.Lat, 3)
        Assert.Equal(5.3872, amersfoort.Position.Lng, 3)
        Assert.Equal(Galderia.SAM.Win.WinApp.My.Resources.marker.Size, amersfoort.Size)
        Assert.Equal("DM01" & vbNewLine & "DM-gemaal Amersfoort" & vbNewLine & "DM Gemaal", amersfoort.ToolTipText)
        Assert.True(markers(9102).Position.Lng < amersfoort.Position.Lng AndAlso markers(9103).Position.Lat > amersfoort.Position.Lat)
    End Sub

    <Fact>
    Public Sub ObjectsOfOneKindOnTheMap()
        Dim main = _program.MainWindow()
        ClickTool(main, Toolbars(main), "OOM_9102")
        Assert.Equal({9103}, MapMarkers(main).Keys)
        ClickTool(main, Toolbars(main), "OOM_9101")
        Assert.Equal({9101, 9102}, MapMarkers(main).Keys.OrderBy(Function(k) k))
    End Sub

    <Fact>
    Public Sub ListSelectionOnTheMap()
        Dim main = _program.MainWindow()
        Dim search = ProgramFixture.Find(Of Infragistics.Win.UltraWinEditors.UltraTextEditor)(main, "txtSearch")
        _program.OnUi(main, Sub()
                                search.Text = "DM-gemaal"
                                search.Value = "DM-gemaal"
                                search.Controls.OfType(Of Button).First.PerformClick()
                            End Sub)
        Dim list = _program.OnUi(main, Function() CType(main.windowContainer.GetWindowObject("S-DM-gemaal"), ListCtrl))
        Dim keys = _program.OnUi(main, Function() list.UltraGrid1.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Select(Function(r) CInt(r.Cells(0).Value)).ToList)
        Assert.Contains(9101, keys)
        Assert.Contains(9102, keys)
        ClickTool(main, list.UltraToolbarsManager1, "ShowOnMap")
        Assert.Equal(keys.OrderBy(Function(k) k), MapMarkers(main).Keys.OrderBy(Function(k) k))
        Assert.DoesNotContain(9103, MapMarkers(main).Keys)
        CloseWindow(main, "S-DM-gemaal")
    End Sub

    <Fact>
    Public Sub MarkerOpensItsObject()
        Dim main = _program.MainWindow()
        ClickTool(main, Toolbars(main), "OOM_9102")
        Dim map = _program.OnUi(main, Function() FindAll(Of GMapControl)(main.windowContainer.GetWindowObject("GIS")).Single)
        Dim marker = MapMarkers(main)(9103)
        _program.Press(main, Sub()
                                 Dim spot = map.FromLatLngToLocal(marker.Position)
                                 Invoke(map, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, spot.X, spot.Y - 10, 0))
                             End Sub)
        WaitUntil(Function() _program.OnUi(main, Function() main.windowContainer.WindowExists("O9103")))
        CloseWindow(main, "O9103")
    End Sub

    <Fact>
    Public Sub PdokTabBuildsItsPageAndOpensTheObjectOfABalloonLink()
        Dim main = _program.MainWindow()
        _program.Data.ExecuteDB("INSERT INTO TBU016 (FLD_ID, FLD_OM, FLD_AD) VALUES ('SHOWPDOK', '1', 1)", False)
        Galderia.SAM.Win.WinApp.Main.Cache.ClearWithTag("TBU016")
        Try
            _program.Press(main, Sub() ProgramFixture.Find(Of Infragistics.Win.Misc.UltraButton)(main, "btnObjectsOnMap").PerformClick())
            ' DM04 has no usable coordinate: the program says so and goes on with the others.
            Assert.Contains("Het laden van object DM04 in PDOK gaat fout.", _program.AnswerMessage())
            WaitUntil(Function() _program.OnUi(main, Function() main.windowContainer.WindowExists("PDOK")))
            Dim pdok = _program.OnUi(main, Function() CType(main.windowContainer.GetWindowObject("PDOK"), PDOKMapControl))
            Dim page = _program.OnUi(main, Function() CType(GetType(PDOKMapControl).GetField("pdokBuilder", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(pdok), Galderia.SAM.Library.PDOK.PDOKBuilder).GetHTML)
            Assert.Contains("SAM://SAM/9102", page)
            Assert.Contains("DM-gemaal Utrecht", page)
            Assert.DoesNotContain("SAM://SAM/9104", page)
            Dim browser = ProgramFixture.Find(Of WebBrowser)(pdok, "PDOKBrowser")
            Dim navigating As New WebBrowserNavigatingEventArgs(New Uri("SAM://SAM/9102"), "")
            _program.OnUi(main, Sub() Invoke(browser, "OnNavigating", navigating))
            Assert.True(navigating.Cancel)
            Assert.True(_program.OnUi(main, Function() main.windowContainer.WindowExists("O9102")))
        Finally
            ' The main window keeps its PDOK map once made: start again without it.
            _program.Data.ExecuteDB("DELETE FROM TBU016 WHERE FLD_ID = 'SHOWPDOK'", False)
            Restart("beheer", "welkom")
        End Try
    End Sub

    <Fact>
    Public Sub DashboardAtStartInABetaBuild()
        For Each statement In {"INSERT INTO TBU016 (FLD_ID, FLD_OM, FLD_AD) VALUES ('SHOWMAP', '1', 1)",
                               "INSERT INTO TBU038 (FLD_OM, FLD_AD, FLU002, FLU003) VALUES ('DM lekkage', 1, '1', 9101)",
                               "INSERT INTO TBU038 (FLD_OM, FLD_AD, FLU002, FLU003) VALUES ('DM storing', 1, '2', 9101)",
                               "INSERT INTO TBU038 (FLD_OM, FLD_AD, FLU002, FLU003) VALUES ('DM storing', 1, '5', 9102)"}
            Assert.True(_program.Data.ExecuteDB(statement, False), statement)
        Next
        Galderia.SAM.Win.WinApp.My.MySettings.Default("BetaVersionEnabled") = True
        Try
            Restart("beheer", "welkom")
            Dim main = _program.MainWindow()
            Assert.Contains("(Beta)", _program.OnUi(main, Function() main.Text))
            Assert.True(_program.OnUi(main, Function() main.windowContainer.WindowExists("DASHBOARD")))
            Assert.False(_program.OnUi(main, Function() main.windowContainer.WindowExists("GIS")))
            Dim dashboard = _program.OnUi(main, Function() CType(main.windowContainer.GetWindowObject("DASHBOARD"), DashboardCtrl))
            Dim tiles = _program.OnUi(main, Function() dashboard.UltraTilePanel1.Tiles.Cast(Of Infragistics.Win.Misc.UltraTile).ToList)
            Assert.Equal({"DashboardBarChartItem", "DashboardPieChartItem", "DashboardBarChartItem", "DashboardGaugeItem", "DashboardMapItem", "DashboardMapItem"}, tiles.Select(Function(t) t.Control.GetType.Name))
            Dim open = Count("SELECT COUNT(*) FROM TBU038 WHERE FLU002 IN ('1', '2')")
            Assert.Equal(CDbl(open), _program.OnUi(main, Function() CDbl(CType(FindAll(Of Infragistics.Win.UltraWinGauge.UltraGauge)(tiles(3).Control).Single.Gauges(0), Infragistics.UltraGauge.Resources.RadialGauge).Scales(0).Markers.OfType(Of Infragistics.UltraGauge.Resources.RadialGaugeNeedle).Single.Value)))
            Dim perKind = _program.OnUi(main, Function() CType(FindAll(Of Infragistics.Win.UltraWinChart.UltraChart)(tiles(1).Control).Single.DataSource, DataTable))
            Assert.Equal(2, CInt(perKind.Select("FLD_OM = 'DM Gemaal'")(0)("Aantal")))
            Dim top = _program.OnUi(main, Function() CType(FindAll(Of Infragistics.Win.UltraWinChart.UltraChart)(tiles(2).Control).Single.DataSource, DataTable))
            Assert.Equal(2, CInt(top.Select("ID = 'DM01 = DM-gemaal Amersfoort'")(0)("Aantal")))
            ' The last map holds every object and is the large tile; showing the legend follows the state.
            Assert.Equal(Infragistics.Win.Misc.TileState.Large, tiles(5).State)
            Dim allMap = _program.OnUi(main, Function() FindAll(Of GMapControl)(tiles(5).Control).Single.Overlays(0).Markers.Select(Function(m) CInt(m.Tag)).ToList)
            Assert.Contains(9103, allMap)
            _program.OnUi(main, Sub() tiles(1).SetState(Infragistics.Win.Misc.TileState.Large, False))
            Assert.True(_program.OnUi(main, Function() CType(tiles(1).Control, DashboardPieChartItem).Legend))
        Finally
            Galderia.SAM.Win.WinApp.My.MySettings.Default("BetaVersionEnabled") = False
            _program.Data.ExecuteDB("DELETE FROM TBU016 WHERE FLD_ID = 'SHOWMAP'", False)
            Restart("beheer", "welkom")
        End Try
    End Sub

    ' ---- helpers ----

    ''' <summary>A document uploaded as the program does and linked in TBU013 (general when obj is Nothing).</summary>
    Private Function AddDocument(ByVal name As String, ByVal content As String, ByVal classified As String, ByVal general As String, Optional ByVal obj As Object = Nothing) As (document As Integer, link As Integer)
        Dim id As Integer, saved As String = "", err As String = ""
        Assert.True(_program.Data.UploadDocument(Text.Encoding.ASCII.GetBytes(content), name, id, saved, err), err)
        Assert.True(_program.Data.ExecuteDB(String.Format("UPDATE TBU012 SET FLU001 = '7', FLU006 = '{0}' WHERE KEYID = {1}", classified, id), False))
        Assert.True(_program.Data.ExecuteDB(String.Format("INSERT INTO TBU013 (FLD_AD, FLU001, FLU002, FLU003, FLU009) VALUES (1, {0}, '1', {1}, {2})", id, If(obj Is Nothing, "NULL", obj), If(general Is Nothing, "NULL", "'" & general & "'")), False))
        Return (id, Count("SELECT MAX(KEYID) FROM TBU013"))
    End Function

    Private Function OpenDocuments(ByVal main As FormMain) As DocsForm
        _program.OnUi(main, Sub() ProgramFixture.Find(Of Infragistics.Win.Misc.UltraButton)(main, "btnGeneralDocuments").PerformClick())
        Return _program.OnUi(main, Function() CType(main.windowContainer.GetWindowObject("Docs"), DocsForm))
    End Function

    ''' <summary>The markers of the "Kaart" tab by the object each one opens.</summary>
    Private Function MapMarkers(ByVal main As FormMain) As Dictionary(Of Integer, GMapMarker)
        Return _program.OnUi(main, Function() FindAll(Of GMapControl)(main.windowContainer.GetWindowObject("GIS")).Single.Overlays.Single(Function(o) o.Id = "objects").Markers.ToDictionary(Function(m) CInt(m.Tag)))
    End Function

    ''' <summary>Chooses an item of a button's context menu, opened on that button as a right click does.</summary>
    Private Sub ChooseFromMenu(ByVal main As FormMain, ByVal button As Control, ByVal text As String)
        Dim item As MenuItem = Nothing
        _program.OnUi(main, Sub()
                                ' Mono's ContextMenu.Show keeps the control in this field and then runs a popup loop of its own.
                                GetType(ContextMenu).GetField("src_control", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(button.ContextMenu, button)
                                item = button.ContextMenu.MenuItems.Cast(Of MenuItem).Single(Function(m) m.Text = text AndAlso m.Visible)
                            End Sub)
        _program.Press(main, Sub() item.PerformClick())
    End Sub

    ''' <summary>Clicks a tool of a toolbars manager, as its button or menu item does.</summary>
    Private Sub ClickTool(ByVal main As FormMain, ByVal manager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager, ByVal key As String)
        _program.OnUi(main, Sub() Invoke(manager, "OnToolClick", manager.Tools(key), Nothing))
    End Sub

    Private Shared Function Toolbars(ByVal main As FormMain) As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
        Return CType(GetType(FormMain).GetProperty("UltraToolbarsManager1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(main), Infragistics.Win.UltraWinToolbars.UltraToolbarsManager)
    End Function

    ''' <summary>Chooses files in the file dialog (Mono's own) and closes it with OK, as its Open or Save button does.</summary>
    Private Sub PickFiles(ParamArray ByVal names As String())
        Dim dialog As Form = Nothing
        WaitUntil(Function()
                      dialog = Application.OpenForms.Cast(Of Form).ToList.FirstOrDefault(Function(f) f.GetType.Name = "DialogForm" AndAlso f.Visible)
                      Return dialog IsNot Nothing
                  End Function)
        Dim owner = dialog.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)
        ' Mono's dialog reads its folder on a thread of its own, which fails when the window closes before it is done.
        Thread.Sleep(1500)
        _program.StopThumbnails(dialog)
        _program.Press(dialog, Sub()
                                   GetType(FileDialog).GetField("fileNames", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(owner, names)
                                   ' As its buttons do: closing the window otherwise counts as Cancel.
                                   GetType(FileDialog).GetField("disable_form_closed_event", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(owner, True)
                                   dialog.DialogResult = DialogResult.OK
                               End Sub)
    End Sub

    ''' <summary>Types an answer in the input box with that title and presses OK.</summary>
    Private Sub AnswerInput(ByVal title As String, ByVal answer As String)
        Dim until = Date.Now.AddSeconds(30)
        Dim box As Form = Nothing
        Do While box Is Nothing AndAlso Date.Now < until
            Thread.Sleep(100)
            box = Application.OpenForms.Cast(Of Form).ToList.FirstOrDefault(Function(f) f.Text = title AndAlso f.Visible)
        Loop
        Assert.NotNull(box)
        Dim ok = box.Controls.OfType(Of Button).Single(Function(b) b.Text = "OK")
        _program.OnUi(box, Sub() box.Controls.OfType(Of TextBox).Single.Text = answer)
        WaitUntil(Function() _program.OnUi(box, Function() ok.CanSelect))
        _program.Press(box, Sub() ok.PerformClick())
    End Sub

    ''' <summary>Closes the program's main window (saying yes to closing) and signs in again.</summary>
    Private Sub Restart(ByVal user As String, ByVal password As String)
        Dim main = Galderia.SAM.Win.WinApp.Main.MainForm
        If main IsNot Nothing AndAlso Not main.IsDisposed Then
            _program.Press(main, Sub() main.Close())
            Assert.Contains("SAM sluiten?", _program.AnswerMessage())
            WaitUntil(Function() main.IsDisposed)
        End If
        _program.SignIn(_program.Start(), user, password)
        _program.WaitFor(Of FormMain)()
    End Sub

    Private Sub CloseWindow(ByVal main As FormMain, ByVal key As String)
        _program.OnUi(main, Sub() main.windowContainer.CloseWindow(key))
    End Sub

    Private Function Count(ByVal sql As String) As Integer
        Return CInt(_program.Value(sql))
    End Function

    Private Function Record(ByVal sql As String) As DataRow
        Return _program.Rows(sql).Rows(0)
    End Function

    Private Function Field(ByVal table As String, ByVal key As Integer, ByVal column As String) As String
        Return Record(String.Format("SELECT {0} FROM {1} WHERE KEYID = {2}", column, table, key))(0).ToString
    End Function

    Private Shared Function NewFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath, "dm" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Private Shared Sub WaitUntil(ByVal condition As Func(Of Boolean))
        Dim until = Date.Now.AddSeconds(30)
        Do Until condition()
            If Date.Now > until Then Throw New TimeoutException()
            Thread.Sleep(100)
        Loop
    End Sub

    Private Shared Function FindAll(Of T)(ByVal root As Object) As IEnumerable(Of T)
        Dim found As New List(Of T)
        Dim control = TryCast(root, Control)
        If control Is Nothing Then Return found
        If TypeOf root Is T Then found.Add(CType(root, T))
        For Each child As Control In control.Controls
            found.AddRange(FindAll(Of T)(child))
        Next
        Return found
    End Function

    ''' <summary>Calls a protected member, as the user's click or the browser does.</summary>
    Private Shared Sub Invoke(ByVal target As Object, ByVal name As String, ParamArray args As Object())
        Dim t = target.GetType
        Do Until t.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly) IsNot Nothing
            t = t.BaseType
        Loop
        t.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly).Invoke(target, args)
    End Sub

End Class
