Public Enum WeekDayDE
    ' ACHTUNG!!! Aktuell bei 1 beginnen, Wegen der Kompatibilität der Funktionen In Zusammenhang mit JS
    ' Hintergrund: Wochentage werden zur Verwaltung von Arbeitstagen in der Datenbank abgelegt und stehen dort mit 0 = Feiertag zur Verfügung
    Montag = 1
    Dienstag
    Mittwoch
    Donnerstag
    Freitag
    Samstag
    ''' <summary>
    ''' Values run from Montag 1 to Sonntag 7; zero matches no member.
    ''' </summary>
    Sonntag
    So = Sonntag
End Enum
