''' <summary>
''' Pixel bit depths: 8 for a 256-entry palette, 24 for RGB, 32 for ARGB.
''' </summary>
Public Enum BitCountEnum

    Palette256 = 8
    PaletteRGB = 24
    PaletteARGB = 32

End Enum
