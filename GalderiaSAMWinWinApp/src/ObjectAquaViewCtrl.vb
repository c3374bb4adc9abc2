' Manages how one object is linked to its station and its alarm codes. LoadData must run first: it
' stores the object key, which every query and button handler then reads. It fills the station and
' pump combos and the alarm-code list, and it preselects the station already linked to the object.
' Picking a station refreshes ListCtrl1. The two buttons write a record and then reload the
' affected parts.
Imports BelmeDex.AldeNor.Library
Imports BelmeDex.Shared.Library

Public Class ObjectAquaViewCtrl
    'Object id
    Dim _objectKey As Integer
    Dim _key As Integer
    Dim _objectId As String

    Dim _addMode As Boolean


    Public Sub LoadData(key As Integer)
        ' Whatever the outcome of this test, _objectKey ends up equal to key.
        If _objectKey <> key Then
            'Data has chenged
            _objectKey = key
        End If
        _addMode = False
        ' Offers stations that no object has claimed (FLU003 null) plus any station already
        ' claimed by this object.
        Dim strSql As String = String.Format("SELECT FLU001, FLD_OM, KEYID FROM TBU029 WHERE FLU003 IS NULL OR FLU003 = {0} ", _objectKey)
        Dim dtStation As DataTable
        Dim stationRow As DataRow

        If SW.GetDataDB(dtStation, strSql, "TBU029", "") Then
            cmbAquaViewStation.DataSource = dtStation
            cmbAquaViewStation.ValueMember = "KEYID"
            cmbAquaViewStation.DisplayMember = "FLD_OM"

            ' Looks for the station already linked to this object, so it can be preselected and
            ' its alarms shown.
            strSql = String.Format("SELECT KEYID FROM TBU029 WHERE FLU003 = {0} ", _objectKey)

            If SW.GetDataDB(stationRow, strSql, "TBU029", "") Then
                cmbAquaViewStation.Value = stationRow("KEYID")
                loadGrid(stationRow("KEYID"))

            End If

            ' Column order follows the first SELECT (FLU001, FLD_OM, KEYID), so the width of 0
            ' hides the KEYID value column.
            cmbAquaViewStation.DisplayLayout.Bands(0).Columns(0).Width = 100
            cmbAquaViewStation.DisplayLayout.Bands(0).Columns(1).Width = 300
            cmbAquaViewStation.DisplayLayout.Bands(0).Columns(2).Width = 0


            'Load alarm_codes
            loadAlarmCodes()

            'Load pump combo
            Dim dtPumps As DataTable
            ' Only pumps whose FLD019 matches the current object key are offered.
            If SW.GetDataDB(dtPumps, String.Format("SELECT KEYID, FLD_OM FROM TAB017 WHERE FLD019 = {0}", _objectKey), "TAB017", "") Then
                cmbPump.DataSource = dtPumps
                cmbPump.ValueMember = "KEYID"
                cmbPump.DisplayMember = "FLD_OM"

                ' Column 0 is KEYID, hidden here; column 1 shows the description.
                cmbPump.DisplayLayout.Bands(0).Columns(0).Width = 0
                cmbPump.DisplayLayout.Bands(0).Columns(1).Width = 300
            End If



        End If




    End Sub

    Private Sub loadAlarmCodes()
        ' Returns codes that apply to all objects (FLU002 and FLU003 both null), codes for this
        ' object, and codes for this object's type (the FLD005 of its TAB033 row). The RIGHT JOINs
        ' keep every TBU032 row, even one with no matching code, type, object or pump.
        Dim strSql As String = String.Format("SELECT TBU032.KEYID AS KEYID, TBU031.FLD_ID AS [Alarmc Code], TBU031.FLD_OM AS [Omschrijving], TBU032.FLD_OM AS [Omschrijving storing], TAB035.FLD_OM AS [Objecttype], TAB033.FLD_ID AS [Object], TAB017.FLD_OM AS [Pomp] FROM TAB017 RIGHT JOIN (TAB033 RIGHT JOIN (TAB035 RIGHT JOIN (TBU031 RIGHT JOIN TBU032 ON TBU031.KEYID = TBU032.FLU001) ON TAB035.KEYID = TBU032.FLU002) ON TAB033.KEYID = TBU032.FLU003) ON TAB017.KEYID = TBU032.FLU004 WHERE ((TBU032.FLU002 IS NULL AND TBU032.FLU003 IS NULL) OR TBU032.FLU003 = {0} OR TBU032.FLU002 = (select FLD005 from TAB033 where KEYID= {0})) ORDER BY TBU031.FLD_ID ASC", _objectKey)
        ListCtrl2.LoadList(strSql, "TBU032")
    End Sub


    Private Sub loadGrid(objectKey As Integer)

        ' The parameter receives a station KEYID, taken from the combo value or the linked station
        ' row, and is compared with TBU030.FLU001.
        ListCtrl1.LoadList("SELECT TBU030.KEYID AS KEYID, TBU030.FLD_ID AS [Alarm], TBU030.FLD_OM AS [Omschrijving], TBU029.FLD_ID AS [AquaviewStation], TBU029.FLD_OM AS [Stationsomschrijving], TBU030.FLU002 AS [Alarmcode], TBU030.FLU003 AS [Prioriteit], TBU030.FLU004 AS [DtGewijzigd], TBU030.FLU005 AS [Status], TBU030.FLU006 AS [DtGewijzigd_0], TBU030.FLU007 AS [DtGewijzigd_1], TBU030.FLU008 AS [DtGewijzigd_2] FROM TBU029 RIGHT JOIN TBU030 ON TBU029.KEYID = TBU030.FLU001 WHERE TBU030.FLU001 = " & objectKey, "TBU030")

    End Sub

    ''' <summary>
    ''' Despite its name, this runs on every value change and reloads the alarm grid for the chosen
    ''' station.
    ''' </summary>
    Private Sub cmbAquaViewStation_Validated(sender As Object, e As System.EventArgs) Handles cmbAquaViewStation.ValueChanged
        loadGrid(cmbAquaViewStation.Value)
    End Sub

    Private Sub btnConnectAquaView_Click(sender As Object, e As System.EventArgs) Handles btnConnectAquaView.Click
        Dim msg As String = ""
        Dim rec As SWRecord

        Dim waitCursor As New WaitCursor(Me)
        rec = SW.GetRecord("TBU029", "")
        ' Links the selected station to this object by writing the object key into its FLU003.
        ' LoadData then reloads everything, so the station is preselected.
        If rec.Load(cmbAquaViewStation.Value) Then
            rec.PutField("FLU003", _objectKey)
            If rec.Save(msg) Then
                LoadData(_objectKey)
            Else
                MsgBox(msg)
            End If
        End If
    End Sub

    Private Sub btnAddCode_Click(sender As Object, e As System.EventArgs) Handles btnAddCode.Click
        Dim msg As String = ""
        Dim rec As SWRecord
        Dim waitCursor As WaitCursor

        ' Pump is optional; only the alarm code and description are enforced.
        If cmbAlarmCodes.Value Is Nothing Or cmbAlarmCodes.Value Is DBNull.Value Or txtDescription.Text.Length = 0 Then
            MsgBox("Alarmcode en omschrijving zijn verplicht")
            Exit Sub
        End If


        waitCursor = New WaitCursor(Me)
        rec = SW.GetRecord("TBU032", "")
        ' The new code row is tied to this object through FLU003. FLU002 is not set, so the code
        ' is object-specific rather than type-wide.
        If rec.Add() Then
            rec.PutField("FLU001", cmbAlarmCodes.Value)
            rec.PutField("FLD_OM", txtDescription.Value)
            rec.PutField("FLU003", _objectKey)
            rec.PutField("FLU004", cmbPump.Value)
            If rec.Save(msg) Then
                ' Reloads the list and clears the inputs, ready for the next entry.
                loadAlarmCodes()
                cmbAlarmCodes.Value = DBNull.Value
                cmbPump.Value = DBNull.Value
                txtDescription.Value = ""
            Else
                MsgBox(msg)
            End If
        End If
    End Sub

    Private Sub cmbAlarmCodes_BeforeDropDown(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmbAlarmCodes.BeforeDropDown
        Dim dt As DataTable
        ' Rebuilt each time the dropdown opens. It uses the same filter as loadAlarmCodes, so
        ' codes already visible for this object, including one just added, are left out.
        Dim strSql As String = String.Format("SELECT TBU031.KEYID, TBU031.FLD_ID +' - ' + TBU031.FLD_OM AS [FLD_OM] FROM TBU031 WHERE KEYID NOT IN (select T31.KEYID from TBU031 AS T31 RIGHT JOIN TBU032 ON T31.KEYID= TBU032.FLU001 where ((TBU032.FLU002 IS NULL AND TBU032.FLU003 IS NULL) OR TBU032.FLU003 = {0} OR TBU032.FLU002 = (select FLD005 from TAB033 where KEYID= {0})))", _objectKey)
        If SW.GetDataDB(dt, strSql, "TBU031", "") Then
            cmbAlarmCodes.DataSource = dt
            cmbAlarmCodes.ValueMember = "KEYID"
            cmbAlarmCodes.DisplayMember = "FLD_OM"
            cmbAlarmCodes.DisplayLayout.Bands(0).Columns(0).Width = 0
            cmbAlarmCodes.DisplayLayout.Bands(0).Columns(1).Width = 300
        End If
    End Sub
End Class
