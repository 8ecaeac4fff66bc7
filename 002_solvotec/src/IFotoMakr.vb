''' <summary>
''' Messages the program's parts send each other through the message pool.
''' </summary>
Public Enum FotoMakrMessage
    SelectedFotoChanged
    RedrawFoto
End Enum

''' <summary>
''' A window of the program.
''' </summary>
Public Interface ISolvoTec
End Interface

''' <summary>
''' What the message pool calls on the main window: a message with its data, and the texture
''' dimension lock.
''' </summary>
Public Interface IFotoMakr
    Sub SendMessage(ByVal aMessage As FotoMakrMessage, ByVal aData As Object)
    Property TextureDimensionLocked As Boolean
End Interface
