''' <summary>
''' Information about the file's copyright.
''' </summary>
Public Structure CopyrightInfo
    ''' <summary>
    ''' The string containing the copyright.
    ''' </summary>
    Dim Copyright As String

    ''' <summary>
    ''' The name of the application.
    ''' </summary>
    Dim Application As String

    ''' <summary>
    ''' Filling the implicit return variable inside With starts from a default native record.
    ''' Any field not assigned here goes out as zero or Nothing.
    ''' </summary>
    Friend Shared Function CopyData(ByVal CopyrightInfo As CopyrightInfo) As Definitions.FACE_COPYRIGHTINFO
        With CopyData
            ' The size is taken from the native record definition, so it follows any change to
            ' that layout. Every record built for the engine fills dwSize this way first.
            .dwSize = Runtime.InteropServices.Marshal.SizeOf(GetType(Definitions.FACE_COPYRIGHTINFO))
            .szCopyright = CopyrightInfo.Copyright
            .szApplication = CopyrightInfo.Application
        End With
    End Function

    ''' <summary>
    ''' The reverse direction ignores dwSize, because the managed structure has no size field.
    ''' </summary>
    Friend Shared Function CopyData(ByVal pFCI As Definitions.FACE_COPYRIGHTINFO) As CopyrightInfo
        With CopyData
            .Copyright = pFCI.szCopyright
            .Application = pFCI.szApplication
        End With
    End Function
End Structure

''' <summary>
''' Contains information about a file format. This includes the file type and view info.
''' </summary>
Public Structure FileFormatInfo
    ''' <summary>
    ''' Must be one of the FACE_FILETYPE constants.
    ''' </summary>
    Dim FileType As FileTypeEnum

    ''' <summary>
    ''' Can be FACE_FIF_FLAGS_VIEWINFO and FACE_FIF_FLAGS_THUMBNAIL or
    ''' both.
    ''' </summary>
    Dim Flags As UInt32

    ''' <summary>
    ''' Defines view information (used by Model Explorer). This value
    ''' may be NULL.
    ''' </summary>
    Dim ViewInfo As Nullable(Of ViewInfo)

    Friend Shared Function CopyData(ByVal FileFormatInfo As FileFormatInfo) As Definitions.FACE_FILEFORMATINFO
        With CopyData
            .dwSize = Runtime.InteropServices.Marshal.SizeOf(GetType(Definitions.FACE_FILEFORMATINFO))
            .dwFileType = FileFormatInfo.FileType
            .dwFlags = FileFormatInfo.Flags
            ' The view info goes into unmanaged memory of its own, which the caller frees with
            ' FreeCoTaskMem.
            .pViewInfo = Runtime.InteropServices.Marshal.AllocCoTaskMem(Runtime.InteropServices.Marshal.SizeOf(GetType(Definitions.FACE_VIEWINFO)))
            Runtime.InteropServices.Marshal.StructureToPtr(LanraRa.ViewInfo.CopyData(FileFormatInfo.ViewInfo), .pViewInfo, False)
        End With
    End Function

    Friend Shared Function CopyData(ByVal pFFI As Definitions.FACE_FILEFORMATINFO) As FileFormatInfo
        ' The native view info is read through the pointer held in the record before the
        ' managed copy is built. A zero pointer leaves ViewInfo empty.
        With CopyData
            .FileType = pFFI.dwFileType
            .Flags = pFFI.dwFlags
            If pFFI.pViewInfo <> IntPtr.Zero Then .ViewInfo = LanraRa.ViewInfo.CopyData(CType(Runtime.InteropServices.Marshal.PtrToStructure(pFFI.pViewInfo, GetType(Definitions.FACE_VIEWINFO)), Definitions.FACE_VIEWINFO))
        End With
    End Function
End Structure

