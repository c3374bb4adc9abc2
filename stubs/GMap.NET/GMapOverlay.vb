' Stand-in for GMap.NET (not available here): a named layer of markers on one map control.
Imports System.Collections.ObjectModel

Namespace GMap.NET.WindowsForms

    Public Class GMapOverlay
        Public ReadOnly Property Control As GMapControl
        Public ReadOnly Property Id As String
        Public ReadOnly Property Markers As MarkerCollection

        Public Sub New(control As GMapControl, id As String)
            Me.Control = control
            Me.Id = id
            Markers = New MarkerCollection(Me)
        End Sub

        ''' <summary>The markers of an overlay; adding, removing or clearing redraws the map.</summary>
        Public Class MarkerCollection
            Inherits Collection(Of GMapMarker)

            Private ReadOnly owner As GMapOverlay

            Friend Sub New(owner As GMapOverlay)
                Me.owner = owner
            End Sub

            Protected Overrides Sub InsertItem(index As Integer, item As GMapMarker)
                item.Overlay = owner
                MyBase.InsertItem(index, item)
                Changed()
            End Sub

            Protected Overrides Sub SetItem(index As Integer, item As GMapMarker)
                item.Overlay = owner
                MyBase.SetItem(index, item)
                Changed()
            End Sub

            Protected Overrides Sub RemoveItem(index As Integer)
                MyBase.RemoveItem(index)
                Changed()
            End Sub

            Protected Overrides Sub ClearItems()
                MyBase.ClearItems()
                Changed()
            End Sub

            Private Sub Changed()
                If owner.Control IsNot Nothing Then owner.Control.Invalidate()
            End Sub
        End Class
    End Class

End Namespace
