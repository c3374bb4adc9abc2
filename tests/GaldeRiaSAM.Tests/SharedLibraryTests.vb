Imports System.IO
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions

Public Class SharedLibraryTests

    Private Shared Function TempFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    <Fact>
    Public Sub RegistryWritesAndReadsCurrentUserValues()
        Dim key = "Software\GaldeRia systems\SAM\Tests\" & Guid.NewGuid.ToString("N")
        Registry.Functions.WriteCU(key, "Organisation", "Waterschap")
        Registry.Functions.WriteCU(key, "HasOfflineData", 2)
        Assert.Equal("Waterschap", Registry.Functions.ReadCUString(key, "Organisation", ""))
        Assert.Equal(2, Registry.Functions.ReadCUInteger(key, "HasOfflineData", 0))
        Registry.Functions.DeleteCU(key, "Organisation")
        Assert.Equal("leeg", Registry.Functions.ReadCUString(key, "Organisation", "leeg"))
    End Sub

    <Fact>
    Public Sub XmlSettingsKeepsValuesInTheFile()
        Dim file = Path.Combine(TempFolder, "settings.xml")
        Dim settings As New XMLSettings(file)
        settings.SetSetting("Lijsten", "Breedte", "120")
        Dim reread As New XMLSettings(file)
        Assert.Equal("120", reread.GetSetting("Lijsten", "Breedte", ""))
        Assert.Equal("80", reread.GetSetting("Lijsten", "Hoogte", "80"))
    End Sub

    <Fact>
    Public Sub TokenAndStringExtensions()
        Assert.Equal("b", "a;b;c".GetToken(2))
        Assert.Equal("a;b", "a;b;c".GetFirstTokens(2))
        Assert.Equal("b;c", "a;b;c".GetLastTokens(2))
        Assert.Equal("C:\Data\SAM", "C:\Data\SAM\inspections.xml".GetFirstTokens)
        Assert.Equal("Vuilwater pomp", "12 Vuilwater pomp".GetLastTokens)
        Assert.Equal("O''Brien", "O'Brien".Replace("'", "''"))
        Assert.Equal("'x'", "x".Quotes)
        Assert.Equal(3, "a;;b".CountTokens)

        ' A token list: an empty one enumerates nothing, and reading with another separator keeps its own.
        Dim list As New Tokens
        Assert.Empty(list.Cast(Of String))
        list.AddToken("a,b")
        Assert.Equal("a", list.GetFirstToken(","c))
        Assert.Equal("a,b;c", list.AddToken("c"))
    End Sub

    <Fact>
    Public Sub DateExtensionsGivePeriods()
        Dim d As New Date(2024, 5, 15, 13, 30, 0)
        Assert.Equal(New Date(2024, 5, 12), d.WeekStart)
        Assert.Equal(New Date(2024, 5, 18, 23, 59, 59), d.WeekEnd)
        Assert.Equal(New Date(2024, 4, 1), d.QuarterStart)
        Assert.Equal(New Date(2024, 6, 30, 23, 59, 59), d.QuarterEnd)
        Assert.Equal(20, d.WeekNumber)
        Assert.Equal("2 2024", d.FormatQuaterName("qt yyyy"))
    End Sub

    <Fact>
    Public Sub SqlBuilderBuildsStatements()
        Dim sql As New SQLBuilder
        sql.SQLType = SQLBuilder.SQLTypes.stSelect
        sql.Table = "TBU001"
        sql.AddFilter("FLU060 = '1'")
        Assert.Equal("SELECT TBU001.* FROM TBU001 WHERE (FLU060 = '1')", sql.SQL.Trim)
        sql.AddField("FLD_ID")
        Assert.Equal("SELECT FLD_ID FROM TBU001 WHERE (FLU060 = '1')", sql.SQL.Trim)

        sql = New SQLBuilder
        sql.SQLType = SQLBuilder.SQLTypes.Insert
        sql.Table = "WORKKPI"
        sql.AddFieldValue("KPI", "k1")
        sql.AddFieldValue("Definition", "<kpi/>")
        Assert.Equal("INSERT INTO WORKKPI (Definition, KPI) VALUES ('<kpi/>', 'k1')", sql.SQL.Trim)

        sql = New SQLBuilder
        sql.SQLType = SQLBuilder.SQLTypes.Update
        sql.Table = "TBU016"
        sql.AddFieldValue("VALUE", "O'Brien")
        sql.AddFilter("KEYID = 3")
        Assert.Equal("UPDATE TBU016 SET [VALUE] = 'O''Brien' WHERE (KEYID = 3)", sql.SQL.Trim)

        sql = New SQLBuilder
        sql.SQLType = SQLBuilder.SQLTypes.Delete
        sql.Table = "WORKKPI"
        sql.AddFilter("KPI = 'k1'")
        Assert.Equal("DELETE FROM WORKKPI WHERE (KPI = 'k1')", sql.SQL.Trim)
    End Sub

    <Fact>
    Public Sub PkZipZipsAndUnzipsFiles()
        Dim folder = TempFolder()
        Dim source = Path.Combine(folder, "rapport.txt")
        File.WriteAllText(source, "Gemaal De Hoek")
        Dim zipFile = Path.Combine(folder, "rapport.zip")
        PkZip.Zip(zipFile, New List(Of String) From {source})
        Dim target = Path.Combine(folder, "uit")
        PkZip.Unzip(zipFile, target)
        Assert.Equal("Gemaal De Hoek", File.ReadAllText(Path.Combine(target, source.TrimStart("/"c))))
        ' A missing archive: False, with the reason.
        Dim message As String = ""
        Assert.False(PkZip.Unzip(Path.Combine(folder, "weg.zip"), New MemoryStream, 0, message))
        Assert.NotEqual("", message)
    End Sub

    <Fact>
    Public Sub PasswordsRoundTripThroughAXCryptography()
        Dim cipher = Functions.AXCryptography.Encrypt("geheim!")
        Assert.NotEqual("geheim!", cipher)
        Assert.Equal("geheim!", Functions.AXCryptography.Decrypt(cipher))
        Assert.Equal("", Functions.AXCryptography.Decrypt(""))
    End Sub

    <Fact>
    Public Sub IniReaderReadsSectionsWithoutCase()
        Dim file = Path.Combine(TempFolder, "sw_dd.ini")
        IO.File.WriteAllLines(file, {"[DD]", "Path=C:\DD", "MultiDB=2", "[DATABASE_2]", "Path=C:\DB1;Eerste", "Path=C:\DB2;Tweede"})
        Dim ini As New ConfigFiles.Config.IniConfigSource(file)
        ini.CaseSensitive = False
        Assert.Equal("C:\DD", ini.Configs("dd").GetString("Path"))
        Assert.Equal(2, ini.Configs("DD").GetInt("MultiDB", 0))
        Assert.Equal(7, ini.Configs("DD").GetInt("Missing", 7))
        Assert.Equal({"C:\DB1;Eerste", "C:\DB2;Tweede"}, ini.Configs("Database_2").GetValues("Path"))
        Assert.Null(ini.Configs("Gebruiker"))
    End Sub

End Class
