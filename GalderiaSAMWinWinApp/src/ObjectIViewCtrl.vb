' Lets the user link a stored object to a station from the Main.IView source, manage the sensor
' rows stored for it, and view or import sensor history. LoadData picks the object and fills the
' station combo, and loadGrid lists the object's stored sensors. In the station combo, rows with
' FLU003 null hold the station link, while rows with FLU003 set hold one sensor each. The _addMode
' flag decides what the list shows and what a row click does: stored TBU020 rows, or station
' sensors not yet stored. The shared _key then tells btnSave_Click whether to add a new row or
' update one.
Imports BelmeDex.Shared.Library
Imports Infragistics.Win
Imports System.Data.DataColumn
Imports BelmeDex.AldeNor
Imports BelmeDex.AldeNor.Library
Imports GaldeRia.SAM.Library
Imports BelmeDex.Shared.Library.Extensions

Public Class ObjectIViewCtrl

    ''' <summary>
    ''' Object key of the loaded object. It is written into FLU004 of every station and sensor row
    ''' this control saves.
    ''' </summary>
    Private _objectKey As Integer
    ''' <summary>
    ''' KEYID of the sensor row being edited. It is 0 for a sensor taken from the station but not
    ''' yet stored, and btnSave_Click then adds a new row instead of loading one.
    ''' </summary>
    Private _key As Integer
    ''' <summary>
    ''' Station-side sensor key of the current sensor, stored in FLU003. The history handlers do
    ''' nothing while it is Nothing.
    ''' </summary>
    Private _sensorId As String
    ''' <summary>
    ''' Station key picked in cmbIViewStation. It is used to fetch oi when oi has been reset.
    ''' </summary>
    Private _objectId As String
    ''' <summary>
    ''' Cached station object. It is reset whenever the object or station changes, so it is never
    ''' read for the wrong station.
    ''' </summary>
    Private oi As IView.ObjectInfo
    ''' <summary>
    ''' True while the list shows unlinked station sensors rather than stored sensor rows.
    ''' </summary>
    Private _addMode As Boolean

    Public Sub LoadData(ByVal key As Integer)
        Dim ds As New Infragistics.Win.UltraWinDataSource.UltraDataSource

        ' The cached station object belongs to the previous object, so it is dropped when the key
        ' changes.
        If _objectKey <> key Then
            _objectKey = key
            oi = Nothing
        End If
        Dim objectIViewID = ""
        Me.btnAddFromIView.Text = "Koppelen met IView"
        Me._addMode = False
        ' Only the prefix is placed into the string, so every station link row with this prefix is
        ' fetched. The object filter is applied per row in the loop below.
        Dim sql As String = String.Format("SELECT FLU004, FLU002 FROM TBU020 WHERE NOT FLU004 IS NULL AND FLU001 = '{1}' AND NOT FLU002 IS NULL AND FLU003 IS NULL", _
                                              _objectKey, Main.IViewPrefix)
        Dim dtl As DataTable
        Dim dsDtl As DataSet
        Dim dvDtl As DataView

        If Main.SW.GetDataDB(dtl, sql, "TBU020") Then
            dsDtl = New DataSet()
            dsDtl.Tables.Add(dtl)
            Dim dvmDtl As New DataViewManager(dsDtl)
            dvDtl = Nothing
            dvDtl = dvmDtl.CreateDataView(dtl)

            ds.Band.Columns.Add("Station", GetType(String))
            ds.Band.Columns.Add("Omschrijving", GetType(String))

            ' Without a loaded IView the station combo keeps its old source, but the sensor grid
            ' is still loaded.
            If Main.IView.IsLoaded Then
                For Each oKvp As KeyValuePair(Of String, IView.ObjectInfo) In Main.IView.GetObjects()
                    dvDtl.RowFilter = String.Format("FLU002 = '{0}'", oKvp.Key)
                    ' A station is offered when no link row claims it, or when the link row
                    ' belongs to this object, so stations linked elsewhere are hidden. Example: a
                    ' station linked to object 7 is listed when key is 7 and skipped when key is
                    ' 8.
                    If dvDtl.Count = 0 OrElse dvDtl(0).Row("FLU004") = _objectKey Then
                        Dim dr As UltraWinDataSource.UltraDataRow = ds.Rows.Add
                        dr("Station") = oKvp.Key
                        dr("Omschrijving") = oKvp.Value.Description
                        ' Remembers the station already linked to this object, so the combo opens
                        ' on it. Without such a link it stays "", which leaves the combo empty.
                        If dvDtl.Count > 0 AndAlso dvDtl(0).Row("FLU004") = _objectKey Then
                            objectIViewID = oKvp.Key
                        End If
                    End If
                Next

                Me.cmbIViewStation.DataSource = ds
                Me.cmbIViewStation.ValueMember = "Station"
                Me.cmbIViewStation.DisplayMember = "Omschrijving"
                ' If this changes the value, the ValueChanged handler below runs and writes the
                ' link row for this object.
                Me.cmbIViewStation.Value = objectIViewID
                Me.cmbIViewStation.DisplayLayout.Bands(0).Columns(0).Width = 100
                Me.cmbIViewStation.DisplayLayout.Bands(0).Columns(1).Width = 300
            End If

            Me.loadGrid(key)
        End If

    End Sub

    Private Sub loadGrid(ByVal objectKey As Integer, Optional ByVal sensorKey As Integer = 0)
        Dim dt As DataTable

        ' The row click handler is detached while the list reloads and a row is reselected, so
        ' loading does not run loadSensor or the add-mode path. It is attached again at the end.
        RemoveHandler ListCtrl1.RowClicked, AddressOf ListCtrl1_RowClicked
        ' Lists only sensor rows (FLU003 set) of this object. SensorID joins station key and
        ' sensor key with a dash, and ISNULL keeps a missing part from nulling the whole text.
        ListCtrl1.LoadList("SELECT TBU020.KEYID AS KEYID, ISNULL(TBU020.FLU002,'') + '-' + ISNULL(TBU020.FLU003, '') AS SensorID, " & _
                           "TBU020.FLD_OM as Omschrijving, TAB017.FLD_OM AS Pomp " & _
                           "FROM TAB017 RIGHT JOIN TBU020 ON TAB017.KEYID = TBU020.FLU005 " & _
                           "WHERE NOT TBU020.FLU003 IS NULL AND TBU020.FLU004 = " & objectKey, "XTBU020")

        ' Only pumps whose FLD019 equals the object key are offered.
        If Main.SW.GetDataDB(dt, String.Format("SELECT KEYID, FLD_OM FROM TAB017 WHERE FLD019 = {0}", objectKey), "TAB017") Then
            Me.cmbPump.DataSource = dt
            Me.cmbPump.ValueMember = "KEYID"
            Me.cmbPump.DisplayMember = "FLD_OM"
        End If

        ' Cleared so the next query starts without the table now bound to cmbPump.
        dt = Nothing

        If Main.SW.GetDataDB(dt, "SELECT KEYID, FLD_OM FROM TBU022", "TBU022") Then
            Me.cmbSensorSoort.DataSource = dt
            Me.cmbSensorSoort.ValueMember = "KEYID"
            Me.cmbSensorSoort.DisplayMember = "FLD_OM"
        End If

        dt = Nothing

        If Main.SW.GetDataDB(dt, "SELECT KEYID, FLD_OM FROM TAB015", "TAB015") Then
            Me.cmbEenheid.DataSource = dt
            Me.cmbEenheid.ValueMember = "KEYID"
            Me.cmbEenheid.DisplayMember = "FLD_OM"
        End If

        ' After a save, sensorKey is the saved row's KEYID, so that row is selected again and its
        ' fields reloaded.
        If sensorKey > 0 Then
            ListCtrl1.GotoKeyID(sensorKey)
            Me.loadSensor(sensorKey)
        End If
        AddHandler ListCtrl1.RowClicked, AddressOf ListCtrl1_RowClicked

    End Sub

    ''' <summary>
    ''' In add mode the rows came from loadSensors, so e.Key is a station sensor key and is looked
    ''' up in oi. Otherwise it is a TBU020 KEYID.
    ''' </summary>
    Private Sub ListCtrl1_RowClicked(ByVal sender As Object, ByVal e As ListCtrl.RowClickedEventArgs) Handles ListCtrl1.RowClicked
        If Me._addMode Then
            Dim si As IView.SensorInfo = Me.oi.GetSensor(e.Key)
            loadSensorDataFromIView(si)
        Else
            loadSensor(e.Key)
        End If

    End Sub

    Private Sub loadSensor(ByVal sensorKey As Integer)
        Dim si As IView.SensorInfo
        Dim dr As DataRow

        ' Set first so a later save updates this row instead of adding one.
        _key = sensorKey
        ' The right join keeps the sensor row even without a TAB026 row. Unit, start reading and
        ' start date then come back as nulls.
        Dim sql As String = String.Format("SELECT TBU020.*, TAB026.FLD005 AS TAB026_FLD005, TAB026.FLU001 AS TAB026_FLU001, TAB026.FLU002 AS TAB026_FLU002 " & _
                                          "FROM TAB026 RIGHT JOIN TBU020 ON TAB026.KEYID = TBU020.FLU008 " & _
                                          "WHERE TBU020.KEYID = {0}", _
                                          _key)
        If Main.SW.GetDataDB(dr, sql, "TBU020") Then
            _sensorId = dr("FLU003")
            txtDescription.Value = dr("FLD_OM")
            txtStoringsTekst.Value = dr("FLU009")
            cmbType.Value = dr("FLU006")
            ' Type "2" clears and disables unit and start reading, so no stale meter values are
            ' saved with this type.
            If cmbType.Value = "2" Then
                'storing
                lblId.Text = "Storingsomschrijving"
                cmbEenheid.Enabled = False
                txtBeginStand.Enabled = False
                uccDatumBeginStand.Enabled = False
                cmbEenheid.Value = DBNull.Value
                txtBeginStand.Value = DBNull.Value
                uccDatumBeginStand.Value = DBNull.Value
            Else
                lblId.Text = "Meter omschrijving"
                cmbEenheid.Enabled = True
                txtBeginStand.Enabled = True
                uccDatumBeginStand.Enabled = True
                cmbEenheid.Value = dr("TAB026_FLD005")
                txtBeginStand.Value = dr("TAB026_FLU001")
                uccDatumBeginStand.Value = dr("TAB026_FLU002")
            End If
            cmbPump.Value = dr("FLU005")
            cmbSensorSoort.Value = dr("FLU011")
            cmbActions.Value = dr("FLU007")

            If Main.IView.IsLoaded Then
                ' Shows the live value. For type "4" a value "Nee" becomes "0" and any other value
                ' "1"; an alarm sensor shows "1" while in alarm, else "0".
                si = Main.IView.GetObject(dr("FLU002")).GetSensor(_sensorId)
                If TypeOf (si) Is IView.ValueSensorInfo Then
                    If Me.cmbType.Value = "4" Then
                        txtValue.Value = IIf(DirectCast(si, IView.ValueSensorInfo).CurrentValue = "Nee", "0", "1")
                    Else
                        txtValue.Value = DirectCast(si, IView.ValueSensorInfo).CurrentValue
                    End If
                ElseIf TypeOf (si) Is IView.AlarmSensorInfo Then
                    txtValue.Value = IIf(DirectCast(si, IView.AlarmSensorInfo).InAlarm, "1", "0")

                End If
            End If
            ' Setting this can raise its ValueChanged handler, which reloads live history from
            ' this moment.
            uccHistorySince.Value = Now
            btnLoadHistoryFromIView.Visible = True
            ' Setting 0 ("Vandaag") lists today's stored history for this sensor; when the value is
            ' already 0 no ValueChanged is raised, so the handler is called directly.
            Dim historyRange As Object = uceShowHistory.Value
            uceShowHistory.Value = 0
            If historyRange IsNot Nothing AndAlso historyRange.Equals(uceShowHistory.Value) Then
                uceShowHistory_ValueChanged(uceShowHistory, EventArgs.Empty)
            End If
        End If
        ' Shown even when the row lookup fails, leaving whatever fields were already on screen.
        Me.btnSave.Visible = True

    End Sub

    ''' <summary>
    ''' Runs on every station change. It writes or updates the single link row for this object, then
    ''' resets the station-dependent state.
    ''' </summary>
    Private Sub cmbIViewStation_Validated(sender As Object, e As System.EventArgs) Handles cmbIViewStation.ValueChanged

        Dim waiting As New WaitCursor(Me)
        Dim ms As String = ""

        lvHistory.Items.Clear()

        'Wegschrijven van de bouwnummer van i-View.
        Dim dr As DataRow
        Dim i As Integer
        Dim b As Boolean
        Dim objectKey As String = String.Format("SELECT KEYID FROM TBU020 WHERE FLU004 = '{0}' AND FLU001 = '{1}' AND NOT FLU002 IS NULL AND FLU003 IS NULL", _
                                          _objectKey, Main.IViewPrefix)
        If Main.SW.GetDataDB(dr, objectKey, "TBU020") Then
            ' i stays 0 when the object has no link row yet.
            i = dr("KEYID")
        End If

        Dim sw As SWRecord = Main.SW.GetRecord("TBU020", "")

        ' A new link row is only added when a station is chosen. An existing row is loaded and
        ' overwritten with whatever the combo holds.
        If i = 0 Then
            If cmbIViewStation.Value IsNot Nothing AndAlso cmbIViewStation.Value.ToString.Length > 0 Then
                b = sw.Add
            End If
        Else
            b = sw.Load(i)
        End If

        If b Then
            sw.PutField("FLU001", Main.IViewPrefix)
            sw.PutField("FLU002", cmbIViewStation.Value)
            sw.PutField("FLU004", _objectKey)
            sw.Save(ms)
        End If
        ' The cached station object belongs to the old station.
        oi = Nothing
        ' The sensors offered for linking came from the previous station, so linking stops.
        If Me._addMode Then btnAddFromIView_Click(btnAddFromIView, EventArgs.Empty)
        ' With no station there is nothing to link, so the link button is hidden.
        _objectId = cmbIViewStation.Value
        If String.IsNullOrEmpty(_objectId) Then
            btnAddFromIView.Visible = False
        Else
            btnAddFromIView.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Builds the add-mode list: every alarm and value sensor of the station whose key is not yet
    ''' stored as FLU003 for this object.
    ''' </summary>
    Private Sub loadSensors(ByVal objectKey As String)
        Dim dtl As DataTable
        Dim dsDtl As DataSet
        Dim dvDtl As DataView
        Dim waiting As WaitCursor
        waiting = New WaitCursor(Me)
        dtl = Nothing
        ' Already stored sensors of this object. The view over them serves as a lookup by FLU003
        ' in both loops.
        Main.SW.GetDataDB(dtl, "SELECT * FROM TBU020 WHERE NOT TBU020.FLU003 IS NULL AND TBU020.FLU004 = " & objectKey, "TBU020")
        dsDtl = New DataSet()
        dsDtl.Tables.Add(dtl)
        Dim dvmDtl As New DataViewManager(dsDtl)
        dvDtl = Nothing
        dvDtl = dvmDtl.CreateDataView(dtl)


        Dim dt As New DataTable
        dt.Columns.Add().Caption = "Key"
        dt.Columns.Add().Caption = "Sensor ID"
        dt.Columns.Add().Caption = "Sensor"
        dt.Columns.Add().Caption = "Value"

        Dim si As IView.SensorInfo
        If Main.IView.IsLoaded Then
            ' oi is fetched once per station and reused by loadHistory and the row click handler.
            If oi Is Nothing Then
                oi = Main.IView.GetObject(_objectId)
            End If
            oi.LoadSensors(True)
            For Each sKvp As KeyValuePair(Of String, IView.SensorInfo) In oi.AlarmSensors
                si = sKvp.Value
                dvDtl.RowFilter = String.Format("FLU003 = '{0}'", si.Key)
                ' Only sensors with no stored row are listed, so after a save in add mode the
                ' linked sensor drops out.
                If dvDtl.Count = 0 Then
                    Dim drID As DataRow = dt.Rows.Add()
                    drID.Item(2) = si.Description
                    drID.Item(3) = DirectCast(si, IView.AlarmSensorInfo).InAlarm
                    ' Both key columns get the station sensor key, which the row click handler
                    ' passes to oi.GetSensor in add mode.
                    drID.Item(0) = si.Key
                    drID.Item(1) = si.Key
                End If

            Next

            For Each sKvp As KeyValuePair(Of String, IView.SensorInfo) In oi.ValueSensors
                si = sKvp.Value
                dvDtl.RowFilter = String.Format("FLU003 = '{0}'", si.Key)
                If dvDtl.Count = 0 Then
                    Dim drID As DataRow = dt.Rows.Add()
                    drID.Item(2) = si.Description
                    ' The value column joins the current value and unit with a space. Example:
                    ' value 12 with unit bar shows "12 bar".
                    drID.Item(3) = DirectCast(si, IView.ValueSensorInfo).CurrentValue & " " & DirectCast(si, IView.ValueSensorInfo).Unit
                    drID.Item(1) = si.Key
                    drID.Item(0) = si.Key
                End If
            Next

            ' Detached during the load, so filling the list raises no row click. If IView is not
            ' loaded, the list keeps its previous contents.
            RemoveHandler ListCtrl1.RowClicked, AddressOf ListCtrl1_RowClicked
            Me.ListCtrl1.LoadDataTable(dt)
            AddHandler ListCtrl1.RowClicked, AddressOf ListCtrl1_RowClicked
        End If

    End Sub

    Private Sub loadSensorDataFromIView(ByRef si As IView.SensorInfo)
        ' A sensor taken from the station has no stored row yet, so btnSave_Click will add one
        ' with the station, sensor and object keys.
        _key = 0
        _sensorId = si.Key
        txtDescription.Value = si.Description
        txtStoringsTekst.Value = si.Description
        ' Hidden because the import writes history under a stored sensor row, and none exists yet.
        btnLoadHistoryFromIView.Visible = False
        If TypeOf (si) Is IView.ValueSensorInfo Then
            'meting
            Me.cmbType.Value = 3
            txtValue.Value = DirectCast(si, IView.ValueSensorInfo).CurrentValue

            Dim sql As String
            ' An empty unit matches the TAB015 row whose FLD_ID is null. Otherwise the unit text
            ' is matched, with quotes doubled.
            If DirectCast(si, IView.ValueSensorInfo).Unit.Length = 0 Then
                sql = "SELECT TOP 1 KEYID FROM TAB015 WHERE FLD_ID IS NULL"
            Else
                sql = "SELECT TOP 1 KEYID FROM TAB015 WHERE FLD_ID = '{0}'"
            End If
            Dim dr As DataRow
            If Main.SW.GetDataDB(dr, String.Format(sql, DirectCast(si, IView.ValueSensorInfo).Unit.Replace("'", "''")), "TAB015") Then
                cmbEenheid.Value = dr("KEYID")
            Else
                ' With no matching unit the combo is cleared rather than keeping the previous
                ' sensor's unit.
                cmbEenheid.Value = DBNull.Value
            End If
            lblId.Text = "Meter omschrijving"
            cmbEenheid.Enabled = True
            txtBeginStand.Enabled = True
            uccDatumBeginStand.Enabled = True
        ElseIf TypeOf (si) Is IView.AlarmSensorInfo Then
            Me.cmbType.Value = 2
            txtValue.Value = DirectCast(si, IView.AlarmSensorInfo).InAlarm
            lblId.Text = "Storingsomschrijving"
            cmbEenheid.Enabled = False
            txtBeginStand.Enabled = False
            uccDatumBeginStand.Enabled = False
            cmbEenheid.Value = DBNull.Value
            txtBeginStand.Value = DBNull.Value
            uccDatumBeginStand.Value = DBNull.Value

        End If
        uccHistorySince.Value = Now
        btnSave.Visible = True
        ' A new sensor starts with no pump.
        cmbPump.Value = DBNull.Value
    End Sub

    Private Sub loadHistory(ByVal sensorId As String)
        Dim si As IView.SensorInfo
        Dim vi As IView.ValueInfo
        Dim ai As IView.AlarmInfo

        Dim waiting As New WaitCursor(Me)

        ' Live history needs a loaded IView. Without it the list keeps its old items.
        If Main.IView IsNot Nothing AndAlso Main.IView.IsLoaded Then
            If oi Is Nothing Then
                oi = Main.IView.GetObject(_objectId)
            End If

            si = oi.GetSensor(sensorId)

            ' Cleared only after the sensor is found, then refilled from the sensor's collections.
            lvHistory.Items.Clear()

            If TypeOf si Is IView.ValueSensorInfo Then
                'Voor elke sensor de meterstanden ophalen.
                DirectCast(si, IView.ValueSensorInfo).LoadValuesSince(uccHistorySince.Value)
                For Each vKvp As KeyValuePair(Of DateTime, IView.ValueInfo) In DirectCast(si, IView.ValueSensorInfo).ValuesCollection
                    vi = vKvp.Value
                    ' Entries stamped at or after the current moment are left out.
                    If vi.TimeStamp.ToLocalTime < DateAndTime.Now Then
                        Dim lvi As New Infragistics.Win.UltraWinListView.UltraListViewItem()
                        lvi.Key = vKvp.Key.ToString
                        lvi.Value = vi.TimeStamp.ToLocalTime.ToString("dd-MM-yyyy HH:mm")

                        lvi.Tag = vi
                        lvHistory.Items.Add(lvi)

                        Dim lvsi As Infragistics.Win.UltraWinListView.UltraListViewSubItem
                        lvsi = lvi.SubItems(0)
                        ' Shows the value and unit, as the add-mode list does.
                        lvsi.Value = vi.Value & " " & DirectCast(si, IView.ValueSensorInfo).Unit
                    End If
                Next
            End If
            If TypeOf si Is IView.AlarmSensorInfo Then
                'Voor elke sensor de meterstanden ophalen.
                DirectCast(si, IView.AlarmSensorInfo).LoadAlarmsSince(uccHistorySince.Value)
                For Each aKvp As KeyValuePair(Of DateTime, IView.AlarmInfo) In DirectCast(si, IView.AlarmSensorInfo).AlarmsCollection
                    ai = aKvp.Value
                    If ai.TimeStamp.ToLocalTime < DateAndTime.Now Then
                        Dim lvi As New Infragistics.Win.UltraWinListView.UltraListViewItem()
                        lvi.Key = aKvp.Key.ToString
                        lvi.Value = ai.TimeStamp.ToLocalTime.ToString("dd-MM-yyyy HH:mm")

                        lvi.Tag = ai
                        lvHistory.Items.Add(lvi)

                        Dim lvsi As Infragistics.Win.UltraWinListView.UltraListViewSubItem
                        lvsi = lvi.SubItems(0)
                        ' Alarm entries show the entry's Active flag instead of a value.
                        lvsi.Value = ai.Active
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the station history of one stored sensor into TBU023 rows keyed by sensorKey. The
    ''' history starts at the last import moment in FLU010, or a fixed start date when FLU010 is
    ''' null.
    ''' </summary>
    Private Sub loadHistoryFromIView(ByVal sensorKey As Integer)
        Dim si As IView.SensorInfo
        Dim vi As IView.ValueInfo
        Dim ai As IView.AlarmInfo
        Dim swHistory As SWRecord

        Dim waiting As New WaitCursor(Me)
        Dim sw As SWRecord = Main.SW.GetRecord("TBU020", "")
        sw.Load(sensorKey)
        Dim sinceDate As DateTime
        If sw.GetField("FLU010") Is DBNull.Value Then
            sinceDate = #1/1/2012#
        Else
            sinceDate = sw.GetField("FLU010")
        End If
        ' Taken once, so the cut-off for stored rows matches the moment written back to FLU010.
        Dim untilDate As DateTime = Now

        ' Rows without a sensor key (station link rows) and a missing IView import nothing and
        ' leave FLU010 unchanged.
        If Not (IsDBNull(sw.GetField("FLU003"))) AndAlso Main.IView.IsLoaded Then
            If oi Is Nothing Then
                oi = Main.IView.GetObject(_objectId)
            End If
            si = oi.GetSensor(sw.GetField("FLU003"))
            If TypeOf si Is IView.ValueSensorInfo Then
                'Voor elke sensor de meterstanden ophalen.
                DirectCast(si, IView.ValueSensorInfo).LoadValuesSince(sinceDate)
                For Each vKvp As KeyValuePair(Of DateTime, IView.ValueInfo) In DirectCast(si, IView.ValueSensorInfo).ValuesCollection
                    vi = vKvp.Value
                    If vi.TimeStamp.ToLocalTime < untilDate Then
                        swHistory = Main.SW.GetRecord("TBU023", "")
                        swHistory.Add()
                        swHistory.PutField("FLU001", sensorKey)
                        swHistory.PutField("FLU002", vi.TimeStamp.ToLocalTime)
                        ' A value containing a colon is stored as first token times 60 plus last
                        ' token. Example: "2:30" stores 150. Other values are stored as given.
                        If vi.Value.Contains(":") Then
                            swHistory.PutField("FLU003", vi.Value.GetFirstToken(":"c).ToInteger * 60 + vi.Value.GetLastToken(":"c).ToInteger)
                        Else
                            swHistory.PutField("FLU003", vi.Value)
                        End If
                        swHistory.Save()
                    End If
                Next
            End If
            If TypeOf si Is IView.AlarmSensorInfo Then
                'Voor elke sensor de meterstanden ophalen.
                DirectCast(si, IView.AlarmSensorInfo).LoadAlarmsSince(sinceDate)
                For Each aKvp As KeyValuePair(Of DateTime, IView.AlarmInfo) In DirectCast(si, IView.AlarmSensorInfo).AlarmsCollection
                    ai = aKvp.Value
                    If ai.TimeStamp.ToLocalTime < untilDate Then
                        swHistory = Main.SW.GetRecord("TBU023", "")
                        swHistory.Add()
                        swHistory.PutField("FLU001", sensorKey)
                        swHistory.PutField("FLU002", ai.TimeStamp.ToLocalTime)
                        ' Alarm entries are stored as 1 when active and 0 otherwise.
                        swHistory.PutField("FLU003", IIf(ai.Active, 1, 0))
                        swHistory.Save()
                    End If
                Next
            End If

            ' The next import starts from this moment, so entries already stored are not fetched
            ' again.
            sw.PutField("FLU010", untilDate)
            sw.Save()
        End If
    End Sub

    Private Sub uccHistorySince_ValueChanged(sender As Object, e As System.EventArgs) Handles uccHistorySince.ValueChanged
        ' Nothing is listed until a sensor is loaded or taken from the station.
        If _sensorId IsNot Nothing Then
            loadHistory(_sensorId)
        End If
    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Dim ms As String = ""
        ' Only a missing description blocks the save. The other fields are written as they stand,
        ' nulls included.
        If txtDescription.Value Is Nothing Then
            MsgBox("Omschrijving is een verplicht veld.", MsgBoxStyle.Critical, "Fout bij opslaan")
            Exit Sub
        End If
        Dim orgCursor As Cursor = Me.Cursor
        Dim sw As SWRecord = Main.SW.GetRecord("TBU020", "")

        ' _key 0 means a sensor taken from the station. The new row gets the link fields, while an
        ' existing row keeps them.
        If _key = 0 Then
            sw.Add()
            sw.PutField("FLU001", Main.IViewPrefix)
            sw.PutField("FLU002", cmbIViewStation.Value)
            sw.PutField("FLU003", _sensorId)
            sw.PutField("FLU004", _objectKey)
        Else
            sw.Load(_key)
        End If

        sw.PutField("FLD_OM", txtDescription.Value)
        sw.PutField("FLU006", cmbType.Value)
        sw.PutField("FLU011", cmbSensorSoort.Value)
        sw.PutField("FLU005", cmbPump.Value)
        sw.PutField("FLU007", cmbActions.Value)
        sw.PutField("FLU009", txtStoringsTekst.Value)
        sw.PutField("FLU012", cmbEenheid.Value)
        sw.PutField("FLU013", txtBeginStand.Value)
        sw.PutField("FLU014", uccDatumBeginStand.Value)

        If sw.Save(ms) = False Then
            MsgBox(ms, MsgBoxStyle.Critical, "Fout bij opslaan")
        Else
            ' In normal mode the grid reloads and reselects the saved row by its KEYID. In add
            ' mode the candidate list reloads, dropping the sensor just stored.
            If Me._addMode = False Then
                loadGrid(_objectKey, CInt(sw.GetField("KEYID")))
                btnAddFromIView.Text = "Koppelen met IView"

            Else
                loadSensors(_objectKey)
                btnAddFromIView.Text = "Stoppen met koppelen"
            End If
        End If
        Me.Cursor = orgCursor

    End Sub


    Private Sub btnAddFromIView_Click(sender As Object, e As System.EventArgs) Handles btnAddFromIView.Click
        ' Also called by the station handler to leave add mode when the station changes.
        Me._addMode = Not Me._addMode


        If Me._addMode = False Then
            ' Switching off shows the stored sensor rows again.
            loadGrid(_objectKey)
            Me.btnAddFromIView.Text = "Koppelen met IView"
        Else
            loadSensors(_objectKey)
            Me.btnAddFromIView.Text = "Stoppen met koppelen"
        End If

    End Sub

    Private Sub btnLoadHistoryFromIView_Click(sender As System.Object, e As System.EventArgs) Handles btnLoadHistoryFromIView.Click
        loadHistoryFromIView(_key)
    End Sub

    ''' <summary>
    ''' Lists history stored in TBU023 for the current row _key, newest first, from a cut-off day.
    ''' Values 0 to 3 set the cut-off at today, 3, 7 or 14 days back.
    ''' </summary>
    Private Sub uceShowHistory_ValueChanged(sender As Object, e As System.EventArgs) Handles uceShowHistory.ValueChanged
        Dim sql As String
        Dim combo As UltraWinEditors.UltraComboEditor = sender

        If _sensorId IsNot Nothing Then
            Select Case combo.Value
                Case 0
                    ' The cut-off carries only the day. Example: on the 10th, case 2 lists rows
                    ' from the 3rd on.
                    sql = String.Format("SELECT TBU023.KEYID AS KEYID, TBU023.FLU002 as DtDatum, TBU023.FLU003 AS Waarde " & _
                                                                     "FROM TBU023 WHERE TBU023.FLU001 = {0} AND TBU023.FLU002 >= '{1:dd-MM-yyyy}' " & _
                                                                     "ORDER BY TBU023.FLU002 DESC", _key, Date.Now)

                Case 1
                    'Laatste 3 dagen
                    sql = String.Format("SELECT TBU023.KEYID AS KEYID, TBU023.FLU002 as DtDatum, TBU023.FLU003 AS Waarde " & _
                                                                     "FROM TBU023 WHERE TBU023.FLU001 = {0} AND TBU023.FLU002 >= '{1:dd-MM-yyyy}' " & _
                                                                     "ORDER BY TBU023.FLU002 DESC", _key, Date.Now.AddDays(-3))
                Case 2
                    'Laatste 7 dagen
                    sql = String.Format("SELECT TBU023.KEYID AS KEYID, TBU023.FLU002 as DtDatum, TBU023.FLU003 AS Waarde " & _
                                                                     "FROM TBU023 WHERE TBU023.FLU001 = {0} AND TBU023.FLU002 >= '{1:dd-MM-yyyy}' " & _
                                                                     "ORDER BY TBU023.FLU002 DESC", _key, Date.Now.AddDays(-7))
                Case 3
                    'Laatste 14 dagen
                    sql = String.Format("SELECT TBU023.KEYID AS KEYID, TBU023.FLU002 as DtDatum, TBU023.FLU003 AS Waarde " & _
                                                                     "FROM TBU023 WHERE TBU023.FLU001 = {0} AND TBU023.FLU002 >= '{1:dd-MM-yyyy}' " & _
                                                                     "ORDER BY TBU023.FLU002 DESC", _key, Date.Now.AddDays(-14))
            End Select
            ' ListCtrl2 shows the stored history, while lvHistory holds the live history from
            ' loadHistory.
            Me.ListCtrl2.LoadList(sql, "XTBU023")
        End If
    End Sub
End Class
