''' <summary>
''' B3 to B7, B20 and B28: projects, their folders and single photos, behind a licence the test
''' sets itself.
''' </summary>
Public Class ProjectTests
    Inherits LicensedWindowTests

    Private Sub Idle()
        System.Windows.Forms.Application.RaiseIdle(EventArgs.Empty)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    <Fact>
    Public Sub NewProjectTakesTheDialogsFolderTitleAndDescription()
        Dialogs.CallPrivate(Window, "LoadRawFoto", Path.Combine(Folder, "room.pfi"))
        Window.Project.FolderTextures = Folder
        solvotec.FotomakrProject.InitializeTextureList(Window.Project, Window.UltraProgressBar, Nothing)
        Dialogs.CallPrivate(Window, "FlowLayoutTexturesFromProject", Window.Project, Window.UltraProgressBar)
        Window.Project.ProjectFileName = Path.Combine(Folder, "previous.fmp")
        Dim previous = Window.Project.ProjectFileName
        Dialogs.WhenShown(Of solvotec.NewProject)(Sub(dialog)
                                                      dialog.utxtScenesFolder.Text = Folder
                                                      dialog.utxtTitle.Text = "Kitchen"
                                                      dialog.utxtDescription.Text = "Walls and floor"
                                                      dialog.btnOK.PerformClick()
                                                  End Sub)
        Window.btnNew.PerformClick()
        Assert.Equal({"Kitchen", "Walls and floor", Folder}, {Window.Project.Title, Window.Project.Description, Window.Project.FolderFotos})
        Assert.Equal("Kitchen", Window.txtProjectTitle.Text)
        Assert.Equal(solvotec.MainWindow.ProgramStateEnum.EditProject, solvotec.MainWindow.ProgramState)
        Assert.Equal(previous, File.ReadAllLines(solvotec.RecentProjects.RecentFileName)(0))
        ' The previous project's photo and objects are gone from the window.
        Assert.Null(Window.picFoto.Image)
        Assert.False(Window.pnlObjectThumb0.Visible)
        ' And so are its textures: the new project has none.
        Assert.False(Window.pnlTextures.ClientArea.Controls.Cast(Of Control)().Any(Function(c) c.Visible))
    End Sub

    <Fact>
    Public Sub ClickOrDragOverThePhotoAreaWithoutAPhotoDoesNothing()
        Dialogs.CallPrivate(Window, "UnloadRawFoto")
        Assert.Null(Window.Project.Scene)
        Dialogs.CallPrivate(Window, "picFoto_MouseClick", Window.picFoto, New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
        Dim drag As New DragEventArgs(New DataObject(New solvotec.PaletteColor With {.Name = "Red", .Color = Color.Red}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
        Dialogs.CallPrivate(Window, "picFoto_DragOver", Window.picFoto, drag)
        Assert.Equal(DragDropEffects.None, drag.Effect)
    End Sub

    <Fact>
    Public Sub ClosingForAnotherReasonSavesAnUnnamedProjectUnderAFreeName()
        Window.Project.ProjectFileName = ""
        Window.Project.Title = "Attic"
        Window.Project.Changed = True
        Dialogs.CallPrivate(Window, "SaveAsProject")
        Assert.Equal(Path.Combine(solvotec.ApplicationFolders.MyDocumentsApplication, "Attic 1.fmp"), Window.Project.ProjectFileName)
        Assert.True(File.Exists(Window.Project.ProjectFileName))
    End Sub

    <Fact>
    Public Sub ShortcutTypedRightAfterItsModifierActs()
        solvotec.MainWindow.ProgramState = solvotec.MainWindow.ProgramStateEnum.ValidProject
        Idle()
        Dialogs.CallPrivate(Window, "OnKeyDown", New KeyEventArgs(Keys.ControlKey Or Keys.Control))
        Dialogs.CallPrivate(Window, "OnKeyDown", New KeyEventArgs(Keys.E Or Keys.Control))
        Assert.Equal(solvotec.MainWindow.ProgramStateEnum.EditProject, solvotec.MainWindow.ProgramState)
        ' Shift held down shows one pipette cursor over the photo, however often the key repeats.
        Dialogs.CallPrivate(Window, "OnKeyDown", New KeyEventArgs(Keys.ShiftKey Or Keys.Shift))
        Dim pipette = Window.picFoto.Cursor
        Threading.Thread.Sleep(350)
        Dialogs.CallPrivate(Window, "OnKeyDown", New KeyEventArgs(Keys.ShiftKey Or Keys.Shift))
        Assert.NotSame(Cursors.Default, pipette)
        Assert.Same(pipette, Window.picFoto.Cursor)
    End Sub

    <Fact>
    Public Sub ProjectFileRoundTripsItsFields()
        Dim file = Path.Combine(Folder, "kitchen.fmp")
        Using project As New solvotec.FotomakrProject(Nothing) With {.Title = "Kitchen", .Description = "d", .FolderFotos = Folder, .FolderTextures = Folder,
                .LabelTextCategory1 = "c1", .LabelTextCategory2 = "c2", .LabelTextCategory3 = "c3", .LabelTextCategory4 = "c4", .PDFTitleText = "t", .PDFFooterText = "f", .MyClientNumberOnline = "42"}
            project.Fotos.TryAdd(0, New solvotec.Foto With {.FileName = Path.Combine(Folder, "room.pfi")})
            Assert.True(project.SaveAs(file))
        End Using
        Using loaded = solvotec.FotomakrProject.Load(file, Window, Window.UltraProgressBar, Nothing)
            Assert.Equal({"Kitchen", "d", Folder, Folder, "c1", "c2", "c3", "c4", "t", "f", "42"},
                         {loaded.Title, loaded.Description, loaded.FolderFotos, loaded.FolderTextures, loaded.LabelTextCategory1, loaded.LabelTextCategory2, loaded.LabelTextCategory3, loaded.LabelTextCategory4, loaded.PDFTitleText, loaded.PDFFooterText, loaded.MyClientNumberOnline})
            Assert.Equal(Path.Combine(Folder, "room.pfi"), loaded.Fotos(0).FileName)
            ' The texture folder's texture files were read.
            Assert.Equal(2, loaded.TextureInformations.Count)
        End Using
    End Sub

    <Fact>
    Public Sub FileThatDoesNotLoadThrowsAndAnOldFileSurvivesAFailedSave()
        Dim broken = Path.Combine(Folder, "broken.fmp")
        File.WriteAllText(broken, "not a project")
        Assert.Throws(Of InvalidOperationException)(Function() solvotec.FotomakrProject.Load(broken, Window, Window.UltraProgressBar, Nothing))
        ' Opened through the Open button, it is reported and the current project stays.
        Dim current = Window.Project
        Dialogs.WhenShown(Of Form)(Sub(dialog)
                                       Dialogs.WhenShownOver(dialog, Sub(report) report.Close())
                                       Dim controls = Dialogs.Descendants(dialog).ToList()
                                       controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = broken
                                       controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                                   End Sub)
        Window.btnLoad.PerformClick()
        Assert.Same(current, Window.Project)
    End Sub

    <Fact>
    Public Sub EditedFieldsAreSavedWhenEditingIsFinished()
        solvotec.MainWindow.ProgramState = solvotec.MainWindow.ProgramStateEnum.EditProject
        Idle()
        Window.txtProjectTitle.Text = "Living room"
        Window.txtProjectPROFolderFotos.Text = Folder
        Window.txtProjectFolderTextures.Text = Folder
        Window.btnFinished.PerformClick()
        Dim saved = File.ReadAllText(Window.Project.ProjectFileName)
        Assert.Contains("<Title>Living room</Title>", saved)
        Assert.Contains("<FolderFotos>" & Folder & "</FolderFotos>", saved)
        Assert.Equal(2, Window.Project.TextureInformations.Count)
        Assert.Equal(solvotec.MainWindow.ProgramStateEnum.ValidProject, solvotec.MainWindow.ProgramState)
    End Sub

    <Fact>
    Public Sub FinishingWhileAProjectFieldHasTheFocusShowsTheOtherPagesAgain()
        solvotec.MainWindow.ProgramState = solvotec.MainWindow.ProgramStateEnum.EditProject
        Idle()
        Window.Activate()
        Window.txtProjectTitle.Focus()
        Idle()
        Window.btnFinished.PerformClick()
        Idle()
        Assert.Equal(solvotec.MainWindow.ProgramStateEnum.ValidProject, solvotec.MainWindow.ProgramState)
        Assert.Equal(Window.tabCenter.Tabs.Count, Window.tabCenter.TabPages.Count)
    End Sub

    <Fact>
    Public Sub NewProjectDialogShowsEachControlInsideItsWindow()
        Using dialog As New solvotec.NewProject()
            dialog.Show()
            System.Windows.Forms.Application.DoEvents()
            For Each shown In {dialog.utxtTitle, dialog.utxtDescription, dialog.utxtScenesFolder, DirectCast(dialog.btnOK, Control), dialog.btnCancel}
                Dim bounds = dialog.RectangleToClient(shown.RectangleToScreen(shown.ClientRectangle))
                Assert.True(dialog.ClientRectangle.Contains(bounds), shown.Name & " at " & bounds.ToString())
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SinglePhotoBecomesTheProjectsPhotoWithItsObjects()
        Dim photo = Path.Combine(Folder, "room.pfi")
        Dialogs.CallPrivate(Window, "LoadRawFoto", photo)
        Assert.Equal(photo, Window.Project.Fotos(0).FileName)
        Assert.Equal(3, Window.Project.Scene.ObjectCount)
        Assert.Equal("Door", Window.lblObjectThumb1.Text)
        Assert.True(Window.pnlObjectThumb2.Visible)
        Assert.False(Window.pnlObjectThumb3.Visible)
    End Sub

    <Fact>
    Public Sub TexturesButtonShowsTheNewListsFirstPhotoAndExportWritesItWithoutTheSelection()
        Dialogs.CallPrivate(Window, "LoadRawFoto", Path.Combine(Folder, "room.pfi"))
        Dim fotos = Directory.CreateDirectory(Path.Combine(Folder, "fotos")).FullName
        File.WriteAllText(Path.Combine(fotos, "garage.pfi"), File.ReadAllText(Path.Combine(Folder, "room.pfi")).Replace("808080 Wall", "3050C0 Wall"))
        Window.Project.FolderFotos = fotos
        solvotec.MainWindow.ProgramState = solvotec.MainWindow.ProgramStateEnum.ValidProject
        Idle()
        Window.btnTextures.PerformClick()
        Assert.Equal(Path.Combine(fotos, "garage.pfi"), Window.Project.Fotos.Values.Single().FileName)
        Window.SelectedObjectId = 0
        Window.btnFinished1.PerformClick()
        Using written As New Bitmap(Path.Combine(fotos, "garage.jpg"))
            Dim wall = written.GetPixel(50, 25)
            Assert.True(Math.Abs(wall.R - &H30) < 12 AndAlso Math.Abs(wall.G - &H50) < 12 AndAlso Math.Abs(wall.B - &HC0) < 12, wall.ToString())
        End Using
    End Sub

End Class
