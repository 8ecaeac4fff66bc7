' Wraps one native scene object identified by a 16-bit ID. Highlighting and texture deletion first
' select the object by that ID and then call the native function, returning the first failing
' code. Object info is cached after its first read. Texture wrappers are created bound to the same
' ID, so later texture calls reach this object.
Imports System.Drawing

Public Class [Object]

    ''' <summary>
    ''' Empty until Info is first read or Scene.Objects sets it; once set it is never queried again.
    ''' </summary>
    Dim _ObjectInfo As ObjectInfo?

    Public Property [ObjectID]() As Int16


    Public Property Info() As ObjectInfo
        Get
            ' On the first read, the default ObjectInfo is cached before the native query, so a
            ' failed query leaves the default in place and later reads don't retry.
            If Not _ObjectInfo.HasValue Then
                _ObjectInfo = New ObjectInfo
                Dim erc As ErrorCode
                Dim udt_ObjectInfo As Definitions.FACE_OBJECTINFO = New Definitions.FACE_OBJECTINFO With {
        .dwSize = Global.System.Runtime.InteropServices.Marshal.SizeOf(GetType(Definitions.FACE_OBJECTINFO))}
                erc = Definitions.FACE_GetObjectInfo(udt_ObjectInfo)
                If erc = ErrorCode.Success Then
                    _ObjectInfo = LanraRa.ObjectInfo.CopyData(udt_ObjectInfo)
                End If
            End If
            Return _ObjectInfo
        End Get
        Friend Set(value As ObjectInfo)
            _ObjectInfo = value
        End Set
    End Property


    Public Function Highlight(ByVal Highlighted As Boolean) As ErrorCode
        ' Default highlight is a semi-transparent color (alpha 127, red 200, green 0, blue 100)
        ' with a shadow.
        Return Highlight(Highlighted, Color.FromArgb(127, 200, 0, 100), True)
    End Function
    ''' <summary>
    ''' The integer is read as a packed ARGB value before being passed on.
    ''' </summary>
    Public Function Highlight(ByVal Highlighted As Boolean, ByVal [Color] As Integer, ByVal [Shadow] As Boolean) As ErrorCode
        Return Highlight(Highlighted, Drawing.Color.FromArgb([Color]), [Shadow])
    End Function
    Public Function Highlight(ByVal Highlighted As Boolean, ByVal [Color] As Color, ByVal [Shadow] As Boolean) As ErrorCode
        Dim erc As ErrorCode
        Dim AbgrColor As Color

        erc = Definitions.FACE_SelectObject(Me.ObjectID)

        If erc = ErrorCode.Success Then
            ' Red and blue are swapped and alpha is forced to 127 whatever the input alpha; for
            ' example R=200, G=0, B=100 becomes &H7F6400C8.
            AbgrColor = Color.FromArgb(127, [Color].B, [Color].G, [Color].R)
            erc = Definitions.FACE_HighlightObject(If(Highlighted, 1, 0), CUInt(AbgrColor.ToArgb()), If([Shadow], 1, 0))
        End If
        Return erc
    End Function
    ''' <summary>
    ''' Returns Internal when Texture is Nothing after the Select, which happens when no case
    ''' matches and Nothing was passed in.
    ''' </summary>
    Public Function CreateTexture(ByRef [Texture] As [Texture], ByVal [TextureType] As TextureTypeEnum) As ErrorCode
        Select Case [TextureType]
            Case LanraRa.TextureTypeEnum.DIB
                [Texture] = New TextureDib(Me.ObjectID)
            Case LanraRa.TextureTypeEnum.File
                [Texture] = New TextureFile(Me.ObjectID)
            Case LanraRa.TextureTypeEnum.Color
                [Texture] = New TextureColor(Me.ObjectID)
        End Select
        If Not [Texture] Is Nothing Then
            Return ErrorCode.Success
        Else
            Return ErrorCode.Internal
        End If
    End Function
    ''' <summary>
    ''' Returns Nothing for a texture type that no case matches.
    ''' </summary>
    Public Function CreateTexture(ByVal [TextureType] As TextureTypeEnum) As Texture
        Select Case [TextureType]
            Case LanraRa.TextureTypeEnum.DIB
                Return New TextureDib(Me.ObjectID)
            Case LanraRa.TextureTypeEnum.File
                Return New TextureFile(Me.ObjectID)
            Case LanraRa.TextureTypeEnum.Color
                Return New TextureColor(Me.ObjectID)
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' The object is selected first because the native delete call takes no object ID.
    ''' </summary>
    Public Function DeleteTexture() As ErrorCode
        Dim erc As ErrorCode
        erc = Definitions.FACE_SelectObject(Me.ObjectID)
        If erc = ErrorCode.Success Then
            erc = Definitions.FACE_DeleteTexture()
        End If
        Return erc
    End Function

End Class
