' Runs the main window's start-up sequence, owns the current project and turns the program state
' into tab, panel and button availability. ApplicationStartUp shows the licence agreement and
' licensing steps, runs the chain of Application* checks, wires the change handlers, then loads
' the last-used project (creating and saving a fresh one first if none exists) and fills the
' controls. Every project swap goes through the Project property, which disposes the previous
' instance and sets the shared ProgramState to ValidProject. TabChanged reads ProgramState and the
' project's contents to select a tab and enable controls. Closing the form saves the project and
' the window settings.
Imports Infragistics.Win.UltraWinTabControl
Imports solvotec.Fenmerel
Imports System.Reflection
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinDock
Imports FotoMakrSolution

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form

#Region "Properties"

    ''' <summary>
    ''' TabChanged maps EditProject, ValidProject and Preview to the tabEdit, tabValid and
    ''' tabPreview tabs; the other states select no tab, and NoProject also counts as "load active",
    ''' which disables the edit, foto and texture buttons.
    ''' </summary>
    Public Enum ProgramStateEnum
        NoProjectStartUp
        NoProjectLoaded
        NoProject
        EditProject
        ValidProject
        Preview
    End Enum

    ''' <summary>
    ''' While True, Me_FormClosing cancels every close request, provided the extended project module
    ''' is licensed.
    ''' </summary>
    Private Property FormClosing_Or_LostObject As Boolean
    ''' <summary>
    ''' Backing field for Project; it is assigned through the Project setter so the previous
    ''' instance is disposed first.
    ''' </summary>
    Private WithEvents _Project As FotomakrProject
    ''' <summary>
    ''' Set True around code that writes the project's values into the controls, and back to False
    ''' afterwards.
    ''' </summary>
    Private Property IsInteractive As Boolean
    ''' <summary>
    ''' Shared, so one state is seen by every MainWindow instance; until a project is assigned it
    ''' stays NoProjectStartUp, for which TabChanged selects no tab.
    ''' </summary>
    Public Shared Property ProgramState As ProgramStateEnum = ProgramStateEnum.NoProjectStartUp
    Private Shared ReadOnly ActiveUIColor As Color = Color.FromArgb(221, 184, 58)

#End Region

#Region "Methoden Project"

    ''' <summary>
    ''' Copies the project's text fields into the project text boxes; it does nothing unless the
    ''' extended project module is licensed and a project exists.
    ''' </summary>
    Private Sub SetUserInterfaceToProject()

        If LicensedModuleExtendedProject = False Then Exit Sub

        If Project Is Nothing Then Exit Sub

        IsInteractive = True

        Me.txtProjectTitle.Text = Project.Title
        Me.txtProjectDescription.Text = Project.Description
        ' An empty photo list gives an empty box instead of an index error on Fotos(0).
        Me.txtProjectFREEFoto.Text = If(Project.Fotos.Count > 0, Project.Fotos(0).FileName, String.Empty)
        Me.txtProjectPROFolderFotos.Text = Project.FolderFotos
        Me.txtProjectFolderTextures.Text = Project.FolderTextures
        Me.txtProjectLabelTextCategory1.Text = Project.LabelTextCategory1
        Me.txtProjectLabelTextCategory2.Text = Project.LabelTextCategory2
        Me.txtProjectLabelTextCategory3.Text = Project.LabelTextCategory3
        Me.txtProjectLabelTextCategory4.Text = Project.LabelTextCategory4

        Me.txtProjectPDFTitleText.Text = Project.PDFTitleText
        Me.txtProjectPDFFooterText.Text = Project.PDFFooterText

        IsInteractive = False

    End Sub

    ''' <summary>
    ''' Assigning Nothing disposes the current project and leaves ProgramState unchanged; a
    ''' non-Nothing value sets ValidProject, which callers such as the New button may override
    ''' afterwards.
    ''' </summary>
    Public Property Project As FotomakrProject
        Get
            Return _Project
        End Get
        Private Set(value As FotomakrProject)
            If Not _Project Is Nothing Then _Project.Dispose()
            _Project = value
            If Not _Project Is Nothing Then
                ProgramState = ProgramStateEnum.ValidProject
                ObjectIdToTagProcedure(Project, UltraProgressBar)
            End If
        End Set
    End Property

#End Region

#Region "Methoden Project Zaltemex"

    Private Sub UpdateProjectZaltemexRights()
    End Sub

