' Builds a one-page A4 PDF preview of the current scene, and drives the texture-properties panel
' of the main form. LoadPreviewContent has CreatePdf write the PDF to a temp file named by
' tmpfile, then loads it into PdfViewer; printing works on the viewer's document, and
' DeleteTempFile removes that same file. CreatePdf lays out, in millimetres, a title, the document
' metadata, the rendered scene, up to two rows of colour or texture swatches, a logo and an
' optional footer. The texture part fills the panel's controls from a TextureInformation while
' IsStartingUp is held True, toggles the dimension lock, and turns control values back into a
' TextureProp.
Imports Gnostice.PDFOne
Imports System.Drawing.Printing
Imports Gnostice.PDFOne.PDFPrinter
Imports Gnostice.PDFOne.Windows.PDFViewer
Imports Infragistics.Win.UltraWinEditors

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form
    Implements IFotoMakr

    ''' <summary>
    ''' Path of the most recent preview PDF. LoadPreviewContent sets it and DeleteTempFile deletes
    ''' it.
    ''' </summary>
    Private tmpfile As String

#Region "Pdf-Vorschau"
    Private Sub LoadPreviewContent(ByVal doc As DocumentInfo)
        Try
            ' Each call creates a new temp file and overwrites tmpfile, so DeleteTempFile removes
            ' only the latest one. CreatePdf reports its own errors and returns Nothing instead of
            ' throwing; then the viewer keeps what it shows.
            tmpfile = My.Computer.FileSystem.GetTempFileName()

            If CreatePdf(doc, tmpfile) Is Nothing Then Exit Sub

            ' Zoom is reset before loading and set to fit-one-page afterwards, so the new document
            ' ends up fitted whatever zoom type was active before.
            Me.PdfViewer.StdZoomType = StandardZoomType.None
            Me.PdfViewer.LoadDocument(tmpfile, "")
            Me.PdfViewer.StdZoomType = StandardZoomType.FitWithinOnePage
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "Schreiben in Meta-Daten"
    ''' <summary>
    ''' Writes the project title, after Project.Replace, centred at the top of a frame that starts
    ''' at 0,0. The frame is as wide as the page minus both margins (190 mm for A4 with 10 mm
    ''' margins) and frameHight tall; CreatePdf passes 35 mm. The topMargin argument does not enter
    ''' the layout.
    ''' </summary>
    Private Sub WriteTitle(ByVal doc As PDFDocument, MeasurementUnit As PDFMeasurementUnit, leftMargin As Decimal, rightMargin As Decimal, topMargin As Decimal, docWidth As Decimal, frameHight As Decimal)
        Dim font As New PDFFont(CType(5, StdType1Font), PDFFontStyle.Bold, 36)
        Dim bounds As New System.Drawing.RectangleF(0, 0, docWidth - leftMargin - rightMargin, frameHight)
        doc.Brush = New SolidBrush(Color.Black)
        doc.Font = font
        doc.WriteText(Project.Replace(Project.PDFTitleText), bounds, PDFAlignment.TopCenter)
    End Sub

    ''' <summary>
    ''' Copies title, author, creator, keywords and subject from the DocumentInfo into the PDF's
    ''' DocInfo, passing each through Project.Replace first.
    ''' </summary>
    Private Sub WriteMetaData(ByVal doc As PDFDocument, di As DocumentInfo)

        Dim docInfo As PDFDocInfo = doc.DocInfo
        docInfo.Title = Project.Replace(di.Title)
        docInfo.Author = Project.Replace(di.Author)
        docInfo.Creator = Project.Replace(di.Creator)
        docInfo.Keywords = Project.Replace(di.Keywords)
        docInfo.Subject = Project.Replace(di.Subject)
        docInfo = Nothing

    End Sub
#End Region

