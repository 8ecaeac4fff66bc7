' Manages the strip of texture thumbnails in pnlTextures on the main window. Each tile is an
' UltraPictureBox whose Tag holds its TextureInformation, and every handler here reads that Tag to
' act on the texture. A left click or drag loads the texture, while a right click stores the
' clicked tile in popTexturesMenuRight.PopupControl.Tag; the menu buttons read it back to open the
' enlarged preview, open the category editor or remove the tile. Files dropped on the window
' become entries in Project.TextureInformations, and both adding and removing entries mark the
' project changed and save it.
Imports solvotec.CI
Imports solvotec.FotomakrProject
Imports Matrix.Studio.Tools.Fabric
Imports Gnostice.PDFOne
Imports System.Reflection

Imports Microsoft.Win32
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Imports System.Drawing.Imaging

Imports System.Drawing.Drawing2D
Imports System.Management
Imports Infragistics.Win.Misc
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinListView
Imports System.Collections.Concurrent

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form

#Region "Types & Enumerations"
    Public Enum TextureTest
        Fabric
        FabricDetail
        Surface
    End Enum

    ''' <summary>
    ''' Positive members equal the zoom percentage; the two negative members are not percentages but
    ''' mark the fit-all and fit-width modes.
    ''' </summary>
    Private Enum ZoomLevelEnum
        Zoom50 = 50
        Zoom75 = 75
        Zoom100 = 100
        Zoom150 = 150
        ZoomFitAll = -1
        ZoomFitWidth = -2
    End Enum
    ''' <summary>
    ''' NoRepeat sits below zero, while the X and Y offset modes take the values 0 and 1.
    ''' </summary>
    Private Enum RepeatMode
        NoRepeat = -1
        RepeatOffsetX = 0
        RepeatOffsetY = 1
    End Enum

    Private Delegate Sub SetPaletteDelegate(ByVal Palette As Palette)
    Private Delegate Sub ShowPaletteDelegate(ByVal Palette As Palette)
    Private Delegate Sub SelectIndexDelegate(ByVal Index As Integer)
#End Region

#Region "Methods Textures Management"

    ''' <summary>
    ''' Creates a 20 by 20 tile named "Texture" plus Index, adds it to pnlTextures and wires the
    ''' four mouse handlers. In developer mode it returns Nothing at once, with nothing created or
    ''' wired. The caller must set Tag to a TextureInformation, because every handler casts Tag. The
    ''' name matters because PopPictureBox removes the tile from the panel by this key.
    ''' </summary>
    Private Function AddTexturePanel(ByVal Index As Integer) As Infragistics.Win.UltraWinEditors.UltraPictureBox
        Dim panel As Infragistics.Win.UltraWinEditors.UltraPictureBox = Nothing
        If ForDeveloper Then
            Return panel
        Else
            panel = New Infragistics.Win.UltraWinEditors.UltraPictureBox
            pnlTextures.ClientArea.Controls.Add(panel)
            With panel
                .Name = String.Format("Texture{0}", Index)
                .Size = New Size(20, 20)
                .TabIndex = Index
                .UseAppStyling = False
                .UseOsThemes = Infragistics.Win.DefaultableBoolean.False
            End With
        End If
        ' Reached only when a tile was created, since the developer branch has already returned.
        AddHandler panel.MouseUp, AddressOf PanelMouseUp
        AddHandler panel.MouseMove, AddressOf PanelMouseMove
        AddHandler panel.MouseEnter, AddressOf PanelMouseEnter
        AddHandler panel.MouseLeave, AddressOf PanelMouseLeave
        panel.AllowDrop = False
        Return panel
    End Function
    ''' <summary>
    ''' Opens the category description editor for the tile passed as Sender. The tile's
    ''' TextureInformation goes on grpDesignDescriptionEditor.Tag, which becomes the popup's
    ''' PopupControl, so the Save handler can read it back. It shows a scaled preview, the project's
    ''' four category labels and the texture's four current values. Nothing happens in developer
    ''' mode.
    ''' </summary>
    Private Sub DesignDetail(ByVal Sender As Object, ByVal e As System.EventArgs)
        If ForDeveloper Then
        Else
            Dim textureBox As Infragistics.Win.UltraWinEditors.UltraPictureBox
            textureBox = CType(Sender, Infragistics.Win.UltraWinEditors.UltraPictureBox)
            Dim Informations As TextureInformation
            Informations = CType(textureBox.Tag, TextureInformation)
            Me.grpDesignDescriptionEditor.Tag = Informations

            Dim location, offset As Point
            location = textureBox.Location
            ' Centres the editor horizontally on the tile and lifts it by half its height, e.g.
            ' editor 300x200 and tile 20 wide give offset (140, 100).
            offset = New Size((grpDesignDescriptionEditor.Width - textureBox.Width) / 2, (grpDesignDescriptionEditor.Height) / 2)
            location = Point.Subtract(location, offset)

            ' GetThumbnailImage returns a separate image, so the preview stays valid after imgOrig
            ' is disposed at End Using.
            Using imgOrig As Image = Image.FromFile(Informations.FileName)
                If imgOrig IsNot Nothing Then
                    ' Scales so the longer side fills the matching picture-box side. For example,
                    ' an 800x400 image in a 200x200 box gives 200/800*800 = 200 by 400/800*200 =
                    ' 100.
                    picDesignDescriptionEditor.Image = imgOrig.GetThumbnailImage(imgOrig.Width / Math.Max(imgOrig.Width, imgOrig.Height) * picDesignDescriptionEditor.Width, imgOrig.Height / Math.Max(imgOrig.Width, imgOrig.Height) * picDesignDescriptionEditor.Height, Nothing, Nothing)
                End If
            End Using


            Me.lblLabelTextCategory1.Text = Project.LabelTextCategory1
            Me.lblLabelTextCategory2.Text = Project.LabelTextCategory2
            Me.lblLabelTextCategory3.Text = Project.LabelTextCategory3
            Me.lblLabelTextCategory4.Text = Project.LabelTextCategory4

            Me.txtCategoryValue1.Text = Informations.CategoryTexts.Category1Value
            Me.txtCategoryValue2.Text = Informations.CategoryTexts.Category2Value
            Me.txtCategoryValue3.Text = Informations.CategoryTexts.Category3Value
            Me.txtCategoryValue4.Text = Informations.CategoryTexts.Category4Value

            ' Comes after the four fields are filled, so Save starts disabled even if filling them
            ' raises ValueChanged.
            btnSaveTextureDescriptionEditor.Enabled = False
            Me.popDesignDescriptionEditor.PopupControl = Me.grpDesignDescriptionEditor
            ' location is relative to pnlTextures, so it is converted to screen coordinates for
            ' the popup.
            Me.popDesignDescriptionEditor.Show(pnlTextures.PointToScreen(location))
            Me.txtCategoryValue1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Clicking the enlarged preview swaps it for the editor. The sender is picBigDesign, whose Tag
    ''' was set in BigPicture, so the editor is placed relative to picBigDesign's location rather
    ''' than a tile's.
    ''' </summary>
    Private Sub PictureBoxEdition(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBigDesign.Click
        popBigDesign.Close()
        DesignDetail(sender, e)
    End Sub

    Private Sub RefreshTextureInformation(ByVal Informations As TextureInformation)
        ' With Or both conditions are evaluated, but only the check results matter here: the
        ' method does nothing without both a texture and a project.
        If Informations Is Nothing Or Project Is Nothing Then Exit Sub
        Dim info As TextureInformation
        ' Every control in the panel is cast to a tile, so the panel must hold only tiles with a
        ' TextureInformation Tag; every tile whose FileName matches is redrawn.
        For Each ctrl In pnlTextures.ClientArea.Controls
            Dim Panel As Infragistics.Win.UltraWinEditors.UltraPictureBox
            Panel = CType(ctrl, Infragistics.Win.UltraWinEditors.UltraPictureBox)
            info = CType(Panel.Tag, TextureInformation)
            If info.FileName = Informations.FileName Then
                Project.DrawTextureThumb(Panel, Informations)
            End If
        Next

    End Sub
    Private Sub PanelMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Dim panel As Infragistics.Win.UltraWinEditors.UltraPictureBox, Informations As TextureInformation
            panel = CType(sender, Infragistics.Win.UltraWinEditors.UltraPictureBox)
            Informations = CType(panel.Tag, TextureInformation)
            LoadTexture(Informations)
        ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' Trims the menu panel to end at the remove button, then remembers the clicked tile
            ' for the menu buttons below.
            Me.pnlTexturesMenuRight.Height = btnRemoveTextureFromList.Bottom
            popTexturesMenuRight.PopupControl.Tag = sender
            popTexturesMenuRight.Show()
        End If
    End Sub

    Private Sub btnShowDescriptionEditor_Click(sender As Object, e As System.EventArgs) Handles btnShowDescriptionEditor.Click
        Try
            ' The tile comes from the Tag set in PanelMouseUp; Finally closes the menu even when
            ' opening the editor fails.
            DesignDetail(popTexturesMenuRight.PopupControl.Tag, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            popTexturesMenuRight.Close()
        End Try
    End Sub

    Private Sub btnRemoveTextureFromList_Click(sender As System.Object, e As System.EventArgs) Handles btnRemoveTextureFromList.Click
        Try
            Dim VPopupControl As Infragistics.Win.UltraWinEditors.UltraPictureBox, informations As TextureInformation
            VPopupControl = CType(popTexturesMenuRight.PopupControl.Tag, Infragistics.Win.UltraWinEditors.UltraPictureBox)

            informations = CType(VPopupControl.Tag, TextureInformation)
            PopPictureBox(VPopupControl, informations)
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            popTexturesMenuRight.Close()
        End Try


    End Sub
    ''' <summary>
    ''' Drops the texture from the project dictionary by Key, removes the tile from the panel by
    ''' Name, disposes it and saves the project. Any exception is shown in a message box instead of
    ''' being passed on.
    ''' </summary>
    Private Sub PopPictureBox(picbox As Infragistics.Win.UltraWinEditors.UltraPictureBox, ByVal textureinfo As TextureInformation)
        Try
            Dim tmpti As TextureInformation = Nothing
            ' The TryRemove result is not checked, so the tile is still removed when the key is
            ' absent.
            Project.TextureInformations.TryRemove(textureinfo.Key, tmpti)
            pnlTextures.ClientArea.Controls.RemoveByKey(picbox.Name)
            picbox.Dispose()
            Project.Changed = True
            Project.Save()
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub PanelMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim panel As Infragistics.Win.UltraWinEditors.UltraPictureBox, Informations As TextureInformation
        panel = CType(sender, Infragistics.Win.UltraWinEditors.UltraPictureBox)
        Informations = CType(panel.Tag, TextureInformation)
        ' Every move with the left button held loads the texture and starts a copy drag carrying
        ' the TextureInformation as the drag data.
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            LoadTexture(Informations)
            panel.DoDragDrop(Informations, DragDropEffects.Copy)
        End If
    End Sub
    Private Sub PanelMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim panel As Infragistics.Win.UltraWinEditors.UltraPictureBox, Informations As TextureInformation
        panel = CType(sender, Infragistics.Win.UltraWinEditors.UltraPictureBox)
        Informations = CType(panel.Tag, TextureInformation)
        With panel
            .BorderStyle = UIElementBorderStyle.Solid
            .Appearance.BorderColor = Color.Gray

        End With
        ' The tooltip shows the texture's Name and is set anew on each enter.
        UltraToolTipManager1.SetUltraToolTip(panel, New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo With {.ToolTipText = Informations.Name})
    End Sub
    Private Sub PanelMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Panel As Infragistics.Win.UltraWinEditors.UltraPictureBox
        Panel = CType(sender, Infragistics.Win.UltraWinEditors.UltraPictureBox)
        Panel.BorderStyle = UIElementBorderStyle.Default
        ' Undoes PanelMouseEnter's border so only the hovered tile stays outlined.
        Panel.Appearance.ResetBorderColor()
    End Sub
