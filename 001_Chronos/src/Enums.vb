''' <summary>
''' Groups the enumerations for comment visibility and for absence reasons. Each member carries a
''' ComponentModel.Description attribute with its German label, so code that reads those attributes
''' can show the label instead of the member name. Because the enums are nested, they are referenced
''' as Enums.CommentVisibilityTypes and Enums.GrundID.
''' </summary>
Public Class Enums

    ''' <summary>
    ''' Has two members with the implicit values 0 and 1 in declared order. The bracketed names
    ''' escape the Private and Public keywords so they can serve as identifiers.
    ''' </summary>
    Public Enum CommentVisibilityTypes
        <ComponentModel.Description("privat")>
        [Private]
        <ComponentModel.Description("öffentlich")>
        [Public]
    End Enum

#Region "GrundID"
    ''' <summary>
    ''' Values are set explicitly, 0 through 16 and then 20 through 24. Casting 17, 18 or 19
    ''' therefore yields a value with no named member and no description. KeineAbwesenheit = 0 is
    ''' also the default of an unassigned GrundID field.
    ''' </summary>
    Public Enum GrundID
        <ComponentModel.Description("Keine Abwesenheit")>
        KeineAbwesenheit = 0
        <ComponentModel.Description("Anwesend")>
        Anwesend = 1
        <ComponentModel.Description("Krank")>
        Krank = 2
        <ComponentModel.Description("Zeitausgleich")>
        Zeitausgleich = 3
        <ComponentModel.Description("Arzt")>
        Arzt = 4
        <ComponentModel.Description("Amt")>
        Amt = 5
        <ComponentModel.Description("Urlaub")>
        Urlaub = 6
        <ComponentModel.Description("Pflegeurlaub")>
        Pflegeurlaub = 7
        <ComponentModel.Description("Sonderurlaub")>
        Sonderurlaub = 8
        <ComponentModel.Description("Feiertag")>
        Feiertag = 9
        <ComponentModel.Description("Berufsschule")>
        Berufsschule = 10
        <ComponentModel.Description("Fortbildung")>
        Fortbildung = 11
        <ComponentModel.Description("Karenz")>
        Karenz = 12
        <ComponentModel.Description("Dienstfreistellung")>
        Dienstfreistellung = 13
        <ComponentModel.Description("Mutterschutz")>
        Mutterschutz = 14
        <ComponentModel.Description("Aspirantenkurs")>
        Aspirantenkurs = 15
        <ComponentModel.Description("Ruhezeit")>
        Ruhezeit = 16

        'ACHTUNG: die Reihenfolge darf nicht geändert werden, da bei der Mitarbeiter App Custom die Eventfarbe duch die Reihenfolge anhand des GrundID (entspricht der Position) zugewiesen wird
        <ComponentModel.Description("Diensttausch")>
        Diensttausch = 20
        <ComponentModel.Description("Homeoffice/Auswärts")>
        Homeoffice = 21
        <ComponentModel.Description("Quarantäne")>
        Quarantaene = 22
        <ComponentModel.Description("Sonderbetreuungszeit")>
        Sonderbetreuungszeit = 23
        <ComponentModel.Description("Kurzarbeit")>
        Kurzarbeit = 24
    End Enum
#End Region

End Class
