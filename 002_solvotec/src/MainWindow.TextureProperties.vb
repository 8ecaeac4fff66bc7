' Edits the properties of the selected texture in a side panel and keeps them in step with the
' image file and the photo view. Each value is held by a numeric editor paired with a trackbar
' (combo boxes for transformation and repeat mode), and the typed properties below read and write
' those controls. Changes write the properties back into the texture file via
' SaveTexturePropertiesToFile, then redraw through TexturePropertiesChanged. The IsStartingUp flag
' is shared by all these handlers: while it is True they neither save nor redraw, so programmatic
' updates can be batched. A second part fills a reusable pool of 75×75 thumbnail picture boxes
' with the project's textures.
Option Strict On
Option Explicit On
Option Infer Off

Imports LanraRa
Imports System.Reflection
Imports System.IO
Imports System.Drawing.Printing
Imports System.Xml.Serialization
Imports System.Drawing.Design
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinProgressBar
Imports Infragistics
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports System.Drawing.Drawing2D
Imports Gnostice.PDFOne
Imports Chilkat
Imports DevExpress
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form
    Implements IFotoMakr


#Region "Textures berarbeiten"

#Region "PropertyGrid-Texturepropertie-Spezifisch"

    ''' <summary>
    ''' Writes the current panel values into the image file's texture properties. A locked file is
    ''' skipped silently. A non-success error code from Write becomes an IOException carrying the
    ''' library's error text, and any exception ends in an error message box instead of propagating.
    ''' </summary>
    Private Sub SaveTexturePropertiesToFile(ByVal FileName As String)
        ' IsStartingUp is captured here and restored in Finally, so whatever HandleResult or the
        ' write does to it cannot leak to the caller. Callers that set it True beforehand get True
        ' back.
        Dim TempBool As Boolean = Me.IsStartingUp
        Try
            Dim FileisLocked As Boolean
            FileisLocked = IsFileLocked(FileName)
            'if file is not locked, then save properties
            If FileisLocked = False Then
                Dim fi As ImageFileInfo
                fi = LanraRa.ImageFileInfo.Read(FileName)

                Dim iresult As LanraRa.ErrorCode
                ' Only the texture part is replaced. The rest of the ImageFileInfo read from disk
                ' is written back as it was.
                fi.TextureProp = GetTextureProps()
                iresult = fi.Write()
                If iresult <> LanraRa.ErrorCode.Success Then Throw New IO.IOException(LanraRa.System.GetErrorDescription(iresult))
                HandleResult(SelectedTextureInformation)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.IsStartingUp = TempBool
        End Try

    End Sub

    ''' <summary>
    ''' Places the texture preview as a square below the filename box, with a 5 px margin. The side
    ''' is the smaller of the free width and height. Example: panel 200×300 with the filename box
    ''' ending at y=40 gives top 45, free width 190, free height 250, so the square is 190×190 at
    ''' (5,45).
    ''' </summary>
    Private Sub PositionTexturePicture()
        Dim DistanceBorder As Integer = 5
        Dim DistanceUpper As Integer = Me.txtTexturePropertiesFilename.Top + Me.txtTexturePropertiesFilename.Height + DistanceBorder
        Dim Width As Integer = Me.pnlTextureProperties.Width - 2 * DistanceBorder
        Dim Height As Integer = Me.pnlTextureProperties.Height - DistanceUpper - DistanceBorder

        With Me.picTexturePropertiesTexture
            .Left = DistanceBorder
            .Width = Math.Min(Height, Width)
            .Height = .Width
            .Top = DistanceUpper

        End With
    End Sub

    Private Sub pnlTextureProperties_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlTextureProperties.SizeChanged
        PositionTexturePicture()
    End Sub


#End Region

#Region "Textureigenschaften"
    ''' <summary>
    ''' The combo stores the enum as its Integer value. Setting it triggers a redraw but no save.
    ''' </summary>
    Private Property TexturePropertiesTransformation() As TransformationEnum
        Get
            Return CType(Me.cboTexturePropertiesTransformation.Value, TransformationEnum)
        End Get
        Set(ByVal value As TransformationEnum)
            Me.cboTexturePropertiesTransformation.Value = CInt(value)
            Me.TexturePropertiesChanged()
        End Set
    End Property

    ''' <summary>
    ''' Besides storing the mode, the setter hides the offset editor when repeating is off.
    ''' </summary>
    Private Property TexturePropertiesRepeatMode() As RepeatMode
        Get
            Return CType(Me.cboTexturePropertiesRepeatMode.Value, RepeatMode)
        End Get
        Set(ByVal value As RepeatMode)
            Me.cboTexturePropertiesRepeatMode.Value = CInt(value)
            Me.numTexturePropertiesRepeatOffset.Visible = value <> RepeatMode.NoRepeat
            TexturePropertiesChanged()
        End Set
    End Property

    Private Property TexturePropertiesRepeatOffset() As Double
        Get
            ' Truncates to a whole number with CInt's rounding (2.5 becomes 2, 3.5 becomes 4),
            ' although the property type is Double.
            Return CInt(Me.numTexturePropertiesRepeatOffset.Value)
        End Get
        Set(ByVal value As Double)
            Me.numTexturePropertiesRepeatOffset.Value = value
            TexturePropertiesChanged()
        End Set
    End Property

    ''' <summary>
    ''' Yields the offset only in RepeatOffsetX mode, otherwise 0. Its Y twin works the same way, so
    ''' at most one axis ever has a non-zero offset.
    ''' </summary>
    Private ReadOnly Property TexturePropertiesRepeatOffsetX() As Double
        Get
            If Me.TexturePropertiesRepeatMode <> RepeatMode.RepeatOffsetX Then Return 0
            Return CInt(Me.numTexturePropertiesRepeatOffset.Value)
        End Get
    End Property

    Private ReadOnly Property TexturePropertiesRepeatOffsety() As Double
        Get
            If Me.TexturePropertiesRepeatMode <> RepeatMode.RepeatOffsetY Then Return 0
            Return CInt(Me.numTexturePropertiesRepeatOffset.Value)
        End Get
    End Property

    ''' <summary>
    ''' Gloss and contrast setters write the same value to the numeric editor and its trackbar, then
    ''' redraw.
    ''' </summary>
    Private Property TexturePropertiesGloss() As Integer
        Get
            Return CInt(Me.numTexturePropertiesGloss.Value)
        End Get
        Set(ByVal value As Integer)
            Me.numTexturePropertiesGloss.Value = value
            Me.trbTexturePropertiesGloss.Value = value
            TexturePropertiesChanged()
        End Set
    End Property

    Private Property TexturePropertiesContrast() As Integer
        Get
            Return CInt(Me.numTexturePropertiesContrast.Value)
        End Get
        Set(ByVal value As Integer)
            Me.numTexturePropertiesContrast.Value = value
            Me.trbTexturePropertiesContrast.Value = value
            TexturePropertiesChanged()
        End Set
    End Property

    Private Property TexturePropertiesPlacingPointX() As Integer
        Get
            Return CInt(Me.numTexturePropertiesPlacingPointX.Value)
        End Get
        Set(ByVal value As Integer)
            ' Clamps to the 0–100 range before touching the controls. Example: 120 becomes 100 and
            ' -5 becomes 0. The Y property does the same.
            If value < 0 Then value = 0
            If value > 100 Then value = 100
            Me.numTexturePropertiesPlacingPointX.Value = value
            Me.trbTexturePropertiesPlacingPointX.Value = value
            TexturePropertiesChanged()
        End Set
    End Property

    Private Property TexturePropertiesPlacingPointY() As Integer
        Get
            Return CInt(Me.numTexturePropertiesPlacingPointY.Value)
        End Get
        Set(ByVal value As Integer)
            If value < 0 Then value = 0
            If value > 100 Then value = 100
            Me.numTexturePropertiesPlacingPointY.Value = value
            Me.trbTexturePropertiesPlacingPointY.Value = value
            TexturePropertiesChanged()
        End Set
    End Property

    ''' <summary>
    ''' With the dimension lock on, changing the width rescales the height by the ratio of the
    ''' current values, read before the width changes. Example: 200×100 set to width 300 gives
    ''' height CInt(300 × 100/200) = 150.
    ''' </summary>
    Private Property TexturePropertiesWidth() As Integer
        Get
            Return CInt(Me.numTexturePropertiesWidth.Value)
        End Get
        Set(ByVal value As Integer)
            If Not IsStartingUp AndAlso Me.TextureDimensionLocked Then
                ' The lock is dropped while the height is set, so the height setter does not turn
                ' around and rescale the width again. It is then restored.
                Me.TextureDimensionLocked = False
                Me.TexturePropertiesHeight = CInt(value * CDbl(Me.TexturePropertiesHeight / Me.TexturePropertiesWidth))
                Me.TextureDimensionLocked = True
            End If

            ' A value above the editor's maximum is cut to that maximum and leaves the lock off,
            ' because the partner dimension was already scaled for the larger value.
            If value > CInt(Me.numTexturePropertiesWidth.MaxValue) Then
                Me.TextureDimensionLocked = False
                value = CInt(Me.numTexturePropertiesWidth.MaxValue)
            End If

            ' Values below the editor's minimum are raised to it for both controls. Writing the
            ' numeric editor raises its ValueChanged, which saves to file unless IsStartingUp is
            ' set.
            Me.numTexturePropertiesWidth.Value = Math.Max(value, CInt(Me.numTexturePropertiesWidth.MinValue))
            Me.trbTexturePropertiesWidth.Value = Math.Max(value, CInt(Me.numTexturePropertiesWidth.MinValue))

            TexturePropertiesChanged()
        End Set
    End Property

    ''' <summary>
    ''' Mirror of the width setter: with the lock on, the width is rescaled by the current
    ''' width/height ratio, and the lock is briefly released to avoid mutual recursion.
    ''' </summary>
    Private Property TexturePropertiesHeight() As Integer
        Get
            Return CInt(Me.numTexturePropertiesHeight.Value)
        End Get
        Set(ByVal value As Integer)
            If Not IsStartingUp AndAlso Me.TextureDimensionLocked Then
                Me.TextureDimensionLocked = False
                Me.TexturePropertiesWidth = CInt(value * CDbl(Me.TexturePropertiesWidth / Me.TexturePropertiesHeight))
                Me.TextureDimensionLocked = True
            End If

            If value > CInt(Me.numTexturePropertiesHeight.MaxValue) Then
                Me.TextureDimensionLocked = False
                value = CInt(Me.numTexturePropertiesHeight.MaxValue)
            End If

            Me.numTexturePropertiesHeight.Value = Math.Max(value, CInt(Me.numTexturePropertiesHeight.MinValue))
            Me.trbTexturePropertiesHeight.Value = Math.Max(value, CInt(Me.numTexturePropertiesHeight.MinValue))


            TexturePropertiesChanged()
        End Set
    End Property

    ''' <summary>
    ''' The full path lives in the textbox Tag; the visible text is only the file-name part of that
    ''' path.
    ''' </summary>
    Private Property TexturePropertiesFileName() As String
        Get
            Return CStr(Me.txtTexturePropertiesFilename.Tag)
        End Get
        Set(ByVal value As String)
            Me.txtTexturePropertiesFilename.Tag = value
            Me.txtTexturePropertiesFilename.Text = My.Computer.FileSystem.GetName(value)
        End Set
    End Property

    ''' <summary>
    ''' Trackbar moves are routed through the property setters, which update the numeric editor and
    ''' redraw. For width and height the setter also applies the dimension lock.
    ''' </summary>
    Private Sub trbTexturePropertiesGloss_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles trbTexturePropertiesGloss.ValueChanged
        If IsStartingUp Then Exit Sub
        TexturePropertiesGloss = Me.trbTexturePropertiesGloss.Value
    End Sub

    Private Sub trbTexturePropertiesContrast_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles trbTexturePropertiesContrast.ValueChanged
        If IsStartingUp Then Exit Sub
        TexturePropertiesContrast = Me.trbTexturePropertiesContrast.Value
    End Sub

    Private Sub trbTexturePropertiesPlacingPointX_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles trbTexturePropertiesPlacingPointX.ValueChanged
        If IsStartingUp Then Exit Sub
        TexturePropertiesPlacingPointX = Me.trbTexturePropertiesPlacingPointX.Value
    End Sub

    Private Sub trbTexturePropertiesPlacingPointY_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles trbTexturePropertiesPlacingPointY.ValueChanged
        If IsStartingUp Then Exit Sub
        TexturePropertiesPlacingPointY = Me.trbTexturePropertiesPlacingPointY.Value
    End Sub

    Private Sub trbTexturePropertiesWidth_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles trbTexturePropertiesWidth.ValueChanged
        If IsStartingUp Then Exit Sub
        TexturePropertiesWidth = Me.trbTexturePropertiesWidth.Value
    End Sub

    Private Sub trbTexturePropertiesHeight_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles trbTexturePropertiesHeight.ValueChanged
        If IsStartingUp Then Exit Sub
        TexturePropertiesHeight = Me.trbTexturePropertiesHeight.Value
    End Sub

    Private Sub TexturePropertiesChanged()
        Me.TexturePropertiesChanged(False)
    End Sub

    ''' <summary>
    ''' Redraws only when forced, or when no startup batch is running, no mouse button is pressed
    ''' and no trackbar is being dragged, so the costly texture mapping does not run on every drag
    ''' step. Or and And are not short-circuiting, so every operand is evaluated.
    ''' </summary>
    Private Sub TexturePropertiesChanged(ByVal ForceRedraw As Boolean)
        Try
            If ForceRedraw Or (Not IsStartingUp And MouseButtons = System.Windows.Forms.MouseButtons.None And Not UserIsDraggingTrackbar) Then
                ' Order matters: the preview is reset, the texture is mapped onto the main photo
                ' at the current zoom and smoothing, then the in-memory photo is handled and the
                ' project photos are mapped to the viewport.
                ResetImage()

                Project.MapTexture(picFoto, SelectedTextureInformation, SelectedObjectId, ZoomFactorValue, Smooth, Nothing)

                HandleFotoInSpeicher(SelectedObjectId, SelectedTextureInformation)
                MapFotomakrProjectFotosToViewport()
            End If
        Catch
            'na und
        Finally

        End Try
    End Sub

    Private Sub picTexturePropertiesTexture_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picTexturePropertiesTexture.Click
        TexturePropertiesChanged()
    End Sub

    ''' <summary>
    ''' A resized preview box gets its image rebuilt through ResetImage.
    ''' </summary>
    Private Sub picTexturePropertiesTexture_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles picTexturePropertiesTexture.SizeChanged
        ResetImage()
    End Sub

    ''' <summary>
    ''' A user choice in the combo does not pass through the RepeatMode property setter. The offset
    ''' editor's visibility is therefore set here as well, after the value is saved to file.
    ''' </summary>
    Private Sub cboTexturePropertiesRepeatMode_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboTexturePropertiesRepeatMode.ValueChanged
        If Me.IsStartingUp Then Exit Sub
        SaveTexturePropertiesToFile(TexturePropertiesFileName)
        Me.numTexturePropertiesRepeatOffset.Visible = Not (Me.TexturePropertiesRepeatMode = RepeatMode.NoRepeat)
        Me.TexturePropertiesChanged()
    End Sub

    ''' <summary>
    ''' With Ctrl held, the wheel is passed to the form's own wheel handler. Marking it handled
    ''' keeps the combo from also stepping its selection. The transformation combo below does the
    ''' same.
    ''' </summary>
    Private Sub cboTexturePropertiesRepeatMode_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cboTexturePropertiesRepeatMode.MouseWheel
        If My.Computer.Keyboard.CtrlKeyDown Then
            MainWindow_MouseWheel(sender, e)
            DirectCast(e, HandledMouseEventArgs).Handled = True
        End If
    End Sub

    Private Sub cboTexturePropertiesTransformation_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cboTexturePropertiesTransformation.MouseWheel
        If My.Computer.Keyboard.CtrlKeyDown Then
            MainWindow_MouseWheel(sender, e)
            DirectCast(e, HandledMouseEventArgs).Handled = True
        End If
    End Sub

    Private Sub cboTexturePropertiesTransformation_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboTexturePropertiesTransformation.ValueChanged
        If Me.IsStartingUp Then Exit Sub
        SaveTexturePropertiesToFile(TexturePropertiesFileName)
        Me.TexturePropertiesChanged()
    End Sub

    ''' <summary>
    ''' Clicking or focusing a numeric editor selects its whole text, so typing replaces the value.
    ''' Focus also raises UserIsEnteringTextureValue until the editor is left.
    ''' </summary>
    Private Sub numTexturePropertiesRepeatOffset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesRepeatOffset.Click
        Me.numTexturePropertiesRepeatOffset.SelectAll()
    End Sub
    Private Sub numTexturePropertiesRepeatOffset_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesRepeatOffset.GotFocus
        Me.numTexturePropertiesRepeatOffset.SelectAll()
        UserIsEnteringTextureValue = True
    End Sub
    ''' <summary>
    ''' Leaving the editor forces a redraw even while a mouse button is still down, so a typed value
    ''' is always shown.
    ''' </summary>
    Private Sub numTexturePropertiesRepeatOffset_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesRepeatOffset.LostFocus
        UserIsEnteringTextureValue = False
        TexturePropertiesChanged(True)
    End Sub
    Private Sub numTexturePropertiesRepeatOffset_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesRepeatOffset.ValueChanged
        If Me.IsStartingUp Then Exit Sub
        ' The file is saved on every value change, before the redraw.
        SaveTexturePropertiesToFile(TexturePropertiesFileName)
        Me.TexturePropertiesChanged()
    End Sub

    Private Sub numTexturePropertiesGloss_Click(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesGloss.Click
        Me.numTexturePropertiesGloss.SelectAll()
    End Sub
    Private Sub numTexturePropertiesGloss_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesGloss.GotFocus
        Me.numTexturePropertiesGloss.SelectAll()
        UserIsEnteringTextureValue = True
    End Sub
    Private Sub numTexturePropertiesGloss_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesGloss.LostFocus
        Me.UserIsEnteringTextureValue = False
        TexturePropertiesChanged(True)
    End Sub
    Private Sub numTexturePropertiesGloss_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesGloss.ValueChanged
        If Me.IsStartingUp Then Exit Sub
        SaveTexturePropertiesToFile(TexturePropertiesFileName)
        ' Copying the value to the trackbar raises the trackbar's ValueChanged, which runs the
        ' Gloss setter with the same value. The same pattern is used for the other numeric editors
        ' below.
        Me.trbTexturePropertiesGloss.Value = CInt(Me.numTexturePropertiesGloss.Value)
        Me.TexturePropertiesChanged()
    End Sub

    Private Sub numTexturePropertiesContrast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesContrast.Click
        Me.numTexturePropertiesContrast.SelectAll()
    End Sub
    Private Sub numTexturePropertiesContrast_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesContrast.GotFocus
        Me.numTexturePropertiesContrast.SelectAll()
        UserIsEnteringTextureValue = True
    End Sub
    Private Sub numTexturePropertiesContrast_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesContrast.LostFocus
        UserIsEnteringTextureValue = False
        TexturePropertiesChanged(True)
    End Sub
    Private Sub numTexturePropertiesContrast_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesContrast.ValueChanged
        If Me.IsStartingUp Then Exit Sub
        SaveTexturePropertiesToFile(TexturePropertiesFileName)
        Me.trbTexturePropertiesContrast.Value = CInt(Me.numTexturePropertiesContrast.Value)
        Me.TexturePropertiesChanged()
    End Sub

    Private Sub numTexturePropertiesPlacingPointX_Click(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesPlacingPointX.Click
        Me.numTexturePropertiesPlacingPointX.SelectAll()
    End Sub
    Private Sub numTexturePropertiesPlacingPointX_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesPlacingPointX.GotFocus
        Me.numTexturePropertiesPlacingPointX.SelectAll()
        UserIsEnteringTextureValue = True
    End Sub
    Private Sub numTexturePropertiesPlacingPointX_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesPlacingPointX.LostFocus
        UserIsEnteringTextureValue = False
        TexturePropertiesChanged(True)
    End Sub
    Private Sub numTexturePropertiesPlacingPointX_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesPlacingPointX.ValueChanged
        If Me.IsStartingUp Then Exit Sub
        SaveTexturePropertiesToFile(TexturePropertiesFileName)
        Me.trbTexturePropertiesPlacingPointX.Value = CInt(Me.numTexturePropertiesPlacingPointX.Value)
        Me.TexturePropertiesChanged()
    End Sub

    Private Sub numTexturePropertiesPlacingPointY_Click(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesPlacingPointY.Click
        Me.numTexturePropertiesPlacingPointY.SelectAll()
    End Sub
    Private Sub numTexturePropertiesPlacingPointY_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesPlacingPointY.GotFocus
        Me.numTexturePropertiesPlacingPointY.SelectAll()
        UserIsEnteringTextureValue = True
    End Sub
    Private Sub numTexturePropertiesPlacingPointY_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesPlacingPointY.LostFocus
        UserIsEnteringTextureValue = False
        TexturePropertiesChanged(True)
    End Sub
    Private Sub numTexturePropertiesPlacingPointY_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesPlacingPointY.ValueChanged
        If Me.IsStartingUp Then Exit Sub
        SaveTexturePropertiesToFile(TexturePropertiesFileName)
        Me.trbTexturePropertiesPlacingPointY.Value = CInt(Me.numTexturePropertiesPlacingPointY.Value)
        Me.TexturePropertiesChanged()
    End Sub

    Private Sub numTexturePropertiesWidth_Click(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesWidth.Click
        Me.numTexturePropertiesWidth.SelectAll()
    End Sub
    Private Sub numTexturePropertiesWidth_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesWidth.GotFocus
        Me.numTexturePropertiesWidth.SelectAll()
        UserIsEnteringTextureValue = True
    End Sub
    ''' <summary>
    ''' When width editing ends with the lock on, the height is taken from the image's physical
    ''' aspect ratio, not from the previous panel values. Millimetres are pixels / dpi × 25.4.
    ''' Example: 2000×1000 px at 100 dpi gives 508×254 mm, ratio 2, so a width of 300 gives a height
    ''' of 150.
    ''' </summary>
    Private Sub numTexturePropertiesWidth_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesWidth.LostFocus
        UserIsEnteringTextureValue = False
        If Me.TextureDimensionLocked Then
            Dim Info As ImageInfo
            Info = LanraRa.ImageInfo.Read(SelectedTextureInformation.FileName)
            Dim intWidthInMM As Integer = CInt(Info.Width / Info.DpiX * 25.4)
            Dim intHeightInMM As Integer = CInt(Info.Height / Info.DpiY * 25.4)

            ' IsStartingUp is set around the update. That stops the height setter from rescaling
            ' the width and stops the editor's ValueChanged from saving again, leaving exactly one
            ' save below.
            Me.IsStartingUp = True
            TexturePropertiesHeight = CInt(TexturePropertiesWidth / (intWidthInMM / intHeightInMM))
            SaveTexturePropertiesToFile(TexturePropertiesFileName)
            Me.IsStartingUp = False
        End If

        TexturePropertiesChanged(True)
    End Sub
    ''' <summary>
    ''' Unlike the trackbar path, a typed width does not apply the dimension lock here. The lock is
    ''' applied only when the editor loses focus.
    ''' </summary>
    Private Sub numTexturePropertiesWidth_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesWidth.ValueChanged
        If Me.IsStartingUp Then Exit Sub
        SaveTexturePropertiesToFile(TexturePropertiesFileName)
        Me.trbTexturePropertiesWidth.Value = CInt(Me.numTexturePropertiesWidth.Value)
        Me.TexturePropertiesChanged()
    End Sub

    Private Sub numTexturePropertiesHeight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesHeight.Click
        Me.numTexturePropertiesHeight.SelectAll()
    End Sub
    Private Sub numTexturePropertiesHeight_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesHeight.GotFocus
        Me.numTexturePropertiesHeight.SelectAll()
        UserIsEnteringTextureValue = True
    End Sub
    ''' <summary>
    ''' Mirror of the width handler: the width is derived from the typed height and the image's
    ''' millimetre aspect ratio. Example: 508×254 mm and height 150 give width CInt(150 / 0.5) =
    ''' 300.
    ''' </summary>
    Private Sub numTexturePropertiesHeight_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesHeight.LostFocus
        UserIsEnteringTextureValue = False
        If Me.TextureDimensionLocked Then
            ' Fotoinformationen lesen
            Dim Info As ImageInfo
            Info = LanraRa.ImageInfo.Read(SelectedTextureInformation.FileName)
            Dim intWidthInMM As Integer = CInt(Info.Width / Info.DpiX * 25.4)
            Dim intHeightInMM As Integer = CInt(Info.Height / Info.DpiY * 25.4)
            Me.IsStartingUp = True
            TexturePropertiesWidth = CInt(TexturePropertiesHeight / (intHeightInMM / intWidthInMM))
            SaveTexturePropertiesToFile(TexturePropertiesFileName)
            Me.IsStartingUp = False
        End If

        TexturePropertiesChanged(True)
    End Sub
    Private Sub numTexturePropertiesHeight_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles numTexturePropertiesHeight.ValueChanged
        If Me.IsStartingUp Then Exit Sub
        SaveTexturePropertiesToFile(TexturePropertiesFileName)
        Me.trbTexturePropertiesHeight.Value = CInt(Me.numTexturePropertiesHeight.Value)
        Me.TexturePropertiesChanged()
    End Sub

    ''' <summary>
    ''' The lock icon shows a hover or normal picture chosen by the current TextureDimensionLocked
    ''' state.
    ''' </summary>
    Private Sub picSchloss_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles picSchloss.MouseEnter
        Me.picSchloss.Image = CType(If(TextureDimensionLocked = True, My.Resources.SchlossZuMouseOver, My.Resources.SchlossAufMouseOver), Drawing.Image)
    End Sub
    Private Sub picSchloss_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles picSchloss.MouseLeave
        Me.picSchloss.Image = CType(If(TextureDimensionLocked = True, My.Resources.SchlossZuNormal, My.Resources.SchlossAufNormal), Drawing.Image)
    End Sub

    ''' <summary>
    ''' Releasing a trackbar asks for the redraw that was held back while it was being dragged.
    ''' </summary>
    Private Sub trbTexturePropertiesGloss_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles trbTexturePropertiesGloss.MouseUp
        TexturePropertiesChanged()
    End Sub

    Private Sub trbTexturePropertiesContrast_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles trbTexturePropertiesContrast.MouseUp
        TexturePropertiesChanged()
    End Sub

    Private Sub trbTexturePropertiesPlacingPointX_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles trbTexturePropertiesPlacingPointX.MouseUp
        TexturePropertiesChanged()
    End Sub

    Private Sub trbTexturePropertiesPlacingPointY_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles trbTexturePropertiesPlacingPointY.MouseUp
        TexturePropertiesChanged()
    End Sub

    Private Sub trbTexturePropertiesWidth_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles trbTexturePropertiesWidth.MouseUp
        TexturePropertiesChanged()
    End Sub

    Private Sub trbTexturePropertiesHeight_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles trbTexturePropertiesHeight.MouseUp
        TexturePropertiesChanged()
    End Sub
#End Region

    ''' <summary>
    ''' Enter moves focus around a fixed cycle: offset, gloss, contrast, X, Y, width, height, then
    ''' offset again. Each move triggers the left editor's LostFocus redraw.
    ''' </summary>
    Private Sub numTexturePropertiesRepeatOffset_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles numTexturePropertiesRepeatOffset.KeyDown
        If e.KeyCode <> System.Windows.Forms.Keys.Enter Then Exit Sub
        Me.numTexturePropertiesGloss.Focus()
    End Sub

    Private Sub numTexturePropertiesGloss_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles numTexturePropertiesGloss.KeyDown
        If e.KeyCode <> System.Windows.Forms.Keys.Enter Then Exit Sub
        Me.numTexturePropertiesContrast.Focus()
    End Sub

    Private Sub numTexturePropertiesContrast_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles numTexturePropertiesContrast.KeyDown
        If e.KeyCode <> System.Windows.Forms.Keys.Enter Then Exit Sub
        Me.numTexturePropertiesPlacingPointX.Focus()
    End Sub

    Private Sub numTexturePropertiesPlacingPointX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles numTexturePropertiesPlacingPointX.KeyDown
        If e.KeyCode <> System.Windows.Forms.Keys.Enter Then Exit Sub
        Me.numTexturePropertiesPlacingPointY.Focus()
    End Sub

    Private Sub numTexturePropertiesPlacingPointY_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles numTexturePropertiesPlacingPointY.KeyDown
        If e.KeyCode <> System.Windows.Forms.Keys.Enter Then Exit Sub
        Me.numTexturePropertiesWidth.Focus()
    End Sub

    Private Sub numTexturePropertiesWidth_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles numTexturePropertiesWidth.KeyDown
        If e.KeyCode <> System.Windows.Forms.Keys.Enter Then Exit Sub
        Me.numTexturePropertiesHeight.Focus()
    End Sub

    Private Sub numTexturePropertiesHeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles numTexturePropertiesHeight.KeyDown
        If e.KeyCode <> System.Windows.Forms.Keys.Enter Then Exit Sub
        Me.numTexturePropertiesRepeatOffset.Focus()
    End Sub

#End Region

#Region "Textures"
    ''' <summary>
    ''' Only SelectedFotoChanged is handled, and its payload is cast to FotomakrProject. Any other
    ''' payload type raises InvalidCastException.
    ''' </summary>
    Private Sub Project_Observe(ByVal aEnum As FotoMakrMessage, ByVal aObject As Object)
        Dim selectedProject As FotomakrProject
        Select Case aEnum
            Case FotoMakrMessage.SelectedFotoChanged
                selectedProject = CType(aObject, FotomakrProject)
        End Select
    End Sub

    Private Sub ClearPictureBoxTextures()
        Me.pnlTextures.AllowDrop = False
    End Sub

    ''' <summary>
    ''' RemoveHandler matches on the same method and instance, so it detaches exactly the handlers
    ''' attached with these AddressOf targets. A control in the area that is not an UltraPictureBox
    ''' makes the loop throw on the cast.
    ''' </summary>
    Private Sub RemoveTextureHandlers()
        For Each myulpic As UltraPictureBox In Me.pnlTextures.ClientArea.Controls
            RemoveHandler myulpic.MouseUp, AddressOf Me.PanelMouseUp
            RemoveHandler myulpic.MouseMove, AddressOf Me.PanelMouseMove
            RemoveHandler myulpic.MouseEnter, AddressOf Me.PanelMouseEnter
            RemoveHandler myulpic.MouseLeave, AddressOf Me.PanelMouseLeave
        Next myulpic
    End Sub

    ''' <summary>
    ''' Fills a reused pool of picture boxes with thumbnails of the given textures. The pool is
    ''' first grown to the project's total texture count, boxes are filled in list order, and any
    ''' surplus boxes are hidden. The list must not be longer than the pool, or the index lookup
    ''' throws and the error is shown in a message box.
    ''' </summary>
    Private Function TexturesAddTexturesToFlowLayoutManager(ByVal Project As FotomakrProject, ByVal NewTextureInformations As List(Of TextureInformation), ByVal myProgressBar As UltraProgressBar) As Boolean
        Try
            Project.ShowWaitForm(My.Resources.TexturesLoading)
            Me.UltraFlowLayoutManagerTextures.SuspendLayout()
            Me.pnlTextures.SuspendLayout()
            Me.pnlTextures.ClientArea.SuspendLayout()

            Dim controlIndex As Integer

            Me.Cursor = Cursors.WaitCursor

            ' The pool only grows and never shrinks. DoEvents after each new panel keeps the
            ' window responsive while many panels are created.
            While Me.pnlTextures.ClientArea.Controls.Count < Project.TextureInformations.Count
                AddTexturePanel(Me.pnlTextures.ClientArea.Controls.Count)
                System.Windows.Forms.Application.DoEvents()
            End While
            myProgressBar.Maximum = NewTextureInformations.Count
            myProgressBar.Value = 0
            myProgressBar.Step = 1
            myProgressBar.Visible = True

            controlIndex = 0
            For Each myTextureInfo As TextureInformation In NewTextureInformations
                myProgressBar.PerformStep()
                ' Boxes are reused by position. Tag receives the TextureInformation, so later
                ' handlers can find which texture a thumbnail stands for.
                Dim pb As UltraPictureBox = DirectCast(Me.pnlTextures.ClientArea.Controls(controlIndex), UltraPictureBox)
                With pb
                    .Width = 75
                    .Height = 75
                    Project.DrawTextureThumb(pb, myTextureInfo)
                    .Tag = myTextureInfo
                    .Visible = True
                End With
                controlIndex += 1
                ' Messages are pumped every 20 thumbnails to balance responsiveness against
                ' loading time.
                If 0 = controlIndex Mod 20 Then
                    System.Windows.Forms.Application.DoEvents()
                End If
            Next
            ' Example: a pool of 50 boxes filled from 30 textures hides boxes 30 to 49, so stale
            ' thumbnails from a previous load are not shown.
            While controlIndex < Me.pnlTextures.ClientArea.Controls.Count
                Me.pnlTextures.ClientArea.Controls.Item(controlIndex).Visible = False
                controlIndex += 1
            End While
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), My.Application.Info.AssemblyName)
        Finally
            ' Layouts resume in reverse order of suspension, and the wait form, progress bar and
            ' cursor are reset even after an error.
            Me.pnlTextures.ClientArea.ResumeLayout()
            Me.pnlTextures.ResumeLayout()
            Me.UltraFlowLayoutManagerTextures.ResumeLayout()
            myProgressBar.Visible = False
            Project.HideWaitForm()
            Me.Cursor = Cursors.Default
        End Try

        ' A full layout pass runs only once, after everything is resumed, so the flow layout
        ' arranges all visible thumbnails in a single pass.
        Me.UltraFlowLayoutManagerTextures.PerformLayout(True)

    End Function


    ''' <summary>
    ''' Passes every texture of the project. The list length then equals the pool size the callee
    ''' grows to, which satisfies its length precondition.
    ''' </summary>
    Private Sub FlowLayoutTexturesFromProject(ByVal Project As FotomakrProject, ByVal myProgressBar As UltraProgressBar)

        TexturesAddTexturesToFlowLayoutManager(Project, Project.TextureInformations.Values.ToList(), myProgressBar)

    End Sub


#End Region

End Class
