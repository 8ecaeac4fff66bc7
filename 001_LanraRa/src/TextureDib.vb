''' <summary>
''' Texture variant reporting DIB as its type; it adds nothing beyond the base Read and Create.
''' </summary>
Public Class TextureDib
    Inherits Texture
    Friend Sub New(ByVal ObjectID As Integer)
        MyBase.New(ObjectID)
    End Sub
    Public Overrides ReadOnly Property [TextureType]() As TextureTypeEnum
        Get
            Return TextureTypeEnum.DIB
        End Get
    End Property
End Class
