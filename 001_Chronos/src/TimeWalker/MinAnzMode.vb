' Four modes, from off through simple and advanced to personal data, each with a German label.
Namespace TimeWalker
    Public Enum MinAnzMode
        <ComponentModel.Description("Deaktiviert")> Off = 0
        <ComponentModel.Description("Einfach")> Simple = 1
        <ComponentModel.Description("Erweitert")> Advanced = 2
        <ComponentModel.Description("Personaldaten")> Personaldata = 3
    End Enum

End Namespace
