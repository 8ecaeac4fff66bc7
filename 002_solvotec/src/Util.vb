''' <summary>
''' Holds plain value types for several colour models and a shared ColorTransformations class that
''' converts between RGB and hue-based models. Each converter uses its own scale. ColorFromAhsb
''' takes hue in degrees and saturation and brightness in 0..1, and returns a Drawing.Color.
''' RGBToHSB works on its nested byte and double structures and reports saturation and brightness as
''' 0..100. Rgb2Hsl and Hsl2Rgb form a pair over ColorRgb and ColorHsl, with hue, saturation and
''' lumination all kept as fractions from 0 to 1. The HSB and HSL structures clamp values in their
''' setters, while the BaseObject classes store whatever they are given.
''' </summary>
Public Class ColorHsl
    Inherits BaseObject

    ''' <summary>
    ''' Stored without range checks; Rgb2Hsl fills all three as fractions 0..1 and Hsl2Rgb reads
    ''' them on that same scale, so hue here is a fraction of a full turn, not degrees.
    ''' </summary>
    Private mHue As Decimal
    Private mSaturation As Decimal
    Private mLumination As Decimal

#Region "Public functions"
#Region "Properties"
    Public Property Hue() As Decimal
        Get
            Return mHue
        End Get
        Set(ByVal value As Decimal)
            mHue = value
        End Set
    End Property

    Public Property Saturation() As Decimal
        Get
            Return mSaturation
        End Get
        Set(ByVal value As Decimal)
            mSaturation = value
        End Set
    End Property

    Public Property Lumination() As Decimal
        Get
            Return mLumination
        End Get
        Set(ByVal value As Decimal)
            mLumination = value
        End Set
    End Property
#End Region
#End Region
End Class

Public NotInheritable Class ColorTransformations

    ''' <summary>
    ''' Out-of-range arguments throw ArgumentOutOfRangeException before any work is done. Hue 360 is
    ''' accepted and gives the same colour as hue 0.
    ''' </summary>
    Public Shared Function ColorFromAhsb(ByVal Alpha As Integer, ByVal Hue As Double, ByVal Saturation As Double, ByVal Brightness As Double) As Color

        If 0 > Alpha Or 255 < Alpha Then
            Throw New ArgumentOutOfRangeException("Alpha", Alpha, "Value must be within a range of 0 - 255.")
        End If
        If 0.0R > Hue Or 360.0R < Hue Then
            Throw New ArgumentOutOfRangeException("Hue", Hue, "Value must be within a range of 0 - 360.")
        End If
        If 0.0R > Saturation Or 1.0R < Saturation Then
            Throw New ArgumentOutOfRangeException("Saturation", Saturation, "Value must be within a range of 0 - 1.")
        End If
        If 0.0R > Brightness Or 1.0R < Brightness Then
            Throw New ArgumentOutOfRangeException("Brightness", Brightness, "Value must be within a range of 0 - 1.")
        End If

        ' With zero saturation all three channels equal Brightness * 255, so the result is a grey.
        If 0 = Saturation Then
            Return Color.FromArgb(Alpha, CInt(Math.Round(Brightness * 255.0R)), CInt(Math.Round(Brightness * 255.0R)), CInt(Math.Round(Brightness * 255.0R)))
        End If

        Dim fMax As Double
        Dim fMid As Double
        Dim fMin As Double
        Dim iSextant As Integer
        Dim iMax As Integer
        Dim iMid As Integer
        Dim iMin As Integer

        ' fMax and fMin are the largest and smallest channel levels. Brightness behaves as HSL
        ' lightness here: at 0.5 with saturation 1 they are 1 and 0, giving a fully saturated
        ' colour.
        If 0.5 < Brightness Then
            fMax = Brightness - (Brightness * Saturation) + Saturation
            fMin = Brightness + (Brightness * Saturation) - Saturation
        Else
            fMax = Brightness + (Brightness * Saturation)
            fMin = Brightness - (Brightness * Saturation)
        End If

        ' iSextant picks which 60-degree slice the hue falls in. Hue 360 gives sextant 6, which
        ' falls to Case Else (red-dominant), the same as sextant 0.
        iSextant = CInt(Math.Floor(Hue / 60.0R))
        ' Hues from 300 up are shifted negative so that slices 5 and 6 measure from red. For
        ' example, 330 becomes -30, then -0.5 after the division below.
        If 300.0R <= Hue Then
            Hue -= 360.0R
        End If
        Hue /= 60.0R
        ' Subtracts the even sextant that starts this slice's pair, leaving Hue as the position
        ' within the pair. Example: hue 120 gives sextant 2 and Hue 2; 2 * Floor(3 Mod 6 / 2) = 2,
        ' so Hue becomes 0.
        Hue -= 2.0R * Math.Floor(((iSextant + 1.0F) Mod 6.0F) / 2.0F)
        ' In even sextants the middle channel rises from fMin toward fMax; in odd ones Hue is
        ' negative, so fMin - Hue * range also rises. Hue 120 at full saturation gives fMid 0, and
        ' Case 2 returns (0, 255, 0).
        If 0 = iSextant Mod 2 Then
            fMid = Hue * (fMax - fMin) + fMin
        Else
            fMid = fMin - Hue * (fMax - fMin)
        End If

        iMax = CInt(Math.Round(fMax * 255.0R))
        iMid = CInt(Math.Round(fMid * 255.0R))
        iMin = CInt(Math.Round(fMin * 255.0R))

        ' Each case orders max, mid and min into R, G, B for its slice. For example, slice 1
        ' (60..120) has green as max and red as mid.
        Select Case iSextant
            Case 1
                Return Color.FromArgb(Alpha, iMid, iMax, iMin)
            Case 2
                Return Color.FromArgb(Alpha, iMin, iMax, iMid)
            Case 3
                Return Color.FromArgb(Alpha, iMin, iMid, iMax)
            Case 4
                Return Color.FromArgb(Alpha, iMid, iMin, iMax)
            Case 5
                Return Color.FromArgb(Alpha, iMax, iMin, iMid)
            Case Else
                Return Color.FromArgb(Alpha, iMax, iMid, iMin)
        End Select
    End Function

    ''' <summary>
    ''' Returns hue in degrees 0..360 and saturation and brightness on a 0..100 scale. Example:
    ''' (255, 128, 0) gives max 255, min 0, delta 255, saturation 255 → 100, and hue (128 - 0) / 255
    ''' * 60 ≈ 30.1.
    ''' </summary>
    Public Shared Function RGBToHSB(ByVal rgb As RGBColor) As HSBColor

        Dim result As HSBColor
        Dim delta As Double
        Dim min As Double
        Dim max As Double
        Dim hue As Double = 0
        Dim saturation As Double

        min = Math.Min(Math.Min(rgb.Red, rgb.Green), rgb.Blue)
        max = Math.Max(Math.Max(rgb.Red, rgb.Green), rgb.Blue)
        delta = max - min
        result.Brightness = max

        ' Saturation is first computed on a 0..255 scale and is rescaled to percent at the end.
        ' The max test avoids dividing by zero for black.
        If max <> 0 Then
            saturation = (255 * delta) / max
        Else
            saturation = 0
        End If

        ' Reaching this branch means delta is nonzero, so the divisions below are safe. The
        ' constants 0, 2 and 4 place red, green and blue maxima 120 degrees apart before the
        ' multiply by 60.
        If saturation <> 0 Then
            If rgb.Red = max Then
                hue = (CDbl(rgb.Green) - CDbl(rgb.Blue)) / delta
            ElseIf rgb.Green = max Then
                hue = 2 + (CDbl(rgb.Blue) - CDbl(rgb.Red)) / delta
            ElseIf rgb.Blue = max Then
                hue = 4 + (CDbl(rgb.Red) - CDbl(rgb.Green)) / delta
            End If
        Else
            hue = -1
        End If

        hue *= 60
        ' A red maximum with blue above green gives a negative hue, which is wrapped into 0..360.
        If hue < 0 Then
            hue += 360
        End If

        result.Hue = hue
        result.Saturation = saturation * 100 / 255
        result.Brightness = result.Brightness * 100 / 255

        Return result
    End Function


    ''' <summary>
    ''' Alpha is dropped because only the R, G and B channels are copied into ColorRgb.
    ''' </summary>
    Public Shared Function Rgb2Hsl(ByVal Color As Drawing.Color) As ColorHsl
        Dim RGB As New ColorRgb
        RGB.Value = Color
        Return Rgb2Hsl(RGB)
    End Function

    ''' <summary>
    ''' Works in Decimal on channels scaled to 0..1. Example: (255, 128, 0) gives max 1, min 0 and L
    ''' 0.5. S = 1 / (1 + 0) = 1. Red is max and green is not min, so H = 1 - deltaG ≈ 0.502, and
    ''' dividing by 6 gives ≈ 0.0837, about 30 degrees.
    ''' </summary>
    Public Shared Function Rgb2Hsl(ByVal Rgb As ColorRgb) As ColorHsl
        Dim dblR, dblG, dblB, dblMin, dblMax, dblD, dblH, dblS, dblL As Decimal
        dblR = Rgb.Red / 255D
        dblG = Rgb.Green / 255D
        dblB = Rgb.Blue / 255D

        dblH = 0D
        dblS = 0D
        dblL = 0.5D
        dblMax = Math.Max(dblR, Math.Max(dblG, dblB))
        dblMin = Math.Min(dblR, Math.Min(dblG, dblB))
        dblL = (dblMin + dblMax) / 2

        ' Black (L = 0) and greys (D = 0) skip the division and return hue 0 and saturation 0,
        ' with L unchanged.
        If dblL > 0 Then

            dblD = dblMax - dblMin
            dblS = dblD
            If dblS > 0 Then
                ' The divisor is the span the two extremes could cover at this lightness, so S
                ' reaches 1 for any colour with a channel at 0 or 1 at L 0.5.
                dblS /= If(dblL <= 0.5D, dblMax + dblMin, 2 - dblMax - dblMin)

                Dim dblDeltaR, dblDeltaG, dblDeltaB As Decimal
                dblDeltaR = (dblMax - dblR) / dblD
                dblDeltaG = (dblMax - dblG) / dblD
                dblDeltaB = (dblMax - dblB) / dblD

                ' The first true case wins. Each branch chooses between two hue segments depending
                ' on which other channel is the minimum, producing H in 0..6 before it is scaled
                ' down to 0..1.
                Select Case True
                    Case dblR = dblMax
                        dblH = If(dblG = dblMin, 5D + dblDeltaB, 1D - dblDeltaG)
                    Case dblG = dblMax
                        dblH = If(dblB = dblMin, 1D + dblDeltaR, 3D - dblDeltaB)
                    Case Else
                        dblH = If(dblR = dblMin, 3D + dblDeltaG, 5D - dblDeltaR)
                End Select

                dblH /= 6D
            End If
        End If
        Return New ColorHsl With {.Hue = dblH, .Saturation = dblS, .Lumination = dblL}
    End Function
    ''' <summary>
    ''' For non-negative input this rounds to the nearest integer with .5 going up; for example,
    ''' 127.5 becomes 128 and 127.4 becomes 127.
    ''' </summary>
    Private Shared Function TruncToInt(ByVal a As Decimal) As Integer
        Return CType(Int(If(a < 0, a - 0.5D, a + 0.5D)), Integer)
    End Function
    ''' <summary>
    ''' Q and P are the highest and lowest channel levels. T = Q * R * FraC reduces to (Q - P) *
    ''' FraC, so PT rises and QT falls linearly across each sixth of the hue. Example: H 0.0837, S
    ''' 1, L 0.5 gives Q 1, P 0, V 0 and FraC ≈ 0.502, which yields (255, 128, 0).
    ''' </summary>
    Public Shared Function Hsl2Rgb(ByVal HSL As ColorHsl) As ColorRgb
        Dim H, S, L, Q, P, R, T, PT, QT, R1, G1, B1 As Decimal
        H = HSL.Hue
        S = HSL.Saturation
        L = HSL.Lumination
        Q = If(L <= 0.5D, L * (1D + S), L + S - L * S)
        R1 = 0D
        G1 = 0D
        B1 = 0D
        ' Q is 0 only when L is 0, and then the channels stay 0, giving black.
        If Q > 0 Then
            P = L + L - Q
            R = (Q - P) / Q
            H = H * 6
            ' A hue fraction of exactly 1 maps back to sector 0 (red), matching hue 0.
            If H >= 6D Then
                H = H - 6D
            End If
            Dim V As Integer, FraC As Decimal
            V = CInt(Int(H))
            FraC = H - V
            T = Q * R * FraC
            PT = P + T
            QT = Q - T
            Select Case V
                Case 0
                    R1 = Q
                    G1 = PT
                    B1 = P
                Case 1
                    R1 = QT
                    G1 = Q
                    B1 = P
                Case 2
                    R1 = P
                    G1 = Q
                    B1 = PT
                Case 3
                    R1 = P
                    G1 = QT
                    B1 = Q
                Case 4
                    R1 = PT
                    G1 = P
                    B1 = Q
                Case 5
                    R1 = Q
                    G1 = P
                    B1 = QT
                ' Reached when V falls outside 0..5, for example with a negative hue or one of 2
                ' or more. It calls Debugger.Break, and the channels stay 0.
                Case Else
                    System.Diagnostics.Debugger.Break()
            End Select

        End If
        Dim R2 As New ColorRgb
        R2.Red = TruncToInt(R1 * 255D)
        R2.Green = TruncToInt(G1 * 255D)
        R2.Blue = TruncToInt(B1 * 255D)
        Return R2

    End Function
    ''' <summary>
    ''' Used only by RGBToHSB, which fills it with hue in degrees and saturation and brightness in
    ''' 0..100.
    ''' </summary>
    Public Structure HSBColor

        Public Hue As Double
        Public Saturation As Double
        Public Brightness As Double

    End Structure

    ''' <summary>
    ''' Byte fields limit each channel to 0..255, so RGBToHSB needs no range checks.
    ''' </summary>
    Public Structure RGBColor

        Public Red As Byte
        Public Green As Byte
        Public Blue As Byte

    End Structure

