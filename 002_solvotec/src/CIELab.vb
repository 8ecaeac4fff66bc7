''' <summary>
''' Holds a colour as three Decimal components L, a and b, stored exactly as given without any range
''' limit, and compares values component by component.
''' </summary>
Public Structure CIELab
    Private mL As Decimal
    Private ma As Decimal
    Private mb As Decimal

    ''' <summary>
    ''' True only when all three components are equal; the &lt;&gt; operator below is its exact
    ''' negation.
    ''' </summary>
    Public Shared Operator =(ByVal item1 As CIELab, ByVal item2 As CIELab) As Boolean
        Return (item1.L = item2.L AndAlso item1.a = item2.a AndAlso item1.b = item2.b)
    End Operator

    Public Shared Operator <>(ByVal item1 As CIELab, ByVal item2 As CIELab) As Boolean
        Return (item1.L <> item2.L OrElse item1.a <> item2.a OrElse item1.b <> item2.b)
    End Operator

    Public Property L() As Decimal
        Get
            Return mL
        End Get
        Set(ByVal Value As Decimal)
            mL = Value
        End Set
    End Property


    Public Property a() As Decimal
        Get
            Return ma
        End Get
        Set(ByVal Value As Decimal)
            ma = Value
        End Set
    End Property


    Public Property b() As Decimal
        Get
            Return mb
        End Get
        Set(ByVal Value As Decimal)
            mb = Value
        End Set
    End Property


    Public Sub New(ByVal L As Decimal, ByVal a As Decimal, ByVal b As Decimal)
        ' Me.New() first sets all three fields to zero, then each property stores its argument
        ' unchanged.
        Me.New()
        Me.L = L
        Me.a = a
        Me.b = b
    End Sub

    Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing OrElse Not GetType(CIELab) Is obj.GetType() Then
            Return False
        End If

        Return Me = DirectCast(obj, CIELab)
    End Function

    Public Overloads Overrides Function GetHashCode() As Integer
        ' XOR of the three component hashes, so values equal under = hash alike, while
        ' permutations such as (1, 2, 3) and (3, 2, 1) also share a hash.
        Return L.GetHashCode Xor a.GetHashCode Xor b.GetHashCode
    End Function

End Structure
