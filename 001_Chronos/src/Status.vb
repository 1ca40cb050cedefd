Imports System.ComponentModel
Imports System.Security.Cryptography

''' <summary>
''' Groups the status enums; their Description texts are the display strings.
''' </summary>
Public Module Status
    ''' <summary>
    ''' Zeitstati
    ''' </summary>
    Public Enum ISTZeitStatus
        ''' <summary>
        ''' Values 1 to 7 jump to 10 for imported times, so the range is not contiguous.
        ''' </summary>
        <Description("Kein Status")> KeinStatus = 0
        <Description("autom. OK MA")> autoOK_User = 1
        <Description("edit. OK MA")> editOK_User = 2
        <Description("autom. OK Chef")> autoOK_Chef = 3
        <Description("edit. OK Chef")> editOK_Chef = 4
        <Description("edit. OK")> editOK_Beide = 5
        <Description("edit. Cache MA")> editCache_User = 6
        <Description("edit. Cache Chef")> editCache_Chef = 7
        <Description("Importiert")> Imported = 10
    End Enum

    ''' <summary>
    ''' The descriptions mark 0 and 5 as success, 15 as cancelled, and 90 to 95 as failures.
    ''' </summary>
    Public Enum Import
        <Description("Daten OK")> data_ok = 0
        <Description("Import OK")> imp_ok = 5
        <Description("Import agebrochen")> imp_cancel = 15
        <Description("Daten fehlen")> data_err = 90
        <Description("MA nicht gefunden")> mID_not_found = 91
        <Description("Firma nicht gefunden")> fID_not_found = 92
        <Description("Importfehler")> imp_err = 95
    End Enum

    Public Enum NachtdienstType
        ''' <summary>
        ''' Never is 0, the default of an unset field of this type.
        ''' </summary>
        <Description("Nie")> Never = 0
        <Description("Täglich")> Daily = 1
        <Description("Schema")> Scheme = 2
    End Enum
End Module

''' <summary>
''' Starts at 1, so a default-initialised KVType matches no member.
''' </summary>
Public Enum KVType
    <Description("Pharm. Hilfsk.")> PHK = 1
    <Description("Pharmazeut")> Pharmazeut = 2
End Enum
