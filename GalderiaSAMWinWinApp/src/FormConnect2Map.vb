' Lets the user pick a map location and report it to a listener. GotoPosition stores a start
' coordinate, which the Load handler uses to place a red marker on a new overlay; the map type and
' proxy come from Main. Left clicks move that marker and recenter the map. The button adds a green
' marker at the marker's position and raises LocationSelected with its latitude and longitude.
Imports BelmeDex.Shared.Library
Imports BelmeDex.Shared.Library.Extensions
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers


Public Class FormConnect2Map

	Public Delegate Sub LocationSelectedEventHandler(lat As Double, lng As Double)
	Public Event LocationSelected As LocationSelectedEventHandler

	Private markersOvl As GMap.NET.WindowsForms.GMapOverlay
	Private points As New List(Of GMap.NET.PointLatLng)
	Private currentMarker As GMap.NET.WindowsForms.GMapMarker
	Private lat As Double
	Private lng As Double

	Private WithEvents Map As GMap.NET.WindowsForms.GMapControl

	''' <summary>
	''' Only stores the values; they are read in the Load handler, so a call after the form has
	''' loaded moves nothing.
	''' </summary>
	Public Sub GotoPosition(lat As Double, lng As Double)
		Me.lat = lat
		Me.lng = lng
	End Sub

	Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		Me.Map = Mapcontrol1.l
		Me.Map.MapType = Main.GetAdminInfo("MAPTYPE", "32", False).ToInteger()

		Map.Manager.Proxy = Main.GetProxy
		markersOvl = New GMap.NET.WindowsForms.GMapOverlay(Map, "markers")

		Map.Overlays.Add(markersOvl)

		' A zero latitude counts as unset, so the fallback also replaces a start position on the
		' equator.
		If lat = 0 Then
			lat = 51.833
			lng = 4.753
		End If
		Me.currentMarker = Mapcontrol1.AddMarker(lat, lng, "FF0000", "home")
		Me.markersOvl.Markers.Add(currentMarker)
		Mapcontrol1.ZoomAndCenterPoint(currentMarker.Position, ZoomCorrection.Subtract)
	End Sub

	Private Sub Map_MouseClick(sender As Object, e As MouseEventArgs) Handles Map.MouseClick
		If e.Button = Windows.Forms.MouseButtons.Left Then

			currentMarker.Position = Map.FromLocalToLatLng(e.X, e.Y)
			Map.Position = currentMarker.Position

		End If
	End Sub

	Private Sub UltraButton1_Click(sender As Object, e As EventArgs) Handles UltraButton1.Click


		Dim myMarker As New GMap.NET.WindowsForms.Markers.GMapMarkerGoogleGreen(Me.currentMarker.Position)
		Me.markersOvl.Markers.Add(myMarker)

		RaiseEvent LocationSelected(Me.currentMarker.Position.Lat, Me.currentMarker.Position.Lng)
	End Sub


End Class
