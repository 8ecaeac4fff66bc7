' Declares the entry points of the native face.dll library as P/Invoke functions, along with the
' structures and enumerations those calls exchange. Each function returns the library's Integer
' result unchanged. Structures are passed by reference, so the library reads the caller's fields,
' and anything it writes is copied back into the same variable. Each structure copies a native
' layout field by field, so changing a field's order, packing or fixed string or array size moves
' the byte offsets of every later field. Each structure begins with dwSize, and ErrorCode lists
' integer codes whose comments describe function results.
Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>
''' Members are Friend, so they can be called only from inside this assembly. Because Definitions is
''' a VB Module, its members are shared and can be called without the Definitions prefix.
''' </summary>
Public Module Definitions

#Region "API"

#Region "Image API"
    ''' <summary>
    ''' All declarations use these settings. ExactSpelling makes the runtime look up this exact
    ''' export name without trying an A-suffixed variant. SetLastError lets
    ''' Marshal.GetLastWin32Error be read straight after the call. face.dll is loaded at the first
    ''' call, so a missing library or export raises DllNotFoundException or
    ''' EntryPointNotFoundException at that point, not at startup.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_CreateImage(ByRef pFTD As FACE_TEXTUREDATA, ByRef pFTP As FACE_TEXTUREPROP) As Integer
    End Function
    ''' <summary>
    ''' Of the image calls, only the container calls take an image id. FACE_DrawImage,
    ''' FACE_GetImageInfo and the rest pass none, so the image they act on is not given in their
    ''' arguments.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_CreateImageContainer(ByVal nImageId As Integer) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_DeleteImageContainer(ByVal nImageId As Integer) As Integer
    End Function
    ''' <summary>
    ''' hDC is a raw device-context handle passed through as IntPtr. nDrawMode is a plain Integer,
    ''' so an enum value has to be converted with CInt. pRect is ByRef, so the Rect is passed by
    ''' address and may come back changed.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_DrawImage(ByVal hDC As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal xSize As Integer, ByVal ySize As Integer, ByVal nDrawMode As Integer, ByRef pRect As Rect) As Integer
    End Function
    ''' <summary>
    ''' FACE_IMAGEINFO is not blittable because it holds ByValTStr strings and a ByValArray. The
    ''' marshaler therefore copies it into a native buffer before the call and copies the buffer
    ''' back into the variable afterwards.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_GetImageInfo(ByRef pFII As FACE_IMAGEINFO) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_GetImageProperties(ByRef pFTP As FACE_TEXTUREPROP) As Integer
    End Function
    ''' <summary>
    ''' LPStr sends a NUL-terminated ANSI string (AnsiBStr is not implemented on Mono). A managed byte array
    ''' passed through pData has to be pinned, for example with GCHandle, for the duration of the
    ''' call.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_LoadImage(<MarshalAs(UnmanagedType.LPStr)> ByVal pszFilename As String, ByVal pData As IntPtr, ByVal nDataSize As Integer, ByVal nImageType As Integer) As Integer
    End Function
    ''' <summary>
    ''' Has the same parameters as FACE_DrawImage in the same order, so the same argument values fit
    ''' both calls.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_PrintImage(ByVal hDC As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal xSize As Integer, ByVal ySize As Integer, ByVal nDrawMode As Integer, ByRef pRect As Rect) As Integer
    End Function
    ''' <summary>
    ''' LPStr converts the filename to a temporary ANSI buffer that lives only for the call.
    ''' Characters outside the current ANSI code page are replaced during conversion, so such a path
    ''' may not reach the library as written.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_ReadImage(<MarshalAs(UnmanagedType.LPStr)> ByVal pszFilename As String, ByVal nImageType As Integer) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_ReadImageInfo(<MarshalAs(UnmanagedType.LPStr)> ByVal pszFilename As String, ByRef pFII As FACE_IMAGEINFO) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_SelectImageContainer(ByVal nImageId As Integer) As Integer
    End Function
