Imports System.IO
Imports System.Reflection
Imports Galderia.SAM.Win.WinApp
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' The lists of the "Overzichten" tree (TBU015), their tools, chart, Excel, print and PDF
''' exports, and the report engine.
''' </summary>
<Collection("Programma")>
Public Class ListTests
    Implements IClassFixture(Of ProgramFixture)

    Private ReadOnly _program As ProgramFixture
    Private Shared _seeded As Boolean

    Public Sub New(ByVal program As ProgramFixture)
        _program = program
        If _seeded Then Return
        ' The lists, one of each kind the tree offers, and the rows of their views. The lists tree is
        ' built when the main window opens, so the program starts again when it runs already.
        For Each statement In {
            "INSERT INTO Authorizations (Admin, UserRole, [Application], [Form], Granted, Denied) VALUES (1, 2, 1, 'FRA028', 8191, 0)",
            "INSERT INTO Authorizations (Admin, UserRole, [Application], [Form], Granted, Denied) VALUES (1, 2, 1, 'FRA050', 8191, 0)",
            "INSERT INTO Authorizations (Admin, UserRole, [Application], [Form], Granted, Denied) VALUES (1, 2, 1, 'FRU044', 8191, 0)",
            "INSERT INTO TAB002 (FLD_ID, FLD_OM, FLD001, FLD_AD) VALUES ('LST', 'Lijstgemaal', 'Lijstgemaal', 1)",
            "INSERT INTO TAB023 (FLD_ID, FLD_OM, FLD_AD) VALUES ('LST', 'Lijststad', 1)",
            "INSERT INTO TAB033 (FLD_ID, FLD_OM, FLD013, FLU060, FLD_AD, FLD006, FLD001) SELECT 'LST-1', 'Gemaal Noord', '1990', '1', 1, TAB002.KEYID, TAB023.KEYID FROM TAB002, TAB023 WHERE TAB002.FLD_ID = 'LST' AND TAB023.FLD_ID = 'LST'",
            "INSERT INTO TAB033 (FLD_ID, FLD_OM, FLD013, FLU060, FLD_AD, FLD006, FLD001) SELECT 'LST-2', 'Gemaal Zuid', '2001', '1', 1, TAB002.KEYID, TAB023.KEYID FROM TAB002, TAB023 WHERE TAB002.FLD_ID = 'LST' AND TAB023.FLD_ID = 'LST'",
            "INSERT INTO TBU001 (FLD_ID, FLD_OM, FLU003, FLU004, FLU006, FLD_AD) VALUES ('LSTP', 'Lijstpomp', '1', '1', '2', 1)",
            "INSERT INTO TBU008 (FLD_ID, FLD_OM, FLD_AD) VALUES ('LSTM', 'Merk', 1)",
            "INSERT INTO TBU010 (FLD_OM, FLU001, FLU002, FLU004, FLU005, FLD_AD) SELECT 'Merk', TBU001.KEYID, TBU008.KEYID, '2', '1', 1 FROM TBU001, TBU008 WHERE TBU001.FLD_ID = 'LSTP' AND TBU008.FLD_ID = 'LSTM'",
            "INSERT INTO TBU008 (FLD_ID, FLD_OM, FLD_AD) VALUES ('LSTT', 'Type', 1)",
            "INSERT INTO TBU009 (FLD_ID, FLD_OM, FLU001, FLD_AD) SELECT 'LST', 'Dompelpomp', KEYID, 1 FROM TBU008 WHERE FLD_ID = 'LSTT'",
            "INSERT INTO TBU010 (FLD_OM, FLU001, FLU002, FLU004, FLU005, FLD_AD) SELECT 'Type', TBU001.KEYID, TBU008.KEYID, '1', '2', 1 FROM TBU001, TBU008 WHERE TBU001.FLD_ID = 'LSTP' AND TBU008.FLD_ID = 'LSTT'",
            "INSERT INTO TAB034 (FLD_ID, FLD001, FLU004, FLD_AD) SELECT 'LST', TAB033.KEYID, TBU001.KEYID, 1 FROM TAB033, TBU001 WHERE TAB033.FLD_ID LIKE 'LST-%' AND TBU001.FLD_ID = 'LSTP'",
            "INSERT INTO TBU007 (FLU001, FLU002, FLU004, FLD_AD) SELECT TAB034.KEYID, TBU008.KEYID, 'Flygt ' || TAB033.FLD_ID, 1 FROM TAB034, TAB033, TBU008 WHERE TAB033.KEYID = TAB034.FLD001 AND TAB034.FLD_ID = 'LST' AND TBU008.FLD_ID = 'LSTM'",
            "INSERT INTO TBU007 (FLU001, FLU002, FLU003, FLD_AD) SELECT TAB034.KEYID, TBU008.KEYID, TBU009.KEYID, 1 FROM TAB034, TBU008, TBU009 WHERE TAB034.FLD_ID = 'LST' AND TBU008.FLD_ID = 'LSTT' AND TBU009.FLD_ID = 'LST'",
            "INSERT INTO TAB028 (FLD_ID, FLD_OM, FLD004, FLU006, FLU007, FLU009, FLD_AD) SELECT 'LST', 'Pomp vervangen', TAB034.KEYID, 1000, CAST(strftime('%Y','now') AS INTEGER), 0, 1 FROM TAB034 WHERE TAB034.FLD_ID = 'LST'",
            "INSERT INTO TAB017 (FLD_ID, FLD_OM, FLD019, FLD_AD) SELECT 'LSTP-' || KEYID, 'Pomp ' || FLD_ID, KEYID, 1 FROM TAB033 WHERE FLD_ID LIKE 'LST-%'",
            "INSERT INTO TBU004 (FLD_ID, FLD_OM, FLU001, FLU002, FLU003, FLD_AD) SELECT 'LST', 'Lijstinspectie', KEYID, '2024-05-01', '1', 1 FROM TAB033 WHERE FLD_ID LIKE 'LST-%'",
            "INSERT INTO TAB050 (FLD_ID, FLD_OM, FLD006, FLD_AD) SELECT 'LST', 'Lijstactie', KEYID, 1 FROM TAB033 WHERE FLD_ID LIKE 'LST-%'",
            "INSERT INTO TBU038 (FLD_ID, FLD_OM, FLU001, FLU003, FLD_AD) SELECT 'LST', 'Lijstmelding', '2024-06-01', KEYID, 1 FROM TAB033 WHERE FLD_ID LIKE 'LST-%'",
            "INSERT INTO TBU015 (FLD_OM, FLU001, FLU002, FLU004, FLU005, FLU006, FLU007, FLU010, FLD_AD) VALUES ('LST Objecten', '3', 'vwQRU032_22', 'Lijsten', 'Code', '2', '1', '1', 1)",
            "INSERT INTO TBU015 (FLD_OM, FLU001, FLU002, FLU004, FLU005, FLU007, FLU010, FLD_AD) VALUES ('LST Inspecties', '4', 'vwQRU084_22', 'Lijsten', 'Object', '1', '2', 1)",
            "INSERT INTO TBU015 (FLD_OM, FLU001, FLU002, FLU004, FLU005, FLU007, FLU010, FLD_AD) VALUES ('LST Acties', '5', 'vwQRU126_22', 'Lijsten', 'Object', '1', '3', 1)",
            "INSERT INTO TBU015 (FLD_OM, FLU001, FLU002, FLU004, FLU005, FLU007, FLU010, FLU012, FLD_AD) VALUES ('LST OHP', '2', 'vwQRU075_22', 'Lijsten', 'Component', '1', '4', 'YEARS:5!,10;STARTYEAR:0!,1', 1)",
            "INSERT INTO TBU015 (FLD_OM, FLU001, FLU002, FLU004, FLU005, FLU006, FLU007, FLU010, FLD_AD) VALUES ('LST Pompen', 'A', 'vwQRU077_22', 'Lijsten', 'Code', '2', '1', '5', 1)",
            "INSERT INTO TBU015 (FLD_OM, FLU001, FLU002, FLU004, FLU007, FLU008, FLU010, FLD_AD) VALUES ('LST Meldingen', 'B', 'vwQRU116_22', 'Lijsten', '1', 'FRA033', '6', 1)",
            "INSERT INTO TBU015 (FLD_OM, FLU001, FLU003, FLU004, FLU007, FLU010, FLD_AD) VALUES ('LST Algemeen', '1', 'SELECT TAB033.KEYID AS ID, TAB033.FLD_ID AS Code, TAB033.FLD_OM AS Omschrijving FROM TAB033 WHERE TAB033.FLD_AD = {0} ORDER BY TAB033.FLD_ID', 'Lijsten', '1', '7', 1)",
            "INSERT INTO TBU015 (FLD_OM, FLU001, FLU002, FLU004, FLU007, FLU010, FLD_AD) VALUES ('LST Zonder view', '1', 'vwQRU999_22', 'Lijsten', '1', '8', 1)"}
            Assert.True(_program.Data.ExecuteDB(statement, False), statement)
        Next
        Dim main = _program.MainWindow()
        _program.Press(main, Sub() main.Close())
        Assert.Contains("SAM sluiten?", _program.AnswerMessage())
        Dim until = Date.Now.AddSeconds(30)
        While Not main.IsDisposed AndAlso Date.Now < until
            Threading.Thread.Sleep(100)
        End While
        _seeded = True
    End Sub

    ''' <summary>Clicks the list in the "Overzichten" tree of the main window, as the user does, and gives its tab.</summary>
    Private Function OpenList(ByVal title As String, Optional ByVal answer As Action = Nothing) As ListCtrl
        Dim main = _program.MainWindow()
        Dim navigator = ProgramFixture.Find(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar)(main, "NavigatorBar")
        Dim definition As DataRow = Nothing
        Assert.True(_program.Data.GetDataDB(definition, "SELECT KEYID FROM TBU015 WHERE FLD_OM = '" & title & "'", "TBU015"))
        _program.Press(main, Sub()
                                 Dim group = navigator.Groups.Cast(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup).First(Function(g) g.Text = "Overzichten")
                                 group.Expanded = True
                                 Dim tree = group.Container.Controls.OfType(Of Infragistics.Win.UltraWinTree.UltraTree).First
                                 Dim node = AllNodes(DirectCast(tree, TreeView).Nodes).First(Function(n) n.Text = title)
                                 GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tree, {New MouseEventArgs(MouseButtons.Left, 1, node.Bounds.X + 5, node.Bounds.Y + node.Bounds.Height \ 2, 0)})
                             End Sub)
        If answer IsNot Nothing Then answer()
        Dim until = Date.Now.AddSeconds(30)
        Do
            Dim list = DirectCast(_program.OnUi(main, Function() main.windowContainer.GetWindowObject("L" & definition("KEYID").ToString)), ListCtrl)
            If list IsNot Nothing OrElse Date.Now > until Then Return list
            Threading.Thread.Sleep(100)
        Loop
    End Function

    Private Shared Function AllNodes(ByVal nodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
        Return nodes.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(AllNodes(n.Nodes)))
    End Function

    ''' <summary>The data rows of a grid with their cell values by column key.</summary>
    Private Function GridRows(ByVal list As ListCtrl) As List(Of Dictionary(Of String, Object))
        Return _program.OnUi(list, Function() DataRows(list.UltraGrid1.Rows).Select(Function(r) r.Cells.Cast(Of UltraGridCell).ToDictionary(Function(c) c.Column.Key, Function(c) c.Value)).ToList)
    End Function

    Private Shared Function DataRows(ByVal rows As RowsCollection) As IEnumerable(Of UltraGridRow)
        Return rows.Cast(Of UltraGridRow).SelectMany(Function(r) If(TypeOf r Is UltraGridGroupByRow, DataRows(DirectCast(r, UltraGridGroupByRow).Rows), {r}))
    End Function

    <Fact>
    Public Sub EveryKindOfListOpensWithItsRows()
        For Each kind In {New With {.Title = "LST Objecten", .Type = GetType(ListObjectsCtrl), .Column = "Code", .Value = "LST-1"},
                          New With {.Title = "LST Inspecties", .Type = GetType(ListInspectionsCtrl), .Column = "Object", .Value = "LST-2"},
                          New With {.Title = "LST Acties", .Type = GetType(ListJobsCtrl), .Column = "Object", .Value = "LST-1"},
                          New With {.Title = "LST OHP", .Type = GetType(ListOHPCtrl), .Column = "Omschrijving", .Value = "Pomp vervangen"},
                          New With {.Title = "LST Pompen", .Type = GetType(ListPumpsCtrl), .Column = "Object", .Value = "LST-2"},
                          New With {.Title = "LST Meldingen", .Type = GetType(ListTicketsCtrl), .Column = "Omschrijving", .Value = "Lijstmelding"},
                          New With {.Title = "LST Algemeen", .Type = GetType(ListCtrl), .Column = "Code", .Value = "LST-2"}}
            Dim list = OpenList(kind.Title)
            Assert.IsType(kind.Type, list)
            Dim rows = GridRows(list)
            Assert.True(rows.Any(Function(r) Equals(r(kind.Column), kind.Value)), kind.Title)
            Assert.False(rows(0).ContainsKey("Admin"), kind.Title)
        Next
        ' A list whose view is missing says so and stays empty.
        Dim message As String = ""
        Dim broken = OpenList("LST Zonder view", Sub() message = _program.AnswerMessage())
        Assert.Contains("Er is een fout opgetreden tijdens het ophalen van het overzicht.", message)
        Assert.Empty(GridRows(broken))
        CloseList(broken, "LST Zonder view")
    End Sub

    ''' <summary>Clicks a tool in the list's options or output menu (PopupOptionsMenu, PopupOutputMenu), as the user does.</summary>
    Private Sub ClickTool(ByVal list As ListCtrl, ByVal popupKey As String, ByVal toolKey As String)
        _program.Press(list, Sub()
                                 Dim popup = DirectCast(list.UltraToolbarsManager1.Tools(popupKey), Infragistics.Win.UltraWinToolbars.PopupMenuTool)
                                 Dim menu As New ContextMenuStrip
                                 popup.GetType.GetMethod("FillMenu", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(popup, {menu.Items, list.UltraToolbarsManager1})
                                 menu.Items(popup.Tools.IndexOf(toolKey)).PerformClick()
                             End Sub)
        _program.OnUi(list, Sub() Application.DoEvents())
    End Sub

    ''' <summary>Clicks an item of a column header's right-click menu (sorting, grouping, filter values).</summary>
    Private Sub HeaderMenu(ByVal list As ListCtrl, ByVal column As String, ByVal item As String)
        _program.OnUi(list, Sub()
                                Dim col = list.UltraGrid1.DisplayLayout.Bands(0).Columns(column)
                                Dim menu = DirectCast(GetType(UltraGrid).GetMethod("HeaderMenu", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(list.UltraGrid1, {col}), ContextMenuStrip)
                                menu.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = item).PerformClick()
                            End Sub)
    End Sub

    ''' <summary>Picks a folder (FolderBrowserDialog) or a file (SaveFileDialog) in the open dialog and presses OK.</summary>
    Private Sub Choose(ByVal path As String)
        Dim form As Form = Nothing
        Dim until = Date.Now.AddSeconds(30)
        Do
            form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "DialogForm" AndAlso f.Visible)
            If form Is Nothing Then Threading.Thread.Sleep(100)
        Loop While form Is Nothing AndAlso Date.Now < until
        _program.StopThumbnails(form)
        _program.OnUi(form, Sub()
                                Dim dialog = form.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
                                If TypeOf dialog Is FolderBrowserDialog Then
                                    GetType(FolderBrowserDialog).GetField("selectedPath", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(dialog, path)
                                    form.DialogResult = DialogResult.OK
                                Else
                                    DirectCast(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog), ComboBox).Text = path
                                    DirectCast(GetType(FileDialog).GetField("openSaveButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog), Button).PerformClick()
                                End If
                            End Sub)
    End Sub

    Private Sub CloseList(ByVal list As ListCtrl, ByVal title As String)
        Dim definition As DataRow = Nothing
        Assert.True(_program.Data.GetDataDB(definition, "SELECT KEYID FROM TBU015 WHERE FLD_OM = '" & title & "'", "TBU015"))
        _program.OnUi(list, Sub() Main.MainForm.windowContainer.CloseWindow("L" & definition("KEYID").ToString))
    End Sub

    ''' <summary>Refresh, grouping, filter row, field chooser, and the column width kept for the user.</summary>
    <Fact>
    Public Sub ListToolsWorkAndTheColumnWidthIsKept()
        Dim list = OpenList("LST Algemeen")
        Assert.DoesNotContain(GridRows(list), Function(r) Equals(r("Code"), "LST-3"))
        Assert.True(_program.Data.ExecuteDB("INSERT INTO TAB033 (FLD_ID, FLD_OM, FLU060, FLD_AD) VALUES ('LST-3', 'Gemaal West', '1', 1)", False))
        _program.OnUi(list, Sub() list.btnRefresh.PerformClick())
        Assert.Contains(GridRows(list), Function(r) Equals(r("Code"), "LST-3"))

        ClickTool(list, "PopupOptionsMenu", "Grouping")
        Assert.False(_program.OnUi(list, Function() list.UltraGrid1.DisplayLayout.GroupByBox.Hidden))
        HeaderMenu(list, "Omschrijving", "Groeperen op deze kolom")
        Assert.True(_program.OnUi(list, Function() list.UltraGrid1.Rows.Cast(Of UltraGridRow).All(Function(r) TypeOf r Is UltraGridGroupByRow)))
        ClickTool(list, "PopupOptionsMenu", "FilterRow")
        Assert.Equal(FilterUIType.HeaderIcons, _program.OnUi(list, Function() list.UltraGrid1.DisplayLayout.Override.FilterUIType))
        ClickTool(list, "PopupOptionsMenu", "FilterRow")
        Assert.Equal(FilterUIType.FilterRow, _program.OnUi(list, Function() list.UltraGrid1.DisplayLayout.Override.FilterUIType))
        ClickTool(list, "PopupOptionsMenu", "FieldChooser")
        Dim chooser = _program.WaitFor(Of ColumnChooserDialog)()
        _program.OnUi(chooser, Sub() chooser.Close())

        ' The user widens the column; the list opened again shows it that wide.
        _program.OnUi(list, Sub() list.UltraGrid1.Controls.OfType(Of DataGridView).First.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.HeaderText = "Omschrijving").Width = 234)
        CloseList(list, "LST Algemeen")
        list = OpenList("LST Algemeen")
        Assert.Equal(234, _program.OnUi(list, Function() list.UltraGrid1.DisplayLayout.Bands(0).Columns("Omschrijving").Width))
        CloseList(list, "LST Algemeen")
    End Sub

    ''' <summary>On the display: one click into a column's filter cell, and what is typed filters that column.</summary>
    <Fact>
    Public Sub OneClickIntoAFilterCellFiltersItsColumn()
        Dim list = OpenList("LST Objecten")
        Dim view = _program.OnUi(list, Function() list.UltraGrid1.Controls.OfType(Of DataGridView).First)
        Dim soort = _program.OnUi(list, Function() view.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.HeaderText = "Soort").Index)
        Dim cell = _program.OnUi(list, Function() view.GetCellDisplayRectangle(soort, 0, False))
        _program.ClickOn(view, cell.X + 5, cell.Y + cell.Height \ 2)
        _program.User("type", "Lijstgemaal")
        _program.User("key", "Return")
        Assert.Equal("Lijstgemaal", _program.OnUi(list, Function() view.Rows(0).Cells(soort).Value))
        Assert.Equal({"LST-1", "LST-2"}, GridRows(list).Select(Function(r) CStr(r("Code"))).OrderBy(Function(c) c))
        CloseList(list, "LST Objecten")
    End Sub

    ''' <summary>Select all and the action button of a list with selection boxes (the offline inspections).</summary>
    <Fact>
    Public Sub SelectAllCountsTheRowsAndTheActionButtonGivesTheTickedKeys()
        ' No offline file is waiting, so taking the inspections offline asks nothing.
        BelmeDex.Shared.Library.Registry.Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp\test", "HasOfflineData", 0)
        Dim main = _program.MainWindow()
        Dim navigator = ProgramFixture.Find(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar)(main, "NavigatorBar")
        _program.OnUi(main, Sub()
                                navigator.Groups.Cast(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup).First(Function(g) g.Container.Contains(main.btnOfflineData)).Expanded = True
                                main.btnOfflineData.PerformClick()
                            End Sub)
        Dim list = DirectCast(_program.OnUi(main, Function() main.windowContainer.GetWindowObject("L-OFFLINEINSPECTIONS")), ListCtrl)
        Dim count = GridRows(list).Count
        Assert.True(count >= 2)
        _program.OnUi(list, Sub() list.btnSelectAll.PerformClick())
        Assert.Equal(String.Format("Offline zetten ({0})", count), _program.OnUi(list, Function() list.btnAction.Text))
        ' The user unticks the first row again.
        Dim keys As ArrayList = Nothing
        _program.OnUi(list, Sub()
                                Dim view = list.UltraGrid1.Controls.OfType(Of DataGridView).First
                                Dim box = view.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.HeaderText = "Sel")
                                Dim first = view.Rows.Cast(Of DataGridViewRow).First(Function(r) Equals(r.Cells(box.Index).Value, True)).Index
                                GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(view, {New DataGridViewCellEventArgs(box.Index, first)})
                                AddHandler list.ActionButtonClick, Sub(k) keys = k
                                list.btnAction.PerformClick()
                            End Sub)
        Assert.Equal(String.Format("Offline zetten ({0})", count - 1), _program.OnUi(list, Function() list.btnAction.Text))
        Assert.Equal(count - 1, keys.Count)
        Assert.DoesNotContain(GridRows(list)(0)("ID"), keys.Cast(Of Object))
        For Each progress In Application.OpenForms.OfType(Of FormProgress).ToList
            _program.OnUi(progress, Sub() progress.Close())
        Next
        _program.OnUi(main, Sub() main.windowContainer.CloseWindow("L-OFFLINEINSPECTIONS"))
    End Sub

    ''' <summary>The field tree adds the chosen TBU007 values (free and TBU009 list values) as columns, and the type filter.</summary>
    <Fact>
    Public Sub CustomisingAddsTheChosenFieldsAsColumns()
        Dim list = OpenList("LST Objecten")
        ClickTool(list, "PopupOptionsMenu", "Customize")
        Assert.True(_program.OnUi(list, Function() list.tvwFields.Visible))
        _program.OnUi(list, Sub()
                                AllNodes(DirectCast(list.tvwFields, TreeView).Nodes).First(Function(n) n.Text = "Lijstgemaal").Checked = True
                                ' The fields are offered again for the checked type.
                                AllNodes(DirectCast(list.tvwFields, TreeView).Nodes).First(Function(n) n.Text = "Lijstpomp").Checked = True
                                list.btnRefresh.PerformClick()
                            End Sub)
        Dim rows = GridRows(list)
        Assert.Equal({"LST-1", "LST-2"}, rows.Select(Function(r) r("Code")).ToArray)
        Assert.Equal("Flygt LST-2", rows(1)("Lijstpomp Merk"))
        Assert.Equal("Dompelpomp", rows(0)("Lijstpomp Type"))
        CloseList(list, "LST Objecten")
    End Sub

    ''' <summary>The OHP list as a chart of its yearly totals, per group.</summary>
    <Fact>
    Public Sub TheChartShowsTheYearlyTotalsOfEachGroup()
        Dim list = OpenList("LST OHP")
        Dim year = Date.Now.Year.ToString
        ClickTool(list, "PopupOptionsMenu", "Grouping")
        HeaderMenu(list, "Component", "Groeperen op deze kolom")
        ClickTool(list, "PopupOptionsMenu", "Chart")
        Assert.True(_program.OnUi(list, Function() list.UltraChart1.Visible))
        Dim chart = DirectCast(_program.OnUi(list, Function() list.UltraChart1.DataSource), DataTable)
        Dim group = chart.Rows.Find("Lijstpomp")
        Assert.NotNull(group)
        Assert.Equal(2D, CDec(group(year)))
        Assert.Equal(0D, CDec(group((Date.Now.Year + 1).ToString)))
        CloseList(list, "LST OHP")
    End Sub

    ''' <summary>The list as a real workbook; the OHP export refuses a grouped list.</summary>
    <Fact>
    Public Sub ExportToExcelWritesTheRowsInAWorkbook()
        Dim list = OpenList("LST Pompen")
        Dim before = Directory.GetFiles(Path.GetTempPath, "*.xltx")
        ClickTool(list, "PopupOutputMenu", "ToExcel")
        ' No program here opens a workbook, so the program says so after saving it.
        Dim message = _program.AnswerMessage()
        Dim file = Directory.GetFiles(Path.GetTempPath, "*.xltx").Except(before).Single
        Using stream = IO.File.OpenRead(file)
            Dim sheet = New NPOI.XSSF.UserModel.XSSFWorkbook(stream).GetSheetAt(0)
            Assert.Equal({"Object", "Code", "Pomp"}, Enumerable.Range(0, 3).Select(Function(i) sheet.GetRow(0).GetCell(i).StringCellValue).ToArray)
            Dim objects = Enumerable.Range(1, sheet.LastRowNum).Select(Function(i) sheet.GetRow(i).GetCell(0).StringCellValue).ToList
            Assert.Contains("LST-1", objects)
            Assert.Contains("LST-2", objects)
        End Using
        CloseList(list, "LST Pompen")

        list = OpenList("LST OHP")
        ClickTool(list, "PopupOptionsMenu", "Grouping")
        HeaderMenu(list, "Component", "Groeperen op deze kolom")
        ClickTool(list, "PopupOutputMenu", "ToExcelOHP")
        Assert.Contains("ondersteund geen Groeperen", _program.AnswerMessage())
        CloseList(list, "LST OHP")
    End Sub

    ''' <summary>The print preview of a list (no printer here: its pages drawn as pictures).</summary>
    <Fact>
    Public Sub PrintShowsThePreviewOfTheList()
        Dim list = OpenList("LST Meldingen")
        ClickTool(list, "PopupOutputMenu", "ToPrinter")
        Dim preview As Form = Nothing
        Dim until = Date.Now.AddSeconds(30)
        Do
            preview = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Text = "Afdrukvoorbeeld" AndAlso f.Visible)
            If preview Is Nothing Then Threading.Thread.Sleep(100)
        Loop While preview Is Nothing AndAlso Date.Now < until
        Assert.True(_program.OnUi(preview, Function() preview.Controls(0).Controls.OfType(Of PictureBox).Count) >= 1)
        Assert.Same(_program.OnUi(list, Function() list.UltraGrid1), _program.OnUi(list, Function() list.UltraGridPrintDocument1.Grid))
        _program.OnUi(preview, Sub() preview.Close())
        CloseList(list, "LST Meldingen")
    End Sub

    ''' <summary>The passports of the rows that show, one PDF each, in the chosen folder.</summary>
    <Fact>
    Public Sub PassportsOfTheListGoToOnePdfEach()
        Dim folder = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Dim list = OpenList("LST Objecten")
        HeaderMenu(list, "Soort", "Lijstgemaal")
        ClickTool(list, "PopupOutputMenu", "PassportToPDF")
        Choose(folder)
        Dim progress = _program.WaitFor(Of FormProgress)(60)
        Dim until = Date.Now.AddSeconds(60)
        While Not _program.OnUi(progress, Function() progress.lblText.Text).StartsWith("Er zijn") AndAlso Date.Now < until
            Threading.Thread.Sleep(200)
        End While
        Assert.Equal("Er zijn 2 paspoort(en) geëxporteerd naar " & folder & ".", _program.OnUi(progress, Function() progress.lblText.Text))
        Assert.Equal({"Voorziening LST-1.PDF", "Voorziening LST-2.PDF"}, Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray)
        For Each pdf In Directory.GetFiles(folder)
            Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(pdf), 0, 4))
        Next
        _program.OnUi(progress, Sub() progress.Close())
        CloseList(list, "LST Objecten")
    End Sub

    ''' <summary>A passport published as PDF from the object the list opens, shown in a tab of the program.</summary>
    <Fact>
    Public Sub PublishedReportIsSavedAndShownInATab()
        Dim file = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString("N") & ".pdf")
        Dim list = OpenList("LST Objecten")
        _program.OnUi(list, Sub()
                                Dim view = list.UltraGrid1.Controls.OfType(Of DataGridView).First
                                Dim code = view.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.HeaderText = "Code").Index
                                Dim row = view.Rows.Cast(Of DataGridViewRow).First(Function(r) Equals(r.Cells(code).Value, "LST-1")).Index
                                GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(view, {New DataGridViewCellEventArgs(code, row)})
                            End Sub)
        Dim main = _program.MainWindow()
        Dim details = _program.OnUi(main, Function() main.Controls.Find("btnToPDF", True).First)
        _program.Press(details, Sub() DirectCast(details, Button).PerformClick())
        Choose(file)
        Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(_program.Written(file), 0, 4))
        ' The PDF is shown in a tab of its own, titled with the file name (the whole path here, where "\" separates nothing).
        Assert.Contains(_program.OnUi(main, Function() main.windowContainer.UltraTabControl1.Tabs.Cast(Of Infragistics.Win.UltraWinTabControl.UltraTab).Where(Function(t) t.Key.StartsWith("F")).Select(Function(t) t.Text).ToList), Function(title) title.EndsWith(Path.GetFileName(file)))
        _program.OnUi(main, Sub()
                                main.windowContainer.CloseWindows("F")
                                main.windowContainer.CloseWindows("O")
                            End Sub)
        CloseList(list, "LST Objecten")
    End Sub

End Class
