''' <summary>
''' B11 palettes and B12 the colour picker on room.pfi, behind a licence the test sets itself.
''' </summary>
Public Class PaletteTests
    Inherits LicensedWindowTests

    Public Sub New()
        Dialogs.CallPrivate(Window, "LoadRawFoto", Path.Combine(Folder, "room.pfi"))
        Window.SelectedObjectId = 1
    End Sub

    ''' <summary>An ACO file: a version 1 block, then a version 2 block with the colours' names.</summary>
    Friend Shared Function Aco(ParamArray colours As (Name As String, Colour As Color)()) As Byte()
        Dim bytes As New List(Of Byte)
        Dim word = Sub(value As Integer) bytes.AddRange({CByte(value >> 8 And 255), CByte(value And 255)})
        For Each version In {1, 2}
            word(version)
            word(colours.Length)
            For Each c In colours
                word(0)
                For Each channel In {c.Colour.R, c.Colour.G, c.Colour.B}
                    word(channel * 257)
                Next
                word(0)
                If version = 2 Then
                    word(0)
                    word(c.Name.Length + 1)
                    For Each ch In c.Name & ChrW(0)
                        word(AscW(ch))
                    Next
                End If
            Next
        Next
        Return bytes.ToArray()
    End Function

    Private Function UserPalettes() As String
        Return Path.Combine(solvotec.ApplicationFolders.MyDocumentsApplication, "Palettes")
    End Function

    <Fact>
    Public Sub ShippedPaletteIsShownAndItsColourColoursTheSelectedObject()
        Assert.Equal("Basic", Window.cboPalettes.Items(0).DisplayText)
        Assert.True(Directory.Exists(UserPalettes()))
        Dim red = Window.pnlPaletteColors.ClientArea.Controls.Cast(Of Control)().First(Function(b) DirectCast(b.Tag, solvotec.PaletteColor).Name = "Red")
        Dialogs.CallPrivate(Window, "objUltraButton_Click", red, EventArgs.Empty)
        Assert.Equal(Color.FromArgb(200, 30, 30).ToArgb(), Window.Project.MappedColorInformations(1).Color.ToArgb())
        Assert.Equal("Basic", Window.Project.MappedColorInformations(1).PaletteName)
    End Sub

    <Fact>
    Public Sub DroppedAcoPaletteIsCopiedAndAddedAndTheWatcherFollowsTheFolder()
        Dim dropped = Path.Combine(Folder, "Warm.aco")
        File.WriteAllBytes(dropped, Aco(("Brick", Color.FromArgb(180, 60, 40)), ("Sand", Color.FromArgb(220, 200, 150))))
        Dim drop As New DragEventArgs(New DataObject(DataFormats.FileDrop, {dropped, Path.Combine(Folder, "room.pfi")}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
        Dialogs.CallPrivate(Window, "HandlePaletteDrop", drop)
        Dim copy = Path.Combine(UserPalettes(), "Warm.aco")
        Assert.True(File.Exists(copy))
        Assert.True(Window.Palettes.ContainsKey(copy))
        Assert.Contains(Window.cboPalettes.Items, Function(i) i.DisplayText = "Warm")
        ' A palette file that appears in the folder is added by the watcher.
        File.WriteAllBytes(Path.Combine(UserPalettes(), "Cool.aco"), Aco(("Ice", Color.LightBlue)))
        Dialogs.Eventually(Function() Window.cboPalettes.Items.Any(Function(i) i.DisplayText = "Cool"))
        Assert.Contains(Window.cboPalettes.Items, Function(i) i.DisplayText = "Cool")
        ' Saved again, a palette is the selection; one that no longer loads goes from both lists.
        File.WriteAllBytes(copy, Aco(("Brick", Color.FromArgb(180, 60, 40))))
        Assert.True(Dialogs.Eventually(Function() DirectCast(Window.cboPalettes.Value, solvotec.Palette).FileName = copy), DirectCast(Window.cboPalettes.Value, solvotec.Palette).Name)
        File.WriteAllBytes(copy, {0, 1, 0, 1, 0, 3, 0, 0, 0, 0, 0, 0, 0, 0})
        Assert.True(Dialogs.Eventually(Function() Not Window.Palettes.ContainsKey(copy)))
        Assert.DoesNotContain(Window.cboPalettes.Items, Function(i) i.DisplayText = "Warm")
    End Sub

    <Fact>
    Public Sub PickedColourFillsTheBarsAndBoxesAndColoursTheSelectedObject()
        Dim picker = DirectCast(Window.picColorPicker.Image, Bitmap)
        Dim x = CInt(240 * Window.picColorPicker.Width / picker.Width), y = CInt(50 * Window.picColorPicker.Height / picker.Height)
        Dialogs.CallPrivate(Window, "picColorPicker_MouseDown", Window.picColorPicker, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        Dim picked = Color.FromArgb(CInt(Window.numRed.Value), CInt(Window.numGreen.Value), CInt(Window.numBlue.Value))
        Assert.Equal(picked.R, Window.trbColorPickerRed.Value)
        Assert.Equal(picked.ToArgb() And &HFFFFFF, Convert.ToInt32(Window.lblHexColorValue.Text, 16))
        Assert.InRange(CDbl(Window.numHue.Value), 238.0, 242.0)
        Assert.NotEqual(0D, CDec(Window.numCIEL.Value))
        Dialogs.CallPrivate(Window, "btnColorPickerSelectedColor_Click", Window.btnColorPickerSelectedColor, EventArgs.Empty)
        Assert.Equal(picked.ToArgb(), Window.Project.MappedColorInformations(1).Color.ToArgb())
    End Sub

    <Fact>
    Public Sub MovingOneBarMovesTheOthers()
        Window.trbColorPickerRed.Value = 255
        Window.trbColorPickerGreen.Value = 0
        Window.trbColorPickerBlue.Value = 0
        Assert.Equal(255D, CDec(Window.numRed.Value))
        Assert.Equal(500, Window.trbColorPickerLuminance.Value)
        Assert.Equal(53.2D, CDec(Window.numCIEL.Value))
        Assert.Equal("FF0000", Window.lblHexColorValue.Text)
    End Sub
End Class

''' <summary>The palette file formats and the colour conversions the palettes and picker rest on.</summary>
Public Class PaletteFormatTests

    <Fact>
    Public Sub AcoVersion2NamesAndVersion1IndexNames()
        Dim file = Path.GetTempFileName()
        Try
            IO.File.WriteAllBytes(file, PaletteTests.Aco(("Brick", Color.FromArgb(180, 60, 40)), ("Sand", Color.FromArgb(220, 200, 150))))
            Dim palette = solvotec.Palette.LoadAcoPalette(file)
            Assert.Equal({"Brick", "Sand"}, palette.Colors.Values.Select(Function(c) c.Name))
            Assert.Equal(Color.FromArgb(180, 60, 40).ToArgb(), palette.Colors(0).Color.ToArgb())
            Dim v1 = PaletteTests.Aco(("Ice", Color.LightBlue)).Take(14).ToArray()
            IO.File.WriteAllBytes(file, v1)
            Assert.Equal("Palette1", solvotec.Palette.LoadAcoPalette(file).Colors(0).Name)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub XmlPaletteReadsNamesAndColours()
        Dim basic = solvotec.Palette.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Palettes", "Basic.xml"))
        Assert.Equal("Basic", basic.Name)
        Assert.Equal(9, basic.Colors.Count)
        Assert.Equal(Color.FromArgb(40, 90, 200).ToArgb(), basic.Colors.Values.First(Function(c) c.Name = "Blue").Color.ToArgb())
    End Sub

    <Fact>
    Public Sub ConversionsGiveTheStandardValuesAndTheirInverses()
        Dim azure As New solvotec.RGB(0, 128, 255)
        Dim hsl = solvotec.ColorHelper.sRGBtoHSL(azure)
        Assert.Equal({209.9, 1.0, 0.5}, {Math.Round(hsl.Hue, 1), Math.Round(hsl.Saturation, 2), Math.Round(hsl.Luminance, 2)})
        Assert.Equal(azure, solvotec.ColorHelper.HSLtosRGB(hsl))
        Dim lab = solvotec.ColorHelper.sRGBtoLab(Color.Red, solvotec.ColorHelper.WhitePointD65)
        Assert.Equal({53.24D, 80.09D, 67.2D}, {Math.Round(lab.L, 2), Math.Round(lab.a, 2), Math.Round(lab.b, 2)})
        Assert.Equal(New solvotec.RGB(255, 0, 0), solvotec.ColorHelper.LabtosRGB(lab, solvotec.ColorHelper.WhitePointD65))
        Dim hsb = solvotec.ColorHelper.sRGBtoHSB(0, 0, 255)
        Assert.Equal({240D, 1D, 1D}, {Math.Round(hsb.Hue), hsb.Saturation, hsb.Brightness})
        Assert.Equal(New solvotec.RGB(0, 0, 255), solvotec.ColorHelper.HSBtosRGB(hsb))
        Dim cmyk = solvotec.ColorHelper.sRGBtoCMYK(255, 128, 0)
        Assert.Equal({0D, 0.5D, 1D, 0D}, {cmyk.Cyan, Math.Round(cmyk.Magenta, 2), cmyk.Yellow, cmyk.Black})
        Assert.Equal(New solvotec.RGB(255, 128, 0), solvotec.ColorHelper.CMYKtosRGB(cmyk.Cyan, cmyk.Magenta, cmyk.Yellow, cmyk.Black))
    End Sub
End Class
