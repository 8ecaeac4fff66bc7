' Keeps the strip of object thumbnails in sync with the current photo project and feeds
' drag-and-drop colour and texture assignments into it. PopulateObjectThumbs lays objects onto the
' panels in order, and each thumb's Tag holds its object index. The click, drop and mouse handlers
' and SelectedObjectId read that index back to highlight, map or remove objects and then redraw
' the photo. Hide/ShowThumbEvents detach and attach those handlers as a pair. A palettes part
' loads palettes into a combo box, guarding with ProjectChanging so that filling the list does not
' change the active palette.
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors

Imports LanraRa
Imports Gnostice.PDFOne
Imports Gnostice.PDFOne.PDFPrinter
Imports System.Drawing.Printing

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form
    Implements IFotoMakr

    ''' <summary>
    ''' Alpha 127 of 255 makes the highlight half-transparent, both on the thumb background and on
    ''' the object painted in the scene.
    ''' </summary>
    Private Shared ReadOnly HighlightColor As Color = Color.FromArgb(127, 221, 184, 58)
    ''' <summary>
    ''' Index of the selected object in Scene.Objects, not its ObjectID; -1 means nothing is
    ''' selected.
    ''' </summary>
    Private selectedObjectIdField As Short
    Private palettesField As Dictionary(Of String, Palette)
