Imports Galderia.SAM.Win.WinApp

''' <summary>Inspections of an object (V1 and V2), the batch forms, lists and reports.</summary>
<Collection("Programma")>
Public Class InspectionTests
    Implements IClassFixture(Of ProgramFixture)
    Implements IDisposable

    Private ReadOnly _program As ProgramFixture
    Private Shared _seeded As Boolean

    Public Sub New(ByVal program As ProgramFixture)
        _program = program
        If _seeded Then Exit Sub
        ' Object 14001 (kind 14001) with a switch box (BRL component, a voltage field and conditions 1-3)
        ' and a roof (OHP component); inspection 14001 with a line for each (inserted before the components,
        ' which new inspections get their lines from).
        For Each statement In {"INSERT INTO TAB002 (KEYID, FLD_ID, FLD_OM) VALUES (14001, 'GM14', 'Gemaal')",
                               "INSERT INTO TAB023 (KEYID, FLD_ID, FLD_OM) VALUES (14001, 'IS14', 'Inspectiestad')",
                               "INSERT INTO TAB033 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLD001, FLD006, FLU060) VALUES (14001, 'I14-1', 'Inspectiegemaal', 1, 14001, 14001, '1')",
                               "INSERT INTO TBU001 (KEYID, FLD_ID, FLD_OM, FLU003, FLU004, FLU005) VALUES (14001, 'BK14', 'Schakelkast', '3', '0', '2')",
                               "INSERT INTO TBU026 (KEYID, FLD_OM) VALUES (14001, 'Dak en gevel')",
                               "INSERT INTO TBU001 (KEYID, FLD_ID, FLD_OM, FLU003, FLU004, FLU005, FLU012) VALUES (14002, 'SK14', 'Dak', '4', '1', '1', 14001)",
                               "INSERT INTO TBU008 (KEYID, FLD_OM) VALUES (14001, 'Spanning')",
                               "INSERT INTO TBU010 (KEYID, FLD_OM, FLD_AD, FLU001, FLU002, FLU003, FLU004) VALUES (14001, 'Spanning (V)', 1, 14001, 14001, '2', '2')",
                               "INSERT INTO TBU003 (FLD_OM, FLU001, FLU003) VALUES ('Goed', '1', '14001'), ('Redelijk', '2', '14001'), ('Slecht', '3', '14001')",
                               "INSERT INTO TAB052 (KEYID, FLD_ID, FLD_OM) VALUES (14001, '1', 'Uitstekend'), (14002, '2', 'Goed')",
                               "INSERT INTO TBU004 (KEYID, FLD_ID, FLD_OM, FLU001, FLU002, FLU003, FLD_AD) VALUES (14001, '014001', 'Jaarlijkse inspectie', 14001, '2023-05-01 00:00:00', '1', 1)",
                               "INSERT INTO TAB033 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLD001, FLD006, FLU060) VALUES (14002, 'I14-2', 'Tweede gemaal', 1, 14001, 14001, '1')",
                               "INSERT INTO TBU004 (KEYID, FLD_ID, FLD_OM, FLU001, FLU003, FLD_AD) VALUES (14010, '014010', 'Ronde A', 14002, '1', 1), (14011, '014011', 'Ronde B', 14002, '1', 1)",
                               "INSERT INTO TBU015 (KEYID, FLD_OM, FLU001, FLU002, FLD_AD) VALUES (14001, 'Inspecties I14', '4', 'vwQRU084_22', 1)",
                               "INSERT INTO TBU004 (KEYID, FLD_ID, FLD_OM, FLU001, FLU003) VALUES (14002, '014002', 'Zonder datum', 14001, '1')",
                               "INSERT INTO TBU004 (KEYID, FLD_ID, FLD_OM, FLU001, FLU002, FLU003) VALUES (14003, '014003', 'Voorjaar', 14001, '2022-03-01 00:00:00', '1')",
                               "INSERT INTO TAB034 (KEYID, FLD001, FLU004) VALUES (14001, 14001, 14001), (14002, 14001, 14002)",
                               "INSERT INTO TBU005 (KEYID, FLU001, FLU004) VALUES (14001, 14001, 14001), (14002, 14002, 14001), (14003, 14001, 14002), (14004, 14002, 14002), (14005, 14001, 14003), (14006, 14002, 14003)",
                               "INSERT INTO Authorizations (Admin, UserRole, [Application], [Form], Granted, Denied) VALUES (1, 2, 1, 'FRU026', 8191, 0), (1, 2, 1, 'FRU018', 8191, 0), (1, 2, 1, 'FRA031', 8191, 0)",
                               "INSERT INTO TAB033 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLD001, FLD006, FLU060) VALUES (14003, 'I14-3', 'Civiel gemaal', 1, 14001, 14001, '1')",
                               "INSERT INTO TAB034 (KEYID, FLD001, FLU004) VALUES (14003, 14003, 14002)",
                               "INSERT INTO TBU004 (KEYID, FLD_ID, FLD_OM, FLU001, FLU002, FLU003, FLD_AD) VALUES (14020, '014020', 'Schouw', 14003, '2024-02-01 00:00:00', '1', 1)"}
            Assert.True(_program.Data.ExecuteDB(statement, False), statement)
        Next
        _seeded = True
    End Sub

    ''' <summary>Closes the windows the test opened; the main window stays.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dim main = _program.MainWindow()
        ' Painted at once, so that no paint is running when the program is stopped after the last test.
        ' Changes a failed test left are not kept.
        _program.Press(main, Sub()
                                 main.windowContainer.CloseWindows(True)
                                 main.Refresh()
                             End Sub)
        Dim until = Date.Now.AddSeconds(3)
        Do While Date.Now < until
            Dim box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "MessageBoxForm")
            If box IsNot Nothing Then _program.Press(box, Sub() box.Controls.OfType(Of Button).OrderBy(Function(b) b.Left).Last.PerformClick())
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>The inspection control of the object's window, after opening the object and its inspections tab.</summary>
    Private Function OpenInspections(ByVal main As FormMain, ByVal objectKey As String) As ObjectInspectionV2Ctrl
        Return _program.OnUi(main, Function()
                                       main.OpenObject(objectKey)
                                       Dim form = AllControls(main).OfType(Of ObjectForm).First(Function(f) f.Visible)
                                       ProgramFixture.Find(Of Infragistics.Win.UltraWinTabControl.UltraTabStripControl)(form, "MainTabStrip").Tabs("Inspection").Selected = True
                                       Return AllControls(form).OfType(Of ObjectInspectionV2Ctrl).First
                                   End Function)
    End Function

    ''' <summary>Opens the object's inspections tab and clicks the inspection's row in the list.</summary>
    Private Function OpenInspection(ByVal main As FormMain, ByVal objectKey As String, ByVal inspectionKey As Integer) As ObjectInspectionV2Ctrl
        Dim control = OpenInspections(main, objectKey)
        _program.OnUi(main, Sub()
                                Dim grid = control.ListInspections.UltraGrid1
                                grid.ActiveRow = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CInt(r.Cells(0).Value) = inspectionKey)
                            End Sub)
        Return control
    End Function

    ''' <summary>Leaves a field as the user does, so that its Validated handler takes the value.</summary>
    Private Shared Sub Leave(ByVal field As Control)
        GetType(Control).GetMethod("OnValidated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(field, {EventArgs.Empty})
    End Sub

    Private Shared Sub WaitUntil(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30)
        Dim until = Date.Now.AddSeconds(seconds)
        Do Until condition()
            If Date.Now > until Then Throw New TimeoutException("Wachten duurde te lang")
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>The first value the query gives, as text ("" for none or NULL).</summary>
    Private Function Value(ByVal sql As String) As String
        Dim row As DataRow = Nothing
        If Not _program.Data.GetDataDB(row, sql, "X") Then Return ""
        Return row(0).ToString
    End Function

    Private Shared Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>The inspections of an object, and one opened from the list with its groups and fields.</summary>
    <Fact>
    Public Sub ShowsTheObjectsInspectionsAndOpensOne()
        Dim main = _program.MainWindow()
        Dim control = OpenInspections(main, "14001")
        Dim grid = control.ListInspections.UltraGrid1
        Assert.Equal(CInt(Value("SELECT COUNT(*) FROM TBU004 WHERE FLU001 = 14001")), _program.OnUi(main, Function() grid.Rows.Count))
        _program.OnUi(main, Sub() grid.ActiveRow = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CInt(r.Cells(0).Value) = 14001))
        Assert.Equal("014001", _program.OnUi(main, Function() control.txtInspection.Text))
        Assert.Equal("Jaarlijkse inspectie", control.Inspection.Description)
        Dim groups = _program.OnUi(main, Function() control.UltraExplorerBar1.Groups.Cast(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup).Select(Function(g) g.Text).ToList)
        Assert.Contains("Electrische installatie ", groups)
        Assert.Contains("Bouwkundig ", groups)
    End Sub

    ''' <summary>A new inspection of the object, with a line for each component, shown at once.</summary>
    <Fact>
    Public Sub CreatesANewInspection()
        Dim main = _program.MainWindow()
        Dim control = OpenInspections(main, "14001")
        Dim before = CInt(Value("SELECT COUNT(*) FROM TBU004 WHERE FLU001 = 14001"))
        _program.Press(main, Sub() control.btnNew.PerformClick())
        WaitUntil(Function() CInt(Value("SELECT COUNT(*) FROM TBU004 WHERE FLU001 = 14001")) = before + 1)
        Dim id = CInt(Value("SELECT MAX(KEYID) FROM TBU004 WHERE FLU001 = 14001"))
        WaitUntil(Function() _program.OnUi(main, Function() control.txtInspection.Text) = Value("SELECT FLD_ID FROM TBU004 WHERE KEYID = " & id))
        Assert.Equal("1", Value("SELECT FLU003 FROM TBU004 WHERE KEYID = " & id))
        Assert.Equal("2", (Value("SELECT COUNT(*) FROM TBU005 WHERE FLU004 = " & id)))
        Assert.Equal(before + 1, _program.OnUi(main, Function() control.ListInspections.UltraGrid1.Rows.Count))
    End Sub

    ''' <summary>A value, a BRL condition and advice, an OHP condition and remark and the header's remarks, saved.</summary>
    <Fact>
    Public Sub EntersResultsAndSavesThem()
        Dim main = _program.MainWindow()
        Dim control = OpenInspection(main, "14001", 14001)
        Dim bar = control.UltraExplorerBar1
        _program.OnUi(main, Sub()
                                For Each group As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup In bar.Groups
                                    If group.Text.StartsWith("Electrische") OrElse group.Text.StartsWith("Bouwkundig") Then group.Expanded = True
                                Next
                                Dim fields = AllControls(bar).ToList
                                Dim voltage = fields.OfType(Of Infragistics.Win.UltraWinEditors.UltraTextEditor).First(Function(t) TypeOf t.Tag Is InspectionComponentValue)
                                voltage.Value = "230"
                                Leave(voltage)
                                Dim brl = fields.OfType(Of Infragistics.Win.UltraWinEditors.UltraComboEditor).First(Function(c) c.Name.StartsWith("Combo") AndAlso c.Items.Count = 7)
                                brl.Value = "2"
                                Dim advice = fields.OfType(Of Infragistics.Win.UltraWinEditors.UltraTextEditor).First(Function(t) TypeOf t.Tag Is InspectionBRLComponent)
                                advice.Value = "Deur klemt"
                                Leave(advice)
                                Dim ohp = fields.OfType(Of Infragistics.Win.UltraWinEditors.UltraComboEditor).First(Function(c) c.Items.Count = 3)
                                ohp.Value = 14002
                                Dim remark = fields.OfType(Of Infragistics.Win.UltraWinEditors.UltraTextEditor).First(Function(t) TypeOf t.Tag Is InspectionOHPComponent)
                                remark.Value = "Mos op dak"
                                Leave(remark)
                                control.txtRemarks.Value = "Alles nagelopen"
                                Leave(control.txtRemarks)
                            End Sub)
        _program.Press(main, Sub() control.btnSave.PerformClick())
        WaitUntil(Function() Not _program.OnUi(main, Function() control.Inspection.IsChanged))
        Assert.Equal("Alles nagelopen", Value("SELECT FLU008 FROM TBU004 WHERE KEYID = 14001"))
        Assert.Equal("230", Value("SELECT FLU004 FROM TBU011 WHERE FLU001 = 14001 AND FLU002 = 14001"))
        Assert.Equal("2", Value("SELECT FLU002 FROM TBU005 WHERE KEYID = 14001"))
        Assert.Equal("Deur klemt", Value("SELECT FLU003 FROM TBU005 WHERE KEYID = 14001"))
        Assert.Equal("14002", Value("SELECT FLU002 FROM TAB034 WHERE KEYID = 14002"))
        Assert.Equal("Mos op dak", Value("SELECT FLU007 FROM TAB034 WHERE KEYID = 14002"))
        ' The inspection's XML is written last, by the save's background work.
        WaitUntil(Function() Value("SELECT FLU005 FROM TBU004 WHERE KEYID = 14001").Contains("Alles nagelopen"))
    End Sub

    ''' <summary>The condition box and remark field of the inspection's OHP component (Bouwkundig group opened).</summary>
    Private Shared Function OhpFields(ByVal control As ObjectInspectionV2Ctrl) As Tuple(Of Infragistics.Win.UltraWinEditors.UltraComboEditor, Infragistics.Win.UltraWinEditors.UltraTextEditor)
        control.UltraExplorerBar1.Groups.Cast(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup).First(Function(g) g.Text.StartsWith("Bouwkundig")).Expanded = True
        Dim fields = AllControls(control.UltraExplorerBar1).ToList
        Return Tuple.Create(fields.OfType(Of Infragistics.Win.UltraWinEditors.UltraComboEditor).First(Function(c) c.Items.Count = 3),
                            fields.OfType(Of Infragistics.Win.UltraWinEditors.UltraTextEditor).First(Function(t) TypeOf t.Tag Is InspectionOHPComponent))
    End Function

    ''' <summary>A component's condition and remark set in an inspection show in the screen after a reload
    ''' and in the inspection's report.</summary>
    <Fact>
    Public Sub KeepsAComponentsConditionForItsInspection()
        Dim main = _program.MainWindow()
        Dim inspection = OpenInspection(main, "14001", 14003)
        _program.OnUi(main, Sub()
                                Dim ohp = OhpFields(inspection)
                                ohp.Item1.Value = 14001
                                ohp.Item2.Value = "Goot lekt"
                                Leave(ohp.Item2)
                            End Sub)
        _program.Press(main, Sub() inspection.btnSave.PerformClick())
        WaitUntil(Function() Not _program.OnUi(main, Function() inspection.Inspection.IsChanged))
        _program.OnUi(main, Sub() main.CloseObjectWindow("14001"))
        inspection = OpenInspection(main, "14001", 14003)
        Assert.Equal("14001|Goot lekt", _program.OnUi(main, Function()
                                                                 Dim ohp = OhpFields(inspection)
                                                                 Return ohp.Item1.Value.ToString & "|" & ohp.Item2.Value.ToString
                                                             End Function))
        Dim text = ReportText(main, inspection, "14003")
        Assert.Contains("Uitstekend", text)
        Assert.Contains("Goot lekt", text)
    End Sub

    ''' <summary>The text of the inspection's report, saved as PDF through its toolbar.</summary>
    Private Function ReportText(ByVal main As FormMain, ByVal inspection As ObjectInspectionV2Ctrl, ByVal key As String) As String
        Dim file = IO.Path.Combine(IO.Path.GetTempPath, "inspectie" & key & ".pdf")
        IO.File.Delete(file)
        ClickTool(main, inspection.UltraToolbarsManager1, "To PDF")
        AnswerDialog(file)
        WaitUntil(Function() IO.File.Exists(file) AndAlso _program.OnUi(main, Function() main.windowContainer.UltraTabControl1.SelectedTab.Key.StartsWith("F")))
        Return Process.Start(New ProcessStartInfo("pdftotext", """" & file & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd
    End Function

    ''' <summary>A component in two inspections, then one field edited in each: each inspection's history row,
    ''' screen and report keep that inspection's own condition and remark.</summary>
    <Fact>
    Public Sub KeepsEachInspectionsConditionWhenOneFieldIsEdited()
        For Each statement In {"INSERT INTO TAB033 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLD001, FLD006, FLU060) VALUES (14006, 'I14-6', 'Dakgemaal', 1, 14001, 14001, '1')",
                               "INSERT INTO TAB034 (KEYID, FLD001, FLU004) VALUES (14007, 14006, 14002)",
                               "INSERT INTO TBU004 (KEYID, FLD_ID, FLD_OM, FLU001, FLU002, FLU003, FLD_AD) VALUES (14960, '014960', 'Najaar', 14006, '2026-12-15 00:00:00', '1', 1), (14961, '014961', 'Herfst', 14006, '2026-11-15 00:00:00', '1', 1)"}
            Assert.True(_program.Data.ExecuteDB(statement, False), statement)
        Next
        Dim main = _program.MainWindow()
        Dim edit = Sub(inspectionKey As Integer, condition As Object, remark As String)
                       Dim control = OpenInspection(main, "14006", inspectionKey)
                       _program.OnUi(main, Sub()
                                               Dim ohp = OhpFields(control)
                                               If condition IsNot Nothing Then ohp.Item1.Value = condition
                                               If remark IsNot Nothing Then ohp.Item2.Value = remark : Leave(ohp.Item2)
                                           End Sub)
                       _program.Press(main, Sub() control.btnSave.PerformClick())
                       WaitUntil(Function() Not _program.OnUi(main, Function() control.Inspection.IsChanged))
                       _program.OnUi(main, Sub() main.CloseObjectWindow("14006"))
                   End Sub
        edit(14960, 14002, "Mos op dakrand")
        edit(14961, 14001, "Lekkage bij dakrand")
        edit(14960, Nothing, "Mos en lekkage")
        edit(14961, 14002, Nothing)
        For Each expected In {New String() {"14960", "14002|Mos en lekkage", "Lekkage bij dakrand"}, New String() {"14961", "14002|Lekkage bij dakrand", "Mos en lekkage"}}
            Assert.Equal(expected(1), Value("SELECT FLU003 || '|' || FLD_OM FROM TBU034 WHERE FLU001 = 14007 AND FLU004 = " & expected(0)))
            Dim inspection = OpenInspection(main, "14006", CInt(expected(0)))
            Assert.Equal(expected(1), _program.OnUi(main, Function()
                                                               Dim ohp = OhpFields(inspection)
                                                               Return ohp.Item1.Value.ToString & "|" & ohp.Item2.Value.ToString
                                                           End Function))
            Dim text = ReportText(main, inspection, expected(0))
            Assert.Contains("Goed", text)
            Assert.DoesNotContain("Uitstekend", text)
            Assert.Contains(expected(1).Split("|"c)(1), text)
            Assert.DoesNotContain(expected(2), text)
            _program.OnUi(main, Sub() main.CloseObjectWindow("14006"))
        Next
    End Sub

    ''' <summary>Closing asks for the inspection date first (a harmless mistake), then closes and locks the inspection.</summary>
    <Fact>
    Public Sub ClosesAnInspectionOnceItHasADate()
        Dim main = _program.MainWindow()
        Dim control = OpenInspection(main, "14001", 14002)
        _program.Press(main, Sub() control.btnCloseInspection.PerformClick())
        Assert.Contains("Inspectiedatum moet ingevuld zijn.", _program.AnswerMessage())
        _program.OnUi(main, Sub()
                                control.txtInspectionDate.Value = New Date(2024, 6, 3)
                                Leave(control.txtInspectionDate)
                            End Sub)
        _program.Press(main, Sub() control.btnCloseInspection.PerformClick())
        Assert.Contains("kan deze NIET meer gewijzigd worden", _program.AnswerMessage())
        WaitUntil(Function() Value("SELECT FLU003 FROM TBU004 WHERE KEYID = 14002") = "2")
        Assert.Equal(New Date(2024, 6, 3), CDate(Value("SELECT FLU002 FROM TBU004 WHERE KEYID = 14002")))
        WaitUntil(Function() Not _program.OnUi(main, Function() control.btnSave.Visible OrElse control.btnCloseInspection.Visible))
        Assert.True(_program.OnUi(main, Function() control.txtRemarks.ReadOnly))
    End Sub

    ''' <summary>In version 1: an open inspection opened after a closed one shows its own, empty description,
    ''' which is left so and saved as nothing; its empty date is left without harm, and today's date, which the empty box
    ''' still holds, is taken when it is picked from the calendar on the display, then saved.</summary>
    <Fact>
    Public Sub AnOpenInspectionAfterAClosedOneShowsItsOwnFieldsAndTakesTodayFromTheCalendar()
        Dim today = Date.Today.ToString("yyyy-MM-dd")
        ' Standard descriptions, in the list of the description box; the open inspection has none.
        For Each statement In {"INSERT INTO TBU017 (FLD_OM, FLU001, FLD_AD) VALUES ('Afgesloten ronde', '2', 1), ('Open ronde', '2', 1)",
                               "INSERT INTO TBU004 (KEYID, FLD_ID, FLD_OM, FLU001, FLU002, FLU003, FLD_AD) VALUES (14902, '014902', 'Afgesloten ronde', 14002, '" & today & " 00:00:00', '2', 1), (14901, '014901', NULL, 14002, NULL, '1', 1)"}
            Assert.True(_program.Data.ExecuteDB(statement, False), statement)
        Next
        Dim main = _program.MainWindow()
        _program.OnUi(main, Sub() Galderia.SAM.Win.WinApp.Main.Cache.ClearWithTag("TBU017"))
        OpenInspection(main, "14002", 14902)
        Dim control = OpenInspection(main, "14002", 14901)
        Dim editor = control.txtInspectionDate
        _program.OnUi(main, Sub()
                                Assert.Equal("", control.txtDescription.Text)
                                Leave(control.txtDescription)
                                Leave(editor)
                            End Sub)
        _program.ClickOn(editor, editor.Width - 8, editor.Height \ 2)
        ' Mono's calendar links today's date at its foot.
        Dim calendar = CType(GetType(DateTimePicker).GetField("month_calendar", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(editor), MonthCalendar)
        _program.ClickOn(calendar, 60, _program.OnUi(main, Function() calendar.Height) - 7)
        Assert.Equal(Date.Today, _program.OnUi(main, Function() editor.Value))
        _program.OnUi(main, Sub()
                                Leave(editor)
                                control.btnSave.PerformClick()
                            End Sub)
        WaitUntil(Function() Value("SELECT FLU002 FROM TBU004 WHERE KEYID = 14901") <> "")
        Assert.Equal(Date.Today, CDate(Value("SELECT FLU002 FROM TBU004 WHERE KEYID = 14901")))
        Assert.Equal("", Value("SELECT IFNULL(FLD_OM, '') FROM TBU004 WHERE KEYID = 14901"))
    End Sub

    ''' <summary>A copy of a saved inspection: a new open inspection without date, shown as itself.</summary>
    <Fact>
    Public Sub CopiesAnInspection()
        Dim main = _program.MainWindow()
        Dim control = OpenInspection(main, "14001", 14003)
        _program.OnUi(main, Sub()
                                control.txtRemarks.Value = "Kopieerbron"
                                Leave(control.txtRemarks)
                            End Sub)
        _program.Press(main, Sub() control.btnSave.PerformClick())
        WaitUntil(Function() Value("SELECT FLU005 FROM TBU004 WHERE KEYID = 14003").Contains("Kopieerbron"))
        _program.OnUi(main, Sub() control.btnCopy.PerformClick())
        Dim copy = Value("SELECT MAX(KEYID) FROM TBU004 WHERE FLU001 = 14001 AND FLD_OM = 'Voorjaar'")
        Assert.NotEqual("14003", copy)
        Assert.Equal("1||Kopieerbron", Value("SELECT FLU003 || '|' || IFNULL(FLU002, '') || '|' || FLU008 FROM TBU004 WHERE KEYID = " & copy))
        Assert.Equal(CInt(copy), CInt(control.Inspection.Id))
        Assert.Equal(Value("SELECT FLD_ID FROM TBU004 WHERE KEYID = " & copy), _program.OnUi(main, Function() control.txtInspection.Text))
    End Sub

    ''' <summary>The component history, one row per component with a column per inspection year, and back to the list.</summary>
    <Fact>
    Public Sub ShowsTheComponentHistory()
        Dim main = _program.MainWindow()
        Dim control = OpenInspections(main, "14001")
        _program.OnUi(main, Sub() control.btnHistorie.PerformClick())
        Dim grid = control.ListInspections.UltraGrid1
        Dim table = _program.OnUi(main, Function() CType(grid.DataSource, DataTable))
        Dim row = table.Select("Component = 'Schakelkast'").Single
        Assert.Equal("Elektrisch", row("Soort"))
        Assert.True(table.Columns.Contains("2023") AndAlso table.Columns.Contains("2022"))
        _program.OnUi(main, Sub() control.btnList.PerformClick())
        Assert.True(_program.OnUi(main, Function() grid.Rows.Count > 0 AndAlso grid.DisplayLayout.Bands(0).Columns.Exists("Inspectie")))
    End Sub

    ''' <summary>The meter readings of an open inspection, saved with it.</summary>
    <Fact>
    Public Sub SavesTheMeterReadingsOfAnInspection()
        Dim main = _program.MainWindow()
        Dim control = OpenInspection(main, "14001", 14001)
        _program.OnUi(main, Sub()
                                Assert.True(control.UltraExplorerBar1.Groups(3).Visible)
                                Dim kwh = ProgramFixture.Find(Of Infragistics.Win.UltraWinEditors.UltraNumericEditor)(control.UltraExplorerBarContainerControl4, "MSText1")
                                kwh.Value = 1234
                                Leave(kwh)
                            End Sub)
        _program.Press(main, Sub() control.btnSave.PerformClick())
        WaitUntil(Function() Value("SELECT FLD_OM FROM TBU025 WHERE FLU005 = '14001' AND FLU003 = 'KWH1'") <> "")
        Assert.Equal(1234.0, CDbl(Value("SELECT FLD_OM FROM TBU025 WHERE FLU005 = '14001' AND FLU003 = 'KWH1'")), 3)
    End Sub

    ''' <summary>Answers the program's open, save or folder dialog with this path, as the user does.</summary>
    Private Sub AnswerDialog(ByVal path As String)
        Dim form = _program.WaitFor(Of Form)(30)
        Dim until = Date.Now.AddSeconds(30)
        Do Until form.GetType.Name = "DialogForm"
            If Date.Now > until Then Throw New TimeoutException("Geen dialoog")
            Threading.Thread.Sleep(100)
            form = Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name = "DialogForm").DefaultIfEmpty(form).First
        Loop
        _program.StopThumbnails(form)
        Dim owner = form.GetType.GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form)
        Dim field = Function(name As String) owner.GetType.GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.FlattenHierarchy).GetValue(owner)
        _program.Press(form, Sub()
                                 If TypeOf owner Is FolderBrowserDialog Then
                                     CType(owner, FolderBrowserDialog).SelectedPath = path
                                     CType(field("okButton"), Button).PerformClick()
                                 Else
                                     CType(GetType(FileDialog).GetField("fileNameComboBox", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(owner), ComboBox).Text = path
                                     CType(GetType(FileDialog).GetField("openSaveButton", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(owner), Button).PerformClick()
                                 End If
                             End Sub)
    End Sub

    ''' <summary>Clicks a tool of a toolbar or menu, as the toolbars manager reports it to the screen.</summary>
    Private Sub ClickTool(ByVal screen As Control, ByVal manager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager, ByVal key As String)
        Dim handlers = CType(GetType(Infragistics.Win.UltraWinToolbars.UltraToolbarsManager).GetField("ToolClickEvent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(manager), [Delegate])
        _program.Press(screen, Sub() handlers.DynamicInvoke(manager, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(manager.Tools(key), Nothing)))
    End Sub

    ''' <summary>A document added to an inspection, opened in the program and deleted.</summary>
    <Fact>
    Public Sub AddsOpensAndDeletesAnInspectionDocument()
        Dim main = _program.MainWindow()
        Dim control = OpenInspection(main, "14001", 14003)
        Dim file = IO.Path.Combine(IO.Path.GetTempPath, "meetstaat14.txt")
        IO.File.WriteAllText(file, "Meetstaat gemaal")
        _program.Press(main, Sub() control.btnAddDocument.PerformClick())
        AnswerDialog(file)
        Assert.Contains("Er zijn 1 bestand(en) geupload.", _program.AnswerMessage())
        Dim link = Value("SELECT KEYID FROM TBU013 WHERE FLU006 = 14003 AND FLU002 = '2'")
        Dim documentId = Value("SELECT FLU001 FROM TBU013 WHERE KEYID = " & link)
        Dim button = _program.OnUi(main, Function() control.UltraExplorerBarContainerControl5.Controls.OfType(Of Infragistics.Win.Misc.UltraButton).Single(Function(b) CStr(b.Tag) = documentId))
        _program.OnUi(main, Sub()
                                control.UltraExplorerBar1.Groups("Documents").Expanded = True
                                button.PerformClick()
                            End Sub)
        Assert.True(_program.OnUi(main, Function() main.windowContainer.WindowExists("F" & documentId)))
        Assert.Equal("Meetstaat gemaal", IO.File.ReadAllText(IO.Path.Combine(IO.Path.GetTempPath, documentId & "_meetstaat14.txt")))
        _program.OnUi(main, Sub() main.windowContainer.ShowWindow("O14001"))
        Dim menu = button.ContextMenu
        GetType(ContextMenu).GetField("src_control", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(menu, button)
        _program.Press(main, Sub() menu.MenuItems(0).PerformClick())
        Assert.Contains("Weet u zeker", _program.AnswerMessage())
        WaitUntil(Function() Value("SELECT COUNT(*) FROM TBU013 WHERE KEYID = " & link) = "0")
        Assert.False(_program.OnUi(main, Function() button.Visible))
    End Sub

    ''' <summary>The inspection's report document (the active document) opens from its button.</summary>
    <Fact>
    Public Sub OpensTheStoredInspectionReport()
        Dim documentId As Integer, savedAs As String = "", err As String = ""
        Assert.True(_program.Data.UploadDocument(Text.Encoding.UTF8.GetBytes("Rapport 14002"), "rapport14.pdf", documentId, savedAs, err), err)
        Assert.True(_program.Data.ExecuteDB("UPDATE TBU012 SET FLU001 = '5' WHERE KEYID = " & documentId, False))
        Assert.True(_program.Data.ExecuteDB("INSERT INTO TBU013 (FLD_OM, FLU001, FLU002, FLU006) VALUES ('Keuringsrapport', " & documentId & ", '2', 14002)", False))
        Dim main = _program.MainWindow()
        Dim control = OpenInspection(main, "14001", 14002)
        Assert.Equal("Keuringsrapport", _program.OnUi(main, Function() If(control.btnReport.Visible, control.btnReport.Text, "")))
        _program.OnUi(main, Sub() control.btnReport.PerformClick())
        Assert.True(_program.OnUi(main, Function() main.windowContainer.WindowExists("F" & documentId)))
        Assert.Equal("Rapport 14002", IO.File.ReadAllText(IO.Path.Combine(IO.Path.GetTempPath, documentId & "_rapport14.pdf")))
    End Sub

    ''' <summary>The inspection report saved as PDF, with the inspection's data in it.</summary>
    <Fact>
    Public Sub SavesTheInspectionReportAsPdf()
        Dim main = _program.MainWindow()
        Dim control = OpenInspection(main, "14001", 14001)
        Dim file = IO.Path.Combine(IO.Path.GetTempPath, "inspectie14001.pdf")
        IO.File.Delete(file)
        ClickTool(main, control.UltraToolbarsManager1, "To PDF")
        AnswerDialog(file)
        Dim pdf = Text.Encoding.ASCII.GetString(_program.Written(file))
        Assert.StartsWith("%PDF", pdf)
    End Sub

    ''' <summary>Raises an event of a control as the control itself does (a double-click on a grid row).</summary>
    Private Shared Sub RaiseOf(ByVal source As Object, ByVal name As String, ByVal e As EventArgs)
        Dim type = source.GetType
        Dim field As Reflection.FieldInfo = Nothing
        Do While field Is Nothing AndAlso type IsNot Nothing
            field = type.GetField(name & "Event", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            type = type.BaseType
        Loop
        CType(field.GetValue(source), [Delegate]).DynamicInvoke(source, e)
    End Sub

    ''' <summary>Closes the progress window that a batch leaves open with its result, and gives that result.</summary>
    Private Function CloseProgress(ByVal main As FormMain) As String
        Dim progress As FormProgress = Nothing
        WaitUntil(Function()
                      progress = Application.OpenForms.OfType(Of FormProgress).FirstOrDefault(Function(f) f.Visible)
                      Return progress IsNot Nothing AndAlso _program.OnUi(progress, Function() progress.btnClose.Visible AndAlso progress.btnClose.Text = "Sluiten")
                  End Function, 60)
        Dim text = _program.OnUi(progress, Function() progress.lblText.Text)
        _program.OnUi(progress, Sub() progress.btnClose.PerformClick())
        Return text
    End Function

    ''' <summary>The configuration window of the inspections (from the Management group), on this tab.</summary>
    Private Function OpenConfigurationTab(ByVal main As FormMain, ByVal tab As String) As ConfigForm
        Return _program.OnUi(main, Function()
                                       main.OpenConfig(ConfigurationGroups.Inspections)
                                       Dim form = AllControls(main).OfType(Of ConfigForm).First(Function(f) f.Visible)
                                       ProgramFixture.Find(Of Infragistics.Win.UltraWinTabControl.UltraTabStripControl)(form, "MainTabStrip").Tabs(tab).Selected = True
                                       Return form
                                   End Function)
    End Function

    Private Sub Check(ByVal main As FormMain, ByVal list As ListCtrl, ByVal ParamArray keys As Integer())
        _program.OnUi(main, Sub()
                                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In list.UltraGrid1.Rows
                                    If keys.Contains(CInt(row.Cells(0).Value)) Then row.Cells("CheckBox").Value = True
                                Next
                            End Sub)
    End Sub

    ''' <summary>Inspections generated for two objects at once; a description is asked for first.</summary>
    <Fact>
    Public Sub GeneratesInspectionsForSeveralObjects()
        Dim main = _program.MainWindow()
        Dim form = OpenConfigurationTab(main, "GenerateInspections")
        Dim list = _program.OnUi(main, Function() AllControls(form).OfType(Of GenerateInspectionsCtrl).First)
        Check(main, list, 14001, 14002)
        _program.OnUi(main, Sub() list.txtDescription.Text = "")
        _program.Press(main, Sub() list.btnAction.PerformClick())
        Assert.Contains("Omschrijving is verplicht", _program.AnswerMessage())
        _program.OnUi(main, Sub() list.txtDescription.Text = "Najaarsronde 14")
        _program.Press(main, Sub() list.btnAction.PerformClick())
        Assert.Equal("Er zijn 2 inspecties aangemaakt.", CloseProgress(main))
        Assert.Equal("14001:1|14002:1", Value("SELECT GROUP_CONCAT(FLU001 || ':' || FLU003, '|') FROM (SELECT FLU001, FLU003 FROM TBU004 WHERE FLD_OM = 'Najaarsronde 14' ORDER BY FLU001)"))
    End Sub

    ''' <summary>Two open inspections closed at once from the batch tab.</summary>
    <Fact>
    Public Sub ClosesSeveralInspectionsAtOnce()
        Dim main = _program.MainWindow()
        Dim form = OpenConfigurationTab(main, "BatchInspections")
        Dim list = _program.OnUi(main, Function() AllControls(form).OfType(Of ListInspectionsCtrl).First(Function(l) l.Visible))
        Check(main, list, 14010, 14011)
        _program.Press(main, Sub() list.btnAction.PerformClick())
        Assert.Equal("Er zijn 2 inspecties afgesloten.", CloseProgress(main))
        Assert.Equal("2|2", Value("SELECT GROUP_CONCAT(FLU003, '|') FROM TBU004 WHERE KEYID IN (14010, 14011)"))
        Assert.DoesNotContain(14010, _program.OnUi(main, Function() list.UltraGrid1.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Select(Function(r) CInt(r.Cells(0).Value)).ToList))
    End Sub

    ''' <summary>The inspections list of the lists tree (TBU015 kind 4).</summary>
    Private Function OpenInspectionsList(ByVal main As FormMain) As ListInspectionsCtrl
        Return _program.OnUi(main, Function()
                                       GetType(FormMain).GetMethod("openList", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, {14001})
                                       Return CType(main.windowContainer.GetWindowObject("L14001"), ListInspectionsCtrl)
                                   End Function)
    End Function

    ''' <summary>The inspections list; a double-click opens the object on that inspection.</summary>
    <Fact>
    Public Sub OpensTheObjectOfAnInspectionFromTheList()
        Dim main = _program.MainWindow()
        Dim list = OpenInspectionsList(main)
        _program.OnUi(main, Sub()
                                Dim row = list.UltraGrid1.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CInt(r.Cells(0).Value) = 14001)
                                list.UltraGrid1.ActiveRow = row
                                RaiseOf(list.UltraGrid1, "DoubleClickRow", New Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs(row, Infragistics.Win.UltraWinGrid.RowArea.Cell))
                            End Sub)
        Dim control = _program.OnUi(main, Function() AllControls(CType(main.windowContainer.GetWindowObject("O14001"), Control)).OfType(Of ObjectInspectionV2Ctrl).First)
        Assert.Equal(14001, CInt(control.Inspection.Id))
        Assert.Equal("014001", _program.OnUi(main, Function() control.txtInspection.Text))
    End Sub

    ''' <summary>The inspection reports of the list's rows, one PDF file each, in a chosen folder.</summary>
    <Fact>
    Public Sub ExportsTheReportsOfTheListToPdf()
        Dim main = _program.MainWindow()
        Dim list = OpenInspectionsList(main)
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath, "inspecties14")
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        IO.Directory.CreateDirectory(folder)
        ClickTool(main, list.UltraToolbarsManager1, "InspectionToPDF")
        AnswerDialog(folder)
        Dim rows = _program.OnUi(main, Function() list.UltraGrid1.Rows.Count)
        Assert.StartsWith(String.Format("Er zijn {0} inspecties geëxporteerd", rows), CloseProgress(main))
        Assert.Equal(rows, IO.Directory.GetFiles(folder).Length)
        Assert.StartsWith("%PDF", IO.File.ReadAllText(IO.Path.Combine(folder, "Inspectie 014001.PDF")))
    End Sub

    ''' <summary>The inspection analysis: empty at first, filtered on the object kind and refreshed; a double-click opens the object.</summary>
    <Fact>
    Public Sub AnalysesInspectionsByObjectKind()
        Dim main = _program.MainWindow()
        Dim list = _program.OnUi(main, Function()
                                           GetType(FormMain).GetMethod("openList", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, {-1})
                                           Return CType(main.windowContainer.GetWindowObject("L-1"), ListBRLDetailsCtrl)
                                       End Function)
        Assert.Equal(0, _program.OnUi(main, Function() list.UltraGrid1.Rows.Count))
        _program.OnUi(main, Sub() list.tvwFields.Nodes("Filters").Nodes("TAB002").Nodes("TAB033.FLD006_14001").CheckedState = CheckState.Checked)
        ClickTool(main, list.UltraToolbarsManager1, "Refresh")
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
        WaitUntil(Function() _program.OnUi(main, Function()
                                                     row = list.UltraGrid1.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).FirstOrDefault(Function(r) CInt(r.Cells("ID").Value) = 14001)
                                                     Return row IsNot Nothing
                                                 End Function))
        Assert.Equal("I14-1|Schakelkast", _program.OnUi(main, Function() row.Cells("Object").Value.ToString & "|" & row.Cells("Component").Value.ToString))
        _program.OnUi(main, Sub()
                                list.UltraGrid1.ActiveRow = row
                                RaiseOf(list.UltraGrid1, "DoubleClickRow", New Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs(row, Infragistics.Win.UltraWinGrid.RowArea.Cell))
                            End Sub)
        Assert.True(_program.OnUi(main, Function() main.windowContainer.WindowExists("O14001")))
    End Sub

    ''' <summary>The inspection analysis filtered on the component kind, with the last two assessments of the component's
    ''' inspection lines (Conditie) and the last two conditions of its history (beoordeling), each on the list's own scale.</summary>
    <Fact>
    Public Sub AnalysesInspectionsByComponentKind()
        For Each statement In {"INSERT INTO TAB033 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLD001, FLD006, FLU060) VALUES (14005, 'I14-5', 'Analysegemaal', 1, 14001, 14001, '1')",
                               "INSERT INTO TBU004 (KEYID, FLD_ID, FLD_OM, FLU001, FLU002, FLU003, FLD_AD) VALUES (14040, '014040', 'Ronde 2023', 14005, '2023-04-01 00:00:00', '2', 1), (14041, '014041', 'Ronde 2024', 14005, '2024-04-01 00:00:00', '2', 1)",
                               "INSERT INTO TAB034 (KEYID, FLD001, FLU004) VALUES (14005, 14005, 14002), (14006, 14005, 14001)",
                               "INSERT INTO TBU005 (KEYID, FLU001, FLU002, FLU004) VALUES (14040, 14005, '2', 14040), (14041, 14006, '1', 14040), (14042, 14005, '4', 14041), (14043, 14006, '1', 14041)",
                               "INSERT INTO TBU034 (FLU001, FLU002, FLU003, FLU004) VALUES (14005, '2023-04-01 00:00:00', 14001, 14040), (14005, '2024-04-01 00:00:00', 14002, 14041)"}
            Assert.True(_program.Data.ExecuteDB(statement, False), statement)
        Next
        Dim main = _program.MainWindow()
        Dim list = _program.OnUi(main, Function()
                                           GetType(FormMain).GetMethod("openList", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, {-1})
                                           Return CType(main.windowContainer.GetWindowObject("L-1"), ListBRLDetailsCtrl)
                                       End Function)
        _program.OnUi(main, Sub() list.tvwFields.Nodes("Filters").Nodes("Components").Nodes("TBU001.FLU003_4").CheckedState = CheckState.Checked)
        ClickTool(main, list.UltraToolbarsManager1, "Refresh")
        Dim rows As List(Of Infragistics.Win.UltraWinGrid.UltraGridRow) = Nothing
        WaitUntil(Function() _program.OnUi(main, Function()
                                                     rows = list.UltraGrid1.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).ToList
                                                     Return rows.Any(Function(r) CInt(r.Cells("ID").Value) = 14005)
                                                 End Function))
        _program.OnUi(main, Sub()
                                Assert.All(rows, Sub(r) Assert.Equal("Bouwkundig", r.Cells("ComponentType").Text))
                                Dim row = rows.Single(Function(r) CInt(r.Cells("ID").Value) = 14005)
                                Assert.Equal("Vervangen|Redelijk|Onvoldoende|Slecht", String.Join("|", {"Conditie", "Conditie -1", "Huidige beoordeling", "Vorige beoordeling"}.Select(Function(c) row.Cells(c).Text)))
                            End Sub)
    End Sub

    ''' <summary>Inspections in version 2: a header field and a condition saved at once, new, switch, copy and close.</summary>
    <Fact>
    Public Sub WorksOnInspectionsInVersion2()
        Dim main = _program.MainWindow()
        Galderia.SAM.Win.WinApp.Main.SAMConfig.Version = 2
        Try
            Dim control = _program.OnUi(main, Function()
                                                  main.OpenObject("14003")
                                                  Dim form = AllControls(main).OfType(Of ObjectFormCiviel).First(Function(f) f.Visible)
                                                  ProgramFixture.Find(Of Infragistics.Win.UltraWinTabControl.UltraTabStripControl)(form, "MainTabStrip").Tabs("Inspection").Selected = True
                                                  Return AllControls(form).OfType(Of ObjectInspectionCivielCtrl).First
                                              End Function)
            Assert.Equal("014020", _program.OnUi(main, Function() control.txtInspection.Text))
            _program.OnUi(main, Sub()
                                    control.txtDescription.Value = "Civiele schouw"
                                    Leave(control.txtDescription)
                                    control.UltraExplorerBar1.Groups.Cast(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup).First(Function(g) g.Text = "Dak en gevel").Expanded = True
                                    AllControls(control.UltraExplorerBar1).OfType(Of Infragistics.Win.UltraWinEditors.UltraComboEditor).First(Function(c) c.Name.StartsWith("Combo")).Value = 14002
                                End Sub)
            Assert.Equal("Civiele schouw", Value("SELECT FLD_OM FROM TBU004 WHERE KEYID = 14020"))
            Assert.Equal("14002", Value("SELECT FLU005 FROM TBU005 WHERE FLU004 = 14020"))
            _program.OnUi(main, Sub() control.btnNew.PerformClick())
            Dim added = Value("SELECT MAX(KEYID) FROM TBU004 WHERE FLU001 = 14003")
            Assert.Equal(Value("SELECT FLD_ID FROM TBU004 WHERE KEYID = " & added), _program.OnUi(main, Function() control.txtInspection.Text))
            _program.OnUi(main, Sub() control.cmbInspection.Value = 14020)
            Assert.Equal("014020", _program.OnUi(main, Function() control.txtInspection.Text))
            _program.OnUi(main, Sub() control.btnCopy.PerformClick())
            Dim copy = Value("SELECT MAX(KEYID) FROM TBU004 WHERE FLU001 = 14003")
            Assert.Equal("Civiele schouw|1", Value("SELECT FLD_OM || '|' || FLU003 FROM TBU004 WHERE KEYID = " & copy))
            _program.Press(main, Sub() control.btnCloseInspection.PerformClick())
            Assert.Contains("kan deze NIET meer gewijzigd worden", _program.AnswerMessage())
            WaitUntil(Function() Value("SELECT FLU003 FROM TBU004 WHERE KEYID = " & copy) = "2")
        Finally
            Galderia.SAM.Win.WinApp.Main.SAMConfig.Version = 1
        End Try
    End Sub

    ''' <summary>Runs the work in version 2 on inspection 14020 of object 14003, opened in the object's window; version 1 again after.</summary>
    Private Sub OnVersion2Inspection(ByVal work As Action(Of FormMain, ObjectInspectionCivielCtrl))
        Dim main = _program.MainWindow()
        Galderia.SAM.Win.WinApp.Main.SAMConfig.Version = 2
        Try
            work(main, _program.OnUi(main, Function()
                                               main.OpenObject("14003", 0, 14020)
                                               Return AllControls(CType(main.windowContainer.GetWindowObject("O14003"), Control)).OfType(Of ObjectInspectionCivielCtrl).First
                                           End Function))
        Finally
            Galderia.SAM.Win.WinApp.Main.SAMConfig.Version = 1
        End Try
    End Sub

    ''' <summary>A work order from a finding of a version 2 inspection, its description, and a photo with it.</summary>
    <Fact>
    Public Sub AddsAWorkOrderWithAPhotoToAFinding()
        OnVersion2Inspection(
            Sub(main, control)
                Dim tagged = Function(name As String) AllControls(control.UltraExplorerBar1).OfType(Of Infragistics.Win.Misc.UltraButton).First(Function(b) b.Tag IsNot Nothing AndAlso b.Tag.GetType.Name = name)
                _program.OnUi(main, Sub()
                                        control.UltraExplorerBar1.Groups.Cast(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup).First(Function(g) g.Text = "Dak en gevel").Expanded = True
                                        tagged("AddWOTag").PerformClick()
                                    End Sub)
                Dim order = Value("SELECT MAX(KEYID) FROM TAB050 WHERE FLU001 = 14020 AND FLD089 = '14003'")
                Assert.Equal("Inspectiebeschrijving|14003|3", Value("SELECT FLD_OM || '|' || FLD006 || '|' || FLD050 FROM TAB050 WHERE KEYID = " & order))
                _program.OnUi(main, Sub()
                                        Dim description = AllControls(control.UltraExplorerBar1).OfType(Of Infragistics.Win.UltraWinEditors.UltraTextEditor).First(Function(t) t.Tag IsNot Nothing AndAlso t.Tag.GetType.Name = "TableFieldTag" AndAlso Equals(t.Value, "Inspectiebeschrijving"))
                                        description.Value = "Dakgoot vervangen"
                                        Leave(description)
                                    End Sub)
                Assert.Equal("Dakgoot vervangen", Value("SELECT FLD_OM FROM TAB050 WHERE KEYID = " & order))
                Dim photo = IO.Path.Combine(IO.Path.GetTempPath, "dakgoot14.jpg")
                Using picture As New Drawing.Bitmap(40, 30)
                    picture.Save(photo, Drawing.Imaging.ImageFormat.Jpeg)
                End Using
                Dim add = _program.OnUi(main, Function() tagged("AddPicture2WOTag"))
                _program.Press(main, Sub() add.PerformClick())
                AnswerDialog(photo)
                WaitUntil(Function() Value("SELECT COUNT(*) FROM TBU013 WHERE FLU007 = " & order) = "1")
                WaitUntil(Function() Not _program.OnUi(main, Function() add.Visible))
                ' A second work order lies below the first, past the group's first 82 pixels, and takes an edit.
                _program.OnUi(main, Sub() tagged("AddWOTag").PerformClick())
                Dim second = Value("SELECT MAX(KEYID) FROM TAB050 WHERE FLU001 = 14020 AND FLD089 = '14003'")
                _program.OnUi(main, Sub()
                                        Dim container = control.UltraExplorerBar1.Groups.Cast(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup).First(Function(g) g.Text = "Dak en gevel").Container
                                        Dim description = AllControls(container).OfType(Of Infragistics.Win.UltraWinEditors.UltraTextEditor).First(Function(t) t.Tag IsNot Nothing AndAlso t.Tag.GetType.Name = "TableFieldTag" AndAlso Equals(t.Value, "Inspectiebeschrijving"))
                                        Assert.True(container.RectangleToScreen(container.ClientRectangle).Contains(description.Parent.RectangleToScreen(description.Bounds)))
                                        description.Value = "Hemelwaterafvoer vervangen"
                                        Leave(description)
                                    End Sub)
                Assert.Equal("Hemelwaterafvoer vervangen", Value("SELECT FLD_OM FROM TAB050 WHERE KEYID = " & second))
            End Sub)
    End Sub

    ''' <summary>In version 2 the inspection's description added to the standard descriptions.</summary>
    <Fact>
    Public Sub AddsAStandardDescriptionInVersion2()
        OnVersion2Inspection(
            Sub(main, control)
                _program.OnUi(main, Sub()
                                        control.txtDescription.Text = "Civiele jaarschouw 14"
                                        control.cmdAddDesc.PerformClick()
                                    End Sub)
                Assert.Equal("2", Value("SELECT FLU001 FROM TBU017 WHERE FLD_OM = 'Civiele jaarschouw 14'"))
                Assert.Contains("Civiele jaarschouw 14", _program.OnUi(main, Function() CType(control.txtDescription.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r("FLD_OM").ToString).ToList))
            End Sub)
    End Sub

    ''' <summary>In version 2 a new person added from the inspection, stored and chosen as inspector.</summary>
    <Fact>
    Public Sub AddsPersonnelInVersion2()
        OnVersion2Inspection(
            Sub(main, control)
                _program.Press(main, Sub() control.cmdAddPersonel.PerformClick())
                Dim dialog = _program.WaitFor(Of ShowSubRecord)()
                _program.OnUi(dialog, Sub()
                                          dialog.txtDescription.Value = "Piet Schouwer 14"
                                          dialog.Ok.PerformClick()
                                      End Sub)
                Assert.Equal("Piet Schouwer 14", Value("SELECT FLD012 FROM TAB031 WHERE FLD_OM = 'Piet Schouwer 14'"))
                WaitUntil(Function() _program.OnUi(main, Function() CType(control.txtInspectedBy.DataSource, DataTable).Select("FLD_OM = 'Piet Schouwer 14'").Length = 1))
                _program.OnUi(main, Sub()
                                        control.txtInspectedBy.Value = "Piet Schouwer 14"
                                        Leave(control.txtInspectedBy)
                                    End Sub)
                Assert.Equal("Piet Schouwer 14", Value("SELECT FLU004 FROM TBU004 WHERE KEYID = 14020"))
            End Sub)
    End Sub

    ''' <summary>In version 2 a document added to the inspection becomes its report, opens from its button and is deleted.</summary>
    <Fact>
    Public Sub AddsOpensAndDeletesAVersion2InspectionDocument()
        OnVersion2Inspection(
            Sub(main, control)
                Dim file = IO.Path.Combine(IO.Path.GetTempPath, "schouw14.txt")
                IO.File.WriteAllText(file, "Schouwrapport civiel")
                _program.Press(main, Sub() control.btnAddDocument.PerformClick())
                AnswerDialog(file)
                WaitUntil(Function() Value("SELECT COUNT(*) FROM TBU013 WHERE FLU006 = 14020 AND FLU002 = '2'") = "1")
                Dim documentId = Value("SELECT FLU001 FROM TBU013 WHERE FLU006 = 14020 AND FLU002 = '2'")
                WaitUntil(Function() _program.OnUi(main, Function() control.btnReport.Visible AndAlso CStr(control.btnReport.Tag) = documentId))
                _program.OnUi(main, Sub() control.btnReport.PerformClick())
                Assert.True(_program.OnUi(main, Function() main.windowContainer.WindowExists("F" & documentId)))
                Assert.Equal("Schouwrapport civiel", IO.File.ReadAllText(IO.Path.Combine(IO.Path.GetTempPath, documentId & "_schouw14.txt")))
                _program.OnUi(main, Sub() main.windowContainer.ShowWindow("O14003"))
                Dim menu = control.btnReport.ContextMenu
                GetType(ContextMenu).GetField("src_control", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(menu, control.btnReport)
                _program.Press(main, Sub() menu.MenuItems(0).PerformClick())
                Assert.Contains("Weet u zeker", _program.AnswerMessage())
                WaitUntil(Function() Value("SELECT COUNT(*) FROM TBU013 WHERE FLU006 = 14020") = "0")
                Assert.False(_program.OnUi(main, Function() control.btnReport.Visible))
            End Sub)
    End Sub

    ''' <summary>The version 2 inspection report saved as PDF, with the inspection and its object in it.
    ''' Version 2 keeps its PDF button hidden, so the button is clicked as it clicks itself.</summary>
    <Fact>
    Public Sub SavesTheVersion2InspectionReportAsPdf()
        OnVersion2Inspection(
            Sub(main, control)
                Dim file = IO.Path.Combine(IO.Path.GetTempPath, "inspectie14020.pdf")
                IO.File.Delete(file)
                _program.Press(main, Sub() GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control.btnToPDF, {EventArgs.Empty}))
                AnswerDialog(file)
                WaitUntil(Function() IO.File.Exists(file) AndAlso _program.OnUi(main, Function() main.windowContainer.UltraTabControl1.SelectedTab.Key.StartsWith("F")))
                Dim text = Process.Start(New ProcessStartInfo("pdftotext", """" & file & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd
                Assert.Contains("Inspectierapport: 014020", text)
                Assert.Contains("Civiel gemaal", text)
            End Sub)
    End Sub

End Class
