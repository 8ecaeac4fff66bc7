Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("fotomakr.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CloseSign() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CloseSign", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CloseSignHigh() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CloseSignHigh", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ContactLoadPhoto() As String
            Get
                Return ResourceManager.GetString("ContactLoadPhoto", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ContactPhotoOpenFileDialogFilter() As String
            Get
                Return ResourceManager.GetString("ContactPhotoOpenFileDialogFilter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DefaultExtention() As String
            Get
                Return ResourceManager.GetString("DefaultExtention", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property explorer() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("explorer", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property explorerOver() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("explorerOver", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property FileXXXDoesNotExist() As String
            Get
                Return ResourceManager.GetString("FileXXXDoesNotExist", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property InfoLoadLogo() As String
            Get
                Return ResourceManager.GetString("InfoLoadLogo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property InfoLogoOpenFileDialogFilter() As String
            Get
                Return ResourceManager.GetString("InfoLogoOpenFileDialogFilter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property LoadFotoOpenFileDialogFilter() As String
            Get
                Return ResourceManager.GetString("LoadFotoOpenFileDialogFilter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property loading() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("loading", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property PDFLicense() As String
            Get
                Return ResourceManager.GetString("PDFLicense", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Pipette_kl() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pipette_kl", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property print() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("print", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property print1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("print1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ProjectContinueLoosingChanges() As String
            Get
                Return ResourceManager.GetString("ProjectContinueLoosingChanges", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ProjectFileAlreadyExists() As String
            Get
                Return ResourceManager.GetString("ProjectFileAlreadyExists", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ProjectLoadTitle() As String
            Get
                Return ResourceManager.GetString("ProjectLoadTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ProjectLocateFotoFolder() As String
            Get
                Return ResourceManager.GetString("ProjectLocateFotoFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ProjectLocateFotosFolder() As String
            Get
                Return ResourceManager.GetString("ProjectLocateFotosFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ProjectLocateTexturesFolder() As String
            Get
                Return ResourceManager.GetString("ProjectLocateTexturesFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ProjectOpenSaveFileDialogFilter() As String
            Get
                Return ResourceManager.GetString("ProjectOpenSaveFileDialogFilter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ProjectSaveAsTitle() As String
            Get
                Return ResourceManager.GetString("ProjectSaveAsTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ProjectSaveCurrentChanges() As String
            Get
                Return ResourceManager.GetString("ProjectSaveCurrentChanges", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property save() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("save", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property save1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("save1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SavePreviewFilter() As String
            Get
                Return ResourceManager.GetString("SavePreviewFilter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SavePreviewTitle() As String
            Get
                Return ResourceManager.GetString("SavePreviewTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveSceneDefaultExt() As String
            Get
                Return ResourceManager.GetString("SaveSceneDefaultExt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveSceneFilterJPEG() As String
            Get
                Return ResourceManager.GetString("SaveSceneFilterJPEG", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property SaveSceneTitle() As String
            Get
                Return ResourceManager.GetString("SaveSceneTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SchlossAufMouseOver() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SchlossAufMouseOver", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SchlossAufNormal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SchlossAufNormal", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SchlossZuMouseOver() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SchlossZuMouseOver", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SchlossZuNormal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SchlossZuNormal", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property ZoomLevelTooBig() As String
            Get
                Return ResourceManager.GetString("ZoomLevelTooBig", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to *.xml.
        '''</summary>
        Friend ReadOnly Property Filter_Palette() As String
            Get
                Return ResourceManager.GetString("Filter_Palette", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to *.aco.
        '''</summary>
        Friend ReadOnly Property Filter_Palette_Aco() As String
            Get
                Return ResourceManager.GetString("Filter_Palette_Aco", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Palettes.
        '''</summary>
        Friend ReadOnly Property FolderName_MyPalettes() As String
            Get
                Return ResourceManager.GetString("FolderName_MyPalettes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Palettes.
        '''</summary>
        Friend ReadOnly Property FolderName_Palettes() As String
            Get
                Return ResourceManager.GetString("FolderName_Palettes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to TestFotos/Fabric.pfi.
        '''</summary>
        Friend ReadOnly Property FotoFabric() As String
            Get
                Return ResourceManager.GetString("FotoFabric", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to TestFotos/FabricDetail.pfi.
        '''</summary>
        Friend ReadOnly Property FotoFabricDetail() As String
            Get
                Return ResourceManager.GetString("FotoFabricDetail", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to TestFotos/Surface.pfi.
        '''</summary>
        Friend ReadOnly Property FotoSurface() As String
            Get
                Return ResourceManager.GetString("FotoSurface", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to This operating system is not supported..
        '''</summary>
        Friend ReadOnly Property MainWindowMessagesAppNotSupportedOperatingSystemOnly32Bit() As String
            Get
                Return ResourceManager.GetString("MainWindowMessagesAppNotSupportedOperatingSystemOnly32Bit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Building the preview....
        '''</summary>
        Friend ReadOnly Property MainWindowMessagesWaitFormText() As String
            Get
                Return ResourceManager.GetString("MainWindowMessagesWaitFormText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Object .
        '''</summary>
        Friend ReadOnly Property MainWindow_MousePos_ObjectId() As String
            Get
                Return ResourceManager.GetString("MainWindow_MousePos_ObjectId", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to {0} at {1}.
        '''</summary>
        Friend ReadOnly Property MainWindow_MousePosition() As String
            Get
                Return ResourceManager.GetString("MainWindow_MousePosition", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fit.
        '''</summary>
        Friend ReadOnly Property MainWindow_ZoomFitAll() As String
            Get
                Return ResourceManager.GetString("MainWindow_ZoomFitAll", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Position {0} {1}.
        '''</summary>
        Friend ReadOnly Property MainWindow_picFoto_CursorPos() As String
            Get
                Return ResourceManager.GetString("MainWindow_picFoto_CursorPos", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to *.*.
        '''</summary>
        Friend ReadOnly Property PaletteFilter() As String
            Get
                Return ResourceManager.GetString("PaletteFilter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Palettes.
        '''</summary>
        Friend ReadOnly Property PaletteFolder() As String
            Get
                Return ResourceManager.GetString("PaletteFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to %.
        '''</summary>
        Friend ReadOnly Property Percent() As String
            Get
                Return ResourceManager.GetString("Percent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Save the changes to the project?.
        '''</summary>
        Friend ReadOnly Property ProjectCurrentChangesSaved() As String
            Get
                Return ResourceManager.GetString("ProjectCurrentChangesSaved", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The project file {0} was not found..
        '''</summary>
        Friend ReadOnly Property ProjectFileNotFound() As String
            Get
                Return ResourceManager.GetString("ProjectFileNotFound", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Open project.
        '''</summary>
        Friend ReadOnly Property ProjectLoadDialogTitle() As String
            Get
                Return ResourceManager.GetString("ProjectLoadDialogTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The project could not be saved..
        '''</summary>
        Friend ReadOnly Property ProjectSaveFailed() As String
            Get
                Return ResourceManager.GetString("ProjectSaveFailed", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to {0} exists already. Replace it?.
        '''</summary>
        Friend ReadOnly Property ProjectSaveOverwrite() As String
            Get
                Return ResourceManager.GetString("ProjectSaveOverwrite", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to .ACO.
        '''</summary>
        Friend ReadOnly Property Str_Aco_File_Extension() As String
            Get
                Return ResourceManager.GetString("Str_Aco_File_Extension", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to .XML.
        '''</summary>
        Friend ReadOnly Property Str_Palette_File_Extension() As String
            Get
                Return ResourceManager.GetString("Str_Palette_File_Extension", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to {0}: {1} / {2} / {3}{4}.
        '''</summary>
        Friend ReadOnly Property Str_ColorSystemToolTip() As String
            Get
                Return ResourceManager.GetString("Str_ColorSystemToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to  / {0}.
        '''</summary>
        Friend ReadOnly Property Str_ColorSystemValue4ToolTip() As String
            Get
                Return ResourceManager.GetString("Str_ColorSystemValue4ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to {0}: {1}.
        '''</summary>
        Friend ReadOnly Property Str_LabelValue_TooltipText() As String
            Get
                Return ResourceManager.GetString("Str_LabelValue_TooltipText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to : .
        '''</summary>
        Friend ReadOnly Property Str_LabelValueSeparator() As String
            Get
                Return ResourceManager.GetString("Str_LabelValueSeparator", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to btnPaletteColor.
        '''</summary>
        Friend ReadOnly Property Str_UltraButtonNamePrefix() As String
            Get
                Return ResourceManager.GetString("Str_UltraButtonNamePrefix", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Loading textures....
        '''</summary>
        Friend ReadOnly Property TexturesLoading() As String
            Get
                Return ResourceManager.GetString("TexturesLoading", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to UILayoutAllUsers.bin.
        '''</summary>
        Friend ReadOnly Property UIAllUsersLayoutFileName() As String
            Get
                Return ResourceManager.GetString("UIAllUsersLayoutFileName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to UILayoutCurrentUser.bin.
        '''</summary>
        Friend ReadOnly Property UICurrentUsersLayoutFileName() As String
            Get
                Return ResourceManager.GetString("UICurrentUsersLayoutFileName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fit width.
        '''</summary>
        Friend ReadOnly Property ZoomFitWidth() As String
            Get
                Return ResourceManager.GetString("ZoomFitWidth", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
