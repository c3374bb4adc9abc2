' Stores string settings as attributes on section elements under an XML document's root, loading
' the file at construction and saving it after every change. Section and key names are looked up
' in lowercase, then in uppercase; new ones are created in lowercase. The reading overloads
' compare the file's last write time and reload when it changed outside. SaveXML records the time
' after each write, so the class's own saves cause no reload. The overloads without a root element
' throw IniFileReaderNotInitializedException until initialization succeeds.
#Region "Imports Statements"

Imports System.Security.Cryptography
Imports System.Text
Imports System.xml
Imports System.IO
Imports BelmeDex.[Shared].Library.Extensions

#End Region

''' <summary>
''' Provides a way to manage Windows XML Settings.
''' </summary>
Public Class XMLSettings



    Private m_XMLFilename As String
    Private m_XmlDoc As XmlDocument
    Private m_initialized As Boolean = False
    ''' <summary>
    ''' Last write time seen for the file; a mismatch in GetSetting triggers a reload.
    ''' </summary>
    Private m_lc As DateTime

#Region "Constructors"

    ''' <summary>
    ''' Initializes the a new instance of the <see cref="XMLSettings"/> class using the specified XMLFilename.
    ''' </summary>
    ''' <param name="XMLFilename">The XML file name that contains the settings.</param>
    Public Sub New(ByVal XMLFilename As String)
        InitFileReader(XMLFilename)
    End Sub

#End Region

#Region "Methods"

    Private Sub InitFileReader(ByVal XMLFilename As String)
        m_XmlDoc = New XmlDocument()
        ' With no resolver, loading fetches no external DTDs or entities.
        m_XmlDoc.XmlResolver = Nothing
        ' make sure the file is not barren
        If XMLFilename Is Nothing OrElse XMLFilename.Trim() = "" Then
            ' A blank name leaves the instance uninitialized and m_XMLFilename unset.
            Return
        End If
        m_XMLFilename = XMLFilename

        Try
            m_XmlDoc.Load(XMLFilename)
            m_lc = File.GetLastWriteTime(m_XMLFilename)
            m_initialized = True
        Catch
            ' An existing file that cannot be loaded is kept beside it as .bak.
            If File.Exists(XMLFilename) Then File.Copy(XMLFilename, XMLFilename & ".bak", True)
            ' A missing or unreadable file is replaced by an empty settings root that is saved at
            ' once, and the instance still counts as initialized.
            m_XmlDoc.LoadXml("<?xml version=""1.0"" encoding=""UTF-8""?><settings></settings>")
            SaveXML()
            m_initialized = True
        End Try

    End Sub
#End Region

    Public ReadOnly Property Initialized() As Boolean
        Get
            Return m_initialized
        End Get
    End Property

#Region "SetSetting Methods"

    ''' <summary>
    ''' Passing True lets GetItem create the section and key, so this returns False only for an
    ''' empty section or key name. Every successful set rewrites the whole file.
    ''' </summary>
    Public Function SetSetting(
      ByVal root As XmlElement,
      ByVal sectionName As String,
      ByVal keyName As String,
      ByVal newValue As String) As Boolean

        Dim attrib As XmlAttribute = GetItem(root, sectionName, keyName, True)

        If Not (attrib Is Nothing) Then
            attrib.Value = newValue
            SaveXML()
            Return True
        Else
            Return False
        End If

    End Function

    Public Function SetSetting(ByVal sectionName As String, ByVal keyName As String, ByVal newValue As String) As Boolean

        If Not Initialized Then
            Throw New IniFileReaderNotInitializedException()
        End If

        Return SetSetting(m_XmlDoc.DocumentElement, sectionName, keyName, newValue)

    End Function

#End Region

