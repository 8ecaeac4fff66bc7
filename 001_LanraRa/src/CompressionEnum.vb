''' <summary>
''' Compression kinds, with Unknown as zero and the others counting up from one.
''' </summary>
Public Enum CompressionEnum

    Unknown = 0
    None
    Fax
    Lzw
    Jpeg
    Runlength
    Zip

End Enum
