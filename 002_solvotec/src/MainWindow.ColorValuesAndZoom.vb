' Handles the main window's color-picker number boxes, its color drag and drop onto photo objects,
' mouse interaction with the photo, and a zoom track bar. Each picker handler combines the one
' edited channel with the other two channels read from track bars, then hands the result to
' RGBChanged, HSLChanged or CIELabChanged. Zoom uses two dictionaries keyed by track-bar position,
' which InitializeZoomLevels must fill before ZoomLevel or ZoomFactorValue is read. Redraws are
' requested with SendMessage(RedrawFoto), and _ReceiveMessage answers that message by calling
' RenderFoto. Handlers return early while _ColorPickerUpdating or isUpdateLocked is set, so
' programmatic changes do not trigger a redraw of their own.
#Region " Imports "

Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinDock
Imports LanraRa
Imports System.Reflection
Imports System.Management
Imports solvotec.OceanImageBank

#End Region

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form
    Implements ISolvoTec

#Region " Form "


#Region " Color management "

    ''' <summary>
    ''' Starts a copy drag only while the left button is held. The payload is a ColorInformation
    ''' that carries the color itself and also its R, G and B values as RGB system values, marked as
    ''' not coming from the palette, so picFoto_DragDrop can take it through TryGetColorInformation.
    ''' </summary>
    Private Sub btnColorPickerSelectedColor_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles btnColorPickerSelectedColor.MouseMove

        If (e.Button = System.Windows.Forms.MouseButtons.Left) Then

            Dim data As New ColorInformation(ColorPickerColorIdFromColor(_SelectedColor))
            data.Color = _SelectedColor
            data.FromPalette = False
            data.ColorSystem = ColorInformation.ColorSystemEnum.RGB
            data.ColorSystemValue1 = _SelectedColor.R
            data.ColorSystemValue2 = _SelectedColor.G
            data.ColorSystemValue3 = _SelectedColor.B

            btnColorPickerSelectedColor.DoDragDrop(data, Windows.Forms.DragDropEffects.Copy)
        End If
    End Sub

#Region " Colorpicker "

#Region " RGB "

    ''' <summary>
    ''' Each Click and GotFocus handler in the picker selects the whole text, so that typing
    ''' replaces the current number instead of being inserted into it.
    ''' </summary>
    Private Sub numRed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles numRed.Click
        numRed.SelectAll()
    End Sub

    Private Sub numRed_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles numRed.GotFocus
        numRed.SelectAll()
    End Sub

    Private Sub numRed_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numRed.ValueChanged
        ' While _ColorPickerUpdating is set, changes are ignored, so that only changes made with
        ' the flag cleared reach RGBChanged; the same guard opens every ValueChanged handler in
        ' the picker.
        If _ColorPickerUpdating Then Return

        ' Only red comes from the edited box; green and blue are read from their track bars, which
        ' hold plain 0-based channel values with no scaling.
        Dim rgbValue As New RGB With {.Red = CInt(numRed.Value), _
                                      .Green = trbColorPickerGreen.Value, _
                                      .Blue = trbColorPickerBlue.Value}

        Me.RGBChanged(rgbValue)
    End Sub

    Private Sub numGreen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles numGreen.Click
        numGreen.SelectAll()
    End Sub

    Private Sub numGreen_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles numGreen.GotFocus
        numGreen.SelectAll()
    End Sub

    Private Sub numGreen_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numGreen.ValueChanged
        If _ColorPickerUpdating Then Return

        Dim rgbValue As New RGB With {.Red = trbColorPickerRed.Value, _
                                      .Green = CInt(numGreen.Value), _
                                      .Blue = trbColorPickerBlue.Value}
        Me.RGBChanged(rgbValue)
    End Sub

    Private Sub numBlue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles numBlue.Click
        numBlue.SelectAll()
    End Sub

    Private Sub numBlue_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles numBlue.GotFocus
        numBlue.SelectAll()
    End Sub

    Private Sub numBlue_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numBlue.ValueChanged
        If _ColorPickerUpdating Then Return

        Dim rgbValue As New RGB With {.Red = trbColorPickerRed.Value, _
                                      .Green = trbColorPickerGreen.Value, _
                                      .Blue = CInt(numBlue.Value)}
        Me.RGBChanged(rgbValue)
    End Sub

#End Region

#Region " HSL "

    Private Sub numHue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles numHue.Click
        numHue.SelectAll()
    End Sub

    Private Sub numHue_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles numHue.GotFocus
        numHue.SelectAll()
    End Sub

    Private Sub numHue_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numHue.ValueChanged
        If _ColorPickerUpdating Then Return

        ' Hue comes from the box in degrees, while the saturation and luminance track bars store
        ' thousandths; a saturation bar at 450 gives 0.45.
        Dim hslValue As New HSL With {.Hue = CDec(numHue.Value),
                                      .Saturation = trbColorPickerSaturation.Value / 1000D,
                                      .Luminance = CDec(trbColorPickerLuminance.Value / 1000D)}
        Me.HSLChanged(hslValue)
    End Sub

    Private Sub numSaturation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles numSaturation.Click
        numSaturation.SelectAll()
    End Sub

    Private Sub numSaturation_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles numSaturation.GotFocus
        numSaturation.SelectAll()
    End Sub

    Private Sub numSaturation_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numSaturation.ValueChanged
        If _ColorPickerUpdating Then Return

        ' The hue track bar stores tenths of a degree and the saturation box shows percent, so a
        ' bar at 1234 gives hue 123.4 and a box value of 45 gives 0.45.
        Dim hslValue As New HSL With {.Hue = CDec(trbColorPickerHue.Value / 10D),
                                      .Saturation = CDec(numSaturation.Value) / 100D,
                                      .Luminance = CDec(trbColorPickerLuminance.Value / 1000D)}
        Me.HSLChanged(hslValue)
    End Sub

    Private Sub numLuminance_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles numLuminance.Click
        numLuminance.SelectAll()
    End Sub

    Private Sub numLuminance_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles numLuminance.GotFocus
        numLuminance.SelectAll()
    End Sub

    Private Sub numLuminance_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numLuminance.ValueChanged
        If _ColorPickerUpdating Then Return

        ' Luminance from the box is a percent divided by 100; the other two come from the track
        ' bars, scaled by 10 and by 1000.
        Dim hslValue As New HSL With {.Hue = CDec(trbColorPickerHue.Value / 10D),
                                      .Saturation = CDec(trbColorPickerSaturation.Value / 1000D),
                                      .Luminance = CDec(numLuminance.Value) / 100D}
        Me.HSLChanged(hslValue)
    End Sub

#End Region

#Region " CIELab "

    Private Sub numCIEL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles numCIEL.Click
        numCIEL.SelectAll()
    End Sub

    Private Sub numCIEL_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles numCIEL.GotFocus
        numCIEL.SelectAll()
    End Sub

    Private Sub numCIEL_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numCIEL.ValueChanged
        If _ColorPickerUpdating Then Return

        ' The CIE track bars store tenths, while the number boxes hold the values directly; an
        ' a-bar at -125 gives a = -12.5.
        Dim lab As New CIELab With {.L = CDec(numCIEL.Value),
                                    .a = CDec(trbColorPickerCIEa.Value / 10D),
                                    .b = CDec(trbColorPickerCIEb.Value / 10D)}
        Me.CIELabChanged(lab)
    End Sub

    Private Sub numCIEa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles numCIEa.Click
        numCIEa.SelectAll()
    End Sub

    Private Sub numCIEa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles numCIEa.GotFocus
        numCIEa.SelectAll()
    End Sub

    Private Sub numCIEa_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numCIEa.ValueChanged
        If _ColorPickerUpdating Then Return

        Dim lab As New CIELab With {.L = CDec(trbColorPickerCIEL.Value / 10D),
                                    .a = CDec(numCIEa.Value),
                                    .b = CDec(trbColorPickerCIEb.Value / 10D)}
        Me.CIELabChanged(lab)
    End Sub

    Private Sub numCIEb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles numCIEb.Click
        numCIEb.SelectAll()
    End Sub

    Private Sub numCIEb_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles numCIEb.GotFocus
        numCIEb.SelectAll()
    End Sub

    Private Sub numCIEb_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numCIEb.ValueChanged
        If _ColorPickerUpdating Then Return

        Dim lab As New CIELab With {.L = CDec(trbColorPickerCIEL.Value / 10D),
                                    .a = CDec(trbColorPickerCIEa.Value / 10D),
                                    .b = CDec(numCIEb.Value)}
        Me.CIELabChanged(lab)
    End Sub

#End Region

#End Region

#End Region

#End Region

#Region " Messages "

    ''' <summary>
    ''' Both message kinds re-render the same way, using the current zoom factor and smoothing.
    ''' aData must be a FotomakrProject or Nothing, because CType fails on other types; Nothing
    ''' clears the picture through RenderFoto.
    ''' </summary>
    Private Sub _ReceiveMessage(ByVal aMessage As FotoMakrMessage, ByVal aData As Object)
        Select Case aMessage
            Case FotoMakrMessage.SelectedFotoChanged
                Me.RenderFoto(CType(aData, FotomakrProject), Me.ZoomFactorValue, Me.Smooth)
            Case FotoMakrMessage.RedrawFoto
                Me.RenderFoto(CType(aData, FotomakrProject), Me.ZoomFactorValue, Me.Smooth)
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' InitializeZoomLevels runs first because the ZoomLevel setter searches _ZoomLevels; a fit-all
    ''' render with smoothing follows.
    ''' </summary>
    Private Sub testToolStripMenuItem_Click()
        InitializeZoomLevels()
        Me.ZoomLevel = ZoomLevelEnum.ZoomFitAll
        Me.Smooth = True
        Me.RenderFoto(Project, ZoomFactorValue, Smooth)
    End Sub

    Private Sub RenderFoto(ByVal aProject As FotomakrProject, ByVal aZoom As Double, ByVal aSmooth As Boolean)
        ' mbIsRendering drops a call that arrives while a render is still running; such a call is
        ' not queued. The Finally clears the flag even after an error, so later renders still run.
        If mbIsRendering Then Exit Sub
        mbIsRendering = True

        Dim rctArea As New LanraRa.Rect
        Try
            If aProject IsNot Nothing Then
                aProject.DrawFoto(Me.picFoto, aZoom, aSmooth, rctArea)
            Else
                Me.picFoto.Image = Nothing
            End If
        Catch ex As Exception
            ' Errors are shown in a message box and not rethrown, so the event handler that
            ' triggered the render keeps running.
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            mbIsRendering = False
        End Try
    End Sub

