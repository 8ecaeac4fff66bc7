''' <summary>
''' Color spaces an image may use, with Unknown as the zero default.
''' </summary>
Public Enum ColorSpaceEnum


    Unknown = 0
    [Palette]
    [Grayscale]
    [RGB]
    [CMYK]
End Enum
