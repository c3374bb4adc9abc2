' Loads inspection data into this control in two ways: from an XML element when working offline,
' or from the database for an object id. On the database path, LoadData fills the description list
' and calls loadGrid. loadGrid lists the object's inspections, selects the requested one, and has
' LoadInspection build the InspectionModel that the rest of the control reads through the
' parameterless LoadInspection. _inspection and _objectId are shared state, so LoadData must set
' _objectId before loadGrid or CreatePivot query by it. CreatePivot and LoadInspectionsFromXml
' fill the same ListInspections list with other views: a component-by-year table and the offline
' file's inspections.
Imports Galderia.SAM.Win
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinEditors
Imports BelmeDex.Shared.Library
Imports Infragistics.Win.UltraWinToolbars
Imports System.Windows.Forms
Imports System.Drawing
Imports Infragistics.Shared
Imports System.Xml
Imports Infragistics.Documents.Excel

Partial Public Class ObjectInspectionV2Ctrl
    Inherits System.Windows.Forms.UserControl

    Private _controls As New Collection
    Private ReadOnly _documentButtons As New Collection
    ''' <summary>
    ''' Declared WithEvents so handlers elsewhere in the class can bind to this Document's events
    ''' with Handles.
    ''' </summary>
    Private WithEvents _uploadDocuments As Document

#Region "Objects"

    ''' <summary>
    ''' Returns the model built by the most recent LoadData or LoadInspection call, or Nothing
    ''' before either has run.
    ''' </summary>
    Public ReadOnly Property Inspection As InspectionModel
        Get
            Return _inspection
        End Get
    End Property

#End Region

