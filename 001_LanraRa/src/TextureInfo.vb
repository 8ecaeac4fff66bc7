' Managed copy of the native texture-information record, with one CopyData for each direction and
' Read filling it from a file. Booleans are stored as 1 or 0 in the native record.
Imports System.Runtime.InteropServices

Public Structure TextureInfo
    Public Copyright As String
    Public Application As String
    Public Width As Integer
    Public Height As Integer
    Public ThumbnailImage As Boolean
    Public ThumbnailImageWidth As Integer
    Public ThumbnailImageHeight As Integer
    Public DesignImage As Boolean
    Public DesignImageWidth As Integer
    Public DesignImageHeight As Integer

    ''' <summary>
    ''' dwSize is set to the marshalled size of the native record; True becomes 1 and False becomes
    ''' 0.
    ''' </summary>
    Friend Shared Function CopyData(TextureInfo As TextureInfo) As FACE_TEXTUREINFO
        Return New FACE_TEXTUREINFO With {
            .dwSize = CUInt(Marshal.SizeOf(GetType(FACE_TEXTUREINFO))),
            .bDesignImage = If(TextureInfo.DesignImage, 1, 0),
            .bThumbnailImage = If(TextureInfo.ThumbnailImage, 1, 0),
            .nDesignImageHeight = TextureInfo.DesignImageHeight,
            .nDesignImageWidth = TextureInfo.DesignImageWidth,
            .nHeight = TextureInfo.Height,
            .nThumbnailImageHeight = TextureInfo.ThumbnailImageHeight,
            .nThumbnailImageWidth = TextureInfo.ThumbnailImageWidth,
            .nWidth = TextureInfo.Width,
            .szApplication = TextureInfo.Application,
            .szCopyright = TextureInfo.Copyright
        }
    End Function

    ''' <summary>
    ''' Only a flag equal to 1 reads back as True, so a native value of 2 gives False.
    ''' </summary>
    Friend Shared Function CopyData(pFTI As FACE_TEXTUREINFO) As TextureInfo
        Return New TextureInfo With {
            .Application = pFTI.szApplication,
            .Copyright = pFTI.szCopyright,
            .DesignImage = (pFTI.bDesignImage = 1),
            .DesignImageHeight = pFTI.nDesignImageHeight,
            .DesignImageWidth = pFTI.nDesignImageWidth,
            .Height = pFTI.nHeight,
            .ThumbnailImage = (pFTI.bThumbnailImage = 1),
            .ThumbnailImageHeight = pFTI.nThumbnailImageHeight,
            .ThumbnailImageWidth = pFTI.nThumbnailImageWidth,
            .Width = pFTI.nWidth
        }
    End Function

    Public Shared Function Read(FileName As String, ByRef TextureInfo As TextureInfo) As ErrorCode
        Dim erc As ErrorCode
        Dim mfti As FACE_TEXTUREINFO = New FACE_TEXTUREINFO With {
            .dwSize = CUInt(Marshal.SizeOf(GetType(FACE_TEXTUREINFO)))
        }

        ' The record is converted even when the call fails, so the caller always receives a value
        ' and must check the returned code to know whether it means anything.
        erc = FACE_ReadTextureInfo(FileName, mfti)
        TextureInfo = CopyData(mfti)

        Return erc
    End Function

    Public Shared Function Read(FileName As String) As TextureInfo
        ' The error code is discarded, so on failure the caller gets whatever the conversion
        ' produced, with no way to tell.
        Dim tiToReturn As New TextureInfo

        Read(FileName, tiToReturn)

        Return tiToReturn
    End Function
End Structure
