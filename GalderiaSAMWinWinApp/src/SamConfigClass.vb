''' <summary>
''' Holds the current session's data as plain public fields: each SamConfigClass instance creates
''' its own user, organisation, person and supplier records up front, so they start non-Nothing,
''' plus an integer Version. The other classes only carry fields with defaults.
''' </summary>
Public Class SamConfigClass
    Public CurrentUser As New SamUser
    Public CurrentOrganisation As New SamOrganisation
    Public CurrentPerson As New SamPerson
    Public CurrentSupplier As New SamSupplier
    Public Version As Integer
End Class

Public Class SamUser
    Public Id As Integer
    ''' <summary>
    ''' String fields start as an empty string rather than Nothing.
    ''' </summary>
    Public Name As String = ""
    Public Description As String = ""
End Class

Public Class SamOrganisation
    Public Id As Integer
    Public Name As String = ""
    Public BaseId As Integer
End Class

Public Class SamPerson
    Public AdminId As Integer
    Public Id As Integer
    ''' <summary>
    ''' The brackets let the keyword Function serve as a field name.
    ''' </summary>
    Public [Function] As Integer
    Public Name As String = ""
    Public ShowAllPersons As Boolean
    Public TicketStates As String = ""
    Public JobStates As String = ""
    Public InspectionStates As String = ""
End Class

Public Class SamSupplier
    Public AdminId As Integer
    Public Id As Integer
    Public Name As String = ""
    Public ServiceID As Integer
    ''' <summary>
    ''' These three Show flags are Integers that start at 1, not Booleans.
    ''' </summary>
    Public ShowJobs As Integer = 1
    Public ShowTickets As Integer = 1
    Public ShowInspections As Integer = 1
    ''' <summary>
    ''' Starts empty and is untyped, so it accepts elements of any type.
    ''' </summary>
    Public ObjectSoort As New System.Collections.ArrayList
End Class
