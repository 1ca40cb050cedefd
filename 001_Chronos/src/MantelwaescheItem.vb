' Builds a per-employee report over a date range: each employee whose employment overlaps the
' range gets an item. For each item it computes the weeks in the clipped span, a prorated vacation
' entitlement in weeks, a day-weighted average of weekly hours from the Turnus entries, and
' absence hours converted into weeks. Setting the report's amount pushes it into the existing
' items, and each item's sum is that amount times its net weeks.
Imports Base
Imports Base.Extensions

Public Class MantelwaescheReport
    Public Shared Function GetReport(companyId As Integer, startDate As Date, endDate As Date) As MantelwaescheReport
        ' Both bounds pass through the week extensions before any overlap test, so all later
        ' clipping uses the adjusted range instead of the caller's dates.
        startDate = startDate.ToStartOfWeek()
        endDate = endDate.ToEndOfWeek()
        Dim result As New MantelwaescheReport()
        Dim istGruende As Dictionary(Of Enums.GrundID, IstGrund) = Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetIstGruendeAsDictionary(companyId)

        Dim mitarbeiter As DataTable = Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetMemberList(companyId, False, False)
        For Each row As DataRow In mitarbeiter.Rows

            'Prüfe Beschäftigungszeitraum
            Dim mbStart As Date = CDate(row(22))
            Dim mbEnde As Date = CDate(row(25))
            ' A stored end of 1/1/1900 marks an open employment and is mapped to Date.MaxValue, so
            ' the end side of the overlap test always passes.
            If mbEnde = #1/1/1900# Then mbEnde = Date.MaxValue
            If mbStart <= endDate AndAlso mbEnde >= startDate Then
                'Berücksichtigen
                Dim item As New MantelwaescheItem() With {
                    .UserId = CInt(row(0)),
                    .Vorname = row(9).ToString(),
                    .Nachname = row(8).ToString()
                    }
                Dim start = mbStart.Max(startDate)
                Dim ende = mbEnde.Min(endDate)
                'Jahreswochen ermitteln
                Dim wochen = (ende - start).Days \ 7 + 1
                item.JahresWochen = wochen
                'Urlaubsanspruch ermitteln
                Dim userInfo As DataRow = Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetMember(item.UserId).Rows(0)
                ' Base of five days, raised by one for each of the two checks below that holds
                ' within the clipped span.
                Dim urlaubAnsprueche = 5 '5 Tage pro Woche
                'Prüfe Schwerbehindert
                If CInt(userInfo(30)) = 1 AndAlso CDate(userInfo(31)) <= ende Then
                    urlaubAnsprueche += 1
                End If
                'Prüfe Alleinerziehend
                If CInt(userInfo(32)) = 1 Then
                    If CDate(userInfo(33)) <= ende AndAlso (CDate(userInfo(34)) >= start OrElse CDate(userInfo(34)) = #1/1/1900#) Then
                        urlaubAnsprueche += 1
                    End If
                End If
                ' Entitlement days prorated over 52 weeks: 6 days over 26 weeks gives 6 * 26 / 52
                ' = 3.00.
                item.UrlaubsanspruchWochen = DecimalExtensions.RoundDecimal(CDec((urlaubAnsprueche * wochen) / 52), 0.01)

                'Arbeitszeit ermitteln
                Dim turnusse As List(Of Turnus.TurnusItem) = Query.Turnus.mdlQuery_Turnus.GetTurnusseBetweenDates(item.UserId, Query.Turnus.mdlQuery_Turnus.IdType.UserId, start, ende)
                Dim gesamtTage As Integer = 0
                Dim gesamtStunden As Decimal = 0
                For Each turnus As Chronos.Turnus.TurnusItem In turnusse
                    ' Each Turnus is clipped to the span and counted in inclusive days, so its
                    ' hours are weighted by the days it actually covers.
                    Dim dauer As Integer = (turnus.End.Min(ende) - turnus.Begin.Max(start)).Days + 1
                    gesamtTage += dauer
                    gesamtStunden += dauer * turnus.WeeklyHours
                Next
                ' Day-weighted average: 10 days at 40 and 20 days at 20 give 800 / 30 = 26.67, and
                ' no Turnus days give 0.
                item.DurchschnittlicheWochenstunden = DecimalExtensions.RoundDecimal(If(gesamtTage = 0, 0D, gesamtStunden / gesamtTage), 0.01)

                ' Without a positive average the division below would fail, so AbwesendWochen then
                ' stays 0.
                If item.DurchschnittlicheWochenstunden > 0 Then
                    'Abwesenheitszeit ermitteln
                    Dim istZeiten As DataTable = Query.Terminal.mdlQuery_Terminal.GetISTZeitenBetweenDates(item.UserId, start, ende)
                    Dim abwesend As Decimal = 0
                    For Each row2 As DataRow In istZeiten.Rows
                        Dim id As Enums.GrundID = CType(CInt(row2(13)), Enums.GrundID)
                        Dim grund As IstGrund = Nothing
                        ' Rows whose reason is missing from the lookup or not flagged Ist_IstZeit
                        ' are skipped, and the Anwesend and Urlaub reasons are excluded.
                        If istGruende.TryGetValue(id, grund) AndAlso grund.Ist_IstZeit Then
                            If grund.ID <> Enums.GrundID.Anwesend AndAlso grund.ID <> Enums.GrundID.Urlaub Then
                                abwesend += CDec(row2(5))
                                abwesend += CDec(row2(2))
                                abwesend += CDec(row2(3))
                                abwesend += CDec(row2(4))
                            End If
                        End If
                    Next
                    ' Absent hours divided by average weekly hours: 52 hours at 26 hours per week
                    ' gives 2.00 weeks.
                    item.AbwesendWochen = DecimalExtensions.RoundDecimal(abwesend / item.DurchschnittlicheWochenstunden, 0.01)
                End If

                item.SetUnchanged()
                result.Items.Add(item)
            End If
        Next

        Return result

    End Function
    Private prv_MantelwaescheBetrag As Decimal
    Public Property MantelwaescheBetrag As Decimal
        Get
            Return prv_MantelwaescheBetrag
        End Get
        Set(value As Decimal)
            ' The amount is copied only into items present now; items added later keep their own
            ' value until this is set again.
            prv_MantelwaescheBetrag = value
            For Each i As MantelwaescheItem In Items
                i.SetMantelwaescheBetrag(prv_MantelwaescheBetrag)
            Next
        End Set
    End Property

    Private prv_Items As SortableBindingList(Of MantelwaescheItem)
    Public Property Items As SortableBindingList(Of MantelwaescheItem)
        Get
            Return prv_Items
        End Get
        Set(value As SortableBindingList(Of MantelwaescheItem))
            prv_Items = value
        End Set
    End Property

    Public Sub New()
        Me.Items = New SortableBindingList(Of MantelwaescheItem)()
    End Sub
End Class
Public Class MantelwaescheItem
    Inherits BindingListItem
    Public Property UserId As Integer
    Public Property Vorname As String
    Public Property Nachname As String

    Public Property UrlaubsanspruchWochen As Decimal
    Public Property JahresWochen As Integer = 0
    Public Property DurchschnittlicheWochenstunden As Decimal
    Public Property AbwesendWochen As Decimal

    Public ReadOnly Property NettoWochen As Decimal
        Get
            ' Weeks left after entitlement and absence, e.g. 52 - 5.00 - 2.00 = 45.00; it goes
            ' negative when absence exceeds the remainder.
            Return JahresWochen - UrlaubsanspruchWochen - AbwesendWochen
        End Get
    End Property
    Private MantelwaescheBetrag As Decimal
    Public ReadOnly Property MantelwaescheSumme As Decimal
        Get
            Return MantelwaescheBetrag * NettoWochen
        End Get
    End Property
    Public Sub SetMantelwaescheBetrag(betrag As Decimal)
        MantelwaescheBetrag = betrag
        ' MantelwaescheSumme is computed from this field, so its change notification is raised
        ' here explicitly for bound views.
        RaisePropertyChanged("MantelwaescheSumme")
    End Sub

End Class
