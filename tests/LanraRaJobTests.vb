Imports LanraRa

' The engine keeps one current scene, image and object for the whole process.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The library's jobs (A2 to A13) through its own classes and the engine stand-in, on the
''' hand-made files in data/ (copied into a fresh folder for each test).
''' </summary>
Public Class LanraRaJobTests
    Implements IDisposable

    Private ReadOnly Folder As String = TestFiles.CopyData()

    Private Function PathOf(name As String) As String
        Return Path.Combine(Folder, name)
    End Function

    Private Function ReadRoom() As Scene
        Dim room As New Scene()
        Assert.Equal(ErrorCode.Success, room.Read(PathOf("room.pfi")))
        Return room
    End Function

    ''' <summary>Draws the scene at its own size and reads one pixel.</summary>
    Private Shared Function PixelAfterDraw(scene As Scene, x As Integer, y As Integer) As Color
        Using picture As New Bitmap(scene.Width, scene.Height)
            Using graphics = Drawing.Graphics.FromImage(picture)
                Dim hdc = graphics.GetHdc()
                Assert.Equal(ErrorCode.Success, scene.Draw(hdc, 0, 0, scene.Width, scene.Height, DrawModeEnum.Normal, New Rect()))
                graphics.ReleaseHdc(hdc)
            End Using
            Return picture.GetPixel(x, y)
        End Using
    End Function

    <Fact>
    Public Sub EngineStartsLogsAndStops()
        Dim engine As New LanraRa.System()
        Assert.Equal(ErrorCode.Success, engine.Init())
        Assert.Equal(ErrorCode.Success, engine.Init(New InitInfo()))
        Assert.Equal(ErrorCode.Success, engine.EnableLog(True))
        Dim plugins As PluginInfo
        Assert.Equal(ErrorCode.Success, engine.GetPluginInfo(plugins))
        Assert.Equal(0, plugins.FormatCount)
        engine.Exit()
    End Sub

    <Fact>
    Public Sub SceneIsReadWithItsHeader()
        Using room = ReadRoom()
            Assert.Equal({200, 100, 3}, {room.Width, room.Height, room.ObjectCount})
            Assert.Equal("made by hand for the tests", room.Copyright)
            Assert.Equal(PathOf("room.pfi"), room.FileName)
            Dim header = Scene.ReadInfo(PathOf("room.pfi"))
            Assert.Equal({200, 100, 3}, {header.Width, header.Height, header.ObjectCount})
        End Using
    End Sub

    <Fact>
    Public Sub ObjectsAreListedWithTheirInfo()
        Using room = ReadRoom()
            Assert.Equal({"Wall", "Door", "Floor"}, room.Objects.Values.Select(Function(o) o.Info.Name))
            Dim door = room.Objects(1)
            Assert.Equal(1S, door.ObjectID)
            Assert.Equal(New Rect With {.Left = 100, .Top = 0, .Right = 200, .Bottom = 50}, door.Info.Object)
            Assert.Empty(door.Info.Child)
            Assert.Empty(door.Info.Surface)
        End Using
    End Sub

    <Fact>
    Public Sub PointsHitTheObjectUnderThem()
        Using room = ReadRoom()
            ' Drawn at half size: 100 x 50.
            Assert.Equal("Door", room.GetObjectFromPoint(New Point(75, 10), New Size(100, 50)).Info.Name)
            Assert.Equal("Floor", room.GetObjectFromPoint(New Point(10, 40), New Size(100, 50)).Info.Name)
            Assert.Null(room.GetObjectFromPoint(New Point(150, 10), New Size(100, 50)))
        End Using
    End Sub

    <Fact>
    Public Sub HighlightedObjectIsPaintedOver()
        Using room = ReadRoom()
            Dim wall = room.Objects(0)
            Assert.Equal(ErrorCode.Success, wall.Highlight(True, Color.Blue, False))
            Dim marked = PixelAfterDraw(room, 10, 10)
            Assert.True(marked.B > marked.R, marked.ToString())
            Assert.Equal(ErrorCode.Success, wall.Highlight(False))
            Assert.Equal(Color.FromArgb(128, 128, 128).ToArgb(), PixelAfterDraw(room, 10, 10).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub ColourIsMappedOntoAnObject()
        Using room = ReadRoom()
            Dim colour = CType(room.Objects(1).CreateTexture(TextureTypeEnum.Color), TextureColor)
            colour.Color = Color.Red
            Assert.Equal(Color.Red, colour.Color)
            Assert.Equal(ErrorCode.Success, room.Render())
            Assert.Equal(Color.Red.ToArgb(), PixelAfterDraw(room, 150, 10).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub TexturesAreMappedAndRemoved()
        Using room = ReadRoom()
            Dim silk = room.Objects(0).CreateTexture(TextureTypeEnum.File)
            Assert.Equal(ErrorCode.Success, silk.Read(PathOf("silk.ppt")))
            Assert.Equal(640.0, silk.TextureProp.Width)
            Assert.Equal(Color.FromArgb(&HC0, &H20, &H40).ToArgb(), PixelAfterDraw(room, 10, 10).ToArgb())

            Dim tiles = ImageFileInfo.Read(PathOf("tiles.png"))
            Dim floor = room.Objects(2).CreateTexture(TextureTypeEnum.File)
            Assert.Equal(ErrorCode.Success, floor.Create(tiles.TextureData, tiles.TextureProp))
            Assert.Equal(Color.FromArgb(&H20, &H80, &H40).ToArgb(), PixelAfterDraw(room, 10, 90).ToArgb())

            Assert.Equal(ErrorCode.Success, room.Objects(0).DeleteTexture())
            Assert.Equal(Color.FromArgb(128, 128, 128).ToArgb(), PixelAfterDraw(room, 10, 10).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub SceneIsWrittenAsJpeg()
        Using room = ReadRoom()
            CType(room.Objects(2).CreateTexture(TextureTypeEnum.Color), TextureColor).Color = Color.Blue
            Dim jpeg = PathOf("room.jpg")
            Assert.Equal(ErrorCode.Success, room.Write(jpeg, New FileFormatInfo With {.FileType = FileTypeEnum.JPG, .Flags = 90}))
            Assert.Equal({&HFF, &HD8}, File.ReadAllBytes(jpeg).Take(2).Select(Function(b) CInt(b)))
            Using written As New Bitmap(jpeg)
                Assert.Equal(New Size(200, 100), written.Size)
                Dim floor = written.GetPixel(100, 80)
                Assert.True(floor.B > 200 AndAlso floor.R < 50, floor.ToString())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ThumbnailsAreReadAndDrawn()
        Using thumb As New LanraRa.Image()
            Assert.Equal(ErrorCode.Success, thumb.Read(PathOf("room.pfi"), 1S))
            Assert.Equal(New Size(100, 50), New Size(thumb.Info.Width, thumb.Info.Height))
            Assert.Equal(ErrorCode.Success, thumb.Read(PathOf("tiles.png"), ImageTypeEnum.FileThumb))
            ' An image read later does not take the place of this one.
            Dim other As New LanraRa.Image()
            Assert.Equal(ErrorCode.Success, other.Read(PathOf("room.pfi"), 0S))
            Using picture As New Bitmap(30, 30)
                Using graphics = Drawing.Graphics.FromImage(picture)
                    Dim hdc = graphics.GetHdc()
                    Assert.Equal(ErrorCode.Success, thumb.Draw(hdc, 0, 0, 30, 30, DrawModeEnum.Normal))
                    graphics.ReleaseHdc(hdc)
                End Using
                Assert.Equal(Color.FromArgb(&H20, &H80, &H40).ToArgb(), picture.GetPixel(15, 15).ToArgb())
            End Using
            other.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub TexturePropertiesAreStoredBesideTheImage()
        Dim wall = PathOf("wall.png")
        Dim info = ImageFileInfo.Read(wall)
        Assert.Equal(PathOf("wall_png.pfi"), info.PFIFileName)
        Assert.True(File.Exists(info.PFIFileName))
        Assert.True(info.TextureProp.Repeat)
        Assert.Equal(40.0, info.TextureProp.Width)
        Assert.InRange((info.FileTimeAsDate - File.GetLastWriteTimeUtc(wall)).TotalSeconds, -1, 1)
        ' A name without an extension has its side file too.
        File.Copy(wall, PathOf("wall"))
        Assert.Equal(PathOf("wall_.pfi"), ImageFileInfo.Read(PathOf("wall")).PFIFileName)

        Dim changed = info.TextureProp
        changed.Gloss = 0.3
        changed.Width = 120
        info.TextureProp = changed
        Assert.Equal(ErrorCode.Success, info.Write())
        Dim again As ImageFileInfo = Nothing
        Assert.Equal(ErrorCode.Success, ImageFileInfo.Read(wall, again))
        Assert.Equal({0.3, 120.0}, {again.TextureProp.Gloss, again.TextureProp.Width})

        Assert.Equal(ErrorCode.Success, ImageFileInfo.Write(PathOf("tiles.png"), again))
        Assert.Equal(120.0, TextureProp.Read(PathOf("tiles.png")).Width)
    End Sub

    <Fact>
    Public Sub TextureFilesTellTheirInfoAndProperties()
        Dim silk As TextureInfo
        Assert.Equal(ErrorCode.Success, TextureFile.ReadInfo(PathOf("silk.ppt"), silk))
        Assert.Equal({64, 32}, {silk.Width, silk.Height})
        Assert.Equal("silk, made by hand", TextureInfo.Read(PathOf("silk.ppt")).Copyright)
        Assert.Equal(16, TextureInfo.Read(PathOf("linen.pet")).Width)
        Dim tiles = TextureProp.Read(PathOf("tiles.png"))
        Assert.Equal({0.75, 0.5, 10.0, 20.0, 300.0}, {tiles.Gloss, tiles.Contrast, tiles.DropX, tiles.DropY, tiles.Width})
        Assert.Equal(TransformationEnum.Rotate90CCW, tiles.Transformation)
        Assert.False(tiles.Repeat)
    End Sub

    <Fact>
    Public Sub ImageInfoGivesSizeDepthAndResolution()
        Dim wall = ImageInfo.Read(PathOf("wall.png"))
        Assert.Equal({40, 20}, {wall.Width, wall.Height})
        Assert.True(wall.BitDepth > 0)
        Assert.Equal(150.0, Math.Round(wall.DpiX))
        Assert.Equal(150.0, Math.Round(wall.DpiY))
    End Sub

    <Fact>
    Public Sub MissingFilesAnswerOpen()
        Using room As New Scene()
            Assert.Equal(ErrorCode.Open, room.Read(PathOf("none.pfi")))
            Assert.Equal(0, room.Width)
        End Using
        Assert.Equal(0, Scene.ReadInfo(PathOf("none.pfi")).Width)
        Dim info As ImageInfo
        Assert.Equal(ErrorCode.Open, ImageInfo.Read(PathOf("none.png"), info))
        Assert.Null(ImageFileInfo.Read(PathOf("none.png")))
        Using thumb As New LanraRa.Image()
            Assert.Equal(ErrorCode.Open, thumb.Read(PathOf("none.pfi"), 0S))
        End Using
    End Sub

    <Fact>
    Public Sub ObjectNumbersOutOfRangeAreRefused()
        Using room = ReadRoom()
            Assert.Equal(ErrorCode.InvalidObject, room.SelectObject(3))
            Assert.Null(room.Objects(3))
            Using thumb As New LanraRa.Image()
                Assert.Equal(ErrorCode.InvalidObject, thumb.Read(PathOf("room.pfi"), 3S))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub PlainImagesAreNoTextureFilesAndHaveNoPropertiesBeforeTheirSideFile()
        Assert.Equal(ErrorCode.InvalidImageFormat, TextureFile.ReadInfo(PathOf("wall.png"), Nothing))
        Dim prop As TextureProp
        Assert.Equal(ErrorCode.Open, TextureProp.Read(PathOf("wall.png"), prop))
        Assert.False(File.Exists(PathOf("wall_png.pfi")))
    End Sub

    <Fact>
    Public Sub UnreadableSideFileFallsBackToTheTextureFile()
        File.WriteAllText(PathOf("silk_ppt.pfi"), "not a side file")
        Dim silk As ImageFileInfo = Nothing
        Assert.Equal(ErrorCode.Success, ImageFileInfo.Read(PathOf("silk.ppt"), silk))
        Assert.Equal(640.0, silk.TextureProp.Width)
    End Sub

    <Fact>
    Public Sub ObjectCacheSurvivesAnotherSceneBeingRead()
        Using room = ReadRoom()
            Assert.Equal(3, room.Objects.Count)
            File.WriteAllText(PathOf("small.pfi"), "FACE-SCENE 10 10 FFFFFF" & vbLf & "object 0 0 5 5 000000 Box" & vbLf)
            Using other As New Scene()
                Assert.Equal(ErrorCode.Success, other.Read(PathOf("small.pfi")))
                Assert.Equal(3, room.Objects.Count)
            End Using
            ' A scene whose container is gone draws nothing and says so.
            Dim gone As New Scene()
            gone.Dispose()
            Using picture As New Bitmap(10, 10), graphics = Drawing.Graphics.FromImage(picture)
                Dim hdc = graphics.GetHdc()
                Assert.Equal(ErrorCode.Success, room.Draw(hdc, 0, 0, 10, 10, DrawModeEnum.Normal, New Rect()))
                Assert.NotEqual(ErrorCode.Success, gone.Draw(hdc, 0, 0, 10, 10, DrawModeEnum.Normal, New Rect()))
                graphics.ReleaseHdc(hdc)
            End Using
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub
End Class
