''' <summary>
''' Holds an RGB triple whose channels are each clamped into 0..255 on assignment, and compares by
''' value, with the equality operators, Equals and GetHashCode all working from the three channels.
''' </summary>
Public Structure RGB
    ''' <summary>
    ''' Assigns through the properties so the clamping applies, e.g. New RGB(300, -5, 128) stores
    ''' 255, 0, 128.
    ''' </summary>
    Public Sub New(Red As Integer, Green As Integer, Blue As Integer)
        Me.Red = Red
        Me.Green = Green
        Me.Blue = Blue
    End Sub
    Public Shared Operator =(item1 As RGB, item2 As RGB) As Boolean
        If Not item1.Red = item2.Red _
       OrElse Not item1.Green = item2.Green _
       OrElse Not item1.Blue = item2.Blue Then
            Return False
        End If
        Return True
    End Operator

    ''' <summary>
    ''' Written as the exact negation of =, so the two operators never disagree.
    ''' </summary>
    Public Shared Operator <>(item1 As RGB, item2 As RGB) As Boolean
        If item1.Red = item2.Red _
       AndAlso item1.Green = item2.Green _
       AndAlso item1.Blue = item2.Blue Then
            Return False
        End If
        Return True
    End Operator

    Private _r As Integer
    Private _g As Integer
    Private _b As Integer

    Public Property Red As Integer
        Get
            Return _r
        End Get
        Set(value As Integer)
            ' Clamps instead of masking, so 300 becomes 255 here, where PaletteColor's setters
            ' would give 44.
            If value > &HFF Then
                _r = &HFF
            ElseIf value < &H0 Then
                _r = &H0
            Else
                _r = value
            End If
        End Set
    End Property
    Public Property Green As Integer
        Get
            Return _g
        End Get
        Set(value As Integer)
            If value > &HFF Then
                _g = &HFF
            ElseIf value < &H0 Then
                _g = 0
            Else
                _g = value
            End If
        End Set
    End Property
    Public Property Blue As Integer
        Get
            Return _b
        End Get
        Set(value As Integer)
            If value > &HFF Then
                _b = &HFF
            ElseIf value < &H0 Then
                _b = &H0
            Else
                _b = value
            End If
        End Set
    End Property

    Public Overrides Function Equals(obj As Object) As Boolean

        ' The exact type must match, so a boxed value of any other type is never equal.
        If obj Is Nothing OrElse Not Me.[GetType]() Is obj.[GetType]() Then
            Return False
        End If

        Return Me = CType(obj, RGB)

    End Function

    Public Overrides Function GetHashCode() As Integer
        ' XOR of the channels, so equal triples hash alike. Permuted triples such as (1,2,3) and
        ' (3,2,1) also share a hash but compare unequal.
        Return Me.Red.GetHashCode() Xor Me.Green.GetHashCode() Xor Me.Blue.GetHashCode()

    End Function

End Structure