#Region "Bild Draw PageFitOption"
    ''' <summary>
    ''' Scales an image to fit inside a width × maxHeight box while keeping its aspect ratio.
    ''' CreatePdf passes the bitmap width as imageHeight and its height as imageWidth. Both are
    ''' converted with the same factor, so only their ratio matters. Example: a 1200×600 px render
    ''' at 600 and millimetres gives 50.8 × 25.4 mm. In a 190 × 140 box the scales are 190/50.8 ≈
    ''' 3.74 and 140/25.4 ≈ 5.51; the smaller one wins, giving 190 × 95 mm.
    ''' </summary>
    Private Function CalculatePageFit(MeasurementUnit As PDFMeasurementUnit, height As Decimal, width As Decimal, maxHeight As Decimal, imageHeight As Integer, imageWidth As Integer) As System.Drawing.SizeF
        Dim inches_unit As Decimal
        Select Case MeasurementUnit
            Case PDFMeasurementUnit.Centimeter
                inches_unit = 2.54D '2.54 cm = 1 inch 
            Case PDFMeasurementUnit.Inches
                inches_unit = 1
            Case PDFMeasurementUnit.Millimeter
                inches_unit = 25.4D '25.4 mm = 1 inch 
            Case Else
                Throw New System.NotImplementedException
        End Select


        Dim Image_height_inch As Decimal = imageHeight / height * inches_unit
        Dim Image_width_inch As Decimal = imageWidth / height * inches_unit

        Dim Image_borders__inch As Decimal = maxHeight / Image_width_inch
        Dim Image_height_max__inch As Decimal = width / Image_height_inch
        Dim ImageScale_unit As Decimal = Math.Min(Image_borders__inch, Image_height_max__inch)

        ' Math.Min returns one of its two arguments unchanged, so this exact comparison picks the
        ' branch whose limit was reached.
        If ImageScale_unit = Image_borders__inch Then
            Return New System.Drawing.SizeF((Image_height_inch * maxHeight / Image_width_inch), maxHeight)
        Else
            Return New System.Drawing.SizeF(width, (Image_width_inch * width / Image_height_inch))
        End If


    End Function
#End Region

#Region "Erstellen eines neuen Dokuments"
    ''' <summary>
    ''' Erstellt ein neues Dokument
    ''' </summary>
    ''' <returns>Das erstellte Dokument</returns>
    ''' <remarks></remarks>
    Private Function CreatePdf(doc As DocumentInfo, filePath As String) As PDFDocument
        '-----Aktuell selektierte ID speichern
        Dim tmpSelectedObjectId As Short = Me.SelectedObjectId
        ' SelectedObjectId and picFoto visibility are saved here. They are set to -1 and hidden
        ' while the scene is rendered, and restored in Finally whether or not the PDF was created.
        Dim tmpPicFotoVisible As Boolean = Me.picFoto.Visible

        Try
            ' Objekt belegen
            Me.SelectedObjectId = -1

            ' Makes sure some preview style is selected, defaulting to the first entry.
            If Me.cboPreviewStyle.SelectedIndex = -1 Then
                cboPreviewStyle.SelectedIndex = 0
            End If

            Me.picFoto.Visible = False

            ' Lets pending UI messages run so the cleared selection and hidden photo take effect
            ' before rendering.
            Application.DoEvents()
            '----- Dokument intialisierung
            ' Wir verwenden bei allen Dokumenten einheitlich mm
            Dim messeinheit As PDFMeasurementUnit = PDFMeasurementUnit.Millimeter
            ' Millimetres per inch for the chosen unit. It is used below to size texture
            ' thumbnails in pixels.
            Dim messFaktor As Decimal

            Select Case messeinheit
                Case PDFMeasurementUnit.Centimeter
                    messFaktor = 2.54D '2.54 cm = 1 inch 
                Case PDFMeasurementUnit.Inches
                    messFaktor = 1
                Case PDFMeasurementUnit.Millimeter
                    messFaktor = 25.4D '25.4 mm = 1 inch 
                Case Else
                    Throw New System.NotImplementedException
            End Select

            Dim result As PDFDocument = New PDFDocument(My.Resources.PDFLicense)

            result.MeasurementUnit = messeinheit
            result.Brush = New SolidBrush(System.Drawing.Color.Black)

            ' gnsdoc and result are the same object. It is returned to the caller after being
            ' saved.
            Dim gnsdoc As PDFDocument = result

            WriteMetaData(gnsdoc, doc)

            ' A4 with 10 mm margins on every side. The many "- 10 - 10" terms below subtract these
            ' margins from the page size (210 × 297 mm for A4).
            Dim Page As New PDFPage(System.Drawing.Printing.PaperKind.A4, 10, 10, 10, 10, messeinheit)
            Dim sizeHeight As Decimal = Page.GetHeight(messeinheit)
            Dim sizeWidth As Decimal = Page.GetWidth(messeinheit)

            '-----Standardpage einfügen
            Call gnsdoc.AddPage(Page, True)

            WriteTitle(gnsdoc, messeinheit, 10, 10, messFaktor, sizeWidth, 35)


            '-----Bilddarstellung
            Dim maxHeight As Decimal = sizeWidth - 10 - 10

            Dim imageHeight As Decimal
            ' The rendered scene bitmap is disposed as soon as it has been drawn. It is fitted
            ' into 190 × 140 mm, centred horizontally, and placed at y = 40, just below the 35 mm
            ' title frame.
            Using RenderImage As Bitmap = Project.GetRenderedSceneAsBitmap(Me.Smooth, New LanraRa.Rect, New LanraRa.Rect)
                Dim imageWidth As Decimal = maxHeight
                imageHeight = 140
                Dim offsetX As Decimal = 0
                Dim offsetY As Decimal = 0
                Dim imageSize As System.Drawing.SizeF = CalculatePageFit(messeinheit, 600, imageWidth, imageHeight, RenderImage.Width, RenderImage.Height)
                imageWidth = CDec(imageSize.Width)
                imageHeight = CDec(imageSize.Height)
                offsetX = (maxHeight - imageWidth) / 2
                offsetY = 0
                Dim imageRect As New System.Drawing.RectangleF(0 + offsetX, 40 + offsetY, imageWidth, imageHeight)
                gnsdoc.DrawImage(RenderImage, imageRect, messeinheit)
            End Using

            '-----Preview 
            Dim PreviewImagesCount As Integer = CInt(Math.Truncate((maxHeight + 2) / 32))
            ' Places the 33.34667 mm wide logo centred on the content width: 95 − 16.6733 ≈ 78.33.
            Dim rightMargin As Decimal = ((sizeWidth - 10 - 10) / 2) - 16.673333333333333333333333334D
            ' Top of the logo: 297 − 10 − 10 − 15 − 5 = 257 mm on A4.
            Dim bottomMargin As Decimal = sizeHeight - 10 - 10 - 15 - 5
            ' maxHeight - ( imageheigth * imagecount )  / imagecount-1  // Abstand zwischen den Bildern
            Dim gap As Decimal = ((maxHeight) - (30 * PreviewImagesCount)) / ((PreviewImagesCount) - 1)

            Dim textMargin As Decimal = 0
            Dim stringMargin As Decimal = (bottomMargin + 10 - 40 - imageHeight - 3 - 66) / 2
            ' Height of the label under each swatch. Each row of swatches advances 33 + 7 = 40 mm
            ' in y.
            stringMargin = 7

