' Holds what the program knows about one texture file: its path, a PFI file name, category texts,
' a dimension-lock flag and a GUID for each instance. Assigning FileName drives the rest. It loads
' the category file built from that path, or keeps the current CategoryTexts, or creates a new one
' tied to the path. Key, Name and Info are derived from FileName, so FileName should be set before
' they are read.
Imports LanraRa
Imports System
Public Class TextureInformation

#Region "Declarations"
    Private _isPFT As Boolean
    Private _categorytexts As CategoryTexts
    Private _textureDimensionLocked As Boolean = True
    ''' <summary>
    ''' Assigned once when the instance is created and exposed read-only through UniqueID, so two
    ''' instances for the same file still get different IDs.
    ''' </summary>
    Private _id As Guid = Guid.NewGuid
    Private fileName_ As String
    Private _textureInfo As LanraRa.TextureInfo
    Private _pFIFilename As String

#End Region

#Region "Properties"

    Public Property IsPFT() As Boolean
        Get
            Return _isPFT
        End Get
        Set(ByVal value As Boolean)
            _isPFT = value
        End Set
    End Property

    Public Property CategoryTexts() As CategoryTexts
        Get
            Return _categorytexts
        End Get
        Set(ByVal value As CategoryTexts)
            _categorytexts = value
        End Set
    End Property

    Public Property TextureDimensionLocked() As Boolean
        Get
            Return _textureDimensionLocked
        End Get
        Set(ByVal value As Boolean)
            _textureDimensionLocked = value
        End Set
    End Property

    Public ReadOnly Property UniqueID() As Guid
        Get
            Return Me._id
        End Get
    End Property

    Public Property PFIFilename() As String
        Get
            Return _pFIFilename
        End Get
        Set(ByVal value As String)
            _pFIFilename = value
        End Set
    End Property

    Public ReadOnly Property Key() As String
        Get
            ' When IsPFT is True this returns FileName; when False it returns PFIFilename, which
            ' stays Nothing until it is assigned.
            Return If(IsPFT, FileName, PFIFilename)
        End Get
    End Property

    Public ReadOnly Property Info() As TextureInfo?
        Get
            ' Read runs again on every Get. The field's content after the call is returned
            ' whatever ErrorCode came back.
            Dim result As ErrorCode = LanraRa.TextureInfo.Read(FileName, _textureInfo)
            If result <> ErrorCode.Success Then
                ' an error has occured
            End If
            Return _textureInfo
        End Get
    End Property


    Public Property FileName() As String
        Set(ByVal value As String)
            fileName_ = value
            ' A category file beside the texture replaces the CategoryTexts assigned before;
            ' without one they are kept.
            CategoryTexts = If(solvotec.CategoryTexts.Load(solvotec.CategoryTexts.BuildCategoryfilename(value), False), CategoryTexts)
            ' Reached when no category file loaded and none was assigned earlier, so CategoryTexts
            ' is never left Nothing once FileName is set.
            If CategoryTexts Is Nothing Then
                CategoryTexts = New CategoryTexts
                CategoryTexts.FileName = value
            End If
        End Set
        Get
            Return fileName_
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            ' For "C:\tex\wall.png", ext is ".png" and GetName gives "wall.png" (8 characters), so
            ' Substring(0, 8 - 4) returns "wall". A file with no extension returns the whole file
            ' name.
            Dim ext = My.Computer.FileSystem.GetFileInfo(Me.FileName).Extension
            Return If(String.IsNullOrEmpty(ext), My.Computer.FileSystem.GetName(Me.FileName), _
                      My.Computer.FileSystem.GetName(Me.FileName).Substring(0, My.Computer.FileSystem.GetName(Me.FileName).Length - ext.Length))
        End Get
    End Property

#End Region

End Class
