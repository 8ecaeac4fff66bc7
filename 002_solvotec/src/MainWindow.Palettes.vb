' Manages the color palettes of the main window. Palette files from the application folder and the
' user's palette folder are loaded into the Palettes dictionary, keyed by file path, and listed in
' cboPalettes. The chosen palette's colors are drawn as a reusable pool of buttons in
' pnlPaletteColors. File-watcher events and dropped palette files all go through
' AddPaletteFromFile or RemovePaletteByFileName, which keep the dictionary and the combo in step
' and hand UI work to the UI thread through Invoke. Clicking a color button maps that color onto
' the selected object and refreshes the markers that show which palette colors are already mapped
' in the project.
Imports System.IO
Imports LanraRa
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinDock
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class MainWindow
    Inherits Form
    Implements IFotoMakr

#Region "Init Functions"
    ''' <summary>
    ''' Returns False only when the user palette folder can't be created, and then loads nothing. It
    ''' returns True even if no palette files are found.
    ''' </summary>
    Private Function LoadPalettes() As Boolean

        Dim strPalettePath = My.Computer.FileSystem.CombinePath(My.Application.Info.DirectoryPath, My.Resources.FolderName_Palettes)
        Dim strMyDocumentsPalettePath = My.Computer.FileSystem.CombinePath(ApplicationFolders.MyDocumentsApplication, My.Resources.FolderName_MyPalettes)

        Try
            If Not My.Computer.FileSystem.DirectoryExists(strMyDocumentsPalettePath) Then
                My.Computer.FileSystem.CreateDirectory(strMyDocumentsPalettePath)
            End If
        Catch objException As Exception
            MessageBox.Show(objException.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Dim objPalette As Palette
        ' The user folder is read before the application folder. Because keys are full paths,
        ' same-named files in the two folders are both added, and only a repeat of the same path
        ' is skipped. Files that Palette.Load returns Nothing for are ignored.
        For Each strPaletteFile In Fenmerel.Tools.GetFiles(strMyDocumentsPalettePath, My.Resources.Filter_Palette, My.Resources.Filter_Palette_Aco)
            objPalette = Palette.Load(strPaletteFile)
            If objPalette IsNot Nothing AndAlso Not Palettes.Keys.Contains(strPaletteFile) Then
                Palettes.Add(strPaletteFile, objPalette)
            End If
            ' DoEvents keeps the window responsive during a long load, but it also lets other
            ' queued events run before the loop finishes.
            Application.DoEvents()
        Next
        For Each strPaletteFile In Fenmerel.Tools.GetFiles(strPalettePath, My.Resources.Filter_Palette, My.Resources.Filter_Palette_Aco)
            objPalette = Palette.Load(strPaletteFile)
            If objPalette IsNot Nothing AndAlso Not Palettes.Keys.Contains(strPaletteFile) Then
                Palettes.Add(strPaletteFile, objPalette)
            End If
            Application.DoEvents()
        Next

        Return True
    End Function

#End Region

#Region "Events"

    Private Sub Project_SelectedObjectsIdsChangedEvent(ByVal objMessage As FotoMakrMessage, ByVal objParameter As Object)

        With objMessage

        End With
    End Sub

#End Region

    ''' <summary>
    ''' Finds the project slot whose mapped color matches the palette color exactly (distance 0) and
    ''' returns the first such key. It returns -1 when there is no project, no color map, or no
    ''' match. Callers use -1 to mean "not mapped, draw no marker".
    ''' </summary>
    Private Function GetColorSlotIdByName(ByVal objColor As PaletteColor) As Short
        If Project Is Nothing OrElse Project.MappedColorInformations Is Nothing Then Return -1
        Dim r = From c In Project.MappedColorInformations
                Where ColorInformation.GetDistance(c.Value.Color, objColor.ToColor) = 0
                Select c
        If r IsNot Nothing AndAlso r.Count <> 0 Then Return r.First.Key
        Return -1
    End Function

    ''' <summary>
    ''' Shows a palette's colors on the button pool. It can be called from any thread:
    ''' InvokeRequired is tested on the combo and the call is replayed through the form's Invoke,
    ''' which waits until the UI thread has run it.
    ''' </summary>
    Private Sub AddPaletteToUIAsync(ByVal objPalette As Palette)
        If objPalette Is Nothing Then Return
        If Me.cboPalettes.InvokeRequired Then
            Me.Invoke(Sub() AddPaletteToUIAsync(objPalette))
        Else
            Try
                Me.UltraFlowLayoutManagerPaletteColors.SuspendLayout()
                Me.pnlPaletteColors.SuspendLayout()
                Me.pnlPaletteColors.ClientArea.SuspendLayout()

                Me.pnlPaletteColors.AllowDrop = True

                ' The pool only grows and is never shrunk. Index i of the palette's colors is
                ' always drawn on button i, so the client area must hold only buttons made by
                ' AddColorButtonDynamic.
                While Me.pnlPaletteColors.ClientArea.Controls.Count < objPalette.Colors.Count
                    Me.AddColorButtonDynamic(Me.pnlPaletteColors.ClientArea.Controls.Count)
                End While

                Dim objUltraButton As UltraButton
                Dim i = 0

                For Each objColor In objPalette.Colors.Values
                    objUltraButton = Me.pnlPaletteColors.ClientArea.Controls(i)
                    Dim writtenId = GetColorSlotIdByName(objColor)
                    Dim imgColor As Bitmap = Nothing
                    ' Only colors already mapped in the project get the framed bitmap. The one
                    ' mapped to the selected object is ringed in HighlightColor, and the others in
                    ' light blue.
                    If writtenId <> -1 Then
                        Dim BackColor = If(Me.SelectedObjectId = writtenId, HighlightColor, Color.LightBlue)
                        imgColor = CreateColorBitmap(objUltraButton, True, objColor.ToColor(), BackColor)
                    End If
                    With objUltraButton
                        .Width = 20
                        .Height = 20
                        Me.UltraToolTipManager1.SetUltraToolTip(objUltraButton, New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo With {.ToolTipText = objColor.Name})
                        .Appearance.BackColor = objColor.Color
                        .Appearance.Image = imgColor
                        .Tag = objColor
                        ' The text color is picked for contrast with the swatch: black when
                        ' Intensity is above 127, and white otherwise.
                        .Appearance.ForeColor = If(objColor.Intensity > 127, Color.Black, Color.White)
                        .Visible = True
                    End With
                    i += 1

                Next

                ' Spare buttons are hidden rather than removed. For example, with 30 buttons and a
                ' 12-color palette, buttons 0 to 11 show colors and 12 to 29 are hidden.
                While (i < Me.pnlPaletteColors.ClientArea.Controls.Count)
                    Me.pnlPaletteColors.ClientArea.Controls(i).Visible = False
                    i += 1
                End While

            Finally
                ' Layout is resumed in the reverse of the suspend order, even if a button update
                ' throws. The forced PerformLayout then reflows the visible buttons once.
                Me.pnlPaletteColors.ClientArea.ResumeLayout()
                Me.pnlPaletteColors.ResumeLayout()
                Me.UltraFlowLayoutManagerPaletteColors.ResumeLayout()
            End Try
            Me.UltraFlowLayoutManagerPaletteColors.PerformLayout(True)

        End If
    End Sub

    ''' <summary>
    ''' Refreshes only the mapped-state markers of the selected palette, leaving colors, tooltips
    ''' and visibility as they are. It assumes AddPaletteToUIAsync has already made a button for
    ''' every color. Unlike that method, it rings the selected slot in yellow and other mapped
    ''' colors in steel blue.
    ''' </summary>
    Private Sub UpdateColorButtons()
        If Me.cboPalettes.SelectedItem Is Nothing Then Return
        Dim objPalette As Palette = Me.cboPalettes.SelectedItem.DataValue

        Dim objUltraButton As UltraButton
        Dim i = 0

        For Each objColor In objPalette.Colors.Values
            objUltraButton = Me.pnlPaletteColors.ClientArea.Controls(i)
            Dim writtenId = GetColorSlotIdByName(objColor)
            Dim imgColor As Bitmap = Nothing
            If writtenId <> -1 Then
                Dim BackColor = If(Me.SelectedObjectId = writtenId, Color.Yellow, Color.SteelBlue)
                imgColor = CreateColorBitmap(objUltraButton, True, objColor.ToColor(), BackColor)
            End If
            objUltraButton.Appearance.Image = imgColor
            i += 1

        Next
    End Sub

    ''' <summary>
    ''' Each new button is added to the client area first, so its index in Controls equals i, the
    ''' index that AddPaletteToUIAsync uses to pair it with a color.
    ''' </summary>
    Private Function AddColorButtonDynamic(ByVal i As Integer) As UltraButton
        Dim objUltraButton As New UltraButton
        Dim objAppearence As New Infragistics.Win.Appearance
        Dim objAppearenceHot As New Infragistics.Win.Appearance


        Me.pnlPaletteColors.ClientArea.Controls.Add(objUltraButton)
        With objUltraButton
            .AllowDrop = True
            .ButtonStyle = Infragistics.Win.UIElementButtonStyle.Flat
            .Name = My.Resources.Str_UltraButtonNamePrefix & i
            .ShowFocusRect = False
            .Size = New Size(20, 20)
            .TabIndex = i
            .UseAppStyling = False
            .UseOsThemes = DefaultableBoolean.[False]
        End With

        objAppearence.BackColor = Color.White
        objUltraButton.Appearance.BackColorDisabled = Color.Gray
        objUltraButton.Appearance = objAppearence
        objAppearenceHot.BorderColor = Color.White
        objAppearenceHot.BackColorDisabled = objAppearence.BackColorDisabled
        objUltraButton.HotTrackAppearance = objAppearenceHot
        objUltraButton.UseHotTracking = DefaultableBoolean.[True]

        ' Clicking maps the color, moving the mouse starts a drag of the color, and the two drag
        ' handlers accept dropped palette files.
        AddHandler objUltraButton.Click, AddressOf objUltraButton_Click
        AddHandler objUltraButton.MouseMove, AddressOf objUltraButton_MouseMove
        AddHandler objUltraButton.DragOver, AddressOf objUltraButton_DragOver
        AddHandler objUltraButton.DragDrop, AddressOf objUltraButton_DragDrop
        Return objUltraButton
    End Function


    ''' <summary>
    ''' Returns Nothing when Selected is False, which clears a button's image. Otherwise it draws
    ''' nested rectangles. For a 20×20 button these are black at 0,0 20×20, the highlight at 1,1
    ''' 18×18, black at 3,3 14×14 and the color at 4,4 12×12, giving a 1-pixel black border, a
    ''' 2-pixel highlight ring, a 1-pixel black ring and a 12×12 swatch.
    ''' </summary>
    Private Shared Function CreateColorBitmap(ByVal Button As UltraButton, ByVal Selected As Boolean, ByVal ActiveColor As Color, ByVal HighlightColor As Color) As Bitmap
        Dim img As Bitmap = Nothing
        If Selected Then
            img = New Bitmap(Button.Width, Button.Height)
            Using g = System.Drawing.Graphics.FromImage(img)
                Dim DrawRectangle = New Rectangle(0, 0, Button.Width, Button.Height)
                g.FillRectangle(New SolidBrush(Color.Black), DrawRectangle)
                DrawRectangle = New Rectangle(1, 1, Button.Width - 2, Button.Height - 2)
                g.FillRectangle(New SolidBrush(HighlightColor), DrawRectangle)
                DrawRectangle = New Rectangle(3, 3, Button.Width - 6, Button.Height - 6)
                g.FillRectangle(New SolidBrush(Color.Black), DrawRectangle)
                DrawRectangle = New Rectangle(4, 4, Button.Width - 8, Button.Height - 8)
                g.FillRectangle(New SolidBrush(ActiveColor), DrawRectangle)
            End Using
        End If
        Return img
    End Function
    Private Sub objUltraButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim objColorButton As UltraButton


        ' The button's Tag holds the PaletteColor set in AddPaletteToUIAsync. It is turned into
        ' the ColorInformation that the project stores.
        Dim objColor As ColorInformation = ColorInformation.ToColorInformation(DirectCast(DirectCast(sender, UltraButton).Tag, PaletteColor))

        For Each objColorButton In Me.pnlPaletteColors.ClientArea.Controls
            ' Only the clicked button gets a bitmap, because every other button gets Selected
            ' False and so has its image cleared.
            objColorButton.Appearance.Image = CreateColorBitmap(objColorButton, objColorButton Is sender, objColor.Color, MainWindow.HighlightColor)
        Next
        Dim R As Rect = Nothing
        ' The color is applied to the selected object before the history entry is written.
        ' UpdateColorButtons runs last so that its markers already include this new mapping.
        Project.MapColor(Me.picFoto, objColor, Me.SelectedObjectId, ZoomFactorValue, Me.Smooth, R)
        AddColorToHistory(Me.SelectedObjectId, objColor)
        UpdateColorButtons()


    End Sub

    Private Sub IntUpdateHexValue(ByVal id As Short)
        If Project Is Nothing Then Exit Sub
        Dim HasTexture = Project.MappedTextureInformations.ContainsKey(id)
        Dim HasColor = Project.MappedColorInformations.ContainsKey(id)
        Dim objColor = If(HasColor, Project.MappedColorInformations(id), Nothing)
    End Sub

    Private Sub objUltraButton_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        IntUpdateHexValue(Me.SelectedObjectId)
        ' Holding the left button while moving starts a copy drag that carries the button's
        ' PaletteColor. DoDragDrop returns only when the drag ends.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim btn = DirectCast(sender, UltraButton)

            btn.DoDragDrop(DirectCast(btn.Tag, PaletteColor), DragDropEffects.Copy)
        End If
    End Sub

    ''' <summary>
    ''' Loads or reloads one palette file and makes it the shown palette. EnableEvents is forced
    ''' True for the duration, and the earlier value is restored in Finally even when something
    ''' throws.
    ''' </summary>
    Private Sub AddPaletteFromFile(ByVal strFilename As String)
        If Not IsPaletteFileName(strFilename) Then Return
        Dim bEvents As Boolean = EnableEvents
        Try
            Me.EnableEvents = True
            Dim objSelectedPalette As Palette = If(Me.cboPalettes.SelectedIndex = -1, Nothing, Me.cboPalettes.Value)
            Dim objAcoPalette = Palette.Load(strFilename)
            If objAcoPalette IsNot Nothing Then
                ' On a reload, the old dictionary entry and combo entry are dropped first, so that
                ' Add won't hit a duplicate key and the combo won't list the file twice.
                If Palettes.ContainsKey(strFilename) Then
                    Palettes.Remove(strFilename)
                    RemoveFromUIAsync(strFilename)
                End If
                Palettes.Add(strFilename, objAcoPalette)
                AddPalette(objAcoPalette)
                ' AddPalette appends to the combo, so the palette is its last entry.
                ChangeSelectedIndexAsync(Me.cboPalettes.Items.Count - 1)
            Else
                ' When loading fails, the palette is removed from the dictionary and the combo,
                ' and the first palette in dictionary order is shown instead.
                Palettes.Remove(strFilename)
                RemoveFromUIAsync(strFilename)
                ChangeSelectedIndexAsync(0)
                objAcoPalette = Palettes.Values(0)
            End If
            ' The button pool is rebuilt for whichever palette ended up selected, either the new
            ' one or the fallback.
            AddPaletteToUIAsync(objAcoPalette)
        Finally
            Me.EnableEvents = bEvents
        End Try

    End Sub

    ''' <summary>
    ''' Every change to a file in the watched folder triggers a full reload of that file, and
    ''' AddPaletteFromFile ignores names that are not palette files.
    ''' </summary>
    Private Sub FileSystemWatcherPalettes_Changed(sender As Object, e As System.IO.FileSystemEventArgs) Handles FileSystemWatcherPalettes.Changed
        AddPaletteFromFile(e.FullPath)
    End Sub

    Private Shared Function IsPaletteFileName(ByVal strFilename As String) As Boolean
        ' Both sides are upper-cased before comparing, so any casing of the file name matches as
        ' long as the resource extensions are upper case. Or evaluates both tests.
        Return strFilename.ToUpper.EndsWith(My.Resources.Str_Aco_File_Extension) Or strFilename.ToUpper.EndsWith(My.Resources.Str_Palette_File_Extension)
    End Function


    ''' <summary>
    ''' Invoke is synchronous, so when called from a watcher thread this returns only after the
    ''' combo's selection has changed on the UI thread.
    ''' </summary>
    Private Sub ChangeSelectedIndexAsync(ByVal idx As Integer)
        If Me.cboPalettes.InvokeRequired Then
            Me.Invoke(Sub() ChangeSelectedIndexAsync(idx))
        Else
            Me.cboPalettes.SelectedIndex = idx
        End If
    End Sub

    Private Sub RemoveFromUIAsync(ByVal strFilename As String)
        If Me.cboPalettes.InvokeRequired Then
            Me.Invoke(Sub() RemoveFromUIAsync(strFilename))
        Else
            ' Entries are matched by the palette's own FileName. Only the first match is removed,
            ' and leaving the loop at once keeps the Items collection from being enumerated after
            ' it has changed.
            For Each objValueListEntry In Me.cboPalettes.Items
                If DirectCast(objValueListEntry.DataValue, Palette).FileName = strFilename Then
                    Me.cboPalettes.Items.Remove(objValueListEntry)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Unknown paths are ignored. The combo entry goes before the dictionary entry, and only if the
    ''' removed palette was the one shown is the selection moved to index 0 and the first remaining
    ''' palette drawn.
    ''' </summary>
    Private Sub RemovePaletteByFileName(ByVal strFilename As String)
        If Not Palettes.ContainsKey(strFilename) Then Return
        Dim bEvents As Boolean = EnableEvents
        Try
            Me.EnableEvents = True
            Dim objPalette = Palettes(strFilename)
            ' This is a reference comparison, so it has to be made before the entry is removed.
            Dim bDeletingSelectedEntry = objPalette Is Me.cboPalettes.Value
            RemoveFromUIAsync(strFilename)
            Palettes.Remove(strFilename)
            If bDeletingSelectedEntry Then
                ChangeSelectedIndexAsync(0)
                AddPaletteToUIAsync(Palettes.Values(0))
            End If
        Catch objException As Exception
            MessageBox.Show(objException.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.EnableEvents = bEvents
        End Try

    End Sub

    ''' <summary>
    ''' Unlike AddPaletteFromFile, a created file is keyed by the loaded palette's FileName and is
    ''' only listed. The selection and the color buttons stay as they are. An existing entry under
    ''' the same name is first removed through RemovePaletteByFileName, which may move the selection
    ''' to index 0.
    ''' </summary>
    Private Sub FileSystemWatcherPalettes_Created(sender As Object, e As System.IO.FileSystemEventArgs) Handles FileSystemWatcherPalettes.Created
        If Not IsPaletteFileName(e.FullPath) Then Return
        Dim objAcoPalette = Palette.Load(e.FullPath)
        If objAcoPalette IsNot Nothing Then
            Dim bEvents As Boolean = EnableEvents
            Try
                Me.EnableEvents = True
                If Palettes.ContainsKey(objAcoPalette.FileName) Then
                    RemovePaletteByFileName(objAcoPalette.FileName)
                End If
                Palettes.Add(objAcoPalette.FileName, objAcoPalette)
                AddPalette(objAcoPalette)
            Finally
                Me.EnableEvents = bEvents
            End Try

        End If
    End Sub

    Private Sub FileSystemWatcherPalettes_Deleted(sender As Object, e As System.IO.FileSystemEventArgs) Handles FileSystemWatcherPalettes.Deleted
        If Not IsPaletteFileName(e.FullPath) Then Return
        RemovePaletteByFileName(e.FullPath)
    End Sub

    ''' <summary>
    ''' Copies the palette file into the user's palette folder, replacing one of the same name,
    ''' and returns the copy's path.
    ''' </summary>
    Private Shared Function AddToMyPalettes(ByVal strFilename As String) As String
        Dim strTargetPath = My.Computer.FileSystem.CombinePath(ApplicationFolders.MyDocumentsApplication, My.Resources.FolderName_MyPalettes)
        Dim strCopy = My.Computer.FileSystem.CombinePath(strTargetPath, My.Computer.FileSystem.GetName(strFilename))
        ' For a name that is not a palette file, nothing is copied, but the target path is still
        ' returned.
        If IsPaletteFileName(strFilename) Then
            My.Computer.FileSystem.CopyFile(strFilename, strCopy, True)
        End If
        Return strCopy
    End Function

    ''' <summary>
    ''' Watcher events are switched off while dropped files are copied and loaded, so any events for
    ''' these copies are not handled on top of AddPaletteFromFile. The outer Finally always switches
    ''' them back on, even after an error. An error shows a message and skips the rest of the
    ''' dropped files.
    ''' </summary>
    Private Sub HandlePaletteDrop(ByVal e As System.Windows.Forms.DragEventArgs)
        Try
            Try
                FileSystemWatcherPalettes.EnableRaisingEvents = False
                If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                    Dim objFiles() As String = e.Data.GetData(DataFormats.FileDrop)
                    For Each objFile In objFiles
                        If IsPaletteFileName(objFile) Then
                            ' The palette is registered under the path of the copy.
                            AddPaletteFromFile(AddToMyPalettes(objFile))
                        End If
                    Next
                End If
            Catch objException As Exception
                MessageBox.Show(objException.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Finally
            FileSystemWatcherPalettes.EnableRaisingEvents = True
        End Try


    End Sub

    ''' <summary>
    ''' The color buttons, pnlPalettes and pnlPaletteColors all send drops and drag-overs to the
    ''' same two helpers, so each surface accepts palette files in the same way.
    ''' </summary>
    Private Sub objUltraButton_DragDrop(sender As System.Object, e As System.Windows.Forms.DragEventArgs)
        HandlePaletteDrop(e)
    End Sub

    Private Sub pnlPalettes_DragDrop(sender As System.Object, e As System.Windows.Forms.DragEventArgs) Handles pnlPalettes.DragDrop
        HandlePaletteDrop(e)
    End Sub

    ''' <summary>
    ''' The drag shows Copy if at least one dragged file has a palette extension. Otherwise it shows
    ''' None. On drop, files without a palette extension are skipped.
    ''' </summary>
    Private Shared Sub HandlePaletteDragOver(ByVal e As System.Windows.Forms.DragEventArgs)
        Dim objDragDropEffect = DragDropEffects.None
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim objFiles() As String = e.Data.GetData(DataFormats.FileDrop)
            For Each objFile In objFiles
                If IsPaletteFileName(objFile) Then
                    objDragDropEffect = DragDropEffects.Copy
                    Exit For
                End If
            Next
        End If
        e.Effect = objDragDropEffect
    End Sub

    Private Sub objUltraButton_DragOver(sender As System.Object, e As System.Windows.Forms.DragEventArgs)
        HandlePaletteDragOver(e)
    End Sub

    Private Sub pnlPalettes_DragOver(sender As System.Object, e As System.Windows.Forms.DragEventArgs) Handles pnlPalettes.DragOver
        HandlePaletteDragOver(e)
    End Sub

    Private Sub pnlPaletteColors_DragDrop(sender As System.Object, e As System.Windows.Forms.DragEventArgs) Handles pnlPaletteColors.DragDrop
        HandlePaletteDrop(e)
    End Sub

    Private Sub pnlPaletteColors_DragOver(sender As System.Object, e As System.Windows.Forms.DragEventArgs) Handles pnlPaletteColors.DragOver
        HandlePaletteDragOver(e)
    End Sub


    ''' <summary>
    ''' Builds one label/value text for each of the four categories and joins them with "|". It then
    ''' splits and re-joins with RemoveEmptyEntries so that empty segments vanish; for example,
    ''' "A||B|" becomes "A|B". When nothing is left, the texture's name is used.
    ''' </summary>
    Private Shared Function GetTextureText(ByVal objProject As FotomakrProject, ByVal objTexture As TextureInformation) As String
        Dim strKeywords = String.Join("|", {GetKeywordString(objProject.LabelTextCategory1, objTexture.CategoryTexts.Category1Value), GetKeywordString(objProject.LabelTextCategory2, objTexture.CategoryTexts.Category2Value), GetKeywordString(objProject.LabelTextCategory3, objTexture.CategoryTexts.Category3Value), GetKeywordString(objProject.LabelTextCategory4, objTexture.CategoryTexts.Category4Value)})
        Dim strToolTipText = String.Join("|", strKeywords.Split(New String() {"|"}, StringSplitOptions.RemoveEmptyEntries))
        If Not String.IsNullOrEmpty(strToolTipText) Then
            Return strToolTipText
        Else
            Return objTexture.Name
        End If

    End Function


    ''' <summary>
    ''' A color that came from a palette is shown as "palette / color". Any other color is shown as
    ''' its color-system name and values, and the fourth value is added only when it has one.
    ''' </summary>
    Private Shared Function GetColorText(ByVal objColor As ColorInformation) As String
        Dim strToolTipText = String.Empty
        If objColor.FromPalette Then
            strToolTipText = String.Format("{0}{1}{2}", objColor.PaletteName, " / ", objColor.ColorName)
        Else
            strToolTipText = String.Format(My.Resources.Str_ColorSystemToolTip, objColor.ColorSystem.ToString, objColor.ColorSystemValue1, objColor.ColorSystemValue2, objColor.ColorSystemValue3, If(Not objColor.ColorSystemValue4.HasValue, String.Empty, String.Format(My.Resources.Str_ColorSystemValue4ToolTip, objColor.ColorSystemValue4.ToString())))
        End If
        Return strToolTipText
    End Function


    Private Shared Function GetKeywordString(ByVal strLabel As String, ByVal strValue As String) As String
        Dim str = String.Format(My.Resources.Str_LabelValue_TooltipText, strLabel, strValue)
        ' When the formatted text begins with the separator resource, its first two characters are
        ' cut off.
        If str.StartsWith(My.Resources.Str_LabelValueSeparator) Then str = str.Substring(2)
        Return str
    End Function

    Private Shared Function GetPrintLogo() As Drawing.Image
        Dim objVersion As CI.CI.fotomakrVersion = CI.CI.fotomakrVersion.Free
        objVersion = CI.CI.fotomakrVersion.Free
        Return CI.CI.GetPrintLogo(objVersion)
    End Function
End Class