#Region "Load"

    ''' <summary>
    ''' Offline entry point: the model is built straight from the XML element, with no database
    ''' query, and the shared LoadInspection refresh runs before the object fields are filled in.
    ''' </summary>
    Public Sub LoadData(ByRef xml As XmlElement)
        _inspection = New InspectionModel(xml, True)

        LoadInspection()

        btnNew.Visible = Not Main.IsInOfflineMode
        dbtnOutput.Visible = Not Main.IsInOfflineMode
        btnAddDocument.Visible = Not Main.IsInOfflineMode
        btnCloseInspection.Visible = Not Main.IsInOfflineMode
        btnCopy.Visible = Not Main.IsInOfflineMode
        cmbStatus.Visible = Not Main.IsInOfflineMode

        txtObject.Value = _inspection.ObjectInfo.Key
        txtObjectDescription.Value = _inspection.ObjectInfo.Description
        txtObjectPostcode.Value = _inspection.ObjectInfo.Postcode
        txtObjectPlaats.Value = _inspection.ObjectInfo.plaats
        txtObjectWijk.Value = _inspection.ObjectInfo.Wijk
        txtObjectStraat.Value = _inspection.ObjectInfo.Straat
        txtObjectGPSX.Value = _inspection.ObjectInfo.GPSX
        txtObjectGPSY.Value = _inspection.ObjectInfo.GPSY
        ' Explorer bar groups are addressed by index, so group 0 shows only online and group 1
        ' only offline; reordering the groups in the designer changes which one is affected.
        UltraExplorerBar1.Groups(0).Visible = Not Main.IsInOfflineMode
        UltraExplorerBar1.Groups(1).Visible = Main.IsInOfflineMode
    End Sub

    ''' <summary>
    ''' Online entry point; inspectionId defaults to 0, which makes loadGrid select nothing and
    ''' disable the inspection editors.
    ''' </summary>
    Public Sub LoadData(objectId As Integer, Optional inspectionId As Integer = 0)
        Dim busyCursor As New WaitCursor(Me)

        Dim sw = New Stopwatch()
        sw.Start()

        Dim dt As DataTable = Nothing
        ListInspections.NoRecordsText = "Er zijn nog geen inspecties gemaakt voor deze voorziening, klik op Nieuw om er één toe te voegen"

        ' Groups 1 to 3 start hidden on every load, whatever the previous object showed.
        UltraExplorerBar1.Groups(1).Visible = False
        UltraExplorerBar1.Groups(2).Visible = False
        UltraExplorerBar1.Groups(3).Visible = False

        _objectId = objectId
        ' Removing from the end trims the bar back to its first five groups, dropping any added
        ' beyond them, while the remaining indices stay valid.
        While UltraExplorerBar1.Groups.Count > 5
            UltraExplorerBar1.Groups.RemoveAt(UltraExplorerBar1.Groups.Count - 1)
        End While

        ' Value and display member are the same column, so the chosen description text itself is
        ' stored; if the query fails the combo keeps its previous data source.
        If Main.SW.GetDataDB(dt, "SELECT FLD_OM FROM TBU017 WHERE FLU001 = '2' AND NOT FLD_OM IS NULL", "TBU017", "") Then
            Me.txtDescription.ValueMember = "FLD_OM"
            Me.txtDescription.DisplayMember = "FLD_OM"
            Me.txtDescription.DataSource = dt
        End If

        loadGrid(inspectionId, True)

        ' Sizes the container to end 4 pixels below txtRemarks, e.g. Y 300 and height 60 give a
        ' height of 364.
        UltraExplorerBarContainerControl1.Size = New Size(UltraExplorerBarContainerControl1.Size.Width, txtRemarks.Location.Y + txtRemarks.Size.Height + 4)

        ' The New button's visibility depends only on the cached create right for FRU005.
        btnNew.Visible = Main.HasWinAuthorizationFromCache(AutorisatieGrondslag.AccesControle.Aanmaken, "FRU005")

        sw.Stop()
    End Sub

    ''' <summary>
    ''' Builds a table with one row per Component/Soort pair and one column per inspection year,
    ''' holding each component's condition text (C10) for that year, and shows it in
    ''' ListInspections.
    ''' </summary>
    Private Sub CreatePivot()

        ' Lists the object's dated inspections, excluding status '3', oldest first; CreatePivot
        ' relies on this order.
        Dim listSql = "SELECT TBU004.KEYID AS KEYID, TBU004.FLD_ID AS Inspectie, TBU004.FLD_OM AS Omschrijving, TBU004.FLU002 AS [Inspectie datum], TBU004.FLU004 AS [Door], TBU004.FLU003 AS [Status] FROM TBU004 WHERE NOT TBU004.FLU002 IS NULL AND TBU004.FLU001 = {0} AND TBU004.FLU003 <> '3' ORDER BY TBU004.FLU002 ASC"
        ' Because the WHERE keeps only TBU001.FLU005 = '2', C10 always comes from the first CASE
        ' branch, which maps TBU005.FLU002 codes 1 to 6 to Goed through NVT and anything else to
        ' '-'. Rows sort by pump name with no-pump rows last through the 'ZZZZ' substitute.
        Dim dataSql As String = "SELECT TBU005.KEYID AS KEYID, TBU004.FLD_ID AS [TBU005_FLU004_FLD_ID], TAB017.FLD_OM AS [Pomp], TBU001.FLD_OM AS [Component], TBU001.FLU003 AS [ComponentType], TAB034.FLU001 AS [TBU005_FLU001_FLU001], (CASE TBU001.FLU005 WHEN '2' THEN CASE TBU005.FLU002 WHEN '1' THEN 'Goed' WHEN '2' THEN 'Redelijk' WHEN '3' THEN 'Slecht' WHEN '4' THEN 'Vervangen' WHEN '5' THEN 'Niet aanwezig'  WHEN '6' THEN 'NVT' ELSE '-' END ELSE ISNULL((select TAB052.FLD_OM from TAB052 where TAB052.KEYID = ISNULL((select TOP 1 TBU034.FLU003 from TBU034 where TBU034.FLU001 = TAB034.KEYID and TBU034.FLU004 = TBU005.FLU004), ISNULL((select TOP 1 TBU034.FLU003 from TBU034 where TBU034.FLU001 = TAB034.KEYID and TBU034.FLU002 = TBU004.FLU002), ISNULL(CASE WHEN TAB034.FLD008 = TBU004.FLU002 THEN TAB034.FLU002 ELSE ISNULL((select TOP 1 TBU034.FLU003 from TBU034 where TBU034.FLU001 = TAB034.KEYID AND TBU034.FLU002 < TBU004.FLU002 order by TBU034.FLU002 asc) ,0) END, 0)))),'') END) AS [C10], TBU005.FLU003 AS [TBU005_FLU003], (select top 1 ISNULL(TBU009.FLD_OM,TBU011.FLU004) from TBU009 right join TBU011 on TBU009.KEYID = TBU011.FLU003  where TBU011.FLU001 = TBU005.KEYID order by TBU011.KEYID  ) AS [C11], (select top 1 TBU008.FLD_OM  from TBU008 right join TBU011 on TBU008.KEYID = TBU011.FLU002  where TBU011.FLU001 = TBU005.KEYID order by TBU011.KEYID  ) AS [C12] FROM TBU001 RIGHT JOIN (TAB017 RIGHT JOIN (TAB034 RIGHT JOIN (TBU004 RIGHT JOIN TBU005 ON TBU004.KEYID = TBU005.FLU004) ON TAB034.KEYID = TBU005.FLU001) ON TAB017.KEYID = TAB034.FLD009) ON TBU001.KEYID = TAB034.FLU004 WHERE TBU001.FLU005 = '2' AND TBU005.FLU004 = {0} ORDER BY ISNULL(TAB017.FLD_OM, 'ZZZZ'), TBU001.FLU003 ASC, TAB034.FLU001 ASC"

        Dim listData As New DataTable()
        Dim properties As New DataTable()


        ' Component and Soort together identify a row; year columns are added as inspections are
        ' found.
        Dim dt As New DataTable
        dt.Columns.Add("Id")
        dt.Columns.Add("Component")
        dt.Columns.Add("Soort")

        If Main.SW.GetDataDB(listData, String.Format(listSql, _objectId), "TBU004", "") Then
            For Each rowList As DataRow In listData.Rows
                If Main.SW.GetDataDB(properties, String.Format(dataSql, rowList("KEYID")), "TBU005", "") Then
                    ' The year becomes a column name, e.g. an inspection dated in 2019 fills
                    ' column "2019"; listSql excludes null dates, so the cast does not meet DBNull
                    ' here.
                    Dim year As String = DirectCast(rowList("Inspectie datum"), DateTime).Year
                    If (Not dt.Columns.Contains(year)) Then
                        dt.Columns.Add(year)
                    End If

                    For Each rowProperty As DataRow In properties.Rows
                        Dim row As DataRow
                        Dim types As String = ""

                        ' Component type codes 1 to 4 become group labels; any other code leaves
                        ' Soort empty unless a pump name follows.
                        Select Case rowProperty("ComponentType")
                            Case "1"
                                types = "Pomp"
                            Case "2"
                                types = "Mechanisch"
                            Case "3"
                                types = "Elektrisch"
                            Case "4"
                                types = "Bouwkundig"
                        End Select
                        ' With a pump name, a type 1 component takes the pump name as its Soort,
                        ' and other types append it after a space, e.g. "Mechanisch " plus the
                        ' pump name.
                        If Not (IsDBNull(rowProperty("Pomp"))) Then
                            If (rowProperty("ComponentType") = "1") Then
                                types = rowProperty("Pomp")
                            Else
                                types = types & " " & rowProperty("Pomp")
                            End If
                        End If

                        ' Doubling single quotes keeps names with apostrophes from breaking the
                        ' filter expression, so the same pair found in a later inspection lands on
                        ' its existing row.
                        Dim exists As DataRow() = dt.Select(String.Format("Component = '{0}' and Soort = '{1}'", rowProperty("Component").ToString().Replace("'", "''"), types.Replace("'", "''")))
                        If (exists.Count = 0) Then
                            row = dt.NewRow()
                            row("Component") = rowProperty("Component")
                            row("Soort") = types
                            dt.Rows.Add(row)
                        Else
                            row = exists(0)
                        End If
                        ' Inspections run oldest first, so when two fall in the same year, the
                        ' later one's value overwrites the earlier.
                        row(year) = rowProperty("C10")
                    Next
                End If
            Next
        End If

        ListInspections.LoadDataTable(dt)
    End Sub

    ''' <summary>
    ''' Lists the inspections of _objectId, excluding status '3', highest FLD_ID first, with a
    ''' supplier filter placed into {1}.
    ''' </summary>
    Private Sub loadGrid(currentId As Integer, doLoadInspection As Boolean)
        Dim sqlList As String = "SELECT TBU004.KEYID AS KEYID, TBU004.FLD_ID AS Inspectie, TBU004.FLD_OM AS Omschrijving, TBU004.FLU002 AS [Inspectie datum], TBU004.FLU003 AS [Status], TAB031.FLD_OM AS [Inspecteur], TAB022.FLD_OM AS [Leverancier] "
        sqlList += " FROM TBU004 LEFT JOIN TAB022 ON TBU004.FLU007 = TAB022.KEYID LEFT JOIN TAB031 ON TBU004.FLU006 = TAB031.KEYID"
        sqlList += " WHERE TBU004.FLU001 = {0} AND TBU004.FLU003 <> '3' {1} ORDER BY TBU004.FLD_ID DESC"
        Dim extraCondition = ""
        ' One supplier setting shows unassigned inspections (FLU007 null) plus the current
        ' supplier's; the other shows only the current supplier's. Any other setting adds no
        ' condition.
        If (Main.SAMConfig.CurrentSupplier.ShowInspections = VisibleBy.SHOW_ONLY_JOBS_NOT_ASSIGNED_OR_BY_SUPPLIER) Then
            extraCondition = String.Format(" AND (TBU004.FLU007 IS NULL or TBU004.FLU007 = {0})", Main.SAMConfig.CurrentSupplier.Id)
        ElseIf (Main.SAMConfig.CurrentSupplier.ShowInspections = VisibleBy.SHOW_ONLY_JOBS_ASSIGNED_BY_SUPPLIER) Then
            extraCondition = String.Format(" AND TBU004.FLU007 = {0}", Main.SAMConfig.CurrentSupplier.Id)
        End If

        ListInspections.LoadList(String.Format(sqlList, _objectId, extraCondition), "TBU004")

        ' Each layout tweak sits in its own Try, so a missing Omschrijving or Status column leaves
        ' that column's defaults and still lets the load finish.
        With ListInspections.UltraGrid1.DisplayLayout.Bands(0)
            Try
                .Columns("Omschrijving").Width = 200
            Catch ex As Exception

            End Try
            Try
                ' The Status value list is created once per layout and reused on reloads, so its
                ' key is never added twice.
                If Not (ListInspections.UltraGrid1.DisplayLayout.ValueLists.Exists("Status")) Then
                    With ListInspections.UltraGrid1.DisplayLayout.ValueLists.Add("Status")
                        .ValueListItems.Add("1", "Open")
                        .ValueListItems.Add("2", "Afgesloten")
                        .ValueListItems.Add("3", "Vervallen")
                        .ValueListItems.Add("4", "Offline")
                        .ValueListItems.Add("5", "Afgerond")
                    End With
                End If
                .Columns("Status").ValueList = ListInspections.UltraGrid1.DisplayLayout.ValueLists("Status")
                .Columns("Status").Width = 100
            Catch ex As Exception

            End Try
        End With

        ' A positive id selects that row and, when asked, loads it into the editors. Otherwise the
        ' editors are disabled and Save and Add document are hidden, since nothing is selected.
        If (currentId > 0) Then
            ListInspections.GotoKeyID(currentId, True)
            If (doLoadInspection = True) Then
                LoadInspection(currentId)
            End If
        Else
            txtDescription.Enabled = False
            txtRemarks.Enabled = False
            txtInspectedBy.Enabled = False
            cmbPersonel.Enabled = False
            cmbSupplier.Enabled = False
            txtInspectionDate.Enabled = False
            cmbStatus.Enabled = False
            btnSave.Visible = False
            btnAddDocument.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Reads the offline file whose path is stored per organisation in the current user's registry.
    ''' It makes one row per child of the root from fields/id, fields/key and fields/description,
    ''' and binds the table directly to the grid instead of going through LoadList. A child lacking
    ''' one of these nodes throws on InnerText.
    ''' </summary>
    Public Sub LoadInspectionsFromXml()
        Dim xmlDoc As New Xml.XmlDocument
        ' With no resolver set, Load does not fetch external resources referenced by the file.
        xmlDoc.XmlResolver = Nothing

        xmlDoc.Load(Registry.Functions.ReadCUString(Extensions.StringExtensions.EndWithSlash("Software\GaldeRia systems\SAM\WinApp") + Registry.Functions.ReadCUString("Software\GaldeRia systems\SAM\WinApp", "Organisation", ""), "OfflineFileName", ""))

        Dim xmlElem As XmlElement = xmlDoc.DocumentElement

        Dim dt As New DataTable
        dt.Columns.Add("Id", System.Type.GetType("System.String"))
        dt.Columns.Add("Inspectie", System.Type.GetType("System.String"))
        dt.Columns.Add("Omschrijving", System.Type.GetType("System.String"))

        For Each xmlObject As XmlElement In xmlElem.ChildNodes
            dt.Rows.Add(New Object() {xmlObject.SelectSingleNode("fields/id").InnerText, xmlObject.SelectSingleNode("fields/key").InnerText, xmlObject.SelectSingleNode("fields/description").InnerText})
        Next


        ListInspections.UltraGrid1.DataSource = dt


    End Sub

    ''' <summary>
    ''' Replaces _inspection with a model built from the id before the parameterless overload runs,
    ''' so the refresh reads the newly selected inspection.
    ''' </summary>
    Private Sub LoadInspection(id As Integer)
        Dim busyCursor As New WaitCursor(Me)
        _inspection = New InspectionModel(id)

        LoadInspection()
    End Sub

#End Region

End Class
