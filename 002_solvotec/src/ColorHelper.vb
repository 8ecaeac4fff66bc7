''' <summary>
''' Conversions between sRGB (0-255) and HSL, HSB, CMYK and CIE Lab. HSL and HSB go through
''' ColorTransformations; Lab goes through CIE XYZ relative to a white point.
''' </summary>
Public NotInheritable Class ColorHelper

    ''' <summary>The CIE XYZ of the D65 white point, Y = 1.</summary>
    Public Shared ReadOnly WhitePointD65 As New CIEXYZ(0.95047D, 1D, 1.08883D)

    ''' <summary>
    ''' Rgb2Hsl gives the hue as a fraction of a turn, so it is multiplied by 360 to get degrees.
    ''' Saturation and lumination pass through unchanged.
    ''' </summary>
    Public Shared Function sRGBtoHSL(ByVal Value As RGB) As HSL
        Dim hsl = ColorTransformations.Rgb2Hsl(Color.FromArgb(Value.Red, Value.Green, Value.Blue))
        Return New HSL(hsl.Hue * 360D, hsl.Saturation, hsl.Lumination)
    End Function

    ''' <summary>
    ''' This reverses sRGBtoHSL by dividing the degrees by 360 before the call.
    ''' </summary>
    Public Shared Function HSLtosRGB(ByVal Value As HSL) As RGB
        Dim rgb = ColorTransformations.Hsl2Rgb(New ColorHsl With {.Hue = Value.Hue / 360D, .Saturation = Value.Saturation, .Lumination = Value.Luminance})
        Return New RGB(rgb.Red, rgb.Green, rgb.Blue)
    End Function

    ''' <summary>
    ''' CByte throws OverflowException for channels outside 0-255. Saturation and brightness come
    ''' back on a 0-100 scale and are divided by 100 so HSB holds fractions.
    ''' </summary>
    Public Shared Function sRGBtoHSB(ByVal Red As Integer, ByVal Green As Integer, ByVal Blue As Integer) As HSB
        Dim hsb = ColorTransformations.RGBToHSB(New ColorTransformations.RGBColor With {.Red = CByte(Red), .Green = CByte(Green), .Blue = CByte(Blue)})
        Return New HSB(CDec(hsb.Hue), CDec(hsb.Saturation / 100), CDec(hsb.Brightness / 100))
    End Function

    ''' <summary>
    ''' Chroma is brightness times saturation, and the 60-degree sector picks where chroma and
    ''' middle go. For hue 120 with S=1 and B=1, sector is 2 and middle is 0, so row {0,1,0} plus
    ''' lowest 0 gives (0,255,0). Mod keeps the sign, so the hue must not be negative.
    ''' </summary>
    Public Shared Function HSBtosRGB(ByVal Value As HSB) As RGB
        Dim chroma As Double = Value.Brightness * Value.Saturation
        Dim sector As Double = (Value.Hue Mod 360D) / 60.0
        Dim middle As Double = chroma * (1 - Math.Abs(sector Mod 2 - 1))
        Dim channels As Double() = {New Double() {chroma, middle, 0}, New Double() {middle, chroma, 0}, New Double() {0, chroma, middle}, New Double() {0, middle, chroma}, New Double() {middle, 0, chroma}, New Double() {chroma, 0, middle}}(CInt(Math.Floor(sector)))
        Dim lowest As Double = Value.Brightness - chroma
        Return New RGB(CInt(Math.Round((channels(0) + lowest) * 255)), CInt(Math.Round((channels(1) + lowest) * 255)), CInt(Math.Round((channels(2) + lowest) * 255)))
    End Function

    ''' <summary>Cyan, magenta, yellow and black run 0-1.</summary>
    Public Shared Function CMYKtosRGB(ByVal Cyan As Decimal, ByVal Magenta As Decimal, ByVal Yellow As Decimal, ByVal Black As Decimal) As RGB
        ' CInt rounds half to even, so cyan 0.5 with no black gives 255*0.5 = 127.5, which becomes
        ' red 128.
        Return New RGB(CInt(255 * (1 - Cyan) * (1 - Black)), CInt(255 * (1 - Magenta) * (1 - Black)), CInt(255 * (1 - Yellow) * (1 - Black)))
    End Function

    Public Shared Function sRGBtoCMYK(ByVal Red As Integer, ByVal Green As Integer, ByVal Blue As Integer) As CMYK
        ' All-zero channels make black 1, and the early return avoids dividing by 1 - black = 0.
        ' Pure red (255,0,0) gives black 0, cyan 0, magenta 1 and yellow 1.
        Dim black = 1D - Math.Max(Red, Math.Max(Green, Blue)) / 255D
        If black = 1D Then Return New CMYK(0, 0, 0, 1)
        Return New CMYK((1D - Red / 255D - black) / (1D - black), (1D - Green / 255D - black) / (1D - black), (1D - Blue / 255D - black) / (1D - black), black)
    End Function

    Public Shared Function sRGBtoLab(ByVal Value As Color, ByVal WhitePoint As CIEXYZ) As CIELab
        Return sRGBtoLab(New RGB(Value.R, Value.G, Value.B), WhitePoint)
    End Function

    ''' <summary>
    ''' Channels are linearised, mapped to XYZ by the sRGB matrix, scaled by the white point and
    ''' passed through LabF. With D65, white gives fy = 1, so L = 100 and a and b are near 0.
    ''' </summary>
    Public Shared Function sRGBtoLab(ByVal Value As RGB, ByVal WhitePoint As CIEXYZ) As CIELab
        Dim r = Linear(Value.Red), g = Linear(Value.Green), b = Linear(Value.Blue)
        Dim fx = LabF((0.4124564 * r + 0.3575761 * g + 0.1804375 * b) / WhitePoint.X)
        Dim fy = LabF((0.2126729 * r + 0.7151522 * g + 0.072175 * b) / WhitePoint.Y)
        Dim fz = LabF((0.0193339 * r + 0.119192 * g + 0.9503041 * b) / WhitePoint.Z)
        Return New CIELab(CDec(116 * fy - 16), CDec(500 * (fx - fy)), CDec(200 * (fy - fz)))
    End Function

    Public Shared Function LabtosRGB(ByVal Value As CIELab, ByVal WhitePoint As CIEXYZ) As RGB
        Return LabtosRGB(Value.L, Value.a, Value.b, WhitePoint)
    End Function

    ''' <summary>
    ''' This runs the steps of sRGBtoLab backwards. Gamma clamps each channel to 0-255, so Lab
    ''' colours outside sRGB are clipped rather than rejected.
    ''' </summary>
    Public Shared Function LabtosRGB(ByVal L As Decimal, ByVal a As Decimal, ByVal b As Decimal, ByVal WhitePoint As CIEXYZ) As RGB
        Dim fy = (L + 16) / 116D, fx = fy + a / 500D, fz = fy - b / 200D
        Dim x = LabFInverse(fx) * WhitePoint.X, y = LabFInverse(fy) * WhitePoint.Y, z = LabFInverse(fz) * WhitePoint.Z
        Return New RGB(Gamma(3.2404542 * x - 1.5371385 * y - 0.4985314 * z), Gamma(-0.969266 * x + 1.8760108 * y + 0.041556 * z), Gamma(0.0556434 * x - 0.2040259 * y + 1.0572252 * z))
    End Function

    Private Shared Function Linear(ByVal Channel As Integer) As Double
        Dim c = Channel / 255.0
        ' Below 0.04045 the sRGB curve is linear, and above it a 2.4 power applies.
        Return If(c <= 0.04045, c / 12.92, ((c + 0.055) / 1.055) ^ 2.4)
    End Function

    Private Shared Function Gamma(ByVal Value As Double) As Integer
        Dim c = If(Value <= 0.0031308, 12.92 * Value, 1.055 * Value ^ (1 / 2.4) - 0.055)
        ' Negative values take the linear branch and then clamp to 0.
        Return CInt(Math.Max(0, Math.Min(255, Math.Round(c * 255))))
    End Function

    Private Shared Function LabF(ByVal t As Double) As Double
        ' The cube root applies above 216/24389. Below it the linear piece with slope 24389/27
        ' meets the cube root continuously at that point.
        Return If(t > 216 / 24389.0, t ^ (1 / 3.0), (24389 / 27.0 * t + 16) / 116)
    End Function

    Private Shared Function LabFInverse(ByVal f As Double) As Double
        ' The test compares f cubed with the same threshold LabF uses, so the two functions invert
        ' each other.
        Return If(f ^ 3 > 216 / 24389.0, f ^ 3, (116 * f - 16) / (24389 / 27.0))
    End Function
End Class