#Region "Read/Write File Info"
    ''' <summary>
    ''' The "2" variants take the same first three parameters plus a FACE_IMAGEEXTRAINFO. Which form
    ''' to call depends on whether that extra structure is wanted.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_ReadImageFileInfo(<MarshalAs(UnmanagedType.LPStr)> ByVal pszFilename As String, ByRef pFTD As FACE_TEXTUREDATA, ByRef pFTP As FACE_TEXTUREPROP) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_ReadImageFileInfo2(<MarshalAs(UnmanagedType.LPStr)> ByVal pszFilename As String, ByRef pFTD As FACE_TEXTUREDATA, ByRef pFTP As FACE_TEXTUREPROP, ByRef pFIEI As FACE_IMAGEEXTRAINFO) As Integer
    End Function
    ''' <summary>
    ''' These calls write to a file, but their structures still go ByRef. The library receives the
    ''' addresses of the caller's variables, and any change it makes is copied back.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_WriteImageFileInfo(<MarshalAs(UnmanagedType.LPStr)> ByVal pszFilename As String, ByRef pFTD As FACE_TEXTUREDATA, ByRef pFTP As FACE_TEXTUREPROP) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_WriteImageFileInfo2(<MarshalAs(UnmanagedType.LPStr)> ByVal pszFilename As String, ByRef pFTD As FACE_TEXTUREDATA, ByRef pFTP As FACE_TEXTUREPROP, ByRef pFIEI As FACE_IMAGEEXTRAINFO) As Integer
    End Function
#End Region
#End Region

#Region "Object API"
    ''' <summary>
    ''' pRect is passed by reference, so the Rect variable supplied can be filled by the call. x and
    ''' y go by value.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_GetObjectFromPoint(ByVal x As Integer, ByVal y As Integer, ByRef pRect As Rect) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_GetObjectInfo(ByRef pFOI As FACE_OBJECTINFO) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_GetObjectProperties(ByRef pFOP As FACE_OBJECTPROP) As Integer
    End Function
    ''' <summary>
    ''' dwColor is UInt32, so a 32-bit colour with the top bit set fits without overflow. bHighlight
    ''' and bShadow are Integer, and CInt(True) in VB gives -1, not 1.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_HighlightObject(ByVal bHighlight As Integer, ByVal dwColor As UInt32, ByVal bShadow As Integer) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_IsAllowedOnObject(ByRef pFCI As FACE_COPYRIGHTINFO) As Integer
    End Function
    ''' <summary>
    ''' Of the object calls, only SelectObject takes an object number. The Get, Set and Highlight
    ''' object calls pass only structures or flags.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_SelectObject(ByVal nObject As Integer) As Integer
    End Function
    ''' <summary>
    ''' FACE_OBJECTPROP holds only an integer and doubles at explicit offsets, so it is blittable.
    ''' Passing it ByRef lets the marshaler pin the variable and hand over its own memory rather
    ''' than a copy.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_SetObjectProperties(ByRef pFOP As FACE_OBJECTPROP) As Integer
    End Function
#End Region

#Region "Scene API"
    ''' <summary>
    ''' The scene container calls mirror the image ones. Only they and SelectSceneContainer carry a
    ''' scene id.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_CreateSceneContainer(ByVal nSceneId As Integer) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_DeleteSceneContainer(ByVal nSceneId As Integer) As Integer
    End Function
    ''' <summary>
    ''' Unlike FACE_PrintScene below, this call takes a Rect by reference.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_DrawScene(ByVal hDC As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal xSize As Integer, ByVal ySize As Integer, ByVal nDrawMode As Integer, ByRef pRect As Rect) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_GetSceneInfo(ByRef pFSI As FACE_SCENEINFO) As Integer
    End Function
    ''' <summary>
    ''' Has the same filename, pointer and size shape as FACE_LoadImage but no image type, so the
    ''' pinning rule stated there applies to pData here as well.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_LoadScene(<MarshalAs(UnmanagedType.LPStr)> ByVal pszFilename As String, ByVal pData As IntPtr, ByVal nDataSize As Integer) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_LoadSceneInfo(ByVal pData As IntPtr, ByVal nDataSize As Integer, ByRef pFSI As FACE_SCENEINFO) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_PrintScene(ByVal hDC As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal xSize As Integer, ByVal ySize As Integer, ByVal nDrawMode As Integer) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_ReadScene(<MarshalAs(UnmanagedType.LPStr)> ByVal pszFilename As String) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_ReadSceneInfo(<MarshalAs(UnmanagedType.LPStr)> ByVal pszFilename As String, ByRef pFSI As FACE_SCENEINFO) As Integer
    End Function
    ''' <summary>
    ''' Takes no arguments, so the scene it renders is not named in the call.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_RenderScene() As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_SelectSceneContainer(ByVal nSceneId As Integer) As Integer
    End Function
#Region "Write"
    ''' <summary>
    ''' FACE_FILEFORMATINFO carries pViewInfo as a bare IntPtr. The marshaler passes only that
    ''' address, so any memory behind it is allocated by the caller and must stay valid for the
    ''' whole call.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_WriteScene(<MarshalAs(UnmanagedType.LPStr)> ByVal pszFilename As String, ByRef pFFFI As FACE_FILEFORMATINFO) As Integer
    End Function
#End Region
#End Region

#Region "Surface API"
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_GetSurfaceInfo(ByRef pFSI As FACE_SURFACEINFO) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_SelectSurface(ByVal nSurface As Integer) As Integer
    End Function
#End Region

#Region "System API"
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_EnableLog(ByVal bEnable As Integer) As Integer
    End Function
    ''' <summary>
    ''' Declared as a Sub, so no result can be checked after it.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Sub FACE_ExitSystem()
    End Sub
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_GetPluginInfo(ByRef pFPI As FACE_PLUGININFO) As Integer
    End Function
    ''' <summary>
    ''' FACE_INITINFO goes by reference, and its szKeyFile string is copied into a 260-byte inline
    ''' buffer.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_InitSystem(ByRef pFII As FACE_INITINFO) As Integer
    End Function
