Imports System.IO
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.AldeNor.Library.Definitions.Base
Imports BelmeDex.AldeNor.Library.Helpers

Public Class AldeNorLibraryTests

    <Fact>
    Public Sub CalculateFilterDatesGivesPeriodsFromToday()
        Dim today = Date.Today, dateFrom As Date, dateTill As Date
        Dim monthStart = today.AddDays(1 - today.Day)
        DateFunctions.CalculateFilterDates("M-1;1", dateFrom, dateTill, 0)
        Assert.Equal(monthStart.AddMonths(-1), dateFrom)
        Assert.Equal(monthStart, dateTill)
        DateFunctions.CalculateFilterDates("j;1", dateFrom, dateTill, 1)
        Assert.Equal(New Date(today.Year + 1, 1, 1), dateFrom)
        Assert.Equal(New Date(today.Year + 2, 1, 1), dateTill)
        DateFunctions.CalculateFilterDates("W;2", dateFrom, dateTill, 0)
        Assert.Equal(DayOfWeek.Sunday, dateFrom.DayOfWeek)
        Assert.Equal(dateFrom.AddDays(14), dateTill)
        DateFunctions.CalculateFilterDates("2024-03-01;2", dateFrom, dateTill, 0)
        Assert.Equal(New Date(2024, 3, 3), dateTill)
        ' Without a count only the start is set.
        dateTill = Date.MinValue
        DateFunctions.CalculateFilterDates("-7", dateFrom, dateTill, 0)
        Assert.Equal(today.AddDays(-7), dateFrom)
        Assert.Equal(Date.MinValue, dateTill)
    End Sub

    <Fact>
    Public Sub FormDefinitionReadsRowsColumnsAndTabs()
        Dim form As New FormDefinition
        form.LoadFromDef("<FORM TABLENAME=""TAB050"" SHOWDOCUMENTS=""0""><TABPAGES>" &
            "<TABPAGE NAME=""TOP""><ROWS><ROW COLS=""2"" HEADER=""1"">" &
            "<COLUMN FIELD=""FLD001"" TYPE=""0"" LENGTH=""200"" CAPTION=""Naam"" ENABLED=""1""/>" &
            "<COLUMN FIELD=""FLD002"" TYPE=""7"" LIST=""Open;Dicht"" COL=""2"" ENABLED=""0""/></ROW></ROWS></TABPAGE>" &
            "<TABPAGE NAME=""Details""><ROWS><ROW COLS=""1"" HEADER=""0"">" &
            "<COLUMN FIELD=""FLD003"" TYPE=""15"" TABLE=""TAB001"" SEARCHITEM=""1"" ENABLED=""1""/>" &
            "<COLUMN FIELD=""FLD004"" TYPE=""17"" DISPLAYTYPE=""12"" HEIGTINROWS=""4"" ENABLED=""1""/>" &
            "<COLUMN FIELD=""FLD005"" TYPE=""16"" STARTTIME=""8:00"" ENABLED=""1""/></ROW></ROWS></TABPAGE>" &
            "<TABPAGE NAME=""Oud"" ID=""1""/></TABPAGES></FORM>", "nl")
        Assert.Equal("TAB050", form.TableName)
        Assert.False(form.ShowDocuments)
        Assert.Equal(2, form.Elements.Count)
        Dim row = DirectCast(form.Elements(0), FormRowElement)
        Assert.True(row.header)
        Dim text = DirectCast(row.Elements(0), FormColumnElement)
        Assert.Equal(controlTypes.TextBox, text.ControlType)
        Assert.Equal(3, text.Rowspan)
        Assert.Equal("Naam", text.Field.FormLabel)
        Assert.True(text.Enabled)
        Dim list = DirectCast(row.Elements(1), FormColumnElement)
        Assert.Equal(FieldTypeEnum.List, list.Field.DataType)
        Assert.Equal("Dicht", list.Field.ListItems(1).Value)
        Assert.Equal(2, list.Column)
        Dim tab = DirectCast(form.Elements(1), FormTabPageElement)
        Assert.Equal("Details", tab.Name)
        Dim cells = tab.Elements(0).Elements.Cast(Of FormColumnElement).ToList
        Assert.Equal(controlTypes.RelationListBox, cells(0).ControlType)
        Assert.Equal("FLD_KS", cells(0).Relation.SearchField)
        Assert.Equal(FieldTypeEnum.Relation, cells(0).Field.DataType)
        Assert.Equal(controlTypes.DocumentPictureBox, cells(1).ControlType)
        Assert.Equal(4, cells(1).Rowspan)
        Assert.Equal(controlTypes.TimeBox, cells(2).ControlType)
        Assert.Equal(FieldTypeEnum.DateTime, cells(2).Field.DataType)
        Assert.Equal(1, cells(2).DateTime.TimeInterval)
    End Sub

    <Fact>
    Public Sub QueryDefinitionReadsFieldsParametersAndReport()
        Dim query As New Definitions.Query.QueryDefinition
        query.LoadFromDef("<QUERY QUERYNAME=""Storingen"" TABLE=""TAB050"" NAME=""Storing"">" &
            "<TRANSLATIONS><TRANSLATION ATTRIBUTE=""NAME"" LANGUAGE=""en"">Failure</TRANSLATION></TRANSLATIONS>" &
            "<FIELDS><FIELD FIELDNAME=""TAB050.FLD002"" FIELDTYPE=""0"" LENGTH=""1"" MASK=""Open;Dicht;Vervallen"" VISIBLE=""1""/>" &
            "<FIELD FIELDNAME=""FLD003"" FIELDTYPE=""2"" MASK="""" WIDTH=""80""/></FIELDS>" &
            "<PARAMETERS><PARAMETER NAME=""Datum"" FIELDTYPE=""3"" FROMTILL=""1"" DEFAULT1=""M"" DEFAULT2=""1"" MASK=""""/>" &
            "<PARAMETER NAME=""Status"" FIELDTYPE=""0"" LENGTH=""1"" MASK=""Open;Dicht""/></PARAMETERS>" &
            "<REPORT TEMPLATE=""storing.rpt""/></QUERY>", "en")
        Assert.Equal("Storingen", query.QueryName)
        Assert.Equal("Failure", query.Name)
        Assert.Equal("storing.rpt", query.Template)
        Dim status = query.Fields("TAB050_FLD002")
        Assert.Equal(FieldTypeEnum.List, status.DataType)
        Assert.Equal(3, status.ListItems.Count)
        Assert.Equal(FieldTypeEnum.Valuta, query.Fields("FLD003").DataType)
        Assert.Equal(80, query.Fields("FLD003").Width)
        Dim datum = query.Parameters("Datum")
        Assert.Equal(FieldTypeEnum.Date, datum.DataType)
        Assert.Equal(ParameterTypeEnum.FromTill, datum.Type)
        Assert.Equal("1", datum.DefaultValue2)
        Dim param = query.Parameters("Status")
        Assert.Equal(FieldTypeEnum.List, param.DataType)
        Assert.Equal("Dicht", param.ListItems(1).Value)
        Assert.Equal("", param.Mask)
    End Sub

    <Fact>
    Public Sub QueryDefinitionSkipsComments()
        Dim query As New Definitions.Query.QueryDefinition
        query.LoadFromDef("<QUERY QUERYNAME=""Storingen""><!-- velden --><FIELDS><!-- status -->" &
            "<FIELD FIELDNAME=""FLD002"" FIELDTYPE=""0"" MASK=""""/></FIELDS></QUERY>", "nl")
        Assert.True(query.Fields.ContainsKey("FLD002"))
    End Sub

    <Fact>
    Public Sub TableDefinitionReadsFieldsAndRelations()
        Dim table As New Definitions.Table.TableDefinition
        table.LoadFromDef("<TABLE TABLENAME=""TAB050"" NAME=""Storingen""><FIELDS>" &
            "<FIELD FIELDNAME=""FLD001"" TYPE=""1"" REQUIRED=""1""/>" &
            "<FIELD FIELDNAME=""FLD002"" LENGTH=""1"" LIST=""Open;Dicht"" TYPE=""0""/>" &
            "<FIELD FIELDNAME=""FLD006"" TYPE=""1""><RELATION TABLE=""TAB001"" DELETE=""1"" FILTER=""FLD_AD=1""/><SQL>SELECT 1</SQL></FIELD>" &
            "</FIELDS></TABLE>", "nl")
        Assert.Equal("TAB050", table.TableName)
        Assert.Equal(FieldTypeEnum.Numeric, table.Fields("FLD001").DataType)
        Assert.True(table.Fields("FLD001").Required)
        Assert.Equal(FieldTypeEnum.List, table.Fields("FLD002").DataType)
        Dim relation = table.Fields("FLD006")
        Assert.Equal(FieldTypeEnum.Relation, relation.DataType)
        Assert.Equal("TAB001", relation.Relation)
        Assert.True(relation.DeleteChildRows)
        Assert.Equal("FLD_AD=1", relation.RelationFilter)
        Assert.Equal("SELECT 1", relation.Virtual)
    End Sub

    <Fact>
    Public Sub GetDatabasesReadsTheIniFiles()
        Dim swFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "DraviLor", "SmartWare")
        Dim ddFolder = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(swFolder)
        Directory.CreateDirectory(ddFolder)
        Try
            File.WriteAllLines(Path.Combine(swFolder, "sw2000.ini"), {"[DD]", "Path=" & ddFolder, "MultiDB=2"})
            Dim ddIni = Path.Combine(ddFolder, "sw_dd.ini")
            File.WriteAllLines(ddIni, {"[Database]", "[Database_2]", "Path=D:\Data\Noord;Noord", "Path=D:\Data\Zuid;Zuid"})
            Dim xml As Xml.XmlDocument = Nothing
            SW.GetDatabases(xml)
            Dim databases = xml.SelectNodes("databases/database")
            Assert.Equal(2, databases.Count)
            Assert.Equal("D:\Data\Zuid", databases(1).Attributes("path").Value)
            Assert.Equal("Zuid", databases(1).Attributes("description").Value)
            ' A section for the user names one database and wins over the list.
            File.AppendAllLines(ddIni, {"[" & Environment.UserName & "]", "Path=E:\Eigen"})
            SW.GetDatabases(xml)
            Assert.Equal("<databases><database path=""E:\Eigen"" /></databases>", xml.OuterXml)
        Finally
            File.Delete(Path.Combine(swFolder, "sw2000.ini"))
            Directory.Delete(ddFolder, True)
        End Try
    End Sub

End Class
