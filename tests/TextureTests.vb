''' <summary>
''' B13 to B15 and B19: the texture panel, texture properties, design descriptions, texture drops
''' and the texture test photos, on room.pfi with the hand-made textures (silk.ppt, linen.pet and
''' the plain images), behind a licence the test sets itself.
''' </summary>
Public Class TextureTests
    Inherits LicensedWindowTests

    Public Sub New()
        Dialogs.CallPrivate(Window, "LoadRawFoto", Path.Combine(Folder, "room.pfi"))
        Window.Project.FolderTextures = Folder
        solvotec.FotomakrProject.InitializeTextureList(Window.Project, Window.UltraProgressBar, Nothing)
        Dialogs.CallPrivate(Window, "FlowLayoutTexturesFromProject", Window.Project, Window.UltraProgressBar)
        Window.SelectedObjectId = 2
    End Sub

    Private Function TexturePanel(name As String) As Infragistics.Win.UltraWinEditors.UltraPictureBox
        Return Window.pnlTextures.ClientArea.Controls.OfType(Of Infragistics.Win.UltraWinEditors.UltraPictureBox)().First(Function(p) p.Visible AndAlso Path.GetFileName(DirectCast(p.Tag, solvotec.TextureInformation).FileName) = name)
    End Function

    Private Sub ClickTexture(name As String, button As MouseButtons)
        Dialogs.CallPrivate(Window, "PanelMouseUp", TexturePanel(name), New MouseEventArgs(button, 1, 5, 5, 0))
    End Sub

    ''' <summary>Drops files onto the window, as the file manager does.</summary>
    Private Sub DropFiles(ParamArray names As String())
        Dim drop As New DragEventArgs(New DataObject(DataFormats.FileDrop, names.Select(Function(n) Path.Combine(Folder, n)).ToArray()), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
        Dialogs.CallPrivate(Window, "MainWindow_DragDrop", Window, drop)
    End Sub

    <Fact>
    Public Sub TexturePanelShowsTheFoldersTexturesAndAClickShowsTheirProperties()
        Assert.Equal(2, Window.pnlTextures.ClientArea.Controls.Cast(Of Control)().Count(Function(c) c.Visible))
        ClickTexture("silk.ppt", MouseButtons.Left)
        Assert.Equal("silk.ppt", Window.txtTexturePropertiesFilename.Text)
        Assert.Equal({640D, 320D, 50D, 25D}, {CDec(Window.numTexturePropertiesWidth.Value), CDec(Window.numTexturePropertiesHeight.Value), CDec(Window.numTexturePropertiesGloss.Value), CDec(Window.numTexturePropertiesContrast.Value)})
        ClickTexture("linen.pet", MouseButtons.Right)
        Assert.True(Window.popTexturesMenuRight.IsDisplayed)
    End Sub

    <Fact>
    Public Sub ChangedPropertyIsWrittenBesideTheImageAndTheObjectRendered()
        DropFiles("tiles.png")
        ClickTexture("tiles.png", MouseButtons.Left)
        Window.numTexturePropertiesGloss.Value = 40
        Assert.Equal(0.4, LanraRa.TextureProp.Read(Path.Combine(Folder, "tiles.png")).Gloss, 3)
        Assert.Same(Window.Project.TextureInformations.Values.First(Function(t) t.FileName.EndsWith("tiles.png")), Window.Project.MappedTextureInformations(2))
        ' Loading the texture again shows what was written and writes nothing back.
        ClickTexture("tiles.png", MouseButtons.Left)
        Assert.Equal(40D, CDec(Window.numTexturePropertiesGloss.Value))
    End Sub

    <Fact>
    Public Sub EngineTexturesChangedPropertyIsShownAgainAndMapped()
        ClickTexture("silk.ppt", MouseButtons.Left)
        Window.numTexturePropertiesGloss.Value = 45
        ClickTexture("linen.pet", MouseButtons.Left)
        ClickTexture("silk.ppt", MouseButtons.Left)
        Assert.Equal({45D, 640D}, {CDec(Window.numTexturePropertiesGloss.Value), CDec(Window.numTexturePropertiesWidth.Value)})
        Dim mapped = Window.Project.Scene.Objects(2).CreateTexture(LanraRa.TextureTypeEnum.File)
        Assert.Equal(LanraRa.ErrorCode.Success, mapped.Read(Path.Combine(Folder, "silk.ppt")))
        Assert.Equal(0.45, mapped.TextureProp.Gloss, 3)
        ' The side file written for the texture holds the texture's own size.
        Dim written = LanraRa.ImageFileInfo.Read(Path.Combine(Folder, "silk.ppt")).TextureData
        Assert.Equal({64, 32}, {written.Width, written.Height})
    End Sub

    <Fact>
    Public Sub DigitTypedIntoAPropertyBoxStaysThereAndSelectsNoObject()
        ClickTexture("silk.ppt", MouseButtons.Left)
        System.Windows.Forms.Application.RaiseIdle(EventArgs.Empty)
        Window.ActiveControl = Window.numTexturePropertiesGloss
        Assert.Same(Window.numTexturePropertiesGloss, Window.ActiveControl)
        Dialogs.CallPrivate(Window, "OnKeyDown", New KeyEventArgs(Keys.D1))
        Assert.Equal(2S, Window.SelectedObjectId)
        ' The photo's zoom bar, not a box, has the focus.
        Window.ActiveControl = Window.trbZoomFactor
        Dialogs.CallPrivate(Window, "OnKeyDown", New KeyEventArgs(Keys.D1))
        Assert.Equal(0S, Window.SelectedObjectId)
    End Sub

    <Fact>
    Public Sub TexturePanelScrollsToItsLastThumbnail()
        Dim many = Directory.CreateDirectory(Path.Combine(Folder, "many")).FullName
        For i = 1 To 40
            File.Copy(Path.Combine(Folder, "tiles.png"), Path.Combine(many, i & ".png"))
        Next
        DropFiles(Directory.GetFiles(many))
        System.Windows.Forms.Application.DoEvents()
        Dim area = Window.pnlTextures.ClientArea
        Dim last = area.Controls.Cast(Of Control)().Last(Function(c) c.Visible)
        area.AutoScrollPosition = New Point(0, 100000)
        Assert.InRange(last.Bottom, last.Height, area.ClientSize.Height)
    End Sub

    <Fact>
    Public Sub LockSetsTheSizeInMillimetresFromTheImagesResolution()
        DropFiles("wall.png")
        ClickTexture("wall.png", MouseButtons.Left)
        Window.TextureDimensionLocked = False
        Dialogs.CallPrivate(Window, "ZeigeSchloss", Window.picSchloss, EventArgs.Empty)
        ' 40 x 20 pixels at 150 DPI: 6.77 x 3.39 mm.
        Assert.True(Window.TextureDimensionLocked)
        Assert.Equal({7D, 3D}, {CDec(Window.numTexturePropertiesWidth.Value), CDec(Window.numTexturePropertiesHeight.Value)})
    End Sub

    <Fact>
    Public Sub DescriptionIsSavedBesideTheTextureAndARemovedTextureLeavesTheProject()
        File.Copy(Path.Combine(Folder, "wall.png"), Path.Combine(Folder, "wall.dll"))
        File.WriteAllText(Path.Combine(Folder, "notes.txt"), "no texture")
        DropFiles("tiles.png", "wall.dll", "notes.txt")
        Assert.Equal(3, Window.Project.TextureInformations.Count)
        Dialogs.CallPrivate(Window, "DesignDetail", TexturePanel("tiles.png"), EventArgs.Empty)
        Window.txtCategoryValue1.Text = "Stone"
        Dialogs.CallPrivate(Window, "btnSaveTextureDescriptionEditor_Click", Window.btnSaveTextureDescriptionEditor, EventArgs.Empty)
        Dim descriptionFile = Path.Combine(Folder, "tiles.cat.xml")
        Assert.Equal(descriptionFile, solvotec.CategoryTexts.BuildCategoryfilename(Path.Combine(Folder, "tiles.png")))
        Assert.Equal("Stone", solvotec.CategoryTexts.Load(descriptionFile, False).Category1Value)
        ClickTexture("tiles.png", MouseButtons.Right)
        Dialogs.CallPrivate(Window, "btnRemoveTextureFromList_Click", Window.btnRemoveTextureFromList, EventArgs.Empty)
        Assert.False(Window.Project.TextureInformations.Values.Any(Function(t) t.FileName.EndsWith("tiles.png")))
        Assert.DoesNotContain("tiles.png", File.ReadAllText(Window.Project.ProjectFileName))
    End Sub

    <Fact>
    Public Sub EngineTextureHoldingAnImageOpensInTheDescriptionEditor()
        File.Copy(Path.Combine(Folder, "wall.png"), Path.Combine(Folder, "marble.ppt"))
        Window.Project.TextureInformations.Clear()
        solvotec.FotomakrProject.InitializeTextureList(Window.Project, Window.UltraProgressBar, Nothing)
        Dialogs.CallPrivate(Window, "FlowLayoutTexturesFromProject", Window.Project, Window.UltraProgressBar)
        ' The folder scan takes it as a texture file, not as a plain image.
        Assert.True(DirectCast(TexturePanel("marble.ppt").Tag, solvotec.TextureInformation).IsPFT)
        ClickTexture("marble.ppt", MouseButtons.Right)
        Window.btnShowDescriptionEditor.PerformClick()
        Assert.True(Window.popDesignDescriptionEditor.IsDisplayed)
        Assert.NotNull(Window.picDesignDescriptionEditor.Image)
        Window.txtCategoryValue1.Text = "Marble"
        Window.btnSaveTextureDescriptionEditor.PerformClick()
        Assert.Equal("Marble", solvotec.CategoryTexts.Load(Path.Combine(Folder, "marble.cat.xml"), False).Category1Value)
    End Sub

    <Fact>
    Public Sub TextureTestShowsItsPhotoAndFinishingRestoresTheProjectsPhoto()
        Dialogs.CallPrivate(Window, "btnFabricTest_Click", Window.btnFabricTest, EventArgs.Empty)
        Assert.Equal("Fabric", Window.Project.Scene.Objects(0).Info.Name)
        Assert.True(Window.btnFinishTextureTest.Visible)
        ' Another test before finishing still leads back to the project's photo.
        Dialogs.CallPrivate(Window, "btnSurfaceTest_Click", Window.btnSurfaceTest, EventArgs.Empty)
        Dialogs.CallPrivate(Window, "btnFinishTextureTest_Click", Window.btnFinishTextureTest, EventArgs.Empty)
        Assert.Equal(Path.Combine(Folder, "room.pfi"), Window.Project.Scene.FileName)
        Assert.False(Window.btnFinishTextureTest.Visible)
    End Sub
End Class
