''' <summary>
''' Holds one calendar day's DRItem entries and their running totals. Add puts each item's hours
''' into BDSum or TimeSum by the item's IsBereitschaft flag, and widens the day's begin and end
''' times to cover it. SetND switches Begin and End from the item-derived span to a window that
''' starts at 20:00 (or earlier) and ends at 08:00 the next day. It also adds 14 to TotalSum.
''' CompareTo orders days by date alone.
''' </summary>
Public Class DRDay
    Implements IComparable(Of DRDay)

#Region "CONSTRUCTIONS"
    Public Sub New(date_ As Date)
        Me.New(date_, 0, 0)
    End Sub
    Public Sub New(date_ As Date, timeSum As Decimal, bdSum As Decimal)
        ' Only the date part is kept, so days built from different times on the same date compare
        ' equal.
        prv_Date = date_.Date
        prv_TimeSum = timeSum
        prv_BDSum = bdSum
    End Sub
#End Region

#Region "PRIVATE FIELDS"
    Private prv_Date As Date
    ''' <summary>
    ''' These stay at a zero TimeSpan until the first Add sets them.
    ''' </summary>
    Private prv_Begin, prv_End As TimeSpan
    Private prv_TimeSum, prv_BDSum As Decimal
    Private prv_IsND As Boolean
    Private prv_DRItems As New List(Of DRItem)
#End Region

#Region "PUBLIC PROPERTIES"
    Public ReadOnly Property [Date] As Date
        Get
            Return prv_Date
        End Get
    End Property
    Public ReadOnly Property Begin As DateTime
        Get
            If Me.IsND Then
                ' With items present, an earlier start wins over 20:00. An item starting at 14:00
                ' gives 14:00, while no items or a 22:00 start gives 20:00.
                If DRItems.Count > 0 AndAlso prv_Begin < New TimeSpan(20, 0, 0) Then
                    Return prv_Date + prv_Begin
                Else
                    Return prv_Date + New TimeSpan(20, 0, 0)
                End If
            Else
                Return prv_Date + prv_Begin
            End If
        End Get
    End Property
    Public ReadOnly Property [End] As DateTime
        Get
            If Me.IsND Then
                ' Items are ignored here. A day on the 5th with IsND always ends at 08:00 on the
                ' 6th.
                Return (prv_Date.AddDays(1)) + New TimeSpan(8, 0, 0)
            Else
                Return prv_Date + prv_End
            End If
        End Get
    End Property
    Public ReadOnly Property TimeSum As Decimal
        Get
            Return prv_TimeSum
        End Get
    End Property
    Public ReadOnly Property BDSum As Decimal
        Get
            Return prv_BDSum
        End Get
    End Property
    Public ReadOnly Property TotalSum As Decimal
        Get
            ' For example, TimeSum 8 and BDSum 2 with IsND give 8 + 2 + 14 = 24.
            Return Me.TimeSum + Me.BDSum + If(Me.IsND, 1, 0) * 14
        End Get
    End Property
    Public ReadOnly Property IsBereitschaft As Boolean
        Get
            Return Me.BDSum > 0
        End Get
    End Property
    Public ReadOnly Property IsND As Boolean
        Get
            Return prv_IsND
        End Get
    End Property

    Public ReadOnly Property IsArbeitsbereitschaft As Boolean
        Get
            Return Me.IsND OrElse Me.BDSum > 0
        End Get
    End Property

    Public ReadOnly Property DRItems As List(Of DRItem)
        Get
            Return prv_DRItems
        End Get
    End Property
#End Region

#Region "PUBLIC METHODS"
    Public Sub Add(drItem As DRItem)
        If drItem.IsBereitschaft Then
            Me.prv_BDSum += drItem.Hours
        Else
            Me.prv_TimeSum += drItem.Hours
        End If

        ' The Count = 0 test makes the first item set both bounds, because the zero defaults would
        ' otherwise stay unbeaten as the begin. This works only because the list append comes
        ' after these checks.
        If drItem.Begin < prv_Begin OrElse Me.DRItems.Count = 0 Then
            prv_Begin = drItem.Begin
        End If
        If drItem.End > prv_End OrElse Me.DRItems.Count = 0 Then
            prv_End = drItem.End
        End If

        Me.prv_DRItems.Add(drItem)
    End Sub
    Public Sub SetND()
        prv_IsND = True
    End Sub

    Public Function CompareTo(other As DRDay) As Integer Implements IComparable(Of DRDay).CompareTo
        ' A Nothing comparand sorts before every day.
        If other Is Nothing Then
            Return 1
        End If
        Return Me.Date.CompareTo(other.Date)
    End Function
#End Region

End Class
