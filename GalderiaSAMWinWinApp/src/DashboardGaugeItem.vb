''' <summary>
''' Runs a query expected to return one row and sets the gauge needle to that row's first column; if
''' loading fails, it shows the error in a message box and returns False.
''' </summary>
Public Class DashboardGaugeItem

    Public Function loadData(ByVal sql As String, ByVal table As String, ByVal title As String) As Boolean
        Dim dr As DataRow = Nothing
        Dim strError As String = ""
        If SWLongActions.GetDataDB(dr, sql, table, strError) Then
            ' Takes the first RadialGaugeNeedle on the first scale of the first gauge; First()
            ' throws if the designer defines no needle there.
            Dim needle As Infragistics.UltraGauge.Resources.RadialGaugeNeedle = CType(Me.UltraGauge1.Gauges(0), Infragistics.UltraGauge.Resources.RadialGauge).Scales(0).Markers.OfType(Of Infragistics.UltraGauge.Resources.RadialGaugeNeedle)().First()
            needle.Value = dr.Item(0)
            Return True
        Else
            MsgBox("Er is een fout opgetreden tijdens het ophalen van het overzicht." & ControlChars.NewLine & "Foutmelding: " & strError, MsgBoxStyle.Critical)
            Return False
        End If
    End Function
End Class
