Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinProgressBar

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form
    Implements IFotoMakr

    Public Sub New()
        InitializeComponent()
        _RecentProjects = New RecentProjects(RecentProjects.RecentFileName)
        _NewInstallerSplashScreen = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm), True, True)
        ' The window hears the project's messages (a new photo selected) through the pool.
        SuperPoolClients.AddClient(WinKey, Me)
        AddHandler Load, AddressOf MainWindow_Load
        AddHandler Load, AddressOf MainWindow_StartUp
        AddHandler KeyDown, Sub(sender, e)
                                ' A digit typed into a text or number box is that box's, not an object key.
                                If e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.D9 AndAlso (TypeOf ActiveControl Is TextBoxBase OrElse TypeOf ActiveControl Is UpDownBase) Then Return
                                ThrottleTimer.Key = e.KeyData
                                MainWindow_KeyDown(sender, e)
                                ThrottleTimer.Key = Keys.None
                            End Sub
        AddHandler KeyUp, AddressOf MainWindow_KeyUp
        AddHandler FormClosing, AddressOf Me_FormClosing
        AddHandler ResizeBegin, AddressOf MainWindow_ResizeBegin
        AddHandler ResizeEnd, AddressOf MainWindow_ResizeEnd
        AddHandler DragEnter, AddressOf MainWindow_DragEnter
        AddHandler DragOver, AddressOf MainWindow_DragOver
        AddHandler DragDrop, AddressOf MainWindow_DragDrop
        AddHandler FormClosed, Sub() RemoveHandler Application.Idle, AddressOf Application_Idle
    End Sub

    ''' <summary>Whenever the program is idle, the tabs, panels and buttons follow the state.</summary>
    Private Sub Application_Idle(ByVal sender As Object, ByVal e As EventArgs)
        TabChanged(sender, e)
    End Sub

    ''' <summary>After the window's own load: the header images, the zoom scale, then the program's start-up.</summary>
    Private Sub MainWindow_StartUp(ByVal sender As Object, ByVal e As EventArgs)
        SetupTopLeftPictureBox()
        InitializeZoomLevels()
        ShowThumbEvents()
        InitPalettes()
        InitializeColorPicker()
        ApplicationStartUp()
        IsStartingUp = False
    End Sub

