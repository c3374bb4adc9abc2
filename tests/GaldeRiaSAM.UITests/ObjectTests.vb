Imports Galderia.SAM.Win.WinApp
Imports Infragistics.Win.UltraWinTabControl

''' <summary>The passport of an object (Version 1 ObjectForm, Version 2 ObjectFormCiviel).</summary>
<Collection("Programma")>
Public Class ObjectTests
    Implements IClassFixture(Of ProgramFixture), IDisposable

    Private ReadOnly _program As ProgramFixture
    Private Shared _seeded As Boolean
    Private ReadOnly _dialogs As New List(Of Form)

    Public Sub New(ByVal program As ProgramFixture)
        _program = program
        If _seeded Then Exit Sub
        ' Keys 13001 and up are this class's own: kinds, types, places, objects, two pumps, component
        ' types with their field layout, components, values, conditions and postcodes.
        For Each statement In {
            "INSERT INTO TAB002 (KEYID, FLD_ID, FLD_OM, FLD_AD) VALUES (13001, 'GEM', 'Gemaal', 1)",
            "INSERT INTO TAB002 (KEYID, FLD_ID, FLD_OM, FLD_AD) VALUES (13002, 'PUT', 'Put', 1)",
            "INSERT INTO TAB035 (KEYID, FLD_ID, FLD_OM, FLD_AD) VALUES (13001, 'RG', 'Rioolgemaal', 1)",
            "INSERT INTO TAB023 (KEYID, FLD_ID, FLD_OM, FLD_AD) VALUES (13001, 'TST', 'Teststad', 1)",
            "INSERT INTO TAB009 (KEYID, FLD_ID, FLD_OM, FLD_AD) VALUES (13001, 'CEN', 'Centrum', 1)",
            "INSERT INTO TAB008 (KEYID, FLD_ID, FLD_OM, FLD_AD) VALUES (13001, 'DRP', 'Dorpsstraat', 1)",
            "INSERT INTO TAB033 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLD001, FLD003, FLD005, FLD006, FLU001, FLU003, FLU004, FLU006, FLU060) VALUES (13001, 'I13-01', 'Gemaal Dorpsstraat', 1, 13001, 13001, 13001, 13001, '7', '52,1', '5,1', '1234AB', '1')",
            "INSERT INTO TAB033 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLD001, FLD005, FLD006, FLU060) VALUES (13002, 'I13-02', 'Put Kerkpad', 1, 13001, 13001, 13002, '1')",
            "INSERT INTO TAB017 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLD019) VALUES (13001, 'P1', 'Pomp 1', 1, 13001)",
            "INSERT INTO TAB017 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLD019) VALUES (13002, 'P2', 'Pomp 2', 1, 13001)",
            "INSERT INTO TBU026 (KEYID, FLD_OM, FLD_AD) VALUES (13001, 'Werktuigbouw', 1)",
            "INSERT INTO TBU001 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLU003, FLU004, FLU006, FLU008, FLU012) VALUES (13001, 'SK1', 'Schakelkast', 1, 'Elektra', '1', '2', 'Schakelkast', 13001)",
            "INSERT INTO TBU001 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLU003, FLU006, FLU008) VALUES (13002, 'PP1', 'Pompmotor', 1, '1', '2', 'Pompmotor')",
            "INSERT INTO TBU008 (KEYID, FLD_OM, FLD_AD) VALUES (13001, 'Merk', 1)",
            "INSERT INTO TBU008 (KEYID, FLD_OM, FLD_AD) VALUES (13002, 'Vermogen', 1)",
            "INSERT INTO TBU009 (KEYID, FLD_OM, FLD_AD, FLU001) VALUES (13001, 'ABB', 1, 13001)",
            "INSERT INTO TBU009 (KEYID, FLD_OM, FLD_AD, FLU001) VALUES (13002, 'Siemens', 1, 13001)",
            "INSERT INTO TBU010 (FLD_OM, FLD_AD, FLU001, FLU002, FLU004, FLU005) VALUES ('Merk', 1, 13001, 13001, '1', '1')",
            "INSERT INTO TBU010 (FLD_OM, FLD_AD, FLU001, FLU002, FLU004, FLU005) VALUES ('Vermogen', 1, 13001, 13002, '2', '2')",
            "INSERT INTO TBU010 (FLD_OM, FLD_AD, FLU001, FLU002, FLU004, FLU005) VALUES ('Vermogen', 1, 13002, 13002, '2', '1')",
            "INSERT INTO TAB034 (KEYID, FLD_AD, FLD001, FLU004) VALUES (13001, 1, 13001, 13001)",
            "INSERT INTO TAB034 (KEYID, FLD_AD, FLD001, FLD009, FLU001, FLU004) VALUES (13002, 1, 13001, 13001, 'Pomp 1', 13002)",
            "INSERT INTO TAB034 (KEYID, FLD_AD, FLD001, FLD009, FLU001, FLU004) VALUES (13003, 1, 13001, 13002, 'Pomp 2', 13002)",
            "INSERT INTO TAB033 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLD001, FLD005, FLD006, FLU060) VALUES (13003, 'I13-04', 'Oude put', 1, 13001, 13001, 13002, '1')",
            "INSERT INTO TAB033 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLD001, FLD005, FLD006, FLU060) VALUES (13005, 'I13-07', 'Put Molenweg', 1, 13001, 13001, 13002, '1')",
            "INSERT INTO TBU036 (KEYID, FLD_OM, FLD_AD, FLU001, FLU002) VALUES (13001, 'Loost op', 1, 'Gemaal', 'Ontvangende put')",
            "INSERT INTO TBU007 (KEYID, FLD_AD, FLU001, FLU002, FLU003) VALUES (13001, 1, 13001, 13001, 13001)",
            "INSERT INTO TBU007 (KEYID, FLD_AD, FLU001, FLU002, FLU004) VALUES (13002, 1, 13002, 13002, '15 kW')",
            "INSERT INTO TAB052 (KEYID, FLD_ID, FLD_OM, FLD_AD) VALUES (13001, '1', 'Goed', 1)",
            "INSERT INTO TAB052 (KEYID, FLD_ID, FLD_OM, FLD_AD) VALUES (13002, '3', 'Matig', 1)",
            "INSERT INTO TBU019 (FLU001, FLU004, FLU005, FLU007, FLU008) VALUES ('1234AB', 'Dorpsstraat', 'Teststad', '52,2', '5,2')",
            "INSERT INTO TBU019 (FLU001, FLU004, FLU005, FLU007, FLU008) VALUES ('9999ZZ', 'Nieuwe Weg', 'Nieuwdorp', '53,1', '6,1')",
            "INSERT INTO Authorizations (Admin, UserRole, [Application], [Form], Granted, Denied) SELECT 1, 2, 1, f, 8191, 0 FROM (SELECT 'FRA008' AS f UNION SELECT 'FRA009' UNION SELECT 'FRA023' UNION SELECT 'FRA034')",
            "INSERT INTO TAB033 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLD001, FLD005, FLD006, FLU060) VALUES (13004, 'I13-06', 'Gemaal Lange Rij', 1, 13001, 13001, 13001, '1')",
            "INSERT INTO TAB034 (KEYID, FLD_AD, FLD001, FLU004) VALUES (13004, 1, 13004, 13001), (13005, 1, 13004, 13001), (13006, 1, 13004, 13001), (13007, 1, 13004, 13001)",
            "INSERT INTO TAB028 (KEYID, FLD_OM, FLD_AD, FLD004, FLD035) VALUES (13001, 'Filter reinigen', 1, 13001, 'PP'), (13002, 'Motor smeren', 1, 13001, 'PP')"}
            Assert.True(_program.Data.ExecuteDB(statement, False), statement)
        Next
        _seeded = True
    End Sub

    ''' <summary>Closes the passports, maps and documents the test opened; the main window stays.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dim main = _program.MainWindow()
        _program.OnUi(main, Sub()
                                If main.windowContainer Is Nothing Then Exit Sub
                                For Each prefix In {"O", "D", "F", "GIS"}
                                    main.windowContainer.CloseWindows(prefix)
                                Next
                                ' The program leaves its dialogs to the garbage collector; closed for good here, they are
                                ' not finalized when the test run ends.
                                For Each dialog In _dialogs.Where(Function(d) Not d.IsDisposed)
                                    dialog.Dispose()
                                Next
                            End Sub)
    End Sub

    ''' <summary>The dialog the program opens, kept to be closed for good after the test.</summary>
    Private Function OpenedDialog(Of T As Form)() As T
        Dim found = _program.WaitFor(Of T)()
        _dialogs.Add(found)
        Return found
    End Function

    ''' <summary>The first control of a type within a screen, also where it was made in code.</summary>
    Private Shared Function Part(Of T As Control)(ByVal screen As Control, Optional ByVal match As Func(Of T, Boolean) = Nothing) As T
        For Each c As Control In screen.Controls
            If TypeOf c Is T AndAlso (match Is Nothing OrElse match(CType(c, T))) Then Return CType(c, T)
            Dim found = Part(Of T)(c, match)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>Opens the object's passport afresh, as the navigator does, and gives its screen.</summary>
    Private Function OpenPassport(ByVal main As FormMain, ByVal key As String) As ObjectForm
        _program.OnUi(main, Sub()
                                If main.windowContainer IsNot Nothing AndAlso main.windowContainer.WindowExists("O" & key) Then main.CloseObjectWindow(key)
                                main.OpenObject(key)
                            End Sub)
        Return _program.OnUi(main, Function() Part(Of ObjectForm)(main.windowContainer, Function(f) f.Visible))
    End Function

    ''' <summary>The user leaves a field: its Validating and Validated handlers run.</summary>
    Private Shared Sub Leave(ByVal field As Control)
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        GetType(Control).GetMethod("OnValidating", flags).Invoke(field, {New ComponentModel.CancelEventArgs})
        GetType(Control).GetMethod("OnValidated", flags).Invoke(field, {EventArgs.Empty})
    End Sub

    ''' <summary>What the screen shows once its work on the program's thread is done (a dialog loads, or its caller
    ''' goes on after it closes).</summary>
    Private Function Soon(Of T As Class)(ByVal screen As Control, ByVal look As Func(Of T)) As T
        For i = 1 To 100
            Dim found = _program.OnUi(screen, look)
            If found IsNot Nothing Then Return found
            Threading.Thread.Sleep(100)
        Next
        Return Nothing
    End Function

    ''' <summary>A value from the database, once it is there (a dialog's work may still be finishing).</summary>
    Private Function Field(ByVal sql As String, Optional ByVal expected As String = Nothing) As String
        Dim row As DataRow = Nothing
        Dim until = Date.Now.AddSeconds(10)
        Do
            If _program.Data.GetDataDB(row, sql, "X", "") AndAlso (expected Is Nothing OrElse row(0).ToString = expected) Then Return row(0).ToString
            Threading.Thread.Sleep(100)
        Loop While Date.Now < until
        Return If(row Is Nothing, Nothing, row(0).ToString)
    End Function

    ''' <summary>Whether a field lies wholly within the visible part of a container, and of every panel between.</summary>
    Private Shared Function Reachable(ByVal field As Control, ByVal container As Control) As Boolean
        Dim area = field.Parent.RectangleToScreen(field.Bounds)
        Dim c = field.Parent
        Do
            If Not c.RectangleToScreen(c.ClientRectangle).Contains(area) Then Return False
            If c Is container Then Return True
            c = c.Parent
        Loop
    End Function

    <Fact>
    Public Sub OpensAPassportWithItsTabsFieldsAndPumps()
        Dim main = _program.MainWindow()
        Dim form = OpenPassport(main, "13001")
        Dim details = form.ObjectDetailsCtrl1
        _program.OnUi(main, Sub()
                                Assert.Equal("Gemaal: I13-01 - Gemaal Dorpsstraat", form.GetTitle)
                                Assert.Equal("I13-01", details.txtKey.Text)
                                Assert.Equal("Teststad", details.cmbGemeente.Text)
                                Assert.Equal("Dorpsstraat", details.cmbStraat.Text)
                                ' Rights FRU005 and FRA057 show Inspection and Actions; FRA028 (OHP) is not granted.
                                Assert.True(form.MainTabStrip.Tabs("Inspection").Visible)
                                Assert.True(form.MainTabStrip.Tabs("Actions").Visible)
                                Assert.False(form.MainTabStrip.Tabs("OHP").Visible)
                                Assert.Equal({"Pomp 1", "Pomp 2"}, details.ebPassPort.Groups("Pumps").Container.Controls.OfType(Of Infragistics.Win.Misc.UltraButton).Select(Function(b) b.Text).Take(2).ToArray)
                            End Sub)
    End Sub

    <Fact>
    Public Sub AddsANewObjectFromTheNavigatorButton()
        Dim main = _program.MainWindow()
        _program.OnUi(main, Sub() main.btnNew.PerformClick())
        Dim form = _program.OnUi(main, Function() Part(Of ObjectForm)(main.windowContainer, Function(f) f.Visible AndAlso f.GetTitle = "Voorziening toevoegen"))
        Dim details = form.ObjectDetailsCtrl1
        _program.OnUi(main, Sub()
                                Assert.True(details.IsAddMode)
                                details.txtKey.Text = "I13-03"
                                details.txtDescription.Text = "Gemaal Nieuwbouw"
                                details.cmbObjectType.Value = 13001
                                details.cmbObjectSoort.Value = 13001
                                details.cmbGemeente.Value = 13001
                                details.txtHuisnr.Text = "12"
                                details.btnSave.PerformClick()
                            End Sub)
        Dim key = Field("SELECT KEYID FROM TAB033 WHERE FLD_ID = 'I13-03'")
        Assert.Equal("Gemaal Nieuwbouw|13001|12|1", Field("SELECT FLD_OM || '|' || FLD006 || '|' || FLU001 || '|' || FLU060 FROM TAB033 WHERE KEYID = " & key))
        _program.OnUi(main, Sub()
                                Assert.False(details.IsAddMode)
                                Assert.Equal("Gemaal: I13-03 - Gemaal Nieuwbouw", form.GetTitle)
                                Assert.True(details.btnAddRelation.Enabled)
                            End Sub)
        ' Relatie toevoegen works on the saved object at once; the dialog's list of objects comes from the program's
        ' cache, which an earlier test may have filled before the object was there (it expires after CacheTime).
        _program.OnUi(main, Sub() Galderia.SAM.Win.WinApp.Main.Cache.ClearWithTag("TAB033"))
        _program.Press(main, Sub() details.btnAddRelation.PerformClick())
        Dim dialog = OpenedDialog(Of AddObjectRelation)()
        ' Through the main window: Mono runs Invoke of a dialog whose window is still being made on the calling thread.
        Soon(main, Function() CType(dialog.txtObject1, ComboBox).DataSource)
        _program.OnUi(main, Sub()
                                dialog.txtRelationType.Value = 13001
                                dialog.txtObject2.Value = 13002
                                dialog.Ok.PerformClick()
                            End Sub)
        Assert.Equal("1", Field("SELECT COUNT(*) FROM TBU037 WHERE FLU001 = " & key & " AND FLU002 = 13002", "1"))
    End Sub

    ''' <summary>Worked on the display as its user does: F4, Down and Enter in the empty kind take its first row; a kind
    ''' picked from its list with the mouse, then typing and clicking go on; the kind picked again with F4, Up and Enter, a type
    ''' with the mouse; the place typed after F4 and Escape; all saved.</summary>
    <Fact>
    Public Sub PicksFromTheListsWithTheMouseAndTheKeys()
        Dim main = _program.MainWindow()
        _program.OnUi(main, Sub() main.btnNew.PerformClick())
        Dim details = _program.OnUi(main, Function() Part(Of ObjectForm)(main.windowContainer, Function(f) f.Visible AndAlso f.GetTitle = "Voorziening toevoegen")).ObjectDetailsCtrl1
        _program.ClickOn(details.cmbObjectSoort, 5, 5)
        _program.User("key", "--delay", "300", "F4", "Down", "Return")
        Assert.Equal("Gemaal", _program.OnUi(main, Function() details.cmbObjectSoort.Text))
        PickWithTheMouse(details.cmbObjectSoort, "Put")
        _program.ClickOn(details.txtDescription, 5, 5)
        _program.User("type", "Gemaal Muisweg")
        _program.ClickOn(details.cmbObjectSoort, 5, 5)
        _program.User("key", "--delay", "300", "F4", "Up", "Return")
        PickWithTheMouse(details.cmbObjectType, "Rioolgemaal")
        _program.ClickOn(details.cmbGemeente, 5, 5)
        _program.User("key", "--delay", "300", "F4", "Escape")
        _program.User("type", "Teststad")
        _program.ClickOn(details.txtKey, 5, 5)
        _program.User("type", "I13-08")
        _program.OnUi(main, Sub() details.btnSave.PerformClick())
        Assert.Equal("Gemaal Muisweg|13001|13001", Field("SELECT FLD_OM || '|' || FLD006 || '|' || FLD001 FROM TAB033 WHERE FLD_ID = 'I13-08'"))
    End Sub

    ''' <summary>Opens a combo's list with F4 and clicks the row with that text.</summary>
    Private Sub PickWithTheMouse(ByVal combo As Infragistics.Win.UltraWinGrid.UltraCombo, ByVal text As String)
        _program.ClickOn(combo, 5, 5)
        _program.User("key", "F4")
        Dim list = CType(combo.GetType.GetField("_list", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(combo), DataGridView)
        Dim cell = _program.OnUi(combo, Function()
                                            Dim found = list.Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)).First(Function(c) Equals(c.Value, text))
                                            Return list.GetCellDisplayRectangle(found.ColumnIndex, found.RowIndex, False)
                                        End Function)
        _program.ClickOn(list, cell.X + 5, cell.Y + cell.Height \ 2)
    End Sub

    <Fact>
    Public Sub EditsTheMainFieldsEachSavedAtOnce()
        Dim main = _program.MainWindow()
        Dim details = OpenPassport(main, "13001").ObjectDetailsCtrl1
        _program.OnUi(main, Sub()
                                details.btnEditStart.PerformClick()
                                details.txtDescription.Text = "Gemaal Dorpsstraat Noord"
                                Leave(details.txtDescription)
                                details.cmbWijk.Value = 13001
                            End Sub)
        Assert.Equal("Gemaal Dorpsstraat Noord|13001", Field("SELECT FLD_OM || '|' || FLD002 FROM TAB033 WHERE KEYID = 13001"))
        _program.OnUi(main, Sub()
                                details.btnEditFinish.PerformClick()
                                Assert.False(details.IsEditMode)
                                Assert.True(details.txtDescription.ReadOnly)
                            End Sub)
    End Sub

    ''' <summary>A known postcode fills street, city and position; an unknown one changes nothing else; one whose
    ''' street and city are not in the lists yet asks to add them (CheckPostcode).</summary>
    <Fact>
    Public Sub PostcodeFillsTheAddressOrAsksToAddStreetAndCity()
        Dim main = _program.MainWindow()
        Dim details = OpenPassport(main, "13002").ObjectDetailsCtrl1
        _program.OnUi(main, Sub()
                                details.btnEditStart.PerformClick()
                                details.txtPostcode.Text = "1234 ab"
                                Leave(details.txtPostcode)
                                Assert.Equal("Dorpsstraat", details.cmbStraat.Text)
                            End Sub)
        Assert.Equal("1234 ab|13001|13001|52,2|5,2", Field("SELECT FLU006 || '|' || FLD003 || '|' || FLD001 || '|' || FLU003 || '|' || FLU004 FROM TAB033 WHERE KEYID = 13002"))
        _program.OnUi(main, Sub()
                                details.txtPostcode.Text = "0000XX"
                                Leave(details.txtPostcode)
                            End Sub)
        Assert.Equal("0000XX|13001", Field("SELECT FLU006 || '|' || FLD003 FROM TAB033 WHERE KEYID = 13002"))
        _program.Press(main, Sub()
                                 details.txtPostcode.Text = "9999ZZ"
                                 Leave(details.txtPostcode)
                             End Sub)
        Dim check = OpenedDialog(Of CheckPostcode)()
        _program.OnUi(check, Sub() CType(check.AcceptButton, Button).PerformClick())
        Dim street = Field("SELECT KEYID FROM TAB008 WHERE FLD_OM = 'Nieuwe Weg'")
        Dim city = Field("SELECT KEYID FROM TAB023 WHERE FLD_OM = 'Nieuwdorp'")
        Assert.Equal(street & "|" & city, Field("SELECT FLD003 || '|' || FLD001 FROM TAB033 WHERE KEYID = 13002", street & "|" & city))
        _program.OnUi(main, Sub()
                                Assert.Equal("Nieuwdorp", details.cmbGemeente.Text)
                                details.btnEditFinish.PerformClick()
                            End Sub)
    End Sub

    ''' <summary>A street is added from the passport (ShowSubRecord); an existing code is refused first.</summary>
    <Fact>
    Public Sub AddsAStreetWhileEditing()
        Dim main = _program.MainWindow()
        Dim details = OpenPassport(main, "13002").ObjectDetailsCtrl1
        _program.OnUi(main, Sub()
                                details.ebPassPort.Groups(1).Expanded = True
                                details.btnEditStart.PerformClick()
                            End Sub)
        _program.Press(main, Sub() details.btnAddStraat.PerformClick())
        Dim dialog = OpenedDialog(Of ShowSubRecord)()
        _program.OnUi(dialog, Sub()
                                  Assert.Equal("Straat toevoegen", dialog.Text)
                                  dialog.txtKey.Value = "DRP"
                                  dialog.txtDescription.Value = "Kerkpad"
                              End Sub)
        _program.Press(dialog, Sub() dialog.Ok.PerformClick())
        Assert.Contains("Code bestaat al.", _program.AnswerMessage())
        _program.OnUi(dialog, Sub()
                                  dialog.txtKey.Value = "KRK"
                                  dialog.Ok.PerformClick()
                              End Sub)
        Dim street = Field("SELECT KEYID FROM TAB008 WHERE FLD_ID = 'KRK' AND FLD_OM = 'Kerkpad'")
        Assert.Equal(street, Field("SELECT FLD003 FROM TAB033 WHERE KEYID = 13002", street))
        _program.OnUi(main, Sub()
                                Assert.Equal("Kerkpad", details.cmbStraat.Text)
                                details.btnEditFinish.PerformClick()
                            End Sub)
    End Sub

    ''' <summary>Component values in the passport (TBU007): a list value changed, a free value added.</summary>
    <Fact>
    Public Sub EditsComponentValues()
        Dim main = _program.MainWindow()
        Dim details = OpenPassport(main, "13001").ObjectDetailsCtrl1
        Dim group = _program.OnUi(main, Function() details.ebPassPort.Groups.Cast(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup).First(Function(g) g.Text.StartsWith("Elektra")))
        Dim brand As Infragistics.Win.UltraWinGrid.UltraCombo = Nothing
        Dim power As Infragistics.Win.UltraWinEditors.UltraTextEditor = Nothing
        _program.OnUi(main, Sub()
                                details.btnEditStart.PerformClick()
                                group.Expanded = True
                                brand = Part(Of Infragistics.Win.UltraWinGrid.UltraCombo)(group.Container)
                                power = Part(Of Infragistics.Win.UltraWinEditors.UltraTextEditor)(group.Container)
                                Assert.Equal("ABB", brand.Text)
                                brand.Value = 13002
                            End Sub)
        ' Without a replacement price (TAB001) for the new combination the user is told so.
        _program.Press(main, Sub() Leave(brand))
        Assert.Contains("vervangingsprijs", _program.AnswerMessage())
        Assert.Equal("13002", Field("SELECT FLU003 FROM TBU007 WHERE KEYID = 13001"))
        _program.OnUi(main, Sub()
                                power.Text = "22 kW"
                                Leave(power)
                                details.btnEditFinish.PerformClick()
                            End Sub)
        Assert.Equal("22 kW", Field("SELECT FLU004 FROM TBU007 WHERE FLU001 = 13001 AND FLU002 = 13002"))
    End Sub

    ''' <summary>The condition of a component (TAB052) and its remark, saved in TAB034.</summary>
    <Fact>
    Public Sub EditsConditionsInThePassport()
        Dim main = _program.MainWindow()
        Dim details = OpenPassport(main, "13001").ObjectDetailsCtrl1
        Dim group = _program.OnUi(main, Function() details.ebPassPort.Groups.Cast(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup).First(Function(g) g.Text = "Algehele beoordelingen"))
        _program.OnUi(main, Sub()
                                group.Expanded = True
                                details.btnEditStart.PerformClick()
                                Dim condition = Part(Of Infragistics.Win.UltraWinEditors.UltraComboEditor)(group.Container)
                                Dim remark = Part(Of Infragistics.Win.UltraWinEditors.UltraTextEditor)(group.Container)
                                Assert.Equal(2, condition.Items.Count)
                                condition.Value = 13002
                                Assert.Equal(Today, CDate(Part(Of Infragistics.Win.UltraWinEditors.UltraDateTimeEditor)(group.Container).Value))
                                remark.Text = "Deur klemt"
                                Leave(remark)
                                details.btnEditFinish.PerformClick()
                            End Sub)
        Assert.Equal("13002|Deur klemt", Field("SELECT FLU002 || '|' || FLU007 FROM TAB034 WHERE KEYID = 13001"))
    End Sub

    ''' <summary>On a passport with four components: the fourth condition row and the last component
    ''' value lie past the first 82 pixels of their groups, are shown, the last with the bar scrolled down as far as it goes, and take an edit.</summary>
    <Fact>
    Public Sub ReachesAndEditsEveryRowOfALongPassport()
        Dim main = _program.MainWindow()
        Dim details = OpenPassport(main, "13004").ObjectDetailsCtrl1
        Dim fourth = _program.OnUi(main, Function()
                                             Dim groups = details.ebPassPort.Groups.Cast(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup)
                                             Dim conditions = groups.First(Function(g) g.Text = "Algehele beoordelingen")
                                             Dim values = groups.First(Function(g) g.Text.StartsWith("Elektra"))
                                             conditions.Expanded = True
                                             values.Expanded = True
                                             details.btnEditStart.PerformClick()
                                             Dim combos = conditions.Container.Controls.OfType(Of Infragistics.Win.UltraWinEditors.UltraComboEditor).ToList
                                             Assert.Equal(4, combos.Count)
                                             Assert.True(Reachable(combos(3), conditions.Container))
                                             combos(3).Value = 13002
                                             Dim power = values.Container.Controls.OfType(Of Infragistics.Win.UltraWinEditors.UltraTextEditor).Last
                                             Assert.True(Reachable(power, values.Container))
                                             details.ebPassPort.AutoScrollPosition = New Drawing.Point(0, details.ebPassPort.VerticalScroll.Maximum)
                                             Assert.True(Reachable(power, details.ebPassPort))
                                             power.Text = "30 kW"
                                             Leave(power)
                                             details.btnEditFinish.PerformClick()
                                             Return CInt(combos(3).Tag)
                                         End Function)
        Assert.Equal("13002", Field("SELECT FLU002 FROM TAB034 WHERE KEYID = " & fourth))
        Assert.Equal("1", Field("SELECT COUNT(*) FROM TBU007 WHERE FLU001 BETWEEN 13004 AND 13007 AND FLU004 = '30 kW'"))
    End Sub

    <Fact>
    Public Sub CopiesAnObject()
        Dim main = _program.MainWindow()
        Dim details = OpenPassport(main, "13002").ObjectDetailsCtrl1
        _program.OnUi(main, Sub()
                                details.btnCopy.PerformClick()
                                Assert.True(details.IsAddMode)
                                Assert.Equal("", details.txtKey.Text)
                                details.txtKey.Text = "I13-05"
                                details.txtDescription.Text = "Put Kerkpad (kopie)"
                                details.btnSave.PerformClick()
                            End Sub)
        Assert.Equal("13002|13001|1", Field("SELECT FLD006 || '|' || FLD001 || '|' || FLU060 FROM TAB033 WHERE FLD_ID = 'I13-05' AND FLD_OM = 'Put Kerkpad (kopie)'"))
        Assert.Equal("Put Kerkpad", Field("SELECT FLD_OM FROM TAB033 WHERE KEYID = 13002"))
    End Sub

    <Fact>
    Public Sub DeletesAnObjectByMarkingIt()
        Dim main = _program.MainWindow()
        Dim details = OpenPassport(main, "13003").ObjectDetailsCtrl1
        _program.Press(main, Sub() details.btnDelete.PerformClick())
        Assert.Contains("wilt verwijderen", _program.AnswerMessage())
        Assert.Equal("2", Field("SELECT FLU060 FROM TAB033 WHERE KEYID = 13003", "2"))
        Assert.False(_program.OnUi(main, Function() main.windowContainer.WindowExists("O13003")))
        ' A removed object no longer opens.
        _program.Press(main, Sub() main.OpenObject("13003"))
        Assert.Contains("Deze voorziening is verwijderd.", _program.AnswerMessage())
    End Sub

    ''' <summary>Selecting a pump shows its groups; its values are copied to the other pump (the same pump twice
    ''' is refused first); its BRL name is renamed.</summary>
    <Fact>
    Public Sub SelectsCopiesAndRenamesPumps()
        Dim main = _program.MainWindow()
        Dim details = OpenPassport(main, "13001").ObjectDetailsCtrl1
        Dim pumps = _program.OnUi(main, Function() details.ebPassPort.Groups("Pumps").Container)
        _program.OnUi(main, Sub()
                                pumps.Controls.OfType(Of Infragistics.Win.Misc.UltraButton).First(Function(b) b.Text = "Pomp 2").PerformClick()
                                Assert.Equal(13002, CInt(details.btnPumpBRL.Tag))
                                Assert.Contains(details.ebPassPort.Groups.Cast(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup), Function(g) g.Text = "Pomp 2")
                                pumps.Controls.OfType(Of Infragistics.Win.Misc.UltraButton).First(Function(b) b.Text = "Kopieer pomp").PerformClick()
                                Dim kind = ProgramFixture.Find(Of Infragistics.Win.UltraWinEditors.UltraComboEditor)(pumps, "comboCopy")
                                Assert.True(kind.Visible)
                                kind.SelectedIndex = 0
                                ProgramFixture.Find(Of Infragistics.Win.UltraWinEditors.UltraComboEditor)(pumps, "comboFrom").Value = 13001
                                ProgramFixture.Find(Of Infragistics.Win.UltraWinEditors.UltraComboEditor)(pumps, "comboTo").Value = 13001
                            End Sub)
        Dim copy = _program.OnUi(main, Function() pumps.Controls.OfType(Of Infragistics.Win.Misc.UltraButton).First(Function(b) b.Text = "Kopieer" AndAlso b.Visible))
        Assert.True(_program.OnUi(main, Function() Reachable(copy, pumps)))
        _program.Press(main, Sub() copy.PerformClick())
        Assert.Contains("moeten verschillend zijn", _program.AnswerMessage())
        _program.OnUi(main, Sub()
                                ProgramFixture.Find(Of Infragistics.Win.UltraWinEditors.UltraComboEditor)(pumps, "comboTo").Value = 13002
                                copy.PerformClick()
                            End Sub)
        Assert.Equal("15 kW", Field("SELECT FLU004 FROM TBU007 WHERE FLU001 = 13003 AND FLU002 = 13002"))
        _program.Press(main, Sub() details.btnPumpBRL.PerformClick())
        Dim rename = OpenedDialog(Of RenameBRLPump)()
        _program.OnUi(rename, Sub()
                                  Assert.Equal("Pomp 2", rename.txtPumpName.Text)
                                  rename.txtBRLName.Value = "Hoofdpomp B"
                                  rename.Ok.PerformClick()
                              End Sub)
        Assert.Equal("Hoofdpomp B", Field("SELECT FLD016 FROM TAB017 WHERE KEYID = 13002", "Hoofdpomp B"))
    End Sub

    ''' <summary>A relation to another object is added, opened and deleted (TBU037).</summary>
    <Fact>
    Public Sub AddsOpensAndDeletesARelation()
        Dim main = _program.MainWindow()
        Dim details = OpenPassport(main, "13001").ObjectDetailsCtrl1
        _program.Press(main, Sub() details.btnAddRelation.PerformClick())
        Dim dialog = OpenedDialog(Of AddObjectRelation)()
        Soon(dialog, Function() CType(dialog.txtObject1, ComboBox).DataSource)
        _program.OnUi(dialog, Sub()
                                  Assert.Equal(13001, CInt(dialog.txtObject1.Value))
                                  dialog.txtRelationType.Value = 13001
                                  dialog.txtObject2.Value = 13002
                                  dialog.Ok.PerformClick()
                              End Sub)
        Dim relation = Field("SELECT KEYID FROM TBU037 WHERE FLU001 = 13001 AND FLU002 = 13002 AND FLU003 = 13001")
        Dim button = Soon(main, Function() Part(Of Infragistics.Win.Misc.UltraButton)(details.UltraExplorerBarContainerControl4, Function(b) b.Text = "Ontvangende put: I13-02"))
        _program.OnUi(main, Sub()
                                details.ebPassPort.Groups.Cast(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup).First(Function(g) g.Container Is details.UltraExplorerBarContainerControl4).Expanded = True
                                button.PerformClick()
                            End Sub)
        Assert.True(_program.OnUi(main, Function() main.windowContainer.WindowExists("O13002")))
        _program.OnUi(main, Sub() main.OpenObject("13001"))
        ' The context menu of the button knows the button it was opened on.
        Dim menu = _program.OnUi(main, Function() button.ContextMenu)
        GetType(ContextMenu).GetField("src_control", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(menu, button)
        Dim delete = menu.MenuItems(0)
        _program.Press(main, Sub() delete.PerformClick())
        Assert.Contains("relatie wilt verwijderen", _program.AnswerMessage().Replace("realtie", "relatie"))
        Assert.Equal("0", Field("SELECT COUNT(*) FROM TBU037 WHERE KEYID = " & relation, "0"))
        Assert.False(_program.OnUi(main, Function() button.Visible))
    End Sub

    <Fact>
    Public Sub KeepsServiceDeskNotes()
        Dim main = _program.MainWindow()
        Dim details = OpenPassport(main, "13001").ObjectDetailsCtrl1
        _program.OnUi(main, Sub()
                                details.txtNotesServiceDesk.Text = "Sleutel bij buurman"
                                Leave(details.txtNotesServiceDesk)
                                details.txtNotesServiceDesk.Text = "Sleutel bij buurman, nr. 9"
                                Leave(details.txtNotesServiceDesk)
                            End Sub)
        Assert.Equal("1|Sleutel bij buurman, nr. 9", Field("SELECT COUNT(*) || '|' || MAX(FLU002) FROM TBU045 WHERE FLU001 = 13001"))
    End Sub

    ''' <summary>While the passport is edited no other tab can be chosen; afterwards it can.</summary>
    <Fact>
    Public Sub KeepsThePassportTabWhileEditing()
        Dim main = _program.MainWindow()
        Dim form = OpenPassport(main, "13001")
        _program.OnUi(main, Sub() form.ObjectDetailsCtrl1.btnEditStart.PerformClick())
        _program.Press(main, Sub() form.MainTabStrip.Tabs("Actions").Selected = True)
        Assert.Contains("eerst worden opgeslagen", _program.AnswerMessage())
        _program.OnUi(main, Sub()
                                Assert.Equal("Main", form.MainTabStrip.SelectedTab.Key)
                                form.ObjectDetailsCtrl1.btnEditFinish.PerformClick()
                                form.MainTabStrip.Tabs("Actions").Selected = True
                                Assert.Equal("Actions", form.MainTabStrip.SelectedTab.Key)
                                form.MainTabStrip.Tabs("Main").Selected = True
                                Assert.True(form.ObjectDetailsCtrl1.Visible)
                            End Sub)
    End Sub

    ''' <summary>Answers the program's file dialog (open or save) with a file.</summary>
    Private Sub ChooseFile(ByVal path As String)
        Dim dialog As Form = Nothing
        For i = 1 To 100
            Try
                dialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.FullName.Contains("CommonDialog") AndAlso f.Visible)
                If dialog IsNot Nothing Then Exit For
            Catch ex As InvalidOperationException
            End Try
            Threading.Thread.Sleep(100)
        Next
        Assert.NotNull(dialog)
        _program.StopThumbnails(dialog)
        _program.Press(dialog, Sub()
                                   Part(Of ComboBox)(dialog, Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso c.Visible).Text = path
                                   Part(Of Button)(dialog, Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                               End Sub)
        _dialogs.Add(dialog)
    End Sub

    ''' <summary>A folder of this class's own files: the file dialogs list it quickly.</summary>
    Private Shared ReadOnly Property Folder As String
        Get
            Return IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, "i13-paspoort")).FullName
        End Get
    End Property

    Private Shared Function Jpeg(ByVal name As String, ByVal color As Drawing.Color) As String
        Dim file = IO.Path.Combine(Folder, name)
        Using picture As New Drawing.Bitmap(1600, 1200)
            Using g = Drawing.Graphics.FromImage(picture)
                g.Clear(color)
                For i = 0 To 1600 Step 7
                    g.DrawLine(New Drawing.Pen(Drawing.Color.FromArgb(i Mod 255, 90, 200 - i Mod 150)), i, 0, 1600 - i, 1200)
                Next
            End Using
            picture.Save(file, Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Return file
    End Function

    ''' <summary>Two pictures are added (JPGs are made smaller), browsed, one made the default, viewed and saved;
    ''' a file over 10 MB is refused.</summary>
    <Fact>
    Public Sub AddsBrowsesAndKeepsObjectImages()
        Dim main = _program.MainWindow()
        Dim details = OpenPassport(main, "13001").ObjectDetailsCtrl1
        Dim first = Jpeg("i13-voor.jpg", Drawing.Color.SteelBlue), second = Jpeg("i13-achter.jpg", Drawing.Color.DarkOrange)
        Dim big = IO.Path.Combine(Folder, "i13-groot.png")
        IO.File.WriteAllBytes(big, New Byte(10000000) {})
        For Each file In {first, second}
            _program.Press(main, Sub() details.btnAddImage.PerformClick())
            ChooseFile(file)
            Assert.Contains("1 bestand(en) geupload", _program.AnswerMessage())
        Next
        _program.Press(main, Sub() details.btnAddImage.PerformClick())
        ChooseFile(big)
        Assert.Contains("groter zijn dan 10MB", _program.AnswerMessage())
        Dim documents = Field("SELECT GROUP_CONCAT(TBU012.FLD_OM || ':' || TBU013.FLU002, ',') FROM TBU013 INNER JOIN TBU012 ON TBU013.FLU001 = TBU012.KEYID WHERE TBU013.FLU003 = 13001")
        ' The name is the path after its last backslash: here, where paths use slashes, the whole path.
        Assert.Equal(first & ":1," & second & ":2", documents)
        Dim firstId = CInt(Field("SELECT TBU012.KEYID FROM TBU012 WHERE FLD_OM LIKE '%i13-voor.jpg'"))
        _program.OnUi(main, Sub()
                                Assert.NotNull(details.UltraPictureBox1.Image)
                                Assert.True(details.btnNext.Visible)
                                details.btnNext.PerformClick()
                                Assert.Equal(firstId, CInt(details.UltraPictureBox1.Tag))
                                details.btnDefault.PerformClick()
                                Assert.Equal(firstId, CInt(details.UltraPictureBox1.Tag))
                                GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(details.UltraPictureBox1, {EventArgs.Empty})
                                Assert.True(main.windowContainer.WindowExists("F" & firstId))
                            End Sub)
        Assert.Equal("2", Field("SELECT TBU013.FLU002 FROM TBU013 WHERE FLU001 = " & firstId))
        Dim copy = IO.Path.Combine(Folder, "i13-kopie.jpg")
        IO.File.Delete(copy)
        _program.Press(main, Sub() details.UltraPictureBox1.ContextMenu.MenuItems(0).PerformClick())
        ChooseFile(copy)
        Assert.Equal("Image", Soon(main, Function() If(IO.File.Exists(copy), "Image", Nothing)))
        Assert.InRange(New IO.FileInfo(copy).Length, 1, 500 * 1024)
    End Sub

    ''' <summary>A document is added to a component in the passport and opened from its button.</summary>
    <Fact>
    Public Sub AddsAndOpensAComponentDocument()
        Dim main = _program.MainWindow()
        Dim details = OpenPassport(main, "13001").ObjectDetailsCtrl1
        Dim file = IO.Path.Combine(Folder, "i13-schema.pdf")
        IO.File.WriteAllText(file, "%PDF-1.4 schema")
        Dim group = _program.OnUi(main, Function() details.ebPassPort.Groups.Cast(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup).First(Function(g) g.Text.StartsWith("Elektra")))
        Dim add = _program.OnUi(main, Function()
                                          group.Expanded = True
                                          details.btnAddDocuments.PerformClick()
                                          Return Part(Of Infragistics.Win.Misc.UltraButton)(group.Container, Function(b) b.Text = "+" AndAlso b.Visible)
                                      End Function)
        _program.Press(main, Sub() add.PerformClick())
        ChooseFile(file)
        Assert.Contains("1 bestand(en) geupload", _program.AnswerMessage())
        Dim document = Field("SELECT TBU013.FLU001 FROM TBU013 INNER JOIN TBU012 ON TBU013.FLU001 = TBU012.KEYID WHERE TBU013.FLU004 = 13001 AND TBU012.FLD_OM LIKE '%i13-schema.pdf' AND TBU012.FLU001 = '5'")
        Dim open = _program.OnUi(main, Function() Part(Of Infragistics.Win.Misc.UltraButton)(group.Container, Function(b) document.Equals(b.Tag)))
        _program.OnUi(main, Sub()
                                open.PerformClick()
                                Assert.True(main.windowContainer.WindowExists("F" & document))
                                details.btnAddDocumentsFinish.PerformClick()
                                Assert.False(add.Visible)
                            End Sub)
    End Sub

    ''' <summary>The object is linked to the place clicked on the map (FormConnect2Map), then shown on the main map.</summary>
    <Fact>
    Public Sub LinksTheObjectToTheMapAndShowsIt()
        Dim main = _program.MainWindow()
        Dim details = OpenPassport(main, "13001").ObjectDetailsCtrl1
        _program.OnUi(main, Sub()
                                details.ebPassPort.Groups("Location").Expanded = True
                                details.btnEditStart.PerformClick()
                            End Sub)
        _program.Press(main, Sub() details.btnMaps.PerformClick())
        Dim pick = OpenedDialog(Of FormConnect2Map)()
        Dim map = Soon(pick, Function() Part(Of GMap.NET.WindowsForms.GMapControl)(pick))
        _program.OnUi(pick, Sub()
                                Assert.True(Reachable(pick.UltraButton1, pick))
                                GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(map, {New MouseEventArgs(MouseButtons.Left, 1, map.Width \ 2 + 40, map.Height \ 2 - 30, 0)})
                                pick.UltraButton1.PerformClick()
                                pick.Close()
                            End Sub)
        Dim stored = Field("SELECT FLU003 || '|' || FLU004 FROM TAB033 WHERE KEYID = 13001").Split("|"c)
        Dim nl = Globalization.CultureInfo.CreateSpecificCulture("nl-NL")
        Assert.InRange(Double.Parse(stored(0), nl), 52.1001, 53)
        Assert.InRange(Double.Parse(stored(1), nl), 5.1001, 6)
        _program.OnUi(main, Sub()
                                details.btnEditFinish.PerformClick()
                                details.btnViewMap.PerformClick()
                                Assert.Equal("GIS", main.windowContainer.UltraTabControl1.SelectedTab.Key)
                                Dim mainMap = Part(Of GMap.NET.WindowsForms.GMapControl)(main.windowContainer.GetWindowObject("GIS"))
                                Assert.Contains(mainMap.Overlays.Cast(Of GMap.NET.WindowsForms.GMapOverlay).SelectMany(Function(o) o.Markers), Function(m) Math.Abs(m.Position.Lat - Double.Parse(stored(0), nl)) < 0.0001)
                            End Sub)
    End Sub

    ''' <summary>Version 2: the place clicked on the map is the object's latitude and longitude (TAB033 FLU003/FLU004),
    ''' shown again when the passport is opened afresh.</summary>
    <Fact>
    Public Sub Version2LinksTheObjectToTheMap()
        Dim main = _program.MainWindow()
        Galderia.SAM.Win.WinApp.Main.SAMConfig.Version = 2
        Try
            Dim open = Function()
                           _program.OnUi(main, Sub()
                                                   If main.windowContainer IsNot Nothing AndAlso main.windowContainer.WindowExists("O13005") Then main.CloseObjectWindow("13005")
                                                   main.OpenObject("13005")
                                               End Sub)
                           Return _program.OnUi(main, Function() Part(Of ObjectFormCiviel)(main.windowContainer, Function(f) f.Visible)).ObjectDetailsCivielCtrl1
                       End Function
            Dim details = open()
            _program.OnUi(main, Sub()
                                    details.ebPassPort.Groups.Cast(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup).First(Function(g) g.Container Is details.btnMaps.Parent).Expanded = True
                                    details.btnChange.PerformClick()
                                End Sub)
            _program.Press(main, Sub() details.btnMaps.PerformClick())
            Dim pick = OpenedDialog(Of FormConnect2Map)()
            ' The dialog's Load puts the marker the click moves; its overlay is there before the marker (a fetch of its picture).
            Dim map = Soon(pick, Function() Part(Of GMap.NET.WindowsForms.GMapControl)(pick, Function(m) m.Overlays.Count > 0 AndAlso m.Overlays(0).Markers.Count > 0))
            _program.OnUi(pick, Sub()
                                    GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(map, {New MouseEventArgs(MouseButtons.Left, 1, map.Width \ 2 + 40, map.Height \ 2 - 30, 0)})
                                    pick.UltraButton1.PerformClick()
                                    pick.Close()
                                End Sub)
            _program.OnUi(main, Sub() details.btnChange.PerformClick())
            Dim stored = Field("SELECT FLU003 || '|' || FLU004 FROM TAB033 WHERE KEYID = 13005")
            Assert.Matches("^-?[0-9]+,[0-9]+\|-?[0-9]+,[0-9]+$", stored)
            details = open()
            Assert.Equal(stored, _program.OnUi(main, Function() details.txtGPSX.Text & "|" & details.txtGPSY.Text))
        Finally
            Galderia.SAM.Win.WinApp.Main.SAMConfig.Version = 1
        End Try
    End Sub

    ''' <summary>Street View: the picture cannot be fetched here (no network); the passport goes on without it.</summary>
    <Fact>
    Public Sub ShowsStreetViewOrNothingWhenItCannotBeFetched()
        Dim main = _program.MainWindow()
        Dim details = OpenPassport(main, "13001").ObjectDetailsCtrl1
        _program.OnUi(main, Sub()
                                details.ebPassPort.Groups("Location").Expanded = True
                                details.btnShowStreetView.PerformClick()
                                Assert.True(details.utscStreetview.Visible)
                                Assert.Null(details.UltraPictureBox2.Image)
                                Assert.True(details.btnShowMap.Visible)
                                details.btnShowMap.PerformClick()
                                Assert.True(details.MapControl1.Visible)
                            End Sub)
    End Sub

    ''' <summary>The passport saved as PDF holds the object's data.</summary>
    <Fact>
    Public Sub SavesThePassportAsPdf()
        Dim main = _program.MainWindow()
        Dim details = OpenPassport(main, "13001").ObjectDetailsCtrl1
        Dim text = SavedPdf(main, Sub() details.btnToPDF.PerformClick(), "i13-paspoort.pdf")
        Assert.Contains("I13-01", text)
        Assert.Contains("Dorpsstraat", text)
    End Sub

    ''' <summary>The text of the PDF that the click saves under this name, once the program shows it in a tab.</summary>
    Private Function SavedPdf(ByVal main As FormMain, ByVal click As Action, ByVal name As String) As String
        Dim file = IO.Path.Combine(Folder, name)
        IO.File.Delete(file)
        _program.Press(main, click)
        ChooseFile(file)
        Assert.Equal("PDF", Soon(main, Function() If(IO.File.Exists(file) AndAlso main.windowContainer.UltraTabControl1.SelectedTab.Key.StartsWith("F"), "PDF", Nothing)))
        Return PdfText(file)
    End Function

    Private Shared Function PdfText(ByVal file As String) As String
        Dim run = Process.Start(New ProcessStartInfo("pdftotext", """" & file & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim text = run.StandardOutput.ReadToEnd
        run.WaitForExit()
        Return text
    End Function

    ''' <summary>Version 2 (civil): the passport opens in ObjectFormCiviel; a field, a component title and a value
    ''' are saved; a component is added to its group, under the OHP lines of the one before, and deleted again.</summary>
    <Fact>
    Public Sub Version2PassportEditsAddsAndDeletesComponents()
        Dim main = _program.MainWindow()
        Galderia.SAM.Win.WinApp.Main.SAMConfig.Version = 2
        Try
            _program.OnUi(main, Sub()
                                    If main.windowContainer IsNot Nothing AndAlso main.windowContainer.WindowExists("O13001") Then main.CloseObjectWindow("13001")
                                    main.OpenObject("13001")
                                End Sub)
            Dim form = _program.OnUi(main, Function() Part(Of ObjectFormCiviel)(main.windowContainer, Function(f) f.Visible))
            Dim details = form.ObjectDetailsCivielCtrl1
            Dim group = _program.OnUi(main, Function() details.ebPassPort.Groups.Cast(Of Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup).First(Function(g) g.Text = "Werktuigbouw"))
            _program.OnUi(main, Sub()
                                    Assert.Contains("I13-01", form.GetTitle)
                                    details.btnChange.PerformClick()
                                    Assert.True(details.IsEditMode)
                                    details.txtDescription.Text = "Gemaal Dorpsstraat (civiel)"
                                    Leave(details.txtDescription)
                                    group.Expanded = True
                                    Dim title = Part(Of Infragistics.Win.UltraWinEditors.UltraTextEditor)(group.Container, Function(t) t.Visible)
                                    title.Text = "Hoofdkast"
                                    Leave(title)
                                    Part(Of Infragistics.Win.Misc.UltraButton)(group.Container, Function(b) b.Text = "+").PerformClick()
                                End Sub)
            Assert.Contains("I13-01 - Gemaal Dorpsstraat (civiel)", _program.OnUi(main, Function() form.GetTitle))
            Assert.Equal("Hoofdkast", Field("SELECT FLU003 FROM TAB034 WHERE KEYID = 13001"))
            Dim added = Field("SELECT MAX(KEYID) || '|' || COUNT(*) FROM TAB034 WHERE FLD001 = 13001 AND FLU004 = 13001 AND FLD009 IS NULL").Split("|"c)
            Assert.Equal("2", added(1))
            ' The added component and the second OHP line of the first lie past the group's first 82 pixels; the OHP
            ' lines stand one line under the first component's fields, and the added component (no lines) follows them.
            _program.OnUi(main, Sub()
                                    Dim title = group.Container.Controls.OfType(Of Infragistics.Win.UltraWinEditors.UltraTextEditor).Last(Function(t) t.Left = 0)
                                    Dim lines = group.Container.Controls.OfType(Of Infragistics.Win.Misc.UltraPanel).Single
                                    Assert.Equal(Part(Of Infragistics.Win.UltraWinGrid.UltraCombo)(group.Container).Top + 28, lines.Top)
                                    Assert.Equal(lines.Bottom + 10, title.Top)
                                    Assert.True(Reachable(title, group.Container))
                                    title.Text = "Reservekast"
                                    Leave(title)
                                    Dim line = Part(Of Infragistics.Win.UltraWinEditors.UltraTextEditor)(group.Container, Function(t) Equals(t.Value, "Motor smeren"))
                                    Assert.True(Reachable(line, group.Container))
                                    line.Text = "Motor en lagers smeren"
                                    Leave(line)
                                End Sub)
            Assert.Equal("Reservekast", Field("SELECT FLU003 FROM TAB034 WHERE KEYID = " & added(0)))
            Assert.Equal("Motor en lagers smeren", Field("SELECT FLD_OM FROM TAB028 WHERE KEYID = 13002"))
            _program.OnUi(main, Sub()
                                    Dim delete = group.Container.Controls.OfType(Of Infragistics.Win.Misc.UltraButton).Last(Function(b) b.Text = "-")
                                    delete.PerformClick()
                                    details.btnChange.PerformClick()
                                End Sub)
            Assert.Equal("0", Field("SELECT COUNT(*) FROM TAB034 WHERE KEYID = " & added(0)))
        Finally
            Galderia.SAM.Win.WinApp.Main.SAMConfig.Version = 1
        End Try
    End Sub

    ''' <summary>Version 2 (civil): the passport saved as PDF shows a component's number value and its OHP line.</summary>
    <Fact>
    Public Sub SavesTheVersion2PassportAsPdf()
        For Each statement In {
            "INSERT INTO TAB033 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLD001, FLD005, FLD006, FLU060) VALUES (13010, 'I13-10', 'Gemaal Havenweg', 1, 13001, 13001, 13001, '1')",
            "INSERT INTO TBU001 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLU003, FLU006, FLU008, FLU012) VALUES (13010, 'BK10', 'Toegangsdeur', 1, '4', '2', 'Toegangsdeur', 13001)",
            "INSERT INTO TBU008 (KEYID, FLD_OM, FLD_AD) VALUES (13010, 'Breedte', 1)",
            "INSERT INTO TBU010 (FLD_OM, FLD_AD, FLU001, FLU002, FLU004, FLU005) VALUES ('Breedte (mm)', 1, 13010, 13010, '5', '1')",
            "INSERT INTO TAB034 (KEYID, FLD_AD, FLD001, FLU004) VALUES (13010, 1, 13010, 13010)",
            "INSERT INTO TBU007 (FLD_AD, FLU001, FLU002, FLU006) VALUES (1, 13010, 13010, 4321.5)",
            "INSERT INTO TAB028 (FLD_OM, FLD_AD, FLD004, FLD035, FLD047, FLD025, FLD007, FLD053, FLD033) VALUES ('Deur vervangen', 1, 13010, 'PP', '2031', 15, 3, 125, 375)"}
            Assert.True(_program.Data.ExecuteDB(statement, False), statement)
        Next
        Dim main = _program.MainWindow()
        Galderia.SAM.Win.WinApp.Main.SAMConfig.Version = 2
        Try
            _program.OnUi(main, Sub() main.OpenObject("13010"))
            Dim details = _program.OnUi(main, Function() Part(Of ObjectFormCiviel)(main.windowContainer, Function(f) f.Visible)).ObjectDetailsCivielCtrl1
            Dim text = SavedPdf(main, Sub() details.btnToPDF.PerformClick(), "i13-paspoort-civiel.pdf")
            Assert.Contains("Toegangsdeur", text)
            Assert.Matches("4[.,]321[.,]50", text)
            Assert.Contains("Deur vervangen", text)
            Assert.Matches("€ 375[.,]00", text)
        Finally
            Galderia.SAM.Win.WinApp.Main.SAMConfig.Version = 1
        End Try
    End Sub

End Class
