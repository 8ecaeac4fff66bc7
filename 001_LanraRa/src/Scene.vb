Imports System.Drawing

Public Class Scene
    Implements IDisposable
    'Global incremental ID for scene containers
    Private Shared _intLastSceneId As Integer = 0
    ''' <summary>
    ''' Serializes increments of the shared counter so scenes built on different threads get
    ''' distinct IDs.
    ''' </summary>
    Private Shared ReadOnly _ReadWriteLock As Object = New Object()

    ''' <summary>
    ''' -1 means there is no native container: the constructor has not yet set an ID, or Dispose has
    ''' run.
    ''' </summary>
    Private _intSceneID As Integer = -1
    ''' <summary>
    ''' Keyed by native object ID; Objects fills it and Read clears it.
    ''' </summary>
    Private ReadOnly _Objects As New SortedDictionary(Of Short, [Object])
    Private _strFileName As String

    ''' <summary>
    ''' Same as the public overload, but takes the drawing area as a native Rect and flips Y against
    ''' its height.
    ''' </summary>
    Private Function GetObjectFromPoint(ByVal Point As Point, ByVal Draw As Rect) As [Object]
        Point = New Point(Point.X, Draw.Height - Point.Y - 1)
        Dim ObjectID As Short = Definitions.FACE_GetObjectFromPoint(Point.X, Point.Y, Draw)
        If ObjectID <> -1 Then
            Return Me.Objects(CInt(ObjectID))
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Y is flipped so rows count from the bottom: with a height of 100, Y=10 becomes 89. A native
    ''' result of -1 means no hit; a hit missing from the cache yields Nothing through the indexer.
    ''' </summary>
    Public Function GetObjectFromPoint(ByVal Point As Point, ByVal Size As Size) As [Object]
        Point = New Point(Point.X, Size.Height - Point.Y - 1)
        Dim mudt_Rect As Rect = Rect.CopyData(Size)
        Dim ObjectID As Short = Definitions.FACE_GetObjectFromPoint(Point.X, Point.Y, mudt_Rect)
        If ObjectID <> -1 Then
            Return Me.Objects(CInt(ObjectID))
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Shared, so it reads info for a scene file by name without any Scene instance; it returns
    ''' Nothing when the native read fails.
    ''' </summary>
    Public Shared Function ReadInfo(ByVal SceneFileName As String) As SceneInfo
        Dim udt_SceneInfo As New Definitions.FACE_SCENEINFO
        udt_SceneInfo.dwSize = Global.System.Runtime.InteropServices.Marshal.SizeOf(GetType(Definitions.FACE_SCENEINFO))
        If Definitions.FACE_ReadSceneInfo(SceneFileName, udt_SceneInfo) = ErrorCode.Success Then
            Return SceneInfo.CopyData(udt_SceneInfo)
        End If
        Return Nothing
    End Function


    ''' <summary>
    ''' Not cached: every read makes a fresh native call. dwSize must hold the marshalled structure
    ''' size before the call, following the usual size-prefixed struct convention.
    ''' </summary>
    Public ReadOnly Property Info() As SceneInfo
        Get
            Dim mudt_SceneInfo As Definitions.FACE_SCENEINFO
            mudt_SceneInfo.dwSize = Global.System.Runtime.InteropServices.Marshal.SizeOf(GetType(Definitions.FACE_SCENEINFO))
            If Definitions.FACE_GetSceneInfo(mudt_SceneInfo) = ErrorCode.Success Then
                Return LanraRa.SceneInfo.CopyData(mudt_SceneInfo)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' This and the following pass-through properties each go through Info, so each read costs one
    ''' native query.
    ''' </summary>
    Public ReadOnly Property Copyright() As String
        Get
            Return Me.Info.Copyright
        End Get
    End Property


    Public ReadOnly Property Width() As Integer
        Get
            Return Me.Info.Width
        End Get
    End Property


    Public ReadOnly Property Height() As Integer
        Get
            Return Me.Info.Height
        End Get
    End Property


    Public ReadOnly Property ObjectCount() As Integer
        Get
            Return Me.Info.ObjectCount
        End Get
    End Property


    Public ReadOnly Property ThumbnailImage() As Boolean
        Get
            Return Me.Info.ThumbnailImage
        End Get
    End Property


    Public ReadOnly Property ThumbnailImageHeight() As Integer
        Get
            Return Me.Info.ThumbnailImageHeight
        End Get
    End Property


    Public ReadOnly Property ThumbnailImageWidth() As Integer
        Get
            Return Me.Info.ThumbnailImageWidth
        End Get
    End Property


    Public ReadOnly Property ThumbnailObject() As Boolean
        Get
            Return Me.Info.ThumbnailObject
        End Get
    End Property


    Public ReadOnly Property ThumbnailObjectHeight() As Integer
        Get
            Return Me.Info.ThumbnailObjectHeight
        End Get
    End Property


    Public ReadOnly Property ThumbnailObjectWidth() As Integer
        Get
            Return Me.Info.ThumbnailObjectWidth
        End Get
    End Property
    Private Shared Function GetSurfaceIDs(ByVal pFOI As Definitions.FACE_OBJECTINFO) As List(Of Short)
        Dim lstSurfaceIDs As New List(Of Short)
        If pFOI.nSurfaceCount > 0 Then
            Try
                Dim arSurface(0 To pFOI.nSurfaceCount - 1) As Short
                pFOI.arSurface = Global.System.Runtime.InteropServices.Marshal.AllocCoTaskMem(pFOI.nSurfaceCount * Global.System.Runtime.InteropServices.Marshal.SizeOf(GetType(Short)))
                Global.System.Runtime.InteropServices.Marshal.Copy(pFOI.arSurface, arSurface, 0, pFOI.nSurfaceCount)
                lstSurfaceIDs.AddRange(arSurface)
            Finally
                Global.System.Runtime.InteropServices.Marshal.FreeCoTaskMem(pFOI.arSurface)
            End Try
        End If
        Return lstSurfaceIDs
    End Function

    Private Shared Function GetChildIDs(ByVal pFOI As Definitions.FACE_OBJECTINFO) As List(Of Short)
        Dim lstChildIds As New List(Of Short)
        If pFOI.nChildCount > 0 Then
            Try
                Dim arChild(0 To pFOI.nChildCount - 1) As Short
                pFOI.arChild = Global.System.Runtime.InteropServices.Marshal.AllocCoTaskMem(pFOI.nChildCount * Global.System.Runtime.InteropServices.Marshal.SizeOf(GetType(Short)))
                Global.System.Runtime.InteropServices.Marshal.Copy(pFOI.arChild, arChild, 0, pFOI.nChildCount)
                lstChildIds.AddRange(arChild)
            Finally
                Global.System.Runtime.InteropServices.Marshal.FreeCoTaskMem(pFOI.arChild)
            End Try
        End If
        Return lstChildIds
    End Function
    ''' <summary>
    ''' The cache is rebuilt only when its count differs from the native object count. For example,
    ''' with 3 native objects and an empty cache, IDs 0, 1 and 2 are queried. IDs that fail to
    ''' select or query are skipped, so the counts can stay unequal and the rebuild repeats on the
    ''' next read.
    ''' </summary>
    Public ReadOnly Property Objects() As SortedDictionary(Of Short, [Object])
        Get
            If Me.ObjectCount <> _Objects.Count Then
                Dim mudt_ObjectInfo As Definitions.FACE_OBJECTINFO
                ' In Visual Basic the For bound is evaluated once, so ObjectCount is queried once
                ' for the loop. Each object is selected before its info is read.
                For ObjectID As Short = 0 To Me.ObjectCount - 1
                    If Definitions.FACE_SelectObject(ObjectID) = ErrorCode.Success Then
                        mudt_ObjectInfo = New Definitions.FACE_OBJECTINFO
                        mudt_ObjectInfo.dwSize = Global.System.Runtime.InteropServices.Marshal.SizeOf(mudt_ObjectInfo)
                        If Definitions.FACE_GetObjectInfo(mudt_ObjectInfo) = ErrorCode.Success Then
                            ' Existing entries are overwritten, and the info is set through the
                            ' Friend setter so the Object never queries it again.
                            _Objects(ObjectID) = New [Object] With {.ObjectID = ObjectID, .Info = ObjectInfo.CopyData(mudt_ObjectInfo)}
                        End If
                    End If
                Next
            End If
            Return _Objects
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing when the ID is absent. CShort throws OverflowException for values outside
    ''' -32768 to 32767.
    ''' </summary>
    Public ReadOnly Property Objects(ByVal ObjectId As Integer) As [Object]
        Get
            Dim FoundObject As [Object] = Nothing
            Me.Objects.TryGetValue(CShort(ObjectId), FoundObject)
            Return FoundObject
        End Get
    End Property
    Public ReadOnly Property [SceneID]() As Integer
        Get
            Return Me._intSceneID
        End Get
    End Property

    ''' <summary>
    ''' The counter starts at 0, so the first scene gets ID 1.
    ''' </summary>
    Private Function GetNextSceneId() As Integer
        SyncLock _ReadWriteLock
            _intLastSceneId += 1
            Return _intLastSceneId
        End SyncLock
    End Function

    ''' <summary>
    ''' On native failure the constructor throws ArgumentException, with the numeric error code and
    ''' its description as the message.
    ''' </summary>
    Public Sub New()
        _intSceneID = Me.GetNextSceneId()
        Dim erc As ErrorCode = Definitions.FACE_CreateSceneContainer(Me.SceneID)
        If erc <> ErrorCode.Success Then
            Throw New ArgumentException(String.Format("{0} {1}", CInt(erc), System.GetErrorDescription(erc)))
        End If
    End Sub
    Public ReadOnly Property FileName() As String
        Get
            Return _strFileName
        End Get
    End Property

    ''' <summary>
    ''' The cache is cleared whatever the result, so Objects rebuilds from whatever the native side
    ''' now holds. FileName changes only on success.
    ''' </summary>
    Public Function Read(ByVal FileName As String) As ErrorCode
        Dim erc As ErrorCode = Definitions.FACE_ReadScene(FileName)
        _Objects.Clear()
        If erc = ErrorCode.Success Then
            _strFileName = FileName
        End If
        Return erc
    End Function

    Public Function SelectObject(ByVal ObjectId As Int16) As ErrorCode
        Return Definitions.FACE_SelectObject(ObjectId)
    End Function

    Public Function Render() As ErrorCode
        Return Definitions.FACE_RenderScene()
    End Function


    ''' <summary>
    ''' When FileFormatInfo is Nothing, the native struct keeps its defaults and a zero view
    ''' pointer. Otherwise the optional view rectangle is copied into a CoTaskMem block that
    ''' pViewInfo points to.
    ''' </summary>
    Public Function Write(ByVal FileName As String, ByVal FileFormatInfo As FileFormatInfo?) As ErrorCode
        Dim udt_FileFormat As New Definitions.FACE_FILEFORMATINFO
        If Not FileFormatInfo Is Nothing Then
            Dim mudt_FileFormatInfo As FileFormatInfo = FileFormatInfo
            udt_FileFormat = New Definitions.FACE_FILEFORMATINFO
            udt_FileFormat.dwSize = Global.System.Runtime.InteropServices.Marshal.SizeOf(udt_FileFormat)
            udt_FileFormat.dwFileType = CUInt(mudt_FileFormatInfo.FileType)
            udt_FileFormat.dwFlags = mudt_FileFormatInfo.Flags
            Dim udt_ViewInfo As New Definitions.FACE_VIEWINFO
            If Not mudt_FileFormatInfo.ViewInfo Is Nothing Then
                Dim mudt_ViewInfo As ViewInfo = mudt_FileFormatInfo.ViewInfo.Value
                udt_ViewInfo = New Definitions.FACE_VIEWINFO
                udt_ViewInfo.dwSize = Global.System.Runtime.InteropServices.Marshal.SizeOf(udt_ViewInfo)
                udt_ViewInfo.rcView.Left = mudt_ViewInfo.View.Left
                udt_ViewInfo.rcView.Top = mudt_ViewInfo.View.Top
                udt_ViewInfo.rcView.Right = mudt_ViewInfo.View.Right
                udt_ViewInfo.rcView.Bottom = mudt_ViewInfo.View.Bottom
                udt_FileFormat.pViewInfo = Global.System.Runtime.InteropServices.Marshal.AllocCoTaskMem(Global.System.Runtime.InteropServices.Marshal.SizeOf(udt_ViewInfo))
                ' False is passed because the block was just allocated and holds no prior
                ' structure to release.
                Global.System.Runtime.InteropServices.Marshal.StructureToPtr(udt_ViewInfo, udt_FileFormat.pViewInfo, False)
            End If
        End If
        ' The pointer is captured so the Finally block frees the view block after the native
        ' write, whether that write returns or throws.
        Dim ptr_ViewInfo As IntPtr = udt_FileFormat.pViewInfo
        Try
            Return Definitions.FACE_WriteScene(FileName, udt_FileFormat)
        Finally
            Global.System.Runtime.InteropServices.Marshal.FreeCoTaskMem(ptr_ViewInfo)
        End Try
    End Function

    ''' <summary>
    ''' Selects this scene's container first so the native draw targets this scene; on failure the
    ''' selection error is returned and nothing is drawn.
    ''' </summary>
    Public Function Draw(ByVal HandleDeviceContext As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal xSize As Integer, ByVal ySize As Integer, ByVal DrawMode As DrawModeEnum, ByRef Rect As Rect) As ErrorCode
        Dim erc As ErrorCode
        erc = Definitions.FACE_SelectSceneContainer(Me.SceneID)
        If erc <> ErrorCode.Success Then Return erc
        Return Definitions.FACE_DrawScene(HandleDeviceContext, x, y, xSize, ySize, DrawMode, Rect)
    End Function

#Region "IDisposable Support"

    ' To detect redundant calls
    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The native container is deleted only on an explicit Dispose, and only while an ID is
        ' held.
        If Not Me.disposedValue Then
            If disposing Then
                If Me.SceneID <> -1 Then
                    Definitions.FACE_DeleteSceneContainer(Me.SceneID)
                    ' Resetting to -1 stops a later call from deleting the container again.
                    _intSceneID = -1
                End If
            End If
        End If
        ' The flag is set even when disposing is False, so a later call does nothing.
        Me.disposedValue = True
    End Sub

    ' Code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
