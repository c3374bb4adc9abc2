' Holds the meter readings of one object, namely two kWh meters and a water meter, plus operation
' hours and pump starts for each asset. It moves them between the TBU025 table, an XML element, an
' editable explorer-bar panel and a report table. LoadMeasurements or LoadFromXML must run first:
' each fills the five fields and sets measurementsLoaded. Save2XML, DisplayMeasurements and
' SaveMeasurements do nothing until that flag is set. DisplayMeasurements binds each editor to its
' measurement object through Tag, so edits in the panel change the same instances that Save2XML,
' SaveMeasurements and reportMeasurements later read.
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinExplorerBar
Imports BelmeDex.Shared.Library.Extensions
Imports BelmeDex.AldeNor.Library
Imports System.Xml

Public Class Measurements

#Region " Class Variables"
    ''' <summary>
    ''' One reading with its link data. id is the TBU025 KEYID once read or saved, and 0 means no
    ''' record yet, so a save inserts. assetId is the asset's TAB017 KEYID for per-asset readings
    ''' and 0 for object readings. unitId is the FLU003 code (KWH1, KWH2, WAT, DRU or PST) used to
    ''' find and store it. objectId is only filled from XML and written back to XML.
    ''' </summary>
    Private Class measurement
        Public id As Integer
        Public objectId As Integer
        Public assetId As Integer
        Public name As String
        Public value As Double
        Public unit As String
        Public unitId As String
    End Class

    Private baseField As String                                                 ' Der Fieldname im SmartWare System is es FLD028 bei apparaten und FLD047 bei building objects
    Private objectKey As Integer                                                ' Object waarvan metingen bekeken worden
    ''' <summary>
    ''' Set again by both LoadMeasurements and SaveMeasurements; its value goes into the baseField
    ''' column of every new TBU025 record.
    ''' </summary>
    Private key As Integer                                                      ' Key waarvan de meetwaardes geladen worden
    Private kwhI As measurement                                                 ' // 0.. kwhI am object
    Private kwhII As measurement                                                ' // 1.. kwhII am object
    Private water As measurement                                                ' // 2.. water am object
    ''' <summary>
    ''' Kept in step with pumpStarts: LoadMeasurements adds one entry to each list per asset, and
    ''' reportMeasurements pairs the two lists by index.
    ''' </summary>
    Private operationHours As New List(Of measurement)                          ' // 3... 3 operation hours an measured asset
    Private pumpStarts As New List(Of measurement)                              ' // 4... number of starts of pump
    Private measurementsLoaded As Boolean                                       ' true wenn Measurements geladen wurden -> XML oder DB geladen
