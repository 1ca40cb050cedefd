Imports Chronos.Query.DienstplanV3
Imports Base.Zensavan
Imports System.Collections.Generic
Imports System.Linq

Namespace TimePlanner.Data

''' <summary>
''' Loads all schedule data for one company and date range when constructed. Members are created on
''' demand from the UIDs found in the rows.
''' </summary>
Public Class Company
#Region "Properties"
    Private prv_CompanyID As Integer
    Public ReadOnly Property CompanyID() As Integer
        Get
            Return prv_CompanyID
        End Get
    End Property
    Private prv_StartDate As Date
    Public ReadOnly Property StartDate() As Date
        Get
            Return prv_StartDate
        End Get
    End Property

    Private prv_EndDate As Date
    Public ReadOnly Property EndDate() As Date
        Get
            Return prv_EndDate
        End Get
    End Property

    Private prv_Members As MemberCollection
    Public ReadOnly Property Members() As MemberCollection
        Get
            Return prv_Members
        End Get
    End Property

    Private prv_QueryLoadTime As Double
    Public ReadOnly Property QueryLoadTime() As Double
        Get
            Return prv_QueryLoadTime
        End Get
    End Property

    Private prv_ProcessingDataTime As Double
    Public ReadOnly Property ProcessingDataTime() As Double
        Get
            Return prv_ProcessingDataTime
        End Get
    End Property
#End Region

    Sub New(ByVal CompID As Integer, ByVal dStart As Date, ByVal dEnd As Date, ByVal ShowPlannedAbsences As Boolean)
        prv_CompanyID = CompID
        prv_StartDate = dStart
        prv_EndDate = dEnd
        prv_Members = New MemberCollection(Me)

#Region "Read data from database"
        ' Both timings are in seconds: ElapsedMilliseconds / 1000 is floating division, so 2350 ms
        ' gives 2.35.
        Dim sw As New StopWatch : sw.Start()
        ' Only these four queries count towards QueryLoadTime. The row processing below counts
        ' towards ProcessingDataTime.
        Dim dtTurnus As DataTable = mdlQuery_DienstplanV3.GetTurnus(CompanyID, StartDate, EndDate)
        ' ShowPlannedAbsences only affects the absence query.
        Dim dtAbsence As DataTable = mdlQuery_DienstplanV3.GetAbsence(CompanyID, StartDate, EndDate, ShowPlannedAbsences)
        Dim dtDevOnce As DataTable = mdlQuery_DienstplanV3.GetDevOnce(CompanyID, StartDate, EndDate)
        Dim dtDevRep As DataTable = mdlQuery_DienstplanV3.GetDevRep(CompanyID, StartDate, EndDate)
        sw.Stop() : prv_QueryLoadTime = sw.ElapsedMilliseconds / 1000
        sw.Reset() : sw.Start()
#End Region

#Region "Fill member collection with data from database"
        Dim UIDTest As Integer = 0
        Dim pCurrMemb As Member = Nothing

        For Each tData As DataRow In dtTurnus.Rows
            ' Columns 0 to 4 are UID, day, begin, end and job. Column 5 is not used, and columns 6
            ' and 7 are the end times for 24.12 and 31.12.
            Dim pData As New TurnusItem(tData(0), tData(1), tData(2), tData(3), tData(4), tData(6), tData(7))
            ' CreateIfNotExists returns the existing member for a UID, so all rows of one user end
            ' up in one member whatever their order.
            If Not UIDTest = pData.UID Then pCurrMemb = Me.Members.CreateIfNotExists(pData.UID)
            pCurrMemb.Turnus.Add(pData)
        Next

        UIDTest = 0 : pCurrMemb = Nothing

        For Each tData As DataRow In dtAbsence.Rows

            ' ToString keeps a DBNull comment from failing the conversion to the String parameter.
            Dim pData As New AbsenceItem(tData(0), tData(1), tData(2), tData(3), tData(4), tData(5).ToString, tData(6), tData(7))
            If Not UIDTest = pData.UID Then pCurrMemb = Me.Members.CreateIfNotExists(pData.UID)
            pCurrMemb.Absences.Add(pData)
        Next

        UIDTest = 0 : pCurrMemb = Nothing

        For Each tData As DataRow In dtDevOnce.Rows
            Dim pData As New DevOnceItem(tData(0), tData(1), tData(2), tData(3), tData(4), tData(5).ToString, tData(6))
            If Not UIDTest = pData.UID Then pCurrMemb = Me.Members.CreateIfNotExists(pData.UID)
            pCurrMemb.Deviations.Add(pData)
        Next

        UIDTest = 0 : pCurrMemb = Nothing

        For Each tData As DataRow In dtDevRep.Rows
            ' DevRepItem takes the interval third, so column 4 goes before columns 2 and 3, the
            ' interval begin and end. Columns 5 and 6 are the start and end times of day.
            Dim pData As New DevRepItem(tData(0), tData(1), tData(4), tData(2), tData(3), tData(5), tData(6), tData(7), tData(8), tData(9).ToString, tData(10))
            If Not UIDTest = pData.UID Then pCurrMemb = Me.Members.CreateIfNotExists(pData.UID)
            pCurrMemb.RepDeviations.Add(pData)
        Next
        sw.Stop() : prv_ProcessingDataTime = sw.ElapsedMilliseconds / 1000