#Region "Properties"


    ''' <summary>
    ''' The setter highlights the thumb whose Tag equals the value and clears the others, then
    ''' redraws the photo. If no thumb carries the value and it is not -1, every highlight is
    ''' cleared but the stored index keeps its old value.
    ''' </summary>
    Public Property SelectedObjectId() As Short
        Get
            Return selectedObjectIdField
        End Get

        Set(ByVal value As Short)
            If VisualDesignOnly Then Return
            ' -1 stands for no selection: every thumb loses its highlight.
            If value = -1 Then selectedObjectIdField = -1
            For Each panel As UltraPanel In pnlObjectThumbs.ClientArea.Controls
                For Each ctrl In panel.ClientArea.Controls
                    If ctrl.GetType() Is GetType(UltraPictureBox) Then
                        Dim pic As UltraPictureBox = DirectCast(ctrl, UltraPictureBox)
                        ' Tags are checked with IsNumeric because thumbs whose panels were never
                        ' populated may carry no index yet.
                        If IsObjectThumbPictureBox(pic) AndAlso IsNumeric(pic.Tag) Then
                            Dim id As Short = CShort(pic.Tag)
                            HighlightThumb(pic, id, id = value)

                            If (id = value) Then selectedObjectIdField = value
                        End If
                    End If
                Next
            Next

            ' Runs on every assignment, even when the index is unchanged, so re-assigning the same
            ' id forces a repaint.
            RedrawFoto()
        End Set
    End Property
#End Region

#Region "Populate Controls"


    ''' <summary>
    ''' Detaches the four thumb handlers from every picture box. RemoveHandler on a handler that is
    ''' not attached does nothing, so calling this twice is harmless.
    ''' </summary>
    Private Sub HideThumbEvents()
        If VisualDesignOnly Then Return
        For Each panel As UltraPanel In pnlObjectThumbs.ClientArea.Controls
            For Each ctrl In panel.ClientArea.Controls
                If ctrl.GetType() Is GetType(UltraPictureBox) Then
                    Dim pic As UltraPictureBox = DirectCast(ctrl, UltraPictureBox)
                    RemoveHandler pic.Click, AddressOf ObjectThumbPictureBox_Click
                    RemoveHandler pic.DragDrop, AddressOf ObjectThumbPictureBox_DragDrop
                    RemoveHandler pic.DragOver, AddressOf ObjectThumbPictureBox_DragOver
                    RemoveHandler pic.MouseDown, AddressOf ObjectThumbPictureBox_MouseDown
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Attaches the thumb handlers and selects object 0. Calling it twice without HideThumbEvents
    ''' in between would attach each handler twice, so a click would run twice.
    ''' </summary>
    Private Sub ShowThumbEvents()
        If VisualDesignOnly Then Return
        For Each panel As UltraPanel In pnlObjectThumbs.ClientArea.Controls
            For Each ctrl In panel.ClientArea.Controls
                If ctrl.GetType() Is GetType(UltraPictureBox) Then
                    Dim pic As UltraPictureBox = DirectCast(ctrl, UltraPictureBox)
                    AddHandler pic.Click, AddressOf ObjectThumbPictureBox_Click
                    AddHandler pic.DragDrop, AddressOf ObjectThumbPictureBox_DragDrop
                    AddHandler pic.DragOver, AddressOf ObjectThumbPictureBox_DragOver
                    AddHandler pic.MouseDown, AddressOf ObjectThumbPictureBox_MouseDown
                End If
            Next
        Next
        SelectedObjectId = 0
    End Sub

    ''' <summary>
    ''' Only SelectedFotoChanged is acted on, and for it data must be a FotomakrProject or the cast
    ''' throws.
    ''' </summary>
    Private Sub ProcessMessage(ByVal message As FotoMakrMessage, ByVal data As Object)
        Select Case message
            Case FotoMakrMessage.SelectedFotoChanged
                Dim fotoProject As FotomakrProject = DirectCast(data, FotomakrProject)
                PopulateObjectThumbs(fotoProject)
        End Select
    End Sub

    ''' <summary>
    ''' Shows objects found in current project in ObjectThumbs selection panel.
    ''' </summary>
    Private Sub PopulateObjectThumbs(ByVal fotoProject As FotomakrProject)
        If VisualDesignOnly Then Return

        ' With no photo every panel is hidden below.
        If fotoProject Is Nothing Then Return
        Try
            Dim i As Short = 0
            ' i counts panels, so panel i shows object i. For example, with 3 objects and 5
            ' panels, panels 0 to 2 are filled and shown and panels 3 and 4 are hidden.
            For Each panel As UltraPanel In pnlObjectThumbs.ClientArea.Controls
                Dim panelVisible As Boolean = ((fotoProject.Scene IsNot Nothing) AndAlso (i < fotoProject.Scene.ObjectCount))

                ' objects in project?
                If panelVisible Then
                    ' yes, populate thumb panel

                    For Each ctrl In panel.ClientArea.Controls
                        If ctrl.GetType() Is GetType(UltraPictureBox) Then
                            Dim pic As UltraPictureBox = DirectCast(ctrl, UltraPictureBox)
                            ' Background picture boxes also start with picObjectThumb, so this
                            ' test keeps them out of drawing and tagging; they are hidden in the
                            ' Else branch.
                            If IsObjectThumbPictureBox(pic) Then
                                fotoProject.DrawObjectThumb(pic, i)
                                pic.Visible = True
                                ' The Tag index is what every thumb handler and SelectedObjectId
                                ' later read back with CShort.
                                pic.Tag = i
                                If i = 0 Then
                                    ' The first object becomes the selection and its thumb is
                                    ' highlighted; other thumbs keep whatever highlight they had.
                                    HighlightThumb(pic, 0, True)
                                    selectedObjectIdField = 0
                                End If
                                ' Drops are turned off on freshly drawn thumbs, so the DragDrop
                                ' and DragOver handlers only act while something else enables
                                ' AllowDrop.
                                pic.AllowDrop = False
                            Else
                                pic.Visible = False
                            End If
                        ElseIf ctrl.GetType() Is GetType(UltraLabel) Then
                            Dim label As UltraLabel = DirectCast(ctrl, UltraLabel)
                            ' Indexes Objects by the same i, so each label names the object drawn
                            ' in its own panel.
                            label.Text = fotoProject.Scene.Objects(i).Info.Name
                        End If

                        ' Lets the form repaint between controls, so the strip fills in visibly
                        ' while a large scene loads.
                        Application.DoEvents()
                    Next
                End If

                ' show panel only if it holds an object
                panel.Visible = panelVisible

                i = i + 1S
            Next
        Catch ex As Exception
            ' Any failure ends the fill part-way, but UpdateThumbnails still runs afterwards.
            MessageBox.Show(ex.ToString(), My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        UpdateThumbnails()
    End Sub

    ''' <summary>
    ''' Toggles each picture box off and on, with DoEvents between, to force a repaint. Background
    ''' boxes end hidden, and object thumbs end visible even in panels that PopulateObjectThumbs
    ''' hid.
    ''' </summary>
    Private Sub UpdateThumbnails()
        If VisualDesignOnly Then Return

        For Each panel As UltraPanel In pnlObjectThumbs.ClientArea.Controls
            For Each ctrl In panel.ClientArea.Controls
                If ctrl.GetType() Is GetType(UltraPictureBox) Then
                    Dim pic As UltraPictureBox = DirectCast(ctrl, UltraPictureBox)
                    pic.Visible = False
                    Application.DoEvents()
                    pic.Visible = IsObjectThumbPictureBox(pic)
                End If
            Next
        Next
    End Sub

#End Region
#Region "ObjectThumbs"

    ''' <summary>
    ''' For example, picObjectThumb3 passes while picObjectThumbBackground3 fails, because the
    ''' longer background prefix is excluded.
    ''' </summary>
    Private Shared Function IsObjectThumbPictureBox(ByVal pb As UltraPictureBox) As Boolean
        Return pb.Name.StartsWith("picObjectThumb") = True And pb.Name.StartsWith("picObjectThumbBackground") = False
    End Function

    Private Shared Function IsThumbBackgroundPictureBox(ByVal pb As UltraPictureBox) As Boolean
        Return pb.Name.StartsWith("picObjectThumbBackground")
    End Function

    Private Sub ObjectThumbPictureBox_Click(ByVal sender As Object, ByVal e As EventArgs)
        If VisualDesignOnly Then
            Return
        End If
        ' The sender's Tag is the object index set by PopulateObjectThumbs.
        Dim objectNr As Short = CShort(DirectCast(sender, UltraPictureBox).Tag)
        For Each panel As UltraPanel In pnlObjectThumbs.ClientArea.Controls
            For Each ctrl In panel.ClientArea.Controls
                If ctrl.GetType() Is GetType(UltraPictureBox) Then
                    Dim pic As UltraPictureBox = DirectCast(ctrl, UltraPictureBox)
                    Dim id As Short = CShort(pic.Tag)
                    ' Only the first picture box found in each panel is checked; if it is not an
                    ' object thumb, the rest of that panel is skipped.
                    If Not IsObjectThumbPictureBox(pic) Then Exit For
                    ' Tags at or beyond ObjectCount belong to panels left from an earlier, larger
                    ' scene, so they are not highlighted.
                    If id <> -1 AndAlso id < Project.Scene.ObjectCount Then
                        HighlightThumb(pic, id, objectNr = id)
                    End If

                    Exit For
                End If
            Next
        Next

        ' Goes through the property, so highlights are applied again and the photo is redrawn
        ' before the texture is loaded.
        SelectedObjectId = objectNr
        ' redraw foto
        Dim tex As TextureInformation = Nothing
        ' TryGetValue leaves tex as Nothing when no texture is mapped to this index, and
        ' LoadTexture then receives Nothing.
        Project.MappedTextureInformations.TryGetValue(objectNr, tex)
        LoadTexture(tex)
        SendMessage(FotoMakrMessage.RedrawFoto, Project)
    End Sub

    ''' <summary>
    ''' Marks one object both in the scene and on its thumb. It returns early when there is no
    ''' project or scene, when pic is missing, or when thumbNr is -1 or not below ObjectCount.
    ''' </summary>
    Private Sub HighlightThumb(ByVal pic As UltraPictureBox, ByVal thumbNr As Short, ByVal highlight As Boolean)
        If VisualDesignOnly Then
            Return
        End If
        If Project Is Nothing OrElse pic Is Nothing OrElse thumbNr = -1 OrElse Project.Scene Is Nothing Then
            Return
        End If

        If thumbNr >= Project.Scene.ObjectCount Then
            Return
        End If
        ' With a single object nothing is highlighted, neither in the scene nor on the thumb.
        If Project.Scene.ObjectCount > 1 Then
            Project.Scene.Objects(thumbNr).Highlight(highlight, HighlightColor, True)

            ' App styling is turned off while highlighted so the custom back and border colours
            ' show, and turned back on to restore the themed look.
            pic.UseAppStyling = Not highlight
            pic.Appearance.BackColor = If(highlight, HighlightColor, Color.Black)
            pic.BorderStyle = If(highlight, UIElementBorderStyle.Rounded4Thick, UIElementBorderStyle.None)
            pic.Appearance.BorderColor = If(highlight, HighlightColor, Color.Black)
            pic.BorderShadowDepth = 3
            pic.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Returns the object thumb of the panel whose Tag equals objectNr. If no panel or thumb
    ''' matches, First throws, the error is shown in a message box, and Nothing is returned.
    ''' </summary>
    Private Function FindPicture(ByVal objectNr As Short) As UltraPictureBox
        Try
            Dim panels As List(Of UltraPanel) = (From ctrl In pnlObjectThumbs.ClientArea.Controls.Cast(Of Object)() Select TryCast(ctrl, UltraPanel)).ToList()
            ' The match is on the panel's Tag, not on the picture box's Tag that
            ' PopulateObjectThumbs sets.
            Dim ctrlCollection As Control.ControlCollection = (From panel As UltraPanel In panels Where panel.Tag = objectNr Select panel.ClientArea.Controls).First()
            Return (From ctrl In ctrlCollection.Cast(Of Object)() Where TypeOf ctrl Is UltraPictureBox AndAlso IsObjectThumbPictureBox(DirectCast(ctrl, UltraPictureBox)) Select TryCast(ctrl, UltraPictureBox)).First()
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' After a texture is mapped, the thumb for that object is hidden; the texture argument is not
    ''' read.
    ''' </summary>
    Private Sub MapObjectCallbackTexture(ByVal objectNr As Short, ByVal texture As TextureInformation)
        Try
            Dim pic As UltraPictureBox = FindPicture(objectNr)

            pic.Visible = False
            Return
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the texture callback: the matching thumb is hidden and the colour argument is not
    ''' read.
    ''' </summary>
    Private Sub MapObjectCallbackColor(ByVal objectNr As Short, ByVal color As ColorInformation)
        Try
            Dim pic As UltraPictureBox = FindPicture(objectNr)

            pic.Visible = False
            Return
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ObjectThumbPictureBox_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs)
        If VisualDesignOnly Then Return

        Try
            ' The object is looked up by thumb index, but MapColor and MapTexture below receive
            ' its ObjectID.
            Dim objectNr As Short = CShort(DirectCast(sender, UltraPictureBox).Tag)
            Dim obj As LanraRa.Object = Project.Scene.Objects(objectNr)
            If obj Is Nothing Then
                Return
            End If

            Dim actualFormat As Type = Nothing

            Dim region As New Rect
            ' The formats are tried in this order: palette colour, then ColorInformation, then
            ' TextureInformation. A payload offering several formats is handled by the first
            ' match, and a palette colour is converted to ColorInformation before mapping.
            If TryGetPaletteColor(e.Data, actualFormat) Then
                Dim c1 As ColorInformation = ColorInformation.ToColorInformation(DirectCast(e.Data.GetData(actualFormat), PaletteColor))
                ' The current zoom and smoothing settings are passed so the mapped result matches
                ' what is displayed on picFoto.
                Project.MapColor(picFoto, c1, obj.ObjectID, ZoomFactorValue, Smooth, region)
                MapObjectCallbackColor(objectNr, c1)
                RedrawFoto()
            ElseIf TryGetColorInformation(e.Data, actualFormat) Then
                Dim c2 As ColorInformation = DirectCast(e.Data.GetData(actualFormat), ColorInformation)
                Project.MapColor(picFoto, c2, obj.ObjectID, ZoomFactorValue, Smooth, region)
                MapObjectCallbackColor(objectNr, c2)
                RedrawFoto()
            ElseIf TryGetTextureInformation(e.Data, actualFormat) Then
                Dim ti As TextureInformation = DirectCast(e.Data.GetData(actualFormat), TextureInformation)
                Project.MapTexture(picFoto, ti, obj.ObjectID, ZoomFactorValue, Smooth, region)
                MapObjectCallbackTexture(objectNr, ti)
                RedrawFoto()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ObjectThumbPictureBox_DragOver(ByVal sender As Object, ByVal e As DragEventArgs)
        ' Copy is offered only when the thumb's object exists and the data holds one of the three
        ' formats DragDrop accepts; anything else shows the no-drop cursor.
        Dim effect As DragDropEffects = DragDropEffects.None
        Dim objectNr As Short = CShort(DirectCast(sender, UltraPictureBox).Tag)
        Dim obj As LanraRa.Object = Project.Scene.Objects(objectNr)
        If obj IsNot Nothing Then
            If TryGetPaletteColor(e.Data) OrElse TryGetColorInformation(e.Data) OrElse TryGetTextureInformation(e.Data) Then
                effect = DragDropEffects.Copy
            End If
        End If
        e.Effect = effect
    End Sub

    ''' <summary>
    ''' A right-click opens the remove popup and leaves the selection unchanged.
    ''' </summary>
    Private Sub ObjectThumbPictureBox_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            Dim objectNr As Short = CShort(DirectCast(sender, UltraPictureBox).Tag)
            Dim obj As LanraRa.Object = Project.Scene.Objects(objectNr)
            If obj IsNot Nothing Then
                ' The ObjectID, not the thumb index, is stored in the button's Tag for the remove
                ' action to use.
                btnRemoveObject.Tag = obj.ObjectID
                popObjectRemove.Show()
            End If
        End If
    End Sub

#End Region
#Region "ObjectThumb1"

    ''' <summary>
    ''' Clears the removed object's thumb image and hides it. It stops quietly when FindPicture
    ''' found nothing, since FindPicture has already reported that.
    ''' </summary>
    Private Sub RemoveObjectCallbackThumb(ByVal objectNr As Short)
        Dim pic As UltraPictureBox = FindPicture(objectNr)
        If pic Is Nothing Then Exit Sub
        pic.Image = Nothing
        pic.Visible = False
    End Sub

#End Region
#Region "ObjectThumb2"

#End Region
#Region "Palettes"

    Private WithEvents FileSystemWatcherPalettes As IO.FileSystemWatcher

    ''' <summary>
    ''' Created empty on first read, so callers never get Nothing. Setting Nothing just makes the
    ''' next read start a new empty dictionary.
    ''' </summary>
    Public Property Palettes As Dictionary(Of String, Palette)
        Get
            If palettesField Is Nothing Then
                palettesField = New Dictionary(Of String, Palette)
            End If
            Return palettesField
        End Get
        Set(ByVal value As Dictionary(Of String, Palette))
            palettesField = value
        End Set
    End Property

    ''' <summary>
    ''' Palettes must be loaded before they are listed. The watcher is created last and uses the
    ''' form as SynchronizingObject, so its file events are raised on the UI thread.
    ''' </summary>
    Private Sub InitPalettes()
        LoadPalettes()
        PopulatePalettes()
        ' watch folder for new palettes
        FileSystemWatcherPalettes = New IO.FileSystemWatcher(My.Computer.FileSystem.CombinePath(ApplicationFolders.MyDocumentsApplication, My.Resources.PaletteFolder)) With {.EnableRaisingEvents = True, .Filter = My.Resources.PaletteFilter, .SynchronizingObject = Me}
    End Sub

    Private Sub cboPalettes_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cboPalettes.MouseWheel
        ' Without Ctrl the combo keeps its normal wheel behaviour.
        If My.Computer.Keyboard.CtrlKeyDown Then
            SwitchPalettesMouseWheel(sender, e)
            ' To avoid SelectedValueChanged we have to prevent control from handling its own mouse wheel event
            DirectCast(e, HandledMouseEventArgs).Handled = True
        End If
    End Sub

    Private Sub cboPalettes_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboPalettes.ValueChanged
        ' ProjectChanging is set while the list is being filled, so adding items does not trigger
        ' SelectPalette. Removing the selected palette leaves no selection until another is chosen.
        If ProjectChanging OrElse cboPalettes.SelectedItem Is Nothing Then Return

        ' The item's DataValue is the Palette object stored by AddPalette, not its name.
        AddPaletteToUIAsync(DirectCast(cboPalettes.SelectedItem.DataValue, Palette))
    End Sub

    ''' <summary>
    ''' May be called from any thread; off the UI thread it re-invokes itself through Invoke.
    ''' </summary>
    Private Sub AddPalette(ByVal p As Palette)
        If cboPalettes.InvokeRequired Then
            Dim a As New SetPaletteDelegate(AddressOf AddPalette)
            Invoke(a, New Object() {p})
        Else
            ' The previous flag value is restored instead of cleared, so a call made from
            ' PopulatePalettes leaves the flag set until the whole fill is done.
            Dim value As Boolean = ProjectChanging
            Try
                ProjectChanging = True
                ' The palette is the data value and its name is the display text, which is what
                ' ValueChanged casts back to Palette.
                cboPalettes.Items.Add(p, p.Name)
            Finally
                ProjectChanging = value
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Marshals to the UI thread like AddPalette, because the combo box may only be changed on the
    ''' thread that owns it.
    ''' </summary>
    Private Sub ClearPalettes()
        If cboPalettes.InvokeRequired Then
            Dim cpc As New LoadFramePhaseDelegate(AddressOf ClearPalettes)
            Invoke(cpc)
        Else
            cboPalettes.Items.Clear()
        End If
    End Sub

    Private Sub PopulatePalettes()
        Dim oldValue As Boolean = ProjectChanging
        Try
            ' prevents SelectedValueChanged from firing
            ProjectChanging = True

            ClearPalettes()

            For Each p As Palette In Palettes.Values
                AddPalette(p)
            Next

            ' Called while ProjectChanging is still set, so the first palette is shown without
            ' ValueChanged loading it a second time.
            SetInactivePaletteEntry(0)
            AddPaletteToUIAsync(Palettes.Values(0))
        Finally
            ProjectChanging = oldValue
        End Try
    End Sub

#End Region
End Class