#End Region

#Region "Texture API"
    ''' <summary>
    ''' Takes the same two structures as FACE_CreateImage.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_CreateTexture(ByRef pFTD As FACE_TEXTUREDATA, ByRef pFTP As FACE_TEXTUREPROP) As Integer
    End Function
    ''' <summary>
    ''' Takes no arguments, so the texture it deletes is not named in the call.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_DeleteTexture() As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_GetTextureInfo(ByRef pFTI As FACE_TEXTUREINFO) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_GetTextureProperties(ByRef pFTP As FACE_TEXTUREPROP) As Integer
    End Function
    ''' <summary>
    ''' VBByRefStr passes the string by reference as ANSI and copies any change the library makes
    ''' back into pszFilename. The LPStr parameters elsewhere are input only.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_LoadTexture(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef pszFilename As String, ByVal pData As IntPtr, ByVal nDataSize As Integer) As Integer
    End Function
    ''' <summary>
    ''' These read from a caller-supplied buffer instead of a file. Only the address in pData
    ''' crosses to the library, so the buffer must stay pinned for the call, as with FACE_LoadImage.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_LoadTextureInfo(ByVal pData As IntPtr, ByVal nDataSize As Integer, ByRef pFTI As FACE_TEXTUREINFO) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_LoadTextureProperties(ByVal pData As IntPtr, ByVal nDataSize As Integer, ByRef pFTP As FACE_TEXTUREPROP) As Integer
    End Function
    ''' <summary>
    ''' Like FACE_LoadTexture, this uses VBByRefStr, so the string variable passed in may be changed
    ''' by the call. FACE_ReadTextureInfo and FACE_ReadTextureProperties below take LPStr instead.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_ReadTexture(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef pszFilename As String) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_ReadTextureInfo(<MarshalAs(UnmanagedType.LPStr)> ByVal pszFilename As String, ByRef pFTI As FACE_TEXTUREINFO) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_ReadTextureProperties(<MarshalAs(UnmanagedType.LPStr)> ByVal pszFilename As String, ByRef pFTP As FACE_TEXTUREPROP) As Integer
    End Function
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_SetTextureProperties(ByRef pFTP As FACE_TEXTUREPROP) As Integer
    End Function
#End Region

#Region "UserData API"
    ''' <summary>
    ''' pUserData is a caller buffer passed only as an address. nUserDataSize goes by reference, so
    ''' the library can write a size back into the caller's variable. ErrorCode.BufferSize describes
    ''' a buffer that is too small.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_LoadUserData(ByVal pData As IntPtr, ByVal nDataSize As Integer, ByVal pUserData As IntPtr, ByRef nUserDataSize As Integer) As Integer
    End Function
    ''' <summary>
    ''' Has the same buffer and size contract as FACE_LoadUserData, but the source is a file named
    ''' by an ANSI string.
    ''' </summary>
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_ReadUserData(<MarshalAs(UnmanagedType.LPStr)> ByVal pszFilename As String, ByVal pUserData As IntPtr, ByRef nUserDataSize As Integer) As Integer
    End Function
#End Region

#Region "General API"
    ' Returns a pointer to the descriptive text of an error; Marshal.PtrToStringAnsi reads it.
    <DllImport("face.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Friend Function FACE_GetErrorDescription(ByVal nError As Integer) As IntPtr
    End Function

#End Region

#End Region

#Region "Structures"

#Region "API"

#Region "COPYRIGHTINFO"
    ''' <summary>
    ''' StructLayout defaults to the ANSI character set, so each ByValTStr is an inline block of 64
    ''' single-byte characters including the terminator and holds at most 63 characters. The native
    ''' size is 4 + 64 + 64 = 132 bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Friend Structure FACE_COPYRIGHTINFO
        Public dwSize As UInteger
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=64)> Public szCopyright As String
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=64)> Public szApplication As String
    End Structure
#End Region

#Region "FILEFORMATINFO"
    ''' <summary>
    ''' Three UIntegers take 12 bytes, then the IntPtr. In a 32-bit process that gives 16 bytes. In
    ''' a 64-bit process the pointer is aligned to offset 16, giving 24 bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Friend Structure FACE_FILEFORMATINFO
        Public dwSize As UInteger
        Public dwFileType As UInteger
        Public dwFlags As UInteger
        Public pViewInfo As IntPtr
    End Structure
