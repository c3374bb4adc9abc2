Imports System.Drawing
Imports System.IO
Imports System.Xml
Imports BelmeDex.AldeNor.Library

''' <summary>Hosts the AldeNor stand-in in-process on a free port, with its data in a fresh folder.</summary>
Public Class AldeNorServiceFixture
    Implements IDisposable

    Public Const DataName As String = "GaldeRia SAM test"
    Public ReadOnly Host As AldeNorService.SoapHost
    Public ReadOnly Url As String

    Public Sub New()
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Host = New AldeNorService.SoapHost(port, Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString("N")))
        Host.Start()
        Url = String.Format("http://localhost:{0}/SmartWare.asmx", port)
    End Sub

    Public Function Connect(Optional ByVal userId As Integer = 1, Optional ByVal http10 As Boolean = False) As ConnectTo
        Dim err As String = ""
        Dim connection As New ConnectTo(Url, Nothing, DataName, userId, http10, err)
        Assert.Equal("", err)
        Return connection
    End Function

    Public Function Data(Optional ByVal userId As Integer = 1) As WebServiceData
        Return New WebServiceData(Host.Store.GetDatabase(DataName), userId)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Host.Stop()
    End Sub
End Class

Public Class AldeNorServiceTests
    Implements IClassFixture(Of AldeNorServiceFixture)

    Private ReadOnly _fx As AldeNorServiceFixture
    Private ReadOnly _sw As ConnectTo

    Public Sub New(ByVal fx As AldeNorServiceFixture)
        _fx = fx
        _sw = fx.Connect()
    End Sub

    Private Function NewObject(ByVal code As String, ByVal name As String) As Integer
        Dim record = _sw.GetRecord("TAB033")
        Assert.True(record.Add())
        record.PutField("FLD_ID", code)
        record.PutField("FLD_OM", name)
        Assert.True(record.Save())
        Return CInt(record.GetField("KEYID"))
    End Function

    <Fact>
    Public Sub ConnectsByDataNameAlsoOverHttp10AndTestsTheService()
        Dim result As String = "", err As String = ""
        Assert.True(_sw.TestWebService(result, err), err)
        Assert.True(CLng(result) > Date.Today.Ticks)
        Dim http10 = _fx.Connect(http10:=True)
        Dim table As DataTable = Nothing
        Assert.True(http10.GetDataDB(table, "SELECT COUNT(*) AS Aantal FROM Users", "Users", err), err)
        Assert.Equal(0, table.Rows(0)("Aantal"))
    End Sub

    <Fact>
    Public Sub GetDataDBFillsDataSetTableAndRowUnderTheAskedNames()
        Dim id = NewObject("GD1", "Gemaal Noord")
        Assert.True(_sw.ExecuteDB("INSERT INTO TBU004 (FLU001, FLU002, FLU003) VALUES (" & id & ", '03-02-2024 10:30:00', '1')", False))
        Dim ds As DataSet = Nothing, err As String = ""
        Assert.True(_sw.GetDataDB(ds, {"SELECT * FROM TAB033 WHERE KEYID = " & id, "SELECT * FROM TBU004 WHERE KEYID IS NULL"}, {"XTAB033", "xxxx"}, err), err)
        Assert.Equal(1, ds.Tables("XTAB033").Rows.Count)
        Assert.Equal(0, ds.Tables("xxxx").Rows.Count)
        Assert.Equal(GetType(DateTime), ds.Tables("xxxx").Columns("FLU002").DataType)
        Dim table As DataTable = Nothing
        Assert.True(_sw.GetDataDB(table, "SELECT TOP 1 TAB033.FLD_ID + ' - ' + ISNULL(TAB033.FLD_OM, '') AS D, ISNULL(TBU004.FLU002, GETDATE()) AS LASTDATE, " &
            "DATEADD(d, -1, dbo.DateOnly(TBU004.FLU002)) AS dtVirtual FROM TAB033 LEFT JOIN TBU004 ON TBU004.FLU001 = TAB033.KEYID WHERE TAB033.FLD_ID = 'gd1' " &
            "AND TBU004.FLU002 >= '01-02-2024' AND TBU004.KEYID IN (SELECT TOP 1 T4.KEYID FROM TBU004 AS T4 WHERE T4.FLU001 = TAB033.KEYID ORDER BY T4.KEYID DESC)", "", err), err)
        Assert.Equal("X", table.TableName)
        Assert.Equal("GD1 - Gemaal Noord", table.Rows(0)("D"))
        Assert.Equal(New Date(2024, 2, 3, 10, 30, 0), DirectCast(table.Rows(0)("LASTDATE"), DateTime))
        Assert.Equal(New Date(2024, 2, 2), table.Rows(0)("dtVirtual"))
        Dim row As DataRow = Nothing
        Assert.True(_sw.GetDataDB(row, "SELECT FLD_OM FROM TAB033 WHERE KEYID = " & id, "TAB033", err), err)
        Assert.Equal("Gemaal Noord", row("FLD_OM"))
        Assert.False(_sw.GetDataDB(row, "SELECT FLD_OM FROM TAB033 WHERE KEYID = -1", "TAB033", err))
        Assert.Equal("GetDataDB: Geen records gevonden!", err)
    End Sub

    ''' <summary>As in SQL Server, a numeric expression that reads a decimal column is decimal, also a whole number, through a
    ''' table's alias and with an ORDER BY on its own name; one that reads none stays whole.</summary>
    <Fact>
    Public Sub ExpressionsOverDecimalColumnsAreDecimal()
        Assert.True(_sw.ExecuteDB("INSERT INTO TBU007 (FLU001, FLU006) VALUES (-7, 12)", False))
        Dim table As DataTable = Nothing, err As String = ""
        Assert.True(_sw.GetDataDB(table, "SELECT ISNULL(V.FLU006, 0) AS N, ISNULL(V.KEYID, -1) AS K, SUM(FLU006) * 2 AS S FROM TBU007 AS V WHERE V.FLU001 = -7 GROUP BY V.KEYID ORDER BY N", "X", err), err)
        Assert.Equal({GetType(Decimal), GetType(Integer), GetType(Decimal)}, table.Columns.Cast(Of DataColumn).Select(Function(c) c.DataType).ToArray)
        Assert.Equal(24D, table.Rows(0)("S"))
    End Sub

    <Fact>
    Public Sub ExecuteDBAndGetDataSysChangeAndReadTheSameDatabase()
        Assert.True(_sw.ExecuteDB("INSERT INTO Users (Name, Description, [Type], Password) VALUES ('Beheer', 'Beheerder', 1, 'geheim')", False))
        Assert.True(_sw.ExecuteDB("UPDATE Users SET Description = Description + ' SAM' WHERE Name = 'BEHEER'"))
        Dim row As DataRow = Nothing, err As String = ""
        Assert.True(_sw.GetDataSys(row, "SELECT * FROM Users WHERE Name = 'beheer'", err), err)
        Assert.Equal("Beheerder SAM", row("Description"))
        Assert.False(_sw.ExecuteDB("UPDATE GeenTabel SET X = 1"))
    End Sub

    <Fact>
    Public Sub SqlTheDatabaseRefusesGivesFalseWithTheServersMessage()
        Dim table As DataTable = Nothing, err As String = ""
        Assert.False(_sw.GetDataDB(table, "SELECT * FROM GeenTabel", "X", err))
        Assert.Contains("no such table: GeenTabel", err)
    End Sub

    <Fact>
    Public Sub RecordsLoadAddSaveCopyAndDelete()
        Dim record = _sw.GetRecord("TAB033")
        Assert.True(record.Add())
        Assert.True(IsDBNull(record.GetField("KEYID")))
        record.PutField("FLD_ID", "REC1")
        record.PutField("FLD_OM", "Gemaal Zuid")
        record.PutField("Onbekend", "genegeerd")
        Dim err As String = ""
        Assert.True(record.Save(err), err)
        Dim id = CInt(record.GetField("KEYID"))
        Assert.True(id > 0)
        Assert.Equal(1, record.GetField("FLD_AD"))
        Dim guid = CStr(record.GetField("GUID"))

        Assert.True(record.Load(id))
        record.PutField("FLD_OM", "Gemaal Zuid 2")
        Assert.True(record.Save(err), err)
        Assert.Equal(id, record.GetField("KEYID"))

        Dim copy = _sw.GetRecord("TAB033")
        Assert.True(copy.Copy(id))
        Assert.True(copy.Save(err), err)
        Dim copyId = CInt(copy.GetField("KEYID"))
        Assert.NotEqual(id, copyId)
        Assert.Equal("Gemaal Zuid 2", copy.GetField("FLD_OM"))
        Assert.NotEqual(guid, copy.GetField("GUID"))

        Assert.True(copy.Delete(copyId, err), err)
        Assert.False(copy.Load(copyId))
        Assert.False(copy.Delete(copyId, err))
    End Sub

    ''' <summary>The condition history (TBU034) keeps one row per component and inspection, dated as the inspection also when
    ''' its date comes later, and left as it was once the inspection is closed.</summary>
    <Fact>
    Public Sub ConditionHistoryKeepsOneRowPerComponentAndInspection()
        Dim id = NewObject("CH1", "Gemaal Historie")
        Dim record = _sw.GetRecord("TBU004"), err As String = ""
        Assert.True(record.Add())
        record.PutField("FLU001", id)
        record.PutField("FLU003", "1")
        Assert.True(record.Save(err), err)
        Dim inspection = CInt(record.GetField("KEYID"))
        Dim component = _sw.GetRecord("TAB034")
        Assert.True(component.Add())
        component.PutField("FLD001", id)
        Assert.True(component.Save(err), err)
        For Each change In {Tuple.Create("FLU002", CObj(3)), Tuple.Create("FLU007", CObj("Roest"))}
            component.PutField("FLU006", inspection)
            component.PutField(change.Item1, change.Item2)
            Assert.True(component.Save(err), err)
        Next
        Assert.True(_sw.ExecuteDB("UPDATE TBU004 SET FLU002 = '01-03-2024' WHERE KEYID = " & inspection, False))
        Dim history = "SELECT COUNT(*) || '|' || MAX(FLU003) || '|' || MAX(FLD_OM) || '|' || MAX(FLU004) || '|' || MAX(FLU002) AS H FROM TBU034 WHERE FLU001 = " & component.GetField("KEYID")
        Dim row As DataRow = Nothing
        Assert.True(_sw.GetDataDB(row, history, "X", err), err)
        Assert.Equal("1|3|Roest|" & inspection & "|2024-03-01 00:00:00", row("H"))
        Assert.True(_sw.ExecuteDB("UPDATE TBU004 SET FLU003 = '2' WHERE KEYID = " & inspection, False))
        component.PutField("FLU002", 4)
        Assert.True(component.Save(err), err)
        Assert.True(_sw.GetDataDB(row, history, "X", err), err)
        Assert.Equal("1|3|Roest|" & inspection & "|2024-03-01 00:00:00", row("H"))
    End Sub

    <Fact>
    Public Sub AuthorizationsCombineTheUserAndItsRoles()
        Assert.True(_sw.ExecuteDB("INSERT INTO Users ([Key], Name, [Type]) VALUES (50, 'Monteur', 1)", False))
        Assert.True(_sw.ExecuteDB("INSERT INTO Users ([Key], Name, [Type]) VALUES (51, 'SAMBEH', 2)", False))
        Assert.True(_sw.ExecuteDB("INSERT INTO UserRole ([User], [Role]) VALUES (50, 51)", False))
        Assert.True(_sw.ExecuteDB("INSERT INTO Authorizations (Admin, UserRole, [Application], [Form], Granted, Denied) VALUES (1, 51, 1, 'FRA033', 15, 0)", False))
        Assert.True(_sw.ExecuteDB("INSERT INTO Authorizations (Admin, UserRole, [Application], [Form], Granted, Denied) VALUES (1, 50, 1, 'FRA033', 256, 2)", False))
        Assert.True(_sw.ExecuteDB("INSERT INTO Authorizations (Admin, UserRole, [Application], Granted) VALUES (1, 51, 1, 1)", False))
        Dim user = _fx.Connect(50)
        Assert.Equal(256 + 13, user.GetAuthorization(1, "fra033"))
        Dim results() As Integer = Nothing
        Assert.True(user.GetAuthorizations(results, 1, {"FRA033", "FRU044"}, {"", ""}))
        Assert.Equal({269, 0}, results)
        Assert.True(user.HasWinAuthorization(4, "FRA033"))
        Assert.False(user.HasWinAuthorization(2, "FRA033"))

        Dim row As DataRow = Nothing, err As String = ""
        Assert.True(user.GetDataDB(row, "SELECT dbo.IsMemberOf(50, 51) AS Lid, dbo.IsMemberOf(0, 'sambeh') AS LidNaam, dbo.IsMemberOf(51, 50) AS Omgekeerd, " &
            "dbo.getFormAuthorization(1, 50, 1, 'FRA033') AS Form, dbo.HasAdminAuthorization(1, 50, 1, 1) AS Admin1, dbo.HasAdminAuthorization(1, 50, 2, 1) AS Admin2", "xxxx", err), err)
        Assert.Equal({1, 1, 0, 269, 1, 0}, row.ItemArray.Select(Function(v) CInt(v)).ToArray)
    End Sub

    <Fact>
    Public Sub OhpFunctionsPlanTheCostsFromTheStartYearByInterval()
        Dim year = Date.Now.Year
        Assert.True(_sw.ExecuteDB(String.Format("INSERT INTO TAB028 (FLD_OM, FLU006, FLU007, FLU009) VALUES ('OHP-test', 100, '{0}', 2)", year - 1), False))
        Assert.True(_sw.ExecuteDB("INSERT INTO TBU016 (FLD_ID, FLD_OM) VALUES ('INDEXATIE', '10')", False))
        Dim row As DataRow = Nothing, err As String = ""
        Assert.True(_sw.GetDataDB(row, "SELECT dbo.SAM_YearIsPlanned(KEYID, 0) AS P0, dbo.SAM_YearIsPlanned(KEYID, 1) AS P1, dbo.SAM2_YearIsPlanned(KEYID, 1) AS K1, " &
            "0 + dbo.SAM2_YearIsPlanned(KEYID, 1)+ dbo.SAM2_YearIsPlanned(KEYID, 3) AS Totaal, dbo.SAM2_OHPYearIndex(KEYID, 1, -1) AS I1, dbo.SAM2_OHPYearIndex(KEYID, 3, 0) AS I3 " &
            "FROM TAB028 WHERE FLD_OM = 'OHP-test'", "XTAB028", err), err)
        Assert.Equal({0.0, 1, 100, 200, 110, 100}, row.ItemArray.Select(Function(v) CDbl(v)).ToArray)
    End Sub

    <Fact>
    Public Sub DocumentsAreUploadedAndDownloadedWholeOrScaled()
        Dim png As Byte()
        Using image As New Bitmap(40, 20), ms As New MemoryStream
            image.SetPixel(1, 1, Color.Red)
            image.Save(ms, Imaging.ImageFormat.Png)
            png = ms.ToArray
        End Using
        Dim documentId As Integer, savedAs As String = "", err As String = ""
        Assert.True(_sw.UploadDocument(png, "foto.png", documentId, savedAs, err), err)
        Assert.True(documentId > 0)
        Dim row As DataRow = Nothing
        Assert.True(_sw.GetDataDB(row, "SELECT FLU002 FROM TBU012 WHERE KEYID = " & documentId, "TBU012", err), err)
        Assert.Equal(savedAs, row("FLU002"))

        Dim bytes As Byte() = Nothing, fileName As String = ""
        Assert.True(_sw.DownloadDocument(documentId, bytes, fileName, err), err)
        Assert.Equal(png, bytes)
        Assert.Equal("foto.png", fileName)
        Assert.True(_sw.DownloadDocumentImage(documentId, New Size(20, 20), bytes, err), err)
        Using image = System.Drawing.Image.FromStream(New MemoryStream(bytes))
            Assert.Equal(New Size(20, 10), image.Size)
        End Using
        Assert.True(_sw.DownloadImage(savedAs, New Size(10, 10), bytes, err), err)
        Using image = System.Drawing.Image.FromStream(New MemoryStream(bytes))
            Assert.Equal(New Size(10, 5), image.Size)
        End Using
        Assert.False(_sw.DownloadDocument(documentId + 1000, bytes, fileName, err))
    End Sub

    <Fact>
    Public Sub DashBoardSavesAndReadsItsKpis()
        Dim board As New DashBoard(_fx.Url, _fx.Data)
        Dim xml As New XmlDocument
        xml.LoadXml("<dashboard><kpi id=""KPI007"" title=""Open meldingen""><user id=""50""/></kpi><kpi id=""KPI008"" isdeleted=""1""/><kpi isnew=""1"" title=""Nieuw""/></dashboard>")
        Assert.True(board.SaveKPI(xml))
        Dim kpis As XmlDocument = Nothing
        Assert.True(board.GetKPIs(kpis))
        Dim kpi = CType(kpis.DocumentElement.SelectSingleNode("kpi[@id='KPI007']"), XmlElement)
        Assert.Equal("Open meldingen", kpi.GetAttribute("title"))
        Assert.Equal("0", kpi.GetAttribute("isdeleted"))
        Assert.NotNull(kpis.DocumentElement.SelectSingleNode("kpi[@id='KPI008' and @title='Nieuw']"))
        Dim users As DataTable = Nothing
        Assert.True(_sw.GetDataDB(users, "SELECT [User] FROM WORKKPIUSER WHERE KPI = 'KPI007'", "X"))
        Assert.Equal(1, users.Rows.Count)
    End Sub

    <Fact>
    Public Sub MobileFormsShowAndSaveRecordsOverTheWebRoute()
        Dim objectId = NewObject("MOB1", "Gemaal Mobiel")
        Assert.True(_sw.ExecuteDB("INSERT INTO WORKFORM ([FORM], [TABLE]) VALUES ('STORING', 'TAB050')", False))
        Assert.True(_sw.ExecuteDB("INSERT INTO WORKDD ([TABLE], [FIELD], [RELATION]) VALUES ('TAB050', 'FLD006', 'TAB033')", False))
        Dim folder = Path.Combine(_fx.Host.Store.DatabaseFolder(_fx.Data.DataId), "Mobile")
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "STORING.xml"), "<FORM><GRID><COLUMN NAME=""FLD_OM""/></GRID><ENTRY>" &
            "<FIELD NAME=""FLD_OM"" CAPTION=""Omschrijving"" TYPE=""1""/><FIELD NAME=""FLD029"" TYPE=""4"" MASK=""dd-MM-yyyy""/>" &
            "<FIELD NAME=""FLD006"" TYPE=""3"" DISPLAYVALUE=""FLD_ID""/></ENTRY></FORM>")
        Dim mobile As New Mobile(_fx.Url, _fx.Data)
        Dim xml As String = "", err As String = ""
        Assert.True(mobile.GetMobileGrid(xml, "STORING", err), err)
        Assert.Equal("<GRID><COLUMN NAME=""FLD_OM"" /></GRID>", xml)

        Dim entry As New XmlDocument
        entry.LoadXml(String.Format("<ENTRY KEYID=""0""><FIELD NAME=""FLD_OM"" VALUE=""Pomp lekt""/><FIELD NAME=""FLD029"" TYPE=""4"" VALUE=""05-06-2024 08:15:00""/>" &
            "<FIELD NAME=""FLD006"" VALUE=""{0}""/></ENTRY>", objectId))
        Assert.True(mobile.SaveMobileData(entry, "TAB050", "STORING", err), err)
        Dim jobId = CInt(err)

        Assert.True(mobile.GetMobileEntry(xml, "STORING", jobId, err), err)
        Dim shown As New XmlDocument
        shown.LoadXml(xml)
        Assert.Equal("TAB050", shown.DocumentElement.GetAttribute("TABLE"))
        Dim field = Function(name As String) CType(shown.SelectSingleNode("/ENTRY/FIELD[@NAME='" & name & "']"), XmlElement)
        Assert.Equal("Pomp lekt", field("FLD_OM").GetAttribute("VALUE"))
        Assert.Equal("05-06-2024 08:15:00", field("FLD029").GetAttribute("VALUE"))
        Assert.Equal("MOB1", field("FLD006").GetAttribute("DISPLAYVALUE"))
    End Sub
End Class
