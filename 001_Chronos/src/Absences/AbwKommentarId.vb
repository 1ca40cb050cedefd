Imports System.ComponentModel
Namespace Absences
Public Enum AbwKommentarId
    ''' <summary>
    ''' None is 0, the default of an unset field of this type, and it is the only member without a
    ''' Description.
    ''' </summary>
    None = 0
    <Description("Übertrag")> Uebertrag = 1
    <Description("Jahresanspruch")> Jahresanspruch = 2
    <Description("Jahresanspruch (Aliquot)")> Jahresanspruch_Aliquot = 3
    <Description("Pauschale")> Pauschale = 4
    ''' <summary>
    ''' Values are grouped by hundreds: 1 to 4 are yearly entitlement entries, the 100s are
    ''' corrections and group bookings, the 200s adjustments, and the 300s year-end closing.
    ''' </summary>
    <Description("manuelle Korrektur")> manuelle_Korr = 100
    <Description("Übertrag (Anpass.)")> Uebertrag_Anpass = 101
    <Description("Gruppenbuchung")> Gruppenbuchung = 102
    <Description("Dienstausmaßänderung")> DA_Aenderung = 200
    <Description("Turnusdifferenz")> Turnusdifferenz = 205
    <Description("ND Pausenzuschlag")> NdPausenZuschlag = 205
    <Description("Anpassung (Karenz)")> Anpassung_Kar = 210
    <Description("Jahresabschluss")> Jahresabschluss = 300
    <Description("Jahresabschluss (Austritt)")> Jahresabschluss_Austritt = 310
End Enum
End Namespace
