' Makes callers on one thread take turns through a queue of tickets. Constructing a
' WaitQueueTicket adds it to its queue's Tickets list and blocks, pumping window messages, until
' one of three things happens: it becomes the first pending or running ticket, its timeout in
' seconds passes, or it is cancelled. The holder then does its work and disposes the ticket, which
' removes it from the list so the next waiter can proceed. Disposing the WaitQueue cancels every
' ticket still pending. Callers must check State after creating a ticket, because it may come back
' as Timeout or Cancelled instead of Running.
Imports System.Collections.Generic


Public Class WaitQueue
    Implements System.IDisposable

    Public Tickets As List(Of WaitQueueTicket) = New List(Of WaitQueueTicket)

    ''' <summary>
    ''' Returns only after the new ticket's wait has ended, because the ticket's constructor does
    ''' the waiting. It uses the default timeout of 2 seconds.
    ''' </summary>
    Public Function CreateTicket(Optional ByVal MethodeName As String = "") As WaitQueueTicket
        Return New WaitQueueTicket(Me, MethodeName)
    End Function
    Public Function DeleteTicket(ByVal qi As WaitQueueTicket) As Boolean
        Return Tickets.Remove(qi)
    End Function
    ''' <summary>
    ''' Returns the earliest ticket in list order that is Pending or Running, skipping cancelled
    ''' ones, or Nothing if there is none.
    ''' </summary>
    Public Function ActiveTicket() As WaitQueueTicket
        If (Tickets.Count > 0) Then
            For Each i As WaitQueueTicket In Tickets
                Select Case i.State
                    Case TicketState.Pending, TicketState.Running
                        Return i
                End Select
            Next
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns -1 when ActiveTicket is Nothing, since IndexOf finds no Nothing entry.
    ''' </summary>
    Public Function ActiveTicketIndex() As Integer
        Return Tickets.IndexOf(ActiveTicket)
    End Function

    ''' <summary>
    ''' Only Pending tickets are cancelled; a Running ticket keeps its place until its own Dispose.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        For Each i As WaitQueueTicket In Tickets
            Select Case i.State
                Case TicketState.Pending
                    i.Cancel()
            End Select
        Next
    End Sub
End Class

Public Class WaitQueueTicket
    Implements System.IDisposable

    Private prv_WaitQueue As WaitQueue
    ''' <summary>
    ''' Set as the object is created, before the constructor body runs, so the timeout counts from
    ''' construction.
    ''' </summary>
    Private prv_ItemStart As DateTime = Now
    Private prv_State As TicketState = TicketState.Pending
    Public ReadOnly Property State() As TicketState
        Get
            Return prv_State
        End Get
    End Property
    Private prv_MethodeName As String = ""
    Public ReadOnly Property MethodeName() As String
        Get
            Return prv_MethodeName
        End Get
    End Property
    Private prv_Timeout As Integer = 2
    Public ReadOnly Property Timeout() As Integer
        Get
            Return prv_Timeout
        End Get
    End Property

    Public Sub New(ByVal Queue As WaitQueue)
        WaitOnActivation(Queue, prv_Timeout)
    End Sub
    Public Sub New(ByVal Queue As WaitQueue, ByVal Timeout As Integer)
        WaitOnActivation(Queue, Timeout)
    End Sub
    Public Sub New(ByVal Queue As WaitQueue, ByVal MethodeName As String)
        prv_MethodeName = MethodeName

        WaitOnActivation(Queue, prv_Timeout)
    End Sub
    Public Sub New(ByVal Queue As WaitQueue, ByVal Timeout As Integer, ByVal MethodeName As String)
        prv_MethodeName = MethodeName

        WaitOnActivation(Queue, Timeout)
    End Sub

    ''' <summary>
    ''' Example: A is Running at index 0 and B waits at index 1. B polls every 20 ms until A is
    ''' disposed, then sits at index 0 and becomes Running. If that takes longer than the timeout, B
    ''' becomes Timeout and removes itself. DoEvents keeps the UI responsive so that the code
    ''' holding A can finish on the same thread.
    ''' </summary>
    Private Sub WaitOnActivation(ByVal Queue As WaitQueue, ByVal Timeout As Integer)
        prv_Timeout = Timeout
        prv_WaitQueue = Queue
        prv_WaitQueue.Tickets.Add(Me)

        While True
            If (Index() = prv_WaitQueue.ActiveTicketIndex) Then
                prv_State = TicketState.Running
                Exit While
            End If

            If (Now - prv_ItemStart).TotalSeconds > prv_Timeout Then
                prv_State = TicketState.Timeout
                prv_WaitQueue.DeleteTicket(Me)
                Exit While
            End If

            ' A cancelled ticket leaves the loop but stays in Tickets until it is disposed.
            If prv_State = TicketState.Cancelled Then Exit While

            Threading.Thread.Sleep(20)
            Application.DoEvents()
        End While
    End Sub

    Public Function Index() As Integer
        Return prv_WaitQueue.Tickets.IndexOf(Me)
    End Function
    Public Sub Cancel()
        prv_State = TicketState.Cancelled
    End Sub
    ''' <summary>
    ''' Safe to call more than once: removing a ticket that is no longer in the list just returns
    ''' False.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        If Not prv_WaitQueue Is Nothing Then
            prv_WaitQueue.DeleteTicket(Me)
        End If
    End Sub
End Class
