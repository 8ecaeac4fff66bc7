Imports System.Runtime.InteropServices

''' <summary>
''' Owns one native image container, identified by ImageId, for the lifetime of the instance. It
''' is created in New and released in Dispose.
''' </summary>
Public Class Image
    Implements IDisposable

    Private Shared _ReadWriteLock As Object = New Object
    Private _intImageID As Int32 = -1

    ''' <summary>
    ''' Shared by all instances, as is the lock that guards it. The first Image gets id 1, and
    ''' each later construction takes the next number.
    ''' </summary>
    Private Shared _intLastImageID As Int32 = 0

    Private Function GetNextImageId() As Int32
        SyncLock _ReadWriteLock
            _intLastImageID = _intLastImageID + 1
            Return _intLastImageID
        End SyncLock
    End Function

    Public Property ImageId As Int32
        Get
            Return _intImageID
        End Get
        Private Set(value As Int32)
            _intImageID = value
        End Set
    End Property

    ''' <summary>
    ''' FACE_GetImageInfo takes no id and reports on whichever container is selected, so this
    ''' container is selected first. Returns Nothing when either native call fails.
    ''' </summary>
    Public ReadOnly Property Info As ImageInfo
        Get
            Dim erc As ErrorCode = FACE_SelectImageContainer(ImageId)

            If erc <> ErrorCode.Success Then
                Return Nothing
            End If

            Dim mfii As FACE_IMAGEINFO
            mfii = New FACE_IMAGEINFO
            ' dwSize must carry the marshalled size before the call.
            mfii.dwSize = Marshal.SizeOf(mfii)
            erc = FACE_GetImageInfo(mfii)

            If erc <> ErrorCode.Success Then
                Return Nothing
            End If

            Return ImageInfo.CopyData(mfii)
        End Get
    End Property

    ''' <summary>
    ''' An id is taken from the counter even when creation fails, and failure throws instead of
    ''' returning the error code.
    ''' </summary>
    Public Sub New()
        ImageId = GetNextImageId()
        Dim erc As ErrorCode = FACE_CreateImageContainer(ImageId)

        If erc <> ErrorCode.Success Then
            Throw New Exception(GetErrorDescription(erc))
        End If
    End Sub

    Public Function Read(ByVal FileName As String, ByVal ObjectID As Int16) As ErrorCode
        Dim erc As ErrorCode = FACE_SelectImageContainer(ImageId)
        If erc = ErrorCode.Success Then
            ' The object id (the number in the upper 16 bits) with the low bit set. For example,
            ' ObjectID 2 gives 131073.
            erc = FACE_ReadImage(FileName, FACE_MAKE_OBJECTID(ObjectID) Or 1)
        End If
        Return erc
    End Function

    Public Function Read(ByVal FileName As String, ByVal ImageType As ImageTypeEnum) As ErrorCode
        Dim erc = ErrorCode.Success

        Try
            ' This exception is caught below and turned into ErrorCode.Internal, so callers
            ' see an error code rather than an exception.
            If ImageType = ImageTypeEnum.ObjectThumb Then
                Throw New ArgumentException("To obtain an object's thumbimage, use Read(FileName As String, ObjectID As Short) instead")
            End If

            erc = FACE_SelectImageContainer(ImageId)
            If erc = ErrorCode.Success Then
                erc = FACE_ReadImage(FileName, ImageType)
            End If
            Return erc
        Catch ex As Exception
            Return ErrorCode.Internal
        End Try
    End Function

    ''' <summary>
    ''' FACE_DrawImage takes no id and draws whichever container is selected, so this container
    ''' is selected first.
    ''' </summary>
    Public Function Draw(ByVal HandleDeviceContext As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal xSize As Integer, ByVal ySize As Integer, ByVal DrawMode As DrawModeEnum, ByVal Rect As Rect) As ErrorCode
        Dim erc As ErrorCode = FACE_SelectImageContainer(ImageId)
        If erc <> ErrorCode.Success Then Return erc
        Return FACE_DrawImage(HandleDeviceContext, x, y, xSize, ySize, DrawMode, Rect)
    End Function

    Public Function Draw(ByVal HandleDeviceContext As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal xSize As Integer, ByVal ySize As Integer, ByVal DrawMode As DrawModeEnum) As ErrorCode
        Return Draw(HandleDeviceContext, x, y, xSize, ySize, DrawMode, New Rect())
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' -1 marks an instance with no container left to delete.
                If _intImageID <> -1 Then

                    Dim erc As ErrorCode = FACE_DeleteImageContainer(_intImageID)
                    If erc <> ErrorCode.Success Then
                        ' When this throws, _intImageID and disposedValue stay unchanged, so a
                        ' later Dispose call tries the delete again.
                        Throw New ArgumentException(String.Format("{0} {1}", CInt(erc), GetErrorDescription(erc)))
                    End If
                    _intImageID = -1
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
