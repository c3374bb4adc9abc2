Imports Galderia.SAM.Win.WinApp
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors

''' <summary>The connection settings and the configuration groups of the management bar and the lists on their tabs, as Bea Beheer
''' (member of "Configuration") works them.</summary>
<Collection("Programma")>
Public Class ConfigTests
    Implements IClassFixture(Of ProgramFixture)

    Private ReadOnly _program As ProgramFixture

    Public Sub New(ByVal program As ProgramFixture)
        _program = program
    End Sub

    ''' <summary>Presses the management button of a group and gives its configuration window.</summary>
    Private Function OpenGroup(ByVal id As Integer) As ConfigForm
        Dim main = _program.MainWindow()
        Dim button = {Nothing, main.btnConfigGeneral, main.btnConfigPassport, main.btnConfigInspections, main.btnConfigTickets, main.btnConfigJobs, main.btnConfigOHP}(id)
        Dim navigator = ProgramFixture.Find(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar)(main, "NavigatorBar")
        _program.OnUi(main, Sub() navigator.Groups.Item("Management").Expanded = True)
        _program.OnUi(main, Sub() button.PerformClick())
        Return _program.OnUi(main, Function() CType(main.windowContainer.GetWindowObject("CONFIG" & id), ConfigForm))
    End Function

    Private Sub CloseGroup(ByVal id As Integer)
        Dim main = _program.MainWindow()
        _program.OnUi(main, Sub() main.windowContainer.CloseWindow("CONFIG" & id))
    End Sub

    ''' <summary>Chooses a tab and gives the panel it brings to the front.</summary>
    Private Function ShowTab(Of T As Control)(ByVal config As ConfigForm, ByVal key As String) As T
        Return _program.OnUi(config, Function()
                                         config.MainTabStrip.Tabs.Item(key).Selected = True
                                         Return config.UltraTabSharedControlsPage1.Controls.OfType(Of T).Single(Function(c) c.Visible)
                                     End Function)
    End Function

    Private Sub Click(ByVal screen As Control, ByVal name As String)
        Dim button = ProgramFixture.Find(Of UltraButton)(screen, name)
        _program.OnUi(screen, Sub() button.PerformClick())
    End Sub

    ''' <summary>Presses a button that answers with a message box and gives that message.</summary>
    Private Function ClickForMessage(ByVal screen As Control, ByVal name As String) As String
        Dim button = ProgramFixture.Find(Of UltraButton)(screen, name)
        _program.Press(screen, Sub() button.PerformClick())
        Return Answer(screen)
    End Function

    ''' <summary>Waits for a message box, gives its text and answers OK, or Yes where it asks; then waits for the
    ''' screen to go on.</summary>
    Private Function Answer(ByVal screen As Control) As String
        Dim box As Form = Nothing
        For i = 1 To 300
            box = _program.OnUi(screen, Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "MessageBoxForm" AndAlso f.Visible))
            If box IsNot Nothing Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.NotNull(box)
        ' Mono's message box keeps its text in this field.
        Dim text = _program.OnUi(box, Function() CStr(box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
        _program.OnUi(box, Sub() box.Controls.OfType(Of Button).First(Function(b) {"OK", "Yes"}.Contains(b.Text.Replace("&", ""))).PerformClick())
        Do While _program.OnUi(screen, Function() Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType.Name = "MessageBoxForm"))
            Threading.Thread.Sleep(100)
        Loop
        ' The first call may still be handled by the message's own loop; the second waits for the click to finish.
        For i = 1 To 2
            _program.OnUi(screen, Sub() Exit Sub)
            Threading.Thread.Sleep(100)
        Next
        Return text
    End Function

    Private Sub Type(ByVal screen As Control, ByVal name As String, ByVal text As String)
        Dim box = ProgramFixture.Find(Of UltraTextEditor)(screen, name)
        _program.OnUi(screen, Sub() box.Text = text)
    End Sub

    ''' <summary>Clicks the row with this key in a list of the screen, as the user does.</summary>
    Private Sub ChooseRow(ByVal screen As Control, ByVal list As String, ByVal key As Integer)
        Dim l = ProgramFixture.Find(Of ListCtrl)(screen, list)
        _program.OnUi(screen, Sub() l.GotoKeyID(key))
    End Sub

    Private Function ListKeys(ByVal screen As Control, ByVal list As String) As List(Of Integer)
        Dim l = ProgramFixture.Find(Of ListCtrl)(screen, list)
        Return _program.OnUi(screen, Function()
                                         Dim keys As New ArrayList
                                         If l.UltraGrid1.Visible Then l.collectSelectedRows(keys)
                                         Return keys.Cast(Of Object).Select(Function(k) CInt(k)).ToList
                                     End Function)
    End Function

    Private Function KeyOf(ByVal table As String, ByVal description As String) As Integer
        Return CInt(_program.Rows(String.Format("SELECT KEYID FROM {0} WHERE FLD_OM = '{1}'", table, description)).Rows(0)(0))
    End Function

    Private Sub Execute(ByVal ParamArray statements() As String)
        For Each statement In statements
            Assert.True(_program.Data.ExecuteDB(statement, False), statement)
        Next
    End Sub

    <Fact>
    Public Sub EveryConfigurationGroupOpensWithItsTitleAndTabs()
        Dim expected As New Dictionary(Of Integer, String()) From {
            {1, {"Beheer Algemeen", "Settings", "Personel", "Supplier", "User", "Functions"}},
            {2, {"Beheer Paspoort", "Settings", "City", "Area", "Street"}},
            {3, {"Beheer Inspecties", "Settings", "Description", "GenerateInspections", "BatchInspections", "ResetInspections"}},
            {4, {"Beheer Meldingen", "Settings", "Description"}},
            {5, {"Beheer Acties", "Settings", "Description", "GenerateJobs", "BatchJobs"}},
            {6, {"Beheer MJOP", "Settings", "Condition"}}}
        Dim sections = {"", "General", "Passport", "Inspections", "Tickets", "Jobs", "MJOP"}
        For Each group In expected
            Dim config = OpenGroup(group.Key)
            Assert.Equal(group.Value(0), _program.OnUi(config, Function() config.GetTitle))
            Assert.Equal(group.Value.Skip(1).OrderBy(Function(k) k), _program.OnUi(config, Function() config.MainTabStrip.Tabs.Cast(Of Infragistics.Win.UltraWinTabControl.UltraTab).Where(Function(t) t.Visible).Select(Function(t) t.Key).OrderBy(Function(k) k).ToList))
            ' The first tab, the group's settings, shows only the section of this group.
            Dim settings = _program.OnUi(config, Function() config.UltraTabSharedControlsPage1.Controls.OfType(Of ConfigSettingsCtrl).Single)
            Assert.Equal({sections(group.Key)}, _program.OnUi(config, Function() settings.UltraExplorerBar1.Groups.Cast(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup).Where(Function(g) g.Visible).Select(Function(g) g.Key).ToArray))
            CloseGroup(group.Key)
        Next
        ' A window loaded again with another group shows only that group's tabs.
        Dim reused = OpenGroup(1)
        _program.OnUi(reused, Sub() reused.loadData(ConfigurationGroups.Addresses))
        Assert.Equal(expected(2).Skip(1).OrderBy(Function(k) k), _program.OnUi(reused, Function() reused.MainTabStrip.Tabs.Cast(Of Infragistics.Win.UltraWinTabControl.UltraTab).Where(Function(t) t.Visible).Select(Function(t) t.Key).OrderBy(Function(k) k).ToList))
        CloseGroup(1)
    End Sub

    <Fact>
    Public Sub GeneralSettingsAreSavedAndReadBackByTheProgram()
        _program.MainWindow()
        Execute("DELETE FROM TBU016 WHERE FLD_ID IN ('NAMESUPPLIER', 'PASSPORTCOMPACT', 'INDEXATIE')")
        ' Read once before the save, so a cached answer would show up as a stale one after it.
        Assert.Equal("Leverancier", Main.GetAdminInfo("NAMESUPPLIER", "Leverancier"))
        Dim config = OpenGroup(1)
        Dim settings = ShowTab(Of ConfigSettingsCtrl)(config, "Settings")
        Type(settings, "txtNameSupplier", "Aannemer")
        _program.OnUi(settings, Sub()
                                    settings.chkCompactPassport.Checked = True
                                    settings.numIndexatie.Value = 2.5
                                End Sub)
        Click(settings, "btnSave")
        Assert.Equal("Aannemer", Main.GetAdminInfo("NAMESUPPLIER", "Leverancier"))
        Assert.Equal("1", Main.GetAdminInfo("PASSPORTCOMPACT", "0"))
        ' A second save changes the same rows.
        Type(settings, "txtNameSupplier", "Onderaannemer")
        Click(settings, "btnSave")
        Assert.Equal("Onderaannemer", Main.GetAdminInfo("NAMESUPPLIER", "Leverancier"))
        Assert.Equal(1, _program.Rows("SELECT KEYID FROM TBU016 WHERE FLD_ID = 'NAMESUPPLIER'").Rows.Count)
        CloseGroup(1)
        ' Opened again, the screen shows what was saved.
        config = OpenGroup(1)
        settings = ShowTab(Of ConfigSettingsCtrl)(config, "Settings")
        Assert.Equal("Onderaannemer", _program.OnUi(settings, Function() settings.txtNameSupplier.Text))
        Assert.True(_program.OnUi(settings, Function() settings.chkCompactPassport.Checked))
        Assert.Equal(2.5, _program.OnUi(settings, Function() CDbl(settings.numIndexatie.Value)))
        CloseGroup(1)
        Execute("DELETE FROM TBU016 WHERE FLD_ID IN ('NAMESUPPLIER', 'PASSPORTCOMPACT', 'INDEXATIE')")
    End Sub

    ''' <summary>The first save of an organisation without settings, the indexation left untouched, is read back.</summary>
    <Fact>
    Public Sub GeneralSettingsAreSavedOnANewOrganisation()
        _program.MainWindow()
        Execute("DELETE FROM TBU016 WHERE FLD_ID IN ('NAMESUPPLIER', 'PASSPORTCOMPACT', 'INDEXATIE')")
        Dim config = OpenGroup(1)
        Dim settings = ShowTab(Of ConfigSettingsCtrl)(config, "Settings")
        Type(settings, "txtNameSupplier", "Uitvoerder")
        Click(settings, "btnSave")
        Assert.Equal("Uitvoerder", Main.GetAdminInfo("NAMESUPPLIER", "Leverancier"))
        CloseGroup(1)
        config = OpenGroup(1)
        settings = ShowTab(Of ConfigSettingsCtrl)(config, "Settings")
        Assert.Equal("Uitvoerder", _program.OnUi(settings, Function() settings.txtNameSupplier.Text))
        Assert.Equal(0.0, _program.OnUi(settings, Function() CDbl(settings.numIndexatie.Value)))
        CloseGroup(1)
        Execute("DELETE FROM TBU016 WHERE FLD_ID IN ('NAMESUPPLIER', 'PASSPORTCOMPACT', 'INDEXATIE')")
    End Sub

    <Fact>
    Public Sub PersonnelAreAddedEditedAndNeedALastName()
        Execute("INSERT INTO TAB016 (FLD_OM, FLD_AD) VALUES ('Cfg monteur', 1)", "INSERT INTO TAB022 (FLD_OM, FLD_AD) VALUES ('Cfg aannemer', 1)")
        Dim monteur = KeyOf("TAB016", "Cfg monteur")
        Dim aannemer = KeyOf("TAB022", "Cfg aannemer")
        Dim config = OpenGroup(1)
        Dim personel = ShowTab(Of ConfigPersonelCtrl)(config, "Personel")
        Click(personel, "btnNew")
        ' The supplier, last in the form, is shown once its bar is scrolled down as far as it goes.
        Dim bar = personel.UltraExplorerBar1
        _program.OnUi(personel, Sub()
                                    bar.AutoScrollPosition = New Drawing.Point(0, bar.VerticalScroll.Maximum)
                                    Assert.True(bar.ClientRectangle.Contains(bar.RectangleToClient(personel.cmbSupplier.RectangleToScreen(personel.cmbSupplier.ClientRectangle))))
                                End Sub)
        Type(personel, "txtSurname", "Karel")
        Assert.Contains("Achternaam is een verplicht veld.", ClickForMessage(personel, "btnSave"))
        For Each name In {"Cfgdijk", "Cfgberg"}
            Click(personel, "btnNew")
            Type(personel, "txtSurname", "Karel")
            Type(personel, "txtMiddleName", "van")
            Type(personel, "txtLastName", name)
            _program.OnUi(personel, Sub()
                                        personel.cmbFunction.Value = monteur
                                        personel.cmbSupplier.Value = aannemer
                                    End Sub)
            Click(personel, "btnSave")
        Next
        Dim dijk = KeyOf("TAB031", "Karel van Cfgdijk")
        Dim berg = KeyOf("TAB031", "Karel van Cfgberg")
        Assert.Contains(dijk, ListKeys(personel, "ListPersonel"))
        Assert.Contains(berg, ListKeys(personel, "ListPersonel"))
        ChooseRow(personel, "ListPersonel", dijk)
        Type(personel, "txtEmail", "karel@cfgdijk.example")
        Click(personel, "btnSave")
        Dim row = _program.Rows("SELECT FLD012, FLD017, FLD011, FLD_AD, FLU001 FROM TAB031 WHERE KEYID = " & dijk).Rows(0)
        Assert.Equal({"Cfgdijk", "karel@cfgdijk.example", CStr(monteur), "1", CStr(aannemer)}, row.ItemArray.Select(Function(v) v.ToString))
        CloseGroup(1)
    End Sub

    ''' <summary>In Medewerkers, on the display: after the tab is left and shown again, one click into the Functie filter
    ''' cell, and what is typed stands in it and filters that column.</summary>
    <Fact>
    Public Sub OneClickIntoAFilterCellOfATabShownAgainFiltersItsColumn()
        Execute("INSERT INTO TAB016 (FLD_OM, FLD_AD) VALUES ('Filtermonteur', 1)")
        Execute(String.Format("INSERT INTO TAB031 (FLD_OM, FLD011, FLD_AD) VALUES ('Fien Filter', {0}, 1)", KeyOf("TAB016", "Filtermonteur")))
        Dim config = OpenGroup(1)
        Dim personel = ShowTab(Of ConfigPersonelCtrl)(config, "Personel")
        Dim view = _program.OnUi(config, Function() ProgramFixture.Find(Of ListCtrl)(personel, "ListPersonel").UltraGrid1.Controls.OfType(Of DataGridView).First)
        Dim columns = _program.OnUi(config, Function() view.Columns.Cast(Of DataGridViewColumn).ToDictionary(Function(c) c.HeaderText, Function(c) c.Index))
        Dim cell = _program.OnUi(config, Function() view.GetCellDisplayRectangle(columns("Functie"), 0, False))
        ' Typed into the filter cell, then the tabs Instellingen and Medewerkers clicked, then one click into the cell.
        _program.ClickOn(view, cell.X + 5, cell.Y + cell.Height \ 2)
        _program.User("type", "x")
        _program.ClickOn(config.MainTabStrip, 10, 12)
        _program.ClickOn(config.MainTabStrip, 120, 12)
        _program.ClickOn(view, cell.X + 5, cell.Y + cell.Height \ 2)
        _program.User("type", "Filtermon")
        _program.User("key", "Tab")
        Assert.Equal("Filtermon", _program.OnUi(config, Function() CStr(view.Rows(0).Cells(columns("Functie")).Value)))
        Assert.Equal({"Fien Filter"}, _program.OnUi(config, Function() view.Rows.Cast(Of DataGridViewRow).Skip(1).Select(Function(r) CStr(r.Cells(columns("Naam")).Value)).ToArray))
        CloseGroup(1)
    End Sub

    <Fact>
    Public Sub DuplicatePersonnelAreMergedIntoOne()
        _program.MainWindow()
        Execute("INSERT INTO TAB031 (FLD_OM, FLD001, FLD012, FLU005, FLD_AD) VALUES ('Mergje Oud', 'Mergje', 'Oud', '2', 1)",
                "INSERT INTO TAB031 (FLD_OM, FLD001, FLD012, FLU005, FLD_AD) VALUES ('Mergje Nieuw', 'Mergje', 'Nieuw', '2', 1)")
        Dim old = KeyOf("TAB031", "Mergje Oud")
        Dim kept = KeyOf("TAB031", "Mergje Nieuw")
        Execute(String.Format("INSERT INTO TAB050 (FLD_OM, FLD017, FLD003, FLD_AD) VALUES ('Cfg storing', {0}, 'Mergje Oud', 1)", old),
                String.Format("INSERT INTO TBU038 (FLD_OM, FLU004, FLU005, FLU023, FLD_AD) VALUES ('Cfg uren', {0}, {0}, 'Mergje Oud', 1)", old),
                String.Format("INSERT INTO TBU004 (FLD_OM, FLU006, FLU004, FLU005, FLD_AD) VALUES ('Cfg inspectie', {0}, 'Mergje Oud', '<x/>', 1)", old))
        Dim config = OpenGroup(1)
        Dim personel = ShowTab(Of ConfigPersonelCtrl)(config, "Personel")
        ChooseRow(personel, "ListPersonel", kept)
        _program.Press(personel, Sub() personel.btnStartMerge.PerformClick())
        Dim merge = _program.WaitFor(Of MergePersonel)()
        Assert.Equal("Mergje Nieuw", _program.OnUi(merge, Function() merge.txtDescription.Text))
        Assert.DoesNotContain(kept, ListKeys(merge, "ListPersonel"))
        _program.OnUi(merge, Sub() merge.ListPersonel.UltraGrid1.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Single(Function(r) CInt(r.Cells(0).Value) = old).Cells("CheckBox").Value = True)
        _program.OnUi(merge, Sub() merge.Ok.PerformClick())
        Assert.Equal(0, _program.Rows("SELECT KEYID FROM TAB031 WHERE KEYID = " & old).Rows.Count)
        Assert.Equal({kept.ToString, "Mergje Nieuw"}, _program.Rows("SELECT FLD017, FLD003 FROM TAB050 WHERE FLD_OM = 'Cfg storing'").Rows(0).ItemArray.Select(Function(v) v.ToString))
        Assert.Equal({kept.ToString, kept.ToString, "Mergje Nieuw"}, _program.Rows("SELECT FLU004, FLU005, FLU023 FROM TBU038 WHERE FLD_OM = 'Cfg uren'").Rows(0).ItemArray.Select(Function(v) v.ToString))
        Assert.Equal({kept.ToString, "Mergje Nieuw", ""}, _program.Rows("SELECT FLU006, FLU004, FLU005 FROM TBU004 WHERE FLD_OM = 'Cfg inspectie'").Rows(0).ItemArray.Select(Function(v) v.ToString))
        Assert.DoesNotContain(old, ListKeys(personel, "ListPersonel"))
        CloseGroup(1)
    End Sub

    <Fact>
    Public Sub SuppliersKeepTheirObjectKindsAndFilters()
        _program.MainWindow()
        Execute("INSERT INTO TBU016 (FLD_ID, FLD_OM, FLD_AD) VALUES ('EXTERNALSERVICEMODULE', '1', 1)",
                "INSERT INTO TAB002 (FLD_ID, FLD_OM, FLD_AD) VALUES ('CFG1', 'Cfg gemaal', 1)",
                "INSERT INTO TAB002 (FLD_ID, FLD_OM, FLD_AD) VALUES ('CFG2', 'Cfg put', 1)",
                "INSERT INTO TBU043 (FLD_OM, FLU001, FLD_AD) VALUES ('Cfg open', '1', 1)",
                "INSERT INTO TBU043 (FLD_OM, FLU001, FLD_AD) VALUES ('Cfg klaar', '1', 1)")
        Dim gemaal = KeyOf("TAB002", "Cfg gemaal")
        Dim klaar = KeyOf("TBU043", "Cfg klaar")
        Dim config = OpenGroup(1)
        Dim supplier = ShowTab(Of ConfigSupplierCtrl)(config, "Supplier")
        Click(supplier, "btnNew")
        Assert.Contains("Leverancier is een verplicht veld.", ClickForMessage(supplier, "btnSave"))
        For Each name In {"Cfg Pompen BV", "Cfg Putten BV"}
            Click(supplier, "btnNew")
            Type(supplier, "txtDescription", name)
        Next
        Type(supplier, "txtServiceID", "77")
        _program.OnUi(supplier, Sub()
                                    supplier.cmbFilterJobs.Value = "3"
                                    supplier.lvObjectSoort.Items(CStr(gemaal)).CheckState = CheckState.Checked
                                    supplier.lvJobStates.Items(CStr(klaar)).CheckState = CheckState.Unchecked
                                End Sub)
        Click(supplier, "btnSave")
        Dim putten = KeyOf("TAB022", "Cfg Putten BV")
        Dim row = _program.Rows("SELECT FLU001, FLU005, FLU006, FLU002 FROM TAB022 WHERE KEYID = " & putten).Rows(0)
        Assert.Equal({"77", "3", "2"}, row.ItemArray.Take(3).Select(Function(v) v.ToString))
        Assert.Contains(CStr(KeyOf("TBU043", "Cfg open")), row("FLU002").ToString)
        Assert.DoesNotContain(CStr(klaar), row("FLU002").ToString)
        Assert.Equal({gemaal}, _program.Rows("SELECT FLU002 FROM TBU028 WHERE FLU001 = " & putten).Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))))
        ' Chosen again, the supplier shows what was saved.
        ChooseRow(supplier, "ListSupplier", putten)
        Assert.Equal(CheckState.Checked, _program.OnUi(supplier, Function() supplier.lvObjectSoort.Items(CStr(gemaal)).CheckState))
        Assert.Equal(CheckState.Unchecked, _program.OnUi(supplier, Function() supplier.lvJobStates.Items(CStr(klaar)).CheckState))
        Assert.Equal("3", _program.OnUi(supplier, Function() CStr(supplier.cmbFilterJobs.Value)))
        Assert.Contains("Leverancier wordt verwijderd.", ClickForMessage(supplier, "btnDelete"))
        Assert.Equal(0, _program.Rows("SELECT KEYID FROM TAB022 WHERE KEYID = " & putten).Rows.Count)
        Assert.DoesNotContain(putten, ListKeys(supplier, "ListSupplier"))
        CloseGroup(1)
        Execute("DELETE FROM TBU016 WHERE FLD_ID = 'EXTERNALSERVICEMODULE'")
    End Sub

    <Fact>
    Public Sub UserRightsAndConfigurationMembershipAreSaved()
        _program.MainWindow()
        Execute("INSERT INTO Users ([Key], Name, Description, [Type], Password) VALUES (610, 'cfgmonteur', 'Monteur', 1, 'geheim')",
                "INSERT INTO Authorizations (Admin, UserRole, [Application], Granted, Denied) VALUES (1, 610, 1, 1, 0)",
                "INSERT INTO Authorizations (Admin, UserRole, [Application], [Form], Granted, Denied) VALUES (1, 610, 1, 'FRA033', 1, 0)")
        Dim config = OpenGroup(1)
        Dim users = ShowTab(Of ConfigUserCtrl)(config, "User")
        _program.OnUi(users, Sub() users.UltraExplorerBar1.Groups(0).Expanded = True)
        Assert.Contains(610, ListKeys(users, "ListDescription"))
        Assert.DoesNotContain(2, ListKeys(users, "ListDescription"))
        ChooseRow(users, "ListDescription", 610)
        Assert.True(_program.OnUi(users, Function() users.chkPassportView.Checked))
        Assert.False(_program.OnUi(users, Function() users.chkPassportEdit.Checked))
        ' Rights change as the boxes are ticked: edit on the passport, adding documents to jobs.
        _program.OnUi(users, Sub()
                                 users.chkPassportEdit.Checked = True
                                 users.chkJobView.Checked = True
                                 users.chkJobAddDocument.Checked = True
                             End Sub)
        Assert.Equal("3/0", String.Join("/", _program.Rows("SELECT Granted, Denied FROM Authorizations WHERE UserRole = 610 AND Form = 'FRA033'").Rows(0).ItemArray))
        Assert.Equal("65/0", String.Join("/", _program.Rows("SELECT Granted, Denied FROM Authorizations WHERE UserRole = 610 AND Form = 'FRA057'").Rows(0).ItemArray))
        Dim audit = _program.Rows("SELECT FLD_OM, FLU002, FLU004, FLD_AD FROM TBU047 ORDER BY KEYID DESC").Rows(0)
        Assert.Equal({"Auth changed User: 610  Form: FRA057 granted: 65 -- denied: 0", "Bea Beheer", "99", "1"}, audit.ItemArray.Select(Function(v) v.ToString))
        ' Taking the view right away takes edit with it, and is stored as denied.
        _program.OnUi(users, Sub() users.chkPassportView.Checked = False)
        Assert.False(_program.OnUi(users, Function() users.chkPassportEdit.Checked))
        Assert.Equal("0/3", String.Join("/", _program.Rows("SELECT Granted, Denied FROM Authorizations WHERE UserRole = 610 AND Form = 'FRA033'").Rows(0).ItemArray))
        Type(users, "txtDescription", "")
        Assert.Contains("Omschrijving is een verplicht veld.", ClickForMessage(users, "btnSave"))
        Type(users, "txtDescription", "Monteur buitendienst")
        _program.OnUi(users, Sub() users.chkIsMemberOfConfiguration.Checked = True)
        Click(users, "btnSave")
        Assert.Equal("Monteur buitendienst", _program.Rows("SELECT Description FROM Users WHERE [Key] = 610").Rows(0)(0).ToString)
        Assert.True(Main.IsMemberOf("Configuration", 610))
        CloseGroup(1)
        Execute("DELETE FROM UserRole WHERE [User] = 610")
    End Sub

    ''' <summary>The plain lists: two entries added (once the required field is forgotten),
    ''' one changed, the other deleted.</summary>
    Private Sub WorkList(Of T As Control)(ByVal group As Integer, ByVal tab As String, ByVal table As String, ByVal required As String, ByVal deleteQuestion As String, ByVal first As String, ByVal second As String)
        _program.MainWindow()
        Dim config = OpenGroup(group)
        Dim screen = ShowTab(Of T)(config, tab)
        Click(screen, "btnNew")
        Assert.Contains(required, ClickForMessage(screen, "btnSave"))
        For Each entry In {first, second}
            Click(screen, "btnNew")
            Type(screen, "txtDescription", entry)
            Click(screen, "btnSave")
        Next
        Dim firstKey = KeyOf(table, first)
        Dim secondKey = KeyOf(table, second)
        Assert.Contains(firstKey, ListKeys(screen, "ListData"))
        ChooseRow(screen, "ListData", firstKey)
        Type(screen, "txtDescription", first & " (gewijzigd)")
        Click(screen, "btnSave")
        ChooseRow(screen, "ListData", secondKey)
        Assert.Equal(second, _program.OnUi(screen, Function() ProgramFixture.Find(Of UltraTextEditor)(screen, "txtDescription").Text))
        Assert.Contains(deleteQuestion, ClickForMessage(screen, "btnDelete"))
        Assert.False(_program.OnUi(screen, Function() ProgramFixture.Find(Of UltraButton)(screen, "btnDelete").Enabled))
        Assert.Equal({first & " (gewijzigd)"}, _program.Rows(String.Format("SELECT FLD_OM FROM {0} WHERE KEYID IN ({1}, {2})", table, firstKey, secondKey)).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        Assert.DoesNotContain(secondKey, ListKeys(screen, "ListData"))
        CloseGroup(group)
    End Sub

    <Fact>
    Public Sub FunctionsAreWorked()
        WorkList(Of ConfigFunctionCtrl)(1, "Functions", "TAB016", "Functie is een verplicht veld.", "Functie wordt verwijderd.", "Cfg uitvoerder", "Cfg planner")
    End Sub

    <Fact>
    Public Sub DistrictsAreWorked()
        WorkList(Of ConfigAreaCtrl)(2, "Area", "TAB009", "Omschrijving is een verplicht veld.", "Wijk wordt verwijderd.", "Cfg Centrum", "Cfg Noord")
    End Sub

    <Fact>
    Public Sub CitiesAreWorked()
        WorkList(Of ConfigCityCtrl)(2, "City", "TAB023", "Omschrijving is een verplicht veld.", "Plaats wordt verwijderd.", "Cfg Aadorp", "Cfg Beedorp")
    End Sub

    <Fact>
    Public Sub StreetsAreWorked()
        WorkList(Of ConfigStreetCtrl)(2, "Street", "TAB008", "Straat is een verplicht veld.", "Straat wordt verwijderd.", "Cfg Dorpsstraat", "Cfg Kerkweg")
    End Sub

    <Fact>
    Public Sub CausesAreWorked()
        WorkList(Of ConfigCausesCtrl)(1, "Causes", "TAB029", "Oorzaak is een verplicht veld.", "Oorzaak wordt verwijderd.", "Cfg verstopping", "Cfg stroomstoring")
    End Sub

    <Fact>
    Public Sub SolutionsAreWorked()
        WorkList(Of ConfigSolutionsCtrl)(1, "Solutions", "TAB041", "Oplossing is een verplicht veld.", "Oplossing wordt verwijderd.", "Cfg doorgespoten", "Cfg zekering vervangen")
    End Sub

    <Fact>
    Public Sub ConditionCorrectionsAreChanged()
        _program.MainWindow()
        Execute("INSERT INTO TAB052 (FLD_ID, FLD_OM, FLU001, FLD_AD) VALUES ('7', 'Cfg redelijk', '0', 1)",
                "INSERT INTO TAB052 (FLD_ID, FLD_OM, FLU001, FLD_AD) VALUES ('8', 'Cfg slecht', '0', 1)")
        Dim condition = ShowTab(Of ConfigConditionCtrl)(OpenGroup(6), "Condition")
        ' Conditions are a fixed list: no new ones, none deleted, and saving needs one chosen.
        Assert.False(_program.OnUi(condition, Function() condition.btnNew.Visible OrElse condition.btnDelete.Visible))
        Assert.Contains("Conditie is een verplicht veld.", ClickForMessage(condition, "btnSave"))
        For Each entry In {"Cfg redelijk", "Cfg slecht"}
            ChooseRow(condition, "ListData", KeyOf("TAB052", entry))
            Assert.Equal(entry, _program.OnUi(condition, Function() condition.txtDescription.Text))
            _program.OnUi(condition, Sub() condition.txtCorrection.Value = If(entry = "Cfg slecht", 2, 1))
            Click(condition, "btnSave")
        Next
        Assert.Equal({"Cfg redelijk:1", "Cfg slecht:2"}, _program.Rows("SELECT FLD_OM || ':' || FLU001 FROM TAB052 WHERE FLD_OM LIKE 'Cfg %' ORDER BY KEYID").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        CloseGroup(6)
    End Sub

    <Fact>
    Public Sub StandardDescriptionsBelongToTheirGroupsType()
        _program.MainWindow()
        Dim tickets = ShowTab(Of ConfigDescriptionCtrl)(OpenGroup(4), "Description")
        Click(tickets, "btnNew")
        Assert.Contains("Omschrijving is een verplicht veld.", ClickForMessage(tickets, "btnSave"))
        For Each entry In {"Cfg put stinkt", "Cfg deksel los"}
            Click(tickets, "btnNew")
            Type(tickets, "txtDescription", entry)
            Click(tickets, "btnSave")
        Next
        Dim inspections = ShowTab(Of ConfigDescriptionCtrl)(OpenGroup(3), "Description")
        Click(inspections, "btnNew")
        Type(inspections, "txtDescription", "Cfg pomp trilt")
        Click(inspections, "btnSave")
        Assert.Equal({"Cfg put stinkt:1", "Cfg deksel los:1", "Cfg pomp trilt:2"}, _program.Rows("SELECT FLD_OM || ':' || FLU001 FROM TBU017 WHERE FLD_OM LIKE 'Cfg %' ORDER BY KEYID").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        Assert.Equal({KeyOf("TBU017", "Cfg pomp trilt")}, ListKeys(inspections, "ListDescription").Where(Function(k) k >= KeyOf("TBU017", "Cfg put stinkt")))
        Dim loose = KeyOf("TBU017", "Cfg deksel los")
        OpenGroup(4)
        ChooseRow(tickets, "ListDescription", loose)
        Assert.Contains("Omschrijving wordt verwijderd.", ClickForMessage(tickets, "btnDelete"))
        Assert.Equal(0, _program.Rows("SELECT KEYID FROM TBU017 WHERE KEYID = " & loose).Rows.Count)
        CloseGroup(3)
        CloseGroup(4)
    End Sub

    ''' <summary>The shortcut to upload documents, for members of SAMBEH. (The other shortcut, to the
    ''' connection settings, is tried in ConnectionSettingsTestTheServersAndKeepTheProxy.)</summary>
    <Fact>
    Public Sub DocumentsAreUploadedFromTheConfiguration()
        _program.MainWindow()
        Dim settings = ShowTab(Of ConfigSettingsCtrl)(OpenGroup(1), "Settings")
        Assert.False(_program.OnUi(settings, Function() settings.btnUploadDocument.Visible))
        CloseGroup(1)
        Execute("INSERT INTO Users ([Key], Name, Description, [Type], Password) VALUES (611, 'SAMBEH', 'Documentbeheer', 2, '')",
                "INSERT INTO UserRole ([User], [Role]) VALUES (2, 611)")
        Dim file = IO.Path.Combine(IO.Path.GetTempPath, "Cfg handleiding " & Guid.NewGuid.ToString("N") & ".txt")
        IO.File.WriteAllText(file, "Handleiding gemalen")
        settings = ShowTab(Of ConfigSettingsCtrl)(OpenGroup(1), "Settings")
        _program.Press(settings, Sub() settings.btnUploadDocument.PerformClick())
        ' Mono's file dialog: the file name box and the Open button.
        Dim dialog As Form = Nothing
        For i = 1 To 300
            dialog = _program.OnUi(settings, Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso Descendants(f).OfType(Of Button).Any(Function(b) b.Text.Replace("&", "") = "Open")))
            If dialog IsNot Nothing Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.NotNull(dialog)
        ' Let Mono's dialog finish reading the folder (its thumbnail thread fails on a dialog closed too soon).
        Threading.Thread.Sleep(3000)
        _program.OnUi(dialog, Sub() Descendants(dialog).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file)
        _program.Press(dialog, Sub() Descendants(dialog).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick())
        Assert.Equal("Er zijn 1 bestand(en) geupload.", Answer(settings))
        Assert.Equal(IO.Path.GetFileName(file), IO.Path.GetFileName(_program.Rows("SELECT FLU003 FROM TBU012 ORDER BY KEYID DESC").Rows(0)(0).ToString.Replace("\", "/")))
        ' The program leaves the file dialog to the garbage collector, whose clean-up of it fails under Mono.
        _program.OnUi(settings, Sub() dialog.Dispose())
        CloseGroup(1)
        Execute("DELETE FROM UserRole WHERE [Role] = 611")
        IO.File.Delete(file)
    End Sub

    ''' <summary>Presses a button that opens the connection settings and gives them once their tests have run: the
    ''' dialog shows while they still run, the Google chart test last.</summary>
    Private Function OpenConnectionSettings(ByVal screen As Control, ByVal button As UltraButton) As ConnectionForm
        _program.Press(screen, Sub() button.PerformClick())
        Dim form = _program.WaitFor(Of ConnectionForm)()
        For i = 1 To 300
            If _program.OnUi(form, Function() form.lblResultGoogleChart.Text <> "NVT") Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return form
    End Function

    ''' <summary>From the management group and from the shortcut on the Settings tab: the connection settings test the data
    ''' service (the check on organisation Base as the System user), the update server and the licence server (neither
    ''' is to be had here, so FOUT with the reason behind its button), and keep the proxy settings in the registry.</summary>
    <Fact>
    Public Sub ConnectionSettingsTestTheServersAndKeepTheProxy()
        Const proxyKey As String = "Software\GaldeRia systems\SAM\WinApp\Proxy"
        Dim earlier = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(proxyKey)
        Dim values = earlier.GetValueNames.ToDictionary(Function(n) n, Function(n) earlier.GetValue(n))
        Dim main = _program.MainWindow()
        Execute("INSERT INTO Admins ([Key], Name, Description, Dirty) VALUES (70, 'Base', 'Basis', 0)",
                "INSERT INTO Authorizations (Admin, UserRole, [Application], Granted, Denied) VALUES (70, 1, 1, 1, 0)")
        Try
            _program.OnUi(main, Sub() ProgramFixture.Find(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar)(main, "NavigatorBar").Groups.Item("Management").Expanded = True)
            Dim form = OpenConnectionSettings(main, main.UltraButton1)
            Assert.Equal({"Verbindingsinstellingen (test, 2)", "OK", "FOUT", "FOUT"}, _program.OnUi(form, Function() {form.Text, form.lblResultData.Text, form.lblResultUpdate.Text, form.lblResultLicense.Text}))
            Assert.StartsWith("Result TestService: ", _program.OnUi(form, Function() CStr(form.btnShowDataError.Tag)))
            For Each button In {form.btnShowUpdateError, form.btnShowLicenceError}
                _program.Press(form, Sub() button.PerformClick())
                Assert.Contains("Failure", Answer(form))
            Next
            _program.OnUi(form, Sub()
                                    form.txtWebserviceUrl.Text = "http://localhost:1/SmartWare.asmx"
                                    form.btnTestConnection.PerformClick()
                                End Sub)
            Assert.Equal("FOUT", _program.OnUi(form, Function() form.lblResultData.Text))
            ' A proxy on this machine that nothing answers, which other programs pass by for this machine.
            _program.OnUi(form, Sub()
                                    form.ServerTextBox.Text = "localhost"
                                    form.PortTextBox.Text = "1"
                                    form.UsernameTextBox.Text = "bea"
                                    form.PasswordTextBox.Text = "geheim"
                                    form.DomainTextBox.Text = "GEMEENTE"
                                    form.chkByPass.Checked = True
                                End Sub)
            _program.Press(form, Sub() form.OK.PerformClick())
            _program.WaitClosed(form)
            Assert.Equal({"localhost", "1", "bea", "GEMEENTE", "1"}, {"Server", "Port", "UserName", "Domain", "ByPassUrl"}.Select(Function(n) Microsoft.Win32.Registry.CurrentUser.OpenSubKey(proxyKey).GetValue(n).ToString))
            Assert.NotEqual("geheim", CStr(Microsoft.Win32.Registry.CurrentUser.OpenSubKey(proxyKey).GetValue("PassWord")))
            Dim settings = ShowTab(Of ConfigSettingsCtrl)(OpenGroup(1), "Settings")
            form = OpenConnectionSettings(settings, settings.btnConnectionSettings)
            Assert.Equal({"localhost", "1", "bea", "geheim", "GEMEENTE", "True"}, _program.OnUi(form, Function() {form.ServerTextBox.Text, form.PortTextBox.Text, form.UsernameTextBox.Text, form.PasswordTextBox.Text, form.DomainTextBox.Text, form.chkByPass.Checked.ToString}))
            _program.Press(form, Sub() form.Cancel.PerformClick())
            _program.WaitClosed(form)
            CloseGroup(1)
        Finally
            Dim key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(proxyKey)
            For Each name In key.GetValueNames
                If values.ContainsKey(name) Then key.SetValue(name, values(name)) Else key.DeleteValue(name)
            Next
            Execute("DELETE FROM Authorizations WHERE Admin = 70", "DELETE FROM Admins WHERE [Key] = 70")
        End Try
    End Sub

    Private Shared Function Descendants(ByVal control As Control) As IEnumerable(Of Control)
        Return control.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Descendants(c)))
    End Function

End Class