#Region "State"

    ''' <summary>The licence unlocks no module: every project action is closed.</summary>
    Private ReadOnly Property LicensedModuleNone As Boolean
        Get
            Return Not e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.IsLicensed
        End Get
    End Property

    ''' <summary>The licence unlocks the extended project module.</summary>
    Private ReadOnly Property LicensedModuleExtendedProject As Boolean
        Get
            Return e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.IsLicensed
        End Get
    End Property

    ''' <summary>Code that must not run while the form is open in the designer.</summary>
    Private ReadOnly Property VisualDesignOnly As Boolean
        Get
            Return DesignMode
        End Get
    End Property

    ''' <summary>Developer mode of the texture panel; off in the program.</summary>
    Private ReadOnly Property ForDeveloper As Boolean
        Get
            Return False
        End Get
    End Property

    ' The project and state before a new project replaced them.
    Private LastUsedProject As FotomakrProject
    Private LastProgramState As ProgramStateEnum

    ' Flags that keep handlers from reacting to values the code itself sets.
    Private Property ProjectChanging As Boolean
    Private Property EnableEvents As Boolean
    Private Property IsStartingUp As Boolean = True
    Private UserIsDraggingTrackbar As Boolean
    Private UserIsEnteringTextureValue As Boolean
    Private IsResizing As Boolean
    Private mbIsRendering As Boolean
    Private _UpdateLocked As Boolean

    ''' <summary>A texture being added; while one is, the editing panels stay closed.</summary>
    Private AddTextureItem As String = String.Empty

    ' The photo a texture test replaced, loaded again when the test is finished.
    Private mRawFotoToRestore As String = Nothing

    ' Colour picker: an id per colour picked, and the colour it starts with.
    Private ReadOnly mColorPickerColors As New Dictionary(Of Integer, Guid)
    Private ReadOnly mDefaultColorPickerColor As Color = Color.White

    ' The colours and textures mapped last, newest first.
    Private ReadOnly _ColorHistory As New List(Of ColorInformation)
    Private ReadOnly _TextureHistory As New List(Of TextureInformation)

    Private Function isUpdateLocked() As Boolean
        Return _UpdateLocked
    End Function

    Private Sub LockUpdate(ByVal Locked As Boolean)
        _UpdateLocked = Locked
    End Sub

    ''' <summary>A texture is selected in the texture panel.</summary>
    Private ReadOnly Property SelectedAccessoire As Boolean
        Get
            Return SelectedTextureInformation IsNot Nothing
        End Get
    End Property

    ''' <summary>The recent project files, the current project's first.</summary>
    Private ReadOnly Property PrivateFilesLoad As List(Of String)
        Get
            If Project IsNot Nothing AndAlso Not String.IsNullOrEmpty(Project.ProjectFileName) Then
                _RecentProjects.Files.Remove(Project.ProjectFileName)
                _RecentProjects.Files.Insert(0, Project.ProjectFileName)
            End If
            Return _RecentProjects.Files
        End Get
    End Property

#End Region

#Region "Start and close"

    ''' <summary>Shows the wait cursor while the window is busy loading.</summary>
    Private Sub SetMainWindowControlMode(ByVal Busy As Boolean)
        Cursor = If(Busy, Cursors.WaitCursor, Cursors.Default)
    End Sub

    ''' <summary>The operating system is one the program runs on.</summary>
    Private Shared Function Os() As Boolean
        Select Case Environment.OSVersion.Platform
            Case PlatformID.Win32NT
                Return Environment.OSVersion.Version.Major >= 5
            Case PlatformID.Unix
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>Numbers the object thumbnails' panels with the object each one shows.</summary>
    Private Sub ObjectIdToTagProcedure(ByVal aProject As FotomakrProject, ByVal ProgressBar As UltraProgressBar)
        Dim i As Short = 0
        For Each panel As UltraPanel In pnlObjectThumbs.ClientArea.Controls
            panel.Tag = i
            i += 1S
        Next
    End Sub

    ''' <summary>
    ''' Shows the images of a folder in the object thumbnails, in file name order; thumbnails
    ''' without an image are emptied.
    ''' </summary>
    Private Sub LoadObjectsAsThumbs(ByVal Folder As String)
        Dim images As List(Of String) = Fenmerel.Tools.GetFiles(Folder, "*.png", "*.jpg", "*.jpeg", "*.bmp", "*.gif")
        Dim i As Integer = 0
        For Each panel As UltraPanel In pnlObjectThumbs.ClientArea.Controls
            For Each pic In panel.ClientArea.Controls.OfType(Of UltraPictureBox)().Where(Function(p) IsObjectThumbPictureBox(p))
                pic.Image = If(i < images.Count, Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(images(i)))), Nothing)
            Next
            i += 1
        Next
    End Sub

    Private Sub UpdateObjectsListView()
        PopulateObjectThumbs(Project)
    End Sub

    Private Sub UpdateBackgroundsListView()
        If Project Is Nothing Then Return
        FlowLayoutTexturesFromProject(Project, UltraProgressBar)
    End Sub

    Private Sub UpdateSelectedAccessoire()
        LoadTexture(SelectedTextureInformation)
    End Sub

    ''' <summary>Joins the object thumbnails to their handlers.</summary>
    Private Sub ApplicationConnectObjectsAndBackgrounds()
        HideThumbEvents()
        ShowThumbEvents()
    End Sub

    ''' <summary>Shows the project's selected photo: thumbnails, picture and zoom.</summary>
    Private Sub ApplicationShowProject(ByVal aProject As FotomakrProject)
        SendMessage(FotoMakrMessage.SelectedFotoChanged, aProject)
    End Sub

    Private Sub DisposeAllObjects()
        If FileSystemWatcherPalettes IsNot Nothing Then FileSystemWatcherPalettes.Dispose()
        DeleteTempFile()
        Project = Nothing
    End Sub

#End Region

#Region "Project"

    ''' <summary>The project fields are not ready to be taken over: no project, or the window is filling them.</summary>
    Private Function CheckFolderData() As Boolean
        Return Project Is Nothing OrElse IsInteractive
    End Function

    ''' <summary>
    ''' Maps the objects whose texture file is gone to the texture of the same name in the
    ''' re-read texture folder, and shows the folder's textures.
    ''' </summary>
    Private Sub MapMissingTexturesWithFolderContents(ByVal aProject As FotomakrProject, ByVal ProgressBar As UltraProgressBar)
        For Each mapped In aProject.MappedTextureInformations.ToList()
            If My.Computer.FileSystem.FileExists(mapped.Value.FileName) Then Continue For
            Dim name = IO.Path.GetFileName(mapped.Value.FileName)
            Dim replacement = aProject.TextureInformations.Values.FirstOrDefault(Function(t) IO.Path.GetFileName(t.FileName) = name)
            If replacement IsNot Nothing Then aProject.StoreMappedTextureInformation(mapped.Key, replacement)
        Next
        FlowLayoutTexturesFromProject(aProject, ProgressBar)
    End Sub

    ''' <summary>Shows the photos of the project's photo folder as its photo list.</summary>
    Private Sub BuildProjectFotos()
        If Project Is Nothing Then Exit Sub
        Project.Fotos.Clear()
        ' The selection is cleared first, so that the new first photo is read and shown even
        ' under the same key.
        Project.SelectedFotoKey = -1
        FotomakrProject.InitializeFotoList(Project, UltraProgressBar, _NewInstallerSplashScreen)
        Project.SelectedFotoKey = If(Project.Fotos.Count > 0, Project.Fotos.Keys.Min(), -1)
        Project.Changed = True
        Project.Save()
        SetUserInterfaceToProject()
    End Sub

    ''' <summary>Writes each photo of the project, as it is rendered, as a JPEG beside it.</summary>
    Private Sub ExportProjectFotos()
        If Project Is Nothing Then Exit Sub
        Dim jpeg As New LanraRa.FileFormatInfo() With {.FileType = LanraRa.FileTypeEnum.JPG, .Flags = 90}
        ' The other photos are read from their files, each into a scene of its own.
        For Each key In Project.Fotos.Keys.Where(Function(k) k <> Project.SelectedFotoKey).ToList()
            Using other As New LanraRa.Scene
                other.Read(Project.Fotos(key).FileName)
                other.Render()
                other.Write(IO.Path.ChangeExtension(Project.Fotos(key).FileName, ".jpg"), jpeg)
            End Using
        Next
        If Project.Scene Is Nothing Then Exit Sub
        ' The engine's calls act on its current scene, which the others took; drawing the current
        ' photo's scene makes it the current one again.
        Dim drawn As New LanraRa.Rect
        Using bitmap As New Bitmap(1, 1), graphics As Graphics = Graphics.FromImage(bitmap)
            Dim hdc = graphics.GetHdc()
            Project.Scene.Draw(hdc, 0, 0, 1, 1, LanraRa.DrawModeEnum.Normal, drawn)
            graphics.ReleaseHdc(hdc)
        End Using
        ' The current photo is written as it is shown, with its colours and textures, but with no
        ' object selected, as Save does.
        Dim selectedObject As Short = SelectedObjectId
        SelectedObjectId = -1
        Project.Scene.Render()
        Project.Scene.Write(IO.Path.ChangeExtension(Project.SelectedFotoFilename, ".jpg"), jpeg)
        SelectedObjectId = selectedObject
    End Sub

    Private Sub btnFoto_Click()
        txtProjectRawFoto_EditorButtonClick(btnFoto, Nothing)
    End Sub

    Private Sub DisplaySelectedFoto()
        SendMessage(FotoMakrMessage.SelectedFotoChanged, Project)
    End Sub

    Private Sub UpdateProjectColorsTextures(ByVal aProject As FotomakrProject)
        UpdateColorButtons()
        FlowLayoutTexturesFromProject(aProject, UltraProgressBar)
    End Sub

    Private Sub UpdateTexture()
        LoadTexture(SelectedTextureInformation)
    End Sub

