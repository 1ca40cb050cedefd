' Ticket lifecycle states, with explicit values from Pending (0) to Cancelled (4).
Imports System.Windows.Forms
Public Enum TicketState
    Pending = 0
    Running = 1
    Successfull = 2
    Timeout = 3
    Cancelled = 4
End Enum
