''' <summary>
''' Holds a four-component colour, cyan, magenta, yellow and black, as Decimal values that each
''' setter clamps into 0 through 1. The constructor routes its arguments through those setters, and
''' the operators, Equals and the hash compare the stored, already clamped values, so two inputs
''' that clamp to the same numbers are equal.
''' </summary>
Public Structure CMYK
    Private _cyan As Decimal
    Private _magenta As Decimal
    Private _yellow As Decimal
    Private _black As Decimal

    Public Shared Operator =(ByVal item1 As CMYK, ByVal item2 As CMYK) As Boolean
        ' All four components must match; a difference in any one of them makes the values
        ' unequal.
        Return (item1.Cyan = item2.Cyan AndAlso item1.Magenta = item2.Magenta AndAlso item1.Yellow = item2.Yellow AndAlso item1.Black = item2.Black)
    End Operator

    Public Shared Operator <>(ByVal item1 As CMYK, ByVal item2 As CMYK) As Boolean
        Return (item1.Cyan <> item2.Cyan OrElse item1.Magenta <> item2.Magenta OrElse item1.Yellow <> item2.Yellow OrElse item1.Black <> item2.Black)
    End Operator

    Public Property Cyan() As Decimal
        Get
            Return _cyan
        End Get
        Set(ByVal Value As Decimal)
            ' Values above 1 become 1 and values below 0 become 0, the same rule used by the other
            ' three setters.
            If Value > 1 Then
                _cyan = 1
            ElseIf Value < 0 Then
                _cyan = 0
            Else
                _cyan = Value
            End If
        End Set
    End Property
    Public Property Magenta() As Decimal
        Get
            Return _magenta
        End Get
        Set(ByVal Value As Decimal)
            If Value > 1 Then
                _magenta = 1
            ElseIf Value < 0 Then
                _magenta = 0
            Else
                _magenta = Value
            End If
        End Set
    End Property
    Public Property Yellow() As Decimal
        Get
            Return _yellow
        End Get
        Set(ByVal Value As Decimal)
            If Value > 1 Then
                _yellow = 1
            ElseIf Value < 0 Then
                _yellow = 0
            Else
                _yellow = Value
            End If
        End Set
    End Property
    Public Property Black() As Decimal
        Get
            Return _black
        End Get
        Set(ByVal Value As Decimal)
            If Value > 1 Then
                _black = 1
            ElseIf Value < 0 Then
                _black = 0
            Else
                _black = Value
            End If
        End Set
    End Property

    Public Sub New(ByVal C As Decimal, ByVal M As Decimal, ByVal Y As Decimal, ByVal K As Decimal)
        Me.New()
        ' C, M, Y and K map to Cyan, Magenta, Yellow and Black; New CMYK(0.2, 1.3, -1, 0.5) stores
        ' 0.2, 1, 0 and 0.5.
        Cyan = C
        Magenta = M
        Yellow = Y
        Black = K
    End Sub

    Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing OrElse Not Me.GetType() Is obj.GetType() Then
            Return False
        End If

        Return Me = DirectCast(obj, CMYK)
    End Function

    Public Overloads Overrides Function GetHashCode() As Integer
        ' XOR of the four component hashes; equal components cancel, so (0.5, 0.5, 0.3, 0.3)
        ' hashes to 0.
        Return Cyan.GetHashCode Xor Magenta.GetHashCode Xor Yellow.GetHashCode Xor Black.GetHashCode
    End Function

End Structure
