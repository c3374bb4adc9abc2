' Manages inspection records in table TBU004 as in-memory models that can move between the
' database and an XML form. The shared routines change the state column FLU003 in bulk, add new
' inspections, and move inspections between the database and an offline XML file whose path is
' kept in the registry. An instance loads a row and its stored XML (FLU005) through loadData and
' builds its fields, pumps, groups and measurements with LoadFromXML. Save2XML writes the same
' structure back out. SaveXMLToDB saves to the database only the parts whose XML fields carry
' changed='1', then saveXML stores the whole owner document again.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.IO
Imports System.Xml
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinSchedule
Imports Infragistics.Win.UltraWinChart
Imports Infragistics.Win.UltraWinGauge

Imports Galderia.SAM

Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions
Imports BelmeDex.AldeNor.Library
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.Misc



''' <summary>
''' Field column mapping used throughout: FLU001 object id, FLD_OM description, FLU002 inspection
''' date, FLU003 state, FLU004 inspected-by text, FLU005 XML, FLU006 inspector, FLU007 supplier,
''' FLU008 remarks.
''' </summary>
Public Class InspectionModel
    Inherits baseModel

#Region "Inspection actions"
    ''' <summary>
    ''' Sets the state of each listed inspection to '2', reusing one SWRecord for all keys. Keys
    ''' that fail to load are skipped silently but still advance the progress bar.
    ''' </summary>
    Public Shared Sub CloseInspections(ByVal keys As ArrayList)
        ' Counts only records whose save succeeded; it is what the closing message reports.
        Dim saved As Integer
        ' Save receives this by reference. A non-empty value after the loop means a save failed
        ' and the loop stopped there.
        Dim message As String = ""

        Dim progressControl As New ProgressForm
        progressControl.ShowProgress(String.Format("{0} inspectie(s) opslaan.", keys.Count), keys.Count, True)

        Dim record As SWRecord = Main.SW.GetRecord("TBU004")
        For Each key As Integer In keys
            If record.Load(key) Then
                record.PutField("FLU003", "2")
                If record.Save(message) Then
                    ' The cache entries tagged with the table are cleared after each save, so
                    ' later cached reads of TBU004 see the new state.
                    Main.Cache.ClearWithTag("TBU004")
                    saved += 1
                Else
                    ' The first failed save ends the whole batch; the remaining keys are left
                    ' untouched.
                    Exit For
                End If
            End If
            progressControl.Addvalue()
            If progressControl.IsCancelled Then
                Exit For
            End If
        Next
        ' Three outcomes are possible: a full run, a save error (message set), or a cancel with no
        ' error. If an error and a cancel both happen, the error text wins because the second
        ' branch is tested first.
        If Not progressControl.IsCancelled And message.Length = 0 Then
            progressControl.ShowCloseButton(String.Format("Er zijn {0} inspecties afgesloten.", saved))
        ElseIf message.Length > 0 Then
            progressControl.ShowCloseButton(String.Format("Bij het afsluiten van inspecties is een foutmelding opgetreden, er zijn maar {0} inspecties afgesloten. Foutmelding: {1}", saved, message))
        Else
            progressControl.ShowCloseButton(String.Format("Het afsluiten van inspecties is afgebroken, er zijn maar {0} inspecties afgesloten.", saved))
        End If
        progressControl = Nothing
        record = Nothing
    End Sub

    ''' <summary>
    ''' Reopens inspections by putting their state back to '1' and clearing the inspection date
    ''' FLU002. The loop, stop and message rules are the same as in CloseInspections.
    ''' </summary>
    Public Shared Sub ResetOfflineInspections(ByVal keys As ArrayList)
        Dim saved As Integer
        Dim message As String = ""

        Dim progressControl As New ProgressForm
        progressControl.ShowProgress(String.Format("{0} offline inspectie(s) herstellen", keys.Count), keys.Count, True)

        Dim record As SWRecord = Main.SW.GetRecord("TBU004")
        For Each key As Integer In keys
            If record.Load(key) Then
                record.PutField("FLU003", "1")
                ' Clearing FLU002 removes the inspection date, so a reset inspection looks like
                ' one not yet carried out.
                record.PutField("FLU002", Nothing)
                If record.Save(message) Then
                    Main.Cache.ClearWithTag("TBU004")
                    saved += 1
                Else
                    Exit For
                End If
            End If
            progressControl.Addvalue()
            If progressControl.IsCancelled Then
                Exit For
            End If
        Next
        If Not progressControl.IsCancelled And message.Length = 0 Then
            progressControl.ShowCloseButton(String.Format("Er zijn {0} offline inspecties hersteld.", saved))
        ElseIf message.Length > 0 Then
            progressControl.ShowCloseButton(String.Format("Bij het herstellen van offline inspecties is een foutmelding opgetreden, er zijn maar {0} inspecties hersteld. Foutmelding: {1}", saved, message))
        Else
            progressControl.ShowCloseButton(String.Format("Het herstellen van offline inspecties is afgebroken, er zijn maar {0} inspecties hersteld.", saved))
        End If
        progressControl = Nothing
        record = Nothing
    End Sub
    ''' <summary>
    ''' Adds one new open inspection per object id in keys, all with the same description and
    ''' supplier. A supplier of 0 is stored when the caller gives none.
    ''' </summary>
    Public Shared Sub GenerateInspections(ByVal keys As ArrayList, ByVal description As String, Optional ByVal supplier As Integer = 0)
        Dim saved As Integer
        Dim message As String = ""

        Dim progressControl As New ProgressForm
        progressControl.ShowProgress(String.Format("{0} inspectie(s) aanmaken.", keys.Count), keys.Count, True)

        Dim record As SWRecord = Main.SW.GetRecord("TBU004")
        For Each key As Integer In keys
            ' Add prepares a fresh record on the same SWRecord each pass, so each key gets its own
            ' new row.
            If record.Add Then
                record.PutField("FLU001", key)
                record.PutField("FLU003", "1")
                record.PutField("FLD_OM", description)
                record.PutField("FLU007", supplier)

                ' Unlike the close and reset routines, a failed save does not stop the loop: that
                ' key is simply not counted and the loop goes on. Only cancelling stops it early.
                If record.Save(message) Then
                    Main.Cache.ClearWithTag("TBU004")
                    saved += 1
                End If
            End If
            progressControl.Addvalue()
            If progressControl.IsCancelled Then
                Exit For
            End If
        Next
        If Not progressControl.IsCancelled Then
            progressControl.ShowCloseButton(String.Format("Er zijn {0} inspecties aangemaakt.", saved))
        Else
            progressControl.ShowCloseButton(String.Format("Het genereren van inspecties is afgebroken niet alle inspecties zijn aangemaakt.", saved))
        End If
        progressControl = Nothing
        record = Nothing
    End Sub
    ''' <summary>
    ''' Adds a single open inspection for objectId. On success it returns True and sets the ByRef
    ''' inspection to a model freshly loaded from the new KEYID. On failure [Error] holds the save
    ''' message and inspection is left unchanged.
    ''' </summary>
    Public Shared Function CreateInspection(ByVal objectId As Integer, ByRef inspection As InspectionModel, Optional ByRef [Error] As String = "") As Boolean
        Dim record As SWRecord = Main.SW.GetRecord("TBU004")
        If record.Add Then
            record.PutField("FLU001", objectId)
            record.PutField("FLU003", "1")
            If record.Save([Error]) Then
                Main.Cache.ClearWithTag("TBU004")
                ' The model is loaded by KEYID after the cache clear, so its constructor reads the
                ' just-saved row and not a stale cached one.
                inspection = New InspectionModel(record.GetField("KEYID"))
                Return True
            End If
        End If
        record = Nothing
        Return False
    End Function
