''' <summary>
''' Holds a colour as three Decimal components X, Y and Z whose setters clamp each value into a
''' fixed range, so every stored triple stays within bounds; the operators, Equals and the hash all
''' work on the clamped values.
''' </summary>
Public Structure CIEXYZ
    Private mX As Decimal
    Private mY As Decimal
    Private mZ As Decimal

    Public Shared Operator =(ByVal item1 As CIEXYZ, ByVal item2 As CIEXYZ) As Boolean
        Return (item1.X = item2.X AndAlso item1.Y = item2.Y AndAlso item1.Z = item2.Z)
    End Operator

    Public Shared Operator <>(ByVal item1 As CIEXYZ, ByVal item2 As CIEXYZ) As Boolean
        Return (item1.X <> item2.X OrElse item1.Y <> item2.Y OrElse item1.Z <> item2.Z)
    End Operator

    Public Property X() As Decimal
        Get
            Return mX
        End Get
        Set(ByVal Value As Decimal)
            ' X is limited to 0 through 1: 1.2 is stored as 1 and -0.1 as 0.
            If Value > 1 Then
                mX = 1
            ElseIf Value < 0 Then
                mX = 0
            Else
                mX = Value
            End If
        End Set
    End Property

    Public Property Y() As Decimal
        Get
            Return mY
        End Get
        Set(ByVal Value As Decimal)
            If Value > 1 Then
                mY = 1
            ElseIf Value < 0 Then
                mY = 0
            Else
                mY = Value
            End If
        End Set
    End Property

    Public Property Z() As Decimal
        Get
            Return mZ
        End Get
        Set(ByVal Value As Decimal)
            ' Z alone allows up to 2 rather than 1, so 1.5 is kept while 2.5 becomes 2.
            If Value > 2 Then
                mZ = 2
            ElseIf Value < 0 Then
                mZ = 0
            Else
                mZ = Value
            End If
        End Set
    End Property

    Public Sub New(ByVal X As Decimal, ByVal Y As Decimal, ByVal Z As Decimal)
        Me.New()
        ' Assigning through the properties rather than the fields applies the clamping at
        ' construction: New CIEXYZ(1.5, -0.2, 1.5) stores 1, 0 and 1.5.
        Me.X = X
        Me.Y = Y
        Me.Z = Z
    End Sub

    Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean
        ' Only a boxed CIEXYZ passes this type check, so the cast below cannot fail.
        If obj Is Nothing OrElse Not Me.GetType() Is obj.GetType() Then
            Return False
        End If

        Return Me = DirectCast(obj, CIEXYZ)
    End Function

    Public Overloads Overrides Function GetHashCode() As Integer
        Return Me.X.GetHashCode Xor Me.Y.GetHashCode Xor Me.Z.GetHashCode
    End Function

End Structure
