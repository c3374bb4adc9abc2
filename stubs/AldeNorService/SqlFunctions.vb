' Stand-in for the database functions of the SQL Server database that the program's SQL calls
' (registered with SQLite through Mono.Data.Sqlite). Their logic is worked out from their callers.
Imports System.Globalization

Public Module SqlFunctions
    Public Sub Register()
        For Each t In {GetType(DateAddFunction), GetType(DateOnlyFunction), GetType(IsMemberOfFunction), GetType(HasAdminAuthorizationFunction),
                       GetType(GetFormAuthorizationFunction), GetType(SamYearIsPlannedFunction), GetType(Sam2YearIsPlannedFunction), GetType(Sam2OhpYearIndexFunction)}
            SqliteFunction.RegisterFunction(t)
        Next
    End Sub

    Friend Function ToDate(ByVal value As Object) As DateTime?
        If value Is Nothing OrElse IsDBNull(value) Then Return Nothing
        If TypeOf value Is DateTime Then Return CDate(value)
        Return DateTime.Parse(CStr(value), CultureInfo.InvariantCulture)
    End Function

    Friend Function FromDate(ByVal value As DateTime?) As Object
        Return If(value.HasValue, CObj(value.Value.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)), DBNull.Value)
    End Function

    ''' <summary>Costs of OHP line (TAB028) id in the year offset years from now, or Nothing when that year is not planned:
    ''' planned from start year FLU007 on, every FLU009 years (no interval: only the start year).</summary>
    Friend Function PlannedCosts(ByVal id As Object, ByVal offset As Object) As Double?
        Dim row = Session.Current.Query("SELECT FLU007, FLU009, FLU006 FROM TAB028 WHERE KEYID = @p0", "TAB028", id).Rows.Cast(Of DataRow).FirstOrDefault
        Dim start As Integer
        If row Is Nothing OrElse Not Integer.TryParse(row(0).ToString, start) Then Return Nothing
        Dim year = Date.Now.Year + CInt(offset)
        Dim interval = If(IsDBNull(row(1)), 0, CInt(row(1)))
        If year < start OrElse (interval <= 0 AndAlso year <> start) OrElse (interval > 0 AndAlso (year - start) Mod interval <> 0) Then Return Nothing
        Return If(IsDBNull(row(2)), 0, CDbl(row(2)))
    End Function

    ''' <summary>Role key of a role name, or the key itself.</summary>
    Friend Function UserKey(ByVal value As Object) As Integer
        Dim key As Integer
        If Integer.TryParse(value.ToString, key) Then Return key
        Dim found = Session.Current.Scalar("SELECT [Key] FROM Users WHERE Name = @p0", value)
        Return If(IsDBNull(found), -1, CInt(found))
    End Function
End Module

''' <summary>DATEADD('part', n, date) as SQL Server's (the dialect quotes the part).</summary>
<SqliteFunction(Name:="DATEADD", Arguments:=3, FuncType:=FunctionType.Scalar)>
Public Class DateAddFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Dim d = ToDate(args(2))
        If Not d.HasValue OrElse IsDBNull(args(1)) Then Return DBNull.Value
        Dim n = CInt(args(1))
        Select Case CStr(args(0)).ToLowerInvariant
            Case "year", "yy", "yyyy" : Return FromDate(d.Value.AddYears(n))
            Case "quarter", "qq", "q" : Return FromDate(d.Value.AddMonths(3 * n))
            Case "month", "mm", "m" : Return FromDate(d.Value.AddMonths(n))
            Case "week", "wk", "ww" : Return FromDate(d.Value.AddDays(7 * n))
            Case "hour", "hh" : Return FromDate(d.Value.AddHours(n))
            Case "minute", "mi", "n" : Return FromDate(d.Value.AddMinutes(n))
            Case "second", "ss", "s" : Return FromDate(d.Value.AddSeconds(n))
            Case Else : Return FromDate(d.Value.AddDays(n))
        End Select
    End Function
End Class

''' <summary>DateOnly(date): the date at midnight.</summary>
<SqliteFunction(Name:="DateOnly", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class DateOnlyFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Dim d = ToDate(args(0))
        Return FromDate(If(d.HasValue, d.Value.Date, d))
    End Function
End Class

''' <summary>IsMemberOf(user, role): 1 when the user (0 = the caller) is the role or in it through UserRole; the role may be a name.</summary>
<SqliteFunction(Name:="IsMemberOf", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class IsMemberOfFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Dim user = UserKey(args(0))
        If user = 0 Then user = Session.Current.UserId
        Return If(Session.Current.Roles(user).Contains(UserKey(args(1))), 1, 0)
    End Function
End Class

''' <summary>HasAdminAuthorization(app, user, admin, right): 1 when the admin's own Authorizations rows (no form) grant the right.</summary>
<SqliteFunction(Name:="HasAdminAuthorization", Arguments:=4, FuncType:=FunctionType.Scalar)>
Public Class HasAdminAuthorizationFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Return If((Session.Current.Authorization(CInt(args(0)), CInt(args(1)), CInt(args(2)), Nothing) And CInt(args(3))) <> 0, 1, 0)
    End Function
End Class

''' <summary>getFormAuthorization(app, user, admin, form): the effective bitmask of the form.</summary>
<SqliteFunction(Name:="getFormAuthorization", Arguments:=4, FuncType:=FunctionType.Scalar)>
Public Class GetFormAuthorizationFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Return Session.Current.Authorization(CInt(args(0)), CInt(args(1)), CInt(args(2)), CStr(args(3)))
    End Function
End Class

''' <summary>SAM_YearIsPlanned(TAB028 id, years from now): 1 when that year is planned, else 0 (ListOHPCtrl: Version 1
''' shows a planned marker per year instead of amounts).</summary>
<SqliteFunction(Name:="SAM_YearIsPlanned", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class SamYearIsPlannedFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Return If(PlannedCosts(args(0), args(1)).HasValue, 1, 0)
    End Function
End Class

''' <summary>SAM2_YearIsPlanned(TAB028 id, years from now): the costs planned in that year, else 0.</summary>
<SqliteFunction(Name:="SAM2_YearIsPlanned", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class Sam2YearIsPlannedFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Return PlannedCosts(args(0), args(1)).GetValueOrDefault
    End Function
End Class

''' <summary>SAM2_OHPYearIndex(TAB028 id, years from now, index): the planned costs raised by the yearly index percentage
''' (-1: TBU016 'INDEXATIE', else none) for each year from now, else 0.</summary>
<SqliteFunction(Name:="SAM2_OHPYearIndex", Arguments:=3, FuncType:=FunctionType.Scalar)>
Public Class Sam2OhpYearIndexFunction
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Dim costs = PlannedCosts(args(0), args(1))
        If Not costs.HasValue Then Return 0
        Dim index = CDbl(args(2))
        If index < 0 Then
            Dim setting = Session.Current.Scalar("SELECT FLD_OM FROM TBU016 WHERE FLD_ID = 'INDEXATIE' AND NOT FLD_OM IS NULL")
            index = If(IsNumeric(setting), CDbl(setting), 0)
        End If
        Return Math.Round(costs.Value * Math.Pow(1 + index / 100, Math.Max(0, CInt(args(1)))), 2)
    End Function
End Class
