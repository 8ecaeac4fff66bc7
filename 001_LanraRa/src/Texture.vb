''' <summary>
''' Abstract base for texture wrappers tied to one object through its ID, stored as Int16; CShort
''' throws OverflowException for IDs outside that range. Subclasses fix TextureType. Read and Create
''' both select the owning object before any native texture call. Read loads a texture file into the
''' native texture, then copies the native properties into TextureProp. Create converts the managed
''' data and properties to native structures and builds the texture, storing both values on the
''' wrapper only when creation succeeds.
''' </summary>
Public MustInherit Class Texture
    Protected ReadOnly _ShortObjectID As Int16

    Friend Sub New(ByVal ObjectID As Integer)
        _ShortObjectID = CShort(ObjectID)
    End Sub

    Public MustOverride ReadOnly Property [TextureType]() As TextureTypeEnum
    Public TextureProp As TextureProp
    Public TextureData As TextureData

    Public Function Read(ByVal Filename As String) As ErrorCode
        Dim erc As ErrorCode
        erc = Definitions.FACE_SelectObject(Me._ShortObjectID)
        If erc = ErrorCode.Success Then
            erc = Definitions.FACE_ReadTexture(Filename)
            If erc = ErrorCode.Success Then
                Dim udt_TextureProp As New Definitions.FACE_TEXTUREPROP
                udt_TextureProp.dwSize = Global.System.Runtime.InteropServices.Marshal.SizeOf(GetType(Definitions.FACE_TEXTUREPROP))
                erc = Definitions.FACE_GetTextureProperties(udt_TextureProp)
                Me.TextureProp = LanraRa.TextureProp.CopyData(udt_TextureProp)
            End If
        End If
        Return erc
    End Function


    Public Function Create(ByVal TextureData As TextureData, ByVal TextureProp As TextureProp) As ErrorCode
        Dim erc As ErrorCode
        erc = Definitions.FACE_SelectObject(Me._ShortObjectID)
        If erc = ErrorCode.Success Then
            Dim mudt_TextureData As Definitions.FACE_TEXTUREDATA = LanraRa.TextureData.CopyData(TextureData)

            Dim mudt_TextureProp As Definitions.FACE_TEXTUREPROP = LanraRa.TextureProp.CopyData(TextureProp)
            erc = Definitions.FACE_CreateTexture(mudt_TextureData, mudt_TextureProp)
            If erc = ErrorCode.Success Then
                Me.TextureProp = TextureProp
                Me.TextureData = TextureData
            End If
        End If
        Return erc
    End Function

End Class
