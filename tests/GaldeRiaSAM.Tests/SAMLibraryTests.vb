Imports System.IO
Imports BelmeDex.AldeNor.Library
Imports GaldeRia.SAM.Library
Imports GaldeRia.SAM.Library.IView
Imports GaldeRia.SAM.Library.Models.Asset
Imports GaldeRia.SAM.Library.PDOK

Public Class SAMLibraryTests

    <Fact>
    Public Sub PDOKBuilderPutsRDMarkersIntoTheBaseKML()
        Dim builder As New PDOKBuilder
        builder.ZoomLevel = 8
        builder.CenterGpsX = "155000"
        builder.CenterGpsY = "463000"
        builder.AddBaseKML("<kml xmlns=""http://www.opengis.net/kml/2.2""><Document><Folder><name>Gemeente</name></Folder></Document></kml>")
        ' RD (155000, 463000) is Amersfoort: 52.155174, 5.387206 in WGS84.
        Dim marker = builder.AddMarker(New PDOKMarker("155000", "463000", "Gemaal 1", "Hoofdgemaal", "FF0000", "G", "000000"))
        Assert.Equal(52.155174, CDbl(marker.gpsx), 4)
        Assert.Equal(5.387206, CDbl(marker.gpsy), 4)
        Dim lat, lng As Double
        ' Out of the RD range after scaling: no conversion.
        Assert.False(PDOKBuilder.RD2WGS("155000", "700000", lat, lng))

        ' A marker whose coordinates do not convert stays off the map.
        builder.AddMarker(New PDOKMarker("155000", "700000", "Gemaal 2", "Buiten bereik", "FF0000", "G", "000000"))

        Dim html = builder.GetHTML
        Assert.StartsWith("<!DOCTYPE html>", html)
        Assert.Contains("""zoom"":8,", html)
        Assert.Contains("""loc"": '155000,463000',", html)
        Assert.Contains("Gemeente", html)
        Assert.Contains("\u003cname\u003eGemaal 1\u003c/name\u003e", html)
        Assert.Contains("\u003ccoordinates\u003e5.38720", html)
        Assert.Contains("\u003cdescription\u003eHoofdgemaal\u003c/description\u003e", html)
        Assert.DoesNotContain("Gemaal 2", html)
    End Sub

    <Fact>
    Public Sub AssetModelLoadsThroughServerAndSavesAnOfflineChange()
        Using fx As New AldeNorServiceFixture
            Dim err As String = ""
            Dim sw = fx.Connect()
            For Each statement In {"INSERT INTO TBU016 (FLD_ID, FLD_OM) VALUES ('BASEADMIN', '1')",
                    "INSERT INTO TAB002 (KEYID, FLD_OM) VALUES (4, 'Gemaal')", "INSERT INTO TAB023 (KEYID, FLD_OM) VALUES (5, 'Amersfoort')",
                    "INSERT INTO TAB033 (KEYID, FLD_ID, FLD_OM, FLD_AD, FLD001, FLD006, FLU060) VALUES (1, 'GM001', 'Gemaal Centrum', 1, 5, 4, '0')",
                    "INSERT INTO TAB017 (KEYID, FLD_OM, FLD019) VALUES (8, 'Pomp 1', 1)",
                    "INSERT INTO TBU001 (KEYID, FLD_OM, FLU003, FLU004, FLU006) VALUES (2, 'Schakelkast', '3', '1', '2')",
                    "INSERT INTO TBU001 (KEYID, FLD_OM, FLU003, FLU004, FLU006) VALUES (3, 'Waaier', '1', '0', '2')",
                    "INSERT INTO TBU008 (KEYID, FLD_OM) VALUES (1, 'Fabrikant')",
                    "INSERT INTO TBU010 (FLD_OM, FLD_AD, FLU001, FLU002, FLU004, FLU005) VALUES ('Fabrikant', 1, 2, 1, '1', '1')",
                    "INSERT INTO TBU010 (FLD_OM, FLD_AD, FLU001, FLU002, FLU004, FLU005) VALUES ('Fabrikant', 1, 3, 1, '1', '1')",
                    "INSERT INTO TBU009 (KEYID, FLD_OM, FLU001, FLU002) VALUES (7, 'Flygt', 1, 2)",
                    "INSERT INTO TAB052 (KEYID, FLD_ID, FLD_OM) VALUES (2, '2', 'Redelijk')",
                    "INSERT INTO TAB034 (KEYID, FLD_AD, FLD001, FLU002, FLU004, FLU007) VALUES (11, 1, 1, 2, 2, 'Roest')",
                    "INSERT INTO TAB034 (KEYID, FLD_AD, FLD001, FLD009, FLU001, FLU004) VALUES (12, 1, 1, 8, 'P1', 3)",
                    "INSERT INTO TBU007 (FLU001, FLU002, FLU003) VALUES (11, 1, 7)",
                    "INSERT INTO TBU012 (KEYID, FLU001, FLU002, FLU003) VALUES (20, '1', 'gemaal.jpg', 'Foto')",
                    "INSERT INTO TBU012 (KEYID, FLU001, FLU002, FLU003) VALUES (21, '3', 'schema.pdf', 'Schema')",
                    "INSERT INTO TBU012 (KEYID, FLU001, FLU002) VALUES (22, '1', 'achterkant.jpg')",
                    "INSERT INTO TBU013 (FLD_OM, FLU001, FLU002, FLU003) VALUES ('Voorkant', 20, '2', 1)",
                    "INSERT INTO TBU013 (FLD_OM, FLU001, FLU002, FLU004) VALUES ('Schema', 21, '2', 11)"}
                Assert.True(sw.ExecuteDB(statement, False), statement)
            Next
            Dim server As New Server(sw)
            server.Cache.CacheTime = 10

            Dim asset As New AssetModel(1, server)
            Assert.Equal("Gemaal Centrum", asset.Description.Value)
            Assert.Equal("Gemaal", asset.AssetSortName)
            Assert.Equal("Amersfoort", asset.City.Values.Single.Description)
            Assert.Equal("Voorkant", asset.Images.Single.Description)
            Assert.False(asset.ImageNavigator.HasNextImage)
            Dim cabinet = asset.Groups("3").Components.Single
            Assert.Equal("Electrische installatie", asset.Groups("3").Description)
            Assert.Equal("Schakelkast", cabinet.LabelText)
            Assert.Equal("schema.pdf", cabinet.Document.FileName)
            Assert.Equal(7, cabinet.Values.Single.Value)
            Assert.Equal("Flygt", cabinet.Values.Single.ValueItems.Single.Description)
            Assert.Equal("P1", asset.Pumps.Single.Groups("1").Description)
            Assert.Equal("Roest", asset.Conditions.Single.Remark.Value)
            Assert.Equal(2, asset.Conditions.Single.Condition.Value)
            ' The new link clears the cached document list, so the navigator sees both.
            asset.AddDocument(22, False)
            Assert.True(asset.ImageNavigator.HasNextImage)

            ' Saved to XML, changed offline, then saved to the database by a model with a server.
            Dim xml As New Xml.XmlDocument
            xml.AppendChild(xml.CreateElement("assets"))
            asset.Save2XML(xml.DocumentElement)
            Dim assetXml = CType(xml.SelectSingleNode("assets/asset"), Xml.XmlElement)
            Assert.NotNull(assetXml.SelectSingleNode("groups/group/components/component/values/value/listvalues/listvalue[@id='7']"))
            Dim offline As New AssetModel(assetXml)
            offline.Description.Value = "Gemaal Noord"
            Assert.Equal("Gemaal Centrum", New AssetModel(1, server).Description.Value)
            ' Read from that XML and written out once more, the change stays pending.
            Dim again As New Xml.XmlDocument
            again.AppendChild(again.CreateElement("assets"))
            Call New AssetModel(assetXml).Save2XML(again.DocumentElement)
            Assert.True(New AssetModel(CType(again.SelectSingleNode("assets/asset"), Xml.XmlElement), server).Save(err))
            Assert.True(New AssetModel(assetXml, server).Save(err))
            Assert.Equal("Gemaal Noord", New AssetModel(1, server).Description.Value)
            ' A new empty record loads, and an asset loaded by id saves without a change.
            Dim created As AssetModel = Nothing
            Assert.True(AssetModel.CreateAsset(server, created, err))
            Assert.Equal("", created.Key)
            Assert.False(New AssetModel(1, server).Save(err))
            ' A database null clears a text field.
            Dim cleared As New AssetModel(1, server)
            cleared.Remarks.Value = DBNull.Value
            Assert.Equal("", cleared.Remarks.ToString)
        End Using
    End Sub

    <Fact>
    Public Sub IViewConnectionReadsStationsSensorValuesAndAlarms()
        ' Under Mono the data service's SOAP client puts System.Web's configuration system in place, which
        ' hides this config's client endpoints from WCF; a fresh AppDomain reads them as the program does.
        Dim domain = AppDomain.CreateDomain("iView", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            domain.DoCallBack(AddressOf IViewJob)
        Finally
            AppDomain.Unload(domain)
        End Try
    End Sub

    Private Shared Sub IViewJob()
        Dim today = Date.UtcNow.Date, yesterday = today.AddDays(-1)
        Dim dataFile = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString("N") & ".xml")
        Dim t = Function(d As Date, time As String) d.ToString("yyyy-MM-dd") & "T" & time & "Z"
        File.WriteAllText(dataFile, "<iview><customer prefix=""AB"">" &
            "<station referenceNumber=""123"" name=""Gemaal 1"" online=""true"" inAlarm=""true"">" &
            "<sensor number=""1"" text=""Hoogwater"" isAlarm=""true"" value=""Ja"">" &
            "<alarm time=""" & t(yesterday, "10:00:00") & """ priority=""2"" active=""true""/>" &
            "<alarm time=""" & t(today, "00:00:30") & """ priority=""1"" confirmed=""true"" inactive=""true""/></sensor>" &
            "<sensor number=""2"" text=""Niveau"" unit=""m"" hasLogs=""true"" value=""1.25"">" &
            "<value time=""" & t(yesterday, "10:00:00") & """>1.20</value><value time=""" & t(today, "00:00:15") & """>1.22</value></sensor>" &
            "</station><station referenceNumber=""124"" name=""Gemaal 2""/></customer></iview>")
        Dim clients = CType(Configuration.ConfigurationManager.GetSection("system.serviceModel/client"), ServiceModel.Configuration.ClientSection)
        Dim host = iViewStub.iViewData.Start(clients.Endpoints(0).Address.Port, dataFile)
        Try
            Dim iView As New IViewConnection
            Dim err As String = ""
            Assert.False(iView.LoadByPrefix("XY", err))
            Assert.False(iView.IsLoaded)
            Assert.True(iView.LoadByPrefix("ab", err))
            Assert.Equal("https://www.i-view.nl/Default.aspx?s=AB123", iView.GetIViewUrl("123"))
            Assert.Equal(2, iView.GetObjects.Count)
            Assert.Null(iView.GetObject("999"))

            Dim station = iView.GetObject("123")
            Assert.Equal("Gemaal 1", station.Description)
            Assert.True(station.InAlarm)
            station.LoadSensors()
            Dim level = DirectCast(station.ValueSensors("2"), ValueSensorInfo)
            Assert.Equal("m", level.Unit)
            Assert.Equal("1.25", level.CurrentValue)
            level.LoadValuesSince(yesterday)
            Assert.Equal({"1.20", "1.22"}, level.ValuesCollection.Values.Select(Function(v) v.Value).ToArray)
            level.LoadValuesSince(yesterday.AddHours(12))
            Assert.Equal({"1.20", "1.22"}, level.ValuesCollection.Values.Select(Function(v) v.Value).ToArray)

            Dim flood = DirectCast(station.AlarmSensors("1"), AlarmSensorInfo)
            Assert.True(flood.InAlarm)
            flood.LoadAlarmsSince(yesterday)
            Dim alarms = flood.AlarmsCollection.Values.ToList
            Assert.Equal(2, alarms.Count)
            Assert.True(alarms(0).Active)
            Assert.Equal(CByte(2), alarms(0).Priority)
            Assert.True(alarms(1).InActive And alarms(1).Confirmed)
            Assert.Same(station, alarms(1).Object)
            Assert.Equal("Hoogwater", alarms(1).Sensor.Description)
        Catch ex As Exception
            ' Xunit's exceptions cannot cross the AppDomain boundary.
            Throw New Exception(ex.ToString)
        Finally
            host.Close()
            File.Delete(dataFile)
        End Try
    End Sub

End Class
