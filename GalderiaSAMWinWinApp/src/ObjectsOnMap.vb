' Shows database objects as pins on the embedded map and opens an object when its pin is clicked.
' The LoadData overloads funnel into one path: a key list or key becomes a SQL filter, the filter
' is extended with fixed conditions and run through Main.SW.GetDataDB, and the resulting table is
' turned into markers on a fresh "objects" overlay. The row whose id equals the given key gets its
' own pin and the view is centred on it; otherwise the view fits all pins. Each marker's Tag holds
' the row id that the click handler passes to Main.MainForm.OpenObject.
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports BelmeDex.Shared.Library.Extensions.StringExtensions

Public Class ObjectsOnMap

    Private WithEvents Map As GMap.NET.WindowsForms.GMapControl

    Private markersOvl As GMap.NET.WindowsForms.GMapOverlay
    Private alarmOvl As GMap.NET.WindowsForms.GMapOverlay

    ''' <summary>
    ''' Takes the GMapControl out of MapControl1 so its marker-click event is handled here, and sets
    ''' its proxy from Main.GetProxy.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Map = Me.MapControl1.l
        Me.Map.Manager.Proxy = Main.GetProxy


    End Sub
    Public WriteOnly Property MapType() As Integer
        Set(value As Integer)
            Map.MapType = value
        End Set
    End Property
    ''' <summary>
    ''' Keys {3, 7} give "TAB033.KEYID IN (3,7)"; the trailing comma is cut before the bracket. An
    ''' empty list gives no key filter, and key 0 is passed as the selected key.
    ''' </summary>
    Public Sub LoadData(keys As ArrayList)
        Dim mfilter = ""
        If keys.Count > 0 Then
            mfilter = "TAB033.KEYID IN ("
            For Each key As Integer In keys
                mfilter = mfilter & key.ToString & ","
            Next
            mfilter = mfilter.Left(mfilter.Length - 1) & ")"
        End If
        LoadData(0, mfilter, False)
    End Sub

    ''' <summary>
    ''' Any caller filter is joined with AND to conditions requiring FLU060 = '1' and non-null
    ''' FLU003 and FLU004, the columns later parsed as coordinates. An admin-set MAPTTFIELD1
    ''' expression is added to the query as column TT1 for the tooltips; {1} receives it or nothing.
    ''' </summary>
    Public Sub LoadData(ByVal key As Integer, filter As String, correctZoomLevel As Boolean)
        Dim dt As DataTable = Nothing
        Dim ttField1 As String = Main.GetAdminInfo("MAPTTFIELD1", "", False)
        If ttField1.Length > 0 Then ttField1 = String.Format(", ({0}) AS TT1", ttField1)

        If filter.Length > 0 Then filter += " AND "
        filter += "TAB033.FLU060 = '1' AND NOT TAB033.FLU003 IS NULL AND NOT TAB033.FLU004 IS NULL"

        Main.LoadObjectFilter(filter)

        Dim returnValue As Boolean _
            = Main.SW.GetDataDB(dt _
                                , String.Format("SELECT TAB033.KEYID AS KEYID, TAB033.FLD_ID AS FLD_ID, TAB033.FLD_OM AS FLD_OM, TAB033.FLU003, " _
                                                & "TAB033.FLU004, TAB002.FLD_OM as ObjectType, ISNULL(TAB002.FLU001, '00FF00') AS MCOLOR, " _
                                                & "ISNULL(TBU020.FLU002,'') AS STATIONID {1} " _
                                                & "FROM TBU020 RIGHT JOIN (TAB002 RIGHT JOIN TAB033  ON TAB002.KEYID = TAB033.FLD006) ON TBU020.FLU004 = TAB033.KEYID AND TBU020.FLU005 IS NULL " _
                                                & "WHERE {0}", filter, ttField1) _
                                , "TAB033", "")

        ' When the query fails the map is left as it was.
        If returnValue Then _
            LoadData(dt, key, correctZoomLevel)

    End Sub

    Public Sub LoadData(ByVal key As Integer, correctZoomLevel As Boolean)
        LoadData(key, "", correctZoomLevel)
    End Sub

    ''' <summary>
    ''' Clears every overlay and builds a new one named "objects", the id ZoomAndCenterMarkers
    ''' relies on.
    ''' </summary>
    Public Sub LoadData(ByRef dt As DataTable, ByVal key As Integer, correctZoomLevel As Boolean)
        Dim selectedMarker As GMap.NET.WindowsForms.GMapMarker = Nothing
        Dim marker As GMap.NET.WindowsForms.GMapMarker
        Dim defaultMarker As Boolean
        Dim fieldName As String
        Dim cX As Double
        Dim cY As Double
        Dim mColor As String
        ' Coordinates and admin positions are parsed with Dutch formatting, where the comma is the
        ' decimal separator: "52,1" parses as 52.1.
        Dim nlNL As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("nl-NL")


        Map.Overlays.Clear()

        markersOvl = New GMapOverlay(Map, "objects")
        Map.Overlays.Add(markersOvl)

        If Main.GetAdminInfo("DEFAULTMARKER", "0", False) = "1" Then
            defaultMarker = True
        End If

        ' With no rows the map is centred on the POSLAT/POSLNG admin position and no markers are
        ' added.
        If dt.Rows.Count = 0 Then
            'If no data can be loaded position in de center of country
            cX = Double.Parse(Main.GetAdminInfo("POSLAT", "0", False), System.Globalization.NumberStyles.Number, nlNL)
            cY = Double.Parse(Main.GetAdminInfo("POSLNG", "0", False), System.Globalization.NumberStyles.Number, nlNL)
            MapControl1.ZoomAndCenterPoint(cX, cY, ZoomCorrection.Subtract)
            Return
        End If

        ' Accepts tables with either KEYID or ID as the id column.
        If dt.Columns.Contains("KEYID") Then
            fieldName = "KEYID"
        Else
            fieldName = "ID"
        End If
        For Each dr As DataRow In dt.Rows
            ' Rows whose coordinates don't parse are skipped. cY is passed ByRef and may be
            ' replaced by a converted longitude, but each row parses it afresh.
            If Double.TryParse(dr("FLU003").ToString, System.Globalization.NumberStyles.Number, nlNL, cX) _
            And Double.TryParse(dr("FLU004").ToString, System.Globalization.NumberStyles.Number, nlNL, cY) Then
                ' The selected row gets the default marker or a red home pin; other rows use their
                ' type colour and the first letter of the type name.
                If key = dr(fieldName) Then
                    If defaultMarker Then
                        marker = MapControl1.AddMarker(cX, cY)
                    Else
                        marker = MapControl1.AddMarker(cX, cY, "FF0000", "home")
                    End If
                    selectedMarker = marker
                Else
                    mColor = dr("MCOLOR").ToString
                    If defaultMarker Then
                        marker = MapControl1.AddMarker(cX, cY)
                    Else
                        marker = MapControl1.AddMarker(cX, cY, mColor, dr("ObjectType").ToString.Left(1), "000000")
                    End If
                End If
                ' AddMarker returns Nothing for rejected RD positions, so such rows get no marker.
                If Not marker Is Nothing Then
                    marker.Tag = dr(fieldName)
                    marker.ToolTipText = dr("FLD_ID") & vbNewLine & dr("FLD_OM") & vbNewLine & dr("ObjectType")

                    If dt.Columns.Contains("TT1") AndAlso dr("TT1").ToString.Length > 0 Then
                        marker.ToolTipText += vbNewLine & dr("TT1")
                    End If

                    markersOvl.Markers.Add(marker)
                End If
            End If
        Next

        ' If the key matched no placed marker, the view fits all markers instead.
        If selectedMarker Is Nothing Then
            ZoomAndCenterMarkers()
        Else
            With selectedMarker
                MapControl1.ZoomAndCenterPoint(.Position, ZoomCorrection.Subtract)
            End With


        End If

    End Sub

    ''' <summary>
    ''' Tag holds the row id set in LoadData.
    ''' </summary>
    Private Sub Map_OnMarkerClick(ByVal item As GMap.NET.WindowsForms.GMapMarker, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Map.OnMarkerClick
        Main.MainForm.OpenObject(item.Tag, 0, 0, 0, 0)

    End Sub

    Private Sub ObjectsOnMap_Resize(sender As Object, e As EventArgs) Handles Me.Resize

    End Sub

    Public Sub ZoomAndCenterMarkers()
        MapControl1.ZoomAndCenterMarkers("objects")
    End Sub


End Class