#End Region

#Region "ImageEXTRAINFO"
    ''' <summary>
    ''' Matches FACE_COPYRIGHTINFO field for field (132 bytes) but is a separate type, so a value of
    ''' one cannot be passed where the other is declared.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Friend Structure FACE_IMAGEEXTRAINFO
        Public dwSize As UInteger
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=64)> Public szCopyright As String
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=64)> Public szApplication As String
    End Structure
#End Region

#Region "IMAGEINFO"
    ''' <summary>
    ''' Offsets under default packing: dwSize 0, the two strings 4 and 68, the seven Integers from
    ''' 132 to 160, eDpiX 160 and eDpiY 168 (already 8-aligned), dwPalette 176 to 1200, nCompression
    ''' 1200 and nImageCount 1204. The total is 1208 bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Friend Structure FACE_IMAGEINFO
        Public dwSize As UInteger
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=64)> Public szCopyright As String
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=64)> Public szApplication As String
        Public nWidth As Integer
        Public nHeight As Integer
        Public nColorChannels As Integer
        Public nBitDepth As Integer
        Public bAlphaChannel As Integer
        Public nColorSpace As Integer
        Public nFileType As Integer
        Public eDpiX As Double
        Public eDpiY As Double
        ''' <summary>
        ''' ByValArray embeds 256 four-byte entries (1024 bytes) inline. If the managed array is
        ''' shorter than 256 when the structure is marshaled in, the marshaler throws because the
        ''' length does not match the layout.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeConst:=256, arraySubType:=UnmanagedType.U4)> Public dwPalette() As UInt32
        Public nCompression As Integer
        Public nImageCount As Integer
    End Structure
#End Region

#Region "INITINFO"
    ''' <summary>
    ''' Size is 4 + 260 + 4 + 4 = 272 bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Friend Structure FACE_INITINFO
        Public dwSize As UInteger
        ''' <summary>
        ''' Holds at most 259 ANSI characters plus the terminator.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=260)> Public szKeyFile As String
        Public nRenderQuality As Integer
        Public bLoadFilePlugins As Integer
    End Structure
#End Region

#Region "OBJECTINFO"
    ''' <summary>
    ''' Contains a Rect and two IntPtr fields, so its native size depends on Rect's layout and on
    ''' whether the process is 32-bit or 64-bit.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Friend Structure FACE_OBJECTINFO
        Public dwSize As UInteger
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=64)> Public szName As String
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=64)> Public szApplication As String
        Public bProtection As Integer
        Public nParent As Integer
        Public nChildCount As Integer
        ''' <summary>
        ''' The marshaler copies only this pointer value, not the memory it points to. The same
        ''' holds for arSurface below, so anything behind them has to be read from native memory
        ''' with Marshal methods.
        ''' </summary>
        Public arChild As IntPtr
        Public rcObject As Rect
        Public bIsColorObject As Integer
        Public nSurfaceCount As Integer
        Public arSurface As IntPtr
    End Structure
#End Region

#Region "OBJECTPROP"
    ''' <summary>
    ''' The explicit offsets pack the doubles straight after the 4-byte dwSize with no padding:
    ''' eDesignReferenceOffsetX at 4 and eDesignReferenceOffsetY at 12. Marshal.SizeOf gives 4 + 8 +
    ''' 8 = 20 bytes. Under default sequential layout the first double would move to 8 and the size
    ''' would grow to 24.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit, Pack:=4)> Friend Structure FACE_OBJECTPROP
        <FieldOffset(0)> <MarshalAs(UnmanagedType.U4)> Public dwSize As UInteger
        <FieldOffset(4)> <MarshalAs(UnmanagedType.R8)> Public eDesignReferenceOffsetX As Double
        <FieldOffset(12)> <MarshalAs(UnmanagedType.R8)> Public eDesignReferenceOffsetY As Double
    End Structure