#End Region

#Region "Editor buttons"

    ' Keys of the texture folder box's editor buttons (compared upper-cased).
    Private Const MainWindowMessagesEditorButtonToolOpenInExplorer As String = "OPENINEXPLORER"
    Private Const MainWindowMessagesEditorButtonToolLocateFolder As String = "LOCATEFOLDER"

    ''' <summary>The desktop's program that opens a folder or a web address.</summary>
    Friend Shared ReadOnly Property MainWindowMessagesMgrEditorButtonToolOpenUrl As String
        Get
            Return If(Environment.OSVersion.Platform = PlatformID.Win32NT, "explorer.exe", "xdg-open")
        End Get
    End Property

#End Region

#Region "Preview"

    Private Sub ClosePreview()
        PdfViewer.Document = Nothing
        DeleteTempFile()
    End Sub

#End Region

#Region "Drag and drop"

    ''' <summary>
    ''' Whether the dragged data holds a T, and the type it was stored under (a subclass, such as
    ''' a palette's CMYK colour, is stored under its own type).
    ''' </summary>
    Private Shared Function TryGetDropType(Of T As Class)(ByVal Data As IDataObject, ByRef Format As Type) As Boolean
        For Each formatName In Data.GetFormats()
            Dim value = TryCast(Data.GetData(formatName), T)
            If value IsNot Nothing Then
                Format = value.GetType()
                Return True
            End If
        Next
        Format = Nothing
        Return False
    End Function

    Private Shared Function TryGetPaletteColor(ByVal Data As IDataObject, ByRef Format As Type) As Boolean
        Return TryGetDropType(Of PaletteColor)(Data, Format)
    End Function

    Private Shared Function TryGetPaletteColor(ByVal Data As IDataObject) As Boolean
        Return TryGetDropType(Of PaletteColor)(Data, Nothing)
    End Function

    Private Shared Function TryGetColorInformation(ByVal Data As IDataObject, ByRef Format As Type) As Boolean
        Return TryGetDropType(Of ColorInformation)(Data, Format)
    End Function

    Private Shared Function TryGetColorInformation(ByVal Data As IDataObject) As Boolean
        Return TryGetDropType(Of ColorInformation)(Data, Nothing)
    End Function

    Private Shared Function TryGetTextureInformation(ByVal Data As IDataObject, ByRef Format As Type) As Boolean
        Return TryGetDropType(Of TextureInformation)(Data, Format)
    End Function

    Private Shared Function TryGetTextureInformation(ByVal Data As IDataObject) As Boolean
        Return TryGetDropType(Of TextureInformation)(Data, Nothing)
    End Function

#End Region

#Region "Colours and textures mapped"

    Private Sub AddColorToHistory(ByVal ObjectId As Short, ByVal ColorInfo As ColorInformation)
        _ColorHistory.RemoveAll(Function(c) c.UniqueID = ColorInfo.UniqueID)
        _ColorHistory.Insert(0, ColorInfo)
    End Sub

    Private Sub AddTextureToHistory(ByVal ObjectId As Short, ByVal Texture As TextureInformation)
        _TextureHistory.RemoveAll(Function(t) t.UniqueID = Texture.UniqueID)
        _TextureHistory.Insert(0, Texture)
    End Sub

    ''' <summary>The object no longer has a colour or texture: the colour buttons drop its frame.</summary>
    Private Sub RemoveObjectFromExportList(ByVal ObjectId As Short)
        UpdateColorButtons()
    End Sub

    ''' <summary>The colour picker takes the colour picked from the photo.</summary>
    Private Sub PickColorFromPoint(ByVal PickedColor As Color)
        RGBChanged(New RGB(PickedColor.R, PickedColor.G, PickedColor.B))
    End Sub

#End Region

#Region "Palettes"

    ''' <summary>Ctrl+wheel moves to the previous or next palette.</summary>
    Private Sub SwitchPalettesMouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs)
        If cboPalettes.Items.Count = 0 Then Return
        Dim index As Integer = cboPalettes.SelectedIndex + If(e.Delta > 0, -1, 1)
        cboPalettes.SelectedIndex = Math.Max(0, Math.Min(cboPalettes.Items.Count - 1, index))
    End Sub

    ''' <summary>Selects a palette entry without showing it.</summary>
    Private Sub SetInactivePaletteEntry(ByVal Index As Integer)
        If Index < cboPalettes.Items.Count Then cboPalettes.SelectedIndex = Index
    End Sub

#End Region

#Region "Texture properties"

    Private Sub RefreshTextureControls()
        pnlTextureProperties.Refresh()
    End Sub

    ''' <summary>Another program holds the file open for writing.</summary>
    Private Shared Function IsFileLocked(ByVal FileName As String) As Boolean
        Try
            Using IO.File.Open(FileName, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
            End Using
            Return False
        Catch ex As IO.IOException
            Return True
        End Try
    End Function

    ''' <summary>The texture's properties were written: its preview shows them.</summary>
    Private Sub HandleResult(ByVal Texture As TextureInformation)
        If Texture Is Nothing Then Return
        IsTextureModified = True
        SetPreviewPicture()
    End Sub

    Private Sub ResetImage()
        SetPreviewPicture()
    End Sub

    ''' <summary>The photo in memory changed: the project has changes to save.</summary>
    Private Sub HandleFotoInSpeicher(ByVal ObjectId As Short, ByVal Texture As TextureInformation)
        If Project IsNot Nothing AndAlso Texture IsNot Nothing Then Project.Changed = True
    End Sub

    Private Sub MapFotomakrProjectFotosToViewport()
        RedrawFoto()
    End Sub

#End Region

End Class