#Region "Preview"
            ' The first pass only counts distinct colours and textures. The total is needed to
            ' centre the last, possibly partial, row. When an object has both, the colour's ID is
            ' the key.
            Dim PreviewList As New List(Of String)
            For Each item As LanraRa.Object In Project.Scene.Objects.Values
                Dim objectId As Short = item.ObjectID

                Dim isTextureInformation As Boolean = Project.MappedTextureInformations.ContainsKey(objectId)
                Dim isColorInformation As Boolean = Project.MappedColorInformations.ContainsKey(objectId)

                Dim targetId As Guid = _
                    (If(isColorInformation, Project.MappedColorInformations(objectId).UniqueID, _
                        (If(isTextureInformation, Project.MappedTextureInformations(objectId).UniqueID, Guid.Empty))))

                If (isColorInformation Or isTextureInformation) AndAlso Not PreviewList.Contains(targetId.ToString) Then
                    PreviewList.Add(targetId.ToString)
                End If
            Next

            Dim PreviewTotalCount As Integer = PreviewList.Count
            ' The list is emptied so the second pass can reuse it to skip duplicates while
            ' drawing.
            PreviewList.Clear()

            Dim PreviewCount As Integer = 0

            For Each item As LanraRa.Object In Project.Scene.Objects.Values

                Dim objectId As Short = item.ObjectID

                Dim isTextureInformation As Boolean = Project.MappedTextureInformations.ContainsKey(objectId)
                Dim isColorInformation As Boolean = Project.MappedColorInformations.ContainsKey(objectId)


                Dim targetId As Guid = (If(isColorInformation, Project.MappedColorInformations(objectId).UniqueID, (If(isTextureInformation, Project.MappedTextureInformations(objectId).UniqueID, Guid.Empty))))

                If (isColorInformation Or isTextureInformation) AndAlso Not PreviewList.Contains(targetId.ToString) Then
                    PreviewList.Add(targetId.ToString)
                    PreviewCount = PreviewCount + 1

                    ' columnIndex is actually the row number. With 6 per row, swatches 1–6 fall in
                    ' row 0 and 7–12 in row 1.
                    Dim columnIndex As Integer = (PreviewCount - 1) \ PreviewImagesCount
                    Dim imageCount As Integer = Math.Min(PreviewImagesCount, PreviewTotalCount - (columnIndex * PreviewImagesCount))
                    ' Each row starts at x = 0 and is shifted by half the free slots. Example: 8
                    ' swatches in total, swatch 7 is in row 1 with imageCount 2. x = 6·32 − 192 +
                    ' 4·32/2 = 64, so the pair spans 64–126 mm, centred on 95.
                    Dim x As Single = (((PreviewCount - 1) * (30 + gap)) - (columnIndex * (maxHeight + gap))) + (((PreviewImagesCount - imageCount) * (30 + gap)) / 2)
                    ' The baseline sits 13 mm below the scene picture. Swatches are drawn 10 mm
                    ' higher, so the first row's top is 3 mm under the picture.
                    Dim y As Single = ((columnIndex * (33 + stringMargin)) + 40 + imageHeight + 10 + 3)
                    Dim text As String = String.Empty

                    ' The drawing prefers the texture when an object has both kinds, even though
                    ' the dedupe key above prefers the colour.
                    If isTextureInformation Then

                        Using targetPictureBox As New UltraPictureBox
                            ' The thumbnail is rendered at 30 mm at 600 dpi: 30 / 25.4 × 600 ≈ 709
                            ' px square.
                            targetPictureBox.Width = CInt((30 / messFaktor) * 600)
                            targetPictureBox.Height = CInt((30 / messFaktor) * 600)
                            targetPictureBox.ImageTransparentColor = Color.White

                            Dim texture As TextureInformation = Project.MappedTextureInformations(item.ObjectID)

                            Project.DrawTextureThumb(targetPictureBox, texture)

                            If targetPictureBox.Image IsNot Nothing Then gnsdoc.DrawImage(CType(targetPictureBox.Image, Bitmap), New System.Drawing.RectangleF() With {.X = x + textMargin, .Y = y - 10, .Width = 30, .Height = 30})
                            text = GetTextureText(Project, texture)
                        End Using

                    Else

                        Dim colorInfo As ColorInformation = Project.MappedColorInformations(item.ObjectID)

                        Dim penColor As Color = colorInfo.Color
                        ' The brush is set to the colour so the rectangle is filled with it. The
                        ' brush is reset to black afterwards for the label text.
                        gnsdoc.Brush = New SolidBrush(penColor)
                        gnsdoc.DrawRectangle(New Pen(penColor), x + textMargin, y - 10, 30, 30, True, True)
                        text = GetColorText(colorInfo)

                    End If

                    gnsdoc.Brush = New SolidBrush(Color.Black)
                    gnsdoc.Font = New PDFFont(StdType1Font.Helvetica, PDFFontStyle.Bold, 6)
                    ' The label goes 1 mm below the 30 mm swatch, in a 30 × 7 mm box.
                    gnsdoc.WriteText(text, New System.Drawing.RectangleF(x, y + 30 + 1 - 10, 30, stringMargin), PDFAlignment.TopCenter)

                    ' The loop ends after the second full row of swatches.
                    If PreviewCount >= (PreviewImagesCount * 2) Then
                        Exit For
                    End If
                End If
            Next