#Region "GetSetting Methods"


    Public Function GetSetting(ByVal root As XmlElement, ByVal sectionName As String, ByVal keyName As String) As String

        Dim attrib As XmlAttribute

        attrib = GetItem(root, sectionName, keyName)
        If Not (attrib Is Nothing) Then
            Return (attrib.Value.ToString())
        Else
            Return Nothing
        End If

    End Function

    Public Function GetSetting(ByVal sectionName As String, ByVal keyName As String) As String

        If Not Initialized Then
            Throw New IniFileReaderNotInitializedException()
        End If

        ' If another writer saved the file since the last load or save, the document is reread
        ' first.
        If Not m_lc.Equals(File.GetLastWriteTime(m_XMLFilename)) Then
            m_XmlDoc.Load(m_XMLFilename)
            m_lc = File.GetLastWriteTime(m_XMLFilename)
        End If

        Return GetSetting(m_XmlDoc.DocumentElement, sectionName, keyName)

    End Function

    Public Function GetSetting(ByVal sectionName As String, ByVal keyName As String, ByVal defaultValue As String) As String

        Dim ret As String = GetSetting(sectionName, keyName)

        ' In VB a string compared with Nothing is treated as "", so both tests hold for a missing
        ' key and an empty value alike. Either case stores and returns the default.
        If ret = Nothing AndAlso ret = "" Then
            SetSetting(sectionName, keyName, defaultValue)
            Return defaultValue
        End If

        Return ret

    End Function

#End Region

#Region "Get DOM Element Methods"

    ''' <summary>
    ''' The section name is used as an XPath relative to root. For "General", the lookup tries
    ''' "general" then "GENERAL". A mixed-case element named General is never matched, and with
    ''' create a new "general" element is added instead.
    ''' </summary>
    Private Function GetSection(ByVal root As XmlElement, ByVal sectionName As String, ByVal create As Boolean) As XmlElement

        If sectionName = Nothing OrElse sectionName = "" Then
            Return Nothing
        End If

        Dim section As XmlElement = DirectCast(root.SelectSingleNode(sectionName.ToLower()), XmlElement)

        If root.SelectSingleNode(sectionName.ToLower()) Is Nothing And root.SelectSingleNode(sectionName.ToUpper()) Is Nothing And create Then

            section = createSection(root, sectionName.ToLower())

        ElseIf root.SelectSingleNode(sectionName.ToLower()) IsNot Nothing Then

            section = DirectCast(root.SelectSingleNode(sectionName.ToLower()), XmlElement)

        Else

            section = DirectCast(root.SelectSingleNode(sectionName.ToUpper()), XmlElement)
        End If

        Return section

    End Function

    Private Function GetSection(ByVal root As XmlElement, ByVal sectionName As String) As XmlElement
        Return GetSection(root, sectionName, False)
    End Function

    Private Function GetItem(ByVal root As XmlElement, ByVal sectionName As String, ByVal keyName As String) As XmlAttribute
        Return GetItem(root, sectionName, keyName, False)
    End Function

    ''' <summary>
    ''' Keys are attributes of the section element. A missing key, when create is set, is added in
    ''' lowercase with an empty value. The lowercase node is preferred, and Nothing is returned when
    ''' neither case exists.
    ''' </summary>
    Private Function GetItem(ByVal root As XmlElement, ByVal sectionName As String, ByVal keyName As String, ByVal create As Boolean) As XmlAttribute

        If keyName Is Nothing OrElse keyName = "" Then
            Return Nothing
        End If

        Dim section As XmlElement = GetSection(root, sectionName, create)

        If Not (section Is Nothing) Then

            If section.HasAttribute(keyName.ToLower()) = False And section.HasAttribute(keyName.ToUpper()) = False And create = True Then
                section.SetAttribute(keyName.ToLower(), "")
            End If

            If section.HasAttribute(keyName.ToLower()) Then
                Return section.GetAttributeNode(keyName.ToLower())
            Else
                Return section.GetAttributeNode(keyName.ToUpper())
            End If

        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' The first "/" token names a lowercase child that is reused or appended. When more tokens
    ''' remain, the rest of the path recurses from that child, so the deepest element is returned.
    ''' </summary>
    Private Function createSection(ByRef root As XmlElement, ByVal sectionPath As String) As XmlElement
        Dim section As XmlElement
        Dim sectionName As String

        sectionName = sectionPath.GetFirstToken("/"c)
        If root.SelectSingleNode(sectionName.ToLower()) Is Nothing Then
            section = m_XmlDoc.CreateElement(sectionName.ToLower())
            root.AppendChild(section)
        Else
            section = DirectCast(root.SelectSingleNode(sectionName.ToLower()), XmlElement)
        End If

        If sectionPath.CountTokens("/"c) > 1 Then section = createSection(section, sectionPath.GetLastTokens(-1, "/"c))
        Return section

    End Function

    Private Sub SaveXML()
        m_XmlDoc.Save(m_XMLFilename)
        ' Records the new write time so the next GetSetting does not reload this save.
        m_lc = File.GetLastWriteTime(m_XMLFilename)
    End Sub

#End Region

End Class
