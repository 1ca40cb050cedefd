' Holds the limits and surcharge windows of one KV record for a company, and checks shifts and
' averaging periods against them. Reload fills dtData with the company's records through the query
' module. Setting KVID then copies the matching row's columns into private fields, which are all
' the checks read, so a table must be loaded before KVID is set. Every CheckForLZ overload reduces
' its input to one calendar day plus a weekday and ends in prv_CheckForLZ, which adds weighted
' surcharge hours to a KVResult through AddLZValue. CheckDR walks the weeks and days of a
' Durchrechnung and returns DRMessage entries for exceeded limits and short rest periods.
Imports Base.Extensions

Public Class KVItem
    Private Const MaxTimeTillPause As Double = 6 'Stunden
    Private Const MaxTimeOnDay As Double = 10 'Stunden
    Public Shared MaxTimeTillPause_Text As String = $"Beträgt die Gesamtdauer der Tagesarbeitszeit mehr als 6 Stunden, so ist die Arbeitszeit{Environment.NewLine}durch eine Ruhepause von mindestens einer halben Stunde zu unterbrechen."
    Public Shared MaxTimeOnDay_Text As String = "Die maximale Arbeitszeit von 10 Stunden wurde an diesem Tag überschritten."
    ''' <summary>
    ''' Strict comparison: exactly 6.0 hours returns False, while 6.25 returns True.
    ''' </summary>
    Public Shared Function IsMaxHourTillPause(Worktime As Double) As Boolean
        Return Worktime > MaxTimeTillPause
    End Function
    ''' <summary>
    ''' Strict comparison as above: 10.0 hours is still allowed, and anything above it returns True.
    ''' </summary>
    Public Shared Function IsMaxHourOnDay(Worktime As Double) As Boolean
        Return Worktime > MaxTimeOnDay
    End Function
    ''' <summary>
    ''' Loads the company's KV rows for the current user and binds them to the combo box with an
    ''' extra empty entry on top. It returns the same table, including that added row.
    ''' </summary>
    Public Shared Function FillCB(ByRef cb As ComboBox) As DataTable
        Dim ds = Query.KV.mdlQuery_KV.GetKVitems(CurrentUser.CompanyID)
        Dim rData As DataRow = ds.NewRow
        ' Column 0 is treated as the Id and column 2 as the display text, the same position Name
        ' reads. The blank row gets Id 0 so that SelectedValue 0 below can find it.
        rData.Item(0) = 0
        rData.Item(2) = ""
        ' Inserted at index 0 so the empty entry is listed first.
        ds.Rows.InsertAt(rData, 0)
        With cb
            .DisplayMember = Query.KV.mdlQuery_KV.enGetKVitems.Bezeichnung.ToString
            .ValueMember = Query.KV.mdlQuery_KV.enGetKVitems.Id.ToString
            .DataSource = ds
            ' Preselects the blank row, so a fresh combo box shows no KV until the user picks one.
            .SelectedValue = 0
        End With
        Return ds


    End Function

    ''' <summary>
    ''' Starts as CurrentUser.CompanyID and is set to the company ID whose data Reload loads.
    ''' </summary>
    Private prv_FirmaID As Integer = CurrentUser.CompanyID
    ReadOnly Property FirmaID As Integer
        Get
            Return prv_FirmaID
        End Get
    End Property

    ''' <summary>
    ''' Only Reload sets this to True; nothing in this class resets it.
    ''' </summary>
    Private prv_IsLoaded As Boolean = False
    ReadOnly Property IsLoaded As Boolean
        Get
            Return prv_IsLoaded
        End Get
    End Property

    Private prv_KVID As Integer = 0
    Public Property KVID As Integer
        Get
            Return prv_KVID
        End Get
        Set(value As Integer)
            ' The new id is stored before the table check, and every field below is then refilled
            ' from the row that matches it.
            prv_KVID = value
            ' This throws after the parameterless constructor unless Reload has been called first.
            If dtData Is Nothing Then
                Throw New NullReferenceException("Data for KVitem not loaded! (dtData Is Nothing)")
            End If
            ' Looks the id up in the loaded table. If no row has that id (for example 0), a
            ' detached NewRow is used instead; all its columns are DBNull, so every field below
            ' falls back to 0 or New DateTime.
            Dim rows = dtData.Select("ID=" & prv_KVID)
            If rows.Length > 0 Then
                rKV = rows(0)
            Else
                rKV = dtData.NewRow
            End If

            ' Columns are read by position. Only the time of day of these DateTime values matters
            ' later, because GetBeginn, GetEnde and the holiday checks combine it with the shift's
            ' own date.
            Me.NAZ_Beginn = If(IsDBNull(rKV(4)), New DateTime, rKV(4))
            Me.NAZ_Ende = If(IsDBNull(rKV(5)), New DateTime, rKV(5))
            Me.NAZ_Sa_Beginn = If(IsDBNull(rKV(6)), New DateTime, rKV(6))
            Me.NAZ_Sa_Ende = If(IsDBNull(rKV(7)), New DateTime, rKV(7))
            Me.prv_NAZ_2412_Ende = If(IsDBNull(rKV(8)), New DateTime, rKV(8))
            Me.prv_NAZ_3112_Ende = If(IsDBNull(rKV(9)), New DateTime, rKV(9))

            ' Numeric columns default to 0 when DBNull. For every limit field, 0 means "not
            ' configured", because CheckDR and prv_CheckForLZ skip a check whose limit or rate is
            ' not above 0.
            Me.NAZ_d = If(IsDBNull(rKV(10)), 0, rKV(10))
            Me.NAZ_w = If(IsDBNull(rKV(11)), 0, rKV(11))
            Me.DrUnit = If(IsDBNull(rKV(12)), 0, rKV(12))
            Me.DrInWeeks = If(IsDBNull(rKV(14)), 0, rKV(14))
            Me.DrInMonths = If(IsDBNull(rKV(13)), 0, rKV(13))

            Me.maxNAZ_d_DR = If(IsDBNull(rKV(15)), 0, rKV(15))
            Me.maxNAZ_w_DR = If(IsDBNull(rKV(16)), 0, rKV(16))
            Me.maxUebertragPos_DR = If(IsDBNull(rKV(17)), 0, rKV(17))
            Me.maxUebertragNeg_DR = If(IsDBNull(rKV(18)), 0, rKV(18))
            Me.HAZ_d = If(IsDBNull(rKV(19)), 0, rKV(19))
            Me.HAZ_w = If(IsDBNull(rKV(20)), 0, rKV(20))
            Me.maxHAZab_d_DR = If(IsDBNull(rKV(21)), 0, rKV(21))
            Me.maxHAZab_w_DR = If(IsDBNull(rKV(22)), 0, rKV(22))

            Me.HAZab_w = If(IsDBNull(rKV(23)), 0, rKV(23))
            Me.minPause_1hWV = If(IsDBNull(rKV(24)), 0, rKV(24))

            Me.UeZ = If(IsDBNull(rKV(25)), 0, rKV(25))
            Me.UeZ_20bis6_SoFT = If(IsDBNull(rKV(26)), 0, rKV(26))

            ' Surcharge windows: the morning (VM), afternoon (NM) and Saturday-afternoon windows
            ' each pair a begin and end time with a rate in the field of the same prefix.
            Me.LZ_VM_Beginn = If(IsDBNull(rKV(27)), New DateTime, rKV(27))
            Me.LZ_VM_Ende = If(IsDBNull(rKV(28)), New DateTime, rKV(28))
            Me.LZ_VM = If(IsDBNull(rKV(29)), 0, rKV(29))
            Me.LZ_NM_Beginn = If(IsDBNull(rKV(30)), New DateTime, rKV(30))
            Me.LZ_NM_Ende = If(IsDBNull(rKV(31)), New DateTime, rKV(31))
            Me.LZ_NM = If(IsDBNull(rKV(32)), 0, rKV(32))
            Me.LZ_20bis6_SoFT = If(IsDBNull(rKV(33)), 0, rKV(33))
            Me.LZ_8Dez = If(IsDBNull(rKV(34)), 0, rKV(34))
            Me.LZ_Sa_NM_Beginn = If(IsDBNull(rKV(35)), New DateTime, rKV(35))
            Me.LZ_Sa_NM_Ende = If(IsDBNull(rKV(36)), New DateTime, rKV(36))
            Me.LZ_Sa = If(IsDBNull(rKV(37)), 0, rKV(37))
            Me.LZ_4Sa_beforeChristmas = If(IsDBNull(rKV(38)), 0, rKV(38))
        End Set
    End Property

    ''' <summary>
    ''' The row last chosen through KVID. It is Nothing only before KVID has ever been set.
    ''' </summary>
    Private rKV As DataRow
    ReadOnly Property Name As String
        Get
            If Not rKV Is Nothing Then
                ' Column 2 holds the display name, the same column FillCB binds as DisplayMember.
                Return rKV(2)
            Else
                Return ""
            End If
        End Get
    End Property

    ReadOnly Property KVType As KVType
        Get
            If Not rKV Is Nothing Then
                ' Column 3 is cast to KVType. Without a row this returns Nothing, which for an
                ' enum is its zero value.
                Return rKV(3)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private NAZ_Beginn As DateTime
    Private NAZ_Ende As DateTime
    Private NAZ_Sa_Beginn As DateTime
    Private NAZ_Sa_Ende As DateTime
    Private prv_NAZ_2412_Ende As DateTime
    ReadOnly Property NAZ_2412_Ende As DateTime
        Get
            Return prv_NAZ_2412_Ende
        End Get
    End Property
    Private prv_NAZ_3112_Ende As DateTime
    ReadOnly Property NAZ_3112_Ende As DateTime
        Get
            Return prv_NAZ_3112_Ende
        End Get
    End Property


    ''' <summary>
    ''' The LZ_* rates double as multipliers and as bucket keys: AddLZValue only recognises 0.5,
    ''' 0.75 and 1.
    ''' </summary>
    Private NAZ_d As Double
    Private NAZ_w As Double
    Public DrUnit As DrUnit
    Public DrInWeeks As Integer
    Public DrInMonths As Integer
    Private maxNAZ_d_DR As Double
    Private maxNAZ_w_DR As Double
    Public maxUebertragPos_DR As Decimal
    Public maxUebertragNeg_DR As Decimal
    Private HAZ_d As Double
    Private HAZ_w As Double
    Private maxHAZab_d_DR As Double
    Private maxHAZab_w_DR As Double
    Private HAZab_w As Double
    Private minPause_1hWV As Double
    Private UeZ As Double
    Private UeZ_20bis6_SoFT As Double
    Private LZ_VM_Beginn As DateTime
    Private LZ_VM_Ende As DateTime
    Private LZ_VM As Double
    Private LZ_NM_Beginn As DateTime
    Private LZ_NM_Ende As DateTime
    Private LZ_NM As Double
    Private LZ_20bis6_SoFT As Double
    Private LZ_8Dez As Double
    Private LZ_Sa_NM_Beginn As DateTime
    Private LZ_Sa_NM_Ende As DateTime
    Private LZ_Sa As Double
    Private LZ_4Sa_beforeChristmas As Double

    ''' <summary>
    ''' Takes the later of the shift start and the KV start time on the shift's date. Example: a
    ''' shift starting 14:00 with KVBeginn 18:30 yields 18:30, while a shift starting 19:00 stays
    ''' 19:00.
    ''' </summary>
    Private Function GetBeginn(Beginn As Date, KVBeginn As DateTime) As DateTime
        If Beginn < Beginn.Date + KVBeginn.TimeOfDay Then
            Return Beginn.Date + KVBeginn.TimeOfDay
        Else
            Return Beginn
        End If
    End Function

    ''' <summary>
    ''' Takes the earlier of the shift end and the KV end time on the shift's date. Example: a shift
    ''' ending 19:30 with KVEnde 20:00 stays 19:30, while 21:00 becomes 20:00.
    ''' </summary>
    Private Function GetEnde(Ende As Date, KVEnde As DateTime) As DateTime
        If Ende > Ende.Date + KVEnde.TimeOfDay Then
            Return Ende.Date + KVEnde.TimeOfDay
        Else
            Return Ende
        End If
    End Function

    Public Sub New()
    End Sub
    ''' <summary>
    ''' A new instance is never loaded yet, so this always calls Reload before selecting the KV row.
    ''' The default KVID of 0 normally yields the blank row.
    ''' </summary>
    Public Sub New(intFirmaID As Int32, Optional KVID As Integer = 0)
        If Not Me.IsLoaded Then
            'Items noch nicht geladen
            Me.Reload(intFirmaID)
        End If
        Me.KVID = KVID

    End Sub
    ''' <summary>
    ''' All KV rows of prv_FirmaID. The KVID setter searches here, and it must not be Nothing when
    ''' KVID is assigned.
    ''' </summary>
    Public dtData As DataTable
    ''' <summary>
    ''' ladet die Items neu. Hier kann auch KVitems für andere Mandnats-(User-) Gruppen nachgeladen werden.
    ''' </summary>
    ''' <param name="intFirmaID"></param>
    Public Sub Reload(intFirmaID As Integer)
        'Check if reload neccessary
        If (Not prv_IsLoaded) OrElse (prv_IsLoaded AndAlso intFirmaID <> prv_FirmaID) Then
            'only load again if not already loaded or set to other intFirmaID
            dtData = Query.KV.mdlQuery_KV.GetKVitems(intFirmaID)
            ' Records which company the table belongs to, so a later Reload with the same id skips
            ' the query.
            prv_FirmaID = intFirmaID
        End If
        prv_IsLoaded = True
        ' The self-assignment reruns the KVID setter so that the fields are refilled from the
        ' freshly loaded table.
        Me.KVID = Me.KVID

    End Sub
    ''' <summary>
    ''' Trims a 24 or 31 December shift to the KV end time of that day. Example with an end time of
    ''' 12:00: a shift from 08:00 to 16:00 ends at 12:00. A shift starting at 13:00 has both Beginn
    ''' and Ende set to midnight, which leaves a zero-length span.
    ''' </summary>
    Public Sub CheckForChristmasOrNewYear(ByRef Beginn As DateTime, ByRef Ende As DateTime)
        If Beginn.Month = 12 AndAlso Beginn.Day = 24 Then
            Select Case Me.NAZ_2412_Ende.TimeOfDay
                Case Is <= Beginn.TimeOfDay
                    'KV Ende ist kleiner als Beginn der Arbeitszeit. => nachtschicht wird gearbeitet
                    Beginn = Beginn.Date
                    ' Both values collapse to midnight of their own date, so for a shift that
                    ' stays on one day no working time remains.
                    Ende = Ende.Date
                ' Only reached when the KV end lies after Beginn. Ende is cut only if it runs past
                ' the KV end; a shift already ending earlier is left unchanged.
                Case Is < Ende.TimeOfDay
                    'Dienst vor Weihnacht - arbeitszeit bis erst z.B. 12 Uhr oder wie angegeben.
                    'Pause könnte darüber hinaus gehen.
                    Ende = Ende.Date + Me.NAZ_2412_Ende.TimeOfDay
            End Select
        ElseIf Beginn.Month = 12 AndAlso Beginn.Day = 31 Then
            Select Case Me.NAZ_3112_Ende.TimeOfDay
                Case Is <= Beginn.TimeOfDay
                    'KV Ende ist kleiner als Beginn der Arbeitszeit. => nachtschicht wird gearbeitet
                    Beginn = Beginn.Date
                    Ende = Ende.Date
                ' Same rule as the 24 December branch, using the end time for 31 December.
                Case Is < Ende.TimeOfDay
                    'Dienst vor Neujahr - arbeitszeit bis erst z.B. 12 Uhr oder wie angegeben.
                    'Pause könnte darüber hinaus gehen.
                    Ende = Ende.Date + Me.NAZ_3112_Ende.TimeOfDay
            End Select
        End If
    End Sub
    Public Function CheckForLZ(Beginn As TimeSpan, Ende As TimeSpan, DayOfWeek As Base.WeekDayDE, MyJob As Job) As KVResult
        Dim dateBeginn As DateTime = New DateTime(2019, 10, 14, 0, 0, 0).AddDays(DayOfWeek - 1)
        Return Me.CheckForLZ(Beginn, Ende, DayOfWeek, MyJob.Bereitschaft, MyJob.Turnus1)
    End Function
    Public Function CheckForLZ(Beginn As TimeSpan, Ende As TimeSpan, DayOfWeek As Base.WeekDayDE, IsBereitschaft As Boolean, IsTurnus1 As Boolean) As KVResult
        ' The fixed date is a Monday, so a DayOfWeek value of 1 maps to that Monday and each
        ' further value to the following day. The time spans are then added to it, which gives
        ' DateTimes on that weekday.
        Dim dateBeginn As DateTime = New DateTime(2019, 10, 14, 0, 0, 0).AddDays(DayOfWeek - 1)
        Return Me.prv_CheckForLZ(dateBeginn + Beginn, dateBeginn + Ende, DayOfWeek, IsBereitschaft, IsTurnus1)
    End Function
    Public Function CheckForLZ(Beginn As DateTime, Ende As DateTime, MyJob As Job) As KVResult
        If MyJob Is Nothing Then
            Throw New NullReferenceException($"KVItem.CheckForLZ(): Argument '{NameOf(MyJob)}' ist Nothing")
        End If
        Return Me.CheckForLZ(Beginn, Ende, MyJob.Bereitschaft, MyJob.Turnus1)
    End Function
    Public Function CheckForLZ(Beginn As DateTime, Ende As DateTime, IsBereitschaft As Boolean, IsTurnus1 As Boolean) As KVResult
        Return Me.prv_CheckForLZ(Beginn, Ende, Beginn.ToDayOfWeek, IsBereitschaft, IsTurnus1)
    End Function
    ''' <summary>
    ''' Returns the hours of the shift (SZ) plus the surcharge hours, already multiplied by their
    ''' rate, in the LZ50, LZ75 and LZ100 buckets.
    ''' </summary>
    Private Function prv_CheckForLZ(Beginn As DateTime, Ende As DateTime, DayOfWeek As Base.WeekDayDE, IsBereitschaft As Boolean, IsTurnus1 As Boolean) As KVResult
        ' This check sits outside the Try, so the exception reaches the caller instead of the
        ' message box below.
        If Beginn.Date <> Ende.Date Then
            Throw New Exception("CheckForLZ: BEGINN UND ENDE DATUM MUSS AM SELBEN TAG SEIN.")
        End If
        Dim rValue As New KVResult(0, 0, 0, 0)
        Try
            Dim ZeitLZ As Double = 0
            Dim dat As DateTime = Beginn.Date
            Beginn = dat + Beginn.TimeOfDay
            Ende = dat + Ende.TimeOfDay
            ' Working hours from the whole minutes between the two times. Example: 08:00 to 14:30
            ' gives 390 / 60 = 6.5, and IsMoreThan6h is then True unless the shift is on-call
            ' (Bereitschaft).
            rValue.SZ = DateAndTime.DateDiff(DateInterval.Minute, Beginn, Ende) / 60

            rValue.IsMoreThan6h = Not IsBereitschaft AndAlso rValue.SZ > 6

            'LZ Prüfung starten
            If IsBereitschaft AndAlso IsTurnus1 Then
                ' On-call time in Turnus1 is credited half of the shift length at the 50 % rate
                ' and gets no other surcharge. Example: 6.5 h adds 3.25.
                rValue.LZ50 += rValue.SZ / 2 'Für 50 % LZ
            ElseIf (Not IsBereitschaft AndAlso Me.prv_KVID > 0) Then


                ' The branch is only reached for a shift that is not on-call and a KV id above 0,
                ' so the blank entry yields no surcharge. On 8 December the whole span is paid
                ' once, at the Sunday/holiday rate if it is a Sunday and that rate is higher,
                ' otherwise at the 8 December rate.
                If dat = DateSerial(dat.Year, 12, 8) Then '8. Dezember LZ-REGEL
                    'Bei der Einkaufsgemeinschaft wird am 8. Dezember nur Sonntag bezahlt, sonst der Besser wie KVB_LZ Regel
                    If DayOfWeek = Base.WeekDayDE.Sonntag AndAlso Me.LZ_20bis6_SoFT > Me.LZ_8Dez Then
                        ZeitLZ = DateAndTime.DateDiff(DateInterval.Minute, Beginn, Ende) / 60 * Me.LZ_20bis6_SoFT
                        AddLZValue(rValue, ZeitLZ, Me.LZ_20bis6_SoFT)
                    Else
                        ZeitLZ = DateAndTime.DateDiff(DateInterval.Minute, Beginn, Ende) / 60 * Me.LZ_8Dez
                        AddLZValue(rValue, ZeitLZ, Me.LZ_8Dez)
                    End If

                ElseIf dat > DateSerial(1900, 1, 1) AndAlso dat.GetFeiertag(False).Length > 0 Then 'LZ an Feiertag abarbeiten.
                    'Feiertag
                    If Me.LZ_20bis6_SoFT > 0 Then
                        ' On a holiday the whole span is paid at the Sunday/holiday rate, and the
                        ' later 20–6 block skips holidays to avoid paying twice. The 1900 guard
                        ' keeps the holiday lookup off the placeholder date.
                        ZeitLZ = DateAndTime.DateDiff(DateInterval.Minute, Beginn, Ende) / 60 * Me.LZ_20bis6_SoFT
                        AddLZValue(rValue, ZeitLZ, Me.LZ_20bis6_SoFT)
                    End If
                Else

                    Select Case DayOfWeek
                        Case Base.WeekDayDE.Montag To Base.WeekDayDE.Samstag
                            ' Local copies, so raising the rates for a pre-Christmas Saturday does
                            ' not change the stored fields.
                            Dim VM_LZ = LZ_VM
                            Dim NM_LZ = LZ_NM
                            Dim Sa_LZ = LZ_Sa
                            'Abfrage, ob Auszahlung von 4 SA vor Weihnachten. Wenn ja gilt Auszahlung mind wie Samstag.
                            If dat.IsWeihnachtsSamstag AndAlso Me.LZ_4Sa_beforeChristmas > 0 Then
                                ' On such a Saturday the afternoon and Saturday rates are raised
                                ' to at least the pre-Christmas Saturday rate. The morning rate is
                                ' kept.
                                If Me.LZ_4Sa_beforeChristmas > NM_LZ Then
                                    NM_LZ = Me.LZ_4Sa_beforeChristmas
                                End If
                                If Me.LZ_4Sa_beforeChristmas > Sa_LZ Then
                                    Sa_LZ = Me.LZ_4Sa_beforeChristmas
                                End If
                            End If

                            ' A window counts only if it has a rate and an end time later than New
                            ' Date(0). An empty column therefore disables the window.
                            If VM_LZ > 0 AndAlso Me.LZ_VM_Ende > New Date(0) Then
                                'VM
                                ZeitLZ = DateAndTime.DateDiff(DateInterval.Minute, GetBeginn(Beginn, LZ_VM_Beginn), GetEnde(Ende, LZ_VM_Ende)) / 60 * VM_LZ
                                AddLZValue(rValue, ZeitLZ, VM_LZ)
                            End If

                            'NM
                            If NM_LZ > 0 AndAlso Me.LZ_NM_Ende > New Date(0) Then
                                ' The overlap is clipped by GetBeginn and GetEnde; a negative
                                ' result is dropped in AddLZValue. Example: a window from 18:30 to
                                ' 20:00 at rate 0.5 and a shift from 14:00 to 19:30 give 60
                                ' minutes, which adds 0.5 to LZ50.
                                ZeitLZ = DateAndTime.DateDiff(DateInterval.Minute, GetBeginn(Beginn, Me.LZ_NM_Beginn), GetEnde(Ende, Me.LZ_NM_Ende)) / 60 * NM_LZ
                                AddLZValue(rValue, ZeitLZ, NM_LZ)
                            End If
                            'Samstag NM
                            If DayOfWeek = Base.WeekDayDE.Samstag Then
                                ' The Saturday-afternoon window is added on top of the VM and NM
                                ' windows.
                                If Sa_LZ > 0 AndAlso Me.LZ_Sa_NM_Ende > New Date(0) Then
                                    ZeitLZ = DateAndTime.DateDiff(DateInterval.Minute, GetBeginn(Beginn, Me.LZ_Sa_NM_Beginn), GetEnde(Ende, Me.LZ_Sa_NM_Ende)) / 60 * Sa_LZ
                                    AddLZValue(rValue, ZeitLZ, Sa_LZ)
                                End If
                            End If
                        Case Base.WeekDayDE.Sonntag
                            'Wenn SoFt 0 ist, dann gibt es keinen besseren, also auch nichtzahlung!
                            If Me.LZ_20bis6_SoFT > 0 Then
                                ' On Sunday the whole span is paid at the Sunday/holiday rate.
                                ' With a rate of 0 nothing is paid.
                                ZeitLZ = DateAndTime.DateDiff(DateInterval.Minute, Beginn, Ende) / 60 * Me.LZ_20bis6_SoFT
                                AddLZValue(rValue, ZeitLZ, Me.LZ_20bis6_SoFT)
                            End If

                    End Select

                    '20----6
                    Select Case DayOfWeek
                        ' Sunday is left out here because its whole span was already paid above.
                        Case Base.WeekDayDE.Sonntag
                        Case Else
                            If LZ_20bis6_SoFT > 0 Then
                                ' Holidays and 8 December were paid for the whole span above, so
                                ' they are skipped here. The placeholder date 1/1/1900 is never
                                ' treated as a holiday.
                                If dat = #1/1/1900# OrElse dat.GetFeiertag(False).Length = 0 Then 'Feiertag wurde oben berechnet
                                    If dat <> DateSerial(dat.Year, 12, 8) Then 'wurde eigentlich weiter oben abgehandelt, hinsichtlich bessere LZ-Regel
                                        'bis 6 Uhr dieses Tages
                                        ZeitLZ = DateAndTime.DateDiff(DateInterval.Minute, GetBeginn(Beginn, Beginn.Date), GetEnde(Ende, Ende.Date.AddHours(6))) / 60 * Me.LZ_20bis6_SoFT
                                        AddLZValue(rValue, ZeitLZ, Me.LZ_20bis6_SoFT)

                                        'ab 20 Uhr dieses Tages
                                        ZeitLZ = DateAndTime.DateDiff(DateInterval.Minute, GetBeginn(Beginn, Beginn.Date.AddHours(20)), GetEnde(Ende, Ende.Date.AddDays(1).AddSeconds(-1))) / 60 * Me.LZ_20bis6_SoFT
                                        AddLZValue(rValue, ZeitLZ, Me.LZ_20bis6_SoFT)
                                    End If
                                End If
                            End If
                    End Select
                End If

            End If
        Catch ex As Exception
            ' Any failure inside the Try is reported to the user, and the partly filled result is
            ' still returned.
            Base.ShowMessage.ShowMessage.Exception(ex, "Lagezuschläge konnten nicht ermittelt werden. (Function prv_CheckForLZ)")
        End Try
        Return rValue
    End Function
    ''' <summary>
    ''' Adds a positive weighted value to the bucket whose rate equals LZType exactly. Zero and
    ''' negative values, which come from windows the shift does not overlap, are dropped, and so are
    ''' rates other than 0.5, 0.75 and 1.
    ''' </summary>
    Private Sub AddLZValue(rResult As KVResult, Value As Double, LZType As Double)
        If Value > 0 Then
            Select Case LZType
                Case 0.5
                    rResult.LZ50 += Value
                Case 0.75
                    rResult.LZ75 += Value
                Case 1
                    rResult.LZ100 += Value
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Produces Information messages for normal-time overruns and Warning messages for
    ''' maximum-time, on-call and rest-period breaches. Days and weeks before the current Turnus
    ''' start are ignored.
    ''' </summary>
    Public Function CheckDR(dr As Durchrechnung) As List(Of DRMessage)

        Dim rValue As New List(Of DRMessage)

        'Prüfung ob NAZ/Woche eingehalten
        If (Me.DrUnit = DrUnit.Week AndAlso Me.DrInWeeks > 0) OrElse (Me.DrUnit = DrUnit.Month AndAlso Me.DrInMonths > 0) Then
            Dim DrWeekAvg = dr.AverageWeeklyHours
            If Me.NAZ_w > 0 AndAlso Me.NAZ_w < DrWeekAvg Then
                rValue.Add(New DRMessage($"Durchschnittliche Normalarbeitszeit pro Woche hat mit {DrWeekAvg}h die Obergrenze von {NAZ_w}h überschritten!", DRMessageType.Information))
            End If

            If KVType = Chronos.KVType.Pharmazeut Then
                Dim DrWeekAvgBD = dr.AverageWeeklyHoursInclBD
                ' Pharmazeut records are also checked against the weekly maximum including on-call
                ' time (Arbeitsbereitschaft), averaged over the period.
                If Me.HAZab_w > 0 AndAlso Me.HAZab_w < DrWeekAvgBD Then
                    rValue.Add(New DRMessage($"Durchschnittliche Höchstarbeitszeit (inkl. Arbeitsbereitschaft) pro Woche hat mit {DrWeekAvgBD}h die Obergrenze von {HAZab_w}h überschritten!", DRMessageType.Warning))
                End If
            End If
        End If


        'Prüfung ob NAZ/Tag eingehalten
        Dim rNacht As DRDay = Nothing '(NachtDienst)
        ' Together these hold a pending rest-period end that was computed from a night duty plus
        ' the following day's work. They are reported and cleared once a day matches it.
        Dim DateOfEndeNacht As New DateTime
        Dim DateOfBeginnTag As New DateTime

        For Each rDRWeek As DRWeek In dr.DrWeeks
            If rDRWeek.End < dr.CurrTurnus.Begin Then Continue For
            For Each rDRDay In rDRWeek.DRDays
                If rDRDay.Date < dr.CurrTurnus.Begin Then Continue For
                ' Per day at most one of the two messages is added: the daily maximum is checked
                ' first, and the normal-time limit only when the maximum is not exceeded.
                If Me.HAZ_d > 0 AndAlso Me.HAZ_d < rDRDay.TimeSum Then
                    rValue.Add(New DRMessage(rDRDay.Date, $"Höchstarbeitszeit pro Tag hat mit {rDRDay.TimeSum.ToString("F2")}h die Obergrenze von {Me.HAZ_d.ToString("F2")}h überschritten!", DRMessageType.Warning))
                Else
                    If maxNAZ_d_DR > 0 AndAlso Me.maxNAZ_d_DR < rDRDay.TimeSum Then
                        rValue.Add(New DRMessage(rDRDay.Date, $"Normalarbeitszeit pro Tag hat mit {rDRDay.TimeSum.ToString("F2")}h die Obergrenze von {Me.maxNAZ_d_DR.ToString("F2")}h überschritten!", DRMessageType.Information))
                    End If
                End If


                If KVType = Chronos.KVType.Pharmazeut Then
                    If Me.maxHAZab_d_DR > 0 Then
                        If Me.maxHAZab_d_DR < rDRDay.TotalSum Then
                            rValue.Add(New DRMessage(rDRDay.Date, $"Höchstarbeitszeit (inkl. Arbeitsbereitschaft) pro Tag hat mit {rDRDay.TotalSum.ToString("F2")}h die Obergrenze von {Me.maxHAZab_d_DR.ToString("F2")}h überschritten!", DRMessageType.Warning))
                        End If
                        ' rNacht is the previously visited day, and it carries over from one week
                        ' to the next. If that day was a night duty, tMax is the part of the
                        ' extended daily maximum it has not used. Example: a maximum of 25 h and a
                        ' 19 h night leave 6 h.
                        If Not rNacht Is Nothing AndAlso rNacht.IsND Then
                            'nachtSchichten: 
                            'Immer pro nachtschicht nur 1 Tag = Pro ND ein Tag = Meldung stimmt hier dann auch immer.
                            Dim tMax As New Decimal(Me.maxHAZab_d_DR - rNacht.TotalSum)
                            'Prüfen ob schondie Nacht über HAZab geht.
                            If tMax < 0 Then
                                ' The night alone already exceeds the extended daily maximum.
                                rValue.Add(New DRMessage(rNacht.Date,
                                       $"Verlängerter Dienst vom {rNacht.Date.ToString("dd.MM.yy")} überschreitet mit {rNacht.TotalSum.ToString("F2")}h das Maximum von {Me.maxHAZab_d_DR.ToString("f2")}h!",
                                       DRMessageType.Warning))
                            ElseIf rNacht.Date.AddDays(1) = rDRDay.Date Then
                                'Wenn am nächsten Tag gearbeitet wurde, stellt sich die Frage der Ruhezeiten
                                'Ruhezeit nicht eingehalten
                                Dim tRuhezeit As Double = GetRuhezeit(rNacht.TotalSum)

                                'Wann sollte der nächste Dienst beginnen
                                If (rDRDay.Begin - rNacht.End).TotalHours >= tRuhezeit Then
                                    'alles gut
                                Else
                                    'Noch genug Stunden für einen nächsten Dienst übrig?
                                    If tMax - rDRDay.TotalSum < 0 Then
                                        ' Rest was too short and today's hours exceed what the
                                        ' night left. Two messages are added: one reports the
                                        ' combined total, and one states how many hours would
                                        ' still have been allowed today.
                                        rValue.Add(New DRMessage(rNacht.Date,
                                               $"Verlängerter Dienst vom {rNacht.Date.ToString("dd.MM.yy")} überschreitet mit {(rNacht.TotalSum + rDRDay.TotalSum).ToString("F2")}h das Maximum von {Me.maxHAZab_d_DR.ToString("f2")}h!",
                                               DRMessageType.Warning))
                                        rValue.Add(New DRMessage(rNacht.Date,
                                        $"Alternativ darf am {rDRDay.Date.ToString("dd.MM.yy")} noch {tMax.ToString("F2")}h gearbeitet werden!",
                                               DRMessageType.Warning))
                                    Else
                                        'Vorher am tag endet die ruhezeit
                                        DateOfEndeNacht = rNacht.Date
                                        ' The work still fits within the maximum, so the required
                                        ' rest is recomputed from night plus day and counted from
                                        ' today's end. The check below reports it if it falls on
                                        ' this same date.
                                        DateOfBeginnTag = rDRDay.End.AddHours(GetRuhezeit(rNacht.TotalSum + rDRDay.TotalSum))
                                    End If
                                End If
                            End If
                        End If

                        ' Example: night 10 h plus day 2 h is 12 h, which needs 11 h of rest. If
                        ' the day ends at 09:00, rest lasts until 20:00 on the same date, so a
                        ' message is added with the hours counted from the night's end.
                        If DateOfBeginnTag.Date = rDRDay.Date AndAlso DateOfBeginnTag > rDRDay.Begin Then
                            rValue.Add(New DRMessage(DateOfEndeNacht.Date,
                                   $"Verlängerter Dienst vom {DateOfEndeNacht.ToString("dd.MM.yy")} benötigt {(DateOfBeginnTag - rNacht.End).TotalHours.ToString("F2")}h Ruhezeit bis {DateOfBeginnTag.ToString("dd.MM.yy HH:mm")}!",
                                   DRMessageType.Warning))
                            DateOfEndeNacht = New DateTime
                            DateOfBeginnTag = New DateTime
                        End If
                    End If

                    ' Remembers this day as the possible night duty for the next day's comparison.
                    ' This only happens for Pharmazeut records.
                    rNacht = rDRDay
                    'check ob nacht dienst und vorgabe Überschritten, dann weitere berechnung
                    'addiert zum vorhergehenden Tag,...
                    'somit immer die Summe der Nacht inkl der weiteren arbeit laufend prüfen. (bis 8 Uhr)
                End If


            Next
            ' The weekly totals use the same either/or order as the daily check: the maximum
            ' first, then the normal-time limit.
            If Me.HAZ_w > 0 AndAlso Me.HAZ_w < rDRWeek.TimeSum Then
                rValue.Add(New DRMessage(rDRWeek.End, $"KW {rDRWeek.WeekNumber}: Höchstarbeitszeit pro Woche hat mit {rDRWeek.TimeSum.ToString("F2")}h die Obergrenze von {Me.HAZ_w.ToString("F2")}h überschritten!", DRMessageType.Warning))
            Else
                If maxNAZ_w_DR > 0 AndAlso Me.maxNAZ_w_DR < rDRWeek.TimeSum Then
                    rValue.Add(New DRMessage(rDRWeek.End, $"KW {rDRWeek.WeekNumber}: Normalarbeitszeit pro Woche hat mit {rDRWeek.TimeSum.ToString("F2")}h die Obergrenze von {Me.maxNAZ_w_DR.ToString("F2")}h überschritten!", DRMessageType.Information))
                End If
            End If
            If KVType = Chronos.KVType.Pharmazeut Then
                If maxHAZab_w_DR > 0 AndAlso Me.maxHAZab_w_DR < (rDRWeek.TotalSum) Then
                    rValue.Add(New DRMessage(rDRWeek.End, $"KW {rDRWeek.WeekNumber}: Höchstarbeitszeit (inkl. Arbeitsbereitschaft) pro Woche hat mit {rDRWeek.TotalSum.ToString("F2")}h die Obergrenze von {Me.maxHAZab_w_DR.ToString("F2")}h überschritten!", DRMessageType.Warning))
                End If
            End If
            ' The following week by number is passed to HasWeeklyRestTime, so the weekend rest can
            ' be checked across the week boundary.
            Dim nextWeek = dr.GetWeekByWeekNr(rDRWeek.WeekNumber + 1)
            If Not rDRWeek.HasWeeklyRestTime(nextWeek) Then
                rValue.Add(New DRMessage(rDRWeek.End, $"KW {rDRWeek.WeekNumber}: Wochenendruhezeit nicht eingehalten!", DRMessageType.Warning))
            End If
        Next
        Return rValue
    End Function

    ''' <summary>
    ''' Maps hours worked to the required rest in hours. Example: 0 or less gives 0, 10 gives 11, 20
    ''' gives 22, and 30.5 gives Floor(30.5) − 2 = 28.
    ''' </summary>
    Private Function GetRuhezeit(Zeit As Decimal) As Decimal
        Select Case Zeit
            Case Is <= 0
                Return 0
            Case Is <= 13
                Return 11
            Case Is <= 24
                Return 22
            Case Else
                Return Math.Floor(Zeit) - 2
        End Select
    End Function
End Class