''' <summary>
''' Information about the image's copyright (used in Model Explorer).
''' </summary>
Public Structure ImageExtraInfo
    ''' <summary>
    ''' The string containing the copyright.
    ''' </summary>
    Dim Copyright As String

    ''' <summary>
    ''' The name of the application.
    ''' </summary>
    Dim Application As String

    Friend Shared Function CopyData(ByVal ImageExtraInfo As ImageExtraInfo) As Definitions.FACE_IMAGEEXTRAINFO
        With CopyData
            .dwSize = Runtime.InteropServices.Marshal.SizeOf(GetType(Definitions.FACE_IMAGEEXTRAINFO))
            .szApplication = ImageExtraInfo.Application
            .szCopyright = ImageExtraInfo.Copyright
        End With
    End Function

    Friend Shared Function CopyData(ByVal pFIEI As Definitions.FACE_IMAGEEXTRAINFO) As ImageExtraInfo
        With CopyData
            .Application = pFIEI.szApplication
            .Copyright = pFIEI.szCopyright
        End With
    End Function
End Structure

''' <summary>
''' Contains information about an image listed under Images in the Model Explorer. Note that the
''' information available when the field dwFlags contains FACE_IIF_EXTRAINFO is only used by the Model Explorer.
''' </summary>
''' <remarks>Used by the functions FACE_GetImageInfo and FACE_ReadImageInfo.</remarks>
Public Structure ImageInfo
    ''' <summary>
    ''' The information about the image's copyright (used in the Model
    ''' Explorer).
    ''' </summary>
    Dim Copyright As String

    ''' <summary>
    ''' The name of the application (used in the Model Explorer).
    ''' </summary>
    Dim Application As String

    ''' <summary>
    ''' The width of the image in pixels.
    ''' </summary>
    Dim Width As Integer

    ''' <summary>
    ''' The height of the image in pixels.
    ''' </summary>
    Dim Height As Integer

    ''' <summary>
    ''' The number of color channels.
    ''' </summary>
    Dim ColorChannels As Integer

    ''' <summary>
    ''' The depth for one color channel in bits (usually 8 or 1).
    ''' </summary>
    Dim BitDepth As Integer

    ''' <summary>
    ''' True if image contains an alpha channel.
    ''' </summary>
    Dim AlphaChannel As Boolean

    ''' <summary>
    ''' The image's color space (monochrome, RGB, CMYK).
    ''' </summary>
    Dim ColorSpace As ColorSpaceEnum

    ''' <summary>
    ''' The image's file type.
    ''' </summary>
    Dim FileType As FileTypeEnum

    ''' <summary>
    ''' The image's DPI in x direction.
    ''' </summary>
    Dim DpiX As Double

    ''' <summary>
    ''' The image's DPI in y direction.
    ''' </summary>
    Dim DpiY As Double

    ''' <summary>
    ''' The image's (palette) colors.
    ''' 
    ''' If the image doesn't have a palette, then the value of this element is NULL.
    ''' </summary>
    Dim Palette As List(Of UInt32)

    ''' <summary>
    ''' Used for image output, determines the image's compression.
    ''' </summary>
    Dim Compression As CompressionEnum

    ''' <summary>
    ''' In case of an image with multiple pages this field holds the total
    ''' number of image pages.
    ''' </summary>
    Dim ImageCount As Integer

    Shared Function Read(ByVal FileName As String, ByRef ImageInfo As ImageInfo) As ErrorCode
        Dim FACE_IMAGEINFO As New Definitions.FACE_IMAGEINFO
        ' The size field is filled before the call, matching every other record handed to the
        ' engine.
        FACE_IMAGEINFO.dwSize = Runtime.InteropServices.Marshal.SizeOf(GetType(Definitions.FACE_IMAGEINFO))

        Read = Definitions.FACE_ReadImageInfo(FileName, FACE_IMAGEINFO)

        ' On any code other than Success the caller's ImageInfo is reset to the structure's
        ' default (zero sizes, Nothing strings and palette). Callers must test the returned
        ' code, not the fields.
        ImageInfo = If(Read = ErrorCode.Success, CopyData(FACE_IMAGEINFO), Nothing)
    End Function

    ''' <summary>
    ''' The call below passes this function's own return variable as the ByRef target. On
    ''' failure the error code is dropped and a default ImageInfo comes back, which cannot be
    ''' told apart from a file reporting zero width and height.
    ''' </summary>
    Shared Function Read(ByVal FileName As String) As ImageInfo
        Read(FileName, Read)
    End Function

    Friend Shared Function CopyData(ByVal ImageInfo As ImageInfo) As Definitions.FACE_IMAGEINFO
        With CopyData
            .dwSize = Runtime.InteropServices.Marshal.SizeOf(GetType(Definitions.FACE_IMAGEINFO))
            ' Booleans cross to the native record as 1 or 0.
            .bAlphaChannel = If(ImageInfo.AlphaChannel, 1, 0)
            ' Palette must not be Nothing, because ToArray is called on it. An image without a
            ' palette needs an empty list here.
            .dwPalette = ImageInfo.Palette.ToArray
            .eDpiX = ImageInfo.DpiX
            .eDpiY = ImageInfo.DpiY
            .nBitDepth = ImageInfo.BitDepth
            .nColorChannels = ImageInfo.ColorChannels
            .nColorSpace = ImageInfo.ColorSpace
            .nCompression = ImageInfo.Compression
            .nFileType = ImageInfo.FileType
            .nHeight = ImageInfo.Height
            .nImageCount = ImageInfo.ImageCount
            .nWidth = ImageInfo.Width
            .szApplication = ImageInfo.Application
            .szCopyright = ImageInfo.Copyright
        End With
    End Function

    Friend Shared Function CopyData(ByVal pFII As Definitions.FACE_IMAGEINFO) As ImageInfo
        With CopyData
            ' Converted without a comparison, so any nonzero value reads as True. The other
            ' records compare against exactly 1.
            .AlphaChannel = pFII.bAlphaChannel
            .Application = pFII.szApplication
            .BitDepth = pFII.nBitDepth
            .ColorChannels = pFII.nColorChannels
            .ColorSpace = pFII.nColorSpace
            .Compression = pFII.nCompression
            .Copyright = pFII.szCopyright
            .DpiX = pFII.eDpiX
            .DpiY = pFII.eDpiY
            .FileType = pFII.nFileType
            .Height = pFII.nHeight
            .ImageCount = pFII.nImageCount
            ' A Nothing native palette array makes ToList throw, so this direction needs the
            ' array to be present, even if empty.
            .Palette = pFII.dwPalette.ToList
            .Width = pFII.nWidth
        End With
    End Function
End Structure

''' <summary>
''' Contains information used for the initialization of FACE API.
''' </summary>
Public Structure InitInfo
    ''' <summary>
    ''' The full path name to a key file, must be NULL (no key file), "" (working
    ''' directory) or "C:\path\to\key.u2k" (a valid full path name as string).
    ''' </summary>
    Dim KeyFile As String

    ''' <summary>
    ''' Define the balance between rendering speed and quality. Normally
    ''' this should be set to RENDERQUALITY_BEST.
    ''' </summary>
    Dim RenderQuality As RenderQualityEnum

    ''' <summary>
    ''' True if file plugins should be loaded during initialization 
    ''' of the FACE API.
    ''' </summary>
    Dim LoadFilePlugins As Boolean

    Friend Shared Function CopyData(ByVal InitInfo As InitInfo) As Definitions.FACE_INITINFO
        With CopyData
            .dwSize = Runtime.InteropServices.Marshal.SizeOf(GetType(Definitions.FACE_INITINFO))
            .bLoadFilePlugins = If(InitInfo.LoadFilePlugins, 1, 0)
            .nRenderQuality = InitInfo.RenderQuality
            .szKeyFile = InitInfo.KeyFile
        End With
    End Function

    Friend Shared Function CopyData(ByVal pFII As Definitions.FACE_INITINFO) As InitInfo
        With CopyData
            .KeyFile = pFII.szKeyFile
            ' Only exactly 1 reads as True. Any other nonzero value reads as False.
            .LoadFilePlugins = pFII.bLoadFilePlugins = 1
            .RenderQuality = pFII.nRenderQuality
        End With
    End Function
End Structure

''' <summary>
''' Information about an object.
''' </summary>
Public Structure ObjectInfo
    ''' <summary>
    ''' The name of the object (UTF-8 encoding). This string is empty if the 
    ''' name of the object is undefined. 
    ''' </summary>
    Dim Name As String

    ''' <summary>
    ''' The name of the application that owns the object (UTF-8 encoding).
    ''' </summary>
    Dim Application As String

    ''' <summary>
    ''' True if the object is write protected.
    ''' </summary>
    Dim Protection As Boolean

    ''' <summary>
    ''' The unique ID of the object's parent. If the object has no parent 
    ''' (i.e. "document" level) then the value of this element is -1.
    ''' </summary>
    Dim Parent As Integer

    ''' <summary>
    ''' The total number of child objects (0 .. n).
    ''' </summary>
    Dim ChildCount As Integer

    ''' <summary>
    ''' An array containing the unique ID of each child object. If ChildCount
    ''' is 0, then this value is NULL.
    ''' </summary>
    Dim Child As List(Of Int16)

    ''' <summary>
    ''' The object's rectangle (left, top, right, bottom) in scene coordinates.
    ''' </summary>
    Dim [Object] As Rect

    ''' <summary>
    ''' True of the object is assumed to be a color object. This information
    ''' is only used by DWG, DGN, and XLS files.
    ''' </summary>
    Dim IsColorObject As Boolean

    ''' <summary>
    ''' The number of surfaces used by the object (expected to be at least 1).
    ''' </summary>
    Dim SurfaceCount As Integer

    ''' <summary>
    ''' An array containing the unique ID of each surface used by the object.
    ''' If SurfaceCount is 0, then this value is NULL.
    ''' </summary>
    Dim Surface As List(Of Int16)

    ''' <summary>
    ''' Child and Surface must not be Nothing here, because ToArray is called on both. An object
    ''' without children or surfaces needs empty lists.
    ''' </summary>
    Friend Shared Function CopyData(ByVal ObjectInfo As ObjectInfo) As Definitions.FACE_OBJECTINFO
        With CopyData
            .dwSize = Runtime.InteropServices.Marshal.SizeOf(GetType(Definitions.FACE_OBJECTINFO))
            .bIsColorObject = If(ObjectInfo.IsColorObject, 1, 0)
            .bProtection = If(ObjectInfo.Protection, 1, 0)
            ' The counts are copied as given. They are not checked against the lengths of the
            ' Child and Surface lists.
            .nChildCount = ObjectInfo.ChildCount
            .nParent = ObjectInfo.Parent
            .nSurfaceCount = ObjectInfo.SurfaceCount
            .rcObject = Rect.CopyData(ObjectInfo.Object)
            .szApplication = ObjectInfo.Application
            .szName = ObjectInfo.Name
            ' The id lists are copied into unmanaged memory of their own, which the caller frees
            ' with FreeCoTaskMem.
            .arChild = Runtime.InteropServices.Marshal.AllocCoTaskMem(ObjectInfo.Child.Count * 2)
            Runtime.InteropServices.Marshal.Copy(ObjectInfo.Child.ToArray, 0, .arChild, ObjectInfo.Child.Count)
            .arSurface = Runtime.InteropServices.Marshal.AllocCoTaskMem(ObjectInfo.Surface.Count * 2)
            Runtime.InteropServices.Marshal.Copy(ObjectInfo.Surface.ToArray, 0, .arSurface, ObjectInfo.Surface.Count)
        End With
    End Function

    Private Shared Function GetChildIDs(ByVal pFOI As Definitions.FACE_OBJECTINFO) As List(Of Int16)
        Dim List As New List(Of Int16)
        ' A count of zero or less skips the copy and yields an empty list.
        If pFOI.nChildCount > 0 Then
            Dim Array As Int16()
            ReDim Array(pFOI.nChildCount - 1)
            Runtime.InteropServices.Marshal.Copy(pFOI.arChild, Array, 0, pFOI.nChildCount)
            List.AddRange(Array)
        End If
        Return List
    End Function

    Private Shared Function GetSurfaceIDs(ByVal pFOI As Definitions.FACE_OBJECTINFO) As List(Of Int16)
        Dim List As New List(Of Int16)
        ' A count of zero or less skips the copy and yields an empty list.
        If pFOI.nSurfaceCount > 0 Then
            Dim Array As Int16()
            ReDim Array(pFOI.nSurfaceCount - 1)
            Runtime.InteropServices.Marshal.Copy(pFOI.arSurface, Array, 0, pFOI.nSurfaceCount)
            List.AddRange(Array)
        End If
        Return List
    End Function

    ''' <summary>
    ''' Child and Surface always come back as lists, empty when the native count is zero or
    ''' less, never Nothing.
    ''' </summary>
    Friend Shared Function CopyData(ByVal pFOI As Definitions.FACE_OBJECTINFO) As ObjectInfo
        With CopyData
            .Application = pFOI.szApplication
            .Child = GetChildIDs(pFOI)
            .ChildCount = pFOI.nChildCount
            ' Only exactly 1 reads as True for both flags of this record.
            .IsColorObject = pFOI.bIsColorObject = 1
            .Name = pFOI.szName
            .Object = Rect.CopyData(pFOI.rcObject)
            .Parent = pFOI.nParent
            .Protection = pFOI.bProtection = 1
            .Surface = GetSurfaceIDs(pFOI)
            .SurfaceCount = pFOI.nSurfaceCount
        End With
    End Function
End Structure

''' <summary>
''' Contains object-specifc properties implemented by file format plugins.
''' </summary>
Public Structure ObjectProp
    ''' <summary>
    ''' The design reference offset in x direction d (e.g. 254 design units = 1 inch).
    ''' </summary>
    Dim ReferenceOffsetX As Double

    ''' <summary>
    ''' The design reference offset in y direction d (e.g. 254 design units = 1 inch).
    ''' </summary>
    Dim ReferenceOffsetY As Double

    Friend Shared Function CopyData(ByVal ObjectProp As ObjectProp) As Definitions.FACE_OBJECTPROP
        With CopyData
            .dwSize = Runtime.InteropServices.Marshal.SizeOf(GetType(Definitions.FACE_OBJECTPROP))
            .eDesignReferenceOffsetX = ObjectProp.ReferenceOffsetX
            .eDesignReferenceOffsetY = ObjectProp.ReferenceOffsetY
        End With
    End Function

    Friend Shared Function CopyData(ByVal pFOP As Definitions.FACE_OBJECTPROP) As ObjectProp
        With CopyData
            .ReferenceOffsetX = pFOP.eDesignReferenceOffsetX
            .ReferenceOffsetY = pFOP.eDesignReferenceOffsetY
        End With
    End Function
End Structure

''' <summary>
''' Contains information about the certain format
''' </summary>
Public Structure PluginFormatInfo
    ''' <summary>
    ''' Define used information.
    ''' </summary>
    Dim Flags As PluginFormatInfoFlagsEnum

    ''' <summary>
    ''' The ID of the current format.
    ''' </summary>
    ''' <remarks>The ID should be different than 0, because 
    ''' the value 0 is reserved (invalid format).</remarks>
    Dim ID As UInt32

    ''' <summary>
    ''' The default extension as an UTF-8 string (without '.' and '*').
    ''' </summary>
    ''' <remarks>For example: "UNI".</remarks>
    Dim DefaultExt As String

    ''' <summary>
    ''' A list of all extensions as an UTF-8 string containing tokens
    ''' and delimiters (without '.' and '*').
    ''' </summary>
    ''' <remarks>
    ''' For example: "UNI", "PA1;PA2", "PA1 PA2", etc.
    ''' </remarks>
    Dim ExtList As String

    ''' <summary>
    ''' The filter string of the current used language.
    ''' </summary>
    ''' <remarks> For example: "UNI Files(*.uni)|*.uni||".</remarks>
    Dim Filter As String

    ''' <summary>
    ''' Returns an empty Nullable when the input has no value, because the function ends without
    ''' a Return on that path.
    ''' </summary>
    Friend Shared Function CopyData(ByVal PluginFormatInfo As Nullable(Of PluginFormatInfo)) As Nullable(Of Definitions.FACE_PLUGINFORMATINFO)
        If PluginFormatInfo.HasValue Then
            Return CopyData(PluginFormatInfo.Value)
        End If
    End Function

    Private Shared Function CopyData(ByVal PluginFormatInfo As PluginFormatInfo) As Definitions.FACE_PLUGINFORMATINFO
        With CopyData
            .dwSize = Runtime.InteropServices.Marshal.SizeOf(GetType(Definitions.FACE_PLUGINFORMATINFO))
            .dwFlags = PluginFormatInfo.Flags
            .dwID = PluginFormatInfo.ID
            .szDefaultExt = PluginFormatInfo.DefaultExt
            .szExtList = PluginFormatInfo.ExtList
            .szFilter = PluginFormatInfo.Filter
        End With
    End Function

    ''' <summary>
    ''' Same rule in the reading direction: no value in gives no value out.
    ''' </summary>
    Friend Shared Function CopyData(ByVal pFPFI As Nullable(Of Definitions.FACE_PLUGINFORMATINFO)) As Nullable(Of PluginFormatInfo)
        If pFPFI.HasValue Then
            Return CopyData(pFPFI.Value)
        End If
    End Function

    Private Shared Function CopyData(ByVal pFPFI As Definitions.FACE_PLUGINFORMATINFO) As PluginFormatInfo
        With CopyData
            .DefaultExt = pFPFI.szDefaultExt
            .ExtList = pFPFI.szExtList
            .Filter = pFPFI.szFilter
            .Flags = pFPFI.dwFlags
            .ID = pFPFI.dwID
        End With
    End Function
End Structure

''' <summary>
''' Contains information about the plugin.
''' </summary>
Public Structure PluginInfo
    ''' <summary>
    ''' The current used language identifier (the default value is: 0x00409 that means "en-US").
    ''' </summary>
    Dim LanguageID As Integer

    ''' <summary>
    ''' The number of file formats.
    ''' </summary>
    Dim FormatCount As Integer

    ''' <summary>
    ''' The total number of bytes allocated by PluginFormatInfo array.
    ''' </summary>
    Dim FormatSize As UInt32

    ''' <summary>
    ''' A pointer to an array of FACE_PLUGINFORMATINFO structures,
    ''' each containing information about a certain format. 
    ''' </summary>
    Dim FormatInfo As List(Of PluginFormatInfo)

    Friend Shared Function CopyData(ByVal PluginInfo As PluginInfo) As Definitions.FACE_PLUGININFO
        Dim Ptr As IntPtr = Nothing
        ' With FormatInfo Nothing or empty, Ptr stays zero and the native record carries a
        ' zero arFormatInfo.
        If Not (PluginInfo.FormatInfo Is Nothing OrElse PluginInfo.FormatInfo.Count <= 0) Then
            Dim Array(PluginInfo.FormatInfo.Count - 1) As Definitions.FACE_PLUGINFORMATINFO
            For I As Integer = 0 To PluginInfo.FormatInfo.Count - 1
                ' The non-nullable overload is Private to PluginFormatInfo, so this call binds
                ' to the Friend Nullable overload. The input always has a value, so the result
                ' always has one when it is stored back into the array.
                Array(I) = PluginFormatInfo.CopyData(PluginInfo.FormatInfo(I))
            Next
            ' The records are laid one after the other in unmanaged memory of their own, which
            ' the caller frees with FreeCoTaskMem.
            Dim Size As Integer = Runtime.InteropServices.Marshal.SizeOf(GetType(Definitions.FACE_PLUGINFORMATINFO))
            Ptr = Runtime.InteropServices.Marshal.AllocCoTaskMem(Array.Length * Size)
            For I As Integer = 0 To Array.Length - 1
                Runtime.InteropServices.Marshal.StructureToPtr(Array(I), Ptr + I * Size, False)
            Next
        End If

        With CopyData
            .dwSize = Runtime.InteropServices.Marshal.SizeOf(GetType(Definitions.FACE_PLUGININFO))
            .arFormatInfo = Ptr
            ' FormatSize and FormatCount are copied as given. They are not recomputed from the
            ' FormatInfo list, so keeping them in step is left to the caller.
            .dwFormatSize = PluginInfo.FormatSize
            .dwLanguageID = PluginInfo.LanguageID
            .nFormatCount = PluginInfo.FormatCount
        End With
    End Function

    Friend Shared Function CopyData(ByVal pFPI As Definitions.FACE_PLUGININFO) As PluginInfo
        Dim FACE_PLUGINFORMATINFO As Definitions.FACE_PLUGINFORMATINFO
        Dim FACE_PLUGINFORMATINFOARRAY As Definitions.FACE_PLUGINFORMATINFO()
        Dim PluginFormatInfos As List(Of PluginFormatInfo) = Nothing
        FACE_PLUGINFORMATINFOARRAY = Nothing

        ' A zero pointer or a count of zero or less leaves FormatInfo as Nothing, not an empty
        ' list. Callers must check for Nothing before iterating.
        If Not (pFPI.arFormatInfo = Nothing OrElse pFPI.nFormatCount <= 0) Then
            ReDim FACE_PLUGINFORMATINFOARRAY(pFPI.nFormatCount - 1)
            ' The native records lie one after the other; each is read in turn.
            Dim Size As Integer = Runtime.InteropServices.Marshal.SizeOf(GetType(Definitions.FACE_PLUGINFORMATINFO))
            For I As Integer = 0 To pFPI.nFormatCount - 1
                FACE_PLUGINFORMATINFOARRAY(I) = CType(Runtime.InteropServices.Marshal.PtrToStructure(pFPI.arFormatInfo + I * Size, GetType(Definitions.FACE_PLUGINFORMATINFO)), Definitions.FACE_PLUGINFORMATINFO)
            Next
            PluginFormatInfos = New List(Of PluginFormatInfo)
            For Each FACE_PLUGINFORMATINFO In FACE_PLUGINFORMATINFOARRAY
                ' This call also goes through the Nullable overload. Every element read from
                ' the array has a value, so none comes back empty.
                PluginFormatInfos.Add(PluginFormatInfo.CopyData(FACE_PLUGINFORMATINFO))
            Next
        End If

        With CopyData
            .FormatCount = pFPI.nFormatCount
            .FormatInfo = PluginFormatInfos
            .FormatSize = pFPI.dwFormatSize
            .LanguageID = pFPI.dwLanguageID
        End With
    End Function
End Structure

''' <summary>
''' Rectangular object or region. The left and top x and y coordinate locate the topleft
''' point of the rectangle, and the right and bottom x and y coordinate locate the
''' bottomright point of the rectangle.
''' 
''' "Most electronic devices use the following coordinate system for displaying images,
''' shapes, text, and other 2D graphical elements. The origin (0,0) is located at the topleft
''' corner of the screen, the positive X axis extends to the right, and the positive Y axis
''' extends down."
''' </summary>
Public Structure Rect
    ''' <summary>
    ''' The x-coordinate of the top-left corner of the rectangle.
    ''' </summary>
    Dim Left As Integer

    ''' <summary>
    ''' The y-coordinate of the top-left corner of the rectangle.
    ''' </summary>
    Dim Top As Integer

    ''' <summary>
    ''' The x-coordinate of the bottom-right corner of the rectangle.
    ''' </summary>
    Dim Right As Integer

    ''' <summary>
    ''' The y-coordinate of the bottom-right corner of the rectangle.
    ''' </summary>
    Dim Bottom As Integer

    ''' <summary>
    ''' The height of the rectangle.
    ''' </summary>
    Property Height As Integer
        Get
            ' Height can be negative when Bottom lies above Top; IsEmpty treats that as empty.
            Return Me.Bottom - Me.Top
        End Get
        Set(Value As Integer)
            ' The setter keeps Top fixed and moves Bottom. For example, Top 10 with Height 5
            ' gives Bottom 15.
            Me.Bottom = Me.Top + Value
        End Set
    End Property

    ''' <summary>
    ''' The width of the rectangle.
    ''' </summary>
    Property Width As Integer
        Get
            ' Width can be negative when Right lies left of Left.
            Return Me.Right - Me.Left
        End Get
        Set(Value As Integer)
            ' The setter keeps Left fixed and moves Right. For example, Left 3 with Width 7
            ' gives Right 10.
            Me.Right = Me.Left + Value
        End Set
    End Property

    ''' <summary>
    ''' Copies the coordinates of the specified rectangle to a new rectangle data class.
    ''' </summary>
    ''' <param name="Rect">The rectangle to be copied.</param>
    ''' <returns>A copy of the specified rectangle.</returns>
    Public Shared Function CopyData(ByVal Rect As Rect) As Rect
        ' Rect is a structure, so the result is an independent value. Changing it never alters
        ' the argument.
        With CopyData
            .Left = Rect.Left
            .Top = Rect.Top
            .Right = Rect.Right
            .Bottom = Rect.Bottom
        End With
    End Function

    ''' <summary>
    ''' Copies the width and height of the specified size to a new rectangle data class.
    ''' </summary>
    ''' <param name="Size">The size to be copied.</param>
    ''' <returns>A copy of the specified size.</returns>
    Public Shared Function CopyData(ByVal Size As Global.System.Drawing.Size) As Rect
        ' The rectangle is anchored at the origin, so its Width and Height equal the given
        ' size.
        With CopyData
            .Left = 0
            .Top = 0
            .Right = Size.Width
            .Bottom = Size.Height
        End With
    End Function

    ''' <summary>
    ''' Copies the top-left corner location and the width and height of a specified location and a specified size to a new rectangle data class.
    ''' </summary>
    ''' <param name="Location">The point to be copied.</param>
    ''' <param name="Size">The size to be copied.</param>
    ''' <returns>A copy of the specified location and size.</returns>
    Public Shared Function CopyData(ByVal Location As Global.System.Drawing.Point, ByVal Size As Global.System.Drawing.Size) As Rect
        ' Right and Bottom are derived from the location plus the size. For example, location
        ' (3, 4) with size (10, 20) gives Right 13 and Bottom 24.
        With CopyData
            .Left = Location.X
            .Top = Location.Y
            .Right = Location.X + Size.Width
            .Bottom = Location.Y + Size.Height
        End With
    End Function

    ''' <summary>
    ''' Copies the top-left corner location and the width and height of a specified rectangle to a new rectangle data class.
    ''' </summary>
    ''' <param name="Rectangle">The rectangle to be copied.</param>
    ''' <returns>A copy of the specified location and size.</returns>
    Public Shared Function CopyData(ByVal Rectangle As Global.System.Drawing.Rectangle) As Rect
        ' Rectangle.Right and Rectangle.Bottom already include the size, so this gives the
        ' same result as the location and size overload.
        With CopyData
            .Left = Rectangle.Left
            .Top = Rectangle.Top
            .Right = Rectangle.Right
            .Bottom = Rectangle.Bottom
        End With
    End Function

    ''' <summary>
    ''' True if the rectangle has no positive height or width.
    ''' </summary>
    ReadOnly Property IsEmpty As Boolean
        Get
            ' Zero counts as empty. For example, Left 5 and Right 5 give Width 0. Inverted
            ' edges give a negative size and are also empty. Or evaluates both sides, which
            ' only reads fields.
            Return Me.Height <= 0 Or Me.Width <= 0
        End Get
    End Property

End Structure

''' <summary>
''' Contains information about a scene and its objects.
''' </summary>
Public Structure SceneInfo
    ''' <summary>
    ''' The information about the scene's copyright (may be NULL).
    ''' </summary>
    Dim Copyright As String

    ''' <summary>
    ''' The width of the scene in pixels.
    ''' </summary>
    Dim Width As Integer

    ''' <summary>
    ''' The height of the scene in pixels.
    ''' </summary>
    Dim Height As Integer

    ''' <summary>
    ''' The number of FACE_ObjectInfo objects.
    ''' </summary>
    Dim ObjectCount As Integer

    ''' <summary>
    ''' A flag of the embedded image, TRUE if an embedded thumbnail image found.
    ''' </summary>
    Dim ThumbnailImage As Boolean

    ''' <summary>
    ''' The width of the thumbnail image.
    ''' </summary>
    Dim ThumbnailImageWidth As Integer

    ''' <summary>
    ''' The height of the thumbnail image.
    ''' </summary>
    Dim ThumbnailImageHeight As Integer

    ''' <summary>
    ''' A flag of the embedded object image, TRUE if an embedded thumbnail image found.
    ''' </summary>
    Dim ThumbnailObject As Boolean

    ''' <summary>
    ''' The width of the object image.
    ''' </summary>
    Dim ThumbnailObjectWidth As Integer

    ''' <summary>
    ''' The height of the object image.
    ''' </summary>
    Dim ThumbnailObjectHeight As Integer

    Friend Shared Function CopyData(ByVal SceneInfo As SceneInfo) As Definitions.FACE_SCENEINFO
        With CopyData
            .dwSize = Runtime.InteropServices.Marshal.SizeOf(GetType(Definitions.FACE_SCENEINFO))
            .bThumbnailImage = If(SceneInfo.ThumbnailImage, 1, 0)
            .bThumbnailObject = If(SceneInfo.ThumbnailObject, 1, 0)
            .nHeight = SceneInfo.Height
            .nObjectCount = SceneInfo.ObjectCount
            .nThumbnailImageHeight = SceneInfo.ThumbnailImageHeight
            .nThumbnailImageWidth = SceneInfo.ThumbnailImageWidth
            .nThumbnailObjectHeight = SceneInfo.ThumbnailObjectHeight
            .nThumbnailObjectWidth = SceneInfo.ThumbnailObjectWidth
            .nWidth = SceneInfo.Width
            .szCopyright = SceneInfo.Copyright
        End With
    End Function

    Friend Shared Function CopyData(ByVal pFSI As Definitions.FACE_SCENEINFO) As SceneInfo
        With CopyData
            .Copyright = pFSI.szCopyright
            .Height = pFSI.nHeight
            .ObjectCount = pFSI.nObjectCount
            ' Only exactly 1 reads as True for both thumbnail flags.
            .ThumbnailImage = pFSI.bThumbnailImage = 1
            .ThumbnailImageHeight = pFSI.nThumbnailImageHeight
            .ThumbnailImageWidth = pFSI.nThumbnailImageWidth
            .ThumbnailObject = pFSI.bThumbnailObject = 1
            .ThumbnailObjectHeight = pFSI.nThumbnailObjectHeight
            .ThumbnailObjectWidth = pFSI.nThumbnailObjectWidth
            .Width = pFSI.nWidth
        End With
    End Function
End Structure

''' <summary>
''' Contains information about a certain surface or collection of surfaces.
''' </summary>
Public Structure SurfaceInfo
    ''' <summary>
    ''' The name of the surface or collection (UTF-8 encoding). The string is empty if the name is undefined. 
    ''' </summary>
    Dim Name As String

    ''' <summary>
    ''' The width of the bounding box of the surface or collection in scene coordinates. 
    ''' </summary>
    Dim Width As Double

    ''' <summary>
    ''' The height of the bounding box of the surface or collection in scene coordinates. 
    ''' </summary>
    Dim Height As Double

    Friend Shared Function CopyData(ByVal SurfaceInfo As SurfaceInfo) As Definitions.FACE_SURFACEINFO
        With CopyData
            .dwSize = Runtime.InteropServices.Marshal.SizeOf(GetType(Definitions.FACE_SURFACEINFO))
            .eHeight = SurfaceInfo.Height
            .eWidth = SurfaceInfo.Width
            .szName = SurfaceInfo.Name
        End With
    End Function

    Friend Shared Function CopyData(ByVal pFSI As Definitions.FACE_SURFACEINFO) As SurfaceInfo
        With CopyData
            .Height = pFSI.eHeight
            .Name = pFSI.szName
            .Width = pFSI.eWidth
        End With
    End Function
End Structure
