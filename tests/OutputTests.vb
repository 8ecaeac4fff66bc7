Imports UglyToad.PdfPig

''' <summary>
''' B17 and B18: the preview PDF, printing and saving it, and saving the scene as JPEG; on
''' room.pfi with a colour and a texture mapped, behind a licence the test sets itself.
''' </summary>
Public Class OutputTests
    Inherits LicensedWindowTests

    Public Sub New()
        Dialogs.CallPrivate(Window, "LoadRawFoto", Path.Combine(Folder, "room.pfi"))
        With Window.Project
            .MapColor(Window.picFoto, New solvotec.ColorInformation(Guid.NewGuid()) With {.Color = Color.Red, .FromPalette = True, .PaletteName = "Basic", .ColorName = "Red"}, 1, 1, False, New LanraRa.Rect)
            .MapTexture(Window.picFoto, solvotec.FotomakrProject.GetTextureInformation(Path.Combine(Folder, "silk.ppt")), 2, 1, False, New LanraRa.Rect)
            ' A texture whose file is gone by the time the PDF is built.
            File.Copy(Path.Combine(Folder, "silk.ppt"), Path.Combine(Folder, "gone.ppt"))
            .MapTexture(Window.picFoto, solvotec.FotomakrProject.GetTextureInformation(Path.Combine(Folder, "gone.ppt")), 0, 1, False, New LanraRa.Rect)
            File.Delete(Path.Combine(Folder, "gone.ppt"))
            .Title = "Living room"
            .PDFTitleText = "%ProjektTitel%"
            .PDFFooterText = "%ProductName%"
        End With
        ' The buttons follow the program's state when the window is idle.
        System.Windows.Forms.Application.RaiseIdle(EventArgs.Empty)
    End Sub

    ''' <summary>Types the name into the program's save dialog, picks the filter and saves.</summary>
    Private Sub SaveAs(fileName As String, filterIndex As Integer)
        Dialogs.WhenShown(Of Form)(Sub(dialog)
                                       Dim boxes = Dialogs.Descendants(dialog).OfType(Of ComboBox)()
                                       boxes.First(Function(b) b.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                                       boxes.First(Function(b) b.DropDownStyle = ComboBoxStyle.DropDownList).SelectedIndex = filterIndex - 1
                                       DirectCast(dialog.AcceptButton, Button).PerformClick()
                                   End Sub)
        Dialogs.CallPrivate(Window, "btnSave_Click", Window.btnSave, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub PreviewShowsThePdfOfTheProjectAndEscapeClosesIt()
        Dialogs.CallPrivate(Window, "btnPreview_Click", Window.btnPreview, EventArgs.Empty)
        System.Windows.Forms.Application.RaiseIdle(EventArgs.Empty)
        Assert.EndsWith("1 page(s)", Window.PdfViewer.Text)
        Using pdf = PdfDocument.Open(CStr(GetType(solvotec.MainWindow).GetField("tmpfile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Window)))
            Dim page = pdf.GetPage(1)
            ' The title and footer with their placeholders filled, and a label for each swatch.
            For Each label In {"Living room", "Basic / Red", "silk", "gone", "solvotec"}
                Assert.Contains(label.Replace(" ", ""), page.Text.Replace(" ", ""))
            Next
            ' The rendered photo, the swatch of the texture that is there and the logo.
            Assert.Equal(3, page.GetImages().Count())
        End Using
        Assert.False(Window.picFoto.Visible)
        Dialogs.CallPrivate(Window, "MainWindow_KeyDown", Window, New KeyEventArgs(Keys.Escape))
        System.Windows.Forms.Application.RaiseIdle(EventArgs.Empty)
        Assert.True(Window.picFoto.Visible)
        Assert.Null(Window.PdfViewer.Document)
    End Sub

    <Fact>
    Public Sub SaveWritesTheSceneAsJpegAndThePreviewAlsoAsPdf()
        SaveAs(Path.Combine(Folder, "scene.png"), 1)
        Using jpeg = Image.FromFile(Path.Combine(Folder, "scene.jpg"))
            Assert.Equal(New Size(200, 100), jpeg.Size)
        End Using
        Assert.False(File.Exists(Path.Combine(Folder, "scene.pdf")))
        Dialogs.CallPrivate(Window, "btnPreview_Click", Window.btnPreview, EventArgs.Empty)
        System.Windows.Forms.Application.RaiseIdle(EventArgs.Empty)
        ' Saving lets one save through each 312 ms.
        Threading.Thread.Sleep(312)
        SaveAs(Path.Combine(Folder, "preview"), 3)
        Using pdf = PdfDocument.Open(Path.Combine(Folder, "preview.pdf"))
            Assert.Equal(1, pdf.NumberOfPages)
        End Using
        Assert.False(File.Exists(Path.Combine(Folder, "preview.jpg")))
    End Sub

    <Fact>
    Public Sub PageFitKeepsTheRendersAspectInsideTheBox()
        Dim fit = Function(pixelWidth As Integer, pixelHeight As Integer) CType(Dialogs.CallPrivate(Window, "CalculatePageFit", Gnostice.PDFOne.PDFMeasurementUnit.Millimeter, 600D, 190D, 140D, pixelWidth, pixelHeight), SizeF)
        Assert.Equal(New SizeF(190, 95), fit(1200, 600))
        Assert.Equal(New SizeF(70, 140), fit(600, 1200))
    End Sub

    <Fact>
    Public Sub ReplaceFillsWholePlaceholdersOnly()
        Assert.Equal("Living room", Window.Project.Replace("%projekttitel%"))
        Assert.Equal("solvotec", Window.Project.Replace("%ProductName%"))
        Assert.Equal("Made by %ProductName%", Window.Project.Replace("Made by %ProductName%"))
        Assert.Equal("", Window.Project.Replace(Nothing))
    End Sub
End Class
