''' <summary>
''' Texture variant reporting File as its type. Within this class, the private Create only selects
''' the owning object. The shared ReadInfo reads texture info for a file by name, with no object
''' involved. The ByRef overload fills TextureInfo only on success and returns the code. The other
''' overload discards the code and returns a new TextureInfo, which stays at its default when the
''' read fails.
''' </summary>
Public Class TextureFile
    Inherits Texture
    Friend Sub New(ByVal ObjectID As Integer)

        MyBase.New(ObjectID)
    End Sub
    Public Overrides ReadOnly Property [TextureType]() As TextureTypeEnum
        Get
            Return TextureTypeEnum.File
        End Get
    End Property
    Private Overloads Function Create(ByVal TextureData As TextureData, ByVal TextureProp As TextureProp) As ErrorCode
        Return Definitions.FACE_SelectObject(Me._ShortObjectID)
    End Function
    Public Shared Function ReadInfo(ByVal FileName As String, ByRef TextureInfo As TextureInfo) As ErrorCode
        Dim mudt_Texture As New Definitions.FACE_TEXTUREINFO
        Dim erc As ErrorCode
        mudt_Texture.dwSize = Global.System.Runtime.InteropServices.Marshal.SizeOf(mudt_Texture)
        erc = Definitions.FACE_ReadTextureInfo(FileName, mudt_Texture)
        If erc = ErrorCode.Success Then
            TextureInfo = LanraRa.TextureInfo.CopyData(mudt_Texture)
        End If
        Return erc
    End Function
    Public Shared Function ReadInfo(ByVal FileName As String) As TextureInfo
        Dim mudt_TextureInfo As New TextureInfo
        ReadInfo(FileName, mudt_TextureInfo)
        Return mudt_TextureInfo
    End Function
End Class