#Region " Drag & Drop "

    Private Sub picFoto_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles picFoto.DragDrop
        ' Drag coordinates are screen coordinates and must be converted to picture-box client
        ' coordinates before the scene hit test.
        Dim absPoint As System.Drawing.Point = picFoto.PointToClient(New System.Drawing.Point(e.X, e.Y))
        Dim effect As System.Windows.Forms.DragDropEffects = DragDropEffects.None

        Dim ltFotoObject As LanraRa.Object = Me.Project.Scene.GetObjectFromPoint(absPoint, picFoto.Size)
        If ltFotoObject IsNot Nothing Then

            Dim formatColorInfo As Type = Nothing

            ' The formats are tried in a fixed order, palette color first, then color information,
            ' then texture; the first match wins. The Type left in formatColorInfo is then used as
            ' the format for GetData.
            If Me.TryGetPaletteColor(e.Data, formatColorInfo) Then
                Dim rctChangedArea As New LanraRa.Rect()
                ' A palette color is converted to ColorInformation, so MapColor and the color
                ' history handle one type for both sources.
                Dim clrInfo As ColorInformation = ColorInformation.ToColorInformation(CType(e.Data.GetData(formatColorInfo), PaletteColor))
                Me.Project.MapColor(Me.picFoto, clrInfo, ltFotoObject.ObjectID, ZoomFactorValue, Smooth, rctChangedArea)
                ' The history entry is keyed by the object ID that received the color, and the
                ' color buttons are refreshed afterwards.
                AddColorToHistory(ltFotoObject.ObjectID, clrInfo)

                UpdateColorButtons()
            ElseIf Me.TryGetColorInformation(e.Data, formatColorInfo) Then
                Dim rctChangedArea As New LanraRa.Rect
                Dim clrInfo As ColorInformation = CType(e.Data.GetData(formatColorInfo), ColorInformation)
                Me.Project.MapColor(Me.picFoto, clrInfo, ltFotoObject.ObjectID, ZoomFactorValue, Smooth, rctChangedArea)
                AddColorToHistory(ltFotoObject.ObjectID, clrInfo)

                UpdateColorButtons()
            ElseIf TryGetTextureInformation(e.Data, formatColorInfo) Then
                Dim rctChangedArea As New LanraRa.Rect
                Dim Texture As TextureInformation = CType(e.Data.GetData(formatColorInfo), TextureInformation)
                ' A texture goes through MapTexture and its own history list, but the same color
                ' buttons are refreshed.
                Me.Project.MapTexture(Me.picFoto, Texture, ltFotoObject.ObjectID, ZoomFactorValue, Smooth, rctChangedArea)
                AddTextureToHistory(ltFotoObject.ObjectID, Texture)

                UpdateColorButtons()
            End If

        End If
    End Sub

    Private Sub picFoto_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles picFoto.DragOver
        ' Without a photo there is nothing to drop on.
        If Me.Project Is Nothing OrElse Me.Project.Scene Is Nothing Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
        Dim absPoint As System.Drawing.Point = picFoto.PointToClient(New System.Drawing.Point(e.X, e.Y))
        Dim effect As System.Windows.Forms.DragDropEffects = DragDropEffects.None

        Dim ltFotoObject As LanraRa.Object = Me.Project.Scene.GetObjectFromPoint(absPoint, picFoto.Size)
        If ltFotoObject IsNot Nothing Then
            ' Three separate Type variables are used only as targets for the Try calls, because
            ' DragOver never reads them. OrElse skips the later checks once one format matches.
            Dim formatColorInfo, formatColorInfo2, formatColorInfo3 As Type
            ' Copy is offered only when the cursor is over an object and the data is in one of the
            ' three droppable formats; everywhere else the effect stays None.
            If TryGetPaletteColor(e.Data, formatColorInfo) OrElse TryGetColorInformation(e.Data, formatColorInfo2) OrElse TryGetTextureInformation(e.Data, formatColorInfo3) Then
                effect = DragDropEffects.Copy
            End If
        End If

        ' The status line shows the client position and the object ID under the cursor, or an
        ' empty string when there is none.
        lblStatus.Text = String.Format(My.Resources.MainWindow_picFoto_CursorPos, absPoint, If(ltFotoObject Is Nothing, String.Empty, ltFotoObject.ObjectID.ToString))
        lblStatus.Visible = True

        e.Effect = effect
    End Sub

    ''' <summary>
    ''' Flips Y to a bottom-left origin: (10, 30) in a 100x200 area becomes (10, 170). The result is
    ''' Height minus Y, not Height minus 1 minus Y.
    ''' </summary>
    Private Function GetColorsSystemCoordinate(ByVal aPoint As System.Drawing.Point, ByVal aSize As System.Drawing.Size) As System.Drawing.Point
        Dim result As New System.Drawing.Point(aPoint.X, aSize.Height - aPoint.Y)
        Return result
    End Function

