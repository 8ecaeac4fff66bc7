Imports System.Drawing
Imports System.Runtime.InteropServices

''' <summary>
''' Managed mirror of FACE_TEXTUREDATA. Enum fields are converted to and from Integer by their
''' numeric value.
''' </summary>
Public Structure TextureData
    ''' <summary>
    ''' Each field maps onto one FACE_TEXTUREDATA member in the two CopyData functions. The two byte
    ''' arrays travel as unmanaged pointers, and the palette travels as a UInteger array.
    ''' </summary>
    Public TextureType As TextureTypeEnum
    Public Width As Integer
    Public Height As Integer
    Public BitCount As BitCountEnum
    Public Palette As List(Of UInteger)
    Public ImageData As Byte()
    Public ImageFile As String
    Public ColorTranslation As ColorTranslationEnum
    ''' <summary>
    ''' Color goes out through ToUIntABGR into dwColor and comes back through ToColor.
    ''' </summary>
    Public Color As Color
    Public TextureSize As Integer
    Public TextureScaling As TextureScalingEnum
    Public MaskData As Byte()
    Public MaskFile As String

    ''' <summary>
    ''' Builds the native struct from this one. The image and mask bytes are copied into fresh
    ''' AllocHGlobal blocks, and their pointers go into the result. Whoever holds the returned
    ''' struct must release each nonzero pointer with Marshal.FreeHGlobal once it is no longer
    ''' needed.
    ''' </summary>
    Friend Shared Function CopyData(TextureData As TextureData) As FACE_TEXTUREDATA
        ' Stays IntPtr.Zero when ImageData is Nothing, so pImageData is then zero instead of
        ' pointing at an empty buffer.
        Dim ptrImageData As IntPtr
        If TextureData.ImageData IsNot Nothing Then
            ' The block is exactly the array length: a 12-byte array allocates 12 bytes and copies
            ' all 12 from index 0. The byte count itself is not stored in the struct.
            ptrImageData = Marshal.AllocHGlobal(TextureData.ImageData.Length)
            Marshal.Copy(TextureData.ImageData, 0, ptrImageData, TextureData.ImageData.Length)
        End If

        ' The mask follows the same rule: the pointer stays zero when MaskData is Nothing, and
        ' otherwise it owns a block the size of the array.
        Dim ptrMaskData As IntPtr
        If TextureData.MaskData IsNot Nothing Then
            ptrMaskData = Marshal.AllocHGlobal(TextureData.MaskData.Length)
            Marshal.Copy(TextureData.MaskData, 0, ptrMaskData, TextureData.MaskData.Length)
        End If

        ' A Palette that is Nothing or empty goes out as Nothing rather than an empty array.
        ' File names that are Nothing go out as "".
        Return New FACE_TEXTUREDATA With {
            .dwSize = CUInt(Marshal.SizeOf(GetType(FACE_TEXTUREDATA))),
            .dwColor = ToUIntABGR(TextureData.Color),
            .dwPalette = If(TextureData.Palette Is Nothing OrElse TextureData.Palette.Count = 0, Nothing, TextureData.Palette.ToArray()),
            .nBitCount = TextureData.BitCount,
            .nColorTranslation = TextureData.ColorTranslation,
            .nHeight = TextureData.Height,
            .nTextureScaling = TextureData.TextureScaling,
            .nTextureSize = TextureData.TextureSize,
            .nTextureType = TextureData.TextureType,
            .nWidth = TextureData.Width,
            .pImageData = ptrImageData,
            .pMaskData = ptrMaskData,
            .szImageFile = If(TextureData.ImageFile Is Nothing, "", TextureData.ImageFile),
            .szMaskFile = If(TextureData.MaskFile Is Nothing, "", TextureData.MaskFile)
        }
    End Function

    ''' <summary>
    ''' Rebuilds the managed form from a native struct. A present palette is copied into a new List,
    ''' and the file-name strings are taken as they arrive.
    ''' </summary>
    Friend Shared Function CopyData(pFTD As FACE_TEXTUREDATA) As TextureData
        Dim arrImageData As Byte() = CType(Marshal.PtrToStructure(pFTD.pImageData, GetType(Byte())), Byte())
        Dim arrMaskData As Byte() = CType(Marshal.PtrToStructure(pFTD.pMaskData, GetType(Byte())), Byte())

        ' Enum values are cast without range checks, so an unknown native value becomes an
        ' undefined enum member.
        Return New TextureData With {
            .BitCount = CType(pFTD.nBitCount, BitCountEnum),
            .Color = ToColor(pFTD.dwColor),
            .ColorTranslation = CType(pFTD.nColorTranslation, ColorTranslationEnum),
            .Height = pFTD.nHeight,
            .ImageData = arrImageData,
            .ImageFile = pFTD.szImageFile,
            .MaskData = arrMaskData,
            .MaskFile = pFTD.szMaskFile,
            .Palette = If(pFTD.dwPalette Is Nothing, Nothing, pFTD.dwPalette.ToList()),
            .TextureScaling = CType(pFTD.nTextureScaling, TextureScalingEnum),
            .TextureSize = pFTD.nTextureSize,
            .TextureType = CType(pFTD.nTextureType, TextureTypeEnum),
            .Width = pFTD.nWidth
        }
    End Function
End Structure
