' Managed copy of the native texture-property record, converted both ways by the two CopyData
' methods and read from a file by Read.
Imports System.Runtime.InteropServices

Public Structure TextureProp
    Public Gloss As Double
    Public Contrast As Double
    Public Repeat As Boolean
    Public DropX As Double
    Public DropY As Double
    Public PlacingPointX As Double
    Public PlacingPointY As Double
    Public Width As Double
    Public Height As Double
    Public Transformation As TransformationEnum

    ''' <summary>
    ''' The Doubles copy one to one; Repeat becomes 1 or 0, and dwSize is filled with the marshalled
    ''' size of the native record.
    ''' </summary>
    Friend Shared Function CopyData(TextureProp As TextureProp) As FACE_TEXTUREPROP
        Return New FACE_TEXTUREPROP With {
            .dwSize = CUInt(Marshal.SizeOf(GetType(FACE_TEXTUREPROP))),
            .bRepeat = If(TextureProp.Repeat, 1, 0),
            .eContrast = TextureProp.Contrast,
            .eDropX = TextureProp.DropX,
            .eDropY = TextureProp.DropY,
            .eGloss = TextureProp.Gloss,
            .eHeight = TextureProp.Height,
            .ePlacingPointX = TextureProp.PlacingPointX,
            .ePlacingPointY = TextureProp.PlacingPointY,
            .eWidth = TextureProp.Width,
            .nTransformation = TextureProp.Transformation
        }
    End Function

    ''' <summary>
    ''' Repeat is True only for 1. The transformation number is cast to the enum without a range
    ''' check, so a value outside the enum is kept as that number.
    ''' </summary>
    Friend Shared Function CopyData(pFTP As FACE_TEXTUREPROP) As TextureProp
        Return New TextureProp With {
            .Contrast = pFTP.eContrast,
            .DropX = pFTP.eDropX,
            .DropY = pFTP.eDropY,
            .Gloss = pFTP.eGloss,
            .Height = pFTP.eHeight,
            .PlacingPointX = pFTP.ePlacingPointX,
            .PlacingPointY = pFTP.ePlacingPointY,
            .Repeat = (pFTP.bRepeat = 1),
            .Transformation = CType(pFTP.nTransformation, TransformationEnum),
            .Width = pFTP.eWidth
        }
    End Function

    Public Shared Function Read(FileName As String, ByRef TextureProp As TextureProp) As ErrorCode
        Dim erc As ErrorCode
        Dim mftp As FACE_TEXTUREPROP = New FACE_TEXTUREPROP With {
            .dwSize = CUInt(Marshal.SizeOf(GetType(FACE_TEXTUREPROP)))
        }

        ' The conversion runs whatever the result, so the returned code decides whether the values
        ' mean anything; the single-argument overload below drops that code.
        erc = FACE_ReadTextureProperties(FileName, mftp)
        TextureProp = CopyData(mftp)

        Return erc
    End Function

    Public Shared Function Read(FileName As String) As TextureProp
        Dim tpToReturn As New TextureProp

        Read(FileName, tpToReturn)

        Return tpToReturn
    End Function
End Structure
