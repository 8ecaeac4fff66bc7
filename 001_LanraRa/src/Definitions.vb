Imports System.Runtime.InteropServices

''' <summary>
''' Holds the constants and macros of the face.dll API; its functions and records are declared in Definitions.Api.vb.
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
End Module
