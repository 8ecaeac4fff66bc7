Partial Public Class Palette

    ''' <summary>
    ''' Represents different versions of Adobe Color Swatch (ACO) format.
    ''' </summary>
    ''' <remarks>Even though there exists versions 3 and 4 of the ACS format, 
    ''' Photoshop (6, 7, and CS) can only read and write files with versions 1 and 2.</remarks>
    Public Enum KnownVersion As Int32

        ''' <summary>
        ''' ACO files version 1. 
        ''' </summary>
        ''' <remarks>
        '''  ACO file version 1 is already obsoleted by its successor and only needed for backward compatibility.
        ''' </remarks>
        V1 = &H1

        ''' <summary>
        ''' ACO files version 2. The most common encountered version.
        ''' </summary>
        ''' <remarks>Must follow version 1 of the same file for backwards compatibility.</remarks>
        V2 = &H2

    End Enum

End Class