#End Region

#Region "PLUGINFORMATINFO"
    ''' <summary>
    ''' Size is 3 × 4 + 3 × 260 = 792 bytes. Each string holds at most 259 characters.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Friend Structure FACE_PLUGINFORMATINFO
        Public dwSize As UInteger
        Public dwFlags As UInteger
        Public dwID As UInteger
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=260)> Public szDefaultExt As String
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=260)> Public szExtList As String
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=260)> Public szFilter As String
    End Structure
#End Region

#Region "PLUGININFO"
    ''' <summary>
    ''' The four 4-byte fields end at 16, which is already 8-aligned. The pointer therefore sits at
    ''' 16 in both 32-bit and 64-bit processes, giving 20 or 24 bytes in total.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Friend Structure FACE_PLUGININFO
        Public dwSize As UInteger
        Public dwLanguageID As UInteger
        Public nFormatCount As Integer
        Public dwFormatSize As UInteger
        ''' <summary>
        ''' Only the pointer value is marshaled. Any structures behind it stay in native memory
        ''' until read from there.
        ''' </summary>
        Public arFormatInfo As IntPtr
    End Structure
#End Region

#Region "SCENEINFO"
    ''' <summary>
    ''' Unlike FACE_TEXTUREINFO, it has only szCopyright and no szApplication. Size is 4 + 64 + 9 ×
    ''' 4 = 104 bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Friend Structure FACE_SCENEINFO
        Public dwSize As UInteger
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=64)> Public szCopyright As String
        Public nWidth As Integer
        Public nHeight As Integer
        Public nObjectCount As Integer
        Public bThumbnailImage As Integer
        Public nThumbnailImageWidth As Integer
        Public nThumbnailImageHeight As Integer
        Public bThumbnailObject As Integer
        Public nThumbnailObjectWidth As Integer
        Public nThumbnailObjectHeight As Integer
    End Structure
#End Region