#End Region

#Region " Main-Window "

    Private Sub picFoto_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picFoto.MouseClick
        If Me.Project Is Nothing OrElse Me.Project.Scene Is Nothing Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Shift with the left button samples the pixel at the click position in the displayed
            ' bitmap and uses it as the picked color. Without Shift, the click selects the object
            ' under the cursor.
            If My.Computer.Keyboard.ShiftKeyDown Then
                Me.PickColorFromPoint(CType(picFoto.Image, Bitmap).GetPixel(e.Location.X, e.Location.Y))
            Else
                Dim ltFotoObject As LanraRa.Object = Me.Project.Scene.GetObjectFromPoint(e.Location, picFoto.Size)
                ' -1 stands for no selection; the redraw that follows makes the selection change
                ' visible.
                Me.SelectedObjectId = If(ltFotoObject Is Nothing, CShort(-1), ltFotoObject.ObjectID)
                Me.SendMessage(FotoMakrMessage.RedrawFoto, Me.Project)
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            Dim ltFotoObject As LanraRa.Object = Me.Project.Scene.GetObjectFromPoint(e.Location, picFoto.Size)
            If ltFotoObject IsNot Nothing Then
                ' The right-clicked object's ID is stored in the remove button's Tag, where
                ' btnRemoveObject_Click reads it back.
                Me.btnRemoveObject.Tag = ltFotoObject.ObjectID
                popObjectRemove.Show()
            End If
        End If
    End Sub

    Private Sub picFoto_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picFoto.MouseEnter
        lblStatus.Visible = True
    End Sub

    Private Sub picFoto_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picFoto.MouseLeave
        lblStatus.Visible = False
    End Sub

    Private Sub picFoto_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picFoto.MouseMove
        If Me.Project Is Nothing OrElse Me.Project.Scene Is Nothing Then Exit Sub

        Dim ltFotoObject As LanraRa.Object = Me.Project.Scene.GetObjectFromPoint(e.Location, picFoto.Size)
        ' Without an object the text reads "No Object"; otherwise it is the object-ID resource
        ' followed by the ID, and the cursor location is added in both cases.
        lblStatus.Text = String.Format(My.Resources.MainWindow_MousePosition, If(ltFotoObject Is Nothing, "No Object", _
                                        My.Resources.MainWindow_MousePos_ObjectId + ltFotoObject.ObjectID.ToString), e.Location)
        lblStatus.Visible = True
    End Sub

    Private Sub pnlFoto_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlFoto.Resize
        ' The fit factors depend on the panel size, so a resize rebuilds the zoom table and
        ' returns the view to fit-all.
        Me.ApplyZoomLevel(Me.Project)
    End Sub