#End Region
    End Sub


    ''' <summary>
    ''' Returns a member item by UID. If the companies member does not contain the specified
    ''' member he will be loaded from database and returned.
    ''' </summary>
    ''' <param name="UID">The UID of the member to get data for</param>
    Public Function GetData(ByVal UID As Integer) As Member
        Dim sw As New StopWatch : sw.Start()
        Dim dtTurnus As DataTable = mdlQuery_DienstplanV3.GetTurnusByUID(UID, StartDate, EndDate)
        ' With no shift pattern rows in the range, nothing is returned, no member is added and the
        ' other tables are not queried.
        If dtTurnus.Rows.Count = 0 Then Return Nothing

        Dim lTurnus As New List(Of TurnusItem)
        For Each tData As DataRow In dtTurnus.Rows
            lTurnus.Add(New TurnusItem(tData(0), tData(1), tData(2), tData(3), tData(4), tData(6), tData(7)))
        Next

        If lTurnus(0).Begin > EndDate Then Return Nothing 'Er ist ab diesem Zeitraum nicht mehr da!

        ' The member is only added to Members when it will be returned. A UID that already has
        ' shift pattern rows is returned as it was loaded.
        Dim mMember As Member = Me.Members.CreateIfNotExists(UID)
        If mMember.Turnus.Any() Then Return mMember

        mMember.IsForeigner = True              'Wird als nicht zum Unternehmen gehöriger gekennzeichnet
        For Each pTurnus As TurnusItem In lTurnus
            mMember.Turnus.Add(pTurnus)
        Next

        'Abwesenheiten
        Dim dtAbsence As DataTable = mdlQuery_DienstplanV3.GetAbsenceByUID(UID, StartDate, EndDate)
        'Einmalige Abweichungen
        Dim dtDevOnce As DataTable = mdlQuery_DienstplanV3.GetDevOnceByUID(UID, StartDate, EndDate)
        'Wiederkehrende Abweichungen
        Dim dtDevRep As DataTable = mdlQuery_DienstplanV3.GetDevRepByUID(UID, StartDate, EndDate)

        'An dieser Stelle weiß man das dtTurnus auf jeden Fall eine Zeile bekommt also zähle ich einfach alle Zeilen zusammen und wenn diese 0 sind, wird NOTHING zurückgegeben.
        If dtTurnus.Rows.Count + dtAbsence.Rows.Count + dtDevOnce.Rows.Count + dtDevRep.Rows.Count = 0 Then Return Nothing

        For Each tData As DataRow In dtAbsence.Rows
            Dim pAbsence As New AbsenceItem(tData(0), tData(1), tData(2), tData(3), tData(4), tData(5).ToString, tData(6), tData(7))
            mMember.Absences.Add(pAbsence)
        Next

        For Each tData As DataRow In dtDevOnce.Rows
            Dim pDevOnce As New DevOnceItem(tData(0), tData(1), tData(2), tData(3), tData(4), tData(5).ToString, tData(6))
            mMember.Deviations.Add(pDevOnce)
        Next

        For Each tData As DataRow In dtDevRep.Rows
            Dim pDevRep As New DevRepItem(tData(0), tData(1), tData(4), tData(2), tData(3), tData(5), tData(6), tData(7), tData(8), tData(9).ToString, tData(10))
            mMember.RepDeviations.Add(pDevRep)
        Next
        sw.Stop()
        ' A UID that was already loaded is returned above without appending its rows again.
        Return mMember
    End Function
End Class
End Namespace