#End Region

#Region "Methods Attribution"

#End Region

    Private Sub ProjectPROFolderFoto()

    End Sub

    ''' <summary>
    ''' Switches the layout to the single-photo mode: shows the single-photo box, relabels the label
    ''' and button, closes the photo picker pane, docks the object thumbnails on top and hides the
    ''' picture link.
    ''' </summary>
    Private Sub PROFolderFoto()

        Me.txtProjectPROFolderFotos.Value = False

        Me.txtProjectFREEFoto.Visible = True

        Me.lblProjectFoto.Text = "Project_FREE_Foto"
        Me.btnFoto.Text = "Project_FREE_Foto"

        Dim FotoPickerPane As DockableControlPane = UltraDockManager.PaneFromControl(Me.pnlFotoPickerFotos)
        FotoPickerPane.Close()

        Dim ObjectThumbsPane As DockableControlPane = UltraDockManager.PaneFromControl(Me.pnlObjectThumbs)
        ObjectThumbsPane.Dock(DockedSide.Top)

        Me.picYourServicesCom.Visible = False

    End Sub

#Region "Methoden Fabric"

    Private Sub UpdateFabric()
    End Sub

#End Region

#Region "Product UID"

    Private Shared ReadOnly Property ProductUID As Guid
        Get
            Return New Guid("00000000-0000-0000-0000-000000000000")
        End Get
    End Property

#End Region

#Region "Licensing"

    ''' <summary>
    ''' Shows the licence dialog only when not elevated or on an OS with major version 5 or lower,
    ''' and only when FirstStart is False; Me_FormClosing sets FirstStart False, so the dialog can
    ''' appear from the second start on.
    ''' </summary>
    Private Sub LicensingRequestingRegistration(ByVal AsAdministrator As Boolean)
        If LicensedModuleNone Then Exit Sub

        ' Or and And here are not short-circuit, so both the elevation check and the OS check
        ' always run. Example: elevated on major version 6 makes the left part False and nothing
        ' is shown.
        If (UAC.IsRunningAsAdmin() = False Or Environment.OSVersion.Version.Major <= 5) And My.Settings.FirstStart = False Then

            Dim Splash As SplashScreen = CType(My.Application.SplashScreen, SplashScreen)
            ' The splash screen is closed first so the modal dialogs below are not hidden behind
            ' it.
            Splash.CloseMe()

            ' Registration in progress
            If AsAdministrator Then
                ' AsAdministrator is the current elevation, so this question can only be reached
                ' when elevated on major version 5 or lower; any answer but Yes ends registration.
                If System.Windows.Forms.MessageBox.Show(String.Format("Registration_Info", My.Application.Info.AssemblyName), My.Application.Info.AssemblyName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            End If

            ' The Using block disposes the dialog once its modal ShowDialog returns.
            Using LicenseDlg As LicenseDialog = New LicenseDialog(New String() {Tools.Decrypt("Kontakt_Using"), Tools.Decrypt("Kontakt")}, Tools.Decrypt("Click_to_copy"), ProductUID)

                LicenseDlg.ShowDialog(Me)

            End Using

        End If
    End Sub

#End Region

#Region "Verwaltung"

    Private Sub LicensingRequestingTrialKey()
    End Sub

#End Region


    ''' <summary>
    ''' Moves the single-photo box onto the folder box's location with the textures box's size,
    ''' shows it in place of the folder box, and locks the dock panes so they cannot be dragged or
    ''' pinned.
    ''' </summary>
    Private Sub UpdateUserInterface()
        Me.lblProjectFoto.Text = "Project_PRO_Folder_Foto"
        Me.txtProjectFREEFoto.Size = Me.txtProjectFolderTextures.Size
        Me.txtProjectFREEFoto.Location = Me.txtProjectPROFolderFotos.Location

        Me.txtProjectFREEFoto.Visible = True
        Me.txtProjectPROFolderFotos.Visible = False

        UltraDockManager.DefaultPaneSettings.AllowDragging = DefaultableBoolean.False

        UltraDockManager.ShowPinButton = False

        Me.Text = "Software"
    End Sub

    Private Sub Licensing_UpdateUserInterface()
    End Sub

    Private Sub LicensingPostrequesting()
    End Sub

    ''' <summary>
    ''' Each of these steps returns True; ApplicationStartUp stops if one returns False.
    ''' </summary>
    Private Function ApplicationInitialisation() As Boolean
        Return True
    End Function

    Private Function ApplicationMergingProjectData() As Boolean
        Return True
    End Function
    Private Function ApplicationApplyingLicensing() As Boolean
        Me.btnRegister.Visible = False

        Return True
    End Function

    Private Function ApplicationPostAutoRestoring() As Boolean
        Return True
    End Function

    Private Function ApplicationAutoLoadingProject() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns True once the project is loaded and shown; returns False without attaching handlers
    ''' or loading a project when ApplicationInitialisation or any of the four later checks returns
    ''' False.
    ''' </summary>
    Private Function ApplicationStartUp() As Boolean
        IsInteractive = True

        ' The update checker gets the picture box it uses as the update indicator and the product
        ' id.
        _Updates = New ProgramUpdates(Me.picUpdateAvailable, ProductUID)

        ' Restores the maximised state saved by Me_FormClosing.
        Me.WindowState = If(My.Settings.WindowStateMaximized, FormWindowState.Maximized, FormWindowState.Normal)

        UltraDockManager.ImageSizeTab = New System.Drawing.Size(-1, 30)

        ' The opening layout is kept for btnResetLayout.
        If Not My.Computer.FileSystem.FileExists(UILayoutFileName) Then UltraDockManager.SaveAsBinary(UILayoutFileName)

        ' The licence agreement is shown until it is agreed to; the start goes on either way.
        If Not My.Settings.LicenseAgree Then
            Using Eula As New Licenses
                Eula.ShowDialog(Me)
            End Using
        End If

        ' Licensing runs before the layout changes in UpdateUserInterface and before any project
        ' is loaded.
        LicensingRequestingTrialKey()

        LicensingRequestingRegistration(UAC.IsRunningAsAdmin())

        UpdateUserInterface()

        Licensing_UpdateUserInterface()

        LicensingPostrequesting()

        If ApplicationInitialisation() = False Then Return False

        ' And, not AndAlso: all four checks run even after one returns False, and the block runs
        ' only when all four return True.
        If ApplicationMergingProjectData() And ApplicationApplyingLicensing() And ApplicationPostAutoRestoring() And ApplicationAutoLoadingProject() Then

            ' Changes Register
            AddHandler MouseWheel, AddressOf MainWindow_MouseWheel

            AddHandler Application.Idle, AddressOf Application_Idle

            ' TextBoxes
            AddHandler Me.txtProjectTitle.TextChanged, AddressOf EditProject
            AddHandler Me.txtProjectDescription.TextChanged, AddressOf EditProject
            AddHandler Me.txtProjectFREEFoto.TextChanged, AddressOf EditProject
            AddHandler Me.txtProjectPROFolderFotos.TextChanged, AddressOf EditProject
            AddHandler Me.txtProjectFolderTextures.TextChanged, AddressOf EditProject
            AddHandler Me.txtProjectLabelTextCategory1.TextChanged, AddressOf EditProject
            AddHandler Me.txtProjectLabelTextCategory2.TextChanged, AddressOf EditProject
            AddHandler Me.txtProjectLabelTextCategory3.TextChanged, AddressOf EditProject
            AddHandler Me.txtProjectLabelTextCategory4.TextChanged, AddressOf EditProject
            AddHandler Me.txtProjectPDFTitleText.TextChanged, AddressOf EditProject
            AddHandler Me.txtProjectPDFFooterText.TextChanged, AddressOf EditProject

            '' Check for saved projects
            Dim ProjectDirectory As String = ApplicationFolders.MyDocumentsApplication
            Dim LastUsedProjectFile As String = My.Computer.FileSystem.CombinePath(ProjectDirectory, "Last_used_project")

            ' Without a last-used file, a new empty project with a Textures folder under the
            ' documents folder is saved there, so the Load below always has a file; Using disposes
            ' that temporary instance after saving.
            If My.Computer.FileSystem.FileExists(LastUsedProjectFile) = False Then
                Using NewProject As New FotomakrProject(_NewInstallerSplashScreen) With {.FolderTextures = My.Computer.FileSystem.CombinePath(ProjectDirectory, "Textures")}
                    NewProject.SaveAs(LastUsedProjectFile)
                End Using

            End If

            ' Lets pending window messages, such as painting, be processed before the possibly
            ' long load.
            Application.DoEvents()

            ' Goes through the Project setter, so a loaded project sets ProgramState to
            ' ValidProject.
            Project = solvotec.FotomakrProject.Load(LastUsedProjectFile, Me, UltraProgressBar, _NewInstallerSplashScreen)

            ' With no project or no scene, the object thumbnails come from the
            ' Source_object_Thumbs folder next to the program instead.
            If Project Is Nothing OrElse Project.Scene Is Nothing Then

                Dim SourceObjectThumbs As String = My.Computer.FileSystem.CombinePath(My.Application.Info.DirectoryPath, "Source_object_Thumbs")

                LoadObjectsAsThumbs(SourceObjectThumbs)
                ClearSelectedObjectHighlight()

            End If

            SetUserInterfaceToProject()

            UpdateProjectZaltemexRights()
            UpdateObjectsListView()
            UpdateBackgroundsListView()

            UpdateSelectedAccessoire()

            ' Projekt geladen und aktiev > Ok um Objekte und Background zu connecten
            If Project IsNot Nothing AndAlso Project.Scene IsNot Nothing Then

                ApplicationConnectObjectsAndBackgrounds()
                ApplicationShowProject(Project)
            End If

            IsInteractive = False

            Return True
        End If


        Return False

    End Function

    ''' <summary>
    ''' Always returns False. With no licensed module, the tab work is skipped and every flag stays
    ''' False, so pnlFoto and the texture panels are disabled, btnSave, btnPreview and btnFinished
    ''' are disabled, and btnEdit, btnFoto, btnTextures and the test buttons are enabled.
    ''' </summary>
    Private Function TabChanged(ByVal sender As Object, ByVal e As EventArgs) As Boolean

        Dim ExistsProject As Boolean
        Dim Existsobjects As Boolean
        Dim ExistsTextures As Boolean
        Dim ProjectActive As Boolean
        Dim PreviewActive As Boolean
        Dim EditActive As Boolean
        Dim LoadActive As Boolean

        If LicensedModuleNone = False Then

            ExistsProject = (Not Project Is Nothing)
            Existsobjects = ExistsProject AndAlso Not Project.Scene Is Nothing
            ' A non-blank AddTextureItem counts as texture work in progress; it disables the photo
            ' settings, palettes, colour picker, Save, Preview and Shortcuts.
            ExistsTextures = ExistsProject AndAlso Not String.IsNullOrWhiteSpace(AddTextureItem)

            ' Layout is suspended while the selected tab and the tab visibilities change, and
            ' resumed once afterwards.
            Me.tabCenter.SuspendLayout()
            Select Case ProgramState
                Case ProgramStateEnum.EditProject
                    Me.tabCenter.SelectedTab = Me.tabCenter.Tabs.Item("tabEdit")
                Case ProgramStateEnum.ValidProject
                    Me.tabCenter.SelectedTab = Me.tabCenter.Tabs.Item("tabValid")
                Case ProgramStateEnum.Preview
                    Me.tabCenter.SelectedTab = Me.tabCenter.Tabs.Item("tabPreview")
            End Select

            ProjectActive = ProgramState = ProgramStateEnum.ValidProject
            PreviewActive = ProgramState = ProgramStateEnum.Preview
            EditActive = ProgramState = ProgramStateEnum.EditProject
            ' True in the NoProject state or whenever no project exists, whatever the state.
            LoadActive = ProgramState = ProgramStateEnum.NoProject Or (ExistsProject = False)

            Dim tp As UltraTab

            Dim teedas As UltraTabsCollection.TabEnumerator = Me.tabCenter.Tabs.GetEnumerator

            While teedas.MoveNext
                tp = teedas.Current

                ' Not binds tighter than And, and And tighter than Or. In edit mode, tabEdit and
                ' tabNeu are visible (tabNeu only with a non-empty key) and every other tab is
                ' hidden; outside edit mode, every tab with a non-empty key is visible.
                tp.Visible = (EditActive And (tp Is Me.tabCenter.Tabs.Item("tabEdit"))) Or Not (EditActive And Not (tp Is Me.tabCenter.Tabs.Item("tabNeu"))) And Not tp.Key = ""

            End While

            Me.tabCenter.ResumeLayout()

        End If

        Me.pnlFoto.Enabled = ProjectActive
        Me.pnlObjectThumbs.Enabled = ProjectActive And Existsobjects

        Me.picFoto.Visible = Not PreviewActive

        Me.pnlFotoSettings.Enabled = ProjectActive And Existsobjects And Not ExistsTextures
        Me.pnlPalettes.Enabled = ProjectActive And Existsobjects And Not ExistsTextures
        Me.pnlColorPicker.Enabled = ProjectActive And Existsobjects And Not ExistsTextures

        Me.pnlTextures.Enabled = ProjectActive
        Me.pnlTextureProperties.Enabled = ProjectActive And SelectedAccessoire

        Me.btnEdit.Enabled = Not EditActive And Not PreviewActive And Not LoadActive And Not ExistsTextures
        Me.btnFoto.Enabled = Not EditActive And Not PreviewActive And Not LoadActive And Not ExistsTextures
        Me.btnTextures.Enabled = Not EditActive And Not PreviewActive And Not LoadActive And Not ExistsTextures

        Me.btnPreview.Enabled = Not EditActive And Not PreviewActive And Not LoadActive And Existsobjects And Not ExistsTextures

        Me.btnFinished.Enabled = ExistsProject

        Me.btnSave.Enabled = Not LoadActive And Not EditActive And ExistsProject And Existsobjects And Not ExistsTextures

        Me.btnFabricTest.Enabled = Not EditActive And Not PreviewActive And Not ExistsTextures

        Me.btnFabricDetailTest.Enabled = Not EditActive And Not PreviewActive And Not ExistsTextures

        Me.btnSurfaceTest.Enabled = Not EditActive And Not PreviewActive And Not ExistsTextures

        Me.btnShortcuts.Enabled = Not ExistsTextures

        Return False

    End Function

#Region "Programm"

    ''' <summary>
    ''' Saves the current project and then the recent-project list before creating a new project; if
    ''' either save returns False, nothing changes.
    ''' </summary>
    Private Sub ApplicationToolStripButtonNewPROJECT(sender As Object, e As EventArgs) Handles btnNew.Click

        If LicensedModuleNone Then Exit Sub

        Dim isPrepared As Boolean

        If Not Project Is Nothing Then
            ' AndAlso saves the recent list only after the project saved. If either fails, no new
            ' project is created and the state stays as it is.
            isPrepared = Project.Save() AndAlso RecentProjects.Save(PrivateFilesLoad, RecentProjects.RecentFileName, True)
        Else
            isPrepared = True
        End If


        If isPrepared Then

            ' The previous project and state are kept before the new project replaces them.
            LastUsedProject = Project

            LastProgramState = ProgramState

            ' The new project takes the photo folder, title and description the user gives.
            Using NewProjectDialog As New NewProject
                ' Cancelling leaves the current project in place and skips the switch to
                ' EditProject, but LastUsedProject and LastProgramState are already set.
                If NewProjectDialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                ' The setter disposes the previous project and sets ValidProject; the state
                ' becomes EditProject further down.
                Project = New solvotec.FotomakrProject(_NewInstallerSplashScreen) With {.Title = NewProjectDialog.Title, .Description = NewProjectDialog.Description, .FolderFotos = NewProjectDialog.FolderScenes, .FolderTextures = ""}
            End Using
            SetUserInterfaceToProject()
            DisplaySelectedFoto()
            UpdateProjectColorsTextures(Project)

        End If

        If isPrepared Then ProgramState = ProgramStateEnum.EditProject
    End Sub


    Private Sub ApplicationToolStripButtonOpenPROJECT_Click(sender As Object, e As EventArgs) Handles btnLoad.Click

        If LicensedModuleNone Then Exit Sub

        Try

            ' Stays empty, so the dialog opens with no file name filled in.
            Dim lastFile As String = String.Empty

            Dim startFolder As String = ApplicationFolders.MyDocumentsApplication
            ' The dialog starts in the current project's folder when that project has been saved,
            ' otherwise in the documents folder.
            If Not Project Is Nothing Then
                Dim currentFilename As String = Project.ProjectFileName
                If Not String.IsNullOrEmpty(currentFilename) Then
                    startFolder = My.Computer.FileSystem.GetParentPath(currentFilename)
                End If
            End If

            Using loadDialog As New OpenFileDialog() With {
                .AddExtension = True,
                .AutoUpgradeEnabled = True,
                .CheckFileExists = True,
                .CheckPathExists = True,
                .DefaultExt = My.Resources.DefaultExtention,
                .FileName = lastFile,
                .Filter = My.Resources.ProjectOpenSaveFileDialogFilter,
                .FilterIndex = 0,
                .InitialDirectory = startFolder,
                .Multiselect = False,
                .SupportMultiDottedExtensions = True,
                .Title = My.Resources.ProjectLoadTitle,
                .ValidateNames = True}

                If loadDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    lastFile = loadDialog.FileName
                Else
                    Exit Sub
                End If
            End Using


            If My.Computer.FileSystem.FileExists(lastFile) Then

                Dim newProject As solvotec.FotomakrProject

                Try
                    newProject = solvotec.FotomakrProject.Load(lastFile, Me, UltraProgressBar, _NewInstallerSplashScreen)

                Catch ex As Exception
                    ' A load failure is shown, and the current project stays.
                    MessageBox.Show(ex.Message, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try

                ' Assigned only after Load succeeded; if Load returns Nothing, the setter still
                ' disposes the current project and ProgramState stays as it was.
                Project = newProject
                SetUserInterfaceToProject()
                UpdateBackgroundsListView()
                ApplicationShowProject(Project)

            End If

        Catch ex As Exception
            ' Any other failure shows the full exception text, not only its message.
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Writes only when the project reports changes.
    ''' </summary>
    Private Sub SaveProject()
        If Project Is Nothing Then Exit Sub

        If Project.Changed Then
            Project.Save()
        End If
    End Sub

    ''' <summary>
    ''' A changed project that has never been saved gets a new numbered file name; one that already
    ''' has a file is saved in place.
    ''' </summary>
    Private Sub SaveAsProject()
        If Project Is Nothing Then Exit Sub

        If Project.Changed Then
            If String.IsNullOrEmpty(Project.ProjectFileName) Then
                Dim lastFile As String = String.Empty
                Dim cnt As Integer
                ' The first free name such as "<title> 1.fmp" in the documents folder.
                Do
                    ' Example: with title Garden and Garden 1 already present, the loop tries 1,
                    ' then 2, and saves as Garden 2 with the default extension.
                    cnt += 1
                    lastFile = My.Computer.FileSystem.CombinePath(ApplicationFolders.MyDocumentsApplication, String.Format("{0} {1}.{2}", Project.Title, cnt, My.Resources.DefaultExtention))
                Loop While My.Computer.FileSystem.FileExists(lastFile)
                Project.SaveAs(lastFile)
            Else
                Project.Save()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only when the extended project module is licensed. A user close saves in place; any
    ''' other close reason uses SaveAsProject, which also names a never-saved project. A save error
    ''' is shown, and closing still goes on.
    ''' </summary>
    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        If LicensedModuleExtendedProject Then
            If FormClosing_Or_LostObject Then
                e.Cancel = True
                Exit Sub
            End If

            Try
                Select Case e.CloseReason
                    Case CloseReason.UserClosing
                        SaveProject()
                    Case Else
                        SaveAsProject()
                End Select
            Catch ex As Exception
                MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            DisposeAllObjects()

            If Not Project Is Nothing Then
                Project.HideWaitForm()
            End If

            ' Clearing FirstStart lets LicensingRequestingRegistration show its dialog on later
            ' starts; the window state read back in ApplicationStartUp is stored here.
            My.Settings.FirstStart = False
            My.Settings.WindowStateMaximized = Me.WindowState = FormWindowState.Maximized
            My.Settings.Save()

        End If
    End Sub

    ''' <summary>
    ''' Arrow keys are reported as input keys so the form receives them in its key events instead of
    ''' using them to move focus.
    ''' </summary>
    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                Return True ' Say that anInputKey is a normal InputKey (it isn't really, though)
            Case Else
                Return MyBase.IsInputKey(keyData)
        End Select
    End Function

#End Region

    ''' <summary>
    ''' Removes the highlight from the selected object and asks for the photo to be redrawn; it
    ''' returns early when there is no project, no scene or no object at the index
    ''' CInt(SelectedObjectId).
    ''' </summary>
    Private Sub ClearSelectedObjectHighlight()
        If Project Is Nothing OrElse Project.Scene Is Nothing OrElse Project.Scene.Objects(CInt(SelectedObjectId)) Is Nothing Then Exit Sub
        Project.Scene.Objects(CInt(SelectedObjectId)).Highlight(False)

        SendMessage(FotoMakrMessage.RedrawFoto, Project)

    End Sub

End Class