#End Region


    ''' <summary>
    ''' baseField names the TBU025 column that links a reading to the key, and objectKey selects the
    ''' assets through TAB017.FLD019; nothing is loaded here.
    ''' </summary>
    Public Sub New(ByVal baseField As String, ByVal objectKey As Integer)
        Me.baseField = baseField
        Me.objectKey = objectKey
    End Sub

    ''' <summary>
    ''' Laden der Daten aus dem XML File
    ''' </summary>
    ''' <param name="xmlElement"></param>
    ''' <remarks></remarks>
    Public Sub LoadFromXML(ByRef xmlElement As XmlElement)
        Dim xNode As XmlElement
        Dim xElement As XmlElement

        ' Expects the layout Save2XML writes: measurements/general holds the three object
        ' readings, picked by their unitid attribute, and operationHours and pumpStarts hold one
        ' measurement element per asset. Without a measurements child nothing changes and
        ' measurementsLoaded keeps its value.
        xElement = xmlElement.SelectSingleNode("measurements")
        If Not xElement Is Nothing Then
            ' A missing general entry leaves the field Nothing, because LoadMeasurementFromXML
            ' returns Nothing for a missing node.
            kwhI = LoadMeasurementFromXML(xElement.SelectSingleNode("general/measurement[@unitid='KWH1']"))                         ' General Measurements
            kwhII = LoadMeasurementFromXML(xElement.SelectSingleNode("general/measurement[@unitid='KWH2']"))
            water = LoadMeasurementFromXML(xElement.SelectSingleNode("general/measurement[@unitid='WAT']"))

            ' Entries are appended in document order to whatever the list already holds; the list
            ' is not cleared first.
            For Each xNode In xElement.SelectSingleNode("operationHours").ChildNodes                                                ' operationHours (List)
                operationHours.Add(LoadMeasurementFromXML(xNode))
            Next

            For Each xPumpNode As XmlElement In xElement.SelectSingleNode("pumpStarts").ChildNodes
                pumpStarts.Add(LoadMeasurementFromXML(xPumpNode))
            Next

            measurementsLoaded = True
        End If
    End Sub

    ''' <summary>
    ''' Laden der Measurements aus dn XMLElement und als Funktionswert zurückgeben
    ''' </summary>
    ''' <param name="xmlMeasurement"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LoadMeasurementFromXML(ByRef xmlMeasurement As XmlElement) As measurement
        ' Returns Nothing when the node is absent, since the function result is only assigned
        ' inside this branch. The attribute names mirror those addMeasurement2XML writes, so a
        ' saved element reads back into the same fields.
        If Not xmlMeasurement Is Nothing Then
            LoadMeasurementFromXML = New measurement
            With LoadMeasurementFromXML
                .id = xmlMeasurement.GetAttribute("id").ToInteger
                .name = xmlMeasurement.GetAttribute("name")
                .assetId = xmlMeasurement.GetAttribute("assetid").ToInteger
                .objectId = xmlMeasurement.GetAttribute("objectid").ToInteger
                .unit = xmlMeasurement.GetAttribute("unit")
                .unitId = xmlMeasurement.GetAttribute("unitid")
                .value = xmlMeasurement.GetAttribute("value").ToDouble
            End With
        End If
    End Function

    ''' <summary>
    ''' Anfügen der Measurement Table an einen XML Report
    ''' </summary>
    ''' <param name="report"></param>
    ''' <param name="table"></param>
    ''' <remarks></remarks>
    Public Sub reportMeasurements(ByRef report As ReportBase, ByRef table As Infragistics.Documents.Reports.Report.Table.ITable)
        Dim tr1 As Infragistics.Documents.Reports.Report.Table.ITableRow
        Dim tr2 As Infragistics.Documents.Reports.Report.Table.ITableRow
        Dim tr3 As Infragistics.Documents.Reports.Report.Table.ITableRow
        Dim i As Integer

        ' Heading row with one caption/value group per column of readings (kWh/water, hours,
        ' starts), each with an empty caption.
        tr1 = table.AddRow()                                                                                    ' Add Headings
        report.AddCells(tr1, "", "KWH/M3", New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
        report.AddCells(tr1, "", "Draaiuren", New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
        report.AddCells(tr1, "", "Aantal starts", New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))

        ' Each object reading starts its own row; tr1 to tr3 are kept so the first three assets
        ' can be added to the right of them.
        tr1 = table.AddRow()                                                                                    ' Add KWH's to first row
        report.AddCells(tr1, "Meterstand kWh I", kwhI.value, New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
        tr2 = table.AddRow()
        report.AddCells(tr2, "Meterstand kWh II", kwhII.value, New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
        tr3 = table.AddRow()
        report.AddCells(tr3, "Water", water.value, New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))

        ' Example with five assets: assets 1 to 3 go onto the kWh I, kWh II and Water rows, and
        ' assets 4 and 5 each get a new row whose first group is blank, so their hours and starts
        ' stay in the second and third columns.
        i = 0                                                                                                   ' Add Operationhours in 3 rows with consecutively number of pump starts
        For Each ops As measurement In operationHours
            i += 1
            Select Case i
                Case 1
                    report.AddCells(tr1, ops.name, ops.value, New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                    ' pumpStarts is read at the same index as operationHours, so the lists must
                    ' line up by asset and pumpStarts needs at least as many entries.
                    With pumpStarts(i - 1)
                        report.AddCells(tr1, .name, .value, New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                    End With
                Case 2
                    report.AddCells(tr2, ops.name, ops.value, New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                    With pumpStarts(i - 1)
                        report.AddCells(tr2, .name, .value, New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                    End With
                Case 3
                    report.AddCells(tr3, ops.name, ops.value, New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                    With pumpStarts(i - 1)
                        report.AddCells(tr3, .name, .value, New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                    End With
                Case Else
                    Dim tr As Infragistics.Documents.Reports.Report.Table.ITableRow
                    tr = table.AddRow()
                    ' The empty first group keeps this asset's hours and starts under their own
                    ' headings.
                    report.AddCells(tr, "", "", New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                    report.AddCells(tr, ops.name, ops.value, New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))

                    With pumpStarts(i - 1)
                        report.AddCells(tr, .name, .value, New Infragistics.Documents.Reports.Report.FixedWidth(110), New Infragistics.Documents.Reports.Report.RelativeWidth(40))
                    End With
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Functionality to load Measurements assigned to one asset (ore object)
    ''' Loads the assets assigned to objectKey (table TAB017).
    ''' If key > 0 load specific measurements of asset (ore object) from table TBU025
    ''' </summary>
    ''' <param name="key"></param>
    ''' <remarks></remarks>
    Public Sub LoadMeasurements(ByVal key As Integer)
        Dim dtSql As DataTable = Nothing
        Dim drSql As DataRow = Nothing
        Dim sMsg As String = ""

        ' Kept for SaveMeasurements, which writes it into new records.
        Me.key = key

        ' The asset list is read first. If this lookup fails, nothing is loaded, not even the
        ' object readings, and measurementsLoaded is not set.
        If Main.SW.GetDataDB(dtSql, String.Format("SELECT KEYID, FLD_OM FROM TAB017 WHERE FLD019 = {0}", _
                                                  objectKey), "TAB017", "") Then                   ' lesen der Assets die mit diesem Object assoziiert sind

            ' Load generic measurements at Object -> pre defined:KWH1, KWH2 and WAT

            kwhI = New measurement                                                                  ' Get KWH I
            ' Name, unit and code are fixed and the value starts at 0, so with key 0, or with no
            ' stored row, the reading shows 0 with id 0.
            kwhI.name = "Meterstand kWh I"
            kwhI.unit = "kwh"
            kwhI.unitId = "KWH1"
            kwhI.value = 0
            If key <> 0 Then
                ' TOP 1 with ORDER BY KEYID DESC takes the row with the highest KEYID for this key
                ' and unit code. For example, key 17 gives WHERE TBU025.<baseField> = 17 AND
                ' FLU003 = 'KWH1'.
                If Main.SW.GetDataDB(drSql, String.Format("SELECT TOP 1 * FROM TBU025 WHERE TBU025.{0} = {1} AND FLU003 = '{2}' ORDER BY KEYID DESC", _
                        baseField, key, "KWH1"), "TBU025", sMsg) Then
                    ' id is taken even when FLD_OM is empty or not numeric, so a later save
                    ' updates this row instead of adding one.
                    kwhI.id = drSql.Item("KEYID")
                    ' FLD_OM is tested for DBNull and numeric text before the Double conversion;
                    ' anything else leaves value at 0.
                    If Not IsDBNull(drSql.Item("FLD_OM")) AndAlso CType(drSql.Item("FLD_OM"), String).IsNumeric Then
                        kwhI.value = CType(drSql.Item("FLD_OM"), Double)
                    End If
                End If
            End If

            ' Same lookup and defaults as kWh I, with unit code KWH2.
            kwhII = New measurement                                                                   ' Get KWH II
            kwhII.name = "Meterstand kWh II"
            kwhII.unit = "kwh"
            kwhII.unitId = "KWH2"
            kwhII.value = 0
            If key <> 0 Then
                If Main.SW.GetDataDB(drSql, String.Format("SELECT TOP 1 * FROM TBU025 WHERE TBU025.{0} = {1}  AND FLU003 = '{2}' ORDER BY KEYID DESC", _
                                        baseField, key, "KWH2"), "TBU025", sMsg) Then
                    kwhII.id = drSql.Item("KEYID")
                    If Not IsDBNull(drSql.Item("FLD_OM")) AndAlso CType(drSql.Item("FLD_OM"), String).IsNumeric Then
                        kwhII.value = CType(drSql.Item("FLD_OM"), Double)
                    End If
                End If
            End If

            ' Same pattern again, with unit code WAT and unit m3.
            water = New measurement                                                                   ' Get water
            water.name = "Watermeter"
            water.unit = "m3"
            water.unitId = "WAT"
            water.value = 0
            If key <> 0 Then
                If Main.SW.GetDataDB(drSql, String.Format("SELECT TOP 1 * FROM TBU025 WHERE TBU025.{0} = {1}  AND FLU003 = '{2}' ORDER BY KEYID DESC", _
                                        baseField, key, "WAT"), "TBU025", sMsg) Then
                    water.id = drSql.Item("KEYID")
                    If Not IsDBNull(drSql.Item("FLD_OM")) AndAlso CType(drSql.Item("FLD_OM"), String).IsNumeric Then
                        water.value = CType(drSql.Item("FLD_OM"), Double)
                    End If
                End If
            End If
            ' --------------------------------------------------------------------------------------------------------

            For Each drAsset As DataRow In dtSql.Rows
                ' One hours entry and one starts entry per asset row, both named after the asset's
                ' FLD_OM and carrying its KEYID as assetId.
                Dim om As New measurement
                Dim ps As New measurement

                om.name = drAsset("FLD_OM").ToString                                                ' Load Operations Hours (OmUren)
                om.unit = "uren"
                om.unitId = "DRU"
                om.value = 0
                om.assetId = drAsset.Item("KEYID")                                                  ' Set KEYID (of Asset) to AsssetId

                ps.name = drAsset("FLD_OM").ToString                                                ' Load Number Of Pump Starts (PumpStarts)
                ps.unit = "starts"
                ps.unitId = "PST"
                ps.value = 0
                ps.assetId = drAsset.Item("KEYID")                                                  ' Set KEYID (of Asset) to AsssetId


                ' The per-asset lookups add FLU002 = assetId to the filter, so each asset gets its
                ' own latest DRU and PST rows.
                If key <> 0 Then
                    ' Load Operation hours assigned to one asset (ore object)
                    If Main.SW.GetDataDB(drSql, String.Format("SELECT TOP 1 * FROM TBU025 WHERE TBU025.{0} = {1} AND FLU003 = '{2}' AND FLU002 = {3} ORDER BY KEYID DESC", _
                                            baseField, key, "DRU", om.assetId), "TBU025", sMsg) Then
                        om.id = drSql.Item("KEYID")
                        If Not IsDBNull(drSql.Item("FLD_OM")) AndAlso CType(drSql.Item("FLD_OM"), String).IsNumeric Then
                            om.value = CType(drSql.Item("FLD_OM"), Double)
                        End If
                    End If

                    ' Load Number Of Pump Starts (PumpStarts) assigned to one asset (ore object)
                    If Main.SW.GetDataDB(drSql, String.Format("SELECT TOP 1 * FROM TBU025 WHERE TBU025.{0} = {1} AND FLU003 = '{2}' AND FLU002 = {3} ORDER BY KEYID DESC", _
                                            baseField, key, "PST", ps.assetId), "TBU025", sMsg) Then
                        ps.id = drSql.Item("KEYID")
                        If Not IsDBNull(drSql.Item("FLD_OM")) AndAlso CType(drSql.Item("FLD_OM"), String).IsNumeric Then
                            ps.value = CType(drSql.Item("FLD_OM"), Double)
                        End If
                    End If
                End If

                ' Both entries are added even when no stored row was found, which keeps the two
                ' lists the same length and in asset order.
                operationHours.Add(om)
                pumpStarts.Add(ps)

            Next


            measurementsLoaded = True       ' Sets measurement loaded to true - allows to save measurements on asset (ore object)
        End If
    End Sub

    ''' <summary>
    ''' Hinzufügen der Measurement-Records zum XML Dokument
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Save2XML(ByRef xmlElement As XmlElement)
        Dim xMeasurements As XmlElement
        Dim xHourData As XmlElement

        ' Nothing is written until a load has run, so the element is left as it is for readings
        ' that were never loaded.
        If measurementsLoaded Then
            xMeasurements = xmlElement.SelectSingleNode("measurements")
            If Not xMeasurements Is Nothing Then
                ' RemoveAll drops the old children and attributes, so repeated saves replace the
                ' readings rather than duplicate them.
                xMeasurements.RemoveAll()                               ' Element gefunden -> löschen
            Else                                                        ' Element neu anhängen
                xMeasurements = xmlElement.OwnerDocument.CreateElement("measurements")
                xmlElement.AppendChild(xMeasurements)
            End If


            ' Group names and their order match the paths LoadFromXML reads.
            xHourData = xMeasurements.AppendChild(xmlElement.OwnerDocument.CreateElement("general"))             ' --------- Saving general measurements (the ones at the object) -------------
            addMeasurement2XML(xHourData, kwhI)
            addMeasurement2XML(xHourData, kwhII)
            addMeasurement2XML(xHourData, water)

            xHourData = xMeasurements.AppendChild(xmlElement.OwnerDocument.CreateElement("operationHours"))      ' --------- Saving operation hours -------------------------------------------
            For Each measurement As measurement In operationHours
                addMeasurement2XML(xHourData, measurement)
            Next

            xHourData = xMeasurements.AppendChild(xmlElement.OwnerDocument.CreateElement("pumpStarts"))          ' --------- Saving pump starts -----------------------------------------------
            For Each measurement As measurement In pumpStarts
                addMeasurement2XML(xHourData, measurement)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Add one Measurement to the Measurements XML list
    ''' </summary>
    ''' <param name="xmlMeasurements"></param>
    ''' <param name="m"></param>
    ''' <remarks></remarks>
    Private Sub addMeasurement2XML(ByRef xmlMeasurements As XmlElement, ByRef m As measurement)
        Dim xMeasurement As XmlElement

        ' Every field becomes an attribute of a new element created from the target's own
        ' document, using the names LoadMeasurementFromXML reads back.
        xMeasurement = xmlMeasurements.OwnerDocument.CreateElement("measurement")
        xMeasurement.SetAttribute("id", m.id)
        xMeasurement.SetAttribute("name", m.name)
        xMeasurement.SetAttribute("assetid", m.assetId)
        xMeasurement.SetAttribute("objectid", m.objectId)
        xMeasurement.SetAttribute("unit", m.unit)
        xMeasurement.SetAttribute("unitid", m.unitId)
        xMeasurement.SetAttribute("value", m.value)

        xmlMeasurements.AppendChild(xMeasurement)
    End Sub


    ''' <summary>
    ''' Anzeigen der Messwerte aus der XML-Datei im Explorerbar Panel
    ''' </summary>
    ''' <param name="c">     Container der Elemente enthält</param>
    ''' <param name="readOnlyMode"></param>
    ''' <remarks></remarks>
    Public Function DisplayMeasurements(ByRef c As UltraExplorerBarContainerControl, ByVal readOnlyMode As Boolean) As Boolean
        Dim lc As Integer               ' Label/AppendLabel Counter
        Dim tc As Integer               ' Table Counter
        Dim i As Integer                ' Zeilenzähler

        Dim rowUL As UltraLabel
        Dim txtBox As UltraNumericEditor
        Dim lastPosY As Integer

        ' Returns False and leaves the container untouched when nothing has been loaded.
        If measurementsLoaded Then
            ' Disposing a child control removes it from its parent's Controls, so repeatedly
            ' disposing index 0 empties the collection.
            Do While c.Controls.Count > 0
                c.Controls(0).Dispose()
            Loop
            c.Controls.Clear()
            i += 1

            ' Rows are 28 pixels apart: row i has its editor at y = (i-1)*28 and its label 4
            ' pixels lower, so for i = 2 the label sits at y = 32 beside an editor at y = 28.
            ' Object readings use label x 0 and editor x 133, under this heading at x 120.
            lc += 1                                                                                   ' Generic Measurements at Building Object
            rowUL = New UltraLabel
            rowUL.Name = "MSLabel" & lc
            rowUL.StyleSetName = "ComponentDetailLabel"
            rowUL.Size = New System.Drawing.Size(120, 18)
            rowUL.Text = "kWh"
            rowUL.Appearance.FontData.Bold = DefaultableBoolean.True
            rowUL.Location = New System.Drawing.Point(120, (i - 1) * 28 + 4)
            rowUL.WrapText = False
            c.Controls.Add(rowUL)
            rowUL.Visible = True
            i += 1

            lc += 1
            rowUL = New UltraLabel
            rowUL.Name = "MSLabel" & lc
            rowUL.StyleSetName = "ComponentDetailLabel"
            rowUL.Size = New System.Drawing.Size(120, 18)
            rowUL.Text = "Meterstand kWh I"
            rowUL.Appearance.FontData.Bold = DefaultableBoolean.True
            rowUL.Location = New System.Drawing.Point(0, (i - 1) * 28 + 4)
            rowUL.WrapText = False
            c.Controls.Add(rowUL)
            rowUL.Visible = True

            ' tc names the editors and sets TabIndex, so tab order runs kWh I, kWh II, water, then
            ' hours top to bottom, then starts.
            tc += 1
            txtBox = New UltraNumericEditor
            txtBox.Name = "MSText" & tc
            txtBox.Location = New System.Drawing.Point(133, (i - 1) * 28)
            txtBox.Size = New System.Drawing.Size(75, 22)
            txtBox.TabIndex = tc
            ' This Tag is replaced by kwhI a few lines below; valueChanged relies on the Tag
            ' holding the measurement object.
            txtBox.Tag = "KWH1"
            txtBox.StyleSetName = "ControlObjectEditor"
            ' Seven-character mask with Integer type, so entries are whole numbers although value
            ' is a Double.
            txtBox.MaskInput = "nnnnnnn"
            txtBox.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
            txtBox.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Integer
            txtBox.Value = kwhI.value
            txtBox.Tag = kwhI
            ' On Validated the edited number is written back into kwhI itself.
            AddHandler txtBox.Validated, AddressOf valueChanged
            txtBox.ReadOnly = readOnlyMode
            txtBox.Visible = True
            c.Controls.Add(txtBox)
            i += 1

            lc += 1
            rowUL = New UltraLabel
            rowUL.Name = "MSLabel" & lc
            rowUL.StyleSetName = "ComponentDetailLabel"
            rowUL.Size = New System.Drawing.Size(120, 18)
            rowUL.Text = "Meterstand kWh II"
            rowUL.Appearance.FontData.Bold = DefaultableBoolean.True
            rowUL.Location = New System.Drawing.Point(0, (i - 1) * 28 + 4)
            rowUL.WrapText = False
            c.Controls.Add(rowUL)
            rowUL.Visible = True

            tc += 1
            txtBox = New UltraNumericEditor
            txtBox.Name = "MSText" & tc
            txtBox.Location = New System.Drawing.Point(133, (i - 1) * 28)
            txtBox.Size = New System.Drawing.Size(75, 22)
            txtBox.TabIndex = tc
            txtBox.MaskInput = "nnnnnnn"
            txtBox.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
            txtBox.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Integer
            txtBox.Value = kwhII.value
            txtBox.Tag = kwhII
            AddHandler txtBox.Validated, AddressOf valueChanged
            txtBox.StyleSetName = "ControlObjectEditor"
            txtBox.ReadOnly = readOnlyMode
            c.Controls.Add(txtBox)
            txtBox.Visible = True
            i += 1

            lc += 1
            rowUL = New UltraLabel
            rowUL.Name = "MSLabel" & lc
            rowUL.StyleSetName = "ComponentDetailLabel"
            rowUL.Size = New System.Drawing.Size(120, 18)
            rowUL.Text = "Watermeter"
            rowUL.Appearance.FontData.Bold = DefaultableBoolean.True
            rowUL.Location = New System.Drawing.Point(0, (i - 1) * 28 + 4)
            rowUL.WrapText = False
            c.Controls.Add(rowUL)
            rowUL.Visible = True

            tc += 1
            txtBox = New UltraNumericEditor
            txtBox.Name = "MSText" & tc
            txtBox.Location = New System.Drawing.Point(133, (i - 1) * 28)
            txtBox.Size = New System.Drawing.Size(75, 22)
            txtBox.TabIndex = tc
            txtBox.MaskInput = "nnnnnnn"
            txtBox.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
            txtBox.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Integer
            txtBox.Value = water.value
            txtBox.Tag = water
            AddHandler txtBox.Validated, AddressOf valueChanged
            txtBox.StyleSetName = "ControlObjectEditor"
            txtBox.ReadOnly = readOnlyMode
            c.Controls.Add(txtBox)
            txtBox.Visible = True

            ' Get last position of controls (if tis greater than lastPosY set lastPosY)
            If txtBox.Location.Y + txtBox.Size.Height + 4 > lastPosY Then
                ' After the water row, i = 4 gives y = 84, so lastPosY becomes 84 + 22 + 4 = 110.
                lastPosY = txtBox.Location.Y + txtBox.Size.Height + 4
            End If
            ' ------------------------------------------------------------------------

            i = 1

            ' Display Operation Hours
            lc += 1
            ' i was reset to 1, so this heading shares row 1 with the kWh heading; the hours
            ' column uses label x 300 and editor x 433.
            rowUL = New UltraLabel
            rowUL.Name = "MSLabel" & lc
            rowUL.StyleSetName = "ComponentDetailLabel"
            rowUL.Size = New System.Drawing.Size(120, 18)
            rowUL.Text = "Draaiuren"
            rowUL.Appearance.FontData.Bold = DefaultableBoolean.True
            rowUL.Location = New System.Drawing.Point(433, (i - 1) * 28 + 4)
            rowUL.WrapText = False
            c.Controls.Add(rowUL)
            rowUL.Visible = True

            ' Each asset takes the next row, starting at row 2 beside kWh I.
            For Each om As measurement In operationHours
                i += 1
                lc += 1
                rowUL = New UltraLabel
                rowUL.Name = "MSLabel" & lc
                rowUL.StyleSetName = "ComponentDetailLabel"
                rowUL.Size = New System.Drawing.Size(120, 18)
                rowUL.Text = om.name
                rowUL.Appearance.FontData.Bold = DefaultableBoolean.True
                rowUL.Location = New System.Drawing.Point(300, (i - 1) * 28 + 4)
                rowUL.WrapText = False
                c.Controls.Add(rowUL)
                rowUL.Visible = True

                tc += 1
                txtBox = New UltraNumericEditor
                txtBox.Name = "MSText" & tc
                txtBox.Location = New System.Drawing.Point(433, (i - 1) * 28)
                txtBox.Size = New System.Drawing.Size(75, 22)
                txtBox.TabIndex = tc
                txtBox.StyleSetName = "ControlObjectEditor"
                txtBox.MaskInput = "nnnnnnn"
                txtBox.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
                txtBox.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Integer
                txtBox.Value = om.value
                txtBox.Tag = om
                AddHandler txtBox.Validated, AddressOf valueChanged
                txtBox.ReadOnly = readOnlyMode
                c.Controls.Add(txtBox)
                txtBox.Visible = True
            Next

            ' Pump starts reuse the same rows in a third column, with labels at x 600 and editors
            ' at x 733.
            i = 1
            lc += 1                                                                                     ' Display Pump Starts
            rowUL = New UltraLabel
            rowUL.Name = "MSLabel" & lc
            rowUL.StyleSetName = "ComponentDetailLabel"
            rowUL.Size = New System.Drawing.Size(120, 18)
            rowUL.Text = "Aantal starts"
            rowUL.Appearance.FontData.Bold = DefaultableBoolean.True
            rowUL.Location = New System.Drawing.Point(733, (i - 1) * 28 + 4)
            rowUL.WrapText = False
            c.Controls.Add(rowUL)
            rowUL.Visible = True

            For Each ps As measurement In pumpStarts
                i += 1
                lc += 1
                rowUL = New UltraLabel
                rowUL.Name = "MSLabel" & lc
                rowUL.StyleSetName = "ComponentDetailLabel"
                rowUL.Size = New System.Drawing.Size(120, 18)
                rowUL.Text = ps.name
                rowUL.Appearance.FontData.Bold = DefaultableBoolean.True
                rowUL.Location = New System.Drawing.Point(600, (i - 1) * 28 + 4)
                rowUL.WrapText = False
                c.Controls.Add(rowUL)
                rowUL.Visible = True

                tc += 1
                txtBox = New UltraNumericEditor
                txtBox.Name = "MSText" & tc
                txtBox.Location = New System.Drawing.Point(733, (i - 1) * 28)
                txtBox.Size = New System.Drawing.Size(75, 22)
                txtBox.TabIndex = tc
                txtBox.StyleSetName = "ControlObjectEditor"
                txtBox.MaskInput = "nnnnnnn"
                txtBox.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
                txtBox.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Integer
                txtBox.Value = ps.value
                txtBox.Tag = ps
                AddHandler txtBox.Validated, AddressOf valueChanged
                txtBox.ReadOnly = readOnlyMode
                c.Controls.Add(txtBox)
                txtBox.Visible = True

                ' Get last position of controls (if tis greater than lastPosY set lastPosY)
                If txtBox.Location.Y + txtBox.Size.Height + 4 > lastPosY Then
                    ' Only this column and the water row feed lastPosY. For example, five assets
                    ' end at i = 6 and y = 140, giving a height of 166. The hours column ends at
                    ' the same height when both lists are the same length.
                    lastPosY = txtBox.Location.Y + txtBox.Size.Height + 4
                End If
                ' ------------------------------------------------------------------------
            Next

            ' Width is kept; only the height follows the lowest editor plus a 4-pixel margin.
            c.Size = New System.Drawing.Size(c.Size.Width, lastPosY)

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Wert des aktuellen Measurements übernehmen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub valueChanged(sender As Object, e As EventArgs)
        ' Tag is read late-bound from sender, so every editor wired to this handler must carry a
        ' measurement in Tag. The change reaches the table or the XML only on a later
        ' SaveMeasurements or Save2XML.
        CType(sender.tag, measurement).value = CDbl(CType(sender, UltraNumericEditor).Value)
    End Sub

    ''' <summary>
    ''' Save Measurements Window Values to DataBase if the window was activated
    ''' </summary>
    ''' <param name="key"></param>
    ''' <remarks></remarks>
    Public Sub SaveMeasurements(ByVal key As Integer)
        ' key is replaced before saving because saveMeasurementToDB writes it into the baseField
        ' column of new records.
        Me.key = key

        ' Same order as LoadMeasurements: object readings, then hours, then starts.
        If measurementsLoaded Then
            saveMeasurementToDB(kwhI)
            saveMeasurementToDB(kwhII)
            saveMeasurementToDB(water)

            For Each m As measurement In operationHours
                saveMeasurementToDB(m)
            Next

            For Each m As measurement In pumpStarts
                saveMeasurementToDB(m)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Save one measurement to the database (only if it has a value greater than 0)
    ''' </summary>
    ''' <param name="m"></param>
    ''' <remarks></remarks>
    Private Function saveMeasurementToDB(ByRef m As measurement) As Boolean
        Dim sMsg As String = ""

        ' Readings that are Nothing or not above 0 are skipped and return False, so a value edited
        ' down to 0 leaves any stored row unchanged.
        If Not m Is Nothing AndAlso m.value > 0 Then
            Dim swr As SWRecord = Main.SW.GetRecord("TBU025", "")

            ' A known id reopens that row and only FLD_OM is overwritten. Otherwise a new row is
            ' linked by key, by FLU002 for per-asset readings (object readings have assetId 0 and
            ' leave it unset) and by the FLU003 unit code.
            If m.id > 0 Then
                swr.Load(m.id)
            Else
                swr.Add()
                swr.PutField(baseField, key)
                If m.assetId > 0 Then
                    swr.PutField("FLU002", m.assetId)
                End If
                swr.PutField("FLU003", m.unitId)
            End If
            swr.PutField("FLD_OM", m.value)

            If swr.Save(sMsg) Then
                ' Storing the new KEYID in m means a second save of the same reading updates this
                ' row instead of adding another; a failed save returns False.
                m.id = swr.GetField("KEYID")
                saveMeasurementToDB = True
            End If
        End If
    End Function

End Class
