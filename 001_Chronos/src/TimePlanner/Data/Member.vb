' Holds a company's members and, for each member, the lists of shift pattern entries, absences,
' and one-off and repeating deviations that Company fills. MemberCollection keeps each member's
' Company link in step with Add and Remove, and Company uses CreateIfNotExists to get or add a
' member by UID. The HasXOnDay checks then answer per date from those lists.
Imports Base.Extensions.DateTimeExtensions
Imports Base.Extensions.ListExtensions

Namespace TimePlanner.Data
Public Class MemberCollection
    Inherits List(Of Member)

#Region "Properties"
    Private prv_Company As Company
    Public Property Company() As Company
        Get
            Return prv_Company
        End Get
        Set(ByVal value As Company)
            prv_Company = value
        End Set
    End Property
#End Region

    Sub New()
        MyBase.New
    End Sub
    Friend Sub New(ByVal c As Company)
        MyBase.New
        prv_Company = c
    End Sub

    ''' <summary>
    ''' Linear search that returns the first member with that UID, or Nothing.
    ''' </summary>
    Public Function [Get](ByVal UID As Integer) As Member
        For Each mItem In Me
            If mItem.UID = UID Then Return mItem
        Next
        Return Nothing
    End Function

    Public Function CreateIfNotExists(ByVal UID As Integer) As Member
        Dim mItem As Member = [Get](UID)
        If mItem Is Nothing Then
            ' Goes through the overloaded Add below, so the new member gets this collection's
            ' Company.
            mItem = Add(New Member(UID))
        End If
        Return mItem
    End Function

    ''' <summary>
    ''' Fügt diesem Member ein item hinzu.
    ''' </summary>
    Public Overloads Function Add(ByVal item As Member) As Member
        MyBase.Add(item)
        If Not prv_Company Is Nothing Then
            item.Company = prv_Company
        End If
        Return item
    End Function
    ''' <summary>
    ''' Entfernt ein bestimmtes Items.
    ''' </summary>
    Public Overloads Sub Remove(ByVal item As Member)
        ' Nothing is ignored, and the Company link is cleared only when this collection has one.
        If Not item Is Nothing Then
            MyBase.Remove(item)
            If Not prv_Company Is Nothing Then
                item.Company = Nothing
            End If
        End If
    End Sub
End Class
Public Class Member
#Region "Properties"
    ''' <summary>
    ''' Company.GetData sets this for members it loads by UID on demand.
    ''' </summary>
    Private prv_IsForeigner As Boolean
    Public Property IsForeigner() As Boolean
        Get
            Return prv_IsForeigner
        End Get
        Set(ByVal value As Boolean)
            prv_IsForeigner = value
        End Set
    End Property
    Private prv_Company As Company
    Friend Property Company() As Company
        Get
            Return prv_Company
        End Get
        Set(ByVal value As Company)
            prv_Company = value
        End Set
    End Property
    Private prv_UID As Integer
    Public ReadOnly Property UID() As Integer
        Get
            Return prv_UID
        End Get
    End Property
    Private prv_Turnus As List(Of TurnusItem)
    Public ReadOnly Property Turnus() As List(Of TurnusItem)
        Get
            Return prv_Turnus
        End Get
    End Property
    Private prv_Deviations As List(Of DevOnceItem)
    Public ReadOnly Property Deviations() As List(Of DevOnceItem)
        Get
            Return prv_Deviations
        End Get
    End Property

    Private prv_RepDeviations As List(Of DevRepItem)
    Public ReadOnly Property RepDeviations() As List(Of DevRepItem)
        Get
            Return prv_RepDeviations
        End Get
    End Property

    Private prv_Absences As List(Of AbsenceItem)
    Public ReadOnly Property Absences() As List(Of AbsenceItem)
        Get
            Return prv_Absences
        End Get
    End Property
#End Region

    Sub New(ByVal iUID As Integer)
        prv_UID = iUID
        prv_Turnus = New List(Of TurnusItem)
        prv_Deviations = New List(Of DevOnceItem)
        prv_RepDeviations = New List(Of DevRepItem)
        prv_Absences = New List(Of AbsenceItem)
    End Sub

    ''' <summary>
    ''' Matches on the date of each entry's begin, so a shift that runs past midnight counts only
    ''' for its starting day.
    ''' </summary>
    Public Function HasTurnusOnDay(ByVal d As Date) As Boolean
        For Each i In Me.Turnus
            If d.Date = i.Day Then Return True
        Next
        Return False
    End Function

    Public Function HasAbsenceOnDay(ByVal d As Date) As Boolean
        For Each i In Me.Absences
            ' i.End is the AbsenceItem end-of-day value, so the last day of an absence still
            ' matches.
            If d.Date.Between(i.Begin, i.End) Then Return True
        Next
        Return False
    End Function
    Public Function HasDevOnceOnDay(ByVal d As Date) As Boolean
        For Each i In Me.Deviations
            If d.Date = i.Day Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Uses the same repeat rule as DevRepItem.IsOnDate but counts forward from IntervallBegin:
    ''' with Intervall 14 from the 1st, the 29th gives 28 Mod 14 = 0 and matches. An Intervall of 0
    ''' throws DivideByZeroException.
    ''' </summary>
    Public Function HasDevRepOnDay(ByVal d As Date) As Boolean
        For Each i In Me.RepDeviations
            If d.Date.Between(i.IntervallBegin, i.IntervallEnd) Then
                Dim TageDazwischen As Integer = DateDiff(DateInterval.Day, i.IntervallBegin.Date, d.Date)
                Dim tTest As Integer = TageDazwischen Mod i.Intervall
                If tTest = 0 Then Return True
            End If
        Next
        Return False
    End Function
End Class
End Namespace
