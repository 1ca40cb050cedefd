' Plain data holder whose public fields callers read and assign directly, with no validation or
' behavior of its own.
Imports System.Linq.Enumerable

Namespace TimeWalker
Public Class TimeItem
    Public KVitem As Integer

    Public ID As Integer
    Public TurnusID As Integer
    Public Turnuswoche As Integer
    Public Tag As Integer
    Public Sollarbeitszeit As Decimal
    Public Sollarbeitszeit_SumTag As Decimal
    ''' <summary>
    ''' Nothing here requires Ende to follow Beginn.
    ''' </summary>
    Public Beginn As DateTime
    Public Ende As DateTime
    Public TaetigkeitID As Integer

    Public IsBereitschaft As Boolean
    Public IsTurnus1 As Boolean

End Class
End Namespace
