' Builds an XmlDocument listing the database paths that apply to the current Windows user, read
' from two ini files. A shared ini under the common application data folder gives, in its DD
' section, a directory holding sw_dd.ini, which is then searched. A Path in the user's own section
' wins. Otherwise a MultiDB number, taken from the user first and from DD next, picks either a
' user entry in the DATABASE section or a whole list of Path values. The result is a "databases"
' root of "database" elements, and the function returns True only if at least one was added.
Imports System.Xml
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions


Public Class SW

    Public Shared Function GetDatabases(ByRef xml As Xml.XmlDocument) As Boolean

        Dim multiDB As Integer
        Dim DBPath As String = ""

        ' The ByRef argument is always replaced, so the caller gets a document with a root element
        ' even when the ini file is missing and False is returned.
        xml = New Xml.XmlDocument
        Dim databases = xml.CreateElement("databases")
        xml.AppendChild(databases)

        Dim iniFile As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).EndWithSlash + "DraviLor\SmartWare\sw2000.ini"
        If IO.File.Exists(iniFile) Then
            Dim c = New BelmeDex.Shared.Library.ConfigFiles.Config.IniConfigSource(iniFile)
            c.CaseSensitive = False
            Dim Path = c.Configs("DD").GetString("Path")
            ' get multidb for user
            Dim c2 = New ConfigFiles.Config.IniConfigSource(New ConfigFiles.Ini.IniDocument(Path.EndWithSlash + "sw_dd.ini", BelmeDex.Shared.Library.ConfigFiles.Ini.IniFileType.WindowsStyle))
            c2.CaseSensitive = False
            Dim Conf1 = c2.Configs(Environment.UserName)
            If (Conf1 IsNot Nothing) Then
                multiDB = Conf1.GetInt("MultiDB", -1)
                DBPath = Conf1.GetString("Path", "")
            Else
                ' -1 marks "not set for this user", so the fallback below reads MultiDB from the
                ' DD section instead.
                multiDB = -1
            End If

            ' get multidb for ddi
            If DBPath.Length = 0 Then
                If multiDB < 0 Then multiDB = c.Configs("DD").GetInt("MultiDB", 0)
                ' MultiDB 0, the default, skips the multi-database lookup, leaving no elements and
                ' a False result.
                If multiDB > 0 Then
                    Dim ConfDB = c2.Configs("DATABASE")
                    If ConfDB IsNot Nothing Then DBPath = ConfDB.GetString(Environment.UserName, "")
                    If DBPath.Length = 0 Then
                        Dim section As String = "DatABASE"
                        ' Example: MultiDB 1 reads section "DatABASE", MultiDB 3 reads
                        ' "DatABASE_3".
                        If multiDB > 1 Then section = section + "_" + multiDB.ToString
                        Dim SectionConf = c2.Configs(section)
                        If SectionConf IsNot Nothing Then
                            ' Each Path value is split by GetToken: its first token becomes the
                            ' path attribute and its second the description.
                            Dim DBPaths = SectionConf.GetValues("Path")
                            Dim x As XmlElement
                            For Each sPath In DBPaths
                                x = xml.CreateElement("database")
                                x.SetAttribute("path", sPath.GetToken(1))
                                x.SetAttribute("description", sPath.GetToken(2))
                                databases.AppendChild(x)
                            Next
                        End If
                    End If
                End If
            End If
        End If
        ' A single path comes from the user section or the DATABASE entry and has no description;
        ' when it is set, the section list above was never read.
        If DBPath.Length > 0 Then
            Dim x As XmlElement = xml.CreateElement("database")
            x.SetAttribute("path", DBPath)
            databases.AppendChild(x)
        End If
        Return databases.HasChildNodes
    End Function


End Class
