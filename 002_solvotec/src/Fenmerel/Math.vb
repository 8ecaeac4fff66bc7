' Rounds doubles to a given number of decimals, defaulting to midpoint-away-from-zero rather than
' the ToEven default of System.Math.Round. The three shorter overloads fill in zero digits or
' AwayFromZero and delegate to the four-argument one.
Namespace Fenmerel
    Public NotInheritable Class Math

#Region "@ Round: Mathematical rounding"

        Public Shared Function Round(value As Double) As Double
            Return Round(value, 0, System.MidpointRounding.AwayFromZero)
        End Function

        Public Shared Function Round(value As Double, digits As Integer) As Double
            Return Round(value, digits, System.MidpointRounding.AwayFromZero)
        End Function

        Public Shared Function Round(value As Double, mode As System.MidpointRounding) As Double
            Return Round(value, 0, mode)
        End Function

        Public Shared Function Round(value As Double, digits As Integer, mode As System.MidpointRounding) As Double
            ' Only ToEven goes to System.Math.Round, and every other mode takes the away-from-zero
            ' path below.
            If (mode = MidpointRounding.ToEven) Then
                Return System.Math.Round(value, digits, System.MidpointRounding.ToEven)
            Else
                ' Scaling in Decimal keeps up to 15 significant digits, so 2.345 becomes exactly
                ' 234.5 rather than a Double just below it.
                Dim a As Decimal = CDec(System.Math.Pow(10, digits))
                ' Away from zero: half is added on the value's side and the rest cut off, so 2.345
                ' at two digits gives 234.5 + 0.5 = 235, so 2.35; -2.5 gives -3.
                Return CDbl(Decimal.Divide(Fix(CDec(value) * a + If(value < 0, -0.5D, 0.5D)), a))
            End If
        End Function

#End Region

    End Class
End Namespace
