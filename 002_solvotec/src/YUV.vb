''' <summary>
''' Holds a Y, U, V triple as Decimal values clamped on assignment: Y into 0..1, U into ±0.436 and V
''' into ±0.615. Equality and hashing work on the three clamped components, so two triples that
''' differ only beyond a limit compare equal once stored.
''' </summary>
Public Structure YUV


    ''' <summary>
    ''' Assigning through the properties applies the clamps, e.g. New YUV(1.2D, -0.5D, 0.3D) stores
    ''' 1, -0.436, 0.3.
    ''' </summary>
    Public Sub New(y As Decimal, u As Decimal, v As Decimal)
        Me.Y = y
        Me.U = u
        Me.V = v

    End Sub

    Public Shared Operator =(item1 As YUV, item2 As YUV) As Boolean
        If Not item1.Y = item2.Y _
        OrElse Not item1.U = item2.U _
        OrElse Not item1.V = item2.V Then
            Return False
        End If

        Return True
    End Operator

    ''' <summary>
    ''' Exact negation of =, so the two operators never disagree.
    ''' </summary>
    Public Shared Operator <>(item1 As YUV, item2 As YUV) As Boolean
        If item1.Y = item2.Y _
        AndAlso item1.U = item2.U _
        AndAlso item1.V = item2.V Then
            Return False
        End If
        Return True
    End Operator

    Private _y As Decimal
    Private _u As Decimal
    Private _v As Decimal

    Public Property Y As Decimal

        Get
            Return Me._y
        End Get
        Set(value As Decimal)
            If value > 1 Then
                Me._y = 1
            ElseIf value < 0 Then
                Me._y = 0
            Else
                Me._y = value
            End If
        End Set
    End Property

    Public Property U As Decimal

        Get
            Return Me._u
        End Get
        Set(value As Decimal)
            ' The bounds are Decimal literals, so they are held exactly and a value equal to a
            ' bound is kept unchanged.
            If value > 0.436D Then
                Me._u = 0.436D
            ElseIf value < -0.436D Then
                Me._u = -0.436D
            Else
                Me._u = value
            End If
        End Set
    End Property

    Public Property V As Decimal

        Get
            Return Me._v
        End Get
        Set(value As Decimal)
            If value > 0.615D Then
                Me._v = 0.615D
            ElseIf value < -0.615D Then
                Me._v = -0.615D
            Else
                Me._v = value
            End If
        End Set
    End Property

    Public Overrides Function Equals(obj As Object) As Boolean
        ' The exact type must match first, so any other boxed type, even one holding the same
        ' numbers, is unequal.
        If obj Is Nothing OrElse Not Me.[GetType]() Is obj.[GetType]() Then
            Return False
        End If

        Return Me = CType(obj, YUV)
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' XOR of the component hashes, so equal triples always hash alike.
        Return Me.Y.GetHashCode() Xor Me.U.GetHashCode() Xor Me.V.GetHashCode()


    End Function

End Structure
