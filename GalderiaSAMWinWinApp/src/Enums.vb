''' <summary>
''' Configuration groups; the numbers are the config ids of FormMain.OpenConfig.
''' </summary>
Public Enum ConfigurationGroups
    General = 0
    Passport = 1
    Addresses = 2
    Inspections = 3
    Notifications = 4
    Jobs = 5
    MJOP = 6
End Enum

''' <summary>
''' Modules of the standard descriptions (FLU001: 1 Melding, 2 Inspectie, 3 Actie).
''' </summary>
Public Enum GaldeRiaDescriptionTypes
    DefectDescription = 1
    InspectionDescription = 2
    JobDescription = 3
End Enum

''' <summary>
''' Authorization flags as HasWinAuthorizationFromCache takes them.
''' </summary>
Public Enum RECHTEN
    WIJZIGEN = 2
    TOEVOEGEN = 4
    Opslaan = 64
End Enum

Public Class AutorisatieGrondslag
    Public Enum AccesControle
        Lezen = 1
        Updaten = 2
        Aanmaken = 4
        Koppelen = 64
    End Enum
End Class

''' <summary>
''' Which jobs, tickets and inspections a supplier sees (TBU supplier settings 1, 2 and 3).
''' </summary>
Public Enum VisibleBy
    SHOW_JOBSBYSUPPLIER_AND_ASSIGNED = 1
    SHOW_ONLY_JOBS_NOT_ASSIGNED_OR_BY_SUPPLIER = 2
    SHOW_ONLY_JOBS_ASSIGNED_BY_SUPPLIER = 3
End Enum

''' <summary>
''' Value types of component fields (TBU008) that get special handling.
''' </summary>
Public Enum DetailTypes
    Straat = 6
End Enum

''' <summary>
''' A negative zoom level counts down from the map's MaxZoom (MapControl.ZoomAndCenterPoint).
''' </summary>
Public Enum ZoomCorrection
    Subtract = -2
End Enum
