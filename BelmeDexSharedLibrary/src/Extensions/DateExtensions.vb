Imports System.Globalization
Imports System.Runtime.CompilerServices

Namespace Extensions

  Public Module DateExtensions

    ''' <summary>
    ''' Gets the current culture to determine the nth-week of the specified <see cref="DateTime" />
    ''' </summary>
    ''' <param name="dtPassed"><see cref="DateTime" /> to get the week number from</param>
    ''' <returns>Returns the week of the year for current culture of given date</returns>
    <Extension()>
    Public Function WeekNumber(ByVal dtPassed As DateTime) As Integer
      Dim cltr As CultureInfo = CultureInfo.CurrentCulture
      ' Only the calendar comes from the current culture. Weeks here start on Monday, but
      ' WeekStart uses Sunday, so a Sunday falls in different weeks for the two.
      Return cltr.Calendar.GetWeekOfYear(dtPassed, CalendarWeekRule.FirstFourDayWeek, DayOfWeek.Monday)
    End Function

    ''' <summary>
    ''' Gets the start of the week based on the <see cref="DateTime" /> value
    ''' </summary>
    ''' <param name="dtPassed">A <see cref="DateTime" /> returned with a time component of 00:00:00 based on the first day of the week based on the passed value</param>
    ''' <remarks><para>First day of the week is Sunday.</para></remarks>
    <Extension()>
    Public Function WeekStart(ByVal dtPassed As DateTime) As DateTime
      ' DayOfWeek counts from Sunday as 0, so this steps back to Sunday; a Wednesday (3) moves
      ' back three days. Dates in the first days of year 1 throw, because that Sunday is before
      ' DateTime.MinValue.
      Dim dt As DateTime = dtPassed.AddDays(dtPassed.DayOfWeek * -1)
      Return New DateTime(dt.Year, dt.Month, dt.Day, 0, 0, 0, dt.Kind)
    End Function
    ''' <summary>
    ''' Gets the end of the week based on the <see cref="DateTime" /> value
    ''' </summary>
    ''' <param name="dtPassed">A <see cref="DateTime" /> returned with a time component of 23:59:59 of the last day of the week</param>
    <Extension()>
    Public Function WeekEnd(ByVal dtPassed As DateTime) As DateTime
      ' The week ends on Saturday at 23:59:59; the final week of year 9999 throws.
      Return WeekStart(dtPassed).AddDays(7).AddSeconds(-1)
    End Function

    ''' <summary>
    ''' Gets the nth-quarter of the specified <see cref="DateTime" />
    ''' </summary>
    ''' <param name="dtPassed"><see cref="DateTime" /> to get the quarter number from</param>
    ''' <returns>Returns the quarter of the year for given date</returns>
    <Extension()>
    Public Function QuarterNumber(ByVal dtPassed As DateTime) As Integer
      ' VB "/" divides as Double, so the rounding up works; May gives 5 / 3 = 1.67, which rounds
      ' up to 2.
      Return CInt(Math.Ceiling(dtPassed.Month / 3))
    End Function

    ''' <summary>
    ''' Gets the start of the quarter based on the <see cref="DateTime" /> value
    ''' </summary>
    ''' <param name="dtPassed">A <see cref="DateTime" /> returned with a time component of 00:00:00 based on the first day of the quarter based on the passed value</param>
    <Extension()>
    Public Function QuarterStart(ByVal dtPassed As DateTime) As DateTime
      ' A quarter starts in month 3q - 2; quarter 2 starts in April.
      Return New DateTime(dtPassed.Year, (3 * QuarterNumber(dtPassed)) - 2, 1, 0, 0, 0, dtPassed.Kind)
    End Function

    ''' <summary>
    ''' Gets the end of the quarter based on the <see cref="DateTime" /> value
    ''' </summary>
    ''' <param name="dtPassed">A <see cref="DateTime" /> returned with a time component of 23:59:59 of the last day of the quarter</param>
    <Extension()>
    Public Function QuarterEnd(ByVal dtPassed As DateTime) As DateTime
      Dim startOfQuarter As DateTime = QuarterStart(dtPassed)
      ' Three months on from the 1st is always the next quarter's 1st, so month length never
      ' matters. Q4 of year 9999 throws.
      Return startOfQuarter.AddMonths(3).AddSeconds(-1)
    End Function

    <Extension()>
    Public Function FormatQuarterName(ByVal dtPassed As DateTime, ByVal format As String) As String
      ' Every case-sensitive "qt" is replaced before formatting, even inside quoted text; "'Q'qt"
      ' for a May date becomes "'Q'2". A Nothing format throws.
      Return dtPassed.ToString(format.Replace("qt", QuarterNumber(dtPassed).ToString))
    End Function

    'misspelled version...for backwards compatible reasons
    <Extension()>
    Public Function FormatQuaterName(ByVal dtPassed As DateTime, ByVal format As String) As String
      Return FormatQuarterName(dtPassed, format)
    End Function

    ''' <summary>
    ''' Gets the start of the year based on the <see cref="DateTime" /> value
    ''' </summary>
    ''' <param name="dtPassed">A <see cref="DateTime" /> returned with a time component of 00:00:00 based on the first day of the year based on the passed value</param>
    <Extension()>
    Public Function YearStart(ByVal dtPassed As DateTime) As DateTime
      Return New DateTime(dtPassed.Year, 1, 1, 0, 0, 0, dtPassed.Kind)
    End Function

    ''' <summary>
    ''' Gets the end of the year based on the <see cref="DateTime" /> value
    ''' </summary>
    ''' <param name="dtPassed">A <see cref="DateTime" /> returned with a time component of 23:59:59 of the last day of the year</param>
    <Extension()>
    Public Function YearEnd(ByVal dtPassed As DateTime) As DateTime
      Dim dt As DateTime = YearStart(dtPassed)
      ' Year 9999 throws, because the next year is out of range.
      Return dt.AddYears(1).AddSeconds(-1)
    End Function

  End Module

End Namespace
