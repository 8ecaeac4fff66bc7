' Reads and writes the texture data, texture properties and extra image information stored for a
' picture file, converting between the three native records and their managed wrappers. The shared
' Read first works out the side .pfi name and deletes an empty side file. It then tries the
' combined native read, writes default information when that read reports Open, and falls back to
' the separate texture reads if needed. Write converts the wrappers back and calls the combined
' native write.
Imports System.Runtime.InteropServices

Public Class ImageFileInfo

    Private _lngFileTime As Long
    Private _TextureData As TextureData
    Private _TextureProp As TextureProp
    Private _ImageExtraInfo As ImageExtraInfo
    Private _strFileName As String
    Private _PFIFileName As String

    Public Sub New()
    End Sub

    Public Property PFIFileName() As String
        Get
            Return _PFIFileName
        End Get
        Set(ByVal value As String)
            _PFIFileName = value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return _strFileName
        End Get

        Private Set(ByVal value As String)
            _strFileName = value
        End Set
    End Property

    Public Property FileTime() As Long
        Get
            Return _lngFileTime
        End Get

        Private Set(ByVal value As Long)
            _lngFileTime = value
        End Set
    End Property

    Public ReadOnly Property FileTimeAsDate() As Date
        Get
            ' Adds FileTime seconds to the same base date that GetFileTime subtracts, so a value
            ' from GetFileTime maps back to the file's last write time to the second.
            Return New Date(621355968000000000L).AddSeconds(_lngFileTime)
        End Get
    End Property

    Public Property TextureData() As TextureData
        Get
            Return _TextureData
        End Get
        Set(ByVal value As TextureData)
            _TextureData = value
        End Set
    End Property

    Public Property TextureProp() As TextureProp
        Get
            Return _TextureProp
        End Get
        Set(ByVal value As TextureProp)
            _TextureProp = value
        End Set
    End Property

    Public Property ImageExtraInfo() As ImageExtraInfo
        Get
            Return _ImageExtraInfo
        End Get
        Set(ByVal value As ImageExtraInfo)
            _ImageExtraInfo = value
        End Set
    End Property

    ''' <summary>
    ''' Reads various property sets and information from a face picture file.
    ''' </summary>
    '''<param name="FileName">name of the file to read from</param>
    ''' <returns>Returns a value of the ErrorCode Enumeration after the action was processed</returns>
    Public Shared Function Read(FileName As String, ByRef ImageFileInfo As ImageFileInfo) As ErrorCode
        Dim mftd As FACE_TEXTUREDATA
        Dim mftp As FACE_TEXTUREPROP
        Dim mfiei As FACE_IMAGEEXTRAINFO

        ' Each record's dwSize is set to its marshalled size before any native call, so the
        ' library is told which record layout it receives.
        mftd = New FACE_TEXTUREDATA
        mftd.dwSize = Marshal.SizeOf(mftd)
        mftp = New FACE_TEXTUREPROP
        mftp.dwSize = Marshal.SizeOf(mftp)
        mfiei = New FACE_IMAGEEXTRAINFO
        mfiei.dwSize = Marshal.SizeOf(mfiei)

        Dim strPFIFile As String = FileName

        ' The check is case-insensitive. For any other name, the side file is built in the
        ' same directory: "pic.jpg" becomes "pic_jpg.pfi", and "pic" without an extension
        ' "pic_.pfi".
        If Not strPFIFile.ToLower.EndsWith(".pfi") Then

            Dim fiImage As Global.System.IO.FileInfo
            fiImage = My.Computer.FileSystem.GetFileInfo(FileName)

            ' The base name is the file name with its extension cut off, and the directory is
            ' kept, so the side file name always points next to the image.
            strPFIFile = My.Computer.FileSystem.CombinePath(fiImage.DirectoryName, fiImage.Name.Substring(0, fiImage.Name.Length - fiImage.Extension.Length))
            strPFIFile = strPFIFile & String.Format("_{0}.pfi", fiImage.Extension.TrimStart("."c))
        End If

        ' A side file that exists but has length zero is deleted before the read; a missing or
        ' non-empty one is left as it is.
        If (My.Computer.FileSystem.FileExists(strPFIFile)) AndAlso (My.Computer.FileSystem.GetFileInfo(strPFIFile).Length = 0) Then
            My.Computer.FileSystem.DeleteFile(strPFIFile)
        End If

        Dim erc As ErrorCode = FACE_ReadImageFileInfo2(FileName, mftd, mftp, mfiei)

        ' When the read reports Open, default properties are set (repeat on, placing point 0, 0)
        ' and written back together with the other two records as the read left them. The write's
        ' result then decides whether the fallback below runs.
        If erc = ErrorCode.Open Then
            mftp.bRepeat = 1
            mftp.ePlacingPointX = 0.0
            mftp.ePlacingPointY = 0.0

            erc = FACE_WriteImageFileInfo2(FileName, mftd, mftp, mfiei)
        End If

        If erc <> ErrorCode.Success Then
            ' The Image does not contain the pfi information, use PFI file instead
            erc = FACE_ReadTextureProperties(FileName, mftp)

            ' On success the properties read here fill ImageFileInfo below.
            If erc = ErrorCode.Success Then
                Dim mfti As New FACE_TEXTUREINFO()
                mfti.dwSize = Marshal.SizeOf(GetType(FACE_TEXTUREINFO))
                erc = FACE_ReadTextureInfo(FileName, mfti)
            End If
        End If

        ' Only success builds a new instance; on any error the ByRef argument keeps whatever the
        ' caller passed in. The file time is taken from the image file, not the side file.
        If erc = ErrorCode.Success Then
            ImageFileInfo = New ImageFileInfo With
                {
                    .TextureData = TextureData.CopyData(mftd),
                    .TextureProp = TextureProp.CopyData(mftp),
                    .ImageExtraInfo = ImageExtraInfo.CopyData(mfiei),
                    .FileTime = ImageFileInfo.GetFileTime(FileName),
                    .FileName = FileName,
                    .PFIFileName = strPFIFile
                }
        End If
        Return erc
    End Function

    Public Shared Function Read(FileName As String) As ImageFileInfo
        ' Starts as Nothing and the error code is dropped, so a returned Nothing is the caller's
        ' only sign of a failed read.
        Dim imginfToReturn As ImageFileInfo = Nothing

        Read(FileName, imginfToReturn)

        Return imginfToReturn
    End Function

    Public Shared Function Write(FileName As String, ImageFileInfo As ImageFileInfo) As ErrorCode
        Dim mftd As FACE_TEXTUREDATA
        ' Each wrapper is converted back to its native record, with dwSize and the 1/0 Boolean
        ' encoding filled in by the CopyData methods. PFIFileName plays no part in the write.
        mftd = TextureData.CopyData(ImageFileInfo.TextureData)

        Dim mftp As FACE_TEXTUREPROP
        mftp = TextureProp.CopyData(ImageFileInfo.TextureProp)

        Dim mfiei As FACE_IMAGEEXTRAINFO
        mfiei = ImageExtraInfo.CopyData(ImageFileInfo.ImageExtraInfo)

        Return FACE_WriteImageFileInfo2(FileName, mftd, mftp, mfiei)
    End Function

    Public Function Write() As ErrorCode
        ' Writes to this instance's FileName, which only the shared Read sets; on an instance made
        ' with New it is Nothing.
        Return Write(FileName, Me)
    End Function

    Public Shared Function GetFileTime(FileName As String) As Long
        ' The file's last write time in seconds since the Unix epoch, as FileTimeAsDate reads it.
        ' The Double is rounded to Long, so 90.6 seconds becomes 91.
        Return (My.Computer.FileSystem.GetFileInfo(FileName).LastWriteTimeUtc - New Date(621355968000000000L)).TotalSeconds
    End Function
End Class
