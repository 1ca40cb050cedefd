' Recording mode: disabled 0, full-day 1 or real-time 2.
Namespace TimeWalker

    Public Enum ErfassungsArt
        Deaktiviert = 0
        Ganztags = 1
        Echtzeit = 2
    End Enum
End Namespace
