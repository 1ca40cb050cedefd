Imports Base.ShowMessage
Imports Base.Zensavan
Imports Chronos.Query.Vacation.mdlQuery_Vacation
Imports Base.Extensions
Imports System.Environment
Imports Chronos.Settings.Settings
Imports Chronos.Query.Flags.mdlQuery_Flags
Imports Chronos.Absences.AbsencesConstants
Imports SelectionForms

Namespace Vacation
''' <summary>
''' Loads the employee's personal data, bookings, maternity leave periods and turnus entries, then
''' builds one VacYear per vacation year. This happens in the constructor through ReloadData.
''' </summary>
Public Class VacUserInfo
    Private prv_VerbrauchNachStichtag As Boolean = True
    Private prv_UID As Integer
    Private prv_CompanyID As Integer
    Private prv_Nachname As String
    Private prv_Vorname As String
    Private prv_IsVac2StartDate As Boolean
    Private prv_VacTypeBefore2021 As VacTypes
    Private prv_VacTypeAfter2021 As VacTypes
    ''' <summary>
    ''' 01.01.1900 serves as the not-set value for these dates.
    ''' </summary>
    Private prv_Vac2StartDate As Date = #1/1/1900#
    Private prv_Warnings As List(Of String) = New List(Of String)
    Private prv_CalcStart As Date
    Private prv_CalcEnd As Date
    Private prv_TrunkEnd As TrunkEndType
    Private prv_Eintritt As Date = #1/1/1900#
    Private prv_NeuerAnspruch As Date
    ''' <summary>
    ''' Date.MaxValue means no exit date, so the Min with Austritt leaves the calculated end
    ''' unchanged.
    ''' </summary>
    Private prv_Austritt As Date = Date.MaxValue
    Private prv_IsAutoCalc As Boolean
    Private prv_ATStart As Date = #1/1/1900#
    Private prv_ATStartWS As Decimal
    Private prv_TurnusItems As List(Of TurnusItem)
    Private prv_AccountLines As List(Of AccountLine)
    Private prv_AccountLinesPreCalc As List(Of AccountLine)
    Private prv_MaternityLeaveItems As List(Of MaternityLeaveItem)
    Private prv_MonthsAliquot As Integer
    Private prv_VacOffsetRoundMode As Base.Extensions.RoundType
    Private prv_VacYears As List(Of VacYear)
    ''' <summary>
    ''' Only assigned when a transfer booking exists; otherwise the value from an earlier reload
    ''' remains.
    ''' </summary>
    Private prv_Uebertrag As Decimal
    Private prv_Uebertrag_Korr As Decimal
    Private prv_ForceCalcTrunkYear As Boolean
    Private prv_IsSixthWeek As Boolean
    Private prv_SixthWeek As Date = #1/1/1900#
    Private prv_IsSeventhWeek As Boolean
    Private prv_SeventhWeek As Date = #1/1/1900#
    Private prv_SeventhWeekEnd As Date = #1/1/1900#
    Private SettingsLoaded As Boolean = False

#Region "Properties"
    ''' <summary>
    ''' Rückgabewert gibt an,ob in der Brechnung der Urlaubskonsumierung nur Buchungen bis zum Stichtag berücksichtigt werden sollen.
    ''' Wenn True wird Übertrag_Korr (z.B.:Abgang) für das Folgejahr berücksichtigt.
    ''' </summary>
    Public ReadOnly Property VerbrauchNachStichtag As Boolean
        Get
            Return prv_VerbrauchNachStichtag
        End Get
    End Property

    ''' <summary>
    ''' Auch als Mitarbeiternummer bezeichnet
    ''' </summary>
    Public ReadOnly Property UID As Integer
        Get
            Return prv_UID
        End Get
    End Property

    ''' <summary>
    ''' CompanyID des Mitarbeiters
    ''' </summary>
    Public ReadOnly Property CompanyID As Integer
        Get
            Return prv_CompanyID
        End Get
    End Property

    Public ReadOnly Property Nachname As String
        Get
            Return prv_Nachname
        End Get
    End Property

    Public ReadOnly Property Vorname As String
        Get
            Return prv_Vorname
        End Get
    End Property

    ''' <summary>
    ''' Gibt an, ob Vac1 und Vac2 in der Firma verwendet werden.
    ''' </summary>
    Public ReadOnly Property IsVac2StartDate As Boolean
        Get
            Return prv_IsVac2StartDate
        End Get
    End Property

    Public ReadOnly Property VacTypeBefore2021 As VacTypes
        Get
            Return prv_VacTypeBefore2021
        End Get
    End Property

    Public ReadOnly Property VacTypeAfter2021 As VacTypes
        Get
            Return prv_VacTypeAfter2021
        End Get
    End Property

    ''' <summary>
    ''' Stitchdatum ab dem Vacation1Values aktualisiert wird. Sobald das aktuelle Datum größer als Vac2StartDate ist, wird die Berechnung ab Vac2StartDate von den Setting gelesen.
    ''' </summary>
    Public ReadOnly Property Vac2StartDate As Date
        Get
            Return prv_Vac2StartDate
        End Get
    End Property

    Public ReadOnly Property Warnings As List(Of String)
        Get
            Return prv_Warnings
        End Get
    End Property


    Public ReadOnly Property CalcStart As Date
        Get
            Return prv_CalcStart
        End Get
    End Property
    Public ReadOnly Property CalcEnd As Date
        Get
            Return prv_CalcEnd
        End Get
    End Property
    Public ReadOnly Property TrunkEnd As TrunkEndType
        Get
            Return prv_TrunkEnd
        End Get
    End Property
    Public ReadOnly Property Eintritt As Date
        Get
            Return prv_Eintritt
        End Get
    End Property
    Public ReadOnly Property NeuerAnspruch As Date
        Get
            Return prv_NeuerAnspruch
        End Get
    End Property
    ''' <summary>
    ''' Gibt den Neuen Anspruchsanpsruch des angegebenen Jahres zurück.
    ''' </summary>
    ''' <param name="Year">Jahr des abgefragten Anspruchs.</param>
    ''' <returns>Gibt den Anspruch des angegebenen Jahres zurück.</returns>
    Public ReadOnly Property NeuerAnspruch(Year As Integer) As Date
        Get
            ' Limits the year to the range the calculation works with before a date is built from
            ' it. AddYears gives 28 February for a 29 February in a year that is no leap year.
            If Year < 1900 OrElse Year > 2999 Then Throw New ArgumentOutOfRangeException("Year", "out of range (1900-2999): " & Year)
            Dim result As Date = prv_NeuerAnspruch.AddYears(Year - prv_NeuerAnspruch.Year)
            Return result
        End Get
    End Property
    Public ReadOnly Property Austritt As Date
        Get
            Return prv_Austritt
        End Get
    End Property
    Public ReadOnly Property IsAutoCalc As Boolean
        Get
            Return prv_IsAutoCalc
        End Get
    End Property
    Public ReadOnly Property ATStart As Date
        Get
            Return prv_ATStart
        End Get
    End Property
    Public ReadOnly Property ATStartWS As Decimal
        Get
            Return prv_ATStartWS
        End Get
    End Property

    Public ReadOnly Property TurnusItems As List(Of TurnusItem)
        Get
            Return prv_TurnusItems
        End Get
    End Property
    Public ReadOnly Property AccountLines As List(Of AccountLine)
        Get
            Return prv_AccountLines
        End Get
    End Property
    Public ReadOnly Property AccountLinesPreCalc As List(Of AccountLine)
        Get
            Return prv_AccountLinesPreCalc
        End Get
    End Property
    Public ReadOnly Property MaternityLeaveItems As List(Of MaternityLeaveItem)
        Get
            Return prv_MaternityLeaveItems
        End Get
    End Property
    Public ReadOnly Property MonthsAliquot As Integer
        Get
            Return prv_MonthsAliquot
        End Get
    End Property
    Public ReadOnly Property VacOffsetRoundMode As Base.Extensions.RoundType
        Get
            Return prv_VacOffsetRoundMode
        End Get
    End Property

    Public ReadOnly Property VacYears As List(Of VacYear)
        Get
            Return prv_VacYears
        End Get
    End Property
    Public ReadOnly Property Uebertrag As Decimal
        Get
            Return prv_Uebertrag
        End Get
    End Property
    Public ReadOnly Property Uebertrag_Korr As Decimal
        Get
            Return prv_Uebertrag_Korr
        End Get
    End Property


    Public ReadOnly Property ForceCalcTrunkYear As Boolean
        Get
            Return prv_ForceCalcTrunkYear
        End Get
    End Property

    ''' <summary>
    ''' Gibt an, ob der Mitarbeiter eine Urlaubswoche hat (Samstag als Urlaubstag).
    ''' Abgeholt aus PersonalData-Tabelle.
    ''' </summary>
    Public ReadOnly Property IsSixthWeek As Boolean
        Get
            Return prv_IsSixthWeek
        End Get
    End Property

    ''' <summary>
    ''' Das Datum laut dem der Mitarbeiter eine Sechste Urbublswoche erhält.
    ''' Abgeholt aus PersonalData-Tabelle.
    ''' </summary>
    Public ReadOnly Property SixthWeek As Date
        Get
            Return prv_SixthWeek
        End Get
    End Property

    ''' <summary>
    ''' Gibt an, ob der Mitarbeiter eine Urlaubswoche hat (Sonntag als Urlaubstag).
    ''' Abgeholt aus PersonalData-Tabelle.
    ''' </summary>
    Public ReadOnly Property IsSeventhWeek As Boolean
        Get
            Return prv_IsSeventhWeek
        End Get
    End Property

    ''' <summary>
    ''' Das Datum laut dem der Mitarbeiter eine Siebente Urbublswoche erhält.
    ''' Abgeholt aus PersonalData-Tabelle.
    ''' </summary>
    Public ReadOnly Property SeventhWeek As Date
        Get
            Return prv_SeventhWeek
        End Get
    End Property

    ''' <summary>
    ''' Das Datum bis zu dem der Mitarbeiter die Siebente Urbublswoche erhält.
    ''' </summary>
    Public ReadOnly Property SeventhWeekEnd As Date
        Get
            Return prv_SeventhWeekEnd
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Erstellt ein Objekt mit allen Urlaubswerten und Saldenwerten des Mitarbeiters
    ''' </summary>
    ''' <param name="UID">UID des Mitarbeiters</param>
    Public Sub New(UID As Integer)
        ' Starts at 01.01.1900, which ReloadData raises to the first turnus, and calculates up to
        ' today.
        Me.New(UID, #1/1/1900#, Now, TrunkEndType.Auto, True)
    End Sub

    ''' <summary>
    ''' Erstellt ein Objekt mit allen Urlaubswerten und Saldenwerten des Mitarbeiters
    ''' </summary>
    ''' <param name="UID">UID des Mitarbeiters</param>
    ''' <param name="TrunkEnd">Legt fest in welchem Rahmen die Urlaubsjahre Zerstückelt (abgeschnitten) werden.</param>
    Public Sub New(UID As Integer, TrunkEnd As TrunkEndType)
        Me.New(UID, #1/1/1900#, Now, TrunkEnd, True)
    End Sub

    ''' <summary>
    ''' Erstellt ein Objekt mit allen Urlaubswerten und Saldenwerten des Mitarbeiters
    ''' </summary>
    ''' <param name="UID">UID des Mitarbeiters</param>
    ''' <param name="CalcStartDate">Gibt das erste zu berechnende Jahr an. Angabe als Anfang des letzten Turnus, der aktualisiert werden soll.</param>
    Public Sub New(UID As Integer, CalcStartDate As Date)
        Me.New(UID, CalcStartDate, Now, TrunkEndType.Auto, True)
    End Sub

    ''' <summary>
    ''' Erstellt ein Objekt mit allen Urlaubswerten und Saldenwerten des Mitarbeiters
    ''' </summary>
    ''' <param name="UID">UID des Mitarbeiters</param>
    ''' <param name="CalcStartDate">Gibt das erste zu berechnende Jahr an. Angabe als Anfang des letzten Turnus, der aktualisiert werden soll.</param>
    ''' <param name="CalcEndDate">Gibt das letzte zu berechnende Jahr an. Angabe als Datum, bis zu dem das Urlaubsjahr nicht berechnet werden soll.</param>
    ''' <param name="VerbrauchNurBisStichtag">Rückgabewert gibt an,ob in der Brechnung der Urlaubsverbrauchnicht nur Buchungen bis zum Stichtag berücksichtigt werden sollen.</param>
    Public Sub New(UID As Integer, CalcStartDate As Date, CalcEndDate As Date, VerbrauchNurBisStichtag As Boolean)
        Me.New(UID, CalcStartDate, CalcEndDate, TrunkEndType.Auto, VerbrauchNurBisStichtag)
    End Sub

    ''' <summary>
    ''' Erstellt ein Objekt mit allen Urlaubswerten und Saldenwerten des Mitarbeiters
    ''' </summary>
    ''' <param name="UID">UID des Mitarbeiters</param>
    ''' <param name="CalcStartDate">Gibt das erste zu berechnende Jahr an. Angabe als Anfang des letzten Turnus, der aktualisiert werden soll.</param>
    ''' <param name="CalcEndDate">Gibt das letzte zu berechnende Jahr an. Angabe als Datum, bis zu dem das Urlaubsjahr nicht berechnet werden soll.</param>
    ''' <param name="TrunkEnd">Legt fest in welchem Rahmen die Urlaubsjahre Zerstückelt (abgeschnitten) werden.</param>
    ''' <param name="VerbrauchNurBisStichtag">Rückgabewert gibt an,ob in der Brechnung der Urlaubsverbrauchnicht nur Buchungen bis zum Stichtag berücksichtigt werden sollen.</param>
    Public Sub New(UID As Integer, CalcStartDate As Date, CalcEndDate As Date, TrunkEnd As TrunkEndType, VerbrauchNurBisStichtag As Boolean)
        prv_UID = UID
        ' Time parts are dropped so that all comparisons work on whole days, like the dates read
        ' from the database.
        prv_CalcStart = CalcStartDate.Date
        prv_CalcEnd = CalcEndDate.Date
        prv_TrunkEnd = TrunkEnd
        prv_VerbrauchNachStichtag = VerbrauchNurBisStichtag

        ReloadData()
    End Sub

    Private Sub LoadSettingsOnlyOnce()
        ' SettingsLoaded keeps the company settings, and the shift of CalcStart to its Vac2
        ' anniversary, from being applied again on later reloads.
        If CompanyID > 0 AndAlso Not SettingsLoaded Then

            prv_VacOffsetRoundMode = Chronos.Settings.Settings.Companys(CompanyID).VacOffsetRoundMode

            prv_VacTypeBefore2021 = Chronos.Settings.Settings.Companys(CompanyID).VacTypeBefore2021
            prv_VacTypeAfter2021 = Chronos.Settings.Settings.Companys(CompanyID).VacTypeAfter2021

            prv_IsVac2StartDate = Chronos.Settings.Settings.Companys(CompanyID).IsVac2StartDate

            If IsVac2StartDate = True Then
                prv_Vac2StartDate = Chronos.Settings.Settings.Companys(CompanyID).Vac2StartDate
                prv_CalcStart = GetVac2StartDate(prv_CalcStart)
            End If

            prv_ForceCalcTrunkYear = Chronos.Settings.Settings.Companys(CompanyID).ForceCalcTrunkYear = 1

            SettingsLoaded = True
        End If
    End Sub

    Public Sub ReloadData()

        Dim DTpersonal As Data.DataTable, DTseries As Data.DataTable

        Dim SW = New Base.Zensavan.StopWatch() : SW.Start()
        Base.Zensavan.WriteLine("*** Vac calculation for UserID " & prv_UID.ToString & " started.")
        Base.Zensavan.AddTabPrefix()

        ' Warnings are cleared on each reload. On any early exit below, VacYears, TurnusItems and
        ' the account lists keep what a previous run left, which is Nothing on the first run.
        Warnings.Clear()

        DTpersonal = GetVacUserInfo(UID)

        If DTpersonal.HasRows Then

            Dim row = DTpersonal.Rows(0)

            prv_Nachname = row.Item(1).ToString
            prv_Vorname = row.Item(2).ToString
            ' DirectCast needs the column to hold exactly an Integer; any other numeric type
            ' throws InvalidCastException. Columns are read by position, so the query's column
            ' order is binding.
            prv_CompanyID = DirectCast(row.Item(3), Integer)

            prv_Eintritt = Convert.ToDateTime(row.Item(4)).Date

            Dim aastr = Convert.ToDateTime(row.Item(5)).Date
            ' 01.01.1900 is the stored marker for no exit, in which case Austritt stays
            ' Date.MaxValue.
            If aastr <> #1/1/1900# Then prv_Austritt = aastr

            ' Flags are stored as integers, and only the value 1 counts as set.
            prv_IsAutoCalc = DirectCast(row.Item(6), Integer) = 1

            prv_IsSixthWeek = DirectCast(row.Item(7), Integer) = 1 ' ManipulateSaturday <> 0 - Urlaubswoche
            If IsSixthWeek Then prv_SixthWeek = Convert.ToDateTime(row.Item(8)).Date 'Änderungsdatum

            prv_IsSeventhWeek = DirectCast(row.Item(9), Integer) = 1 ' ManipulateSunday <> 0 - 7.Urlaubswoche
            If IsSeventhWeek Then prv_SeventhWeek = Convert.ToDateTime(row.Item(10)).Date 'ab Datum
            If IsSeventhWeek Then prv_SeventhWeekEnd = Convert.ToDateTime(row.Item(11)).Date 'Bis Datum

            Dim NeuerAnspruchNachMonaten As Boolean
            Dim NeuerAnspruchNachMonaten_Start As Date = #1/1/1900#
            NeuerAnspruchNachMonaten = DirectCast(row.Item(12), Integer) = 1

            If NeuerAnspruchNachMonaten Then
                NeuerAnspruchNachMonaten_Start = Convert.ToDateTime(row.Item(13)).Date
            End If
            If NeuerAnspruchNachMonaten Then
                ' Only month and day are used later, through NeuerAnspruch(Year), so the date
                ' is kept with its own year; a 29 February stays valid that way.
                prv_NeuerAnspruch = NeuerAnspruchNachMonaten_Start
            Else
                prv_NeuerAnspruch = prv_Eintritt
            End If

            prv_MonthsAliquot = DirectCast(row.Item(14), Integer)
            prv_ATStart = Convert.ToDateTime(row.Item(15)).Date

            'CalcStart nicht vor den ersten Turnus
            If CalcStart < ATStart Then prv_CalcStart = ATStart

            prv_ATStartWS = CDec(row.Item(16))

            ' These checks run after CalcStart has been clamped to ATStart. Only the
            ' start-after-end case also shows a dialog during automatic calculation.
            If CalcStart > Now.Date Then

                Warnings.Add($"Warnung bei Urlaubsberechnung: Startdatum größer als Heute. ({CalcStart.ToShortDateString} > {Now.ToShortDateString})")
                Exit Sub

            ElseIf CalcStart > CalcEnd Then

                Warnings.Add($"Warnung bei Urlaubsberechnung: Startdatum größer als Enddatum. ({CalcStart.ToShortDateString} > {CalcEnd.ToShortDateString})")
                If IsAutoCalc Then Information(prv_Warnings.Last, Base.MessageImage.Warning)

                Exit Sub
            End If

            If ATStart < Eintritt Then

                Dim msg = String.Format("Der erste Turnus des Mitarbeiters darf und kann nicht VOR seinem Eintritt beginnen.{0}Bitte korrigieren Sie Ihren Fehler, bevor die Urlaubsberechnung gestartet werden kann.{0}{0}Eintritt: {1}        Erster Turnus: {2}{0}{0}Urlaubsberechnung abgebrochen.",
                                        NewLine, Eintritt.ToShortDateString, ATStart.ToShortDateString)

                Warnings.Add(msg)
                If IsAutoCalc Then Information(msg, Base.MessageImage.Warning)

                Exit Sub
            End If

            ' Settings load only here, because CompanyID is 0 until the personal row has been
            ' read. CalcStart may move to its Vac2 anniversary inside this call, after the date
            ' checks above have run on the unmoved value.
            LoadSettingsOnlyOnce()

            ' CalcYear ist dann im ersten Durchgang immer ein Jahr zurück
            Dim CalcYear As Integer = CalcStart.Year
            ' CalcStartJV is the anniversary in CalcStart's year, stepped back one year if it lies
            ' after CalcStart. Example: anniversary 1 July and CalcStart 01.02.2020 give
            ' 01.07.2019.
            Dim CalcStartJV As Date = NeuerAnspruch(CalcYear)

            'CalcStartJV wird IMMER als Josefstag, der das Neue Jahr beendet, gesehen
            If CalcStartJV > CalcStart Then CalcStartJV = CalcStartJV.AddYears(-1)

            'Bei Verwendung von Vac1 und Vac2, wird die Berechnung ab Vac2StartDate, welches sich pro Datum sich ändert, verwendet.
            If IsVac2StartDate = True Then CalcStartJV = GetVac2StartDate(CalcStartJV)

            Dim CalcEndJV As Date = CalcStartJV.AddYears(1).AddDays(-1)
            ' AddYears clamps 29 February to 28 February. Without the extra day, a year starting
            ' 29.02.2020 would end 27.02.2021 instead of 28.02.2021.
            If CalcStartJV.IsSchalttag Then CalcEndJV = CalcEndJV.AddDays(1)

            Dim CalcStartTI = DateTimeExtensions.Max(CalcStartJV, Eintritt)

            ' Datum des letzten Urlaubsjahres
            Dim CalcEndTI As Date = CalcEndJV

            ' Auto and NoTruncate extend the end in whole years until it reaches CalcEnd, and Auto
            ' then cuts it at Austritt. TruncCalcEnd ends exactly at CalcEnd. If Austritt lies
            ' before CalcStartTI, the loop below builds no year at all.
            Select Case TrunkEnd
                Case TrunkEndType.Auto, TrunkEndType.NoTruncate
                    While CalcEndTI < CalcEnd
                        CalcEndTI = CalcEndTI.AddYears(1) 'Wenn Turnusdaten in DB fehlen, dann verlängern um 1 Jahr
                    End While

                    If TrunkEnd = TrunkEndType.Auto Then
                        CalcEndTI = DateTimeExtensions.Min(Austritt, CalcEndTI)
                    End If

                Case TrunkEndType.TruncCalcEnd : CalcEndTI = CalcEnd
            End Select

            ' Alle Vorgänge ab X.01.01 für alle Jahre laden
            ' alles in die Datatable dtseries laden
            If VerbrauchNachStichtag Then
                DTseries = GetVacAccountRows(UID, CalcEndTI)
            Else
                DTseries = GetVacAccountRows(UID, CalcEnd)
            End If

            prv_AccountLines = New List(Of AccountLine)
            prv_AccountLinesPreCalc = New List(Of AccountLine)

            For Each accRow As DataRow In DTseries.Rows
                Dim AccountLine As New AccountLine(DirectCast(accRow.Item(0), AccountRowType), DirectCast(accRow.Item(1), Date), CDec(accRow.Item(2)), DirectCast(accRow.Item(3), Chronos.Absences.AbwKommentarId), accRow.Item(4).ToString)

                'Gibt es jemals wieder einen Übertrag-Wert, muss er hier zugewiesen werden.
                Select Case AccountLine.AbwKommentarID
                    ' Transfer rows only set the values below and never enter AccountLines. If
                    ' several exist, the last row returned wins.
                    Case Chronos.Absences.AbwKommentarId.Uebertrag : prv_Uebertrag = AccountLine.Value
                    Case Chronos.Absences.AbwKommentarId.Uebertrag_Anpass : prv_Uebertrag_Korr = AccountLine.Value

                    ' Other comment IDs are left out of AccountLines, but they can still reach the
                    ' pre-calculation list below.
                    Case Chronos.Absences.AbwKommentarId.None,
                         Chronos.Absences.AbwKommentarId.manuelle_Korr,
                         Chronos.Absences.AbwKommentarId.Turnusdifferenz

                        If AccountLine.Date >= CalcStartJV Then prv_AccountLines.Add(AccountLine)

                End Select

                ' This applies to every booking type, including transfer rows, so everything dated
                ' before the first vacation year ends up in the closed sum that is passed to the
                ' first VacYear.
                If AccountLine.Date < CalcStartJV Then prv_AccountLinesPreCalc.Add(AccountLine)
            Next accRow

            ' Alle Mutterschul- und Umwidmungs-Series in die Datatable DTMLseries laden
            DTseries = GetVacMaternityLeaveList(UID, CalcStartTI)

            prv_MaternityLeaveItems = New List(Of MaternityLeaveItem)

            For Each mlRow As DataRow In DTseries.Rows
                prv_MaternityLeaveItems _
                   .Add(New MaternityLeaveItem(Convert.ToDateTime(mlRow.Item(0)), Convert.ToDateTime(mlRow.Item(1))))
            Next mlRow

            ' Alle Turnusse in die Datatable DTseries laden
            DTseries = GetVacTurnusList(UID, CalcStartTI)

            prv_TurnusItems = New List(Of TurnusItem)

            For Each turnusRow As DataRow In DTseries.Rows
                Dim ItemBegin = Convert.ToDateTime(turnusRow.Item(0))

                ' The first turnus is stretched back to the start of the first vacation year, so
                ' the days before ATStart are covered by a turnus.
                If ItemBegin = ATStart AndAlso CalcStartTI < ATStart Then
                    ItemBegin = CalcStartTI
                End If

                ' Without consumption by Stichtag, turnus entries beginning after CalcEnd are
                ' dropped.
                If VerbrauchNachStichtag OrElse ItemBegin <= CalcEnd Then
                    prv_TurnusItems _
                   .Add(New TurnusItem(ItemBegin, Convert.ToDateTime(turnusRow.Item(1)), CDec(turnusRow.Item(2)),
                                       GetRange(prv_AccountLines,
                                                ItemBegin, Convert.ToDateTime(turnusRow.Item(1)))))
                End If
            Next turnusRow

#Region "Berechnung starten"


            ' Abrechnungsjahre nach einander durchlaufen 

            ' Neue Liste für die Urlaubsjahre
            prv_VacYears = New List(Of VacYear)

            ' Summe von bereits abgeschlossenem Resturlaub, wird für die nachfolgenden Jahre mitübergeben
            Dim VacClosedSum As Decimal = SumValues(prv_AccountLinesPreCalc)

            While CalcStartTI <= CalcEndTI

                Dim TrunkFlags As TrunkYear = TrunkYear.No
                Dim Start As Date

                ' The first year starts at ATStart. StartUnknown marks a vacation year that began
                ' before the first turnus.
                If CalcStartTI <= ATStart Then
                    Start = ATStart
                    TrunkFlags = TrunkFlags Or TrunkYear.Start

                    If CalcStartTI < ATStart Then TrunkFlags = TrunkFlags Or TrunkYear.StartUnknown
                Else
                    Start = CalcStartTI
                End If

                Dim Ende As Date
                ' Apart from NoTruncate, the year is cut at CalcEndTI and flagged as
                ' end-truncated.
                If TrunkEnd <> TrunkEndType.NoTruncate AndAlso CalcEndJV > CalcEndTI Then
                    Ende = CalcEndTI
                    TrunkFlags = TrunkFlags Or TrunkYear.End
                Else
                    Ende = CalcEndJV
                End If

                Dim SurplusDaysBefore As Integer
                ' Surplus days are counted only when the anniversary lies before Eintritt.
                ' Example: CalcStartJV 01.07.2019 and Start 15.09.2019 give 76 days.
                If CalcStartJV < Eintritt Then
                    SurplusDaysBefore = CInt(DateDiff(DateInterval.Day, CalcStartJV, Start))
                Else
                    SurplusDaysBefore = 0
                End If

                Dim SurplusDaysAfter As Integer
                ' Example: Ende 31.03.2020 (Austritt) and CalcEndJV 30.06.2020 give 91 surplus
                ' days.
                If CalcEndJV > Ende Then
                    SurplusDaysAfter = CInt(DateDiff(DateInterval.Day, Ende, CalcEndJV))
                Else
                    SurplusDaysAfter = 0
                End If

                Dim year As New VacYear(Me, CalcStartTI, CalcEndJV, Start, Ende, TrunkFlags, TurnusItems, MaternityLeaveItems, AccountLines, VacClosedSum, SurplusDaysBefore, SurplusDaysAfter)

                VacYears.Add(year)
                ' The closed value plus overflow of this year becomes the carried sum for the next
                ' VacYear, so the years must be built strictly in ascending order.
                VacClosedSum = year.VacOverflowClosed + year.VacValueClosed

                ' für die nächste Runde
                If CalcStartTI = Eintritt Then
                    CalcStartTI = CalcStartJV.AddYears(1)
                Else
                    CalcStartTI = CalcStartTI.AddYears(1)
                End If

                CalcStartJV = CalcStartJV.AddYears(1)
                CalcEndJV = CalcEndJV.AddYears(1)
            End While

#End Region

        Else
            Base.Zensavan.WriteLine("Cancelled: No turnus found.")
        End If


        SW.Stop()

        Base.Zensavan.RemoveTabPrefix()
        Base.Zensavan.WriteLine("    Vac calculation took " & SW.ElapsedSeconds(3) & " sec.")
    End Sub

    ''' <summary>
    ''' Speichert alle Urlaubswerte, welche in diesem Objekt berechent wurden, in die Datenbank.
    ''' </summary>
    ''' <returns>Rückgabewert gibt an ob alle Werte erfolgreich in die Datenbank gespeichert wurden.</returns>
    Public Function SaveWithQuestion() As Boolean
        ' The default button is No, so confirming by Enter does not save.
        If Question("Ausgewählte Urlaubszeiträume speichern?",
                    "Es werden alle bereits in Zeitraum " & CalcStart.ToShortDateString & " bis " & CalcEnd.ToShortDateString & " kalkulierten Werte aktualisiert.",
                    Base.MessageButtons.YesNo, Base.MessageDefaultButton.Button2, Base.MessageImage.Question) = DialogResult.No Then

            Return False

        Else
            If Save() Then

                Information("Urlaubszeiträume erfolgreich gespeichert!")
                Return True

            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Speichert alle Urlaubswerte, welche in diesem Objekt berechent wurden, in die Datenbank.
    ''' </summary>
    ''' <returns>Rückgabewert gibt an ob alle Werte erfolgreich in die Datenbank gespeichert wurden.</returns>
    Public Function Save() As Boolean
        If VacYears Is Nothing Then Return False

        For Each year As VacYear In VacYears
            ' Only years that have already begun are saved. Saving stops at the first failing
            ' year, and the years saved before it stay saved.
            If year.Begin_UJ <= Now.Date Then
                If Not year.Save() Then
                    Return False
                End If
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Speichert das erste Urlaubsjahr dieses Objekts in die Datenbank.
    ''' </summary>
    ''' <returns>Rückgabewert gibt an ob das Urlaubesjahr erfolgreich gespeichert wurde.</returns>
    Public Function SaveFirstYear() As Boolean
        If VacYears IsNot Nothing AndAlso VacYears.FirstOrDefault IsNot Nothing Then
            Return VacYears.First.SaveWithQuestion()
        End If
        Return False
    End Function

    ''' <summary>
    ''' Speichert das letzte Urlaubsjahr dieses Objekts in die Datenbank.
    ''' </summary>
    ''' <returns>Rückgabewert gibt an ob das Urlaubesjahr erfolgreich gespeichert wurde.</returns>
    Public Function SaveLastYear() As Boolean
        If VacYears IsNot Nothing AndAlso VacYears.LastOrDefault IsNot Nothing Then
            Return VacYears.Last.SaveWithQuestion()
        End If
        Return False
    End Function

    ''' <summary>
    ''' Moves the date forward in whole years to the last anniversary that is not after
    ''' Vac2StartDate. Example: input 01.07.2020 with Vac2StartDate 01.01.2022 gives 01.07.2021. An
    ''' input on or after Vac2StartDate is returned unchanged.
    ''' </summary>
    Private Function GetVac2StartDate(VacCalcStart As Date) As Date
        Dim v2start As Date = VacCalcStart

        'v2start muss immer um eins größer als vacStart sein (z.B. Vac1startDate="01.01.22" - Vac2start="01.01.23" - 01.01.20)
        If Vac2StartDate > v2start Then
            'Bis das Datum größer ist als das von Vac2StartDate gegebene werden jedes Jahr um ein Jahr erhöht.
            While True
                v2start = v2start.AddYears(1)

                If Vac2StartDate < v2start Then
                    v2start = v2start.AddYears(-1)
                    Exit While
                End If
            End While

            VacCalcStart = v2start
        End If

        Return VacCalcStart
    End Function

    ''' <summary>
    ''' Rufft das aktuelle Urlaubsjahr aus dem Verlauf ab. Bei leerist NULL.
    ''' </summary>
    ''' <returns>Gibt aktuelles Jahr als Objekt aus. NULL bei leer.</returns>
    Public Function CurrentVacYear() As VacYear
        If HasVacYears() Then
            For Each year As VacYear In VacYears
                ' Returns the first year containing today. This is Nothing when today lies outside
                ' every calculated year.
                If Now.Date.Between(year.Begin_UJ, year.End_UJ) Then
                    Return year
                End If
            Next
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Gibt den aktuellen Urlaubsanspruch des Mitarbeiters aus. 
    ''' </summary>
    ''' <returns>Gibt Aktuellen Anspruch aus.</returns>
    Public Function CurrentVacValue() As Double
        Dim cyear As VacYear = CurrentVacYear()

        If cyear IsNot Nothing Then

            ' A closed year reports its closed value plus overflow. An open year reports the last
            ' turnus, or its last starting maternity item if that turnus contains maternity leave
            ' days.
            If cyear.IsClosed Then
                Return CDbl(cyear.VacValueClosed + cyear.VacOverflowClosed)
            ElseIf cyear.TurnusItems IsNot Nothing AndAlso cyear.TurnusItems.Count > 0 Then
                Dim lastturnus As TurnusItem = cyear.TurnusItems.Last
                If lastturnus.MaternityLeaveDays > 0 AndAlso lastturnus.GetStartingMaternityItems.Count > 0 Then
                    Return CDbl(lastturnus.GetStartingMaternityItems().Last.VacValue + lastturnus.VacOverflowClosed)
                Else
                    Return CDbl(lastturnus.VacValueClosed + lastturnus.VacOverflowClosed)
                End If
            End If
        End If

        ' Zero is also returned when there is no current year or no turnus, so it cannot be told
        ' apart from a real entitlement of zero.
        Return 0
    End Function

    ''' <summary>
    ''' Gibt abhängig vom Erfolg/Misserfolg der Kalkulation einen Boolean zurück. 
    ''' </summary>
    Public Function HasVacYears() As Boolean
        Return VacYears IsNot Nothing AndAlso VacYears.Count > 0
    End Function

    Public Function SetLastAutoCalcDate() As Boolean
        ' Records today's date as the last automatic calculation for this user.
        Return SetUserFlag_Date(prv_UID, UserFlags.VacCalced, Now.Date)
    End Function
    ''' <summary>
    ''' Gibt eine Datatable mit allen UrlaubsWerten zurück.
    ''' </summary>
    Public Function ToDatatable() As Data.DataTable

        ' The warning dialog appears on every call.
        Information("Die Funktion VacUserInfo.ToDatatable ist veraltet. Die gegebenen Informationen sind mit Vorsicht zu genießen!", Base.MessageImage.Warning)

        Dim DT = New Data.DataTable

        DT.Columns.Add("VacYear", GetType(String))
        DT.Columns.Add("BeginUJ", GetType(Date))
        DT.Columns.Add("EndUJ", GetType(Date))
        DT.Columns.Add("TrunkY", GetType(String))
        DT.Columns.Add("Begin", GetType(Date))
        DT.Columns.Add("End", GetType(Date))
        DT.Columns.Add("BeginT", GetType(Date))
        DT.Columns.Add("EndT", GetType(Date))
        DT.Columns.Add("MaternityLDaysY", GetType(Integer))
        DT.Columns.Add("MaternityLDaysT", GetType(Integer))
        DT.Columns.Add("MaternityLDays", GetType(Integer))
        DT.Columns.Add("MaternityLDaysOffset", GetType(Decimal))
        DT.Columns.Add("DaysT", GetType(Integer))
        DT.Columns.Add("WsT", GetType(Decimal))
        DT.Columns.Add("WsOffsetT", GetType(Decimal))
        DT.Columns.Add("VacValue", GetType(Decimal))
        DT.Columns.Add("ConsumT", GetType(Decimal))
        DT.Columns.Add("Uebertrag", GetType(Decimal))
        DT.Columns.Add("Uebertrag_Korr", GetType(Decimal))

        ' Requires a completed calculation, because VacYears is Nothing when ReloadData exited
        ' early on the first run.
        For Each Year As VacYear In VacYears
            For Each Turnus As TurnusItem In Year.TurnusItems
                ' Values are added by position, so their order must match the columns defined
                ' above. A year spanning two calendar years is labelled like "2019/2020".
                DT.Rows.Add(If(Year.Begin_UJ.Year < Year.End_UJ.Year,
                               Year.Begin_UJ.Year & "/" & Year.End_UJ.Year,
                               Year.Begin_UJ.Year.ToString),
                            Year.Begin_UJ, Year.End_UJ,
                            Year.TrunkYearType.GetEnumDescription,
                            Year.Begin, Year.End,
                            Turnus.Begin, Turnus.End,
                            Year.MaternityLeaveDays,
                            Turnus.MaternityLeaveDays,
                            0, 0,
                            Turnus.DurationDays,
                            Turnus.WeeklyHours,
                            Turnus.VacOffset,
                            Turnus.VacValue,
                            Turnus.VacConsumption,
                            Uebertrag, Uebertrag_Korr)

                For Each MaternityItem In Turnus.GetStartingMaternityItems()
                    DT.Rows.Add(If(Year.Begin_UJ.Year < Year.End_UJ.Year,
                                   Year.Begin_UJ.Year & "/" & Year.End_UJ.Year,
                                   Year.Begin_UJ.Year.ToString),
                                Year.Begin_UJ, Year.End_UJ,
                                "MaternityLeave",
                                Year.Begin, Year.End,
                                MaternityItem.Begin,
                                MaternityItem.End,
                                Year.MaternityLeaveDays,
                                0,
                                MaternityItem.DurationDays,
                                MaternityItem.VacOffset,
                                0,
                                Turnus.WeeklyHours,
                                0,
                                MaternityItem.VacValue, 0,
                            Uebertrag, Uebertrag_Korr)
                Next
            Next

            ' Closed years get an extra summary row with no turnus dates.
            If Year.IsClosed Then
                DT.Rows.Add(If(Year.Begin_UJ.Year < Year.End_UJ.Year,
                               Year.Begin_UJ.Year & "/" & Year.End_UJ.Year,
                               Year.Begin_UJ.Year.ToString),
                            Year.Begin_UJ, Year.End_UJ,
                            Year.TrunkYearType.GetEnumDescription,
                            Year.Begin, Year.End,
                            DBNull.Value, DBNull.Value,
                            Year.MaternityLeaveDays, 0,
                            0, 0, 0,
                            Year.AverageWeeklyHours,
                            Year.VacOffsetClosed,
                            Year.VacValueClosed,
                            0, Uebertrag, Uebertrag_Korr)
            End If
        Next Year

        Return DT
    End Function


    Public Sub PopWarnings()
        For Each strMsg In Warnings
            Dim R As DialogResult = Question("Warnung " & Warnings.IndexOf(strMsg) + 1 & " von " & Warnings.Count & ":",
                                             strMsg & Environment.NewLine & Environment.NewLine & "[Weiter] um nächste Meldung anzuzeigen.",
                                             Base.MessageButtons.AbortIgnore, Base.MessageDefaultButton.Button1, Base.MessageImage.Warning)

            ' A Cancel result stops showing the remaining warnings.
            If R = DialogResult.Cancel Then Exit For
        Next
    End Sub

End Class

End Namespace