#End Region

#Region "Actions with OfflineMode"
    ''' <summary>
    ''' Verwerk opgehaalde measurements.xml en slaat deze op in de database.
    ''' </summary>
    Public Shared Sub SaveOfflineInspectionsToDB()
        ' Counts inspections whose SaveXMLToDB returned True, meaning at least one field was
        ' flagged as changed.
        Dim inspectionsSavedInDB As Integer

        Dim measurementsFile As New XmlDocument
        Dim measurementsRootElem As XmlElement
        Dim inspectionRootElem As XmlElement
        Dim inspectionElem As XmlElement
        Dim inspection As InspectionModel

        'Laad offline bestand
        Dim measurementsFileName As String = Registry.Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp".EndWithSlash & Registry.Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp", "Organisation", ""), "OfflineFileName", "")
        ' The file path comes from the OfflineFileName value under the organisation subkey, as
        ' written by SaveInspectionsToOfflineMap.
        measurementsFile.Load(measurementsFileName)

        'Loop meetpunten
        measurementsRootElem = measurementsFile.DocumentElement
        ' Only files written with version attribute "2" are processed; any other value just shows
        ' a warning and nothing is saved.
        If measurementsRootElem.GetAttribute("version") = "2" Then
            Dim progressControl As New ProgressForm
            ' The XPath picks inspections where any descendant field, at any depth, has
            ' changed='1'; unchanged inspections are neither counted nor saved.
            progressControl.ShowProgress(String.Format("{0} inspectie(s) opslaan.", measurementsRootElem.SelectNodes("inspection[.//field/@changed='1']").Count), measurementsRootElem.SelectNodes("inspection[.//field/@changed='1']").Count, True)
            For Each inspectionElem In measurementsRootElem.SelectNodes("inspection[.//field/@changed='1']")
                'Alleen als de inspectie is gewijzigd
                Dim xmlDoc As XmlDocument = New XmlDocument
                ' Each inspection is copied into its own document with an "inspections" root. The
                ' model's saveXML stores its owner document's OuterXml in FLU005, so the copy
                ' makes each row receive only its own inspection and not the whole offline file.
                xmlDoc.AppendChild(xmlDoc.CreateElement("inspections"))
                Dim importedNode As XmlNode = xmlDoc.ImportNode(inspectionElem, True)
                xmlDoc.DocumentElement.AppendChild(importedNode)
                inspectionRootElem = xmlDoc.SelectSingleNode("inspections/inspection")

                ' offlineMode False makes saveXML write to the database instead of back to the
                ' offline file.
                inspection = New InspectionModel(inspectionRootElem, False)
                If inspection.SaveXMLToDB Then
                    inspectionsSavedInDB += 1
                    ' The flags are reset on the copy during the save. Only when none remain are
                    ' the matching fields in the original file reset to '0', so a partly failed
                    ' save stays flagged for the next run.
                    If inspectionRootElem.SelectNodes(".//field[@changed='1']").Count = 0 Then
                        For Each changedField As XmlElement In inspectionElem.SelectNodes(".//field[@changed='1']")
                            changedField.SetAttribute("changed", "0")
                        Next
                    End If
                End If
                progressControl.Addvalue()
                If progressControl.IsCancelled Then
                    Exit For
                End If
            Next

            If Not progressControl.IsCancelled Then
                ' The offline file is rewritten only when the run was not cancelled, so after a
                ' cancel the changed flags from this run are not stored on disk.
                measurementsFile.Save(measurementsFileName)
                progressControl.ShowCloseButton(String.Format("Er zijn {0} inspecties opgeslagen. De offline inspecties zijn nog beschikbaar.", inspectionsSavedInDB))
            Else
                progressControl.ShowCloseButton(String.Format("Verwerken inspecties is afgebroken niet alle inspecties zijn opgeslagen.", inspectionsSavedInDB))
            End If
            progressControl = Nothing
        Else
            MsgBox("Deze offline versie is met een oudere versie van GaldeRia SAM gemaakt en wordt niet meer ondersteund.", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Haalt measurements op van database en zet deze in xml bestand. uitvoeren als Administrator (actionAsAdmin=true!)
    ''' </summary>
    Public Shared Sub SaveInspectionsToOfflineMap(ByVal keys As ArrayList)
        Dim dtRecords As DataTable = Nothing
        Dim offlineMeasurements As New XmlDocument
        Dim measurementsRootElem As XmlElement
        Dim inspection As InspectionModel
        Dim measurementsFileName As String

        Dim inspectionsExported As Integer
        Dim progressControl As ProgressForm
        Dim doExport As Boolean = True

        ' A HasOfflineData value of 2 means an export file already exists; answering No leaves
        ' doExport False and nothing happens.
        If Registry.Functions.ReadCUInteger("Software\GaldeRia systems\SAM\WinApp".EndWithSlash & Registry.Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp", "Organisation", ""), "HasOfflineData", 0) = 2 Then
            If MsgBox("Er is al een bestand met offline gegevens deze worden overschreven. Doorgaan?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical) = MsgBoxResult.No Then doExport = False
        End If

        If doExport Then
            Try
                'Ophalen data
                progressControl = New ProgressForm
                progressControl.ShowBusy("Lijst met beschikbare inspecties ophalen", False)
                'inspectionsRoot ophalen
                measurementsRootElem = offlineMeasurements.CreateElement("inspections")
                ' Version "2" is the value SaveOfflineInspectionsToDB later requires before it
                ' reads the file back.
                measurementsRootElem.SetAttribute("version", 2)
                offlineMeasurements.AppendChild(measurementsRootElem)
                ' Selects open inspections (FLU003 = '1') of objects with FLU060 = '1'. The GUID
                ' subquery keeps only the inspection with the highest KEYID per object. Rows are
                ' sorted by the joined TAB002 id and the TAB023 and TAB009 descriptions, with
                ' NULLs treated as empty strings.
                If Main.SW.GetDataDB(dtRecords, "SELECT TBU004.KEYID FROM TAB002 RIGHT JOIN (TAB009 RIGHT JOIN (TAB023 RIGHT JOIN (TAB008 RIGHT JOIN (TAB033 RIGHT JOIN TBU004 ON TBU004.FLU001 = TAB033.KEYID) ON TAB008.KEYID = TAB033.FLD003) ON TAB023.KEYID = TAB033.FLD001) ON TAB009.KEYID = TAB033.FLD002) ON TAB033.FLD006 = TAB002.KEYID WHERE TAB033.FLU060 = '1' AND NOT TAB033.KEYID IS NULL AND TBU004.FLU003 = '1' AND TBU004.GUID IN (select TOP 1 T4.GUID from TBU004 AS T4 where T4.FLU001 = TBU004.FLU001 order by T4.KEYID DESC) ORDER BY ISNULL(TAB002.FLD_ID,''), ISNULL(TAB023.FLD_OM,''), ISNULL(TAB009.FLD_OM,'')", "TBU004") Then

                    'ProgressControl ombouwen
                    progressControl.Hide()
                    inspectionsExported = 0
                    ' The progress maximum is keys.Count, but only keys that also appear in the
                    ' query result are exported. If three keys are passed and one is not an open
                    ' latest inspection, the bar ends at 2 of 3.
                    progressControl.ShowProgress(String.Format("{0} inspectie(s) ophalen", keys.Count), keys.Count, True)

                    'Timeline ophalen data
                    For Each drInspection As DataRow In dtRecords.Rows
                        ' Export order follows the query's sort order, not the order of keys.
                        If keys.Contains(CInt(drInspection("KEYID"))) Then
                            inspection = New InspectionModel(drInspection("KEYID"))
                            ' Each inspection adds its own inspection element under the shared
                            ' root, so one document holds all exported inspections.
                            inspection.Save2XML(measurementsRootElem)
                            inspectionsExported += 1
                            progressControl.Value = inspectionsExported
                            If progressControl.IsCancelled Then
                                Exit For
                            End If
                        End If
                    Next
                End If

                'Wegschrijven data
                If Not progressControl.IsCancelled Then
                    ' When nothing was exported the file and registry flags are left as they were.
                    If inspectionsExported > 0 Then
                        ' The file goes to the user's application-data folder, under a subfolder
                        ' named after the organisation, as inspections.xml.
                        measurementsFileName = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData).EndWithSlash & Registry.Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp", "Organisation", "").EndWithSlash & "inspections.xml"

                        Directory.CreateDirectory(measurementsFileName.GetFirstTokens)
                        offlineMeasurements.Save(measurementsFileName)
                        ' These two registry values are what the offline path later reads:
                        ' HasOfflineData = 2 triggers the overwrite warning above, and
                        ' OfflineFileName is the path SaveOfflineInspectionsToDB and saveXML use.
                        Registry.Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp".EndWithSlash & Registry.Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp", "Organisation", ""), "HasOfflineData", 2)
                        Registry.Functions.WriteCU("Software\GaldeRia systems\SAM\WinApp".EndWithSlash & Registry.Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp", "Organisation", ""), "OfflineFileName", measurementsFileName)
                        progressControl.Message = String.Format("Er zijn {0} inspecties opgehaald voor offline gebruik. Start SAM opnieuw op voor offline gebruik.", inspectionsExported)
                    Else
                        progressControl.Message = String.Format("Er zijn GEEN inspecties gevonden voor offline gebruik.")
                    End If
                Else
                    progressControl.Message = String.Format("Inspecties ophalen afgebroken door gebruiker.")
                End If
                progressControl.ShowCloseButton()
            Catch ex As Exception
                MsgBox(String.Format("Ophalen van offline data mislukt. Error: {0}", ex.Message), MsgBoxStyle.Exclamation)
            End Try
        End If
    End Sub

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Empty model with only the table name set; no fields exist until a loadData or LoadFromXML
    ''' call.
    ''' </summary>
    Public Sub New()
        init()
    End Sub
    Public Sub New(ByVal Id As Integer)
        init()
        loadData(Id)
    End Sub
    ''' <summary>
    ''' Loads inspection Id if it is positive, otherwise the latest inspection of objectId that is
    ''' not in state '3'.
    ''' </summary>
    Public Sub New(ByVal objectId As Integer, ByVal Id As Integer)
        init()
        loadData(objectId, Id)
    End Sub
    ''' <summary>
    ''' Builds a model from a row with no stored XML and returns the generated XML through the ByRef
    ''' xmlDocument.
    ''' </summary>
    Public Sub New(ByRef drInspection As DataRow, ByRef xmlDocument As XmlDocument)
        init()
        loadData(drInspection, xmlDocument)
    End Sub
    Public Sub New(ByRef xmlInspection As XmlElement, ByVal offlineMode As Boolean)
        ' OfflineMode is set before LoadFromXML so that any saveXML call made on behalf of this
        ' model writes to the offline file and not to the database.
        If offlineMode Then
            Me.OfflineMode = True
        End If
        init()
        LoadFromXML(xmlInspection)
    End Sub
#End Region

#Region "Attributes"
    ''' <summary>
    ''' Holds the inspection's XML document after loadData(id); LoadFromXML keeps a reference to its
    ''' inspection element in _xmlElement.
    ''' </summary>
    Private _xmlDocument As XmlDocument
    ''' <summary>
    ''' Taken from FLD_ID or from the XML "key" field; it is never given a field wrapper, so it is
    ''' not saved back.
    ''' </summary>
    Private _key As String

    Private _inspectionDate As baseModelDateField
    Private _description As baseModelField
    Private _inspectedBy As baseModelField
    Private _remarks As baseModelField
    Private _inspector As baseModelIntegerField
    Private _supplier As baseModelIntegerField
    ''' <summary>
    ''' Only set in the row-based loadData, where its Value receives the generated XML text for
    ''' FLU005.
    ''' </summary>
    Private _xmlField As baseModelField

    Private _objectId As Integer
    Private _state As baseModelField

    ''' <summary>
    ''' These flags make Pumps and Groups load lazily from the database. LoadFromXML sets them True
    ''' because it fills both lists from XML.
    ''' </summary>
    Private _pumpsLoaded As Boolean
    Private _groupsLoaded As Boolean
    Private _pumps As List(Of InspectionPump)
    Private _groups As Dictionary(Of String, InspectionGroup)
    Private _object As InspectionObject
    Private _document As InspectionDocument
    Private _measurements As Measurements

#End Region

#Region "Properties"
    Public ReadOnly Property Key As String
        Get
            Key = _key
        End Get
    End Property

    Public Property ObjectId As Integer
        Get
            Return _objectId
        End Get
        Set(ByVal value As Integer)
            _objectId = value
        End Set
    End Property

    Public Property InspectionDate As Nullable(Of Date)
        Get
            Return _inspectionDate.Value
        End Get
        Set(value As Nullable(Of Date))
            _inspectionDate.Value = value
        End Set
    End Property

    Public Property Description As String
        Get
            Return _description.Value
        End Get
        Set(value As String)
            _description.Value = value
        End Set
    End Property

    Public Property InspectedBy As String
        Get
            Return _inspectedBy.Value
        End Get
        Set(value As String)
            _inspectedBy.Value = value
        End Set
    End Property

    Public Property Remarks As String
        Get
            Remarks = _remarks.Value
        End Get
        Set(value As String)
            _remarks.Value = value
        End Set
    End Property

    Public Property Inspector As Integer
        Get
            Return _inspector.Value
        End Get
        Set(value As Integer)
            _inspector.Value = value
        End Set
    End Property

    Public Property Supplier As Integer
        Get
            Return _supplier.Value
        End Get
        Set(value As Integer)
            _supplier.Value = value
        End Set
    End Property

    Public Property State As String
        Get
            Return _state.Value
        End Get
        Set(value As String)
            _state.Value = value
        End Set
    End Property

    Public ReadOnly Property ObjectInfo As InspectionObject
        Get
            ObjectInfo = _object
        End Get
    End Property

    Public ReadOnly Property Document As InspectionDocument
        Get
            Document = _document
        End Get
    End Property

    ''' <summary>
    ''' On first access loads the groups from the database. If that query fails the flag stays False
    ''' and the previous value of _groups is returned, which may be Nothing.
    ''' </summary>
    Public ReadOnly Property Groups As Dictionary(Of String, InspectionGroup)
        Get
            If Not _groupsLoaded Then
                loadInspectionGroups()
            End If
            Groups = _groups
        End Get
    End Property

    ''' <summary>
    ''' On first access loads the pumps. If the query fails an empty list is returned and a retry
    ''' happens on the next access.
    ''' </summary>
    Public ReadOnly Property Pumps As List(Of InspectionPump)
        Get
            If Not _pumpsLoaded Then
                loadInspectionPumps()
            End If
            Pumps = _pumps
        End Get
    End Property

    Public ReadOnly Property Measurements As Measurements
        Get
            Measurements = _measurements
        End Get
    End Property
#End Region

#Region "Actions"
    ''' <summary>
    ''' The copy gets no FLD_ID, no inspection date and not the original's XML (FLU005, which holds
    ''' the original's id and state), and starts in state '1'. Afterwards this
    ''' instance reloads as the copy, not the original.
    ''' </summary>
    Public Function CopyInspection(Optional ByRef [Error] As String = "") As Boolean
        Dim record As SWRecord = Main.SW.GetRecord("TBU004")
        If record.Copy(_id) Then
            record.PutField("FLD_ID", Nothing)
            record.PutField("FLU002", Nothing)
            record.PutField("FLU003", "1")
            record.PutField("FLU005", Nothing)
            If record.Save([Error]) Then
                Main.Cache.ClearWithTag("TBU004")
                loadData(record.GetField("KEYID"))
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Rebuilds the model from an inspection element shaped like Save2XML's output. It expects
    ''' child "fields", "pumps" and "groups" elements. Each editable field is wrapped around its XML
    ''' node and registered in Fields under its name.
    ''' </summary>
    Public Overloads Sub LoadFromXML(ByRef xmlEle As XmlElement)
        ' This element is the target of SaveMeasurements2XML and the source of the changed flags
        ' that SaveXMLToDB checks, so it must be the live element inside the stored document.
        _xmlElement = xmlEle

        Dim fieldName As String
        ' Load propertys from attributes
        For Each xmlField As XmlElement In xmlEle.SelectNodes("fields/field")
            fieldName = xmlField.GetAttribute("name")
            Select Case fieldName
                ' id, key and objectid are plain values with no field wrapper, so edits to them in
                ' the XML are never saved.
                Case "id" : _id = xmlField.InnerText
                Case "key" : _key = xmlField.InnerText
                Case "description" : _description = New baseModelField(Me, "description", xmlField) : Fields.Add("description", _description)
                Case "inspectiondate" : _inspectionDate = New baseModelDateField(Me, "inspectiondate", xmlField) : Fields.Add("inspectiondate", _inspectionDate)
                Case "inspectedby" : _inspectedBy = New baseModelField(Me, "inspectedby", xmlField) : Fields.Add("inspectedby", _inspectedBy)
                Case "remarks" : _remarks = New baseModelField(Me, "remarks", xmlField) : Fields.Add("remarks", _remarks)
                Case "inspector" : _inspector = New baseModelIntegerField(Me, "inspector", xmlField) : Fields.Add("inspector", _inspector)
                Case "supplier" : _supplier = New baseModelIntegerField(Me, "supplier", xmlField) : Fields.Add("supplier", _supplier)
                Case "state" : _state = New baseModelField(Me, "state", xmlField) : Fields.Add("state", _state)
                Case "objectid" : _objectId = xmlField.InnerText
            End Select
        Next

        ' The fallback fields name their database columns explicitly so that SaveValue can still
        ' write them, even when no XML node exists for them.
        If _inspector Is Nothing Then
            'Niet aanwezig in oudere offline versies.
            _inspector = New baseModelIntegerField(Me, "inspector", "FLU006", Nothing)
            Fields.Add("inspector", _inspector)
        End If

        If _supplier Is Nothing Then
            'Niet aanwezig in oudere offline versies.
            _supplier = New baseModelIntegerField(Me, "supplier", "FLU007", Nothing)
            Fields.Add("supplier", _supplier)
        End If

        If _remarks Is Nothing Then
            'Niet aanwezig in oudere offline versies.
            _remarks = New baseModelField(Me, "remarks", "FLU008", "")
            Fields.Add("remarks", _remarks)
        End If

        _object = New InspectionObject(Me, xmlEle)

        _pumps = New List(Of InspectionPump)
        ' SelectSingleNode returns Nothing when there is no "pumps" child, so that element is
        ' required here.
        For Each xmlPump As XmlElement In xmlEle.SelectSingleNode("pumps").ChildNodes
            _pumps.Add(New InspectionPump(Me, xmlPump))
        Next
        _pumpsLoaded = True

        _groups = New Dictionary(Of String, InspectionGroup)
        For Each xmlGroup As XmlElement In xmlEle.SelectSingleNode("groups").ChildNodes
            Dim group As New InspectionGroup(Me, xmlGroup)
            _groups.Add(group.Id, group)
        Next
        _groupsLoaded = True

        ' _objectId must already be read from the fields loop above, because the measurements are
        ' created with it.
        _measurements = New Measurements("FLU005", _objectId)
        Measurements.LoadFromXML(xmlEle)
    End Sub
    ''' <summary>
    ''' Appends one inspection element to xmlDocEle with this layout: fields, object, pumps, groups,
    ''' then measurements, which is the layout LoadFromXML reads back.
    ''' </summary>
    Public Overloads Function Save2XML(ByRef xmlDocEle As XmlElement) As Boolean
        Dim xmlEle As XmlElement

        xmlEle = xmlDocEle.OwnerDocument.CreateElement("inspection")
        xmlDocEle.AppendChild(xmlEle)

        ' Voeg attributen toe
        Dim xmlFields As XmlElement = xmlEle.OwnerDocument.CreateElement("fields")
        xmlEle.AppendChild(xmlFields)
        ' id, objectid and key are written as read-only fields, while the remaining fields write
        ' their own nodes, including any changed flags.
        AddXMLReadOnlyField(xmlFields, "id", _id.ToString)
        AddXMLReadOnlyField(xmlFields, "objectid", _objectId.ToString)
        AddXMLReadOnlyField(xmlFields, "key", _key)
        _state.Save2XML(xmlFields)
        _description.Save2XML(xmlFields)
        _inspectionDate.Save2XML(xmlFields)
        _remarks.Save2XML(xmlFields)
        _inspectedBy.Save2XML(xmlFields)
        _inspector.Save2XML(xmlFields)
        _supplier.Save2XML(xmlFields)

        'Voeg objectXML toe
        _object.Save2XML(xmlEle)

        ' Voeg pumps toe
        Dim xmlPumps As XmlElement = xmlEle.OwnerDocument.CreateElement("pumps")
        xmlEle.AppendChild(xmlPumps)
        ' Reading Pumps and Groups through the properties loads them from the database if they
        ' were not loaded yet, as happens on the row-based path.
        For Each pump As InspectionPump In Pumps
            pump.Save2XML(xmlPumps)
        Next

        ' Voeg groepen toe
        Dim xmlGroups As XmlElement = xmlEle.OwnerDocument.CreateElement("groups")
        xmlEle.AppendChild(xmlGroups)
        For Each group As InspectionGroup In Groups.Values
            group.Save2XML(xmlGroups)
        Next

        Measurements.Save2XML(xmlEle)
    End Function

    ''' <summary>
    ''' Forceer opslaan fieldvalues in XML. Normaliter vangt de control zelf de changedEvents op en behandelt deze (via eventhandlers). Deze methode kan ook handmatig worden aangeroepen om de externe waarden geforceerd op te halen en te verwerken.
    ''' </summary>
    Public Sub SaveMeasurements2XML()
        Measurements.Save2XML(_xmlElement)
    End Sub

    ''' <summary>
    ''' Indien gewijzigd, meetpunten opslaat in DB.
    ''' </summary>
    Public Overloads Function SaveXMLToDB() As Boolean
        ' Holds every flagged field in the inspection, including those nested under pumps, groups
        ' and measurements.
        Dim nodeList As XmlNodeList

        SaveXMLToDB = False

        ' Batch mode is entered before any SaveValue call and left on both branches at the end.
        StartBatchMode()
        nodeList = _xmlElement.SelectNodes(".//fields/field[@changed='1']")
        If nodeList.Count > 0 Then
            ' This second query, without the leading .//, finds only the record's own fields, so
            ' the TBU004 columns are written only when one of them changed.
            If _xmlElement.SelectNodes("fields/field[@changed='1']").Count > 0 Then
                'Iets gewijzigd in het record zelf.
                If _description.isChanged Then _description.SaveValue()
                If _inspectionDate.isChanged Then _inspectionDate.SaveValue()
                If _inspectedBy.isChanged Then _inspectedBy.SaveValue()
                If _remarks.isChanged Then _remarks.SaveValue()
                If _inspector.isChanged Then _inspector.SaveValue()
                If _supplier.isChanged Then _supplier.SaveValue()
                If _state.isChanged Then _state.SaveValue()
                ' Flags are reset in the XML right after saving the record fields, so the saveXML
                ' call below stores them as unchanged.
                For Each xmlEle As XmlElement In _xmlElement.SelectNodes("fields/field[@changed='1']")
                    xmlEle.SetAttribute("changed", "0")
                Next
            End If
            For Each pump As InspectionPump In Pumps
                pump.SaveXMLToDB()
            Next
            For Each group As InspectionGroup In Groups.Values
                group.SaveXMLToDB()
            Next

            ' Measurements are saved whether or not any field was flagged. Only the True result
            ' and the XML rewrite depend on the flags.
            Measurements.SaveMeasurements(_id)

            ' Stores the whole owner document in FLU005 online, or in the offline file when
            ' offline; nothing is written in cache mode.
            saveXML()
            SaveXMLToDB = True
        Else
            Measurements.SaveMeasurements(_id)
        End If
        StopBatchMode()
    End Function

    ''' <summary>
    ''' Links a document to this inspection as its active one and returns True. Offline, or when the
    ''' add or save fails, the function falls through and returns False, VB's default.
    ''' </summary>
    Public Function AddDocument(ByVal documentId As Integer) As Boolean
        Dim record As SWRecord
        Dim message As String = ""

        'In offline modus niet opslaan in de database.
        If Not IsOfflineMode Then
            record = Main.SW.GetRecord("TBU013")
            If record.Add Then
                record.PutField("FLU001", documentId)
                record.PutField("FLU002", "2")
                record.PutField("FLU006", _id)
                If record.Save(message) Then
                    ' After the new link is saved with FLU002 '2', every other TBU013 row of the
                    ' same inspection is set to '1', so only the newest link keeps '2'.
                    Main.SW.ExecuteDB(String.Format("UPDATE TBU013 SET FLU002 = '1' WHERE FLU006= {0} AND KEYID <> {1}", record.GetField("FLU006"), record.GetField("KEYID")), False)
                    Main.Cache.ClearWithTag("TBU013")
                    ' Reloading updates _document, which loadDocument created during loadData(id).
                    ' This line depends on that.
                    _document.LoadActiveDocument(_id)
                    Return True
                End If
            End If
        End If
    End Function

#End Region

#Region "Ovverides"
    Protected Overrides Sub saveXML()
        ' Online and outside cache mode the XML goes to FLU005 through the base saveFieldToDB.
        ' Offline it overwrites the offline file at the registry path. In cache mode nothing is
        ' written.
        If Not IsOfflineMode And Not IsCacheMode Then
            If _xmlElement IsNot Nothing AndAlso saveFieldToDB("FLU005", _xmlElement.OwnerDocument.OuterXml) Then
                ' The cache clear happens only after a successful write; a failed write leaves the
                ' cache as it was.
                Main.Cache.ClearWithTag(table)
                Exit Sub
            End If
        ElseIf Not IsCacheMode Then
            _xmlElement.OwnerDocument.Save(Registry.Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp".EndWithSlash & Registry.Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp", "Organisation", ""), "OfflineFileName", ""))
        End If
    End Sub