#Region "SURFACEINFO"
    ''' <summary>
    ''' szName ends at 68, so default packing inserts 4 bytes of padding before eWidth. eWidth sits
    ''' at 72 and eHeight at 80, for 88 bytes in total.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Friend Structure FACE_SURFACEINFO
        Public dwSize As UInteger
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=64)> Public szName As String
        Public eWidth As Double
        Public eHeight As Double
    End Structure
#End Region

#Region "TEXTUREDATA"
    ''' <summary>
    ''' The IntPtr fields make the layout depend on process bitness. After 20 bytes of Integers and
    ''' the 1024-byte palette, pImageData sits at 1044 in a 32-bit process but at 1048 in a 64-bit
    ''' one, after 4 bytes of padding.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Friend Structure FACE_TEXTUREDATA
        Public dwSize As UInteger
        Public nTextureType As Integer
        Public nWidth As Integer
        Public nHeight As Integer
        Public nBitCount As Integer
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=256, arraySubType:=UnmanagedType.U4)> Public dwPalette() As UInteger
        ''' <summary>
        ''' Only the address is passed. The caller owns the image memory behind pImageData and
        ''' pMaskData and must keep it valid for the call.
        ''' </summary>
        Public pImageData As IntPtr
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=260)> Public szImageFile As String
        Public nColorTranslation As Integer
        Public dwColor As UInteger
        Public nTextureSize As Integer
        Public nTextureScaling As Integer
        Public pMaskData As IntPtr
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=260)> Public szMaskFile As String
    End Structure
#End Region

#Region "TEXTUREINFO"
    <StructLayout(LayoutKind.Sequential)> Friend Structure FACE_TEXTUREINFO
        Public dwSize As UInteger
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=64)> Public szCopyright As String
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=64)> Public szApplication As String
        Public nWidth As Integer
        Public nHeight As Integer
        Public bThumbnailImage As Integer
        Public nThumbnailImageWidth As Integer
        Public nThumbnailImageHeight As Integer
        Public bDesignImage As Integer
        Public nDesignImageWidth As Integer
        Public nDesignImageHeight As Integer
    End Structure
#End Region

#Region "TEXTUREPROP"
    ''' <summary>
    ''' Pack 4 keeps each double on a 4-byte boundary: dwSize 0, eGloss 4, eContrast 12, bRepeat 20,
    ''' eDropX 24, and so on through eHeight 64 and nTransformation 72. The total is 76 bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, pack:=4)> Friend Structure FACE_TEXTUREPROP
        Public dwSize As UInteger
        Public eGloss As Double
        Public eContrast As Double
        Public bRepeat As Integer
        Public eDropX As Double
        Public eDropY As Double
        Public ePlacingPointX As Double
        Public ePlacingPointY As Double
        Public eWidth As Double
        Public eHeight As Double
        Public nTransformation As Integer
    End Structure

    ''' <summary>
    ''' It has the same fields as FACE_TEXTUREPROP, and R8 is already the default for Double, so
    ''' only the packing differs. With 8-byte alignment, eGloss moves to 8 and bRepeat to 24, eDropX
    ''' is padded to 32, and nTransformation lands at 80. The total is 88 bytes instead of 76.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Friend Structure FACE_TEXTUREPROP2
        Public dwSize As UInteger
        <MarshalAs(UnmanagedType.R8)> Public eGloss As Double
        <MarshalAs(UnmanagedType.R8)> Public eContrast As Double
        Public bRepeat As Integer
        <MarshalAs(UnmanagedType.R8)> Public eDropX As Double
        <MarshalAs(UnmanagedType.R8)> Public eDropY As Double
        <MarshalAs(UnmanagedType.R8)> Public ePlacingPointX As Double
        <MarshalAs(UnmanagedType.R8)> Public ePlacingPointY As Double
        <MarshalAs(UnmanagedType.R8)> Public eWidth As Double
        <MarshalAs(UnmanagedType.R8)> Public eHeight As Double
        Public nTransformation As Integer
    End Structure
#End Region

