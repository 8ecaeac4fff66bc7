''' <summary>
''' Kinds of data that can be dropped on the program besides photos, textures and colours.
''' </summary>
Public Class ColorScheme
End Class

Public Class FinishedTexture
End Class

Public Class FotoFullInformation
End Class