#End Region

            '-----PoweredBy einfügen
            Using logo As Image = CI.CI.GetPrintPoweredByLogo
                ' The logo is drawn at 78.33, 257 with a fixed 33.34667 × 9.466666 mm size.
                Dim rightMarginRect As New System.Drawing.RectangleF(rightMargin, bottomMargin, 33.34667, 9.466666)
                gnsdoc.DrawImage(New Bitmap(logo), rightMarginRect, messeinheit)
            End Using

            '-----PDFFooter einzeichnen
            If Not String.IsNullOrEmpty(Project.PDFFooterText) Then
                gnsdoc.Brush = New SolidBrush(System.Drawing.Color.Black)
                gnsdoc.Font = New PDFFont(StdType1Font.Helvetica, PDFFontStyle.Bold, 11)
                ' The footer band starts at 297 − 35 + 5 = 267 mm and is 15 mm high, across the
                ' content width.
                gnsdoc.WriteText(Project.Replace(Project.PDFFooterText), New System.Drawing.RectangleF() With {.X = 0, .Y = sizeHeight - 10 - 10 - 15 + 5, .Width = sizeWidth - 10 - 10, .Height = 15}, PDFAlignment.TopCenter)
            End If

            ' The document is saved to the caller's path before returning. Any failure up to here
            ' is shown in a message box, and Nothing is returned.
            gnsdoc.Save(filePath)

            Return result
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            Me.SelectedObjectId = tmpSelectedObjectId
            Me.picFoto.Visible = tmpPicFotoVisible
        End Try
    End Function

    Private Sub DeleteTempFile()
        ' Errors are ignored, so a missing file or one still held open does not interrupt the
        ' caller.
        On Error Resume Next
        My.Computer.FileSystem.DeleteFile(Me.tmpfile)
    End Sub
