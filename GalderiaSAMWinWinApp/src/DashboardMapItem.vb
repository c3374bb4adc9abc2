Imports BelmeDex.Shared.Library.Extensions

Public Class DashboardMapItem

    Public Sub New()
        InitializeComponent()
        ' Read at construction, so a changed setting reaches only maps created later.
        Me.ObjectsOnMap1.MapType = GetAdminInfo("MAPTYPE", "32", False).ToInteger
    End Sub

    ''' <summary>
    ''' Always returns True; AddMapItem uses this overload when its filter is empty, so every
    ''' facility is loaded.
    ''' </summary>
    Public Function loadData() As Boolean
        ObjectsOnMap1.LoadData(0, True)
        Return True
    End Function
    Public Function loadData(ByVal filter As String) As Boolean
        ' The filter is a TAB033 condition and is passed on as given.
        ObjectsOnMap1.LoadData(0, filter, True)
        Return True
    End Function
    Public Sub ZoomAndCenterMarkers()
        ObjectsOnMap1.ZoomAndCenterMarkers()
    End Sub
End Class
