' Codes for the Dormakaba terminal interface. The export row types carry their four-digit record
' code as Description text, so 1100 is labelled "1100" and 0 is labelled "0000". The import field
' types run from 0 to 5. COUNT_ENUM takes the next value, 6, and is described as the number of
' fields.
Namespace Schnittstellen.Dormakaba

#Region "Enums"

    Public Enum ExportRowTypes
        <System.ComponentModel.Description("0000")> Kopfsatz = 0
        <System.ComponentModel.Description("0200")> Terminals = 200
        <System.ComponentModel.Description("1100")> Karten_Stammdaten = 1100
        <System.ComponentModel.Description("1101")> Karten_Berechtigungen = 1101
        <System.ComponentModel.Description("9999")> PruefSatz = 9999
    End Enum

    Public Enum ImportFieldTypes
        DateTime = 0
        <System.ComponentModel.Description("Terminaladresse (Nummer)")> Identity = 1
        <System.ComponentModel.Description("0 automatisch, 1 kommen, 2 gehen")> KoGe = 2
        <System.ComponentModel.Description("Externe Mitarbeiter Id")> CardNo = 3
        UnknownFIeld1 = 4
        UnknownFIeld2 = 5
        <System.ComponentModel.Description("Die Anzahl der Felder im ENUM")> COUNT_ENUM
    End Enum

#End Region

End Namespace
