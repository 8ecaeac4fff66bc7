Imports System.Drawing

''' <summary>
''' Holds engine start-up state for one instance. Init and Exit pair up, and the finalizer exits
''' the engine if Exit was never called.
''' </summary>
Public Class System
    ''' <summary>
    ''' Records whether the last Init succeeded for this instance. Exit and the finalizer read it to
    ''' decide whether FACE_ExitSystem is due, and then clear it.
    ''' </summary>
    Private _blnIsInitialized As Boolean


    Public Function Init() As ErrorCode
        ' Passes a zeroed FACE_INITINFO to the engine.
        Return Init(Nothing)
    End Function
    ''' <summary>
    ''' Packs a colour as ABGR. A=255, R=0x11, G=0x22, B=0x33 gives 0xFF332211.
    ''' </summary>
    Friend Shared Function ToUIntABGR(ByVal Color As Color) As UInt32
        ' Each channel is widened to UInteger before shifting. A Byte shift in Visual Basic masks
        ' its count to 0–7, so a shift of 24 on a Byte would not move the byte at all.
        Return (CUInt(Color.A) << 24) Or (CUInt(Color.B) << 16) Or (CUInt(Color.G) << 8) Or (CUInt(Color.R))
    End Function
    ''' <summary>
    ''' Inverse of ToUIntABGR: the low byte is red and the top byte is alpha.
    ''' </summary>
    Friend Shared Function ToColor(ByVal ABGR As UInt32) As Color
        ' Each mask-and-shift brings one byte down to the 0–255 range. FromArgb takes its
        ' arguments as alpha, red, green and blue. For example, 0x80FF0000 gives A=0x80, R=0, G=0
        ' and B=0xFF, which is a half-transparent blue.
        Return Color.FromArgb((ABGR And &HFF000000) >> 24, ABGR And &HFF, (ABGR And &HFF00) >> 8, (ABGR And &HFF0000) >> 16)
    End Function
    ''' <summary>
    ''' When InitInfo is Nothing, the structure is passed as New left it, with every field at its
    ''' default value.
    ''' </summary>
    Public Function Init(ByVal InitInfo As InitInfo?) As ErrorCode
        Dim erc As ErrorCode
        Dim mudt_Info As New Definitions.FACE_INITINFO
        ' The full name LanraRa.InitInfo is used because the parameter called InitInfo hides the
        ' type name inside this method. CopyData turns the managed settings into the engine's
        ' structure.
        If Not InitInfo Is Nothing Then mudt_Info = LanraRa.InitInfo.CopyData(InitInfo)
        erc = Definitions.FACE_InitSystem(mudt_Info)
        ' Set only on success, so Exit and the finalizer call the engine's exit only after a
        ' successful Init.
        _blnIsInitialized = (erc = ErrorCode.Success)
        ' The engine's code is returned unchanged. GetErrorDescription can turn it into display
        ' text.
        Return erc
    End Function

    ''' <summary>
    ''' The name is bracketed because Exit is a Visual Basic keyword. Calling it without a prior
    ''' successful Init makes no engine call.
    ''' </summary>
    Public Sub [Exit]()
        ' Cleared whether or not the engine was running, so a second Exit does nothing.
        If _blnIsInitialized Then Definitions.FACE_ExitSystem()
        _blnIsInitialized = False
    End Sub


    Public Function EnableLog(ByVal Enable As Boolean) As ErrorCode
        ' The engine takes the flag as an integer, with 1 for on and 0 for off. This call does not
        ' check whether Init has succeeded, so whatever the engine returns in that state is passed
        ' straight back.
        Return Definitions.FACE_EnableLog(If(Enable, 1, 0))
    End Function


    Public Function GetPluginInfo(ByRef PlugInfo As PluginInfo) As ErrorCode
        Dim mudt_Info As New Definitions.FACE_PLUGININFO
        ' dwSize is set to the structure's marshalled size before the call, so the engine receives
        ' the size as this assembly lays the structure out.
        mudt_Info.dwSize = Global.System.Runtime.InteropServices.Marshal.SizeOf(mudt_Info)
        Dim erc As ErrorCode = Definitions.FACE_GetPluginInfo(mudt_Info)
        ' PlugInfo is written only on success. On any failure code, the caller's variable keeps
        ' the value it had before the call.
        If erc = ErrorCode.Success Then PlugInfo = LanraRa.PluginInfo.CopyData(mudt_Info)
        Return erc
    End Function

    ''' <summary>
    ''' Shuts the engine down during garbage collection if Exit was not called. This affects
    ''' every scene still in use.
    ''' </summary>
    Protected Overrides Sub Finalize()
        ' This runs on the garbage collector's finalizer thread, at a time the collector chooses.
        ' The flag check lets it skip the engine call after an explicit Exit or a failed Init.
        If _blnIsInitialized Then
            Definitions.FACE_ExitSystem()
            _blnIsInitialized = False
        End If
        ' The base finalizer still runs after the engine has been shut down, whichever branch was
        ' taken.
        MyBase.Finalize()
    End Sub
    ''' <summary>
    ''' Maps an engine code to a resource string. Explicit codes are matched first. Any other
    ''' code above 800 gets the file-processing message, and anything else gets the generic
    ''' error text.
    ''' </summary>
    Public Shared Function GetErrorDescription(ByVal ErrorCode As ErrorCode) As String
        ' Select Case tests its cases from top to bottom and takes the first match. Because of
        ' this, any code with its own case is matched before the Is > 800 range, even when its
        ' value is above 800.
        Select Case ErrorCode
            Case ErrorCode.Success
                Return My.Resources.ErrorCodeSuccess
            Case ErrorCode.DllLoad
                Return My.Resources.ErrorCodeErrorLoadingDLL
            Case ErrorCode.DllVersion
                Return My.Resources.ErrorCodeWrongDLLVersion
            Case ErrorCode.General
                Return My.Resources.ErrorCodeGeneralError
            Case ErrorCode.Read
                Return My.Resources.ErrorCodeErrorReadingFromFile
            Case ErrorCode.EOF
                Return My.Resources.ErrorCodeUnexpectedEndOfFile
            Case ErrorCode.Write
                Return My.Resources.ErrorCodeErrorWritingToFile
            Case ErrorCode.Create
                Return My.Resources.ErrorCodeErrorCreatingFile
            Case ErrorCode.Open
                Return My.Resources.ErrorCodeErrorOpeningFile
            Case ErrorCode.Close
                Return My.Resources.ErrorCodeErrorClosingFile
            Case ErrorCode.Seek
                Return My.Resources.ErrorCodeErrorSeekingInFile
            Case ErrorCode.Flush
                Return My.Resources.ErrorCodeErrorFlushingFile
            Case ErrorCode.Resize
                Return My.Resources.ErrorCodeErrorResizingFile
            Case ErrorCode.Crypt
                Return My.Resources.ErrorCodeErrorCryptingDecryptingFile
            Case ErrorCode.Memory
                Return My.Resources.ErrorCodeOutOfMemory
            Case ErrorCode.Wrong
                Return My.Resources.ErrorCodeSomethingWentWrong
            Case ErrorCode.Data
                Return My.Resources.ErrorCodeInvalidFACEDataEncountered
            Case ErrorCode.Internal
                Return My.Resources.ErrorCodeInternalError
            Case ErrorCode.Implement
                Return My.Resources.ErrorCodeNotImplemented
            Case ErrorCode.BadPointer
                Return My.Resources.ErrorCodeBadMemoryPointer
            Case ErrorCode.Init
                Return My.Resources.ErrorCodeFACEModuleIsNotInitialized
            Case ErrorCode.InvalidCopyright
                Return My.Resources.ErrorCodeInvalidCopyrightString
            Case ErrorCode.Protection
                Return My.Resources.ErrorCodeFileIsProtectedActionIsNotAllowed
            Case ErrorCode.NullPointer
                Return My.Resources.ErrorCodeInvalidPointerValueGiven
            Case ErrorCode.InvalidParam
                Return My.Resources.ErrorCodeInvalidParameterValueGiven
            Case ErrorCode.NoSelection
                Return My.Resources.ErrorCodeNoContainerIsSelected
            Case ErrorCode.InvalidStructureSize
                Return My.Resources.ErrorCodeInvalidStructureSizeSpecified
            Case ErrorCode.InvalidObject
                Return My.Resources.ErrorCodeInvalidObjectNumberSpecified
            Case ErrorCode.DuplicateId
                Return My.Resources.ErrorCodeSpecifiedIdAlreadyExists
            Case ErrorCode.InvalidId
                Return My.Resources.ErrorCodeSpecifiedIdIsNotValid
            Case ErrorCode.NoTexture
                Return My.Resources.ErrorCodeNoTextureAttachedToObject
            Case ErrorCode.InvalidStructValue
                Return My.Resources.ErrorCodeInvalidValueForStructureMember
            Case ErrorCode.ObjectProtection
                Return My.Resources.ErrorCodeObjectIsProtected
            Case ErrorCode.NotAllowed
                Return My.Resources.ErrorCodeActionNotAllowed
            Case ErrorCode.InvalidTextureSize
                Return My.Resources.ErrorCodeInvalidTextureSizeSpecified
            Case ErrorCode.BufferSize
                Return My.Resources.ErrorCodeBufferIsNotLargeEnough
            Case ErrorCode.UnsupportedImageDepth
                Return My.Resources.ErrorCodeImageColorDepthIsNotSupported
            Case ErrorCode.UnsupportedImageFormat
                Return My.Resources.ErrorCodeImageFormatIsNotSupported
            Case ErrorCode.InvalidImageFormat
                Return My.Resources.ErrorCodeInvalidImageFormat
            Case ErrorCode.NoScene
                Return My.Resources.ErrorCodeNoValidSceneAttachedToContainer
            Case ErrorCode.NoImage
                Return My.Resources.ErrorCodeNoValidImageAttachedToContainer
            Case ErrorCode.InvalidMaskFile
                Return My.Resources.ErrorCodeInvalidMaskFile
            Case ErrorCode.ReadMaskFile
                Return My.Resources.ErrorCodeErrorReadingMaskFile
            Case ErrorCode.Interface
                Return My.Resources.ErrorCodePluginDLLHasMissingInterfaceFunctions
            Case ErrorCode.LoadPlugin
                Return My.Resources.ErrorCodeCouldNotLoadPluginDLL
            Case ErrorCode.Registry
                Return My.Resources.ErrorCodeErrorAccessingRegistry
            Case ErrorCode.ColorObject
                Return My.Resources.ErrorCodeThisObjectOnlyAcceptsColorTextures
            Case ErrorCode.InvalidSurface
                Return My.Resources.ErrorCodeInvalidSurfaceNumberSpecified
            Case ErrorCode.JPEG
                Return My.Resources.ErrorCodeErrorProcessingJPEGImage
            Case ErrorCode.PNG
                Return My.Resources.ErrorCodeErrorProcessingPNGFile
            ' File shares its message with the range case below, so an explicit File code and an
            ' unlisted high code read the same to the user.
            Case ErrorCode.File
                Return My.Resources.ErrorCodeErrorProcessingFACEFile
            ' The comparison uses the enum's underlying number. An unlisted 801 lands here, while
            ' an unlisted 800 or a negative value falls through to Case Else.
            Case Is > 800
                Return My.Resources.ErrorCodeErrorProcessingFACEFile
            Case Else
                ' This is the generic text for any value that matches neither an explicit case nor
                ' the range above. It makes sure the function always returns a string, even for
                ' codes that have no case of their own.
                Return My.Resources.ErrorCodeError
        End Select
    End Function
End Class
