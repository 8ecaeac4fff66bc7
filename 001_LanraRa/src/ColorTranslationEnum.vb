''' <summary>
''' Four color translation modes, numbered from zero, with Normal as the default.
''' </summary>
Public Enum ColorTranslationEnum
    [Normal]
    [Mask]
    [ImageAlpha]
    [MaskFile]

End Enum
