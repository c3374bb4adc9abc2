Imports System.Xml

Namespace Helpers
Public Class Translations

    Public Shared Function GetTranslatedAttribute(ByRef element As XmlElement, ByVal attribute As String, ByVal language As String) As String
        attribute = attribute.ToUpper
        Dim result As String = element.GetAttribute(attribute)
        Dim translation As XmlElement = CType(element.SelectSingleNode(String.Format("TRANSLATIONS/TRANSLATION[@ATTRIBUTE='{0}' and @LANGUAGE='{1}']", attribute, language)), XmlElement)
        If Not translation Is Nothing Then
            If Len(translation.Value) > 0 Then
                result = translation.Value
            ElseIf Not translation.FirstChild Is Nothing AndAlso Len(translation.FirstChild.Value) > 0 Then
                result = translation.FirstChild.Value
            End If
        End If
        Return result
    End Function

End Class

Public Class DateFunctions

    ''' <summary>
    ''' Sets the dates of a filter default. filterMode is "start" or "start;count". start is a date, or a
    ''' period letter, D (dag), W (week, from Sunday), M (maand), K (kwartaal) or J (jaar), with an optional
    ''' number of periods from the current one: "M-1" is last month, "D-7" a week ago, "-7" as well.
    ''' dateFrom becomes the first day; with a count, dateTill becomes the day after count periods.
    ''' offset moves the start by that many more periods.
    ''' </summary>
    Public Shared Sub CalculateFilterDates(ByVal filterMode As String, ByRef dateFrom As Date, ByRef dateTill As Date, ByVal offset As Integer)
        Dim parts() As String = filterMode.Trim.ToUpper.Split(";"c)
        Dim unit As String = "D"
        Dim start As String = parts(0).Trim
        If IsDate(start) Then
            dateFrom = CDate(start).Date.AddDays(offset)
        Else
            If start.Length > 0 AndAlso Char.IsLetter(start(0)) Then
                unit = start.Substring(0, 1)
                start = start.Substring(1)
            End If
            Dim today As Date = Date.Today
            Select Case unit
                Case "W" : today = BelmeDex.Shared.Library.Extensions.WeekStart(today)
                Case "M" : today = today.AddDays(1 - today.Day)
                Case "K" : today = BelmeDex.Shared.Library.Extensions.QuarterStart(today)
                Case "J" : today = BelmeDex.Shared.Library.Extensions.YearStart(today)
            End Select
            dateFrom = addPeriods(today, unit, CInt(Val(start)) + offset)
        End If
        If parts.Length > 1 Then dateTill = addPeriods(dateFrom, unit, CInt(Val(parts(1))))
    End Sub

    Private Shared Function addPeriods(ByVal value As Date, ByVal unit As String, ByVal count As Integer) As Date
        Select Case unit
            Case "W" : Return value.AddDays(7 * count)
            Case "M" : Return value.AddMonths(count)
            Case "K" : Return value.AddMonths(3 * count)
            Case "J" : Return value.AddYears(count)
            Case Else : Return value.AddDays(count)
        End Select
    End Function

End Class

End Namespace
