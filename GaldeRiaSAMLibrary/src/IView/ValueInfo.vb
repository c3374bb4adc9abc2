' Pairs a string value with a timestamp, either stamped at creation or copied from a HistoricData
' record.
Namespace IView
Public Class ValueInfo
    Public ReadOnly Property TimeStamp As DateTime
        Get
            Return _TimeStamp
        End Get
    End Property
    Public ReadOnly Property Value As String
        Get
            Return _value
        End Get
    End Property
    Private _TimeStamp As DateTime
    Private _value As String

    Public Sub New(ByVal value As String)
        ' The time is taken in UTC at construction, not in local time.
        _TimeStamp = DateTime.UtcNow
        _value = value
    End Sub

    Public Sub New(ByRef logInfo As GaldeRia.SAM.Library.iViewService.HistoricData)
        _TimeStamp = logInfo.TimeStamp
        _value = logInfo.Value
    End Sub

End Class
End Namespace