#Region " Object Remove "

    Private Sub btnRemoveObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveObject.Click
        ' A missing or non-numeric Tag gives -1, which means there is nothing to remove.
        Dim lo_Id As Short = If(IsNumeric(btnRemoveObject.Tag), CType(btnRemoveObject.Tag, Short), CType(-1, Short))
        If lo_Id <> -1 Then
            ' The object is removed, the scene is rendered again, the view is redrawn and the
            ' export list is updated; the popup closes in every case, even when nothing was
            ' removed.
            Me.Project.RemoveObject(lo_Id)
            Me.Project.Scene.Render()
            Me.SendMessage(FotoMakrMessage.RedrawFoto, Me.Project)
            Me.RemoveObjectFromExportList(lo_Id)
        End If
        popObjectRemove.Close()
    End Sub

#End Region

#Region " Zoom "

    ''' <summary>
    ''' Every ZoomLevelEnum value gets a factor: fit-all and fit-width are computed from the panel
    ''' and the photo, and every other value is read as a percent, so 150 gives 1.5. An insertion
    ''' sort orders the levels by factor, and each level's position becomes its track-bar value.
    ''' Because the test is strictly "less than", equal factors keep enum order. If the only other
    ''' levels were 50 and 100 and fit-all came to 0.8, the positions would be 0 for 50, 1 for
    ''' fit-all and 2 for 100. The fit entries can move to a new position every time the table is
    ''' rebuilt.
    ''' </summary>
    Private Sub InitializeZoomLevels()

        Try
            Dim lcoZoomLevels As New List(Of ZoomLevelEnum)
            Dim lcoZoomFactors As New List(Of Double)

            For Each lo_ZoomLevel As ZoomLevelEnum In System.Enum.GetValues(GetType(ZoomLevelEnum))
                Dim zoomFactor As Double
                Select Case CType(lo_ZoomLevel, ZoomLevelEnum)
                    Case ZoomLevelEnum.ZoomFitAll
                        zoomFactor = CalculateZoomFactorFitPicture()
                    Case ZoomLevelEnum.ZoomFitWidth
                        zoomFactor = CalculateZoomFactorFitWidth()
                    Case Else
                        zoomFactor = CInt(lo_ZoomLevel) / 100
                End Select

                Dim inserted As Boolean = False
                For i = 0 To lcoZoomFactors.Count - 1
                    If zoomFactor < lcoZoomFactors.Item(i) Then
                        lcoZoomFactors.Insert(i, zoomFactor)
                        lcoZoomLevels.Insert(i, lo_ZoomLevel)
                        inserted = True
                        Exit For
                    End If
                Next
                If Not inserted Then
                    lcoZoomFactors.Add(zoomFactor)
                    lcoZoomLevels.Add(lo_ZoomLevel)
                End If
            Next

            ' Select with an index pairs each level with its sorted position and factor. Both
            ' dictionaries are keyed by that position, and the track bar's range becomes 0 to
            ' count minus 1. On an error the dictionaries and the range keep whatever values they
            ' had before.
            Dim instructionSequence = From obj In lcoZoomLevels.[Select](Function(zoomLevel, zoomFactorIndex) New With {.ZoomLevel = zoomLevel, .ZoomFactorIndex = zoomFactorIndex, .ZoomFactor = lcoZoomFactors(zoomFactorIndex)})

            _ZoomLevels = instructionSequence.ToDictionary(Function(obj) obj.ZoomFactorIndex, Function(obj) obj.ZoomLevel)
            _ZoomFactors = instructionSequence.ToDictionary(Function(obj) obj.ZoomFactorIndex, Function(obj) obj.ZoomFactor)

            trbZoomFactor.MinValue = instructionSequence.Min(Function(obj) obj.ZoomFactorIndex)
            trbZoomFactor.MaxValue = instructionSequence.Max(Function(obj) obj.ZoomFactorIndex)

        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' A change of the selected photo re-applies the zoom, because the fit factors depend on the
    ''' photo's size.
    ''' </summary>
    Private Sub ChangedApplyZoomLevel(ByVal aMessage As FotoMakrMessage, ByVal aData As Object)
        Select Case aMessage
            Case FotoMakrMessage.SelectedFotoChanged
                Dim selectedProject As FotomakrProject = CType(aData, FotomakrProject)
                Me.ApplyZoomLevel(selectedProject)
        End Select
    End Sub

    ''' <summary>
    ''' The getter maps the track-bar position to its level. The setter moves the bar to the first
    ''' position holding that level, which raises trbZoomFactor.ValueChanged; First throws when the
    ''' table lacks the level.
    ''' </summary>
    Private Property ZoomLevel As ZoomLevelEnum
        Get
            Return _ZoomLevels.Item(trbZoomFactor.Value)
        End Get
        Set(ByVal value As ZoomLevelEnum)
            trbZoomFactor.Value = (From pair In _ZoomLevels Where pair.Value = value).First.Key
        End Set
    End Property

    Private Function CalculateZoomFactorFitPicture() As Double
        Dim width = pnlFoto.Width
        Dim height = pnlFoto.Height
        Dim pictureWidth = width
        Dim pictureHeight = height

        If Project IsNot Nothing Then
            ' The test passes for every key except -1. With -1 the photo size stays equal to the
            ' panel size, so the factor comes out as 1.0.
            If Project.SelectedFotoKey = -100 OrElse Project.SelectedFotoKey = -200 OrElse Project.SelectedFotoKey <> -1 Then
                Dim info As SceneInfo = Scene.ReadInfo(Project.Fotos(Project.SelectedFotoKey).FileName)
                pictureWidth = info.Width
                pictureHeight = info.Height
            End If
        End If

        ' The smaller ratio keeps the whole photo visible. An 800x600 panel and a 1600x900 photo
        ' give Min(0.5, 0.667) = 0.5. A photo or panel without a size (not read, not laid out)
        ' is shown at 1.0.
        If width <= 0 OrElse height <= 0 OrElse pictureWidth <= 0 OrElse pictureHeight <= 0 Then Return 1.0
        Return Math.Min(width / pictureWidth, height / pictureHeight)
    End Function

    Private Function CalculateZoomFactorFitWidth() As Double

        ' Twenty pixels are taken off the panel width before the ratio is formed. A panel 820 wide
        ' and a photo 1600 wide give 800 / 1600 = 0.5; without a photo, or with a panel 20 pixels
        ' wide or less, the result is 1.0.
        Dim width = pnlFoto.Width - 20
        Dim pictureWidth = width

        If Project IsNot Nothing Then
            If Project.SelectedFotoKey = -100 OrElse Project.SelectedFotoKey = -200 OrElse Project.SelectedFotoKey <> -1 Then
                pictureWidth = Scene.ReadInfo(Project.Fotos(Project.SelectedFotoKey).FileName).Width
            End If
        End If
        If width <= 0 OrElse pictureWidth <= 0 Then Return 1.0
        Return width / pictureWidth
    End Function

    Private ReadOnly Property ZoomFactorValue As Double
        Get
            ' Once the track bar is disposed, this returns 1.0 instead of reading the bar.
            ' Otherwise it looks up the factor for the current position, which fails if
            ' InitializeZoomLevels has not filled _ZoomFactors.
            If trbZoomFactor.IsDisposed Then
                Return 1.0
            End If
            Return _ZoomFactors(trbZoomFactor.Value)
        End Get
    End Property

    Private Sub ApplyZoomLevel(ByVal aProject As FotomakrProject)
        If aProject Is Nothing Then Exit Sub

        ' The previous lock state is saved and restored in the Finally, so a call made inside an
        ' outer lock leaves the form locked. While the lock is set, cpZoomFactor_ValueChanged
        ' returns early, so the ZoomLevel change here does not redraw and only the explicit
        ' RedrawFoto does.
        Dim locked As Boolean = Me.isUpdateLocked()
        Try
            Me.LockUpdate(True)
            Me.InitializeZoomLevels()
            Me.ZoomLevel = ZoomLevelEnum.ZoomFitAll
            Me.RedrawZoomLevelText()
            Me.SendMessage(FotoMakrMessage.RedrawFoto, aProject)
        Finally
            Me.LockUpdate(locked)
        End Try
    End Sub

    Private Sub RedrawZoomLevelText()
        Dim value As String

        ' A percent level shows its enum integer followed by the Percent resource, so 150 appears
        ' as 150 and the percent sign; the two fit levels use their own resource texts.
        Select Case ZoomLevel
            Case ZoomLevelEnum.ZoomFitAll
                value = My.Resources.MainWindow_ZoomFitAll
            Case ZoomLevelEnum.ZoomFitWidth
                value = My.Resources.ZoomFitWidth
            Case Else
                value = CInt(ZoomLevel) & My.Resources.Percent
        End Select

        lblZoomLevel.Text = value
    End Sub

    Private Sub btnZoomFitAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomLevelFit.Click
        ' The table is not rebuilt here, so the fit-all factor is the one computed by the last
        ' InitializeZoomLevels.
        Me.ZoomLevel = ZoomLevelEnum.ZoomFitAll
        Me.RedrawZoomLevelText()
        Me.SendMessage(FotoMakrMessage.RedrawFoto, Me.Project)
    End Sub

