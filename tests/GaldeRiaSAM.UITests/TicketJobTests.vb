Imports Galderia.SAM.Win.WinApp

''' <summary>Tickets, jobs, maintenance plan, meter readings, energy and failures of an object.</summary>
<Collection("Programma")>
Public Class TicketJobTests
    Implements IClassFixture(Of ProgramFixture)

    Private ReadOnly _program As ProgramFixture
    Private Shared _seeded As Boolean
    Private Shared _object, _object2, _pump, _cause, _solution, _person, _supplier, _jobState As Integer
    Private Const NonPublic = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Public Sub New(ByVal program As ProgramFixture)
        _program = program
        If Not _seeded Then Seed()
        _seeded = True
    End Sub

    Private Sub Seed()
        Dim data = _program.Data
        _program.MainWindow()
        For Each statement In {"INSERT INTO TAB002 (FLD_ID, FLD_OM) VALUES ('T15', 'Gemaal T15')",
                               "INSERT INTO TAB023 (FLD_ID, FLD_OM, FLD_AD) VALUES ('T15', 'Tichelum', 1)",
                               "INSERT INTO TAB033 (FLD_ID, FLD_OM, FLD_AD, FLD001, FLD006, FLD013, FLU060) SELECT 'T15-01', 'Tichelweg', 1, TAB023.KEYID, TAB002.KEYID, '2001', '1' FROM TAB002, TAB023 WHERE TAB002.FLD_ID = 'T15' AND TAB023.FLD_ID = 'T15'",
                               "INSERT INTO TAB033 (FLD_ID, FLD_OM, FLD_AD, FLD001, FLD006, FLD013, FLU060) SELECT 'T15-02', 'Tichelpad', 1, FLD001, FLD006, '1998', '1' FROM TAB033 WHERE FLD_ID = 'T15-01'",
                               "INSERT INTO TAB017 (FLD_ID, FLD_OM, FLD_AD, FLD019) SELECT 'P1', 'Pomp T15-1', 1, KEYID FROM TAB033 WHERE FLD_ID = 'T15-01'",
                               "INSERT INTO TBU001 (FLD_ID, FLD_OM, FLU003, FLU004, FLU006) VALUES ('PPT15', 'Pompmotor T15', '1', '1', '2')",
                               "INSERT INTO TAB034 (FLD_ID, FLD_AD, FLD001, FLU004, FLU003) SELECT 'T15', 1, TAB033.KEYID, TBU001.KEYID, 'Motor pomp 1' FROM TAB033, TBU001 WHERE TAB033.FLD_ID = 'T15-01' AND TBU001.FLD_ID = 'PPT15'",
                               "INSERT INTO TAB028 (FLD_ID, FLD_OM, FLD_AD, FLD004, FLU006, FLU007, FLU009) SELECT 'T15', 'Motor reviseren', 1, KEYID, 1000, strftime('%Y', 'now'), 2 FROM TAB034 WHERE FLD_ID = 'T15'",
                               "INSERT INTO TAB134 (KEYID, FLD_OM) VALUES (5, 'Waterpeil')",
                               "INSERT INTO TAB015 (FLD_ID, FLD_OM) VALUES ('m', 'meter')",
                               "INSERT INTO TAB026 (FLD_ID, FLD_OM, FLD_AD, FLD003, FLD008) SELECT 'T15-PEIL', 'Peil kelder', 1, KEYID, 5 FROM TAB033 WHERE FLD_ID = 'T15-01'",
                               "INSERT INTO TAB029 (FLD_ID, FLD_OM, FLU001, FLU002) VALUES ('T15', 'Verstopping T15', '6', '1')",
                               "INSERT INTO TAB041 (FLD_ID, FLD_OM) VALUES ('T15', 'Doorspuiten T15')",
                               "INSERT INTO TBU046 (FLU001, FLU002, FLU003) SELECT TAB029.KEYID, TAB041.KEYID, '1' FROM TAB029, TAB041 WHERE TAB029.FLD_ID = 'T15' AND TAB041.FLD_ID = 'T15'",
                               "INSERT INTO TAB031 (FLD_ID, FLD_OM, FLD_AD) VALUES ('T15', 'Mees Monteur', 1), ('T15B', 'Piet Pomp', 1)",
                               "INSERT INTO TAB022 (FLD_ID, FLD_OM, FLD_AD, FLU008) VALUES ('T15', 'Pompservice T15', 1, '1')",
                               "INSERT INTO TBU043 (FLD_OM, FLU001) VALUES ('T15 in uitvoering', '1')",
                               "INSERT INTO TBU016 (FLD_ID, FLD_OM, FLD_AD) VALUES ('TICKETS', '2', 1)",
                               "INSERT INTO TBU016 (FLD_ID, FLD_OM, FLD_AD) VALUES ('SHOWTICKETCOMPSOLUTIONS', '1', 1)",
                               "INSERT INTO TBU016 (FLD_ID, FLD_OM, FLD_AD) VALUES ('METERSTAND', '1', 1)",
                               "INSERT INTO TAB034 (FLD_ID, FLD_AD, FLD001, FLU004, FLU003) SELECT 'T15-2', 1, TAB033.KEYID, TBU001.KEYID, 'Motor pomp 2' FROM TAB033, TBU001 WHERE TAB033.FLD_ID = 'T15-02' AND TBU001.FLD_ID = 'PPT15'",
                               "INSERT INTO TAB028 (FLD_ID, FLD_OM, FLD_AD, FLD004, FLU006, FLU007, FLU009) SELECT 'T15-2', 'Motor vervangen', 1, KEYID, 800, strftime('%Y', 'now'), 4 FROM TAB034 WHERE FLD_ID = 'T15-2'"}
            Assert.True(data.ExecuteDB(statement, False), statement)
        Next
        For Each form In {"FRU044", "FRA050", "FRA028", "FRA026", "FRA027", "FRU026", "FRU013", "FRU018"}
            Assert.True(data.ExecuteDB("INSERT INTO Authorizations (Admin, UserRole, [Application], [Form], Granted, Denied) VALUES (1, 2, 1, '" & form & "', 8191, 0)", False))
        Next
        _object = Key("TAB033", "T15-01")
        _object2 = Key("TAB033", "T15-02")
        _pump = CInt(_program.Value("SELECT KEYID FROM TAB017 WHERE FLD_ID = 'P1' AND FLD019 = " & _object))
        _cause = Key("TAB029", "T15")
        _solution = Key("TAB041", "T15")
        _person = Key("TAB031", "T15")
        _supplier = Key("TAB022", "T15")
        _jobState = CInt(_program.Value("SELECT KEYID FROM TBU043 WHERE FLD_OM = 'T15 in uitvoering'"))
        ' Settings and rights are read once per session: the running program forgets what it read before.
        Main.Cache.ClearWithTag("TBU016")
        Main.Cache.ClearWithTag("TAB031")
        Main.Cache.ClearWithTag("TAB022")
        CType(GetType(Main).GetField("authorizations", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), IDictionary).Clear()
    End Sub

    Private Function Key(ByVal table As String, ByVal code As String) As Integer
        Return CInt(_program.Value(String.Format("SELECT KEYID FROM {0} WHERE FLD_ID = '{1}'", table, code)))
    End Function

    ''' <summary>Opens the object as the navigator does and selects one of its tabs.</summary>
    Private Function OpenObjectTab(ByVal tabKey As String, Optional ByVal objectKey As Integer = 0) As ObjectForm
        Dim main = _program.MainWindow()
        _program.OnUi(main, Sub() main.OpenObject(If(objectKey = 0, _object, objectKey).ToString))
        Dim form As ObjectForm = _program.OnUi(main, Function() CType(main.windowContainer.UltraTabControl1.Tabs("O" & If(objectKey = 0, _object, objectKey)).Tag, ObjectForm))
        _program.OnUi(form, Sub() form.MainTabStrip.Tabs(tabKey).Selected = True)
        Return form
    End Function

    Private Shared Function FindOne(Of T As Control)(ByVal root As Control) As T
        For Each c As Control In root.Controls
            If TypeOf c Is T Then Return CType(c, T)
            Dim found = FindOne(Of T)(c)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Private Shared Sub WaitUntil(ByVal done As Func(Of Boolean), Optional ByVal what As String = "")
        Dim until = Date.Now.AddSeconds(30)
        Do Until done()
            If Date.Now > until Then Throw New TimeoutException(what)
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    Private Sub CloseWindows()
        Dim main = _program.MainWindow()
        _program.OnUi(main, Sub() main.windowContainer.CloseWindows(""))
    End Sub

    ''' <summary>Adds a row through the tester's connection and gives its key (found by FLD_ID).</summary>
    Private Function Add(ByVal table As String, ByVal code As String, ByVal columns As String, ByVal values As String) As Integer
        Assert.True(_program.Data.ExecuteDB(String.Format("INSERT INTO {0} (FLD_ID, FLD_AD, {2}) VALUES ('{1}', 1, {3})", table, code, columns, values), False))
        Return Key(table, code)
    End Function

    ''' <summary>A ticket as the program writes it: status 1, component type 1, no costs or hours yet.</summary>
    Private Function AddTicket(ByVal code As String, ByVal description As String, ByVal objectKey As Integer, Optional ByVal columns As String = "", Optional ByVal values As String = "") As Integer
        Return Add("TBU038", code, "FLD_OM, FLU002, FLU030, FLU003, FLU012, FLU013, FLU014, FLU015, FLU017, FLU018, FLU019, FLU020, FLU021" & columns,
                   String.Format("'{0}', '1', '1', {1}, 0, 0, 0, 0, 0, 0, 0, 0, 0", description, objectKey) & values)
    End Function

    ''' <summary>Answers the open or save dialog with a file, as the user picks one.</summary>
    Private Sub AnswerFileDialog(ByVal file As String)
        Dim dialog As Form = Nothing
        WaitUntil(Function()
                      dialog = Application.OpenForms.Cast(Of Form).ToList.FirstOrDefault(Function(f) f.GetType.Name = "DialogForm" AndAlso f.Visible)
                      Return dialog IsNot Nothing
                  End Function, "bestandskeuze")
        _program.StopThumbnails(dialog)
        _program.OnUi(dialog, Sub()
                                  Dim owner = dialog.GetType.GetField("owner", NonPublic).GetValue(dialog)
                                  CType(GetType(FileDialog).GetField("fileNameComboBox", NonPublic).GetValue(owner), ComboBox).Text = file
                                  _program.Press(dialog, Sub() CType(GetType(FileDialog).GetField("openSaveButton", NonPublic).GetValue(owner), Button).PerformClick())
                              End Sub)
    End Sub

    ''' <summary>Clicks a tool of a toolbar (with the chosen item of a list tool).</summary>
    Private Sub ClickTool(ByVal manager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager, ByVal key As String, Optional ByVal item As Object = Nothing)
        Dim tool = manager.Tools(key)
        Dim listItem As Object = Nothing
        If item IsNot Nothing Then listItem = CType(tool, Infragistics.Win.UltraWinToolbars.ListTool).ListToolItems.Cast(Of Infragistics.Win.UltraWinToolbars.ListToolItem).First(Function(i) i.Key = item.ToString)
        manager.GetType.GetMethod("OnToolClick", NonPublic).Invoke(manager, {tool, listItem})
    End Sub

    ''' <summary>Double-clicks the grid row whose first cell holds the key.</summary>
    Private Sub DoubleClickRow(ByVal grid As Infragistics.Win.UltraWinGrid.UltraGrid, ByVal key As Integer)
        Dim row = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Single(Function(r) CInt(r.Cells(0).Value) = key)
        grid.ActiveRow = row
        CType(grid.GetType.GetField("DoubleClickRowEvent", NonPublic).GetValue(grid), [Delegate]).DynamicInvoke(grid, New Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs(row, Infragistics.Win.UltraWinGrid.RowArea.Cell))
    End Sub

    ''' <summary>Opens a list of the navigator (TBU015) as a click on its node does, and gives it.</summary>
    Private Function OpenList(Of T As ListCtrl)(ByVal kind As String, ByVal title As String, ByVal sql As String, Optional ByVal options As String = Nothing) As T
        Dim main = _program.MainWindow()
        Assert.True(_program.Data.ExecuteDB(String.Format("INSERT INTO TBU015 (FLD_OM, FLD_AD, FLU001, FLU002, FLU003, FLU007, FLU012) VALUES ('{0}', 1, '{1}', {2}, {3}, '1', {4})",
                                                          title, kind, If(sql.StartsWith("vw"), "'" & sql & "'", "NULL"), If(sql.StartsWith("vw"), "NULL", "'" & sql.Replace("'", "''") & "'"), If(options Is Nothing, "NULL", "'" & options & "'")), False))
        Dim id = CInt(_program.Value("SELECT KEYID FROM TBU015 WHERE FLD_OM = '" & title & "'"))
        _program.OnUi(main, Sub() GetType(FormMain).GetMethod("openList", NonPublic).Invoke(main, {id}))
        Return _program.OnUi(main, Function() CType(main.windowContainer.UltraTabControl1.Tabs("L" & id).Tag, T))
    End Function

    ''' <summary>Leaves the field, which makes it take the typed value.</summary>
    Private Shared Sub Validate(ByVal c As Control)
        GetType(Control).GetMethod("OnValidated", NonPublic).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Sub CloseProgress()
        Dim progress = _program.WaitFor(Of FormProgress)()
        WaitUntil(Function() _program.OnUi(progress, Function() progress.btnClose.Visible), "sluitknop")
        _program.OnUi(progress, Sub() progress.btnClose.PerformClick())
    End Sub

    ''' <summary>The object's ticket or job with this description, once it is saved.</summary>
    Private Function Saved(ByVal table As String, ByVal description As String, ByVal columns As String) As DataRow
        Dim sql = String.Format("SELECT {2} FROM {0} WHERE FLD_OM = '{1}'", table, description, columns)
        WaitUntil(Function() _program.Rows(sql).Rows.Count > 0, description)
        Return _program.Rows(sql).Rows(0)
    End Function

    ''' <summary>Opens the batch tab of the jobs configuration and gives its list.</summary>
    Private Function OpenBatchJobs() As BatchJobsCtrl
        Dim main = _program.MainWindow()
        _program.OnUi(main, Sub() main.OpenConfig(ConfigurationGroups.Jobs))
        Dim config = _program.OnUi(main, Function() CType(main.windowContainer.UltraTabControl1.Tabs("CONFIG" & CInt(ConfigurationGroups.Jobs)).Tag, ConfigForm))
        _program.OnUi(config, Sub() config.MainTabStrip.Tabs("BatchJobs").Selected = True)
        Return FindOne(Of BatchJobsCtrl)(config)
    End Function

    <Fact>
    Public Sub ObjectTicketIsAddedWithCauseAndSolutionThenEdited()
        Try
            Dim ctrl = FindOne(Of ObjectTicketCtrl)(OpenObjectTab("Tickets"))
            _program.OnUi(ctrl, Sub()
                                    ctrl.btnNew.PerformClick()
                                    ctrl.txtDescription.Value = "Pomp maakt lawaai"
                                End Sub)
            ' The component kind is chosen with the keyboard in its open list, on the display.
            _program.ClickOn(ctrl.cmbComponentType, 5, 5)
            _program.User("key", "--delay", "300", "F4", "Down", "Return")
            _program.OnUi(ctrl, Sub() ctrl.cmbCause.Value = _cause)
            ' A chosen cause offers the solutions linked to it.
            Assert.Equal(1, _program.OnUi(ctrl, Function() CType(ctrl.cmbSolution.DataSource, DataTable).Rows.Count))
            _program.OnUi(ctrl, Sub()
                                    ctrl.cmbSolution.Value = _solution
                                    ctrl.cmbPersonel.Value = _person
                                    ctrl.btnSave.PerformClick()
                                End Sub)
            WaitUntil(Function() _program.Rows("SELECT KEYID FROM TBU038 WHERE FLD_OM = 'Pomp maakt lawaai'").Rows.Count = 1, "melding opgeslagen")
            Dim ticket = _program.Rows(String.Format("SELECT KEYID, FLU003, FLU028, FLU029, FLU004, FLU030 FROM TBU038 WHERE FLD_OM = 'Pomp maakt lawaai'")).Rows(0)
            Assert.Equal({_object, _cause, _solution, _person, 2}, {CInt(ticket("FLU003")), CInt(ticket("FLU028")), CInt(ticket("FLU029")), CInt(ticket("FLU004")), CInt(ticket("FLU030"))})
            WaitUntil(Function() _program.OnUi(ctrl, Function() ctrl.ListTickets.UltraGrid1.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Any(Function(r) CInt(r.Cells(0).Value) = CInt(ticket("KEYID")))), "lijst")
            ' The new ticket has its number, in the list and on the screen.
            Dim number = _program.Value("SELECT IFNULL(FLD_ID, '') FROM TBU038 WHERE KEYID = " & CInt(ticket("KEYID"))).ToString
            Assert.NotEqual("", number)
            Assert.Equal({number, number}, _program.OnUi(ctrl, Function() {ctrl.ListTickets.UltraGrid1.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Single(Function(r) CInt(r.Cells(0).Value) = CInt(ticket("KEYID"))).Cells("Melding").Value.ToString, ctrl.txtID.Value.ToString}))
            ' Editing the saved ticket writes the same row.
            _program.OnUi(ctrl, Sub()
                                    ctrl.txtRemark.Value = "Na de storm"
                                    ctrl.btnSave.PerformClick()
                                End Sub)
            WaitUntil(Function() _program.Value("SELECT IFNULL(FLU010, '') FROM TBU038 WHERE KEYID = " & CInt(ticket("KEYID"))).ToString = "Na de storm", "melding gewijzigd")
            Assert.Equal(1, _program.Rows("SELECT KEYID FROM TBU038 WHERE FLD_OM = 'Pomp maakt lawaai'").Rows.Count)
        Finally
            CloseWindows()
        End Try
    End Sub

    ''' <summary>A new ticket, job or V2 maintenance item without an Omschrijving gives the screen's message and saves nothing.</summary>
    <Fact>
    Public Sub TicketJobAndMaintenanceWithoutDescriptionAreRefused()
        Dim tickets = _program.Rows("SELECT KEYID FROM TBU038").Rows.Count
        Dim jobs = _program.Rows("SELECT KEYID FROM TAB050").Rows.Count
        Try
            Dim ticket = FindOne(Of ObjectTicketCtrl)(OpenObjectTab("Tickets"))
            _program.OnUi(ticket, Sub() ticket.btnNew.PerformClick())
            _program.Press(ticket, Sub() ticket.btnSave.PerformClick())
            Assert.Contains("Omschrijving is een verplicht veld.", _program.AnswerMessage())
            Dim job = FindOne(Of ObjectFailureCtrl)(OpenObjectTab("Actions"))
            _program.OnUi(job, Sub() job.btnNew.PerformClick())
            _program.Press(job, Sub() job.btnSave.PerformClick())
            Assert.Contains("Omschrijving is een verplicht veld.", _program.AnswerMessage())
            CloseWindows()
            Main.SAMConfig.Version = 2
            Dim window = _program.MainWindow()
            _program.OnUi(window, Sub() window.OpenObject(_object2.ToString))
            Dim form = _program.OnUi(window, Function() CType(window.windowContainer.UltraTabControl1.Tabs("O" & _object2).Tag, ObjectFormCiviel))
            _program.OnUi(form, Sub() form.MainTabStrip.Tabs("Failures").Selected = True)
            Dim maintenance = FindOne(Of ObjectFailureCivielCtrl)(form)
            _program.OnUi(maintenance, Sub() maintenance.btnNew.PerformClick())
            _program.Press(maintenance, Sub() maintenance.btnSave.PerformClick())
            Assert.Contains("Omschrijving is een verplicht veld.", _program.AnswerMessage())
            Assert.Equal({tickets, jobs}, {_program.Rows("SELECT KEYID FROM TBU038").Rows.Count, _program.Rows("SELECT KEYID FROM TAB050").Rows.Count})
        Finally
            CloseWindows()
            Main.SAMConfig.Version = 1
        End Try
    End Sub

    <Fact>
    Public Sub TicketDocumentIsAddedOpenedAndDeleted()
        Dim ticket = AddTicket("T15-M57", "Deksel klemt", _object2)
        Dim file = IO.Path.Combine(IO.Path.GetTempPath, "T15 foto deksel.txt")
        IO.File.WriteAllText(file, "deksel")
        Try
            Dim ctrl = FindOne(Of ObjectTicketCtrl)(OpenObjectTab("Tickets", _object2))
            _program.OnUi(ctrl, Sub() ctrl.ListTickets.GotoKeyID(ticket))
            Assert.True(_program.OnUi(ctrl, Function() ctrl.btnAddDocument.Visible))
            _program.Press(ctrl, Sub() ctrl.btnAddDocument.PerformClick())
            AnswerFileDialog(file)
            Assert.Contains("Er zijn 1 bestand(en) geupload.", _program.AnswerMessage())
            Dim link = _program.Rows("SELECT KEYID, FLU001 FROM TBU013 WHERE FLU008 = " & ticket).Rows.Cast(Of DataRow).Single
            ' The document shows as a button of the ticket; a click opens it in the program.
            Dim button = _program.OnUi(ctrl, Function() ctrl.UltraExplorerBar1.Groups(7).Container.Controls.OfType(Of Infragistics.Win.Misc.UltraButton).Single(Function(b) b.Tag.ToString = link("FLU001").ToString))
            _program.OnUi(ctrl, Sub()
                                    ctrl.UltraExplorerBar1.Groups(7).Expanded = True
                                    button.PerformClick()
                                End Sub)
            Dim main = _program.MainWindow()
            Assert.True(_program.OnUi(main, Function() main.windowContainer.WindowExists("F" & link("FLU001").ToString)))
            _program.Press(ctrl, Sub() button.ContextMenu.MenuItems(0).PerformClick())
            Assert.Contains("Weet u zeker", _program.AnswerMessage())
            WaitUntil(Function() _program.Rows("SELECT KEYID FROM TBU013 WHERE FLU008 = " & ticket).Rows.Count = 0, "document verwijderd")
            Assert.False(_program.OnUi(ctrl, Function() button.Visible))  ' the button of the deleted document is gone
        Finally
            CloseWindows()
        End Try
    End Sub

    <Fact>
    Public Sub TicketReportIsSavedAsPdf()
        Dim ticket = AddTicket("T15-M58", "Vlotter hangt", _object2, ", FLU028, FLU029", ", " & _cause & ", " & _solution)
        Dim file = IO.Path.Combine(IO.Path.GetTempPath, "T15-" & Guid.NewGuid.ToString("N") & ".pdf")
        Try
            Dim ctrl = FindOne(Of ObjectTicketCtrl)(OpenObjectTab("Tickets", _object2))
            _program.OnUi(ctrl, Sub() ctrl.ListTickets.GotoKeyID(ticket))
            _program.Press(ctrl, Sub() ClickTool(ctrl.UltraToolbarsManager1, "To PDF"))
            AnswerFileDialog(file)
            Dim pdf = _program.Written(file)
            Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(pdf, 0, 4))
        Finally
            CloseWindows()
        End Try
    End Sub

    <Fact>
    Public Sub TicketsListDoubleClickOpensTheObjectAtTheTicket()
        Dim ticket = AddTicket("T15-M59", "Hek open", _object2)
        Try
            Dim list = OpenList(Of ListTicketsCtrl)("B", "Meldingen T15", "SELECT TBU038.KEYID AS ID, TBU038.FLD_ID AS Melding, TBU038.FLD_OM AS Omschrijving FROM TBU038 WHERE TBU038.FLD_AD = {0}")
            _program.OnUi(list, Sub() DoubleClickRow(list.UltraGrid1, ticket))
            Dim main = _program.MainWindow()
            Dim form = _program.OnUi(main, Function() CType(main.windowContainer.UltraTabControl1.Tabs("O" & _object2).Tag, ObjectForm))
            Assert.Equal("Tickets", _program.OnUi(form, Function() form.MainTabStrip.SelectedTab.Key))
            Dim ctrl = FindOne(Of ObjectTicketCtrl)(form)
            Assert.Equal("Hek open", _program.OnUi(ctrl, Function() ctrl.txtDescription.Value.ToString))
        Finally
            CloseWindows()
        End Try
    End Sub

    <Fact>
    Public Sub ObjectJobIsAddedAndEdited()
        Try
            Dim ctrl = FindOne(Of ObjectFailureCtrl)(OpenObjectTab("Actions"))
            Assert.Equal("1", _program.OnUi(ctrl, Function() ctrl.Broncode))
            _program.OnUi(ctrl, Sub()
                                    ctrl.btnNew.PerformClick()
                                    ctrl.txtDescription.Value = "Filter vervangen T15"
                                    ctrl.cmbProgressState.Value = _jobState
                                    ctrl.cmbSupplier.Value = _supplier
                                    ctrl.btnSave.PerformClick()
                                End Sub)
            Dim job = Saved("TAB050", "Filter vervangen T15", "KEYID, FLD006, FLD050, FLU006, FLD016")
            Assert.Equal({_object.ToString, "1", _jobState.ToString, _supplier.ToString}, {job("FLD006").ToString, job("FLD050").ToString, job("FLU006").ToString, job("FLD016").ToString})
            WaitUntil(Function() _program.OnUi(ctrl, Function() ctrl.ListFailures.UltraGrid1.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Any(Function(r) CInt(r.Cells(0).Value) = CInt(job("KEYID")))), "lijst")
            ' The new job has its number, in the list and on the screen.
            Dim number = _program.Value("SELECT IFNULL(FLD_ID, '') FROM TAB050 WHERE KEYID = " & CInt(job("KEYID"))).ToString
            Assert.NotEqual("", number)
            Assert.Equal({number, number}, _program.OnUi(ctrl, Function() {ctrl.ListFailures.UltraGrid1.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Single(Function(r) CInt(r.Cells(0).Value) = CInt(job("KEYID"))).Cells("Storing").Value.ToString, ctrl.txtID.Value.ToString}))
            _program.OnUi(ctrl, Sub()
                                    ctrl.txtRemarks.Value = "Ook de pakking"
                                    ctrl.btnSave.PerformClick()
                                End Sub)
            WaitUntil(Function() _program.Value("SELECT IFNULL(FLD025, '') FROM TAB050 WHERE KEYID = " & CInt(job("KEYID"))).ToString = "Ook de pakking", "actie gewijzigd")
            Assert.Equal(1, _program.Rows("SELECT KEYID FROM TAB050 WHERE FLD_OM = 'Filter vervangen T15'").Rows.Count)
        Finally
            CloseWindows()
        End Try
    End Sub

    <Fact>
    Public Sub JobDocumentIsAddedAndDeleted()
        Dim job = Add("TAB050", "T15-A61", "FLD_OM, FLD006, FLD050", "'Rooster reinigen', " & _object2 & ", '1'")
        Dim file = IO.Path.Combine(IO.Path.GetTempPath, "T15 werkbon.txt")
        IO.File.WriteAllText(file, "werkbon")
        Try
            Dim ctrl = FindOne(Of ObjectFailureCtrl)(OpenObjectTab("Actions", _object2))
            _program.OnUi(ctrl, Sub() ctrl.ListFailures.GotoKeyID(job))
            _program.Press(ctrl, Sub() ctrl.btnAddDocument.PerformClick())
            AnswerFileDialog(file)
            Assert.Contains("Er zijn 1 bestand(en) geupload.", _program.AnswerMessage())
            Assert.Equal(1, _program.Rows("SELECT KEYID FROM TBU013 WHERE FLU002 = '2' AND FLU007 = " & job).Rows.Count)
            Dim button = _program.OnUi(ctrl, Function() ctrl.UltraExplorerBar1.Groups(3).Container.Controls.OfType(Of Infragistics.Win.Misc.UltraButton).Single(Function(b) b.Visible))
            _program.Press(ctrl, Sub() button.ContextMenu.MenuItems(0).PerformClick())
            Assert.Contains("Weet u zeker", _program.AnswerMessage())
            WaitUntil(Function() _program.Rows("SELECT KEYID FROM TBU013 WHERE FLU007 = " & job).Rows.Count = 0, "document verwijderd")
        Finally
            CloseWindows()
        End Try
    End Sub

    <Fact>
    Public Sub FailureIsRegisteredOnAPump()
        Try
            Dim ctrl = FindOne(Of ObjectFailureCtrl)(OpenObjectTab("Failures"))
            Assert.Equal("Storing", _program.OnUi(ctrl, Function() ctrl.lblId.Text))
            _program.OnUi(ctrl, Sub()
                                    ctrl.btnNew.PerformClick()
                                    ctrl.txtDescription.Value = "Pomp slaat af T15"
                                    ctrl.cmbPump.Value = _pump
                                    ctrl.btnSave.PerformClick()
                                End Sub)
            Dim failure = Saved("TAB050", "Pomp slaat af T15", "FLD006, FLD050, FLD005")
            Assert.Equal({_object.ToString, "3", _pump.ToString}, {failure("FLD006").ToString, failure("FLD050").ToString, failure("FLD005").ToString})
        Finally
            CloseWindows()
        End Try
    End Sub

    <Fact>
    Public Sub JobsAreGeneratedForTheCheckedObjectsOnlyWithADescription()
        Dim main = _program.MainWindow()
        Try
            _program.OnUi(main, Sub() main.OpenConfig(ConfigurationGroups.Jobs))
            Dim config = _program.OnUi(main, Function() CType(main.windowContainer.UltraTabControl1.Tabs("CONFIG" & CInt(ConfigurationGroups.Jobs)).Tag, ConfigForm))
            _program.OnUi(config, Sub() config.MainTabStrip.Tabs("GenerateJobs").Selected = True)
            Dim ctrl = FindOne(Of GenerateJobsCtrl)(config)
            _program.OnUi(ctrl, Sub()
                                    For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In ctrl.UltraGrid1.Rows
                                        If CInt(row.Cells(0).Value) = _object OrElse CInt(row.Cells(0).Value) = _object2 Then row.Cells("CheckBox").Value = True
                                    Next
                                    ctrl.cmbProgressState.Value = _jobState
                                End Sub)
            _program.Press(ctrl, Sub() ctrl.btnAction.PerformClick())
            Assert.Contains("Omschrijving is verplicht", _program.AnswerMessage())
            _program.OnUi(ctrl, Sub() ctrl.txtDescription.Text = "Jaarlijkse schouw T15")
            _program.Press(ctrl, Sub() ctrl.btnAction.PerformClick())
            CloseProgress()
            Dim jobs = _program.Rows("SELECT FLD006, FLU006 FROM TAB050 WHERE FLD_OM = 'Jaarlijkse schouw T15' ORDER BY FLD006")
            Assert.Equal({_object.ToString, _object2.ToString}, jobs.Rows.Cast(Of DataRow).Select(Function(r) r("FLD006").ToString).ToArray)
            Assert.All(jobs.Rows.Cast(Of DataRow), Sub(r) Assert.Equal(_jobState.ToString, r("FLU006").ToString))
            ' They are jobs of their objects: the object's Acties tab lists them.
            Dim actions = FindOne(Of ObjectFailureCtrl)(OpenObjectTab("Actions", _object2))
            WaitUntil(Function() _program.OnUi(actions, Function() actions.ListFailures.UltraGrid1.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Any(Function(r) r.Cells("Omschrijving").Value.ToString = "Jaarlijkse schouw T15")), "acties van het object")
        Finally
            CloseWindows()
        End Try
    End Sub

    <Fact>
    Public Sub JobStatusIsChangedInBatch()
        Dim jobs = {Add("TAB050", "T15-B1", "FLD_OM, FLD006, FLD050", "'Batch een', " & _object2 & ", '1'"),
                    Add("TAB050", "T15-B2", "FLD_OM, FLD006, FLD050", "'Batch twee', " & _object2 & ", '1'")}
        Try
            Dim ctrl = OpenBatchJobs()
            _program.OnUi(ctrl, Sub()
                                    ctrl.RefreshList()
                                    For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In ctrl.UltraGrid1.Rows
                                        If jobs.Contains(CInt(row.Cells(0).Value)) Then row.Cells("CheckBox").Value = True
                                    Next
                                    ctrl.cmbProgressState.Value = _jobState
                                End Sub)
            _program.Press(ctrl, Sub() ctrl.btnAction.PerformClick())
            CloseProgress()
            WaitUntil(Function() jobs.All(Function(j) _program.Value("SELECT FLU006 FROM TAB050 WHERE KEYID = " & j).ToString = _jobState.ToString), "status")
            Assert.All(jobs, Sub(j) Assert.Equal(_jobState.ToString, _program.Value("SELECT FLU006 FROM TAB050 WHERE KEYID = " & j).ToString))
        Finally
            CloseWindows()
        End Try
    End Sub

    ''' <summary>With the state emptied, the batch says the state is required and changes no job.</summary>
    <Fact>
    Public Sub JobStatusInBatchNeedsAState()
        Dim job = Add("TAB050", "T15-B3", "FLD_OM, FLD006, FLD050, FLU006", "'Batch drie', " & _object2 & ", '1', 1")
        Try
            Dim ctrl = OpenBatchJobs()
            _program.OnUi(ctrl, Sub()
                                    ctrl.RefreshList()
                                    ctrl.UltraGrid1.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Single(Function(r) CInt(r.Cells(0).Value) = job).Cells("CheckBox").Value = True
                                    ctrl.cmbProgressState.Value = _jobState
                                    ctrl.cmbProgressState.Value = DBNull.Value
                                End Sub)
            _program.Press(ctrl, Sub() ctrl.btnAction.PerformClick())
            Assert.Contains("Status is verplicht", _program.AnswerMessage())
            Assert.Equal("1", _program.Value("SELECT FLU006 FROM TAB050 WHERE KEYID = " & job).ToString)
        Finally
            CloseWindows()
        End Try
    End Sub

    <Fact>
    Public Sub JobsListDoubleClickOpensTheObjectAtTheJob()
        ' The standard descriptions of jobs are bound after the job is shown: its own description stays, in the list or not.
        Assert.True(_program.Data.ExecuteDB("INSERT INTO TBU017 (FLD_OM, FLU001, FLD_AD) VALUES ('Pomp vervangen T15', '3', 1), ('Rooster reinigen T15', '3', 1)", False))
        _program.OnUi(_program.MainWindow(), Sub() Main.Cache.ClearWithTag("TBU017"))
        Dim job = Add("TAB050", "T15-A65", "FLD_OM, FLD006, FLD050", "'Kast schilderen', " & _object2 & ", '1'")
        Dim listed = Add("TAB050", "T15-A65B", "FLD_OM, FLD006, FLD050", "'Rooster reinigen T15', " & _object2 & ", '1'")
        Try
            Dim list = OpenList(Of ListJobsCtrl)("5", "Acties T15", "SELECT TAB050.KEYID AS ID, TAB050.FLD_ID AS Actie, TAB050.FLD_OM AS Omschrijving FROM TAB050 WHERE TAB050.FLD_AD = {0}")
            Dim main = _program.MainWindow()
            For Each pair In {New KeyValuePair(Of Integer, String)(job, "Kast schilderen"), New KeyValuePair(Of Integer, String)(listed, "Rooster reinigen T15")}
                _program.OnUi(list, Sub() DoubleClickRow(list.UltraGrid1, pair.Key))
                Dim form = _program.OnUi(main, Function() CType(main.windowContainer.UltraTabControl1.Tabs("O" & _object2).Tag, ObjectForm))
                Assert.Equal("Actions", _program.OnUi(form, Function() form.MainTabStrip.SelectedTab.Key))
                Dim ctrl = FindOne(Of ObjectFailureCtrl)(form)
                Assert.Equal(pair.Value, _program.OnUi(ctrl, Function() ctrl.txtDescription.Value.ToString))
                _program.OnUi(ctrl, Sub()
                                        ctrl.txtRemarks.Value = "Bewaard " & pair.Key
                                        ctrl.btnSave.PerformClick()
                                    End Sub)
                WaitUntil(Function() _program.Value("SELECT IFNULL(FLD025, '') FROM TAB050 WHERE KEYID = " & pair.Key).ToString = "Bewaard " & pair.Key, "actie bewaard")
                Assert.Equal(pair.Value, _program.Value("SELECT FLD_OM FROM TAB050 WHERE KEYID = " & pair.Key).ToString)
                _program.OnUi(main, Sub() main.windowContainer.CloseWindow("O" & _object2))
            Next
        Finally
            Assert.True(_program.Data.ExecuteDB("DELETE FROM TBU017 WHERE FLD_OM IN ('Pomp vervangen T15', 'Rooster reinigen T15')", False))
            _program.OnUi(_program.MainWindow(), Sub() Main.Cache.ClearWithTag("TBU017"))
            CloseWindows()
        End Try
    End Sub

    <Fact>
    Public Sub MaintenancePlanTabShowsThePlannedYearsAndTheirChart()
        Dim year = Date.Now.Year
        Try
            Dim ctrl = FindOne(Of ObjectOHPCtrl)(OpenObjectTab("OHP"))
            Dim grid = ctrl.ListObjectOHPCtrl1.UltraGrid1
            ' Planned from this year on, every 2 years: Version 1 marks the 3 planned years of 5.
            Dim row = _program.OnUi(ctrl, Function() grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Single)
            Assert.Equal({1, 0, 1, 0, 1, 3}, _program.OnUi(ctrl, Function() {year, year + 1, year + 2, year + 3, year + 4}.Select(Function(y) CInt(row.Cells(y.ToString).Value)).Concat({CInt(row.Cells("Totaal").Value)}).ToArray))
            _program.OnUi(ctrl, Sub()
                                    ctrl.ebObjectOHP.Groups("Chart").Expanded = False
                                    ctrl.ebObjectOHP.Groups("Chart").Expanded = True
                                End Sub)
            Dim chart = CType(GetType(ObjectOHPCtrl).GetField("ohpChart", NonPublic).GetValue(ctrl), Infragistics.Win.UltraWinChart.UltraChart)
            Dim totals = _program.OnUi(ctrl, Function() CType(chart.DataSource, DataTable).Rows.Find("Totaal"))
            Assert.Equal(1D, CDec(totals(year.ToString)))
            ' Ten years: the plan reaches further.
            _program.OnUi(ctrl, Sub() ClickTool(ctrl.UltraToolbarsManager1, "OHPYears", "10"))
            Assert.Equal(5, _program.OnUi(ctrl, Function() CInt(grid.Rows(0).Cells("Totaal").Value)))
        Finally
            CloseWindows()
        End Try
    End Sub

    <Fact>
    Public Sub MaintenancePlanItemGetsANewIntervalAndCosts()
        Try
            Dim ctrl = FindOne(Of ObjectOHPCtrl)(OpenObjectTab("OHP", _object2))
            _program.OnUi(ctrl, Sub()
                                    ctrl.ListObjectOHPCtrl1.UltraGrid1.ActiveRow = ctrl.ListObjectOHPCtrl1.UltraGrid1.Rows(0)
                                    ctrl.btnEdit.PerformClick()
                                End Sub)
            Assert.Equal(800D, _program.OnUi(ctrl, Function() CDec(ctrl.txtCosts.Value)))
            _program.OnUi(ctrl, Sub()
                                    ctrl.txtInterval.Value = 3
                                    ctrl.txtCosts.Value = 1250D
                                    ctrl.btnSave.PerformClick()
                                End Sub)
            Dim line = _program.Rows("SELECT FLU009, FLU006, FLU007 FROM TAB028 WHERE FLD_ID = 'T15-2'").Rows(0)
            Assert.Equal({"3", "1250", Date.Now.Year.ToString}, {line("FLU009").ToString, line("FLU006").ToString, line("FLU007").ToString})
            Assert.Equal(1250, _program.OnUi(ctrl, Function() CInt(ctrl.ListObjectOHPCtrl1.UltraGrid1.Rows(0).Cells("€Kosten").Value)))
        Finally
            CloseWindows()
        End Try
    End Sub

    ''' <summary>An emptied interval leaves the item as it was.</summary>
    <Fact>
    Public Sub MaintenancePlanItemKeepsItsIntervalWhenEmptied()
        Dim before = _program.Rows("SELECT FLU009, FLU006, FLU007 FROM TAB028 WHERE FLD_ID = 'T15'").Rows(0).ItemArray
        Try
            Dim ctrl = FindOne(Of ObjectOHPCtrl)(OpenObjectTab("OHP"))
            _program.OnUi(ctrl, Sub()
                                    ctrl.ListObjectOHPCtrl1.UltraGrid1.ActiveRow = ctrl.ListObjectOHPCtrl1.UltraGrid1.Rows(0)
                                    ctrl.btnEdit.PerformClick()
                                    ctrl.txtInterval.Text = ""
                                    Validate(ctrl.txtInterval)
                                    ctrl.btnSave.PerformClick()
                                End Sub)
            Assert.Equal(before, _program.Rows("SELECT FLU009, FLU006, FLU007 FROM TAB028 WHERE FLD_ID = 'T15'").Rows(0).ItemArray)
        Finally
            CloseWindows()
        End Try
    End Sub

    <Fact>
    Public Sub MaintenancePlanListOverSeveralYearsAndItsExcelWorkbook()
        Dim year = Date.Now.Year
        Dim line = Key("TAB028", "T15")
        Try
            Dim list = OpenList(Of ListOHPCtrl)("2", "MJOP T15", "vwQRU075_22", "YEARS:5!,10;STARTYEAR:0!,1")
            Dim cells = Function(y As Integer) _program.OnUi(list, Function() CInt(list.UltraGrid1.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Single(Function(r) CInt(r.Cells("ID").Value) = line).Cells(y.ToString).Value))
            Assert.Equal({1, 0, 1}, {cells(year), cells(year + 1), cells(year + 2)})
            ' The start year moves the five years on by one.
            _program.OnUi(list, Sub() ClickTool(list.UltraToolbarsManager1, "ltOHPStartYear", year + 1))
            Assert.Equal({0, 1, 0}, {cells(year + 1), cells(year + 4), cells(year + 5)})
            Dim chart = _program.OnUi(list, Function() CType(list.UltraChart1.DataSource, DataTable))
            Assert.True(_program.OnUi(list, Function() CDec(chart.Rows.Find("Totaal")(CStr(year + 2))) >= 1D))
            Dim before = Date.Now.AddSeconds(-1)
            _program.Press(list, Sub() ClickTool(list.UltraToolbarsManager1, "ToExcelOHP"))
            ' Excel itself is not here to open the workbook: the program says so once it is written.
            Assert.Contains("export naar Excel", _program.AnswerMessage())
            Dim file = New IO.DirectoryInfo(IO.Path.GetTempPath).GetFiles("*.xlt").Where(Function(f) f.LastWriteTime >= before).OrderBy(Function(f) f.LastWriteTime).Last
            Using stream = file.OpenRead
                Dim book As New NPOI.HSSF.UserModel.HSSFWorkbook(stream)
                Dim sheet = book.GetSheet("SAM")
                Dim evaluator = book.GetCreationHelper.CreateFormulaEvaluator
                Dim header = sheet.GetRow(4)
                Dim column = Enumerable.Range(0, header.LastCellNum).First(Function(c) header.GetCell(c)?.ToString = CStr(year + 2))
                Dim total = Enumerable.Range(5, sheet.LastRowNum - 4).Select(Function(r) sheet.GetRow(r)).First(Function(r) r IsNot Nothing AndAlso Enumerable.Range(0, Math.Max(0, r.LastCellNum)).Any(Function(c) r.GetCell(c)?.ToString = "Totale vervangingskosten"))
                Dim expected = _program.OnUi(list, Function() list.UltraGrid1.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Sum(Function(r) CDbl(r.Cells(CStr(year + 2)).Value)))
                Assert.Equal(expected, evaluator.Evaluate(total.GetCell(column)).NumberValue)
                ' Below it, each component adds its own rows, and the grand total adds every row once (the
                ' exploitation costs are 0 until they are filled in), in each of the five years.
                Dim label = Enumerable.Range(0, total.LastCellNum).First(Function(c) total.GetCell(c)?.ToString = "Totale vervangingskosten")
                Dim first = Enumerable.Range(0, header.LastCellNum).First(Function(c) header.GetCell(c)?.ToString = CStr(year + 1))
                Dim years = Function(r As NPOI.SS.UserModel.IRow) Enumerable.Range(first, 5).Select(Function(c) evaluator.Evaluate(r.GetCell(c)).NumberValue).ToArray
                Dim lines = Enumerable.Range(total.RowNum + 1, sheet.LastRowNum - total.RowNum).Select(Function(r) sheet.GetRow(r)).Where(Function(r) r?.GetCell(label) IsNot Nothing).ToList
                Dim rows = _program.OnUi(list, Function() list.UltraGrid1.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Select(Function(r) New With {.Component = r.Cells("Component").Value.ToString, .Years = Enumerable.Range(year + 1, 5).Select(Function(y) CDbl(r.Cells(CStr(y)).Value)).ToArray}).ToList)
                Dim sum = Function(component As String) Enumerable.Range(0, 5).Select(Function(y) rows.Where(Function(r) component Is Nothing OrElse r.Component = component).Sum(Function(r) r.Years(y))).ToArray
                For Each component In rows.Select(Function(r) r.Component).Distinct
                    Assert.Equal(sum(component), years(lines.First(Function(r) r.GetCell(label).ToString = component)))
                Next
                Assert.Equal(sum(Nothing), years(lines.Single(Function(r) r.GetCell(label).ToString = "Totale vervangings en exploitatiekosten")))
            End Using
        Finally
            CloseWindows()
        End Try
    End Sub

    <Fact>
    Public Sub MeterReadingsOfATicketAreSaved()
        Dim ticket = AddTicket("T15-M71", "Meterstanden opnemen", _object)
        Try
            Dim ctrl = FindOne(Of ObjectTicketCtrl)(OpenObjectTab("Tickets"))
            _program.OnUi(ctrl, Sub()
                                    ctrl.ListTickets.GotoKeyID(ticket)
                                    ctrl.UltraExplorerBar1.Groups(4).Expanded = True
                                End Sub)
            Dim editors = _program.OnUi(ctrl, Function() ctrl.UltraExplorerBarContainerControl7.Controls.OfType(Of Infragistics.Win.UltraWinEditors.UltraNumericEditor).ToList)
            _program.OnUi(ctrl, Sub()
                                    editors(0).Value = 1234
                                    Validate(editors(0))
                                    editors.Last.Value = 17
                                    Validate(editors.Last)
                                    ctrl.btnSave.PerformClick()
                                End Sub)
            WaitUntil(Function() _program.Rows("SELECT KEYID FROM TBU025 WHERE FLU006 = " & ticket).Rows.Count = 2, "meterstanden")
            Dim readings = _program.Rows("SELECT FLU003, FLD_OM, IFNULL(FLU002, 0) AS Pomp FROM TBU025 WHERE FLU006 = " & ticket & " ORDER BY KEYID")
            Assert.Equal({"KWH1 1234 0", "PST 17 " & _pump}, readings.Rows.Cast(Of DataRow).Select(Function(r) String.Format("{0} {1} {2}", r(0), r(1), r(2))).ToArray)
        Finally
            CloseWindows()
        End Try
    End Sub

    <Fact>
    Public Sub MeterPointShowsItsReadingsPerPeriod()
        Dim meter = Key("TAB026", "T15-PEIL")
        Dim lastYear = Date.Today.Year - 1
        For Each reading In {"'" & lastYear & "-03-10 08:00:00', 2.5", "'" & lastYear & "-03-10 16:00:00', 3.5", "'" & lastYear & "-07-01 12:00:00', 4"}
            Assert.True(_program.Data.ExecuteDB("INSERT INTO TAB027 (FLD003, FLD002, FLD001) VALUES (" & meter & ", " & reading & ")", False))
        Next
        Try
            Dim ctrl = FindOne(Of ObjectMeasureCtrl)(OpenObjectTab("Measurements"))
            _program.OnUi(ctrl, Sub() ctrl.ListCtrl1.GotoKeyID(meter))
            ' A year (of last year) gives the daily averages.
            Dim days = _program.OnUi(ctrl, Function() CType(ctrl.ListCtrl2.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("n3Waarde"))).ToArray)
            Assert.Equal({3.0, 4.0}, days)
            ' A week around the first readings, then the week after (none).
            _program.OnUi(ctrl, Sub()
                                    ctrl.dtpChartDate.Value = New Date(lastYear, 3, 10)
                                    ctrl.cmbChartType.Value = 1
                                End Sub)
            Assert.Equal(2, _program.OnUi(ctrl, Function() CType(ctrl.ListCtrl2.DataSource, DataTable).Rows.Count))
            _program.OnUi(ctrl, Sub() ctrl.btnChartNext.PerformClick())
            Assert.Equal(0, _program.OnUi(ctrl, Function() CType(ctrl.ListCtrl2.DataSource, DataTable).Rows.Count))
            Assert.Equal(New Date(lastYear, 3, 17), _program.OnUi(ctrl, Function() CDate(ctrl.dtpChartDate.Value)))
        Finally
            CloseWindows()
        End Try
    End Sub

    <Fact>
    Public Sub EnergyTabShowsTheMeterReadingsOfTheObject()
        Dim ticket = AddTicket("T15-M73", "Energie", _object2, ", FLU001", ", '2024-05-01 10:00:00'")
        Assert.True(_program.Data.ExecuteDB("INSERT INTO TBU025 (FLD_OM, FLU003, FLU006) VALUES ('5678', 'KWH1', " & ticket & ")", False))
        Try
            Dim ctrl = FindOne(Of ObjectEnergyCtrl)(OpenObjectTab("Energy", _object2))
            Dim rows = _program.OnUi(ctrl, Function() CType(ctrl.ListCtrl1.DataSource, DataTable).Rows.Cast(Of DataRow).ToList)
            Assert.Contains(rows, Function(r) r("Waarde").ToString = "5678" AndAlso r("Meter").ToString = "KWH1")
        Finally
            CloseWindows()
        End Try
    End Sub

    <Fact>
    Public Sub MaintenanceOfACivilObjectWithPersonnelAndANewDescription()
        Main.SAMConfig.Version = 2
        Try
            Dim main = _program.MainWindow()
            _program.OnUi(main, Sub() main.OpenObject(_object2.ToString))
            Dim form = _program.OnUi(main, Function() CType(main.windowContainer.UltraTabControl1.Tabs("O" & _object2).Tag, ObjectFormCiviel))
            _program.OnUi(form, Sub() form.MainTabStrip.Tabs("Failures").Selected = True)
            Dim ctrl = FindOne(Of ObjectFailureCivielCtrl)(form)
            ' Just opened, the form holds a new item with no person chosen: binding the persons chose none.
            _program.OnUi(ctrl, Sub()
                                    ctrl.txtDescription.Value = "Kademuur voegen T15"
                                    ctrl.btnSave.PerformClick()
                                End Sub)
            Assert.True(IsDBNull(Saved("TAB050", "Kademuur voegen T15", "FLD003")("FLD003")))
            _program.OnUi(ctrl, Sub()
                                    ctrl.btnNew.PerformClick()
                                    ctrl.txtBy.Value = "Piet Pomp"
                                    ctrl.txtDescription.Value = "Kademuur herstellen T15"
                                    ctrl.cmdAddDesc.PerformClick()
                                    ctrl.btnSave.PerformClick()
                                End Sub)
            Assert.Equal("1", _program.Value("SELECT FLU001 FROM TBU017 WHERE FLD_OM = 'Kademuur herstellen T15'").ToString)
            Dim job = Saved("TAB050", "Kademuur herstellen T15", "FLD006, FLD050, FLD003")
            Assert.Equal({_object2.ToString, "3", "Piet Pomp"}, {job("FLD006").ToString, job("FLD050").ToString, job("FLD003").ToString})
            ' A new item without a person stores none (not the list's first).
            _program.OnUi(ctrl, Sub()
                                    ctrl.btnNew.PerformClick()
                                    ctrl.txtDescription.Value = "Kademuur schilderen T15"
                                    ctrl.btnSave.PerformClick()
                                End Sub)
            Assert.True(IsDBNull(Saved("TAB050", "Kademuur schilderen T15", "FLD003")("FLD003")))
        Finally
            CloseWindows()
            Main.SAMConfig.Version = 1
        End Try
    End Sub

End Class