#End Region

#Region "Drucken, Speichern & Exportieren von Vorschaudokumenten"
    Private Sub btnPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintPreview.Click
        ' Prints whatever document the viewer currently holds. The printer object is closed and
        ' disposed whether or not the dialog was confirmed.
        Using gnsPrinter As New Gnostice.PDFOne.PDFPrinter.PDFPrinter
            gnsPrinter.LoadDocument(Me.PdfViewer.Document)

            If prntDlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                gnsPrinter.AutoCenter = True
                gnsPrinter.AutoRotate = True
                ' Pages are scaled to fit, centred and rotated as needed, with zero margins, on
                ' the printer picked in the dialog.
                gnsPrinter.PageScaleType = PrintScaleType.Fit
                gnsPrinter.PrintOptions.PrintRange = PrintRange.Selection
                gnsPrinter.PrintOptions.PrinterName = prntDlg.PrinterSettings.PrinterName
                gnsPrinter.PrintOptions.DefaultPageSettings.Margins.Bottom = 0
                gnsPrinter.PrintOptions.DefaultPageSettings.Margins.Left = 0
                gnsPrinter.PrintOptions.DefaultPageSettings.Margins.Right = 0
                gnsPrinter.PrintOptions.DefaultPageSettings.Margins.Top = 0
                gnsPrinter.Print()
            End If
            gnsPrinter.CloseDocument()
        End Using
    End Sub

    Private Sub btnSavePreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavePreview.Click
        ' Saving is delegated to SaveFoto with the JPEG-plus-PDF option.
        SaveFoto(FotomakrProject.SaveOptions.JPEGAndPDFType1)
    End Sub