#Region "VIEWINFO"
    ''' <summary>
    ''' eScale follows the Rect, so its offset depends on Rect's size rounded up to an 8-byte
    ''' boundary.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Friend Structure FACE_VIEWINFO
        Public dwSize As UInteger
        Public nScaleFlags As UInteger
        Public rcView As Rect
        Public eScale As Double
    End Structure
#End Region

#End Region

#End Region

End Module

#Region "Enums"
#Region "BASIC"
    ''' <summary>
    ''' Codes fall into bands. 1 to 5 cover library loading and general failure, 10 to 18 file
    ''' operations, 19 to 25 security, memory and data, and 30 to 57 system state, ids and
    ''' arguments. 500, 501 and 800 stand apart without descriptions. Gaps such as 3, 4 and 6 to 9
    ''' have no member, so casting such an integer to ErrorCode gives an unnamed value.
    ''' </summary>
    Public Enum ErrorCode
        Success = 0 'The function returned without error'

        DllLoad = 1 'The dynamic link library could not be located or fit
        DllVersion = 2 'The version of the dynamic link library does not fit
        General = 5 'An error has occurred

        Read = 10 'An error has occurred during an open file IO operation
        EOF = 11 'A function that read or write tried to read past the end of file
        Write = 12 'An error has occurred during an open file IO operation
        Create = 13 'A function tried to create a file that already exists
        Open = 14 'The file that was to be opened is busy or does not exist
        Close = 15 'Closing file failed
        Seek = 16 'A function tried to seek to a position that does not exist
        Flush = 17 'Writing to file failed
        Resize = 18 'Resizing a file failed

        Crypt = 19 'An error has occurred during a security operation
        Memory = 20 'The required memory is not available
        Wrong = 21 'Something went wrong
        Data = 22 'The database or file contains invalid data
        Internal = 23 'An internal error has occurred
        Implement = 24 'This function is not implemented for your version
        BadPointer = 25 'A function tried to read or write memory outside a bound pointer

        Init = 30 'The system has not been initialized yet
        InvalidCopyright = 31 'The structure value 'CopyrightStruct.Copyright' is invalid
        Protection = 32 'The structure value 'ObjectPropStruct.Protection' is invalid
        NullPointer = 33 'The passed pointer is NULL
        InvalidParam = 34 'A passed parameter is invalid
        NoSelection = 35 'No selection in container
        InvalidStructureSize = 36 'The specified structure size does not match
        InvalidObject = 37 'Invalid Local Object Id
        DuplicateId = 38 'Duplicate Id found
        InvalidId = 39 'Invalid Network/Scene/Object Id
        NoTexture = 40 'Texture file not found
        InvalidStructValue = 41 'The structure value is invalid
        ObjectProtection = 42 'Object is protected
        NotAllowed = 43 'The action is not allowed
        InvalidTextureSize = 44 'The texture size is invalid
        BufferSize = 45 'The buffer size is too small
        UnsupportedImageDepth = 46 'Unsupported Image Depth
        UnsupportedImageFormat = 47 'Unsupported Image Format
        InvalidImageFormat = 48 'The image format is invalid
        NoScene = 49 'Scene with Id is not existent
        NoImage = 50 'Image with Id is not existent
        InvalidMaskFile = 51 'The mask file is invalid
        ReadMaskFile = 52 'The mask file can not be read
        ''' <summary>
        ''' Brackets let the reserved VB keyword Interface be used as a member name. Code refers to
        ''' it as ErrorCode.Interface.
        ''' </summary>
        [Interface] = 53 'A required interface was not found
        LoadPlugin = 54 'Error loading plugin
        Registry = 55 'Error while loading data from registry
        ColorObject = 56 'A color object was expected
        InvalidSurface = 57 'The surface is invalid

        JPEG = 500
        PNG = 501
        File = 800
    End Enum

    ''' <summary>
    ''' Flags values combine with Or, for example Stretch Or Antialias = 3. Normal is 0 and adds no
    ''' bit, so testing for it with And always yields 0.
    ''' </summary>
    <Flags()> Public Enum DrawModeEnum
        Normal = 0
        Stretch = 1
        Antialias = 2
    End Enum

    ''' <summary>
    ''' A plain enum, not flags. Plugin at 100 is separate from the 0 to 2 range.
    ''' </summary>
    Public Enum FileTypeEnum
        JPG = 0
        BMP = 1
        PNG = 2
        Plugin = 100
    End Enum

    ''' <summary>
    ''' Two bands: 0 to 3, and 1000 and 1001. No values fall between them.
    ''' </summary>
    Public Enum ImageTypeEnum
        SceneThumb = 0
        ObjectThumb = 1
        DesignThumb = 2
        Design = 3
        InfoThumb = 1000
        FileThumb = 1001
    End Enum

    ''' <summary>
    ''' Zero is High, so an Integer left at its default value of 0 reads as High.
    ''' </summary>
    Public Enum RenderQualityEnum
        High = 0
        Low = 1
    End Enum

    ''' <summary>
    ''' Declares a single bit, 1. It is tested with And against a UInteger flags value after
    ''' conversion.
    ''' </summary>
    <Flags()> Public Enum PluginFormatInfoFlagsEnum
        WriteSupport = 1
    End Enum
#End Region
#End Region
