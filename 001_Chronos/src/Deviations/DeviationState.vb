' Workflow states of a deviation, each with a German display label in its Description attribute;
' the values jump from 3 to 10 and then to 99.
Namespace Deviations

    Public Enum DeviationState
        <ComponentModel.Description("Neu")> Neu = 1
        <ComponentModel.Description("Erstellt")> Erstellt = 2
        <ComponentModel.Description("Bestätigt")> ChefBestaetigt = 3
        <ComponentModel.Description("Löschanfrage")> UserDelRequest = 10
        <ComponentModel.Description("Abgelehnt")> ChefAbgelehnt = 11
        <ComponentModel.Description("Gebucht")> Gebucht = 99
    End Enum

End Namespace