#End Region

#Region "Protected"
    Protected Overloads Sub loadData(objectId As Integer, id As Integer)
        Dim sql As String
        Dim dr As DataRow
        ' Example: objectId 12 with id 0 loads the TBU004 row of object 12 that has the highest
        ' FLD_ID and a state other than '3'. If there is none, the model stays empty.
        If id > 0 Then
            loadData(id)
            Exit Sub
        Else
            sql = "SELECT TOP 1 TBU004.KEYID AS KEYID FROM TBU004 WHERE TBU004.FLU001 = {0} AND TBU004.FLU003 <> '3' ORDER BY TBU004.FLD_ID DESC"
            sql = String.Format(sql, objectId)
            If Main.GetDataDBFromCache(dr, sql, "TBU004") Then
                loadData(CInt(dr("KEYID")))
                Exit Sub
            End If
        End If
    End Sub
    Protected Overloads Sub loadData(id As Integer)
        Dim sqlTemplate As String = "SELECT TOP 1 TBU004.KEYID AS KEYID, ISNULL(TBU004.FLU005, '') AS TBU004_FLU005, TBU004.FLD_ID AS TBU004_FLD_ID, TBU004.FLD_OM AS TBU004_FLD_OM, TBU004.FLU002 AS TBU004_FLU002, TBU004.FLU003 AS TBU004_FLU003, TBU004.FLU004 AS TBU004_FLU004, TBU004.FLU006 AS TBU004_FLU006, TBU004.FLU007 AS TBU004_FLU007, TBU004.FLU008 AS TBU004_FLU008, TBU004.FLU001 AS TBU004_FLU001 FROM TBU004 WHERE TBU004.KEYID = {0} "
        Dim sql As String = String.Format(sqlTemplate, id)
        Dim dr As DataRow

        ' Nothing is loaded when the row is missing, leaving the model with no fields.
        If Main.GetDataDBFromCache(dr, sql, "TBU004") Then
            ' An empty FLU005 means the row has no stored XML yet. A temporary model builds the
            ' XML from the row's columns, and because _xmlDocument is passed ByRef, its loadData
            ' assigns the new document straight into this field.
            If dr("TBU004_FLU005").ToString.Length = 0 Then
                'OLD SAVE
                Dim oldInspection As New InspectionModel(dr, _xmlDocument)
            Else
                'NEW SAVE
                _xmlDocument = New XmlDocument
                _xmlDocument.LoadXml(dr("TBU004_FLU005"))
            End If

            ' Fields is cleared before LoadFromXML registers every field again, so the Add calls
            ' there do not hit names left from an earlier load.
            Fields.Clear()
            ' Entered before the rebuild. saveXML writes nothing while cache mode is on.
            StartCacheMode()
            ' Stale changed flags in the stored XML are cleared first, so a freshly loaded
            ' inspection does not count as edited by SaveXMLToDB.
            For Each xmlField As XmlElement In _xmlDocument.SelectNodes(".//fields/field[@changed='1']")
                xmlField.SetAttribute("changed", "0")
            Next

            LoadFromXML(_xmlDocument.SelectSingleNode("inspections/inspection"))
            ' These loaders run after LoadFromXML because they fill the pick lists of fields it
            ' has just created and read _id and _objectId from it.
            loadDescriptionValues()
            loadPersonelValues()
            loadSuppliers()
            loadDocument()
            ' Replaces the measurements LoadFromXML built from the XML with a set loaded from the
            ' database for this _id.
            loadMeasurements()
        End If
    End Sub

    ''' <summary>
    ''' Builds fields straight from the row's columns for rows with no stored XML, then serialises
    ''' the model into a new document assigned to the ByRef xmlDocument.
    ''' </summary>
    Protected Overloads Sub loadData(ByRef drInspection As DataRow, ByRef xmlDocument As XmlDocument)
        _id = drInspection("KEYID")
        _key = drInspection("TBU004_FLD_ID")
        _description = New baseModelField(Me, "description", "FLD_OM", drInspection("TBU004_FLD_OM").ToString)

        ' A DBNull date becomes Nothing instead of being passed to the date field.
        If Not IsDBNull(drInspection("TBU004_FLU002")) Then
            _inspectionDate = New baseModelDateField(Me, "inspectiondate", "FLU002", drInspection("TBU004_FLU002"))
        Else
            _inspectionDate = New baseModelDateField(Me, "inspectiondate", "FLU002", Nothing)
        End If

        _remarks = New baseModelField(Me, "remarks", "FLU008", drInspection("TBU004_FLU008").ToString)
        _inspectedBy = New baseModelField(Me, "inspectedby", "FLU004", drInspection("TBU004_FLU004").ToString)
        _inspector = New baseModelIntegerField(Me, "inspector", "FLU006", drInspection("TBU004_FLU006"))
        _supplier = New baseModelIntegerField(Me, "supplier", "FLU007", drInspection("TBU004_FLU007"))
        _state = New baseModelField(Me, "state", "FLU003", drInspection("TBU004_FLU003"))
        _objectId = drInspection("TBU004_FLU001")

        _object = New InspectionObject(Me, _objectId)

        _xmlField = New baseModelField(Me, "xml", "FLU005", "")
        xmlDocument = New XmlDocument
        xmlDocument.AppendChild(xmlDocument.CreateElement("inspections"))
        loadMeasurements()
        ' Save2XML lazily loads pumps and groups from the database, so the generated XML holds the
        ' current database state, not an empty structure.
        Save2XML(xmlDocument.DocumentElement)
        _xmlField.Value = xmlDocument.OuterXml
    End Sub
