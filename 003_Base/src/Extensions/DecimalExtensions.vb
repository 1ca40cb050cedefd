Imports System.Runtime.CompilerServices

Namespace Extensions
    Public Module DecimalExtensions
        ''' <summary>
        ''' Rounds to a multiple of stepSize: Business half away from zero, Up towards +∞, Down towards
        ''' -∞, None leaves the value. E.g. 1.231 with 0.01 Up gives 1.24. The step is taken as Double so
        ''' that literals like 0.01 pick the Decimal overload for Decimal values, and the Double one only for
        ''' Double values.
        ''' </summary>
        <Extension>
        Public Function RoundDecimal(value As Decimal, stepSize As Double, Optional mode As RoundType = RoundType.Business) As Decimal
            If stepSize = 0 Then Return value
            Dim stepDec As Decimal = CDec(stepSize)
            Dim steps As Decimal = value / stepDec
            Select Case mode
                Case RoundType.Business : steps = Math.Round(steps, MidpointRounding.AwayFromZero)
                Case RoundType.Up : steps = Math.Ceiling(steps)
                Case RoundType.Down : steps = Math.Floor(steps)
                Case Else : Return value
            End Select
            Return steps * stepDec
        End Function
        <Extension>
        Public Function RoundDecimal(value As Double, stepSize As Double, Optional mode As RoundType = RoundType.Business) As Decimal
            Return CDec(value).RoundDecimal(stepSize, mode)
        End Function
    End Module
End Namespace
