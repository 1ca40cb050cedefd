Imports System.ComponentModel
Namespace Absences
''' <summary>
''' Fehlzeiten STATUS
''' </summary>
Public Enum AbsenceState
    <Description("Erstellt")> Erstellt = 1
    <Description("Bestätigt")> ChefBestaetigt = 2
    <Description("Abgelehnt")> ChefAbgelehnt = 3
    ''' <summary>
    ''' Values jump from 3 to 10 and then to 99, so the states do not form a contiguous range.
    ''' </summary>
    <Description("Löschanfrage")> UserDelRequest = 10
    <Description("Gebucht")> Gebucht = 99
End Enum

End Namespace