#End Region

#Region "Private"
    Private Sub init()
        ' The base class uses _table, for example in saveXML's cache clear, so every constructor
        ' calls init first.
        _table = "TBU004"
    End Sub
    Private Sub loadPersonelValues()
        Dim dtRecords As DataTable = Nothing
        Dim personelId As Integer
        ' An empty or missing inspector leaves personelId at 0, which is passed on as the id to
        ' include.
        If _inspector.Value IsNot Nothing AndAlso _inspector.Value.ToString.Length > 0 Then personelId = _inspector.Value

        If Main.LoadPersonelForComboDataSource(dtRecords, personelId) Then
            'Altijd lijst laden.
            For Each drPersonel As DataRow In dtRecords.Rows
                'Alleen monteurnaam in oude veld laden bij gebruik is het geladen. Bij een bestaande inspectie staat nl. departement in het veld.
                _inspectedBy.Values.Add(New baseModelValueItem(drPersonel("FLD_OM"), drPersonel("FLD_OM")))
                _inspector.Values.Add(New baseModelValueItem(drPersonel("KEYID"), drPersonel("FLD_OM")))
            Next
        End If
    End Sub
    Private Sub loadSuppliers()
        Dim dtRecords As DataTable = Nothing
        Dim supplierId As Integer
        ' The current supplier id is passed so the lookup can include it; an empty value passes 0.
        If _supplier.Value IsNot Nothing AndAlso _supplier.Value.ToString.Length > 0 Then supplierId = _supplier.Value

        If Main.LoadSupplierForComboDataSource(dtRecords, supplierId) Then
            _supplier.Values.Clear()
            For Each drSupplier As DataRow In dtRecords.Rows
                _supplier.Values.Add(New baseModelValueItem(drSupplier("KEYID"), drSupplier("FLD_OM")))
            Next
        End If

    End Sub
    Private Sub loadDescriptionValues()
        Dim dtRecords As DataTable

        ' Description choices are the non-null TBU017 texts where FLU001 is '2'. Each text is both
        ' the stored value and the shown label.
        If Main.GetDataDBFromCache(dtRecords, "SELECT FLD_OM FROM TBU017 WHERE FLU001 = '2' AND NOT FLD_OM IS NULL", "TBU017") Then
            _description.Values.Clear()
            For Each dr As DataRow In dtRecords.Rows
                _description.Values.Add(New baseModelValueItem(dr("FLD_OM"), dr("FLD_OM")))
            Next
        End If
    End Sub
    Private Sub loadDocument()
        _document = New InspectionDocument
        ' The active document is looked up by this inspection's _id, so _id must be set before
        ' this runs.
        _document.LoadActiveDocument(_id)
    End Sub
    Private Sub loadMeasurements()
        _measurements = New Measurements("FLU005", _objectId)
        ' Measurements are created with the FLU005 column name and the object id, then filled from
        ' the database for this inspection.
        Measurements.LoadMeasurements(_id)
    End Sub
    Private Sub loadInspectionGroups()
        Dim dtRecords As DataTable = Nothing
        ' One group per distinct "Soort" of the TBU005 rows of this inspection. It uses
        ' TAB034X.FLU001, or TBU001.FLU003 when that is NULL, and skips rows whose TAB034X.FLD009
        ' is set.
        Dim sql As String = "SELECT DISTINCT ISNULL(TAB034X.FLU001, TBU001.FLU003) AS Soort FROM TBU005 LEFT OUTER JOIN (TAB034 INNER JOIN TBU010 ON TAB034.FLU004 = TBU010.FLU001 AND TBU010.FLU003 = '2') ON TAB034.KEYID = TBU005.FLU001 LEFT OUTER JOIN TAB034 AS TAB034X ON TAB034X.KEYID = TBU005.FLU001 LEFT OUTER JOIN TBU001 ON TAB034X.FLU004 = TBU001.KEYID WHERE TBU005.FLU004 = {0} AND TAB034X.FLD009 IS NULL ORDER BY ISNULL(TAB034X.FLU001, TBU001.FLU003)"
        If Main.SW.GetDataDB(dtRecords, String.Format(sql, _id), "TBU005") Then
            _groups = New Dictionary(Of String, InspectionGroup)
            For Each dr As DataRow In dtRecords.Rows
                ' The key check guards against two "Soort" values that become the same string, for
                ' example NULL and '' both turning into "".
                If Not _groups.Keys.Contains(dr("Soort").ToString) Then
                    _groups.Add(dr("Soort"), New InspectionGroup(Me, dr("Soort").ToString))
                End If
            Next
            _groupsLoaded = True
        End If
    End Sub
    Private Sub loadInspectionPumps()
        _pumps = New List(Of InspectionPump)
        Dim dtRecords As DataTable
        ' Pumps are the TAB017 rows whose FLD019 equals the object id, sorted by description, so
        ' _objectId must be set before the first access.
        Dim sql As String = "SELECT KEYID, FLD_OM FROM TAB017 WHERE FLD019 = {0} ORDER BY FLD_OM"
        If Main.GetDataDBFromCache(dtRecords, String.Format(sql, _objectId), "TAB017") Then
            For Each dr As DataRow In dtRecords.Rows
                _pumps.Add(New InspectionPump(Me, dr("KEYID"), dr("FLD_OM").ToString))
            Next
            _pumpsLoaded = True
        End If
    End Sub
#End Region

End Class