#End Region
#End Region

#Region "Textureigenschaften"
    ''' <summary>
    ''' Aktuelle Textur-Information
    ''' </summary>
    Private Property SelectedTextureInformation As TextureInformation

    ''' <summary>
    ''' Private flag for whether the texture settings have been changed.
    ''' </summary>
    Private Property IsTextureModified As Boolean

    Public Property TextureDimensionLocked As Boolean Implements IFotoMakr.TextureDimensionLocked
        Get
            ' Reads as locked when no texture is selected. A lock-icon click with nothing selected
            ' therefore computes "unlock" and only swaps the icon.
            Return SelectedTextureInformation Is Nothing OrElse SelectedTextureInformation.TextureDimensionLocked
        End Get
        Set(value As Boolean)

            ' The icon is updated on every set, but the value is stored only when a texture is
            ' selected.
            Me.picSchloss.Image = If(value = True, My.Resources.SchlossZuNormal, My.Resources.SchlossAufNormal)
            Me.picSchloss.Refresh()

            If SelectedTextureInformation IsNot Nothing Then
                SelectedTextureInformation.TextureDimensionLocked = value
            End If
        End Set
    End Property


    Private Sub ZeigeSchloss(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picSchloss.Click

        ' The new lock state is the inverse of the current one. It is applied before the work
        ' below, so it stays changed even if that work throws.
        Dim lockStatus As Boolean = Not TextureDimensionLocked


        Try
            Me.Cursor = Cursors.WaitCursor

            TextureDimensionLocked = lockStatus
            If lockStatus = True Then

                ' Locking resets width and height to the image's physical size: pixels ÷ dpi ×
                ' 25.4 mm. Example: 1200 px at 300 dpi gives 4 in, which is 101.6 mm and becomes
                ' 102.
                Dim imageInfo As LanraRa.ImageInfo = LanraRa.ImageInfo.Read(SelectedTextureInformation.FileName)

                'Inch -> MM
                Dim dx As Integer = CInt(imageInfo.Width / imageInfo.DpiX * 25.4)
                Me.numTexturePropertiesWidth.Value = dx
                Me.trbTexturePropertiesWidth.Value = dx
                'Inch -> MM
                Dim dy As Integer = CInt(imageInfo.Height / imageInfo.DpiY * 25.4)
                Me.numTexturePropertiesHeight.Value = dy
                Me.trbTexturePropertiesHeight.Value = dy
                SaveTexturePropertiesToFile(TexturePropertiesFileName)
            Else
                ' Unlocking stores the mapping for the selected object, but only when a texture is
                ' selected and its file exists.
                If IsTextureInformationSufficient Then
                    Project.StoreMappedTextureInformation(Me.SelectedObjectId, SelectedTextureInformation)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private ReadOnly Property IsTextureInformationSufficient As Boolean
        Get
            ' True only when a texture is selected and its file is present on disk.
            Return Not (SelectedTextureInformation Is Nothing OrElse Not My.Computer.FileSystem.FileExists(SelectedTextureInformation.FileName))
        End Get
    End Property

    Private Sub EinkommendeMessageVerarbeiten(ByVal theMessage As FotoMakrMessage, HotInfo As Object)
        ' Every message falls into Case Else and is ignored.
        Select Case theMessage
            Case Else
                '--- nicht relevante Messages überspringen 
        End Select
        Return
    End Sub


    Private Function TextureFromPalette(textureId As String) As Boolean
        If Project Is Nothing Then
            Return False
        End If
        ' True if a texture with this ID string exists and is among the mapped textures. It is
        ' False when there is no project or no match, because FirstOrDefault of a Boolean gives
        ' False. If several textures share the ID, the first one decides.
        Return (From currentTextureInformation In Project.TextureInformations.Values Where currentTextureInformation.UniqueID.ToString = textureId Let isMapped = Project.MappedTextureInformations.Values.Contains(currentTextureInformation) Select isMapped).FirstOrDefault()
    End Function

    Private Sub SetPreviewPicture()
        Dim FileName As String = TexturePropertiesFileName
        ' Clears the thumbnail when there is no properties file name or the file does not exist.
        ' Otherwise it draws the selected texture's thumbnail.
        If String.IsNullOrEmpty(FileName) OrElse Not My.Computer.FileSystem.FileExists(FileName) Then
            ' Vorheriges Bild entfernen
            Me.picTexturePropertiesTexture.Image = Nothing
            Exit Sub
        End If

        Project.DrawTextureThumb(Me.picTexturePropertiesTexture, SelectedTextureInformation)
    End Sub

    Private Shared Function GetRepeatMode(ByVal textureProp As LanraRa.TextureProp) As RepeatMode
        If textureProp.Repeat Then
            ' Repeat with a positive DropY means a vertical offset; any other repeat means a
            ' horizontal one. Example: Repeat = True with DropY = 0.5 gives RepeatOffsetY.
            Return If(textureProp.DropY > 0, RepeatMode.RepeatOffsetY, RepeatMode.RepeatOffsetX)
        End If
        Return RepeatMode.NoRepeat
    End Function

    Private Sub LoadTexture(ByVal info As TextureInformation)
        ' IsStartingUp is saved here and restored in Finally, because the steps below change it
        ' indirectly.
        Dim dimensionLockStatus As Boolean = Me.IsStartingUp
        Try

            ' Default used when info is Nothing or its file is missing: placing point 0,0, other
            ' values at their defaults.
            Dim textureProperty As New LanraRa.TextureProp With {.PlacingPointX = 0, .PlacingPointY = 0}

            If info IsNot Nothing AndAlso My.Computer.FileSystem.FileExists(info.FileName) Then

                ' Non-PFT files carry their TextureProp inside the image file's metadata. PFT
                ' files are read directly as a TextureProp.
                If info.IsPFT = False Then
                    Dim imageFileInfo As LanraRa.ImageFileInfo = LanraRa.ImageFileInfo.Read(info.FileName)
                    textureProperty = imageFileInfo.TextureProp
                Else
                    textureProperty = LanraRa.TextureProp.Read(info.FileName)
                End If

            End If

            ' This must be set before the controls are filled. The TextureDimensionLocked setter
            ' called from SetControlsBasedOnTextureProperty writes into
            ' SelectedTextureInformation, so it has to point to the new texture.
            Me.SelectedTextureInformation = info

            ' No texture, or a texture marked locked, shows the lock as closed.
            Dim dimensionLocked As Boolean = info Is Nothing OrElse info.TextureDimensionLocked

            SetControlsBasedOnTextureProperty(textureProperty, dimensionLocked)

            Me.TexturePropertiesFileName = If(info Is Nothing, String.Empty, info.FileName)

            Me.RefreshTextureControls()

            Call Me.SetPreviewPicture()
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            IsStartingUp = dimensionLockStatus
        End Try
    End Sub

    Private Sub SetControlsBasedOnTextureProperty(ByVal texture As LanraRa.TextureProp, ByVal dimensionLocked As Boolean)

        Dim isLoading As Boolean = Me.IsStartingUp

        Try
            ' IsStartingUp is held True while every control is filled, and restored to its
            ' previous value in Finally.
            IsStartingUp = True

            Dim intWidth As Integer = CInt(texture.Width)
            Dim intHeight As Integer = CInt(texture.Height)

            ' Each value is dropped to its minimum before MaxValue changes, so the current value
            ' can never lie above the new maximum.
            Me.numTexturePropertiesWidth.Value = Me.numTexturePropertiesWidth.MinValue
            ' The range stays 3333 unless the texture is wider. Then it becomes twice the width,
            ' capped at 9999. Example: 4000 gives 8000, and 6000 gives 9999.
            Me.numTexturePropertiesWidth.MaxValue = If(intWidth > 3333, Math.Min(intWidth * 2, 9999), 3333)
            Me.trbTexturePropertiesWidth.Value = Me.trbTexturePropertiesWidth.MinValue
            Me.trbTexturePropertiesWidth.MaxValue = If(intWidth > 3333, Math.Min(intWidth * 2, 9999), 3333)

            Me.numTexturePropertiesHeight.Value = Me.numTexturePropertiesHeight.MinValue
            Me.numTexturePropertiesHeight.MaxValue = If(intHeight > 3333, Math.Min(intHeight * 2, 9999), 3333)
            Me.trbTexturePropertiesHeight.Value = Me.trbTexturePropertiesHeight.MinValue
            Me.trbTexturePropertiesHeight.MaxValue = If(intHeight > 3333, Math.Min(intHeight * 2, 9999), 3333)

            TexturePropertiesTransformation = texture.Transformation

            TexturePropertiesRepeatMode = GetRepeatMode(texture)

            ' The fractional texture values are shown as whole percentages: 0.25 becomes 25. The
            ' repeat offset comes from DropX when it is positive, otherwise from DropY.
            Me.TexturePropertiesRepeatOffset = If(texture.DropX > 0, CInt(texture.DropX * 100), CInt(texture.DropY * 100))
            TexturePropertiesGloss = CInt(texture.Gloss * 100)
            TexturePropertiesContrast = CInt(texture.Contrast * 100)
            TexturePropertiesPlacingPointX = CInt(texture.PlacingPointX * 100)
            TexturePropertiesPlacingPointY = CInt(texture.PlacingPointY * 100)

            ' The lock is released so width and height are both assigned as read. It is then set
            ' to the texture's own state, which the setter also writes back to
            ' SelectedTextureInformation.
            Me.TextureDimensionLocked = False
            TexturePropertiesWidth = intWidth
            TexturePropertiesHeight = intHeight
            Me.TextureDimensionLocked = dimensionLocked

        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            IsStartingUp = isLoading
        End Try
    End Sub

    Private Function GetTextureProps() As LanraRa.TextureProp
        ' This is the inverse of SetControlsBasedOnTextureProperty. Percentages are divided by 100
        ' (25 becomes 0.25), and Repeat is True for any mode other than NoRepeat. Each of DropX
        ' and DropY comes from its own control.
        Return New LanraRa.TextureProp With {.Contrast = Me.TexturePropertiesContrast / 100, .DropX = Me.TexturePropertiesRepeatOffsetX / 100, .DropY = Me.TexturePropertiesRepeatOffsety / 100, .Gloss = Me.TexturePropertiesGloss / 100, .Height = Me.TexturePropertiesHeight, .PlacingPointX = Me.TexturePropertiesPlacingPointX / 100, .PlacingPointY = Me.TexturePropertiesPlacingPointY / 100, .Repeat = Not (Me.TexturePropertiesRepeatMode = RepeatMode.NoRepeat), .Transformation = Me.TexturePropertiesTransformation, .Width = Me.TexturePropertiesWidth}
    End Function

#End Region

End Class
