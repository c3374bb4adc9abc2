' Formats chart labels as each data value's offset from a baseline fixed at construction, shown to
' three decimals.
Imports Infragistics.UltraChart.Resources.Primitives
Imports Infragistics.UltraChart.Shared
Imports Infragistics.UltraChart.Resources

Public Class MyLabelRenderer
    Implements IRenderLabel

    Private baseLineValue As Double

    Public Sub New(ByVal baseLineValue As Double)
        Me.baseLineValue = baseLineValue
    End Sub

    Public Function ToString(ByVal context As System.Collections.Hashtable) As String Implements Infragistics.UltraChart.Resources.IRenderLabel.ToString
        ' The chart supplies the value under "DATA_VALUE"; for example, 5.25 with baseline 5
        ' yields "0.250".
        Return String.Format("{0:0.000}", context("DATA_VALUE") - baseLineValue)
    End Function
End Class
