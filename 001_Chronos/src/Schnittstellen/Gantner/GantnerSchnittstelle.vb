' Codes for the Gantner terminal interface. ExportRowTypes numbers each record type by its record
' code, with None as 0, and gives each a German description. ImportFieldTypes numbers the import
' fields from 0, the terminal address, to 32, the twentieth BDE value. Its Description texts mark
' CardNo as the external user id and PersonalNo as the user id.
Namespace Schnittstellen.Gantner

#Region "Enums"

    Public Enum ExportRowTypes
        None = 0
        <System.ComponentModel.Description("Person laden")> LoadPerson = 1010
        <System.ComponentModel.Description("Alle Personen löschen")> DeleteAll = 1012
        <System.ComponentModel.Description("Person Ausweis laden")> LoadCard = 1020
        <System.ComponentModel.Description("Person Fingertemplate laden")> LoadTemplate = 1040
        <System.ComponentModel.Description("Person Sonderberechtigung laden")> LoadAccess = 1090
    End Enum

    Public Enum ImportFieldTypes
        <System.ComponentModel.Description("Terminaladresse (Nummer)")> Identity = 0
        <System.ComponentModel.Description("Eingeutige ID der Buchung (LaufNr)")> ID = 1
        DateTime = 2
        <System.ComponentModel.Description("1=Zeitbuchung")> BookingType = 3
        <System.ComponentModel.Description("LaufNr in der Importschnittstelle der Mitarbeiter")> PersonalId = 4
        CardType = 5
        <System.ComponentModel.Description("ExtUserID")> CardNo = 6
        <System.ComponentModel.Description("UserID")> PersonalNo = 7
        <System.ComponentModel.Description("Buchungscode (75=?)")> BookingCode = 8
        <System.ComponentModel.Description("Abwesenheitsgrund")> ReasonCode = 9
        FiuInfo = 10
        FiuMatchingScore = 11
        Prebooking = 12
        BDEValue1 = 13
        BDEValue2 = 14
        BDEValue3 = 15
        BDEValue4 = 16
        BDEValue5 = 17
        BDEValue6 = 18
        BDEValue7 = 19
        BDEValue8 = 20
        BDEValue9 = 21
        BDEValue10 = 22
        BDEValue11 = 23
        BDEValue12 = 24
        BDEValue13 = 25
        BDEValue14 = 26
        BDEValue15 = 27
        BDEValue16 = 28
        BDEValue17 = 29
        BDEValue18 = 30
        BDEValue19 = 31
        BDEValue20 = 32
        ''' <summary>
        ''' Takes the value 33, one past BDEValue20, so it equals the number of members declared
        ''' before it.
        ''' </summary>
        <System.ComponentModel.Description("Die Anzahl der Felder im ENUM")> COUNT_ENUM
    End Enum

#End Region

End Namespace
