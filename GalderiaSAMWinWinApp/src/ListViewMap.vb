' Shows assets both as markers on a map and as items in a list view, and keeps the two linked by
' the asset id. The LoadData overloads narrow down to one that builds a SQL query, and then to the
' DataTable overload, which rebuilds the marker overlay, the list and the zoom. A marker click
' opens the asset named in its Tag. A list selection enlarges the markers whose Tag matches a
' selected item key. Sizes are cached in markerSizes, which is cleared on each reload.
Imports GMap.NET.WindowsForms
Imports GMap.NET
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win
Imports BelmeDex.Shared.Library.Extensions

Public Class ListViewMap


    Sub New()

        InitializeComponent()
        Me.Map = MapControl1.Map
        Me.Map.Manager.Proxy = Main.GetProxy

    End Sub

    Private WithEvents Map As GMapControl
    Private markersOvl As GMapOverlay
    Private alarmOvl As GMapOverlay
    ''' <summary>
    ''' Holds each marker's size as first seen during a selection, so reselecting restores that size
    ''' instead of doubling an already doubled marker.
    ''' </summary>
    Private markerSizes As New System.Collections.Generic.Dictionary(Of GMapMarker, Size)

    Public WriteOnly Property MapType As Integer
        Set(value As Integer)
            Me.Map.MapType = CType(value, GMap.NET.MapType)
        End Set
    End Property


    ''' <summary>
    ''' Keys {5, 9} yield " AND TAB033.KEYID IN (5,9)", with Left dropping the trailing comma; an
    ''' empty list means no filter. Key 0 is passed, so no row is treated as the home marker unless
    ''' its id is 0.
    ''' </summary>
    Public Sub LoadData(ByVal keys As ArrayList)
        Dim filter As String = ""
        If keys.Count > 0 Then
            filter = " AND TAB033.KEYID IN ("
            For Each i As Integer In keys
                filter &= i.ToString & ","
            Next
            filter = filter.Left(filter.Length - 1) & ")"
        End If

        LoadData(0, filter, False)
    End Sub

    Public Sub LoadData(ByVal key As Integer, ByVal filter As String, ByVal correctZoomLevel As Boolean)

        Dim dt As DataTable = Nothing
        ' An optional admin-configured SQL expression, selected as column TT1, adds an extra
        ' tooltip line per marker.
        Dim tt1 As String = Main.GetAdminInfo("MAPTTFIELD1", "", False)
        If tt1.Length > 0 Then
            tt1 = String.Format(", ({0}) AS TT1", tt1)
        End If
        With Main.SW
            ' The filter ({0}) is appended to the WHERE clause, and TT1 ({1}) is added to the
            ' select list. Only rows with FLU060 = '1' and both coordinates present are returned.
            Dim sql As String = String.Format("SELECT TAB033.KEYID AS KEYID, TAB033.FLD_ID AS FLD_ID, TAB033.FLD_OM AS FLD_OM, TAB033.FLU003, TAB033.FLU004, TAB002.FLD_OM as ObjectType, ISNULL(TAB002.FLU001, '00FF00') AS MCOLOR, ISNULL(TBU020.FLU002,'') AS STATIONID {1} FROM TBU020 RIGHT JOIN (TAB002 RIGHT JOIN TAB033  ON TAB002.KEYID = TAB033.FLD006) ON TBU020.FLU004 = TAB033.KEYID AND TBU020.FLU005 IS NULL WHERE TAB033.FLU060 = '1' AND NOT TAB033.FLU003 IS NULL AND NOT TAB033.FLU004 IS NULL {0}", filter, tt1)
            ' If the query fails, nothing is reloaded and the map and list keep their previous
            ' contents.
            If .GetDataDB(dt, sql, "TAB033", "") Then
                Call LoadData(dt, key, correctZoomLevel)
            End If
        End With
    End Sub

    Public Sub LoadData(ByVal key As Integer, ByVal correctZoomLevel As Boolean)
        Call LoadData(key, "", correctZoomLevel)
    End Sub

    Public Sub LoadData(ByRef dt As DataTable, ByVal key As Integer, ByVal correctZoomLevel As Boolean)

        Dim marker As GMapMarker
        Dim homeMarker As GMapMarker = Nothing
        Dim defaultMarker As Boolean
        Dim idName As String
        Dim lat, lng As Double
        Dim tColor As String
        ' Coordinates are parsed with Dutch rules, so "52,37" reads as 52.37.
        Dim cInfo As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("nl-NL")

        ' Every overlay is removed, not just the previous markers, before the "objects" overlay is
        ' recreated.
        Me.Map.Overlays.Clear()
        Me.lvAssets.Items.Clear()
        markerSizes.Clear()
        markersOvl = New GMapOverlay(Me.Map, "objects")
        Me.Map.Overlays.Add(markersOvl)
        If Main.GetAdminInfo("DEFAULTMARKER", "0", False) = "1" Then
            defaultMarker = True
        End If

        ' An empty table centers the map on the admin-configured default position and leaves the
        ' list empty.
        If dt.Rows.Count = 0 Then
            lat = Double.Parse(Main.GetAdminInfo("POSLAT", "0", False), System.Globalization.NumberStyles.Number, cInfo)
            lng = Double.Parse(Main.GetAdminInfo("POSLNG", "0", False), System.Globalization.NumberStyles.Number, cInfo)
            MapControl1.ZoomAndCenterPoint(lat, lng, ZoomCorrection.Subtract)
            Exit Sub
        End If

        ' Tables that come from elsewhere may key rows by "ID" instead of "KEYID".
        If dt.Columns.Contains("KEYID") Then
            idName = "KEYID"
        Else
            idName = "ID"
        End If

        For Each dataRow As DataRow In dt.Rows
            ' A row whose coordinates don't parse gets no marker but still gets a list item below.
            If Double.TryParse(dataRow("FLU003").ToString, System.Globalization.NumberStyles.Number, cInfo, lat) And Double.TryParse(dataRow("FLU004").ToString, System.Globalization.NumberStyles.Number, cInfo, lng) Then
                ' The matching row gets a red "home" marker unless default markers are configured,
                ' and it later becomes the zoom center.
                If key = dataRow(idName) Then
                    If defaultMarker = True Then
                        marker = MapControl1.AddMarker(lat, lng)
                    Else
                        marker = MapControl1.AddMarker(lat, lng, "FF0000", "home")
                    End If
                    homeMarker = marker
                Else
                    tColor = dataRow("MCOLOR").ToString
                    If defaultMarker = True Then
                        marker = MapControl1.AddMarker(lat, lng)
                    Else
                        ' Labels the marker with the first letter of the object type, in the row's
                        ' color, which the query defaults to 00FF00.
                        marker = MapControl1.AddMarker(lat, lng, tColor, dataRow("ObjectType").ToString.Left(1), "000000")
                    End If
                End If

                If Not marker Is Nothing Then
                    marker.Tag = dataRow(idName)
                    marker.ToolTipText = dataRow("FLD_ID") & vbNewLine & dataRow("FLD_OM") & vbNewLine & dataRow("ObjectType")
                    If dt.Columns.Contains("TT1") AndAlso dataRow("TT1").ToString.Length > 0 Then
                        marker.ToolTipText += vbNewLine & dataRow("TT1")
                    End If
                    Me.markersOvl.Markers.Add(marker)
                End If
            End If
            ' The item key is the id text, which the selection handler looks up through
            ' marker.Tag.ToString.
            Dim idItem As UltraListViewItemBase = Me.lvAssets.Items.Add(dataRow(idName).ToString)
            idItem.Value = dataRow("FLD_ID").ToString & " - " & dataRow("FLD_OM").ToString

        Next

        ' Without a home marker, the view fits all markers in the "objects" overlay.
        If homeMarker Is Nothing Then
            MapControl1.ZoomAndCenterMarkers("objects")
        Else
            MapControl1.ZoomAndCenterPoint(homeMarker.Position, ZoomCorrection.Subtract)
        End If

    End Sub

    Private Sub Map_OnMarkerClick(item As GMapMarker, e As MouseEventArgs) Handles Map.OnMarkerClick
        Main.MainForm.OpenObject(CStr(item.Tag), 0, 0, 0, 0)
    End Sub

    Private Sub lvAssets_ItemSelectionChanged(sender As Object, e As ItemSelectionChangedEventArgs) Handles lvAssets.ItemSelectionChanged
        ' Each marker is reset to its base size and then doubled if it is selected, e.g. 16x16
        ' becomes 32x32. An exception for one marker is ignored and the loop moves on.
        For Each marker As GMapMarker In markersOvl.Markers
            Try
                Dim baseSize As Size
                If Not markerSizes.TryGetValue(marker, baseSize) Then
                    baseSize = marker.Size
                    markerSizes(marker) = baseSize
                End If
                marker.Size = baseSize
                Dim item As UltraListViewItemBase = e.SelectedItems.Item(marker.Tag.ToString)
                If Not item Is Nothing Then
                    marker.Size = New Size(baseSize.Width * 2, baseSize.Height * 2)
                End If
            Catch
            End Try
        Next
    End Sub

End Class
