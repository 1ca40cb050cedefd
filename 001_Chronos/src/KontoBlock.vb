Imports System.ComponentModel
Imports Chronos.Query.Abwesenheit.mdlQuery_Abwesenheit

''' <summary>
''' Kontenblock eines Mitarbeiters für Urlaub und Zeitausgleich: Kontostand heute, geplante (noch
''' nicht gebuchte) Abwesenheiten, offener Rest und der voraussichtliche Urlaub. Reload lädt im
''' Hintergrund; IsReloading ist solange True.
''' </summary>
Public Class KontoBlock
    Inherits UserControl

    ''' <summary>
    ''' Builds a three-row grid of labels for vacation and time-off balances (header, Urlaub,
    ''' Zeitausgleich) and fills it in Reload. Reload reads the employee's account block and
    ''' vacation saldo on a worker thread, then writes balance, planned and open values through
    ''' SetValue. IsReloading guards against overlapping loads.
    ''' </summary>
    Friend WithEvents tlpKonten As TableLayoutPanel
    Friend lblURLDesc, lblUrlaubKonto, lblUrlaubGeplant, lblUrlaubRest, lblAliqFuture As Label
    Friend lblZADesc, lblZeitausgleichKonto, lblZeitausgleichGeplant, lblZeitausgleichRest As Label

    Public Property CompanyId As Integer
    Public Property UserId As Integer

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property IsReloading As Boolean

    Public Sub New()
        ' There are five columns: a description column plus Konto, Geplant, Offen and Vorauss.
        ' Url. The Zeitausgleich row leaves the last column empty.
        tlpKonten = New TableLayoutPanel With {.AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .ColumnCount = 5, .RowCount = 3, .Dock = DockStyle.Fill}
        ' Column 0 holds left-anchored text; the number columns are right-aligned so their
        ' decimals line up.
        Dim NewLabel = Function(text As String, col As Integer, row As Integer, bold As Boolean) As Label
                           Dim lbl As New Label With {.Text = text, .AutoSize = True, .Margin = New Padding(3, 2, 3, 2),
                                                      .TextAlign = If(col = 0, ContentAlignment.MiddleLeft, ContentAlignment.MiddleRight),
                                                      .Anchor = If(col = 0, AnchorStyles.Left, AnchorStyles.Right)}
                           If bold Then lbl.Font = New Font(lbl.Font, FontStyle.Bold)
                           tlpKonten.Controls.Add(lbl, col, row)
                           Return lbl
                       End Function
        NewLabel("", 0, 0, True)
        NewLabel("Konto", 1, 0, True)
        NewLabel("Geplant", 2, 0, True)
        NewLabel("Offen", 3, 0, True)
        NewLabel("Vorauss. Url", 4, 0, True)
        lblURLDesc = NewLabel("Urlaub", 0, 1, True)
        lblUrlaubKonto = NewLabel("", 1, 1, False)
        lblUrlaubGeplant = NewLabel("", 2, 1, False)
        lblUrlaubRest = NewLabel("", 3, 1, False)
        lblAliqFuture = NewLabel("", 4, 1, False)
        lblZADesc = NewLabel("Zeitausgleich", 0, 2, True)
        lblZeitausgleichKonto = NewLabel("", 1, 2, False)
        lblZeitausgleichGeplant = NewLabel("", 2, 2, False)
        lblZeitausgleichRest = NewLabel("", 3, 2, False)
        Controls.Add(tlpKonten)
    End Sub

    ''' <summary>Lädt die Konten des Mitarbeiters zum heutigen Tag neu. Ohne Mitarbeiter bleibt der Block leer.</summary>
    Public Async Function Reload() As Task
        ' A call made while a load is running returns at once and is not queued. With UserId 0 the
        ' labels keep whatever they showed before.
        If UserId = 0 OrElse IsReloading Then Return
        _IsReloading = True
        Try
            ' These placeholders stay visible if the query returns no rows or throws.
            For Each lbl In {lblUrlaubKonto, lblUrlaubGeplant, lblUrlaubRest, lblAliqFuture, lblZeitausgleichKonto, lblZeitausgleichGeplant, lblZeitausgleichRest}
                lbl.Text = "..."
            Next
            ' UserId is copied before the await, so the background work uses the id from the
            ' moment of the call even if the property changes meanwhile.
            Dim uid As Integer = UserId
            Dim block As DataTable = Nothing
            Dim aliq As Double
            Await Task.Run(Sub()
                               block = GetAbwesenheitsblockByMA(uid, Now.Date)
                               aliq = GetVacSaldoUntilDay(uid, Now.Date)
                           End Sub)
            If block.Rows.Count = 0 Then Return
            Dim row As DataRow = block.Rows(0)
            ' Only the vacation balance is rounded by the company's rule. The planned values and
            ' the time-off figures are shown exactly as read.
            Dim urlKonto As Decimal = Vacation.Vacation.ToRoundedValue(CDec(row(enGetAbwesenheitsblockByMA.Konto_URL)), CompanyId)
            Dim urlPlanned As Decimal = CDec(row(enGetAbwesenheitsblockByMA.Planned_URL))
            Dim zaKonto As Decimal = CDec(row(enGetAbwesenheitsblockByMA.Konto_ZA))
            Dim zaPlanned As Decimal = CDec(row(enGetAbwesenheitsblockByMA.Planned_ZA))
            SetValue(lblUrlaubKonto, urlKonto)
            SetValue(lblUrlaubGeplant, urlPlanned)
            ' Open is balance minus planned. For example, 25.00 − 27.50 gives −2.50, which
            ' SetValue shows in red.
            SetValue(lblUrlaubRest, urlKonto - urlPlanned)
            SetValue(lblAliqFuture, CDec(aliq))
            SetValue(lblZeitausgleichKonto, zaKonto)
            SetValue(lblZeitausgleichGeplant, zaPlanned)
            SetValue(lblZeitausgleichRest, zaKonto - zaPlanned)
        Catch ex As Exception
            Base.ShowMessage.ShowMessage.Exception(ex, "Der Kontenblock konnte nicht geladen werden.")
        Finally
            ' This runs on the early Return for an empty table and after an exception too, so the
            ' next Reload is not blocked.
            _IsReloading = False
        End Try
    End Function

    Private Shared Sub SetValue(lbl As Label, value As Decimal)
        ' F2 formats with two decimals, using the current culture's decimal separator.
        lbl.Text = value.ToString("F2")
        lbl.ForeColor = If(value < 0, Color.Red, SystemColors.ControlText)
    End Sub
End Class
