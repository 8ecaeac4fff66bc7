' Main form code that turns keyboard shortcuts, button clicks and folder pickers into changes of
' the shared ProgramState, Project and SelectedObjectId, and into redraw messages. SendMessage
' passes each message to six handlers in a fixed order, and RedrawFoto uses it to repaint the
' photo unless a resize drag is running (IsResizing). Editing follows a set order:
' TakeOverProjectFields copies the text boxes into Project before Project.Save runs, and a failed
' save restores LastUsedProject and LastProgramState. SaveFoto asks for a target file, then writes
' the scene as JPEG, as PDF or as both, with no object selected while it runs.
Imports System.IO


Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form
    Implements IFotoMakr



#Region "Form Events"

    ''' <summary>
    ''' Keyboard shortcut dispatcher for the form. F1 shows help, Ctrl+letter keys start the
    ''' matching button actions, Escape backs out one level, digit keys choose the selected object,
    ''' and Ctrl+arrow or Ctrl+numpad keys move or resize the texture.
    ''' </summary>
    Private Sub MainWindow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Nothing in the handler runs unless ThrottleTimer.Elapsed returns True for this handler's
        ' argument, so a key pressed while it returns False is ignored.
        If ThrottleTimer.Elapsed(300) Then
            Select Case e.KeyCode
                Case Keys.F1
                    'Shortcut Info
                    ShowHelp()

                ' Each Ctrl+letter shortcut acts only when its button is both visible and enabled,
                ' so a shortcut is never available where the button is not.
                Case Keys.F
                    'Add Foto
                    If e.Control And btnFoto.Visible And btnFoto.Enabled Then
                        btnFoto_Click()
                    End If

                Case Keys.T
                    If e.Control And btnTextures.Visible And btnTextures.Enabled Then
                        btnOpenFolderTextures_Click()
                    End If

                Case Keys.E
                    If e.Control And btnEdit.Visible And btnEdit.Enabled Then
                        ' Ctrl+E has the same effect as clicking btnEdit: it only sets
                        ' ProgramState to EditProject.
                        ProgramState = ProgramStateEnum.EditProject
                    End If

                Case Keys.S
                    If e.Control And btnSave.Visible And btnSave.Enabled Then
                        btnSave_Click()
                    End If

                ' Escape closes the first open item in this priority order: big design popup,
                ' description editor, object-remove popup. If none is open it leaves Preview,
                ' finishes editing, or else unloads the raw photo.
                Case Keys.Escape
                    If popBigDesign.IsDisplayed Then
                        popBigDesign.Close()
                    ElseIf popDesignDescriptionEditor.IsDisplayed Then
                        popDesignDescriptionEditor.Close()
                    ElseIf popObjectRemove.IsDisplayed Then
                        popObjectRemove.Close()
                    ElseIf ProgramState = ProgramStateEnum.Preview Then
                        btnClosePreview_Click()
                    ElseIf ProgramState = ProgramStateEnum.EditProject Then
                        ' In edit mode Escape goes through btnFinished_Click, so it commits and
                        ' saves the edited fields rather than discarding them.
                        btnFinished_Click()
                    Else
                        UnloadRawFoto()
                    End If


                ' Holding Shift shows the pipette cursor, but only when picFoto still has the
                ' default cursor. MainWindow_KeyUp puts the default back when any key is released.
                Case Keys.ShiftKey
                    If picFoto.Cursor Is Cursors.Default Then picFoto.Cursor = New Cursor(My.Resources.Pipette_kl.GetHicon)

                ' Digit keys choose a zero-based object id: D1 gives 0 through D9 giving 8, and D0
                ' gives 9. Each one broadcasts RedrawFoto with the current Project.
                Case Keys.D1
                    '#Selected object
                    SelectedObjectId = 0
                    SendMessage(FotoMakrMessage.RedrawFoto, Project)

                Case Keys.D2
                    '#Selected object
                    SelectedObjectId = 1
                    SendMessage(FotoMakrMessage.RedrawFoto, Project)


                Case Keys.D3
                    '#Selected object
                    SelectedObjectId = 2
                    SendMessage(FotoMakrMessage.RedrawFoto, Project)


                Case Keys.D4
                    '#Selected object
                    SelectedObjectId = 3
                    SendMessage(FotoMakrMessage.RedrawFoto, Project)


                Case Keys.D5
                    '#Selected object
                    SelectedObjectId = 4
                    SendMessage(FotoMakrMessage.RedrawFoto, Project)


                Case Keys.D6
                    '#Selected object
                    SelectedObjectId = 5
                    SendMessage(FotoMakrMessage.RedrawFoto, Project)


                Case Keys.D7
                    '#Selected object
                    SelectedObjectId = 6
                    SendMessage(FotoMakrMessage.RedrawFoto, Project)


                Case Keys.D8
                    '#Selected object
                    SelectedObjectId = 7
                    SendMessage(FotoMakrMessage.RedrawFoto, Project)


                Case Keys.D9
                    '#Selected object
                    SelectedObjectId = 8
                    SendMessage(FotoMakrMessage.RedrawFoto, Project)


                Case Keys.D0
                    '#Selected object
                    SelectedObjectId = 9
                    SendMessage(FotoMakrMessage.RedrawFoto, Project)


                    'Moving the position of the selected Texture / Transforming textures
                Case Keys.Left
                    ' Ctrl+arrow keys move the texture placing point in steps of 5. For example, X
                    ' = 100 becomes 95 after Ctrl+Left; Up lowers Y and Down raises it.
                    If e.Control Then
                        TexturePropertiesPlacingPointX = TexturePropertiesPlacingPointX - 5
                    End If

                Case Keys.Right
                    If e.Control Then
                        TexturePropertiesPlacingPointX = TexturePropertiesPlacingPointX + 5
                    End If

                Case Keys.Up
                    If e.Control Then
                        TexturePropertiesPlacingPointY = TexturePropertiesPlacingPointY - 5
                    End If

                Case Keys.Down
                    If e.Control Then
                        TexturePropertiesPlacingPointY = TexturePropertiesPlacingPointY + 5
                    End If

                ' Ctrl+NumPad4/6 change the width by 5 and Ctrl+NumPad8/2 change the height by 5.
                ' With TextureDimensionLocked the other side is set to the same value, not scaled:
                ' width 120 and height 80, after Ctrl+NumPad6, become 125 by 125.
                Case Keys.NumPad4
                    If e.Control Then
                        TexturePropertiesWidth = TexturePropertiesWidth - 5
                        If TextureDimensionLocked Then
                            TexturePropertiesHeight = TexturePropertiesWidth
                        End If
                    End If

                Case Keys.NumPad6
                    If e.Control Then
                        TexturePropertiesWidth = TexturePropertiesWidth + 5
                        If TextureDimensionLocked Then
                            TexturePropertiesHeight = TexturePropertiesWidth
                        End If
                    End If

                Case Keys.NumPad8
                    If e.Control Then
                        TexturePropertiesHeight = TexturePropertiesHeight - 5
                        If TextureDimensionLocked Then
                            TexturePropertiesWidth = TexturePropertiesHeight
                        End If
                    End If

                Case Keys.NumPad2
                    If e.Control Then
                        TexturePropertiesHeight = TexturePropertiesHeight + 5
                        If TextureDimensionLocked Then
                            TexturePropertiesWidth = TexturePropertiesHeight
                        End If
                    End If

                ' Only keys not listed above get Handled set to False; for listed keys Handled
                ' keeps whatever value it had.
                Case Else
                    e.Handled = False
            End Select
        End If
    End Sub

    Private Sub MainWindow_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Any key release restores the default cursor, which ends the pipette cursor that Shift
        ' turned on.
        picFoto.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Startup check: when Os() returns False, the app shows a stop message, closes the form and
    ''' ends the process. Otherwise it makes sure the ActualFolder setting names a directory that
    ''' exists.
    ''' </summary>
    Private Sub MainWindow_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If ThrottleTimer.Elapsed(304) Then
            Try
                ' Control mode is switched on here and switched off in Finally, so the form leaves
                ' that mode even when a step throws.
                SetMainWindowControlMode(True)

                If Not Os() Then
                    MessageBox.Show(My.Resources.MainWindowMessagesAppNotSupportedOperatingSystemOnly32Bit, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Me.Close()
                    End
                End If

                Dim actualFolder As String = My.Settings.ActualFolder
                ' An empty setting or a folder that no longer exists is replaced by the user's
                ' Pictures folder, and the new value is saved straight away so the next start
                ' finds a valid folder.
                If String.IsNullOrEmpty(actualFolder) OrElse My.Computer.FileSystem.DirectoryExists(actualFolder) = False Then
                    actualFolder = My.Computer.FileSystem.SpecialDirectories.MyPictures
                    My.Settings.ActualFolder = actualFolder
                    My.Settings.Save()
                End If

            Catch ex As Exception
                MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                SetMainWindowControlMode(False)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Each wheel event with Ctrl held changes ZoomFactor by exactly 1, whatever the size of Delta.
    ''' A Delta of 0 changes nothing, and the zoom is left alone in Preview.
    ''' </summary>
    Private Sub MainWindow_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If My.Computer.Keyboard.CtrlKeyDown Then
            If ProgramState <> ProgramStateEnum.Preview Then
                If e.Delta > 0 Then
                    ZoomFactor = ZoomFactor + 1
                ElseIf e.Delta < 0 Then
                    ZoomFactor = ZoomFactor - 1
                End If
            End If
        End If
    End Sub

#End Region

#Region "Main Functions"

    ''' <summary>
    ''' Fills the two header picture boxes from CI.CI; any exception is shown in a message box
    ''' rather than stopping the form.
    ''' </summary>
    Private Sub SetupTopLeftPictureBox()
        Try
            picHeadLeft.Image = CI.CI.GetTopLeftImage()
            picYourServicesCom.Image = CI.CI.GetYourServices(False)
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub picYourServicesCom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picYourServicesCom.Click
        Try
            ' Starts the program named by MainWindowMessagesMgrEditorButtonToolOpenUrl, passing
            ' the URL returned by CI.CI.GetYourServicesURL as its argument.
            Process.Start(MainWindowMessagesMgrEditorButtonToolOpenUrl, CI.CI.GetYourServicesURL())
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub picYourServicesCom_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picYourServicesCom.MouseEnter
        ' Mouse hover selects the True image and MouseLeave goes back to False, matching the False
        ' image set in SetupTopLeftPictureBox.
        picYourServicesCom.Image = CI.CI.GetYourServices(True)
    End Sub

    Private Sub picYourServicesCom_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picYourServicesCom.MouseLeave
        picYourServicesCom.Image = CI.CI.GetYourServices(False)
    End Sub


#End Region

#Region "Edit Project"

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        ProgramState = ProgramStateEnum.EditProject
    End Sub

    Private Sub EditProject(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Copies the fields only when ThrottleTimer.Elapsed returns True for this handler's
        ' argument.
        If ThrottleTimer.Elapsed(308) Then TakeOverProjectFields()
    End Sub

    ''' <summary>
    ''' Copies the text boxes into the project; a changed texture folder that exists is read again.
    ''' </summary>
    Private Sub TakeOverProjectFields()
            ' When CheckFolderData returns True, no field is copied and the project is left as it
            ' was.
            If CheckFolderData() Then Exit Sub

            Dim FotoItemsChanged As Boolean
            Dim TexturesChanged As Boolean

            With Project
                .Title = txtProjectTitle.Text
                .Description = txtProjectDescription.Text
                ' Each folder is compared with its old value before being overwritten; assigning
                ' first would make the comparison always equal.
                FotoItemsChanged = .FolderFotos <> txtProjectPROFolderFotos.Text
                .FolderFotos = txtProjectPROFolderFotos.Text
                TexturesChanged = .FolderTextures <> txtProjectFolderTextures.Text
                .FolderTextures = txtProjectFolderTextures.Text

                .LabelTextCategory1 = txtProjectLabelTextCategory1.Text
                .LabelTextCategory2 = txtProjectLabelTextCategory2.Text
                .LabelTextCategory3 = txtProjectLabelTextCategory3.Text
                .LabelTextCategory4 = txtProjectLabelTextCategory4.Text

                .PDFTitleText = txtProjectPDFTitleText.Text
                .PDFFooterText = txtProjectPDFFooterText.Text

                ' The texture list is rebuilt only when the folder text changed and the new folder
                ' exists. A changed path to a missing folder is still stored, but the old
                ' TextureInformations are kept.
                If TexturesChanged Then
                    If My.Computer.FileSystem.DirectoryExists(.FolderTextures) Then
                        ' The old entries are cleared and the project saved before
                        ' InitializeTextureList reads the folder.
                        ' MapMissingTexturesWithFolderContents then runs on the rebuilt list, with
                        ' the same progress bar shown throughout.
                        .TextureInformations.Clear()
                        Project.Save()

                        FotomakrProject.InitializeTextureList(Project, UltraProgressBar, _NewInstallerSplashScreen)

                        MapMissingTexturesWithFolderContents(Project, UltraProgressBar)
                    End If
                End If
            End With
    End Sub

    Private Sub btnFinished_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFinished.Click
        ' The click forwards to the parameterless overload, which Escape and
        ' btnCloseProjectProperties also use.
        btnFinished_Click()
    End Sub

    ''' <summary>
    ''' Commits the edit fields and saves. If the save fails, Project and ProgramState go back to
    ''' the copies in LastUsedProject and LastProgramState; if it succeeds the state becomes
    ''' ValidProject. Save runs even when TakeOverProjectFields left early.
    ''' </summary>
    Private Sub btnFinished_Click()
        TakeOverProjectFields()
        Dim SavedOK As Boolean = Project.Save()

        If Not SavedOK Then
            Project = LastUsedProject
            ProgramState = LastProgramState
        Else
            ProgramState = ProgramStateEnum.ValidProject
        End If
        ' The backups are reset after either outcome, so each edit session needs fresh copies
        ' before the next rollback.
        LastUsedProject = Nothing
        LastProgramState = ProgramStateEnum.NoProject
    End Sub

#End Region

#Region "Save Project"

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        ' The wait form stays visible while LoadPreviewContent builds the preview from a new
        ' DocumentInfo, and ProgramState switches to Preview only after it is hidden.
        Project.ShowWaitForm(My.Resources.MainWindowMessagesWaitFormText)
        LoadPreviewContent(New DocumentInfo)
        Project.HideWaitForm()
        ProgramState = ProgramStateEnum.Preview
    End Sub

    ''' <summary>
    ''' Asks for a target file and writes the scene in the format chosen by SaveOption. The dialog's
    ''' default extension and filter follow the option; the combined option sets only the filter and
    ''' leaves the default extension empty.
    ''' </summary>
    Private Sub SaveFoto(ByVal SaveOption As FotomakrProject.SaveOptions)
        If ThrottleTimer.Elapsed(312) Then
            Try
                Dim ImageDialogCaption As String = My.Resources.SaveSceneTitle
                Dim ImageDefaultExt As String = String.Empty
                Dim ImageFilter As String = String.Empty
                Select Case SaveOption
                    Case FotomakrProject.SaveOptions.JPEG
                        ImageDefaultExt = ".jpg"
                        ImageFilter = My.Resources.SaveSceneFilterJPEG
                    Case FotomakrProject.SaveOptions.PDFType1
                        ImageDefaultExt = ".pdf"
                        ImageFilter = My.Resources.SavePreviewFilter
                    Case FotomakrProject.SaveOptions.JPEGAndPDFType1
                        ImageFilter = My.Resources.SavePreviewFilter
                End Select

                ' The selection is kept in a backup and set to -1 during the dialog and write, so
                ' the output is produced with no object selected. It is restored afterwards.
                Dim BackupSelectedObjectId As Short = SelectedObjectId
                SelectedObjectId = -1

                Using SaveImageDialog As New SaveFileDialog
                    With SaveImageDialog
                        .AddExtension = True
                        .CheckPathExists = True
                        .DefaultExt = ImageDefaultExt
                        .Filter = ImageFilter
                        .FilterIndex = 0
                        .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyPictures
                        .OverwritePrompt = True
                        .Title = ImageDialogCaption
                        .ValidateNames = True
                    End With
                    If SaveImageDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        Dim FI As FileInfo = My.Computer.FileSystem.GetFileInfo(SaveImageDialog.FileName)
                        ' Removes the chosen extension so the code can add its own:
                        ' C:\Pics\scene.jpg gives C:\Pics\scene, which is then written as
                        ' scene.jpg and/or scene.pdf.
                        Dim ImageName As String = FI.FullName.Substring(0, FI.FullName.Length() - FI.Extension.Length)


                        Select Case SaveOption
                            Case FotomakrProject.SaveOptions.JPEG
                                Project.Scene.Write(String.Format("{0}.jpg", ImageName), New LanraRa.FileFormatInfo() With {.FileType = LanraRa.FileTypeEnum.JPG, .Flags = 90})

                            Case FotomakrProject.SaveOptions.PDFType1
                                CreatePdf(New DocumentInfo, String.Format("{0}.pdf", ImageName))

                            Case FotomakrProject.SaveOptions.JPEGAndPDFType1
                                ' SaveFileDialog.FilterIndex counts from 1. Index 1 writes both
                                ' files, 2 writes only the JPEG and 3 only the PDF; any other
                                ' index writes nothing.
                                If SaveImageDialog.FilterIndex() = 1 Or SaveImageDialog.FilterIndex() = 2 Then
                                    Project.Scene.Write(String.Format("{0}.jpg", ImageName), New LanraRa.FileFormatInfo() With {.FileType = LanraRa.FileTypeEnum.JPG, .Flags = 90})
                                End If

                                If SaveImageDialog.FilterIndex() = 1 Or SaveImageDialog.FilterIndex() = 3 Then
                                    CreatePdf(New DocumentInfo, String.Format("{0}.pdf", ImageName))
                                End If

                        End Select

                    End If
                End Using

                SelectedObjectId = BackupSelectedObjectId

            Catch ex As Exception
                MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        btnSave_Click()
    End Sub

    Private Sub btnSave_Click()
        ' In Preview the save offers the combined JPEG and PDF choice; in any other state it saves
        ' a JPEG only.
        Dim Option_ As FotomakrProject.SaveOptions = If(ProgramState = ProgramStateEnum.Preview, FotomakrProject.SaveOptions.JPEGAndPDFType1, FotomakrProject.SaveOptions.JPEG)
        SaveFoto(Option_)
    End Sub

#End Region

#Region "Suche Titel Projekt"

    ''' <summary>
    ''' Folder picker for the photo folder. It starts at the current text when that names an
    ''' existing directory, else at MyDocumentsApplication. Only OK replaces the text, and Project
    ''' changes only when TakeOverProjectFields runs.
    ''' </summary>
    Private Sub txtProjectPROFolderFotos_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtProjectPROFolderFotos.EditorButtonClick
        If ThrottleTimer.Elapsed(316) Then
            Try
                Dim FolderSelected As String = txtProjectPROFolderFotos.Text
                If String.IsNullOrEmpty(FolderSelected) OrElse My.Computer.FileSystem.DirectoryExists(FolderSelected) = False Then
                    FolderSelected = ApplicationFolders.MyDocumentsApplication
                End If
                Using FolderDialog As New FolderBrowserDialog()
                    With FolderDialog
                        .Description = My.Resources.ProjectLocateFotoFolder
                        .SelectedPath = FolderSelected
                        .ShowNewFolderButton = True
                    End With
                    If FolderDialog.ShowDialog(Me) = DialogResult.OK Then
                        txtProjectPROFolderFotos.Text = FolderDialog.SelectedPath
                    End If
                End Using

            Catch ex As Exception
                MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Texture folder picker shared by Ctrl+T and the locate-folder editor button. Like the photo
    ''' picker, it changes only the text box, and the texture list is rebuilt later in
    ''' TakeOverProjectFields.
    ''' </summary>
    Private Sub btnOpenFolderTextures_Click()
        If ThrottleTimer.Elapsed(320) Then
            Try
                Dim FolderSelected As String = txtProjectFolderTextures.Text
                If String.IsNullOrEmpty(FolderSelected) OrElse My.Computer.FileSystem.DirectoryExists(FolderSelected) = False Then
                    FolderSelected = ApplicationFolders.MyDocumentsApplication
                End If
                Using FolderDialog As New FolderBrowserDialog()
                    With FolderDialog
                        .Description = My.Resources.ProjectLocateTexturesFolder
                        .SelectedPath = FolderSelected
                        .ShowNewFolderButton = True
                    End With
                    If FolderDialog.ShowDialog(Me) = DialogResult.OK Then
                        txtProjectFolderTextures.Text = FolderDialog.SelectedPath
                    End If
                End Using

            Catch ex As Exception
                MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same picker flow as the photo folder's editor button, but with its own dialog description
    ''' and throttle argument.
    ''' </summary>
    Private Sub SearchFotoDirectory()
        If Not ThrottleTimer.Elapsed(324) Then Exit Sub

        Try
            Dim FolderSelected As String = txtProjectPROFolderFotos.Text
            If String.IsNullOrEmpty(FolderSelected) OrElse My.Computer.FileSystem.DirectoryExists(FolderSelected) = False Then
                FolderSelected = ApplicationFolders.MyDocumentsApplication
            End If
            Using FolderDialog As New FolderBrowserDialog()
                With FolderDialog
                    .Description = My.Resources.ProjectLocateFotosFolder
                    .SelectedPath = FolderSelected
                    .ShowNewFolderButton = True
                End With
                If FolderDialog.ShowDialog(Me) = DialogResult.OK Then
                    txtProjectPROFolderFotos.Text = FolderDialog.SelectedPath
                End If
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtProjectFolderTextures_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtProjectFolderTextures.EditorButtonClick
        Dim Path As String
        ' The button key is upper-cased before it is matched. Open-in-explorer opens the folder
        ' text, or MyDocumentsApplication when that is not an existing directory. Locate-folder
        ' goes through btnOpenFolderTextures_Click and therefore its throttle.
        Dim ButtonKey As String = e.Button.Key.ToUpper()
        If ButtonKey = MainWindowMessagesEditorButtonToolOpenInExplorer Then
            Path = If(My.Computer.FileSystem.DirectoryExists(txtProjectFolderTextures.Text), txtProjectFolderTextures.Text, ApplicationFolders.MyDocumentsApplication)
            Process.Start(MainWindowMessagesMgrEditorButtonToolOpenUrl, Path)
        ElseIf ButtonKey = MainWindowMessagesEditorButtonToolLocateFolder.ToUpper Then
            btnOpenFolderTextures_Click()
        End If
    End Sub

#End Region

#Region "Redraw"

    ''' <summary>
    ''' Passes one message to the photo, texture, scene, zoom, text and filter handlers in that
    ''' fixed order. If one handler throws, the ones after it miss that message and the exception is
    ''' shown in a message box.
    ''' </summary>
    Public Sub SendMessage(ByVal MessageType As FotoMakrMessage, ByVal Data As Object) Implements IFotoMakr.SendMessage
        Try
            'Fotos.
            ProcessMessage(MessageType, Data)

            'Textures
            Project_Observe(MessageType, Data)

            'Scene
            _ReceiveMessage(MessageType, Data)

            'Edit window
            ChangedApplyZoomLevel(MessageType, Data)

            'Texts 
            EinkommendeMessageVerarbeiten(MessageType, Data)

            'Filter Manager
            Project_SelectedObjectsIdsChangedEvent(MessageType, Data)

        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub RedrawFoto()
        ' Repaints are suppressed while a resize drag runs or no project is loaded.
        ' MainWindow_ResizeEnd clears the flag and repaints once.
        If Not IsResizing AndAlso Project IsNot Nothing Then
            SendMessage(FotoMakrMessage.RedrawFoto, Project)
        End If
    End Sub

    Private Sub picFoto_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picFoto.Resize
        ' Live resizes repaint at once, but during a drag resize the IsResizing check holds them
        ' back.
        RedrawFoto()
    End Sub

    Private Sub pnlPaletteColors_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPaletteColors.MouseWheel
        ' Forwards the palette's wheel events so Ctrl+wheel zoom also works while the pointer is
        ' over the palette.
        MainWindow_MouseWheel(sender, e)
    End Sub


#End Region

#Region "Preview"

    Private Sub btnClosePreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClosePreview.Click
        btnClosePreview_Click()
    End Sub

    Private Sub btnClosePreview_Click()
        ClosePreview()
        ' After the preview closes, the state falls back to NoProject or ValidProject depending on
        ' whether a project is loaded.
        ProgramState = If(Project Is Nothing, ProgramStateEnum.NoProject, ProgramStateEnum.ValidProject)
    End Sub

#End Region

#Region "Close Project"

    Private Sub MainWindow_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub btnCloseProjectProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseProjectProperties.Click
        ' Closing the properties panel commits and saves the same way as the Finished button.
        btnFinished_Click()
    End Sub

#End Region

    Private Sub MainWindow_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Suppresses RedrawFoto until the drag resize ends.
        IsResizing = True
    End Sub

    Private Sub MainWindow_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The flag is cleared before RedrawFoto, because RedrawFoto skips its work while
        ' IsResizing is True.
        IsResizing = False
        RedrawFoto()
    End Sub

    Private Sub btnFoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFoto.Click
        ' Forwards to the parameterless overload, which Ctrl+F also calls.
        btnFoto_Click()
    End Sub


End Class