#End Region
#Region "PopBigPicture"

    ''' <summary>
    ''' Shows a 300x300 rendering of the tile's texture in popBigDesign, just above the tile. It
    ''' does nothing while the description editor is open, and nothing in developer mode.
    ''' picBigDesign.Tag receives the texture so that clicking the preview can open the editor.
    ''' </summary>
    Private Sub BigPicture(sender As Object, e As EventArgs)
        If Not ForDeveloper Then
            If popDesignDescriptionEditor.IsDisplayed = True Then Exit Sub
            Dim panel As Infragistics.Win.UltraWinEditors.UltraPictureBox, informations As TextureInformation, location, offset As Point
            panel = CType(sender, Infragistics.Win.UltraWinEditors.UltraPictureBox)
            informations = CType(panel.Tag, TextureInformation)
            picBigDesign.Size = New System.Drawing.Size(300, 300)
            Me.picBigDesign.Tag = informations
            Project.DrawTextureThumb(Me.picBigDesign, informations)
            Me.popBigDesign.PopupControl = picBigDesign
            location = panel.Location
            ' Centres horizontally and places the preview above the tile, e.g. tile 20x20 gives
            ' offset (140, 300 - 20/3) ≈ (140, 293).
            offset = New Size((picBigDesign.Width - panel.Width) / 2, (picBigDesign.Height - (panel.Height / 3)))
            location = Point.Subtract(location, offset)

            Me.popBigDesign.Show(panel, pnlTextures.PointToScreen(location))
        End If
    End Sub

    Private Sub btnShowBigDesign_Click(sender As Object, e As System.EventArgs) Handles btnShowBigDesign.Click
        Try
            BigPicture(popTexturesMenuRight.PopupControl.Tag, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            popTexturesMenuRight.Close()
        End Try
    End Sub
#End Region

#Region "Controls desription Category"
    Private Sub btnCancelTextureDescriptionEditor_Click(sender As Object, e As EventArgs) Handles btnCancelTextureDescriptionEditor.Click
        popDesignDescriptionEditor.Close()
    End Sub
    ''' <summary>
    ''' Selecting all on focus lets typing replace the old value; the other three fields do the
    ''' same.
    ''' </summary>
    Private Sub txtCategoryValue1_GotFocus(sender As Object, e As EventArgs) Handles txtCategoryValue1.GotFocus
        txtCategoryValue1.SelectAll()
    End Sub
    ''' <summary>
    ''' Any edit in the four fields enables Save, which DesignDetail disables when it opens.
    ''' </summary>
    Private Sub txtCategoryValue1_ValueChanged(sender As Object, e As EventArgs) Handles txtCategoryValue1.ValueChanged
        Me.btnSaveTextureDescriptionEditor.Enabled = True
    End Sub
    Private Sub txtCategoryValue2_GotFocus(sender As Object, e As EventArgs) Handles txtCategoryValue2.GotFocus
        txtCategoryValue2.SelectAll()
    End Sub
    Private Sub txtCategoryValue2_ValueChanged(sender As Object, e As EventArgs) Handles txtCategoryValue2.ValueChanged
        Me.btnSaveTextureDescriptionEditor.Enabled = True
    End Sub
    Private Sub txtCategoryValue3_GotFocus(sender As Object, e As EventArgs) Handles txtCategoryValue3.GotFocus
        txtCategoryValue3.SelectAll()

    End Sub
    Private Sub txtCategoryValue3_ValueChanged(sender As Object, e As EventArgs) Handles txtCategoryValue3.ValueChanged
        Me.btnSaveTextureDescriptionEditor.Enabled = True
    End Sub
    Private Sub txtCategoryValue4_GotFocus(sender As Object, e As EventArgs) Handles txtCategoryValue4.GotFocus
        txtCategoryValue4.SelectAll()
    End Sub
    Private Sub txtCategoryValue4_ValueChanged(sender As Object, e As EventArgs) Handles txtCategoryValue4.ValueChanged
        Me.btnSaveTextureDescriptionEditor.Enabled = True
    End Sub


    Private Sub btnSaveTextureDescriptionEditor_Click(sender As Object, e As EventArgs) Handles btnSaveTextureDescriptionEditor.Click

        Dim informations As TextureInformation

        ' PopupControl is grpDesignDescriptionEditor, whose Tag DesignDetail set to the texture
        ' being edited.
        informations = CType(popDesignDescriptionEditor.PopupControl.Tag, TextureInformation)

        informations.CategoryTexts.Category1Value = Me.txtCategoryValue1.Text
        informations.CategoryTexts.Category2Value = Me.txtCategoryValue2.Text
        informations.CategoryTexts.Category3Value = Me.txtCategoryValue3.Text
        informations.CategoryTexts.Category4Value = Me.txtCategoryValue4.Text
        ' Only the category texts are saved here; the project itself is not marked changed.
        informations.CategoryTexts.Save()
        Me.popDesignDescriptionEditor.Close()

    End Sub