End Class

''' <summary>
''' Setters clamp rather than throw: hue to 0..360 and saturation and brightness to 0..1. The
''' constructor goes through these setters, so constructed values are clamped too. A default
''' instance holds all zeros.
''' </summary>
Public Structure HSB

#Region "Public Properties"

    Public Property Hue() As Decimal
        Get
            Return m_Hue
        End Get
        Set(ByVal value As Decimal)
            If value > 360 Then
                m_Hue = 360
            ElseIf value < 0 Then
                m_Hue = 0
            Else
                m_Hue = value
            End If
        End Set
    End Property
    Private m_Hue As Decimal

    Public Property Saturation() As Decimal
        Get
            Return m_Saturation
        End Get
        Set(ByVal value As Decimal)
            If value > 1 Then
                m_Saturation = 1
            ElseIf value < 0 Then
                m_Saturation = 0
            Else
                m_Saturation = value
            End If
        End Set
    End Property
    Private m_Saturation As Decimal

    Public Property Brightness() As Decimal
        Get
            Return m_Brightness
        End Get
        Set(ByVal value As Decimal)
            If value > 1 Then
                m_Brightness = 1
            ElseIf value < 0 Then
                m_Brightness = 0
            Else
                m_Brightness = value
            End If
        End Set
    End Property
    Private m_Brightness As Decimal

#End Region

#Region "Constructors, Object Overrides"

    Public Sub New(ByVal Hue As Decimal, ByVal Saturation As Decimal, ByVal Brightness As Decimal)

        Me.Hue = Hue
        Me.Saturation = Saturation
        Me.Brightness = Brightness

    End Sub

    Public Overrides Function Equals(ByVal obj As Object) As Boolean

        ' Requires the exact same runtime type, then defers to the = operator, which compares all
        ' three clamped properties exactly.
        If obj Is Nothing OrElse Not Me.GetType() Is obj.GetType() Then

            Return False

        End If

        Return Me = CType(obj, HSB)

    End Function

    Public Overrides Function GetHashCode() As Integer

        ' XOR of the three hashes; values that are equal under = give equal hashes because they
        ' hold identical Decimals.
        Return Me.Hue.GetHashCode() Xor Me.Saturation.GetHashCode() Xor Me.Brightness.GetHashCode()

    End Function

    Public Shared Operator =(ByVal item1 As HSB, ByVal item2 As HSB) As Boolean

        If item1.Hue <> item2.Hue OrElse item1.Saturation <> item2.Saturation OrElse item1.Brightness <> item2.Brightness Then

            Return False

        Else

            Return True

        End If

    End Operator

    Public Shared Operator <>(ByVal item1 As HSB, ByVal item2 As HSB) As Boolean

        If item1.Hue = item2.Hue AndAlso item1.Saturation = item2.Saturation AndAlso item1.Brightness = item2.Brightness Then

            Return False

        Else

            Return True

        End If

    End Operator

#End Region

End Structure

''' <summary>
''' Same clamping and equality rules as HSB, with Luminance in place of Brightness. Neither Rgb2Hsl
''' nor Hsl2Rgb uses this structure.
''' </summary>
Public Structure HSL

#Region "Public Properties"

    Public Property Hue() As Decimal
        Get
            Return m_Hue
        End Get
        Set(ByVal value As Decimal)
            If value > 360 Then
                m_Hue = 360
            ElseIf value < 0 Then
                m_Hue = 0
            Else
                m_Hue = value
            End If
        End Set
    End Property
    Private m_Hue As Decimal

    Public Property Saturation() As Decimal
        Get
            Return m_Saturation
        End Get
        Set(ByVal value As Decimal)
            If value > 1 Then
                m_Saturation = 1
            ElseIf value < 0 Then
                m_Saturation = 0
            Else
                m_Saturation = value
            End If
        End Set
    End Property
    Private m_Saturation As Decimal

    Public Property Luminance() As Decimal
        Get
            Return m_Luminance
        End Get
        Set(ByVal value As Decimal)
            If value > 1 Then
                m_Luminance = 1
            ElseIf value < 0 Then
                m_Luminance = 0
            Else
                m_Luminance = value
            End If
        End Set
    End Property
    Private m_Luminance As Decimal

#End Region

#Region "Constructors, Object Overrides"

    Public Sub New(ByVal Hue As Decimal, ByVal Saturation As Decimal, ByVal Luminance As Decimal)

        Me.Hue = Hue
        Me.Saturation = Saturation
        Me.Luminance = Luminance

    End Sub

    Public Overrides Function Equals(ByVal obj As Object) As Boolean

        If obj Is Nothing OrElse Not Me.GetType() Is obj.GetType() Then

            Return False

        End If

        Return Me = CType(obj, HSL)

    End Function

    Public Overrides Function GetHashCode() As Integer

        Return Me.Hue.GetHashCode() Xor Me.Saturation.GetHashCode() Xor Me.Luminance.GetHashCode()

    End Function

    Public Shared Operator =(ByVal item1 As HSL, ByVal item2 As HSL) As Boolean

        If item1.Hue <> item2.Hue OrElse item1.Saturation <> item2.Saturation OrElse item1.Luminance <> item2.Luminance Then

            Return False

        Else

            Return True

        End If

    End Operator

    Public Shared Operator <>(ByVal item1 As HSL, ByVal item2 As HSL) As Boolean

        If item1.Hue = item2.Hue AndAlso item1.Saturation = item2.Saturation AndAlso item1.Luminance = item2.Luminance Then

            Return False

        Else

            Return True

        End If

    End Operator

#End Region

End Structure
''' <summary>
''' Holds three Decimal values with no validation; no conversion in ColorTransformations reads or
''' writes this type.
''' </summary>
Public Class ColorXYZ
    Inherits BaseObject

    Private mX As Decimal
    Private mY As Decimal
    Private mZ As Decimal

#Region "Public functions"
#Region "Properties"
    Public Property X() As Decimal
        Get
            Return mX
        End Get
        Set(ByVal value As Decimal)
            mX = value
        End Set
    End Property

    Public Property Y() As Decimal
        Get
            Return mY
        End Get
        Set(ByVal value As Decimal)
            mY = value
        End Set
    End Property

    Public Property Z() As Decimal
        Get
            Return mZ
        End Get
        Set(ByVal value As Decimal)
            mZ = value
        End Set
    End Property
#End Region
#End Region
End Class
''' <summary>
''' All three values are unchecked Integers; no conversion in ColorTransformations reads or writes
''' this type.
''' </summary>
Public Class ColorRalDs
    Inherits BaseObject

    Private mlightness As Integer
    Private mChroma As Integer
    Private mHueAngle As Integer


    Public Property HueAngle() As Integer
        Get
            Return mHueAngle
        End Get
        Set(ByVal Value As Integer)
            mHueAngle = Value
        End Set
    End Property

    Public Property Lightness() As Integer
        Get
            Return mlightness
        End Get
        Set(ByVal Value As Integer)
            mlightness = Value
        End Set
    End Property

    Public Property Chroma() As Integer
        Get
            Return mChroma
        End Get
        Set(ByVal Value As Integer)
            mChroma = Value
        End Set
    End Property
End Class


''' <summary>
''' Channels are plain Integers with no range check. Hsl2Rgb fills them with values derived from
''' 0..1 levels, and the Value getter relies on each being within 0..255.
''' </summary>
Public Class ColorRgb
    Inherits BaseObject
    Private mR, mG, mB As Integer
    Public Property Red() As Integer
        Get
            Return mR
        End Get
        Set(ByVal value As Integer)
            mR = value
        End Set
    End Property
    Public Property Blue() As Integer
        Get
            Return mB
        End Get
        Set(ByVal value As Integer)
            mB = value
        End Set
    End Property
    Public Property Green() As Integer
        Get
            Return mG
        End Get
        Set(ByVal value As Integer)
            mG = value
        End Set
    End Property
    ''' <summary>
    ''' Weights 50, 39 and 11 sum to 100, so the result is a weighted average within 0..255 for
    ''' valid channels. Example: pure red gives 255 * 39 / 100 = 99.45, which CByte rounds to 99.
    ''' </summary>
    Public ReadOnly Property Intensity As Long
        Get
            Return CByte((Green * 50L + Red * 39L + Blue * 11L) / 100)
        End Get
    End Property
    Public Property Value As Color
        Get
            ' Color.FromArgb with three arguments yields an opaque colour; a channel outside
            ' 0..255 makes it throw.
            Return Color.FromArgb(Red, Green, Blue)
        End Get
        Set(ByVal value As Color)
            Red = value.R
            Green = value.G
            Blue = value.B
        End Set
    End Property
    ''' <summary>
    ''' Packs red in the low byte and blue in the third byte. Example: R 1, G 2, B 3 gives 3 * 65536
    ''' + 2 * 256 + 1 = 197121.
    ''' </summary>
    Public Property BGR As Integer
        Get
            Return CInt(Blue * 65536 + Green * 256L + Red)
        End Get
        Set(ByVal value As Integer)
            ' Each mask isolates one byte before dividing, so the quotients are whole numbers. Any
            ' bits above the third byte are ignored.
            Red = (value And 255) / 1
            Green = (value And 65280) / 256
            Blue = (value And 16711680) / 65536
        End Set
    End Property
End Class
''' <summary>
''' Holds three unchecked Decimal values; nothing in ColorTransformations produces or consumes this
''' type.
''' </summary>
Public Class ColorLab
    Inherits BaseObject


    Private mL As Decimal
    Private ma As Decimal
    Private mb As Decimal

#Region "Public functions"
#Region "Properties"
    Public Property L() As Decimal
        Get
            Return mL
        End Get
        Set(ByVal value As Decimal)
            mL = value
        End Set
    End Property

    Public Property a() As Decimal
        Get
            Return ma
        End Get
        Set(ByVal value As Decimal)
            ma = value
        End Set
    End Property

    Public Property b() As Decimal
        Get
            Return mb
        End Get
        Set(ByVal value As Decimal)
            mb = value
        End Set
    End Property
#End Region
#End Region
End Class
''' <summary>
''' Holds three unchecked Decimal values; like ColorLab, it has no conversion routine here.
''' </summary>
Public Class ColorLuv
    Inherits BaseObject


    Private mL As Decimal
    Private mu As Decimal
    Private mv As Decimal

#Region "Public functions"
#Region "Properties"
    Public Property L() As Decimal
        Get
            Return mL
        End Get
        Set(ByVal value As Decimal)
            mL = value
        End Set
    End Property

    Public Property u() As Decimal
        Get
            Return mu
        End Get
        Set(ByVal value As Decimal)
            mu = value
        End Set
    End Property

    Public Property v() As Decimal
        Get
            Return mv
        End Get
        Set(ByVal value As Decimal)
            mv = value
        End Set
    End Property
#End Region
#End Region
End Class
