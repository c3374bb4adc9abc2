Imports Galderia.SAM.Win.WinApp

''' <summary>Jobs 56-73: tickets, jobs, maintenance plan, meter readings, energy and failures of an object.</summary>
<Collection("Programma")>
Public Class TicketJobTests

    Private ReadOnly _program As ProgramFixture
    Private Shared _seeded As Boolean
    Private Shared _object, _pump, _cause, _solution, _person, _supplier, _jobState As Integer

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
                               "INSERT INTO TAB017 (FLD_ID, FLD_OM, FLD_AD, FLD019) SELECT 'P1', 'Pomp T15-1', 1, KEYID FROM TAB033 WHERE FLD_ID = 'T15-01'",
                               "INSERT INTO TAB029 (FLD_ID, FLD_OM, FLU001, FLU002) VALUES ('T15', 'Verstopping T15', '6', '1')",
                               "INSERT INTO TAB041 (FLD_ID, FLD_OM) VALUES ('T15', 'Doorspuiten T15')",
                               "INSERT INTO TBU046 (FLU001, FLU002, FLU003) SELECT TAB029.KEYID, TAB041.KEYID, '1' FROM TAB029, TAB041 WHERE TAB029.FLD_ID = 'T15' AND TAB041.FLD_ID = 'T15'",
                               "INSERT INTO TAB031 (FLD_ID, FLD_OM, FLD_AD) VALUES ('T15', 'Mees Monteur', 1)",
                               "INSERT INTO TAB022 (FLD_ID, FLD_OM, FLD_AD, FLU008) VALUES ('T15', 'Pompservice T15', 1, '1')",
                               "INSERT INTO TBU043 (FLD_OM, FLU001) VALUES ('T15 in uitvoering', '1')",
                               "INSERT INTO TBU016 (FLD_ID, FLD_OM, FLD_AD) VALUES ('TICKETS', '2', 1)",
                               "INSERT INTO TBU016 (FLD_ID, FLD_OM, FLD_AD) VALUES ('SHOWTICKETCOMPSOLUTIONS', '1', 1)",
                               "INSERT INTO TBU016 (FLD_ID, FLD_OM, FLD_AD) VALUES ('METERSTAND', '1', 1)"}
            Assert.True(data.ExecuteDB(statement, False), statement)
        Next
        For Each form In {"FRU044", "FRA050", "FRA028", "FRA026", "FRA027", "FRU026", "FRU013"}
            Assert.True(data.ExecuteDB("INSERT INTO Authorizations (Admin, UserRole, [Application], [Form], Granted, Denied) VALUES (1, 2, 1, '" & form & "', 8191, 0)", False))
        Next
        _object = Key("TAB033", "T15-01")
        _pump = CInt(Value("SELECT KEYID FROM TAB017 WHERE FLD_ID = 'P1' AND FLD019 = " & _object))
        _cause = Key("TAB029", "T15")
        _solution = Key("TAB041", "T15")
        _person = Key("TAB031", "T15")
        _supplier = Key("TAB022", "T15")
        _jobState = CInt(Value("SELECT KEYID FROM TBU043 WHERE FLD_OM = 'T15 in uitvoering'"))
        ' Settings and rights are read once per session: the running program forgets what it read before.
        Main.Cache.ClearWithTag("TBU016")
        Main.Cache.ClearWithTag("TAB031")
        Main.Cache.ClearWithTag("TAB022")
        CType(GetType(Main).GetField("authorizations", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), IDictionary).Clear()
    End Sub

    Private Function Key(ByVal table As String, ByVal code As String) As Integer
        Return CInt(Value(String.Format("SELECT KEYID FROM {0} WHERE FLD_ID = '{1}'", table, code)))
    End Function

    Private Function Value(ByVal sql As String) As Object
        Dim row As DataRow = Nothing
        Assert.True(_program.Data.GetDataDB(row, sql, "X"), sql)
        Return row(0)
    End Function

    Private Function Rows(ByVal sql As String) As DataTable
        Dim dt As DataTable = Nothing
        Assert.True(_program.Data.GetDataDB(dt, sql, "X"), sql)
        Return dt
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

    <Fact>
    Public Sub ObjectTicketIsAddedWithCauseAndSolutionThenEdited()
        Try
            Dim ctrl = FindOne(Of ObjectTicketCtrl)(OpenObjectTab("Tickets"))
            _program.OnUi(ctrl, Sub()
                                    ctrl.btnNew.PerformClick()
                                    ctrl.txtDescription.Value = "Pomp maakt lawaai"
                                    ctrl.cmbCause.Value = _cause
                                End Sub)
            ' A chosen cause offers the solutions linked to it.
            Assert.Equal(1, _program.OnUi(ctrl, Function() CType(ctrl.cmbSolution.DataSource, DataTable).Rows.Count))
            _program.OnUi(ctrl, Sub()
                                    ctrl.cmbSolution.Value = _solution
                                    ctrl.cmbPersonel.Value = _person
                                    ctrl.btnSave.PerformClick()
                                End Sub)
            WaitUntil(Function() Rows("SELECT KEYID FROM TBU038 WHERE FLD_OM = 'Pomp maakt lawaai'").Rows.Count = 1, "melding opgeslagen")
            Dim ticket = Rows(String.Format("SELECT KEYID, FLU003, FLU028, FLU029, FLU004 FROM TBU038 WHERE FLD_OM = 'Pomp maakt lawaai'")).Rows(0)
            Assert.Equal({_object, _cause, _solution, _person}, {CInt(ticket("FLU003")), CInt(ticket("FLU028")), CInt(ticket("FLU029")), CInt(ticket("FLU004"))})
            WaitUntil(Function() _program.OnUi(ctrl, Function() ctrl.ListTickets.UltraGrid1.Rows.Count = 1), "lijst")
            ' Editing the saved ticket writes the same row.
            _program.OnUi(ctrl, Sub()
                                    ctrl.txtRemark.Value = "Na de storm"
                                    ctrl.btnSave.PerformClick()
                                End Sub)
            WaitUntil(Function() Value("SELECT IFNULL(FLU010, '') FROM TBU038 WHERE KEYID = " & CInt(ticket("KEYID"))).ToString = "Na de storm", "melding gewijzigd")
            Assert.Equal(1, Rows("SELECT KEYID FROM TBU038 WHERE FLU003 = " & _object).Rows.Count)
        Finally
            CloseWindows()
        End Try
    End Sub

End Class