#End Region

#Region " Smooth Picture "

    Private Sub chkSmooth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSmooth.CheckedChanged
        ' A smoothing toggle redraws only when updates are not locked; code that sets Smooth under
        ' a lock redraws once itself.
        If Me.isUpdateLocked Then Exit Sub
        Me.SendMessage(FotoMakrMessage.RedrawFoto, Me.Project)
    End Sub

    Private Property Smooth As Boolean
        Get
            Return chkSmooth.Checked
        End Get
        Set(ByVal value As Boolean)
            chkSmooth.Checked = value
        End Set
    End Property

#End Region

#Region " TrackBar Zoom "

    Private Property ZoomFactor As Integer
        Get
            Return trbZoomFactor.Value
        End Get
        Set(ByVal value As Integer)
            ' The value is a track-bar position, not a factor, and it is clamped to the bar's
            ' range: with a range of 0 to 7, 10 becomes 7 and -3 becomes 0.
            trbZoomFactor.Value = Math.Max(trbZoomFactor.MinValue, Math.Min(value, trbZoomFactor.MaxValue))
        End Set
    End Property


    Private Sub cpZoomFactor_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trbZoomFactor.ValueChanged
        ' A moved bar refreshes the label and redraws, except under a lock, where the caller
        ' redraws once after setting several values.
        If Me.isUpdateLocked Then Exit Sub

        Me.RedrawZoomLevelText()
        Me.SendMessage(FotoMakrMessage.RedrawFoto, Me.Project)
    End Sub

#End Region

#End Region

#Region " Settings-Tab "

#Region " Settings Foto-Tab "

    Private Sub btnFotoSettingsReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFotoSettingsReset.Click
        ' The lock keeps the ZoomLevel and Smooth changes from each redrawing, so one redraw
        ' follows the unlock. Unlike ApplyZoomLevel, this resets the lock to False instead of
        ' restoring the earlier state, and it has no Finally.
        Me.LockUpdate(True)
        Me.ZoomLevel = ZoomLevelEnum.ZoomFitAll
        Me.Smooth = True
        Me.RedrawZoomLevelText()
        Me.LockUpdate(False)
        Me.SendMessage(FotoMakrMessage.RedrawFoto, Me.Project)
    End Sub

#End Region

#End Region

End Class
