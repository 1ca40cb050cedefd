''' <summary>
''' Info › Editionen im Vergleich (auch nach einem fehlgeschlagenen Edition.Check): welche Funktionen
''' welche Edition braucht, die Edition des Betriebs hervorgehoben.
''' </summary>
Public Class frmEditionCompare

    ''' <summary>
    ''' Die Funktionen mit der Edition, ab der sie freigegeben sind (die Edition.Check-Aufrufe des
    ''' Programms).
    ''' </summary>
    Friend Shared ReadOnly Features As (Name As String, Required As SoftwareEdition)() = {
        ("Dienstplan, Turnus und Turnusabweichungen", SoftwareEdition.Standard),
        ("Zeitterminal und Monatszettel", SoftwareEdition.Standard),
        ("Abwesenheiten und Urlaubsplan", SoftwareEdition.Standard),
        ("Mitarbeiter, Tätigkeiten und Funktionen", SoftwareEdition.Standard),
        ("Nachtdienste im Dienstplan und Monatszettel", SoftwareEdition.Professional),
        ("Gebühr- und Zuschlagsgruppen", SoftwareEdition.Professional),
        ("Bezahlte Pausen", SoftwareEdition.Professional),
        ("Echtzeitverwaltung", SoftwareEdition.Professional),
        ("Verkaufsdaten", SoftwareEdition.Professional),
        ("Kontenliste, Urlaubs- und Abwesenheitskonten", SoftwareEdition.Professional),
        ("Dienstausmaß und monatliche Sollstunden", SoftwareEdition.Professional),
        ("Durchrechnungsperioden und Mantelwäsche", SoftwareEdition.Professional),
        ("Effektive Anwesenheit und fehlende Mitarbeiter", SoftwareEdition.Professional),
        ("Geburtstage, Krankenstände und verspätete Buchungen", SoftwareEdition.Professional),
        ("Nachtdienstlisten und Tätigkeitssummen", SoftwareEdition.Professional),
        ("Betriebsgruppen: Dienstpläne, Tätigkeiten und Listen über mehrere Betriebe", SoftwareEdition.Enterprise)}

    ''' <summary>
    ''' The grid's edition columns follow this order: edition i is grid column i+1, because column 0
    ''' holds the feature name. The highlight step in Load depends on this mapping.
    ''' </summary>
    Private Shared ReadOnly Editions As SoftwareEdition() = {SoftwareEdition.Standard, SoftwareEdition.Professional, SoftwareEdition.Enterprise}

    Private Sub frmEditionCompare_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Base.ColorTable.Background.Form_Light
        lblCurrent.Text = "Ihre Edition: " & frmAppInfo.EditionText()

        ' Clearing first means each entry in Features appears exactly once as a row.
        dgEditions.Rows.Clear()
        For Each f In Features
            ' Each row is the feature name followed by one cell per edition. A cell gets ✔ when
            ' that edition's enum value is at least the feature's required one. For example,
            ' "Bezahlte Pausen" (Professional) ticks the Professional cell and any edition whose
            ' value is greater.
            dgEditions.Rows.Add({f.Name}.Concat(Editions.Select(Function(ed) If(ed >= f.Required, "✔", ""))).ToArray)
        Next
        ' Die Spalte der eigenen Edition hervorheben.
        Dim idx = Array.IndexOf(Editions, Edition.Current)
        ' IndexOf returns -1 when Edition.Current is not one of the three listed editions, and
        ' then no column is highlighted.
        If idx >= 0 Then
            ' The +1 skips the name column. Setting the column's DefaultCellStyle colors and bolds
            ' every cell of that edition at once.
            With dgEditions.Columns(idx + 1).DefaultCellStyle
                .BackColor = Color.LightGreen
                .Font = New Font(dgEditions.Font, FontStyle.Bold)
            End With
        End If
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
