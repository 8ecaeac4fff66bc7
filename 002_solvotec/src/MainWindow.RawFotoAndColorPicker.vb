' Loads one photo into the project, swaps in bundled test textures for a while, serves a few
' toolbar buttons, detects drag-and-drop data types, and runs a color picker. Loading a photo
' disposes the current scene, clears the project's photos and mappings, stores the photo under key
' 0, saves, and refreshes the display. The texture test goes through the same load and keeps the
' previous scene's file in mRawFotoToRestore, so the finish button can reload or unload it. The
' picker keeps its RGB, HSL and CIELab controls in step: a slider change is converted into the
' other two spaces, and all controls are written while _ColorPickerUpdating is set, so the
' sliders' own handlers return instead of recursing. Clicking the selected-color swatch maps that
' color onto the project under a Guid that stays fixed for each ARGB value.
Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form
    Implements IFotoMakr

    Private Sub LoadRawFoto(ByVal filename As String)
        CI.Code(328)
        If CI.Dummy = True Then Return

        ' The previous scene is released before its project data is cleared.
        If Project.Scene IsNot Nothing Then Project.Scene.Dispose()
        ' The project holds only the new photo afterwards. The selection is parked at -1 while the
        ' collections are emptied and is set back to 0 once the new entry exists.
        Project.Fotos.Clear()
        Project.SelectedFotoKey = -1
        Project.MappedColorInformations.Clear()
        Project.MappedTextureInformations.Clear()
        Dim newFoto As New Foto With {.FileName = filename}
        ' The update delegate returns the same new Foto as the add path, so key 0 ends up holding
        ' newFoto whether or not an entry was already there.
        Project.Fotos.AddOrUpdate(0, newFoto, Function(key, existing) newFoto)


        Project.SelectedFotoKey = 0
        Project.Changed = True
        ' The project is saved before the user interface is rebuilt from it. The photo display and
        ' the color/texture lists are refreshed last, so they read the already updated project.
        Project.Save()
        SetUserInterfaceToProject()


        DisplaySelectedFoto()
        UpdateProjectColorsTextures(Project)
    End Sub

    ''' <summary>
    ''' Unlike LoadRawFoto, this keeps the Fotos collection and only drops the selection, the scene
    ''' and the color and texture mappings, then saves and refreshes the same way.
    ''' </summary>
    Private Sub UnloadRawFoto()
        If Project.Scene IsNot Nothing Then Project.Scene.Dispose()
        Project.SelectedFotoKey = -1
        Project.MappedColorInformations.Clear()
        Project.MappedTextureInformations.Clear()
        Project.Changed = True
        Project.Save()
        SetUserInterfaceToProject()


        DisplaySelectedFoto()
        UpdateProjectColorsTextures(Project)
    End Sub

    Private Sub ShowLoadRawFotoDialog()
        CI.Code(332)
        If CI.Dummy = True Then Return

        'compute the init folder static-safe way
        Dim LoadRawInitFolder As String = My.Settings.LastLoadFotoOpenfileDialogFolder

        'store the selected folder back to settings when loading is completed, in any case
        Try
            ' An empty setting falls back to the application's documents folder. Because the
            ' Finally block writes the variable back, this default is stored even if the dialog is
            ' cancelled.
            If String.IsNullOrEmpty(LoadRawInitFolder) Then LoadRawInitFolder = ApplicationFolders.MyDocumentsApplication

            Using od As New OpenFileDialog
                With od
                    .AddExtension = True
                    .AutoUpgradeEnabled = True
                    .CheckFileExists = True
                    .CheckPathExists = True
                    .Filter = My.Resources.LoadFotoOpenFileDialogFilter
                    .FilterIndex = 0
                    .InitialDirectory = LoadRawInitFolder
                    .Multiselect = False
                    .RestoreDirectory = False
                    .SupportMultiDottedExtensions = True
                    .Title = "Open Raw Foto File"
                    .ValidateNames = True
                End With

                If od.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim filename As String = od.FileName
                    'back to folder for the dialog
                    LoadRawInitFolder = My.Computer.FileSystem.GetParentPath(filename)

                    LoadRawFoto(filename)
                End If
            End Using
        Catch ex As Exception
            ' Exceptions from the dialog and from LoadRawFoto itself end up here, and the Finally
            ' block still saves the folder.
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            'back to settings
            My.Settings.LastLoadFotoOpenfileDialogFolder = LoadRawInitFolder
            My.Settings.Save()
        End Try
    End Sub



    Private Sub txtProjectRawFoto_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtProjectFREEFoto.EditorButtonClick
        'always load
        ShowLoadRawFotoDialog()

        ' This runs after the dialog whether it was confirmed or cancelled, so the box always
        ' mirrors the photo stored under key 0, or shows empty text when there is none.
        txtProjectFREEFoto.Text = If(Project.Fotos.Count > 0, Project.Fotos(0).FileName, String.Empty)
    End Sub

    Private Sub btnTextures_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTextures.Click
        BuildProjectFotos()
    End Sub

    Private Sub btnFinished1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinished1.Click
        ExportProjectFotos()
    End Sub

    Private Sub btnShortcuts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShortcuts.Click
        ShowHelp()
    End Sub

    Private Sub ShowHelp()
        Using dlg As New Help
            dlg.ShowDialog(Me)
        End Using
    End Sub

    Private Sub btnRegister_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        Dim Solvers() As String = New String() {Fenmerel.Tools.Decrypt("0yKit/NoTqJ/N03r/HpZxGA=="), Fenmerel.Tools.Decrypt("p1P4Ymz9bM9qO0upPJ9m9A==")}
        ' The dialog is disposed by the Using block when it closes. Its result leads to no further
        ' action here.
        Using dlg As New LicenseDialog(Solvers, Fenmerel.Tools.Decrypt("1rp+KRZrQn/yE+J/jV0dAQ=="), ProductUID)
            If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Returns the first type in the list that the dragged data offers, so a Foto wins over a
    ''' Texture, a ColorScheme or a ColorInformation when several are present. With no match, the
    ''' output is Nothing and the result is False.
    ''' </summary>
    Private Shared Function TryGetDataObjectDropTypes(ByVal f_dataObject As IDataObject, ByRef f_dataType As Type) As Boolean
        Dim StandardDropDataTypes As Type() = Nothing
        CI.Code(336)
        If Not CI.Dummy Then StandardDropDataTypes = New Type() {GetType(Foto), GetType(LanraRa.Texture), GetType(ColorScheme), GetType(ColorInformation)}

        For Each datatype As Type In StandardDropDataTypes
            If f_dataObject.GetDataPresent(datatype) Then
                f_dataType = datatype
                Return True
            End If
        Next datatype


        f_dataType = Nothing
        Return False
    End Function

    ''' <summary>
    ''' Follows the same try-pattern as TryGetDataObjectDropTypes, but FinishedTexture is the only
    ''' type it recognizes.
    ''' </summary>
    Private Shared Function TryGetExtendedDataObjectDropTypes(ByVal f_dataObject As IDataObject, ByRef f_dataType As Type) As Boolean

        Dim StandardDropDataTypes As Type() = New Type() {GetType(FinishedTexture)}

        For Each datatype As Type In StandardDropDataTypes
            If f_dataObject.GetDataPresent(datatype) Then
                f_dataType = datatype
                Return True
            End If
        Next datatype


        f_dataType = Nothing
        Return False

    End Function


    ''' <summary>
    ''' Follows the same try-pattern again, with FotoFullInformation as the only type it recognizes.
    ''' </summary>
    Private Shared Function TryGetDropRawFotoTypes(ByVal f_dataObject As IDataObject, ByRef f_dataType As Type) As Boolean

        Dim StandardDropDataTypes As Type() = New Type() {GetType(FotoFullInformation)}

        For Each datatype As Type In StandardDropDataTypes
            If f_dataObject.GetDataPresent(datatype) Then
                f_dataType = datatype
                Return True
            End If
        Next datatype


        f_dataType = Nothing
        Return False

    End Function

    Private Sub btnFabricTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFabricTest.Click
        TexturesTest(TextureTest.Fabric)
    End Sub

    Private Sub btnFabricDetailTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFabricDetailTest.Click
        TexturesTest(TextureTest.FabricDetail)
    End Sub

    Private Sub btnSurfaceTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSurfaceTest.Click
        TexturesTest(TextureTest.Surface)
    End Sub

    Private Sub btnFinishTextureTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFinishTextureTest.Click
        ' This puts back the photo that was open before the test texture. The field is emptied
        ' afterwards so a stale path is not reused by a later test.
        ' With no photo before the test, the test photo is unloaded.
        If String.IsNullOrEmpty(mRawFotoToRestore) Then UnloadRawFoto() Else LoadRawFoto(mRawFotoToRestore)
        mRawFotoToRestore = Nothing

        ' This undoes the UI changes made by TexturesTest: the finish button is hidden again and
        ' zooming is allowed again.
        btnFinishTextureTest.Visible = False
        trbZoomFactor.Enabled = True
    End Sub

    Private Sub TexturesTest(ByVal whichTexture As TextureTest)
        Dim pattern As String
        Select Case whichTexture
            ' Each choice picks a resource string that holds a file name. That name is resolved
            ' against the application's install directory below.
            Case TextureTest.Fabric : pattern = My.Resources.FotoFabric
            Case TextureTest.FabricDetail : pattern = My.Resources.FotoFabricDetail
            Case TextureTest.Surface : pattern = My.Resources.FotoSurface
            ' A TextureTest value not listed here is rejected before any UI state or
            ' mRawFotoToRestore is touched.
            Case Else : Throw New ArgumentException()
        End Select
        ' The finish button is brought to the front so it stays clickable above other controls for
        ' as long as the test photo is shown.
        btnFinishTextureTest.Visible = True
        btnFinishTextureTest.BringToFront()
        ' This has to be read before LoadRawFoto, because that call disposes the scene. The test
        ' button's click handler reloads this path afterwards. A test started during another
        ' keeps the photo from before the first.
        If mRawFotoToRestore Is Nothing Then mRawFotoToRestore = If(Project.Scene Is Nothing, String.Empty, Project.Scene.FileName)
        LoadRawFoto(My.Computer.FileSystem.CombinePath(My.Application.Info.DirectoryPath, pattern))
        ' Zooming stays disabled until btnFinishTextureTest_Click turns it back on.
        trbZoomFactor.Enabled = False

        UpdateTexture()
    End Sub


    Private Sub pnlFotoPickerFotos_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlFotoPickerFotos.DoubleClick

    End Sub

    ''' <summary>
    ''' The layout the window opens with. An elevated process uses the all-users layout file, and
    ''' others the current user's layout file.
    ''' </summary>
    Private ReadOnly Property UILayoutFileName As String
        Get
            Return My.Computer.FileSystem.CombinePath(ApplicationFolders.ProgramDataFolder, If(UAC.IsRunningAsAdmin, My.Resources.UIAllUsersLayoutFileName, My.Resources.UICurrentUsersLayoutFileName))
        End Get
    End Property

    Private Sub btnResetLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetLayout.Click
        Try
            ' Reads the saved dock layout from the per-user or all-users file chosen by
            ' UILayoutFileName. A missing or unreadable file is shown as an error, and the current
            ' layout is kept.
            UltraDockManager.LoadFromBinary(UILayoutFileName)
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub pnlFotoPickerFotos_DoubleClientClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlFotoPickerFotos.DoubleClickClient

    End Sub

    Private Sub txtProjectFolderTextures_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProjectFolderTextures.TextChanged

    End Sub


    Private Sub picUpdateAvailable_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picUpdateAvailable.Click
        Try
            ' The busy cursor is set back in Finally even if Execute throws. The exception itself
            ' is not caught here.
            Cursor = Cursors.AppStarting
            _Updates.Execute()
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#Region " ColorPicker "

    ''' <summary>
    ''' Hands out one Guid per ARGB value for the window's lifetime, so picking the same color twice
    ''' reuses its id. Colors that differ only in alpha get different ids.
    ''' </summary>
    Private Function ColorPickerColorIdFromColor(ByVal color As Color) As Guid
        If Not mColorPickerColors.ContainsKey(color.ToArgb) Then
            mColorPickerColors.Add(color.ToArgb, Guid.NewGuid())
        End If
        Return mColorPickerColors.Item(color.ToArgb)
    End Function

    ''' <summary>
    ''' When CI.Dummy is True, the picker is reduced to its RGB controls. The HSL and Lab rows are
    ''' hidden, and the hex label moves up to the hue row's position.
    ''' </summary>
    Private Sub InitializeColorPicker()
        CI.Code(340)
        If CI.Dummy = True Then
            ColorPickerColor = mDefaultColorPickerColor
            ' Seeds the sliders, the hex label and both swatches with the default color, so the
            ' reduced picker does not start out empty.
            RGBChanged(New RGB(ColorPickerColor.R, ColorPickerColor.G, ColorPickerColor.B))
            ShowSelectedColor(ColorPickerColor)
            ShowMouseColor(ColorPickerColor)
            LayoutColorPickerButtons(False)

            lblHue.Visible = False
            numHue.Visible = False
            trbColorPickerHue.Visible = False
            lblSaturation.Visible = False
            numSaturation.Visible = False
            trbColorPickerSaturation.Visible = False
            lblLuminance.Visible = False
            numLuminance.Visible = False
            trbColorPickerLuminance.Visible = False
            lblCIEL.Visible = False
            numCIEL.Visible = False
            trbColorPickerCIEL.Visible = False
            lblCIEa.Visible = False
            numCIEa.Visible = False
            trbColorPickerCIEa.Visible = False
            lblCIEb.Visible = False
            numCIEb.Visible = False
            trbColorPickerCIEb.Visible = False

            lblHexColorValue.Location = lblHue.Location
            ' After the assignment above, the X value already equals the hue label's X, so the
            ' label ends up exactly at the hue label's location.
            lblHexColorValue.Location = New Point(lblHexColorValue.Location.X, lblHue.Location.Y)
        End If
    End Sub

    Private Sub picColorPicker_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picColorPicker.MouseDown
        CI.Code(344)
        If CI.Dummy = True Then Return

        Try
            Dim pickerBitmap As Bitmap = DirectCast(picColorPicker.Image, Bitmap)
            ' Scales control coordinates to bitmap pixels with floating division and truncation.
            ' For example, with a 400-pixel-wide bitmap in a 200-pixel-wide box, a click at X = 50
            ' reads pixel 50 × 2 = 100. There is no bounds check here, unlike in MouseMove, so any
            ' exception, such as one from GetPixel, lands in the Catch.
            ColorPickerColor = pickerBitmap.GetPixel(CInt(Math.Truncate(e.X * (pickerBitmap.Width / picColorPicker.Width))), CInt(Math.Truncate(e.Y * (pickerBitmap.Height / picColorPicker.Height))))
            RGBChanged(New RGB(ColorPickerColor.R, ColorPickerColor.G, ColorPickerColor.B))
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub RGBChanged(ByVal rgbValue As RGB)
        ' While this flag is set, the slider ValueChanged handlers return at once. Writing the
        ' sliders below therefore cannot start another conversion.
        _ColorPickerUpdating = True
        Dim newColor As Color = Color.FromArgb(rgbValue.Red, rgbValue.Green, rgbValue.Blue)
        Dim hslValue As HSL = ColorHelper.sRGBtoHSL(rgbValue)
        Dim labValue As CIELab = ColorHelper.sRGBtoLab(newColor, ColorHelper.WhitePointD65)
        ' The unrounded RGB value goes to all three control groups. The HSL and Lab views are
        ' derived from it, so they match the picked pixel.
        ShowRGBValues(rgbValue)
        ShowHSLValues(hslValue)
        ShowCIELabValues(labValue)
        ColorPickerColor = newColor
        _ColorPickerUpdating = False
    End Sub

    Private Sub HSLChanged(ByVal hslValue As HSL)
        _ColorPickerUpdating = True
        Dim rgbValue As RGB = ColorHelper.HSLtosRGB(hslValue)
        Dim newColor As Color = Color.FromArgb(rgbValue.Red, rgbValue.Green, rgbValue.Blue)
        ' Lab is computed from the rounded RGB result, not from the HSL input, so the Lab sliders
        ' show the color that is actually displayed.
        Dim labValue As CIELab = ColorHelper.sRGBtoLab(rgbValue, ColorHelper.WhitePointD65)
        ShowRGBValues(rgbValue)
        ' The incoming HSL is written back as-is, which snaps the HSL sliders to the values the
        ' user chose rather than to a round trip through RGB.
        ShowHSLValues(hslValue)
        ShowCIELabValues(labValue)
        ColorPickerColor = newColor
        _ColorPickerUpdating = False
    End Sub

    Private Sub CIELabChanged(ByVal labValue As CIELab)
        _ColorPickerUpdating = True
        ' Mirrors HSLChanged: Lab goes to RGB, HSL is derived from that RGB, and the Lab input is
        ' written back unchanged.
        Dim rgbValue As RGB = ColorHelper.LabtosRGB(labValue, ColorHelper.WhitePointD65)
        Dim newColor As Color = Color.FromArgb(rgbValue.Red, rgbValue.Green, rgbValue.Blue)
        Dim hslValue As HSL = ColorHelper.sRGBtoHSL(rgbValue)
        ShowRGBValues(rgbValue)
        ShowHSLValues(hslValue)
        ShowCIELabValues(labValue)
        ColorPickerColor = newColor
        _ColorPickerUpdating = False
    End Sub

    Private Property ColorPickerColor As Color
        Get
            Return _SelectedColor
        End Get
        Set(ByVal value As Color)
            ' Every assignment also repaints both swatches. Setting this property therefore resets
            ' the mouse-hover swatch to the selected color.
            _SelectedColor = value
            ShowSelectedColor(value)
            ShowMouseColor(value)
        End Set
    End Property

    Private Sub ShowRGBValues(ByVal rgbValue As RGB)
        CI.Code(348)
        If CI.Dummy = True Then Return

        ' Each statement that fails, for example a value outside a control's range, is skipped,
        ' and the remaining controls are still updated.
        On Error Resume Next
        numRed.Value = rgbValue.Red
        trbColorPickerRed.Value = rgbValue.Red
        numGreen.Value = rgbValue.Green
        trbColorPickerGreen.Value = rgbValue.Green
        numBlue.Value = rgbValue.Blue
        trbColorPickerBlue.Value = rgbValue.Blue
    End Sub

    Private Sub ShowHSLValues(ByVal hslValue As HSL)
        CI.Code(352)
        If CI.Dummy = False Then
            On Error Resume Next
            ' Hue is kept in tenths: the slider holds the integer, and the numeric box shows one
            ' decimal. For example, hue 123.46 gives 1235 on the slider and 123.5 in the box.
            Dim hue As Integer = CInt(hslValue.Hue * 10)
            numHue.Value = hue / 10
            trbColorPickerHue.Value = hue
            ' Saturation is scaled by 1000, and the box shows that value divided by 10. For
            ' example, 0.5678 gives 568 on the slider and 56.8 in the box. The saturation slider
            ' handler divides by 1000 to reverse this.
            Dim saturation As Integer = CInt(hslValue.Saturation * 1000)
            numSaturation.Value = saturation / 10
            trbColorPickerSaturation.Value = saturation
            ' Luminance uses the same ×1000 scaling as saturation, and the luminance slider
            ' handler reverses it the same way.
            Dim luminance As Integer = CInt(hslValue.Luminance * 1000)
            numLuminance.Value = luminance / 10
            trbColorPickerLuminance.Value = luminance
        End If
    End Sub

    Private Sub ShowCIELabValues(ByVal labValue As CIELab)
        CI.Code(356)
        If CI.Dummy = True Then Return

        On Error Resume Next
        ' L, a and b are all stored in tenths. For example, L = 53.24 gives 532 on the slider and
        ' 53.2 in the box. The Lab slider handlers divide by 10 to reverse this.
        Dim lightness As Integer = CInt(labValue.L * 10)
        numCIEL.Value = lightness / 10
        trbColorPickerCIEL.Value = lightness
        Dim aValue As Integer = CInt(labValue.a * 10)
        numCIEa.Value = aValue / 10
        trbColorPickerCIEa.Value = aValue
        Dim bValue As Integer = CInt(labValue.b * 10)
        numCIEb.Value = bValue / 10
        trbColorPickerCIEb.Value = bValue
    End Sub

    Private Sub picColorPicker_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picColorPicker.MouseEnter
        ' Splits the swatch area so the hover color can be shown beside the selected one while the
        ' pointer is over the picker image.
        LayoutColorPickerButtons(True)
    End Sub

    Private Sub picColorPicker_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picColorPicker.MouseLeave
        ' Resets the hover swatch to the selected color before it is hidden, so it does not show a
        ' stale color when it reappears.
        ShowMouseColor(ColorPickerColor)
        LayoutColorPickerButtons(False)
    End Sub

    Private Sub picColorPicker_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picColorPicker.MouseMove
        CI.Code(360)
        If CI.Dummy = False Then
            Try
                Dim pickerBitmap As Bitmap = DirectCast(picColorPicker.Image, Bitmap)
                ' Uses the same scaling as MouseDown. The bounds check skips positions that map
                ' outside the bitmap, for example while the mouse is captured during a drag.
                ' Hovering only previews a color; the selected color is left unchanged.
                Dim x As Integer = CInt(Math.Truncate(e.X * (pickerBitmap.Width / picColorPicker.Width)))
                Dim y As Integer = CInt(Math.Truncate(e.Y * (pickerBitmap.Height / picColorPicker.Height)))
                If x >= 0 And y >= 0 And x < pickerBitmap.Width And y < pickerBitmap.Height Then
                    Dim mouseColor As Color = pickerBitmap.GetPixel(x, y)
                    ShowMouseColor(mouseColor)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub ShowSelectedColor(ByVal selectedColor As Color)
        btnColorPickerSelectedColor.Appearance.BackColor = selectedColor
        btnColorPickerSelectedColor.Appearance.ForeColor = Fenmerel.Tools.GetIntensityBasedForeColor(selectedColor)
        ' ToArgb packs alpha in front of red, green and blue, and the last six hex digits keep
        ' only RGB. For example, opaque red gives "FFFF0000" and then "FF0000".
        lblHexColorValue.Text = "" & Strings.Right("" & Hex(selectedColor.ToArgb), 6)
    End Sub

    Private Sub ShowMouseColor(ByVal mouseColor As Color)
        btnColorPickerMouseColor.Appearance.BackColor = mouseColor
        btnColorPickerMouseColor.Appearance.ForeColor = Fenmerel.Tools.GetIntensityBasedForeColor(mouseColor)
    End Sub

    Private Sub LayoutColorPickerButtons(ByVal withMouseColor As Boolean)
        CI.Code(364)
        If CI.Dummy = False Then
            ' A zero-width panel is skipped, which leaves the swatch buttons with their current
            ' sizes.
            If pnlColorPickerSliders.Width = 0 Then Return

            ' The selected-color button's current left edge is used as the margin for the whole
            ' layout. For example, with panel width 200 and margin 8, fullWidth is 184 and
            ' halfWidth is CInt(176 / 2) = 88. The hover swatch then starts at 104 and ends at
            ' 192, leaving the same 8-pixel margin on the right.
            Dim margin As Integer = btnColorPickerSelectedColor.Left
            Dim fullWidth As Integer = pnlColorPickerSliders.Width - margin * 2
            Dim halfWidth As Integer = CInt((fullWidth - margin) / 2)
            With btnColorPickerSelectedColor
                .Left = margin
                .Width = If(withMouseColor, halfWidth, fullWidth)
                .Visible = True
            End With
            With btnColorPickerMouseColor
                .Left = margin + halfWidth + margin
                .Width = halfWidth
                .Visible = withMouseColor
            End With
        End If
    End Sub

    Private Sub pnlColorPickerSliders_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlColorPickerSliders.Resize
        ' The hover swatch's visibility tells which layout is current, so resizing keeps the split
        ' or full-width mode.
        LayoutColorPickerButtons(btnColorPickerMouseColor.Visible)
    End Sub

    Private Sub trbColorPickerRed_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbColorPickerRed.ValueChanged
        ' Returns early while RGBChanged, HSLChanged or CIELabChanged are writing the sliders. All
        ' three RGB handlers then rebuild the color from all three sliders, not only the one that
        ' moved.
        If _ColorPickerUpdating Then Return

        RGBChanged(New RGB With {.Red = trbColorPickerRed.Value, .Green = trbColorPickerGreen.Value, .Blue = trbColorPickerBlue.Value})
    End Sub

    Private Sub trbColorPickerGreen_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbColorPickerGreen.ValueChanged
        If _ColorPickerUpdating Then Return

        RGBChanged(New RGB With {.Red = trbColorPickerRed.Value, .Green = trbColorPickerGreen.Value, .Blue = trbColorPickerBlue.Value})
    End Sub

    Private Sub trbColorPickerBlue_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbColorPickerBlue.ValueChanged
        If _ColorPickerUpdating Then Return

        RGBChanged(New RGB With {.Red = trbColorPickerRed.Value, .Green = trbColorPickerGreen.Value, .Blue = trbColorPickerBlue.Value})
    End Sub

    Private Sub trbColorPickerHue_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbColorPickerHue.ValueChanged
        If _ColorPickerUpdating Then Return

        ' Reverses the scaling in ShowHSLValues: hue is divided by 10, and saturation and
        ' luminance by 1000.
        HSLChanged(New HSL With {.Hue = trbColorPickerHue.Value / 10D, .Saturation = trbColorPickerSaturation.Value / 1000D, .Luminance = trbColorPickerLuminance.Value / 1000D})
    End Sub

    Private Sub trbColorPickerSaturation_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbColorPickerSaturation.ValueChanged
        If _ColorPickerUpdating Then Return

        HSLChanged(New HSL With {.Hue = trbColorPickerHue.Value / 10D, .Saturation = trbColorPickerSaturation.Value / 1000D, .Luminance = trbColorPickerLuminance.Value / 1000D})
    End Sub

    Private Sub trbColorPickerLuminance_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbColorPickerLuminance.ValueChanged
        If _ColorPickerUpdating Then Return

        HSLChanged(New HSL With {.Hue = trbColorPickerHue.Value / 10D, .Saturation = trbColorPickerSaturation.Value / 1000D, .Luminance = trbColorPickerLuminance.Value / 1000D})
    End Sub

    Private Sub trbColorPickerCIEL_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbColorPickerCIEL.ValueChanged
        If _ColorPickerUpdating Then Return

        ' Reverses the ×10 scaling of ShowCIELabValues for all three Lab components.
        CIELabChanged(New CIELab With {.L = trbColorPickerCIEL.Value / 10D, .a = trbColorPickerCIEa.Value / 10D, .b = trbColorPickerCIEb.Value / 10D})
    End Sub

    Private Sub trbColorPickerCIEa_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbColorPickerCIEa.ValueChanged
        If _ColorPickerUpdating Then Return

        CIELabChanged(New CIELab With {.L = trbColorPickerCIEL.Value / 10D, .a = trbColorPickerCIEa.Value / 10D, .b = trbColorPickerCIEb.Value / 10D})
    End Sub

    Private Sub trbColorPickerCIEb_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbColorPickerCIEb.ValueChanged
        If _ColorPickerUpdating Then Return

        CIELabChanged(New CIELab With {.L = trbColorPickerCIEL.Value / 10D, .a = trbColorPickerCIEa.Value / 10D, .b = trbColorPickerCIEb.Value / 10D})
    End Sub

    Private Sub btnColorPickerSelectedColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColorPickerSelectedColor.Click
        CI.Code(368)
        If CI.Dummy = False Then
            Dim colorInfo As ColorInformation
            Dim mapRect As LanraRa.Rect = Nothing
            ' The id comes from the per-ARGB map, so mapping the same color again reuses its id.
            ' The color is recorded as an RGB value that did not come from a palette.
            colorInfo = New ColorInformation(ColorPickerColorIdFromColor(ColorPickerColor)) With {
                .Color = ColorPickerColor,
                .FromPalette = False,
                .ColorSystem = ColorInformation.ColorSystemEnum.RGB,
                .ColorSystemValue1 = ColorPickerColor.R,
                .ColorSystemValue2 = ColorPickerColor.G,
                .ColorSystemValue3 = ColorPickerColor.B}
            ' The color is mapped onto the photo using the current object selection, zoom factor
            ' and smoothing setting. The color buttons are refreshed afterwards so the new mapping
            ' shows up.
            Project.MapColor(picFoto, colorInfo, SelectedObjectId, ZoomFactorValue, Smooth, mapRect)
            UpdateColorButtons()
        End If
    End Sub

#End Region

End Class
