''' <summary>
''' Describes a colour: its Color value, whether it came from a named palette, and up to four
''' component values in a colour system. ToColorInformation builds one from a PaletteColor and picks
''' the system from the palette colour's runtime type. GetDistance compares two colours in RGB
''' space.
''' </summary>
Public Class ColorInformation

	Enum ColorSystemEnum
		RGB
		HSL
		Lab
		CMYK
		HSB
	End Enum

	Property Color As Drawing.Color
	Property FromPalette As Boolean
	Property PaletteName As String
	Property ColorName As String
	Property FromColorSystem As Boolean
	Property ColorSystem As ColorSystemEnum

	''' <summary>
	''' The meaning depends on ColorSystem. For RGB these hold R, G and B in the range 0–255; for
	''' CMYK they hold Cyan, Magenta and Yellow.
	''' </summary>
	Property ColorSystemValue1 As Decimal
	Property ColorSystemValue2 As Decimal
	Property ColorSystemValue3 As Decimal
	''' <summary>
	''' Nullable because only CMYK fills a fourth component (Black); every other system sets
	''' Nothing.
	''' </summary>
	Property ColorSystemValue4 As Decimal?

	''' <summary>
	''' The id is fixed here, and there is no parameterless constructor.
	''' </summary>
	Public Sub New(ByVal UniqueId As Guid)
		MyBase.New()
		Me.m_UniqueId = UniqueId
	End Sub

	Private ReadOnly m_UniqueId As Guid
	Public ReadOnly Property UniqueID As Guid
		Get
			Return Me.m_UniqueId
		End Get
	End Property

	''' <summary>
	''' The id is copied from the palette colour, so both share it. FromColorSystem is left False.
	''' </summary>
	Public Shared Function ToColorInformation(ByVal PaletteColor As PaletteColor) As ColorInformation

		Dim ColorInformation As New ColorInformation(PaletteColor.UniqueId)
		ColorInformation.FromPalette = True
		ColorInformation.PaletteName = PaletteColor.PaletteName
		ColorInformation.ColorName = PaletteColor.Name
		ColorInformation.Color = PaletteColor.Color

		Dim Result As ColorInformation = ColorInformation

		' Matching is on the exact runtime type, so a subclass of one of these types does not hit
		' its case and falls through to RGB.
		Select Case PaletteColor.GetType
			Case GetType(PaletteColorHSB)
				ColorInformation.ColorSystem = ColorSystemEnum.HSB
				ColorInformation.ColorSystemValue1 = CType(PaletteColor, PaletteColorHSB).HSB.Hue
				ColorInformation.ColorSystemValue2 = CType(PaletteColor, PaletteColorHSB).HSB.Saturation
				ColorInformation.ColorSystemValue3 = CType(PaletteColor, PaletteColorHSB).HSB.Brightness
				ColorInformation.ColorSystemValue4 = Nothing

			Case GetType(PaletteColorCMYK)
				ColorInformation.ColorSystem = ColorSystemEnum.CMYK
				ColorInformation.ColorSystemValue1 = CType(PaletteColor, PaletteColorCMYK).CMYK.Cyan
				ColorInformation.ColorSystemValue2 = CType(PaletteColor, PaletteColorCMYK).CMYK.Magenta
				ColorInformation.ColorSystemValue3 = CType(PaletteColor, PaletteColorCMYK).CMYK.Yellow
				ColorInformation.ColorSystemValue4 = CType(PaletteColor, PaletteColorCMYK).CMYK.Black

			Case GetType(PaletteColorLab)
				ColorInformation.ColorSystem = ColorSystemEnum.Lab
				ColorInformation.ColorSystemValue1 = CType(PaletteColor, PaletteColorLab).Lab.L
				ColorInformation.ColorSystemValue2 = CType(PaletteColor, PaletteColorLab).Lab.a
				ColorInformation.ColorSystemValue3 = CType(PaletteColor, PaletteColorLab).Lab.b
				ColorInformation.ColorSystemValue4 = Nothing

			' Any other palette type is described by the bytes of its Color, so R=255, G=128, B=0
			' gives the values 255, 128, 0.
			Case Else
				ColorInformation.ColorSystem = ColorSystemEnum.RGB
				ColorInformation.ColorSystemValue1 = PaletteColor.Color.R
				ColorInformation.ColorSystemValue2 = PaletteColor.Color.G
				ColorInformation.ColorSystemValue3 = PaletteColor.Color.B
				ColorInformation.ColorSystemValue4 = Nothing
		End Select

		Return Result

	End Function

	''' <summary>
	''' The Euclidean distance of two colours in RGB space: 0 for the same colour.
	''' </summary>
	Public Shared Function GetDistance(ByVal Color1 As Drawing.Color, ByVal Color2 As Drawing.Color) As Double
		' CInt widens the first byte before subtracting, so negative differences do not fail as
		' Byte. For example, (0,0,0) against (3,4,0) gives sqrt(9+16)=5; black against white gives
		' about 441.7.
		Return Math.Sqrt((CInt(Color1.R) - Color2.R) ^ 2 + (CInt(Color1.G) - Color2.G) ^ 2 + (CInt(Color1.B) - Color2.B) ^ 2)
	End Function

End Class
