' Stand-in for the outside System.Windows.Forms.Calendar control library (no registry serves it): the item, its
' collection, the highlighted working hours, the time scale and the event arguments, written from the callers
' (frmTerminkalender, frmTermin, Query.Terminkalender), with only the members they use.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>One appointment shown by a <see cref="Calendar"/>; the fields past the dates and text are the caller's bookkeeping.</summary>
Public Class CalendarItem
    Public Sub New(calendar As Calendar, startDate As Date, endDate As Date, text As String)
        Me.StartDate = startDate
        Me.EndDate = endDate
        Me.Text = text
    End Sub

    Public Property StartDate As Date
    Public Property EndDate As Date
    Public Property Text As String = ""
    Public Property Body As String = ""
    Public Property ItemID As Integer
    Public Property LastEditorID As Integer
    Public Property LastEditor As String = ""
    Public Property DateUpdate As Date
    Public Property inDatabase As Boolean
    Public Property IsSaved As Boolean
    Public Property ToDelete As Boolean
    ''' <summary>A locked item can be neither moved, edited nor deleted in the calendar.</summary>
    Public Property Locked As Boolean
    Public Property BackgroundColor As Color = Color.Empty
    Public Property ForeColor As Color = Color.Empty
    ''' <summary>Hatch drawn over the background in <see cref="PatternColor"/>; a transparent colour draws none.</summary>
    Public Property Pattern As HatchStyle
    Public Property PatternColor As Color = Color.Empty

    Public Sub ApplyColor(c As Color)
        BackgroundColor = c
    End Sub

    ''' <summary>True when the item fills whole days (or crosses midnight); such items sit in the day headers.</summary>
    Friend ReadOnly Property IsAllDay As Boolean
        Get
            Return (EndDate - StartDate).TotalMinutes >= 24 * 60 - 1 OrElse FirstDay <> LastDay
        End Get
    End Property

    Friend ReadOnly Property FirstDay As Date
        Get
            Return StartDate.Date
        End Get
    End Property

    ''' <summary>An end at exactly midnight belongs to the day before.</summary>
    Friend ReadOnly Property LastDay As Date
        Get
            Return If(EndDate > StartDate, EndDate.AddTicks(-1).Date, StartDate.Date)
        End Get
    End Property
End Class

''' <summary>The items a calendar shows; every change repaints the calendar.</summary>
Public Class CalendarItemCollection
    Inherits Collection(Of CalendarItem)

    Private ReadOnly owner As Calendar

    Friend Sub New(owner As Calendar)
        Me.owner = owner
    End Sub

    Public Sub AddRange(items As IEnumerable(Of CalendarItem))
        For Each item As CalendarItem In items
            Add(item)
        Next
    End Sub

    Protected Overrides Sub InsertItem(index As Integer, item As CalendarItem)
        MyBase.InsertItem(index, item)
        owner.Invalidate()
    End Sub

    Protected Overrides Sub SetItem(index As Integer, item As CalendarItem)
        owner.Forget(Me(index))
        MyBase.SetItem(index, item)
        owner.Invalidate()
    End Sub

    Protected Overrides Sub RemoveItem(index As Integer)
        owner.Forget(Me(index))
        MyBase.RemoveItem(index)
        owner.Invalidate()
    End Sub

    Protected Overrides Sub ClearItems()
        For Each item As CalendarItem In Me
            owner.Forget(item)
        Next
        MyBase.ClearItems()
        owner.Invalidate()
    End Sub
End Class

''' <summary>Working hours of one weekday, painted lighter than the rest of the day.</summary>
Public Class CalendarHighlightRange
    Public Property DayOfWeek As DayOfWeek
    Public Property StartTime As TimeSpan
    Public Property EndTime As TimeSpan
End Class

''' <summary>Length of one time row in minutes.</summary>
Public Enum CalendarTimeScale
    SixtyMinutes = 60
End Enum

Public Class CalendarItemEventArgs
    Inherits EventArgs

    Public Sub New(item As CalendarItem)
        Me.Item = item
    End Sub

    Public ReadOnly Property Item As CalendarItem
End Class

Public Class CalendarItemCancelEventArgs
    Inherits CancelEventArgs

    Public Sub New(item As CalendarItem)
        Me.Item = item
    End Sub

    Public ReadOnly Property Item As CalendarItem
End Class

''' <summary>Raised after the view range changed and the calendar emptied its items: the handler adds those of the new range.</summary>
Public Class CalendarLoadEventArgs
    Inherits EventArgs
End Class
