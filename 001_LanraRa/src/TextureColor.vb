' Solid-color texture for one object. Create selects the object, deletes its current native
' texture and builds a new one from the color, keeping the native data and property structures in
' fields. Setting Color reruns Create with the last native properties and updates the stored color
' only when that succeeds.
Imports System.Drawing

Public Class TextureColor
    Inherits Texture
    Friend Sub New(ByVal ObjectID As Integer)
        MyBase.New(ObjectID)
    End Sub
    Public Overrides ReadOnly Property [TextureType]() As TextureTypeEnum
        Get
            Return TextureTypeEnum.Color
        End Get
    End Property

    Public Overloads Function Create(ByVal Color As Color, ByVal TextureProp As TextureProp) As ErrorCode
        Dim erc As ErrorCode = Definitions.FACE_SelectObject(Me._ShortObjectID)
        If erc = ErrorCode.Success Then
            'Delete the current texture ptr
            erc = Definitions.FACE_DeleteTexture()
            ' Create a new texture
            Dim udt_TextureData As New TextureData With {.Color = Color, .ImageFile = Color.ToString, .TextureType = Me.TextureType}
            _pFTD = LanraRa.TextureData.CopyData(udt_TextureData)
            _pFTP = LanraRa.TextureProp.CopyData(TextureProp)
            erc = Definitions.FACE_CreateTexture(_pFTD, _pFTP)
        End If
        Return erc
    End Function
    Dim _Color As New Color

    Dim _pFTD As Definitions.FACE_TEXTUREDATA
    Dim _pFTP As Definitions.FACE_TEXTUREPROP
    Public Property [Color]() As Color
        Get
            Return _Color
        End Get
        Set(ByVal value As Color)
            ' Before any Create, _pFTP is a default structure, so a first assignment passes
            ' default properties.
            If Create(value, LanraRa.TextureProp.CopyData(_pFTP)) = ErrorCode.Success Then _Color = value
        End Set
    End Property
End Class
