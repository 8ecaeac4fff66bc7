''' <summary>
''' B8 to B10 and B16: the photo's objects, their thumbnails and selection, mapping by drop,
''' removing a mapping, and the photo view; on room.pfi (Wall, Door, Floor) behind a licence
''' the test sets itself.
''' </summary>
Public Class MappingTests
    Inherits LicensedWindowTests

    Public Sub New()
        Dialogs.CallPrivate(Window, "LoadRawFoto", Path.Combine(Folder, "room.pfi"))
    End Sub

    ''' <summary>The colour the photo shows at a point of the 200 x 100 scene.</summary>
    Private Function PhotoAt(x As Integer, y As Integer) As Color
        Dim picture = DirectCast(Window.picFoto.Image, Bitmap)
        Dim zoom = picture.Width / 200.0
        Return picture.GetPixel(CInt(x * zoom), CInt(y * zoom))
    End Function

    ''' <summary>Drops the data on the photo at a point of the scene, as a drag does.</summary>
    Private Sub DropOnPhoto(data As Object, x As Integer, y As Integer)
        Dim zoom = Window.picFoto.Image.Width / 200.0
        Dim screen = Window.picFoto.PointToScreen(New Point(CInt(x * zoom), CInt(y * zoom)))
        Dim drop As New DragEventArgs(New DataObject(data), 0, screen.X, screen.Y, DragDropEffects.Copy, DragDropEffects.Copy)
        Dialogs.CallPrivate(Window, "picFoto_DragDrop", Window.picFoto, drop)
    End Sub

    Private Shared Function Red() As solvotec.PaletteColor
        Return New solvotec.PaletteColor With {.Name = "Red", .Color = Color.Red}
    End Function

    <Fact>
    Public Sub ThumbnailsSelectAndHighlightTheirObject()
        Assert.Equal({"Wall", "Door", "Floor"}, {Window.lblObjectThumb0.Text, Window.lblObjectThumb1.Text, Window.lblObjectThumb2.Text})
        Assert.Equal(CShort(2), Window.picObjectThumb2.Tag)
        Dim before = PhotoAt(150, 10)
        Dialogs.CallPrivate(Window, "ObjectThumbPictureBox_Click", Window.picObjectThumb1, EventArgs.Empty)
        Assert.Equal(1S, Window.SelectedObjectId)
        Assert.NotEqual(before.ToArgb(), PhotoAt(150, 10).ToArgb())
        Dialogs.CallPrivate(Window, "MainWindow_KeyDown", Window, New KeyEventArgs(Keys.D3))
        Assert.Equal(2S, Window.SelectedObjectId)
    End Sub

    <Fact>
    Public Sub AnotherPhotoMakesItsFirstObjectTheSelection()
        Window.SelectedObjectId = 2
        Dialogs.CallPrivate(Window, "LoadRawFoto", Path.Combine(Folder, "room.pfi"))
        Assert.Equal(0S, Window.SelectedObjectId)
        ' The scene of the photo before is released.
        Dim before = Window.Project.Scene
        Window.Project.Fotos.TryAdd(1, New solvotec.Foto With {.FileName = Path.Combine(Folder, "room.pfi")})
        Window.Project.SelectedFotoKey = 1
        Assert.Equal(-1, before.SceneID)
    End Sub

    <Fact>
    Public Sub NoSelectionClearsEveryHighlight()
        Window.SelectedObjectId = 1
        Window.SelectedObjectId = -1
        Assert.Equal(-1S, Window.SelectedObjectId)
        Assert.Equal(Color.FromArgb(160, 160, 160).ToArgb(), PhotoAt(150, 10).ToArgb())
    End Sub

    <Fact>
    Public Sub DroppedColoursAndTexturesMapOntoTheObjectUnderThem()
        DropOnPhoto(Red(), 150, 10)
        Assert.Equal(Color.Red.ToArgb(), Window.Project.MappedColorInformations(1).Color.ToArgb())
        Assert.Equal(Color.Red.ToArgb(), PhotoAt(150, 10).ToArgb())
        Dim silk = solvotec.FotomakrProject.GetTextureInformation(Path.Combine(Folder, "silk.ppt"))
        DropOnPhoto(silk, 100, 80)
        Assert.Same(silk, Window.Project.MappedTextureInformations(2))
        Assert.Equal(Color.FromArgb(&HC0, &H20, &H40).ToArgb(), PhotoAt(100, 80).ToArgb())
    End Sub

    <Fact>
    Public Sub DropOutsideEveryObjectMapsNothing()
        DropOnPhoto(Red(), 199, 99)
        DropOnPhoto(Red(), 250, 10)
        Assert.Equal(1, Window.Project.MappedColorInformations.Count)
        Assert.True(Window.Project.MappedColorInformations.ContainsKey(2))
    End Sub

    <Fact>
    Public Sub RemovedMappingShowsTheObjectAgain()
        DropOnPhoto(Red(), 150, 10)
        Window.btnRemoveObject.Tag = 1S
        Dialogs.CallPrivate(Window, "btnRemoveObject_Click", Window.btnRemoveObject, EventArgs.Empty)
        Assert.False(Window.Project.MappedColorInformations.ContainsKey(1))
        Assert.Equal(Color.FromArgb(160, 160, 160).ToArgb(), PhotoAt(150, 10).ToArgb())
    End Sub

    <Fact>
    Public Sub PopupsRemoveButtonRemovesTheMappingAndThePopupOpensAgain()
        DropOnPhoto(Red(), 150, 10)
        Dim rightClick As New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)
        Dialogs.CallPrivate(Window, "ObjectThumbPictureBox_MouseDown", Window.picObjectThumb1, rightClick)
        Assert.True(Window.popObjectRemove.IsDisplayed)
        Window.btnRemoveObject.PerformClick()
        System.Windows.Forms.Application.DoEvents()
        Assert.False(Window.popObjectRemove.IsDisplayed)
        Assert.False(Window.Project.MappedColorInformations.ContainsKey(1))
        ' The drop-down whose own button closed it is not disposed under that click (Mono's
        ' message loop still uses it after the click).
        Dim dropDown = Window.popObjectRemove.PopupControl.Parent
        Assert.True(dropDown IsNot Nothing AndAlso Not dropDown.IsDisposed)
        Dialogs.CallPrivate(Window, "ObjectThumbPictureBox_MouseDown", Window.picObjectThumb1, rightClick)
        Assert.True(Window.popObjectRemove.IsDisplayed)
    End Sub

    <Fact>
    Public Sub ExportKeepsTheCurrentPhotosColoursAndSelectionOnScreenAndInTheNextExport()
        Dim other = Path.Combine(Folder, "other.pfi")
        File.Copy(Path.Combine(Folder, "room.pfi"), other)
        Window.Project.Fotos.TryAdd(1, New solvotec.Foto With {.FileName = other})
        DropOnPhoto(Red(), 150, 10)
        Window.SelectedObjectId = 2
        Dim selectedFloor = PhotoAt(100, 80)
        Window.btnFinished1.PerformClick()
        Assert.Equal({Color.Red.ToArgb(), selectedFloor.ToArgb()}, {PhotoAt(150, 10).ToArgb(), PhotoAt(100, 80).ToArgb()})
        Window.btnFinished1.PerformClick()
        Using written As New Bitmap(Path.Combine(Folder, "room.jpg")), otherWritten As New Bitmap(Path.Combine(Folder, "other.jpg"))
            Dim door = written.GetPixel(150, 10)
            Assert.True(door.R > 200 AndAlso door.G < 40 AndAlso door.B < 40, door.ToString())
            Assert.True(otherWritten.GetPixel(150, 10).R < 200)
        End Using
    End Sub

    <Fact>
    Public Sub ZoomChangesTheDrawnSizeAndHoverNamesTheObject()
        Dim fitted = Window.picFoto.Image.Width
        Window.trbZoomFactor.Value = Window.trbZoomFactor.MinValue
        Assert.True(Window.picFoto.Image.Width < fitted)
        Dialogs.CallPrivate(Window, "btnZoomFitAll_Click", Window.btnZoomLevelFit, EventArgs.Empty)
        Assert.Equal(fitted, Window.picFoto.Image.Width)
        Dim zoom = Window.picFoto.Image.Width / 200.0
        Dialogs.CallPrivate(Window, "picFoto_MouseMove", Window.picFoto, New MouseEventArgs(MouseButtons.None, 0, CInt(150 * zoom), CInt(10 * zoom), 0))
        Assert.Contains("Object 1", Window.lblStatus.Text)
    End Sub

End Class
