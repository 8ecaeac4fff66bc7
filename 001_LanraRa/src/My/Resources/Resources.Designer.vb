Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LanraRa.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Operation not permitted..
        '''</summary>
        Friend ReadOnly Property ErrorCodeActionNotAllowed() As String
            Get
                Return ResourceManager.GetString("ErrorCodeActionNotAllowed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bad memory pointer encountered..
        '''</summary>
        Friend ReadOnly Property ErrorCodeBadMemoryPointer() As String
            Get
                Return ResourceManager.GetString("ErrorCodeBadMemoryPointer", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Face buffer is not large enough..
        '''</summary>
        Friend ReadOnly Property ErrorCodeBufferIsNotLargeEnough() As String
            Get
                Return ResourceManager.GetString("ErrorCodeBufferIsNotLargeEnough", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to The plugin DLL could not be loaded..
        '''</summary>
        Friend ReadOnly Property ErrorCodeCouldNotLoadPluginDLL() As String
            Get
                Return ResourceManager.GetString("ErrorCodeCouldNotLoadPluginDLL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to An error occurred..
        '''</summary>
        Friend ReadOnly Property ErrorCodeError() As String
            Get
                Return ResourceManager.GetString("ErrorCodeError", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Error accessing registry..
        '''</summary>
        Friend ReadOnly Property ErrorCodeErrorAccessingRegistry() As String
            Get
                Return ResourceManager.GetString("ErrorCodeErrorAccessingRegistry", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Error closing file..
        '''</summary>
        Friend ReadOnly Property ErrorCodeErrorClosingFile() As String
            Get
                Return ResourceManager.GetString("ErrorCodeErrorClosingFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Error creating file..
        '''</summary>
        Friend ReadOnly Property ErrorCodeErrorCreatingFile() As String
            Get
                Return ResourceManager.GetString("ErrorCodeErrorCreatingFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Error encrypting/decrypting file..
        '''</summary>
        Friend ReadOnly Property ErrorCodeErrorCryptingDecryptingFile() As String
            Get
                Return ResourceManager.GetString("ErrorCodeErrorCryptingDecryptingFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Error flushing buffer to file..
        '''</summary>
        Friend ReadOnly Property ErrorCodeErrorFlushingFile() As String
            Get
                Return ResourceManager.GetString("ErrorCodeErrorFlushingFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Error loading DLL..
        '''</summary>
        Friend ReadOnly Property ErrorCodeErrorLoadingDLL() As String
            Get
                Return ResourceManager.GetString("ErrorCodeErrorLoadingDLL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Error opening file..
        '''</summary>
        Friend ReadOnly Property ErrorCodeErrorOpeningFile() As String
            Get
                Return ResourceManager.GetString("ErrorCodeErrorOpeningFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Error processing FACE file..
        '''</summary>
        Friend ReadOnly Property ErrorCodeErrorProcessingFACEFile() As String
            Get
                Return ResourceManager.GetString("ErrorCodeErrorProcessingFACEFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Error processing JPEG image..
        '''</summary>
        Friend ReadOnly Property ErrorCodeErrorProcessingJPEGImage() As String
            Get
                Return ResourceManager.GetString("ErrorCodeErrorProcessingJPEGImage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Error processing PNG file..
        '''</summary>
        Friend ReadOnly Property ErrorCodeErrorProcessingPNGFile() As String
            Get
                Return ResourceManager.GetString("ErrorCodeErrorProcessingPNGFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Error reading from file..
        '''</summary>
        Friend ReadOnly Property ErrorCodeErrorReadingFromFile() As String
            Get
                Return ResourceManager.GetString("ErrorCodeErrorReadingFromFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Error reading mask file..
        '''</summary>
        Friend ReadOnly Property ErrorCodeErrorReadingMaskFile() As String
            Get
                Return ResourceManager.GetString("ErrorCodeErrorReadingMaskFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Error resizing file..
        '''</summary>
        Friend ReadOnly Property ErrorCodeErrorResizingFile() As String
            Get
                Return ResourceManager.GetString("ErrorCodeErrorResizingFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Error when seeking in file..
        '''</summary>
        Friend ReadOnly Property ErrorCodeErrorSeekingInFile() As String
            Get
                Return ResourceManager.GetString("ErrorCodeErrorSeekingInFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Error writing to file..
        '''</summary>
        Friend ReadOnly Property ErrorCodeErrorWritingToFile() As String
            Get
                Return ResourceManager.GetString("ErrorCodeErrorWritingToFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Face plugin DLL is not initialized..
        '''</summary>
        Friend ReadOnly Property ErrorCodeFACEModuleIsNotInitialized() As String
            Get
                Return ResourceManager.GetString("ErrorCodeFACEModuleIsNotInitialized", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to The file you are going to write to is protected. This action is not allowed..
        '''</summary>
        Friend ReadOnly Property ErrorCodeFileIsProtectedActionIsNotAllowed() As String
            Get
                Return ResourceManager.GetString("ErrorCodeFileIsProtectedActionIsNotAllowed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to General error..
        '''</summary>
        Friend ReadOnly Property ErrorCodeGeneralError() As String
            Get
                Return ResourceManager.GetString("ErrorCodeGeneralError", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Color depth not supported..
        '''</summary>
        Friend ReadOnly Property ErrorCodeImageColorDepthIsNotSupported() As String
            Get
                Return ResourceManager.GetString("ErrorCodeImageColorDepthIsNotSupported", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Image format is not supported..
        '''</summary>
        Friend ReadOnly Property ErrorCodeImageFormatIsNotSupported() As String
            Get
                Return ResourceManager.GetString("ErrorCodeImageFormatIsNotSupported", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to an internal error probably because of corrupt file or a bug occured..
        '''</summary>
        Friend ReadOnly Property ErrorCodeInternalError() As String
            Get
                Return ResourceManager.GetString("ErrorCodeInternalError", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Invalid copyright string specified..
        '''</summary>
        Friend ReadOnly Property ErrorCodeInvalidCopyrightString() As String
            Get
                Return ResourceManager.GetString("ErrorCodeInvalidCopyrightString", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Invalid face data encountered. Operation cannot be completed..
        '''</summary>
        Friend ReadOnly Property ErrorCodeInvalidFACEDataEncountered() As String
            Get
                Return ResourceManager.GetString("ErrorCodeInvalidFACEDataEncountered", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Invalid image format..
        '''</summary>
        Friend ReadOnly Property ErrorCodeInvalidImageFormat() As String
            Get
                Return ResourceManager.GetString("ErrorCodeInvalidImageFormat", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Invalid mask file specified. Operation cannot be completed..
        '''</summary>
        Friend ReadOnly Property ErrorCodeInvalidMaskFile() As String
            Get
                Return ResourceManager.GetString("ErrorCodeInvalidMaskFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Invalid object number specified. Operation cannot be completed..
        '''</summary>
        Friend ReadOnly Property ErrorCodeInvalidObjectNumberSpecified() As String
            Get
                Return ResourceManager.GetString("ErrorCodeInvalidObjectNumberSpecified", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Invalid parameter value given..
        '''</summary>
        Friend ReadOnly Property ErrorCodeInvalidParameterValueGiven() As String
            Get
                Return ResourceManager.GetString("ErrorCodeInvalidParameterValueGiven", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Invalid pointer value given..
        '''</summary>
        Friend ReadOnly Property ErrorCodeInvalidPointerValueGiven() As String
            Get
                Return ResourceManager.GetString("ErrorCodeInvalidPointerValueGiven", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Invalid structure size specified..
        '''</summary>
        Friend ReadOnly Property ErrorCodeInvalidStructureSizeSpecified() As String
            Get
                Return ResourceManager.GetString("ErrorCodeInvalidStructureSizeSpecified", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Invalid surface number specified. Operation cannot be completed..
        '''</summary>
        Friend ReadOnly Property ErrorCodeInvalidSurfaceNumberSpecified() As String
            Get
                Return ResourceManager.GetString("ErrorCodeInvalidSurfaceNumberSpecified", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Invalid texture size specified. Operation cannot be completed..
        '''</summary>
        Friend ReadOnly Property ErrorCodeInvalidTextureSizeSpecified() As String
            Get
                Return ResourceManager.GetString("ErrorCodeInvalidTextureSizeSpecified", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to A structure member contains an invalid value..
        '''</summary>
        Friend ReadOnly Property ErrorCodeInvalidValueForStructureMember() As String
            Get
                Return ResourceManager.GetString("ErrorCodeInvalidValueForStructureMember", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to No image container has been selected..
        '''</summary>
        Friend ReadOnly Property ErrorCodeNoContainerIsSelected() As String
            Get
                Return ResourceManager.GetString("ErrorCodeNoContainerIsSelected", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to No texture attached to object / material..
        '''</summary>
        Friend ReadOnly Property ErrorCodeNoTextureAttachedToObject() As String
            Get
                Return ResourceManager.GetString("ErrorCodeNoTextureAttachedToObject", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Not implemented..
        '''</summary>
        Friend ReadOnly Property ErrorCodeNotImplemented() As String
            Get
                Return ResourceManager.GetString("ErrorCodeNotImplemented", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to No valid image attached to container..
        '''</summary>
        Friend ReadOnly Property ErrorCodeNoValidImageAttachedToContainer() As String
            Get
                Return ResourceManager.GetString("ErrorCodeNoValidImageAttachedToContainer", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to No valid scene object attached to container..
        '''</summary>
        Friend ReadOnly Property ErrorCodeNoValidSceneAttachedToContainer() As String
            Get
                Return ResourceManager.GetString("ErrorCodeNoValidSceneAttachedToContainer", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Operation not allowed. Object is protected..
        '''</summary>
        Friend ReadOnly Property ErrorCodeObjectIsProtected() As String
            Get
                Return ResourceManager.GetString("ErrorCodeObjectIsProtected", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Out of memory. Operation can not be completed..
        '''</summary>
        Friend ReadOnly Property ErrorCodeOutOfMemory() As String
            Get
                Return ResourceManager.GetString("ErrorCodeOutOfMemory", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to The Face plugin DLL found has missing interface functions..
        '''</summary>
        Friend ReadOnly Property ErrorCodePluginDLLHasMissingInterfaceFunctions() As String
            Get
                Return ResourceManager.GetString("ErrorCodePluginDLLHasMissingInterfaceFunctions", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Something went wrong..
        '''</summary>
        Friend ReadOnly Property ErrorCodeSomethingWentWrong() As String
            Get
                Return ResourceManager.GetString("ErrorCodeSomethingWentWrong", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Specified ID already exists..
        '''</summary>
        Friend ReadOnly Property ErrorCodeSpecifiedIdAlreadyExists() As String
            Get
                Return ResourceManager.GetString("ErrorCodeSpecifiedIdAlreadyExists", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Specified ID is not valid..
        '''</summary>
        Friend ReadOnly Property ErrorCodeSpecifiedIdIsNotValid() As String
            Get
                Return ResourceManager.GetString("ErrorCodeSpecifiedIdIsNotValid", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Success..
        '''</summary>
        Friend ReadOnly Property ErrorCodeSuccess() As String
            Get
                Return ResourceManager.GetString("ErrorCodeSuccess", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to This object accepts color textures only..
        '''</summary>
        Friend ReadOnly Property ErrorCodeThisObjectOnlyAcceptsColorTextures() As String
            Get
                Return ResourceManager.GetString("ErrorCodeThisObjectOnlyAcceptsColorTextures", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Unexpected end of file..
        '''</summary>
        Friend ReadOnly Property ErrorCodeUnexpectedEndOfFile() As String
            Get
                Return ResourceManager.GetString("ErrorCodeUnexpectedEndOfFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Loaded plugin DLL Version conflicts with interface version..
        '''</summary>
        Friend ReadOnly Property ErrorCodeWrongDLLVersion() As String
            Get
                Return ResourceManager.GetString("ErrorCodeWrongDLLVersion", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