#End Region

#Region " Drag'N'Drop"


    ''' <summary>
    ''' Accepts any file-list drag as a copy; DragOver then checks whether the files are textures.
    ''' </summary>
    Private Sub MainWindow_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub



    Private Sub MainWindow_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' In developer mode drops are ignored.
        If ForDeveloper Then Exit Sub
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim Files() As String, ListAddedTexturesChange As New List(Of TextureInformation)
            Files = e.Data.GetData(DataFormats.FileDrop)
            For Each Name As String In Files

                ' Skips paths that no longer exist and any file ending in .DLL, in any case.
                If My.Computer.FileSystem.FileExists(Name) And Not (Name.ToUpper.EndsWith(".DLL")) Then
                    Dim TextureInfo = FotomakrProject.GetTextureInformation(Name)
                    If Not TextureInfo Is Nothing Then
                        ' The update function returns the new info, so dropping a file whose Key
                        ' already exists replaces the stored entry.
                        Project.TextureInformations.AddOrUpdate(TextureInfo.Key, TextureInfo, Function()
                                                                                                  Return TextureInfo
                                                                                              End Function)
                        ListAddedTexturesChange.Add(TextureInfo)
                    End If
                End If
            Next
            ' Only the newly dropped textures are added to the layout, and the project is saved
            ' only when at least one was accepted.
            If ListAddedTexturesChange.Count > 0 Then
                TexturesAddTexturesToFlowLayoutManager(Project, ListAddedTexturesChange, Me.UltraProgressBar)
                Project.Changed = True

                Project.Save()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Allows a copy as soon as one existing file yields texture information; otherwise the effect
    ''' ends as None. Unlike the drop handler, it applies no .DLL check.
    ''' </summary>
    Private Sub MainWindow_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim Files() As String, Name As String, Info As TextureInformation
            Files = e.Data.GetData(DataFormats.FileDrop)
            For Each Name In Files
                If My.Computer.FileSystem.FileExists(Name) Then
                    Info = FotomakrProject.GetTextureInformation(Name)
                    If Not (Info Is Nothing) Then
                        e.Effect = DragDropEffects.Copy
                        Exit Sub
                    End If
                End If
            Next
        End If
        e.Effect = DragDropEffects.None
    End Sub


#End Region


End Class
