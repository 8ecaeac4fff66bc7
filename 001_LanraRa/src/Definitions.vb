Imports System.Runtime.InteropServices

''' <summary>
''' Contains all functions which call the facedll.dll API functions
''' </summary>
''' <remarks>
''' <para>
''' Since some calling functions return unsigned 32 bit values the large value types must be used as return values to recieve the unsigned value correctly. In general if the high bit is set the value will be considered negative as in int or long.
''' </para>
''' <para>
''' resource for converting function prototypes http://www.codeproject.com/Articles/2428/How-to-import-API-functions-and-structures-to-VB-N
''' </para>
''' </remarks>
Partial Module Definitions

    ''' <summary>
    ''' Specifies the maximum size (in bytes) of a drag & drop header.
    ''' </summary>
    Public Const MAX_HEADER_SIZE As Integer = 64

    ''' <summary>
    ''' Specifies the maximum size (in bytes) of a clipboard header.
    ''' </summary>
    Public Const MAX_CLIPBOARDHEADER_SIZE As Integer = 1024

    ''' <summary>
    ''' Specifies the maximum size (in bytes) for a face file. If you want to
    ''' embed this string to a dialog's resource, you must use *.rc and edit this
    ''' value for your resource.
    ''' </summary>
    Public Const MAX_FACE_STRING_LENGTH As Integer = 2 * (MAX_PATH + 1)

    ''' <summary>
    ''' Specifies the Windows CE maximum size of a path.
    ''' </summary>
    Public Const MAX_PATH As Integer = 260

    ''' <summary>
    ''' Just a simple macro to set a large value for the input value Value.
    ''' </summary>
    ''' <param name="Value">the value Value to convert.</param>
    ''' <returns>an unsigned 32 bit value</returns>
    Public Function FACE_LARGE_UVAL(ByVal Value As UInt32) As ULong
        ' The shift is done on the 32-bit UInt32 before the result is widened to ULong, so
        ' bits 16 to 31 of Value are shifted out and only the low 16 bits survive, moved into
        ' the upper half. For example, Value 3 gives 196608 (3 * 65536), and Value 65536 gives
        ' 0. The ULong return type adds no range beyond 32 bits here.
        Return Value << 16
    End Function

    ''' <summary>
    ''' Simple macro to generate a valid ObjectID from an object number.
    ''' </summary>
    ''' <param name="ObjectNumber">a valid nObjectNumber</param>
    ''' <returns>an unsigned 32 bit identifier, which ObjectID you can use in the functions.</returns>
    Public Function FACE_MAKE_OBJECTID(ByVal ObjectNumber As Int16) As Int32
        ' CInt must come before the shift. VB masks the shift count of a Short to 0..15, so
        ' ObjectNumber << 16 on the Int16 itself would shift by 0 and return the number
        ' unchanged. After widening, the object number sits in the upper 16 bits and the lower
        ' 16 bits are zero. For example, 2 gives 131072 (&H20000). A negative number is
        ' sign-extended first, so -1 gives -65536 (&HFFFF0000).
        Return CInt(ObjectNumber) << 16
    End Function

    ''' <summary>
    ''' Simple macro to generate a valid SurfaceID from an surface number.
    ''' </summary>
    ''' <param name="SurfaceNumber">a valid nSurfaceNumber</param>
    ''' <returns>an unsigned 32 bit identifier, which can be used as a valid SurfaceID.</returns>
    Public Function FACE_MAKE_SURFACEID(ByVal SurfaceNumber As Int16) As Int32
        ' The surface number is returned unshifted, so it lies in the lower 16 bits, the half
        ' that FACE_MAKE_OBJECTID leaves zero. For example, 5 gives 5. A negative number
        ' widens with sign extension and fills the upper half too, so -1 gives -1.
        Return SurfaceNumber
    End Function

    '#region Standard Image Functions

    ''' <summary>
    ''' Frees an already used image container. Sets the internal pointers to zero and frees all allocated memory.
    ''' </summary>
    ''' <param name="nImageID">identifier for the image container</param>
    ''' <returns>one of the corresponding error codes</returns>
    ''' <seealso cref="faceapi.h"></seealso>
    Public Declare Function FACE_DeleteImageContainer Lib "facedll.dll" (ByVal nImageID As Int32) As ErrorCode
    ''' <summary>
    ''' Draws the picture using the given handle of the device context at the desired position.
    ''' </summary>
    ''' <param name="HandleDeviceContext">the handle of the device context in which the image is to be drawn</param>
    ''' <param name="x">the x coordinate of the left edge of the drawing area</param>
    ''' <param name="y">the y coordinate of the upper edge of the drawing area</param>
    ''' <param name="nXSize">the width of the drawing area</param>
    ''' <param name="nYSize">the height of the drawing area</param>
    ''' <param name="nMode">the drawing mode one of the corresponding flags (one of the supported constants Image Drawing Modes: FACE_DRAW_IMAGE_NORMAL or FACE_DRAW_IMAGE_FIT)</param>
    ''' <param name="rcView">a Rect structure specifying the clipping region</param>
    ''' <returns>one of the corresponding error codes</returns>
    ''' <seealso cref="faceapi.h"></seealso>
    Public Declare Function FACE_DrawImage Lib "facedll.dll" (ByVal HandleDeviceContext As IntPtr, ByVal x As Int32, ByVal y As Int32, ByVal nXSize As Int32, ByVal nYSize As Int32, ByVal nMode As Int32, ByRef rcView As Rect) As ErrorCode
    ''' <summary>
    ''' Stores image information of the current image into the FACE_IMAGEINFO structure.
    ''' </summary>
    ''' <param name="pFII">a pointer to a FACE_IMAGEINFO structure</param>
    ''' <returns>one of the corresponding error codes</returns>
    ''' <seealso cref="faceapi.h"></seealso>
    Public Declare Function FACE_GetImageInfo Lib "facedll.dll" (ByRef pFII As FACE_IMAGEINFO) As ErrorCode

    ''' <summary>
    ''' Creates a new image container with the identifier nImageID.
    ''' </summary>
    ''' <param name="nImageID">identifier for the new image container</param>
    ''' <returns>one of the corresponding error codes</returns>
    ''' <seealso cref="faceapi.h"></seealso>
    Public Declare Function FACE_CreateImageContainer Lib "facedll.dll" (ByVal nImageID As Int32) As ErrorCode
    ''' <summary>
    ''' Reads the desired image depending on nObjectID or FACE_IMG_xxx. Supported image types include FACE_IMG_FLAT, FACE_IMG_REFLECTION and FACE_IMG_BUMP as well as object thumb images specified by the corresponding nObjectID (regular object id flag).
    ''' </summary>
    ''' <param name="szFileName">a filename to the face file</param>
    ''' <param name="nObjectID">a valid Object ID (nObjectNumber shifted left 16 bit) or valid image type (FACE_IMG_FLAT, FACE_IMG_REFLECTION or FACE_IMG_BUMP)</param>
    ''' <returns>one of the corresponding error codes</returns>
    ''' <remarks>As the image itself is always stored as a 32 bit image, no bit count is specified. The bitmap will be reduced automatically if the graphic card is set to run in less than a 32 bit graphic mode. The image data is stored as BGRA and flipped vertically.</remarks>
    ''' <seealso cref="faceapi.h"></seealso>
    Public Declare Function FACE_ReadImage Lib "facedll.dll" (ByVal szFileName As String, ByVal nObjectID As Int32) As ErrorCode
    ''' <summary>
    ''' Selects the image container (created by the function FACE_CreateImageContainer) with the identifier nImageID.
    ''' </summary>
    ''' <param name="nImageID">identifier for the new image container</param>
    ''' <returns>one of the corresponding error codes</returns>
    ''' <seealso cref="faceapi.h"></seealso>
    Public Declare Function FACE_SelectImageContainer Lib "facedll.dll" (ByVal nImageID As Int32) As ErrorCode

    '#Region "Read/Write Image File Info Functions"

    ''' <summary>
    ''' Reads information about the texture/material properties as well as extra information all from the face file given by szFileName.
    ''' Use FACE_IMAGEEXTRAINFO to obtain extra information (as well as FACE_ReadTextureInfo and FACE_ReadTextureProperties) about the related texture. The file may be embeddet somewhere in the picture.
    ''' </summary>
    ''' <param name="szFileName">a filename to the face file</param>
    ''' <param name="pFTD">a pointer to a FACE_TEXTUREDATA structure which recieves image information</param>
    ''' <param name="pFTP">a pointer to a FACE_TEXTUREPROP structure which recieves texture properties</param>
    ''' <param name="pFIEI">a pointer to a FACE_IMAGEEXTRAINFO structure which recieves extra information</param>
    ''' <returns>one of the corresponding error codes</returns>
    ''' <seealso cref="faceapi.h"></seealso>
    Public Declare Function FACE_ReadImageFileInfo2 Lib "facedll.dll" (ByVal szFileName As String, ByRef pFTD As FACE_TEXTUREDATA, ByRef pFTP As FACE_TEXTUREPROP, ByRef pFIEI As FACE_IMAGEEXTRAINFO) As ErrorCode
    ''' <summary>
    ''' Writes information about the texture/material properties as well as extra information all into the face file given by szFileName. The file may be embedded somewhere in a picture. Please consult the documentation to check if the file which you want to change actually contains this information.
    ''' </summary>
    ''' <param name="szFileName">a filename to the face picture</param>
    ''' <param name="pFTD">a pointer to a FACE_TEXTUREDATA structure</param>
    ''' <param name="pFTP">a pointer to a FACE_TEXTUREPROP structure</param>
    ''' <param name="pFIEI">a pointer to a FACE_IMAGEEXTRAINFO structure</param>
    ''' <returns>one of the corresponding error codes</returns>
    ''' <remarks>Use FACE_SetFileInfo and FACE_SetTextureInfoParams to set the corresponding values of FACE_TEXTUREINFO and FACE_IMAGEEXTRAINFO.</remarks>
    ''' <seealso cref="faceapi.h"></seealso>
    Public Declare Function FACE_WriteImageFileInfo2 Lib "facedll.dll" (ByVal szFileName As String, ByRef pFTD As FACE_TEXTUREDATA, ByRef pFTP As FACE_TEXTUREPROP, ByRef pFIEI As FACE_IMAGEEXTRAINFO) As ErrorCode

    '#endregion

    '#region Read/Write Functions

    ''' <summary>
    ''' Reads the texture information of the desired face file into the given FACE_TEXTUREINFO structure. The file may be embedded somewhere in the picture. Use FACE_IMAGEINFO for width and height of the image and FACE_GetImageInfo to obtain width and height of a face container if given.
    ''' </summary>
    ''' <param name="szFileName">a filename to the face file</param>
    ''' <param name="pFTI">a pointer to a FACE_TEXTUREINFO structure</param>
    ''' <returns>one of the corresponding error codes</returns>
    ''' <remarks>
    ''' The face icon filename set via FACE_FILESPECIAL structure or the CFile* object that is passed in any face file function has priority over the given file name inside the function.
    ''' </remarks>
    ''' <seealso cref="faceapi.h"></seealso>
    ''' <seealso cref="FACE_FILESPECIAL"></seealso>
    Public Declare Function FACE_ReadTextureInfo Lib "facedll.dll" (ByVal szFileName As String, ByRef pFTI As FACE_TEXTUREINFO) As ErrorCode

    ''' <summary>
    ''' Reads the texture properties of the desired face picture file into the given FACE_TEXTUREPROP structure. The file may be embedded somewhere in the picture.
    ''' The drop coordinates (nDropX, nDropY) specify the starting point of the left upper corner of the face image with respect to the scene's coordinate system (the top left corner of the scene's image is (0, 0)). This means that the starting point coordinates may also be negative or exceed the image's area. In such a case the portion will be clipped. The "Placing Point" coordinates are given in image pixels and specify the starting point of the image with respect to the face image's coordinate system. Note, that the width and height values must be given in pixels, too, so they are scale dependent. Because the rendering engine needs the texture's width and height values in cms, it is possible to receive these values via a pointer to a face file info object.
    ''' </summary>
    ''' <param name="szFileName">a filename to the face file</param>
    ''' <param name="pFTP">a pointer to a FACE_TEXTUREPROP structure</param>
    ''' <returns>one of the corresponding error codes</returns>
    ''' <remarks>
    ''' The face icon filename set via FACE_FILESPECIAL structure or the CFile* object that is passed in any face file function has priority over the given file name inside the function.
    ''' </remarks>
    ''' <seealso cref="faceapi.h"></seealso>
    Public Declare Function FACE_ReadTextureProperties Lib "facedll.dll" (ByVal szFileName As String, ByRef pFTP As FACE_TEXTUREPROP) As ErrorCode
    '#endregion
End Module
