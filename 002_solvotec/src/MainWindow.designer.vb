Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors

Partial Class MainWindow
    Inherits System.Windows.Forms.Form

    Friend WithEvents pnlBackground As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents pnlHeader As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents AppStylistRuntime As Infragistics.Win.AppStyling.Runtime.AppStylistRuntime
    Friend WithEvents pnlFotoSettings As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents tabCenter As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents btnNew As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnLoad As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraProgressBar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents grpCenter As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraFlowLayoutManagerTextures As Infragistics.Win.Misc.UltraFlowLayoutManager
    Friend WithEvents pnlTextures As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents _MainWindowAutoHideControl As Infragistics.Win.UltraWinDock.AutoHideControl
    Friend WithEvents UltraDockManager As Infragistics.Win.UltraWinDock.UltraDockManager
    Friend WithEvents pnlObjectThumbs As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents _MainWindowUnpinnedTabAreaTop As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _MainWindowUnpinnedTabAreaBottom As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _MainWindowUnpinnedTabAreaLeft As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _MainWindowUnpinnedTabAreaRight As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents txtProjectFolderTextures As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtProjectPROFolderFotos As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtProjectDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtProjectTitle As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblProjectFoto As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnEdit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents pnlFoto As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents picFoto As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents pnlProject As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtProjectLabelTextCategory4 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtProjectLabelTextCategory3 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtProjectLabelTextCategory2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtProjectLabelTextCategory1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnFinished As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraFlowLayoutManagerObjectThumbs As Infragistics.Win.Misc.UltraFlowLayoutManager
    Friend WithEvents picObjectThumb18 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents pnlCompany As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents trbZoomFactor As Infragistics.Win.UltraWinEditors.UltraTrackBar
    Friend WithEvents btnFotoSettingsReset As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnZoomLevelFit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkSmooth As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblZoomLevel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlPalettes As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents pnlPalette As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboPalettes As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents pnlPaletteColors As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraFlowLayoutManagerPaletteColors As Infragistics.Win.Misc.UltraFlowLayoutManager
    Friend WithEvents lblStatus As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents picColorPicker As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents pnlColorPicker As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents pnlColorPickerSliders As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents lblHexColorValueText As Infragistics.Win.Misc.UltraLabel

    ''' <summary>The components (the popups among them) go with the window.</summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' The window's layout: header buttons, the object thumbnails on the left, palettes, colour
    ''' picker, textures and texture properties on the right, and the project, photo and preview
    ''' tabs in the centre; the popups' contents.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraDockManager = New Infragistics.Win.UltraWinDock.UltraDockManager(Me.components)
        Me.popObjectRemove = New UltraPopupControlContainer(Me.components)
        Me.popTexturesMenuRight = New UltraPopupControlContainer(Me.components)
        Me.popDesignDescriptionEditor = New UltraPopupControlContainer(Me.components)
        Me.popBigDesign = New UltraPopupControlContainer(Me.components)
        Me.prntDlg = New PrintDialog()
        Me.UltraFlowLayoutManagerObjectThumbs = New UltraFlowLayoutManager(Me.components)
        Me.UltraFlowLayoutManagerTextures = New UltraFlowLayoutManager(Me.components)
        Me.UltraFlowLayoutManagerPaletteColors = New UltraFlowLayoutManager(Me.components)
        Me.pnlHeader = New UltraPanel()
        Me.picHeadLeft = New UltraPictureBox()
        Me.btnNew = New UltraButton()
        Me.btnLoad = New UltraButton()
        Me.btnEdit = New UltraButton()
        Me.btnFoto = New UltraButton()
        Me.btnTextures = New UltraButton()
        Me.btnPreview = New UltraButton()
        Me.btnSave = New UltraButton()
        Me.btnFinished1 = New UltraButton()
        Me.btnShortcuts = New UltraButton()
        Me.btnRegister = New UltraButton()
        Me.btnResetLayout = New UltraButton()
        Me.btnFabricTest = New UltraButton()
        Me.btnFabricDetailTest = New UltraButton()
        Me.btnSurfaceTest = New UltraButton()
        Me.btnFinishTextureTest = New UltraButton()
        Me.picUpdateAvailable = New PictureBox()
        Me.upnlYourServicesCom = New UltraPanel()
        Me.picYourServicesCom = New UltraPictureBox()
        Me.pnlCompany = New UltraPanel()
        Me.lblStatus = New UltraLabel()
        Me.UltraProgressBar = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.WindowDockingArea1 = New Infragistics.Win.UltraWinDock.WindowDockingArea()
        Me.pnlObjectThumbs = New UltraPanel()
        Me.pnlObjectThumb0 = New UltraPanel()
        Me.picObjectThumb0 = New UltraPictureBox()
        Me.lblObjectThumb0 = New UltraLabel()
        Me.pnlObjectThumb1 = New UltraPanel()
        Me.picObjectThumb1 = New UltraPictureBox()
        Me.lblObjectThumb1 = New UltraLabel()
        Me.pnlObjectThumb2 = New UltraPanel()
        Me.picObjectThumb2 = New UltraPictureBox()
        Me.lblObjectThumb2 = New UltraLabel()
        Me.pnlObjectThumb3 = New UltraPanel()
        Me.picObjectThumb3 = New UltraPictureBox()
        Me.lblObjectThumb3 = New UltraLabel()
        Me.pnlObjectThumb4 = New UltraPanel()
        Me.picObjectThumb4 = New UltraPictureBox()
        Me.lblObjectThumb4 = New UltraLabel()
        Me.pnlObjectThumb5 = New UltraPanel()
        Me.picObjectThumb5 = New UltraPictureBox()
        Me.lblObjectThumb5 = New UltraLabel()
        Me.pnlObjectThumb6 = New UltraPanel()
        Me.picObjectThumb6 = New UltraPictureBox()
        Me.lblObjectThumb6 = New UltraLabel()
        Me.pnlObjectThumb7 = New UltraPanel()
        Me.picObjectThumb7 = New UltraPictureBox()
        Me.lblObjectThumb7 = New UltraLabel()
        Me.pnlObjectThumb8 = New UltraPanel()
        Me.picObjectThumb8 = New UltraPictureBox()
        Me.lblObjectThumb8 = New UltraLabel()
        Me.pnlObjectThumb9 = New UltraPanel()
        Me.picObjectThumb9 = New UltraPictureBox()
        Me.lblObjectThumb9 = New UltraLabel()
        Me.pnlObjectThumb10 = New UltraPanel()
        Me.picObjectThumb10 = New UltraPictureBox()
        Me.lblObjectThumb10 = New UltraLabel()
        Me.pnlObjectThumb11 = New UltraPanel()
        Me.picObjectThumb11 = New UltraPictureBox()
        Me.lblObjectThumb11 = New UltraLabel()
        Me.pnlObjectThumb12 = New UltraPanel()
        Me.picObjectThumb12 = New UltraPictureBox()
        Me.lblObjectThumb12 = New UltraLabel()
        Me.pnlObjectThumb13 = New UltraPanel()
        Me.picObjectThumb13 = New UltraPictureBox()
        Me.lblObjectThumb13 = New UltraLabel()
        Me.pnlObjectThumb14 = New UltraPanel()
        Me.picObjectThumb14 = New UltraPictureBox()
        Me.lblObjectThumb14 = New UltraLabel()
        Me.pnlObjectThumb15 = New UltraPanel()
        Me.picObjectThumb15 = New UltraPictureBox()
        Me.lblObjectThumb15 = New UltraLabel()
        Me.pnlObjectThumb16 = New UltraPanel()
        Me.picObjectThumb16 = New UltraPictureBox()
        Me.lblObjectThumb16 = New UltraLabel()
        Me.pnlObjectThumb17 = New UltraPanel()
        Me.picObjectThumb17 = New UltraPictureBox()
        Me.lblObjectThumb17 = New UltraLabel()
        Me.pnlObjectThumb18 = New UltraPanel()
        Me.picObjectThumb18 = New UltraPictureBox()
        Me.lblObjectThumb18 = New UltraLabel()
        Me.pnlObjectThumb19 = New UltraPanel()
        Me.picObjectThumb19 = New UltraPictureBox()
        Me.lblObjectThumb19 = New UltraLabel()
        Me.pnlFotoPickerFotos = New UltraPanel()
        Me.WindowDockingArea2 = New Infragistics.Win.UltraWinDock.WindowDockingArea()
        Me.WindowDockingArea3 = New Infragistics.Win.UltraWinDock.WindowDockingArea()
        Me.pnlPalettes = New UltraPanel()
        Me.cboPalettes = New UltraComboEditor()
        Me.pnlPaletteColors = New UltraPanel()
        Me.pnlColorPicker = New UltraPanel()
        Me.picColorPicker = New UltraPictureBox()
        Me.pnlColorPickerSliders = New UltraPanel()
        Me.btnColorPickerSelectedColor = New UltraButton()
        Me.btnColorPickerMouseColor = New UltraButton()
        Me.UltraLabel39 = New UltraLabel()
        Me.numRed = New UltraNumericEditor()
        Me.trbColorPickerRed = New UltraTrackBar()
        Me.UltraLabel40 = New UltraLabel()
        Me.numGreen = New UltraNumericEditor()
        Me.trbColorPickerGreen = New UltraTrackBar()
        Me.UltraLabel41 = New UltraLabel()
        Me.numBlue = New UltraNumericEditor()
        Me.trbColorPickerBlue = New UltraTrackBar()
        Me.lblHue = New UltraLabel()
        Me.numHue = New UltraNumericEditor()
        Me.trbColorPickerHue = New UltraTrackBar()
        Me.lblSaturation = New UltraLabel()
        Me.numSaturation = New UltraNumericEditor()
        Me.trbColorPickerSaturation = New UltraTrackBar()
        Me.lblLuminance = New UltraLabel()
        Me.numLuminance = New UltraNumericEditor()
        Me.trbColorPickerLuminance = New UltraTrackBar()
        Me.lblCIEL = New UltraLabel()
        Me.numCIEL = New UltraNumericEditor()
        Me.trbColorPickerCIEL = New UltraTrackBar()
        Me.lblCIEa = New UltraLabel()
        Me.numCIEa = New UltraNumericEditor()
        Me.trbColorPickerCIEa = New UltraTrackBar()
        Me.lblCIEb = New UltraLabel()
        Me.numCIEb = New UltraNumericEditor()
        Me.trbColorPickerCIEb = New UltraTrackBar()
        Me.lblHexColorValueText = New UltraLabel()
        Me.lblHexColorValue = New UltraLabel()
        Me.pnlTextureProperties = New UltraPanel()
        Me.txtTexturePropertiesFilename = New UltraTextEditor()
        Me.picSchloss = New UltraPictureBox()
        Me.UltraLabel31 = New UltraLabel()
        Me.numTexturePropertiesGloss = New UltraNumericEditor()
        Me.trbTexturePropertiesGloss = New UltraTrackBar()
        Me.UltraLabel32 = New UltraLabel()
        Me.numTexturePropertiesContrast = New UltraNumericEditor()
        Me.trbTexturePropertiesContrast = New UltraTrackBar()
        Me.UltraLabel33 = New UltraLabel()
        Me.numTexturePropertiesPlacingPointX = New UltraNumericEditor()
        Me.trbTexturePropertiesPlacingPointX = New UltraTrackBar()
        Me.UltraLabel34 = New UltraLabel()
        Me.numTexturePropertiesPlacingPointY = New UltraNumericEditor()
        Me.trbTexturePropertiesPlacingPointY = New UltraTrackBar()
        Me.UltraLabel35 = New UltraLabel()
        Me.numTexturePropertiesWidth = New UltraNumericEditor()
        Me.trbTexturePropertiesWidth = New UltraTrackBar()
        Me.UltraLabel36 = New UltraLabel()
        Me.numTexturePropertiesHeight = New UltraNumericEditor()
        Me.trbTexturePropertiesHeight = New UltraTrackBar()
        Me.UltraLabel37 = New UltraLabel()
        Me.cboTexturePropertiesRepeatMode = New UltraComboEditor()
        Me.numTexturePropertiesRepeatOffset = New UltraNumericEditor()
        Me.UltraLabel38 = New UltraLabel()
        Me.cboTexturePropertiesTransformation = New UltraComboEditor()
        Me.picTexturePropertiesTexture = New UltraPictureBox()
        Me.pnlTextures = New UltraPanel()
        Me.pnlBackground = New UltraPanel()
        Me.tabCenter = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.pnlProject = New UltraPanel()
        Me.UltraLabel1 = New UltraLabel()
        Me.txtProjectTitle = New UltraTextEditor()
        Me.UltraLabel2 = New UltraLabel()
        Me.txtProjectDescription = New UltraTextEditor()
        Me.lblProjectFoto = New UltraLabel()
        Me.txtProjectFREEFoto = New UltraTextEditor()
        Me.UltraLabel3 = New UltraLabel()
        Me.txtProjectPROFolderFotos = New UltraTextEditor()
        Me.UltraLabel4 = New UltraLabel()
        Me.txtProjectFolderTextures = New UltraTextEditor()
        Me.UltraLabel5 = New UltraLabel()
        Me.txtProjectLabelTextCategory1 = New UltraTextEditor()
        Me.UltraLabel6 = New UltraLabel()
        Me.txtProjectLabelTextCategory2 = New UltraTextEditor()
        Me.UltraLabel7 = New UltraLabel()
        Me.txtProjectLabelTextCategory3 = New UltraTextEditor()
        Me.UltraLabel8 = New UltraLabel()
        Me.txtProjectLabelTextCategory4 = New UltraTextEditor()
        Me.UltraLabel9 = New UltraLabel()
        Me.txtProjectPDFTitleText = New UltraTextEditor()
        Me.UltraLabel10 = New UltraLabel()
        Me.txtProjectPDFFooterText = New UltraTextEditor()
        Me.btnFinished = New UltraButton()
        Me.btnCloseProjectProperties = New UltraButton()
        Me.pnlFoto = New UltraPanel()
        Me.picFoto = New UltraPictureBox()
        Me.pnlFotoSettings = New UltraPanel()
        Me.trbZoomFactor = New UltraTrackBar()
        Me.lblZoomLevel = New UltraLabel()
        Me.btnZoomLevelFit = New UltraButton()
        Me.chkSmooth = New UltraCheckEditor()
        Me.btnFotoSettingsReset = New UltraButton()
        Me.PdfViewer = New Gnostice.PDFOne.Windows.PDFViewer.PDFViewer()
        Me.cboPreviewStyle = New UltraComboEditor()
        Me.btnPrintPreview = New UltraButton()
        Me.btnSavePreview = New UltraButton()
        Me.btnClosePreview = New UltraButton()
        Me.grpCenter = New UltraGroupBox()
        Me.btnRemoveObject = New UltraButton()
        Me.pnlTexturesMenuRight = New UltraPanel()
        Me.btnShowDescriptionEditor = New UltraButton()
        Me.btnShowBigDesign = New UltraButton()
        Me.btnRemoveTextureFromList = New UltraButton()
        Me.grpDesignDescriptionEditor = New UltraGroupBox()
        Me.picDesignDescriptionEditor = New UltraPictureBox()
        Me.lblLabelTextCategory1 = New UltraLabel()
        Me.txtCategoryValue1 = New UltraTextEditor()
        Me.lblLabelTextCategory2 = New UltraLabel()
        Me.txtCategoryValue2 = New UltraTextEditor()
        Me.lblLabelTextCategory3 = New UltraLabel()
        Me.txtCategoryValue3 = New UltraTextEditor()
        Me.lblLabelTextCategory4 = New UltraLabel()
        Me.txtCategoryValue4 = New UltraTextEditor()
        Me.btnSaveTextureDescriptionEditor = New UltraButton()
        Me.btnCancelTextureDescriptionEditor = New UltraButton()
        Me.picBigDesign = New UltraPictureBox()
        Me.SuspendLayout()

        ' Components
        With Me.UltraDockManager
            .HostControl = Me
        End With
        With Me.prntDlg
            .UseEXDialog = True
        End With
        With Me.UltraFlowLayoutManagerPaletteColors
            .HorizontalGap = 2
            .VerticalGap = 2
        End With

        ' Header
        With Me.pnlHeader
            .Name = "pnlHeader"
            .Dock = DockStyle.Top
            .Height = 66
        End With
        With Me.picHeadLeft
            .Name = "picHeadLeft"
            .Location = New Point(2, 2)
            .Size = New Size(180, 60)
        End With
        With Me.btnNew
            .Name = "btnNew"
            .Text = "New"
            .Location = New Point(190, 4)
            .Size = New Size(86, 26)
        End With
        With Me.btnLoad
            .Name = "btnLoad"
            .Text = "Open"
            .Location = New Point(280, 4)
            .Size = New Size(86, 26)
        End With
        With Me.btnEdit
            .Name = "btnEdit"
            .Text = "Edit"
            .Location = New Point(370, 4)
            .Size = New Size(86, 26)
        End With
        With Me.btnFoto
            .Name = "btnFoto"
            .Text = "Foto"
            .Location = New Point(460, 4)
            .Size = New Size(86, 26)
        End With
        With Me.btnTextures
            .Name = "btnTextures"
            .Text = "Textures"
            .Location = New Point(550, 4)
            .Size = New Size(86, 26)
        End With
        With Me.btnPreview
            .Name = "btnPreview"
            .Text = "Preview"
            .Location = New Point(640, 4)
            .Size = New Size(86, 26)
        End With
        With Me.btnSave
            .Name = "btnSave"
            .Text = "Save"
            .Location = New Point(730, 4)
            .Size = New Size(86, 26)
        End With
        With Me.btnFinished1
            .Name = "btnFinished1"
            .Text = "Export"
            .Location = New Point(820, 4)
            .Size = New Size(86, 26)
        End With
        With Me.btnShortcuts
            .Name = "btnShortcuts"
            .Text = "Shortcuts"
            .Location = New Point(190, 34)
            .Size = New Size(86, 26)
        End With
        With Me.btnRegister
            .Name = "btnRegister"
            .Text = "Register"
            .Location = New Point(280, 34)
            .Size = New Size(86, 26)
        End With
        With Me.btnResetLayout
            .Name = "btnResetLayout"
            .Text = "Reset layout"
            .Location = New Point(370, 34)
            .Size = New Size(86, 26)
        End With
        With Me.btnFabricTest
            .Name = "btnFabricTest"
            .Text = "Fabric test"
            .Location = New Point(460, 34)
            .Size = New Size(86, 26)
        End With
        With Me.btnFabricDetailTest
            .Name = "btnFabricDetailTest"
            .Text = "Detail test"
            .Location = New Point(550, 34)
            .Size = New Size(86, 26)
        End With
        With Me.btnSurfaceTest
            .Name = "btnSurfaceTest"
            .Text = "Surface test"
            .Location = New Point(640, 34)
            .Size = New Size(86, 26)
        End With
        With Me.btnFinishTextureTest
            .Name = "btnFinishTextureTest"
            .Text = "Finish test"
            .Location = New Point(730, 34)
            .Size = New Size(86, 26)
            .Visible = False
        End With
        With Me.picUpdateAvailable
            .Name = "picUpdateAvailable"
            .Location = New Point(930, 4)
            .Size = New Size(26, 26)
            .BackColor = Color.Gold
            .Cursor = Cursors.Hand
            .Visible = False
        End With
        With Me.upnlYourServicesCom
            .Name = "upnlYourServicesCom"
            .Dock = DockStyle.Right
            .Width = 200
        End With
        With Me.picYourServicesCom
            .Name = "picYourServicesCom"
            .Dock = DockStyle.Fill
            .Cursor = Cursors.Hand
        End With
        Me.upnlYourServicesCom.ClientArea.Controls.Add(Me.picYourServicesCom)
        Me.pnlHeader.ClientArea.Controls.AddRange(New Control() {Me.picHeadLeft, Me.btnNew, Me.btnLoad, Me.btnEdit, Me.btnFoto, Me.btnTextures, Me.btnPreview, Me.btnSave, Me.btnFinished1, Me.btnShortcuts, Me.btnRegister, Me.btnResetLayout, Me.btnFabricTest, Me.btnFabricDetailTest, Me.btnSurfaceTest, Me.btnFinishTextureTest, Me.picUpdateAvailable, Me.upnlYourServicesCom})

        ' Status line
        With Me.pnlCompany
            .Name = "pnlCompany"
            .Dock = DockStyle.Bottom
            .Height = 24
        End With
        With Me.lblStatus
            .Name = "lblStatus"
            .Text = ""
            .Location = New Point(0, 0)
            .Size = New Size(400, 18)
            .Dock = DockStyle.Fill
            .Visible = False
        End With
        With Me.UltraProgressBar
            .Name = "UltraProgressBar"
            .Dock = DockStyle.Right
            .Width = 220
            .Visible = False
        End With
        Me.pnlCompany.ClientArea.Controls.AddRange(New Control() {Me.lblStatus, Me.UltraProgressBar})

        ' Object thumbnails: panel N shows object N; its picture box is picObjectThumbN.
        With Me.WindowDockingArea1
            .Name = "WindowDockingArea1"
            .Dock = DockStyle.Left
            .Width = 204
        End With
        With Me.pnlObjectThumbs
            .Name = "pnlObjectThumbs"
            .Text = "Objects"
            .Dock = DockStyle.Fill
        End With
        Me.pnlObjectThumbs.ClientArea.AutoScroll = True
        With Me.pnlObjectThumb0
            .Name = "pnlObjectThumb0"
            .Size = New Size(176, 112)
            .Visible = False
        End With
        With Me.picObjectThumb0
            .Name = "picObjectThumb0"
            .Location = New Point(3, 2)
            .Size = New Size(170, 88)
            .AllowDrop = True
        End With
        With Me.lblObjectThumb0
            .Name = "lblObjectThumb0"
            .Text = ""
            .Location = New Point(3, 92)
            .Size = New Size(170, 18)
        End With
        Me.pnlObjectThumb0.ClientArea.Controls.AddRange(New Control() {Me.picObjectThumb0, Me.lblObjectThumb0})
        With Me.pnlObjectThumb1
            .Name = "pnlObjectThumb1"
            .Size = New Size(176, 112)
            .Visible = False
        End With
        With Me.picObjectThumb1
            .Name = "picObjectThumb1"
            .Location = New Point(3, 2)
            .Size = New Size(170, 88)
            .AllowDrop = True
        End With
        With Me.lblObjectThumb1
            .Name = "lblObjectThumb1"
            .Text = ""
            .Location = New Point(3, 92)
            .Size = New Size(170, 18)
        End With
        Me.pnlObjectThumb1.ClientArea.Controls.AddRange(New Control() {Me.picObjectThumb1, Me.lblObjectThumb1})
        With Me.pnlObjectThumb2
            .Name = "pnlObjectThumb2"
            .Size = New Size(176, 112)
            .Visible = False
        End With
        With Me.picObjectThumb2
            .Name = "picObjectThumb2"
            .Location = New Point(3, 2)
            .Size = New Size(170, 88)
            .AllowDrop = True
        End With
        With Me.lblObjectThumb2
            .Name = "lblObjectThumb2"
            .Text = ""
            .Location = New Point(3, 92)
            .Size = New Size(170, 18)
        End With
        Me.pnlObjectThumb2.ClientArea.Controls.AddRange(New Control() {Me.picObjectThumb2, Me.lblObjectThumb2})
        With Me.pnlObjectThumb3
            .Name = "pnlObjectThumb3"
            .Size = New Size(176, 112)
            .Visible = False
        End With
        With Me.picObjectThumb3
            .Name = "picObjectThumb3"
            .Location = New Point(3, 2)
            .Size = New Size(170, 88)
            .AllowDrop = True
        End With
        With Me.lblObjectThumb3
            .Name = "lblObjectThumb3"
            .Text = ""
            .Location = New Point(3, 92)
            .Size = New Size(170, 18)
        End With
        Me.pnlObjectThumb3.ClientArea.Controls.AddRange(New Control() {Me.picObjectThumb3, Me.lblObjectThumb3})
        With Me.pnlObjectThumb4
            .Name = "pnlObjectThumb4"
            .Size = New Size(176, 112)
            .Visible = False
        End With
        With Me.picObjectThumb4
            .Name = "picObjectThumb4"
            .Location = New Point(3, 2)
            .Size = New Size(170, 88)
            .AllowDrop = True
        End With
        With Me.lblObjectThumb4
            .Name = "lblObjectThumb4"
            .Text = ""
            .Location = New Point(3, 92)
            .Size = New Size(170, 18)
        End With
        Me.pnlObjectThumb4.ClientArea.Controls.AddRange(New Control() {Me.picObjectThumb4, Me.lblObjectThumb4})
        With Me.pnlObjectThumb5
            .Name = "pnlObjectThumb5"
            .Size = New Size(176, 112)
            .Visible = False
        End With
        With Me.picObjectThumb5
            .Name = "picObjectThumb5"
            .Location = New Point(3, 2)
            .Size = New Size(170, 88)
            .AllowDrop = True
        End With
        With Me.lblObjectThumb5
            .Name = "lblObjectThumb5"
            .Text = ""
            .Location = New Point(3, 92)
            .Size = New Size(170, 18)
        End With
        Me.pnlObjectThumb5.ClientArea.Controls.AddRange(New Control() {Me.picObjectThumb5, Me.lblObjectThumb5})
        With Me.pnlObjectThumb6
            .Name = "pnlObjectThumb6"
            .Size = New Size(176, 112)
            .Visible = False
        End With
        With Me.picObjectThumb6
            .Name = "picObjectThumb6"
            .Location = New Point(3, 2)
            .Size = New Size(170, 88)
            .AllowDrop = True
        End With
        With Me.lblObjectThumb6
            .Name = "lblObjectThumb6"
            .Text = ""
            .Location = New Point(3, 92)
            .Size = New Size(170, 18)
        End With
        Me.pnlObjectThumb6.ClientArea.Controls.AddRange(New Control() {Me.picObjectThumb6, Me.lblObjectThumb6})
        With Me.pnlObjectThumb7
            .Name = "pnlObjectThumb7"
            .Size = New Size(176, 112)
            .Visible = False
        End With
        With Me.picObjectThumb7
            .Name = "picObjectThumb7"
            .Location = New Point(3, 2)
            .Size = New Size(170, 88)
            .AllowDrop = True
        End With
        With Me.lblObjectThumb7
            .Name = "lblObjectThumb7"
            .Text = ""
            .Location = New Point(3, 92)
            .Size = New Size(170, 18)
        End With
        Me.pnlObjectThumb7.ClientArea.Controls.AddRange(New Control() {Me.picObjectThumb7, Me.lblObjectThumb7})
        With Me.pnlObjectThumb8
            .Name = "pnlObjectThumb8"
            .Size = New Size(176, 112)
            .Visible = False
        End With
        With Me.picObjectThumb8
            .Name = "picObjectThumb8"
            .Location = New Point(3, 2)
            .Size = New Size(170, 88)
            .AllowDrop = True
        End With
        With Me.lblObjectThumb8
            .Name = "lblObjectThumb8"
            .Text = ""
            .Location = New Point(3, 92)
            .Size = New Size(170, 18)
        End With
        Me.pnlObjectThumb8.ClientArea.Controls.AddRange(New Control() {Me.picObjectThumb8, Me.lblObjectThumb8})
        With Me.pnlObjectThumb9
            .Name = "pnlObjectThumb9"
            .Size = New Size(176, 112)
            .Visible = False
        End With
        With Me.picObjectThumb9
            .Name = "picObjectThumb9"
            .Location = New Point(3, 2)
            .Size = New Size(170, 88)
            .AllowDrop = True
        End With
        With Me.lblObjectThumb9
            .Name = "lblObjectThumb9"
            .Text = ""
            .Location = New Point(3, 92)
            .Size = New Size(170, 18)
        End With
        Me.pnlObjectThumb9.ClientArea.Controls.AddRange(New Control() {Me.picObjectThumb9, Me.lblObjectThumb9})
        With Me.pnlObjectThumb10
            .Name = "pnlObjectThumb10"
            .Size = New Size(176, 112)
            .Visible = False
        End With
        With Me.picObjectThumb10
            .Name = "picObjectThumb10"
            .Location = New Point(3, 2)
            .Size = New Size(170, 88)
            .AllowDrop = True
        End With
        With Me.lblObjectThumb10
            .Name = "lblObjectThumb10"
            .Text = ""
            .Location = New Point(3, 92)
            .Size = New Size(170, 18)
        End With
        Me.pnlObjectThumb10.ClientArea.Controls.AddRange(New Control() {Me.picObjectThumb10, Me.lblObjectThumb10})
        With Me.pnlObjectThumb11
            .Name = "pnlObjectThumb11"
            .Size = New Size(176, 112)
            .Visible = False
        End With
        With Me.picObjectThumb11
            .Name = "picObjectThumb11"
            .Location = New Point(3, 2)
            .Size = New Size(170, 88)
            .AllowDrop = True
        End With
        With Me.lblObjectThumb11
            .Name = "lblObjectThumb11"
            .Text = ""
            .Location = New Point(3, 92)
            .Size = New Size(170, 18)
        End With
        Me.pnlObjectThumb11.ClientArea.Controls.AddRange(New Control() {Me.picObjectThumb11, Me.lblObjectThumb11})
        With Me.pnlObjectThumb12
            .Name = "pnlObjectThumb12"
            .Size = New Size(176, 112)
            .Visible = False
        End With
        With Me.picObjectThumb12
            .Name = "picObjectThumb12"
            .Location = New Point(3, 2)
            .Size = New Size(170, 88)
            .AllowDrop = True
        End With
        With Me.lblObjectThumb12
            .Name = "lblObjectThumb12"
            .Text = ""
            .Location = New Point(3, 92)
            .Size = New Size(170, 18)
        End With
        Me.pnlObjectThumb12.ClientArea.Controls.AddRange(New Control() {Me.picObjectThumb12, Me.lblObjectThumb12})
        With Me.pnlObjectThumb13
            .Name = "pnlObjectThumb13"
            .Size = New Size(176, 112)
            .Visible = False
        End With
        With Me.picObjectThumb13
            .Name = "picObjectThumb13"
            .Location = New Point(3, 2)
            .Size = New Size(170, 88)
            .AllowDrop = True
        End With
        With Me.lblObjectThumb13
            .Name = "lblObjectThumb13"
            .Text = ""
            .Location = New Point(3, 92)
            .Size = New Size(170, 18)
        End With
        Me.pnlObjectThumb13.ClientArea.Controls.AddRange(New Control() {Me.picObjectThumb13, Me.lblObjectThumb13})
        With Me.pnlObjectThumb14
            .Name = "pnlObjectThumb14"
            .Size = New Size(176, 112)
            .Visible = False
        End With
        With Me.picObjectThumb14
            .Name = "picObjectThumb14"
            .Location = New Point(3, 2)
            .Size = New Size(170, 88)
            .AllowDrop = True
        End With
        With Me.lblObjectThumb14
            .Name = "lblObjectThumb14"
            .Text = ""
            .Location = New Point(3, 92)
            .Size = New Size(170, 18)
        End With
        Me.pnlObjectThumb14.ClientArea.Controls.AddRange(New Control() {Me.picObjectThumb14, Me.lblObjectThumb14})
        With Me.pnlObjectThumb15
            .Name = "pnlObjectThumb15"
            .Size = New Size(176, 112)
            .Visible = False
        End With
        With Me.picObjectThumb15
            .Name = "picObjectThumb15"
            .Location = New Point(3, 2)
            .Size = New Size(170, 88)
            .AllowDrop = True
        End With
        With Me.lblObjectThumb15
            .Name = "lblObjectThumb15"
            .Text = ""
            .Location = New Point(3, 92)
            .Size = New Size(170, 18)
        End With
        Me.pnlObjectThumb15.ClientArea.Controls.AddRange(New Control() {Me.picObjectThumb15, Me.lblObjectThumb15})
        With Me.pnlObjectThumb16
            .Name = "pnlObjectThumb16"
            .Size = New Size(176, 112)
            .Visible = False
        End With
        With Me.picObjectThumb16
            .Name = "picObjectThumb16"
            .Location = New Point(3, 2)
            .Size = New Size(170, 88)
            .AllowDrop = True
        End With
        With Me.lblObjectThumb16
            .Name = "lblObjectThumb16"
            .Text = ""
            .Location = New Point(3, 92)
            .Size = New Size(170, 18)
        End With
        Me.pnlObjectThumb16.ClientArea.Controls.AddRange(New Control() {Me.picObjectThumb16, Me.lblObjectThumb16})
        With Me.pnlObjectThumb17
            .Name = "pnlObjectThumb17"
            .Size = New Size(176, 112)
            .Visible = False
        End With
        With Me.picObjectThumb17
            .Name = "picObjectThumb17"
            .Location = New Point(3, 2)
            .Size = New Size(170, 88)
            .AllowDrop = True
        End With
        With Me.lblObjectThumb17
            .Name = "lblObjectThumb17"
            .Text = ""
            .Location = New Point(3, 92)
            .Size = New Size(170, 18)
        End With
        Me.pnlObjectThumb17.ClientArea.Controls.AddRange(New Control() {Me.picObjectThumb17, Me.lblObjectThumb17})
        With Me.pnlObjectThumb18
            .Name = "pnlObjectThumb18"
            .Size = New Size(176, 112)
            .Visible = False
        End With
        With Me.picObjectThumb18
            .Name = "picObjectThumb18"
            .Location = New Point(3, 2)
            .Size = New Size(170, 88)
            .AllowDrop = True
        End With
        With Me.lblObjectThumb18
            .Name = "lblObjectThumb18"
            .Text = ""
            .Location = New Point(3, 92)
            .Size = New Size(170, 18)
        End With
        Me.pnlObjectThumb18.ClientArea.Controls.AddRange(New Control() {Me.picObjectThumb18, Me.lblObjectThumb18})
        With Me.pnlObjectThumb19
            .Name = "pnlObjectThumb19"
            .Size = New Size(176, 112)
            .Visible = False
        End With
        With Me.picObjectThumb19
            .Name = "picObjectThumb19"
            .Location = New Point(3, 2)
            .Size = New Size(170, 88)
            .AllowDrop = True
        End With
        With Me.lblObjectThumb19
            .Name = "lblObjectThumb19"
            .Text = ""
            .Location = New Point(3, 92)
            .Size = New Size(170, 18)
        End With
        Me.pnlObjectThumb19.ClientArea.Controls.AddRange(New Control() {Me.picObjectThumb19, Me.lblObjectThumb19})
        Me.pnlObjectThumbs.ClientArea.Controls.AddRange(New Control() {Me.pnlObjectThumb0, Me.pnlObjectThumb1, Me.pnlObjectThumb2, Me.pnlObjectThumb3, Me.pnlObjectThumb4, Me.pnlObjectThumb5, Me.pnlObjectThumb6, Me.pnlObjectThumb7, Me.pnlObjectThumb8, Me.pnlObjectThumb9, Me.pnlObjectThumb10, Me.pnlObjectThumb11, Me.pnlObjectThumb12, Me.pnlObjectThumb13, Me.pnlObjectThumb14, Me.pnlObjectThumb15, Me.pnlObjectThumb16, Me.pnlObjectThumb17, Me.pnlObjectThumb18, Me.pnlObjectThumb19})
        Me.UltraFlowLayoutManagerObjectThumbs.ContainerControl = Me.pnlObjectThumbs.ClientArea
        With Me.pnlFotoPickerFotos
            .Name = "pnlFotoPickerFotos"
            .Text = "Photos"
            .Dock = DockStyle.Left
            .Width = 120
            .Visible = False
        End With
        Me.WindowDockingArea1.Controls.AddRange(New Control() {Me.pnlObjectThumbs, Me.pnlFotoPickerFotos})

        ' Palettes, colour picker, textures and texture properties
        With Me.WindowDockingArea2
            .Name = "WindowDockingArea2"
            .Dock = DockStyle.Right
            .Width = 320
        End With
        With Me.WindowDockingArea3
            .Name = "WindowDockingArea3"
            .Dock = DockStyle.Right
            .Width = 320
        End With
        With Me.pnlPalettes
            .Name = "pnlPalettes"
            .Text = "Palettes"
            .Dock = DockStyle.Top
            .Height = 140
        End With
        With Me.cboPalettes
            .Name = "cboPalettes"
            .Dock = DockStyle.Top
        End With
        With Me.pnlPaletteColors
            .Name = "pnlPaletteColors"
            .Dock = DockStyle.Fill
        End With
        Me.pnlPaletteColors.ClientArea.AutoScroll = True
        Me.UltraFlowLayoutManagerPaletteColors.ContainerControl = Me.pnlPaletteColors.ClientArea
        Me.pnlPalettes.ClientArea.Controls.AddRange(New Control() {Me.pnlPaletteColors, Me.cboPalettes})
        With Me.pnlColorPicker
            .Name = "pnlColorPicker"
            .Text = "Colour picker"
            .Dock = DockStyle.Fill
        End With
        With Me.picColorPicker
            .Name = "picColorPicker"
            .Dock = DockStyle.Top
            .Height = 100
            .SizeMode = PictureBoxSizeMode.StretchImage
            .Image = CreateColorPickerImage()
        End With
        With Me.pnlColorPickerSliders
            .Name = "pnlColorPickerSliders"
            .Dock = DockStyle.Fill
        End With
        With Me.btnColorPickerSelectedColor
            .Name = "btnColorPickerSelectedColor"
            .Text = "Apply"
            .Location = New Point(8, 4)
            .Size = New Size(300, 26)
        End With
        With Me.btnColorPickerMouseColor
            .Name = "btnColorPickerMouseColor"
            .Text = ""
            .Location = New Point(160, 4)
            .Size = New Size(148, 26)
            .Visible = False
        End With
        With Me.UltraLabel39
            .Name = "UltraLabel39"
            .Text = "Red"
            .Location = New Point(8, 37)
            .Size = New Size(70, 18)
        End With
        With Me.numRed
            .Name = "numRed"
            .Location = New Point(80, 34)
            .Width = 70
            .MinValue = 0
            .MaxValue = 255
        End With
        With Me.trbColorPickerRed
            .Name = "trbColorPickerRed"
            .Location = New Point(156, 34)
            .Width = 150
            .AutoSize = False
            .Height = 26
            .TickStyle = TickStyle.None
            .MinValue = 0
            .MaxValue = 255
        End With
        With Me.UltraLabel40
            .Name = "UltraLabel40"
            .Text = "Green"
            .Location = New Point(8, 65)
            .Size = New Size(70, 18)
        End With
        With Me.numGreen
            .Name = "numGreen"
            .Location = New Point(80, 62)
            .Width = 70
            .MinValue = 0
            .MaxValue = 255
        End With
        With Me.trbColorPickerGreen
            .Name = "trbColorPickerGreen"
            .Location = New Point(156, 62)
            .Width = 150
            .AutoSize = False
            .Height = 26
            .TickStyle = TickStyle.None
            .MinValue = 0
            .MaxValue = 255
        End With
        With Me.UltraLabel41
            .Name = "UltraLabel41"
            .Text = "Blue"
            .Location = New Point(8, 93)
            .Size = New Size(70, 18)
        End With
        With Me.numBlue
            .Name = "numBlue"
            .Location = New Point(80, 90)
            .Width = 70
            .MinValue = 0
            .MaxValue = 255
        End With
        With Me.trbColorPickerBlue
            .Name = "trbColorPickerBlue"
            .Location = New Point(156, 90)
            .Width = 150
            .AutoSize = False
            .Height = 26
            .TickStyle = TickStyle.None
            .MinValue = 0
            .MaxValue = 255
        End With
        With Me.lblHue
            .Name = "lblHue"
            .Text = "Hue"
            .Location = New Point(8, 121)
            .Size = New Size(70, 18)
        End With
        With Me.numHue
            .Name = "numHue"
            .Location = New Point(80, 118)
            .Width = 70
            .MinValue = 0
            .MaxValue = 360
            .DecimalPlaces = 1
        End With
        With Me.trbColorPickerHue
            .Name = "trbColorPickerHue"
            .Location = New Point(156, 118)
            .Width = 150
            .AutoSize = False
            .Height = 26
            .TickStyle = TickStyle.None
            .MinValue = 0
            .MaxValue = 3600
        End With
        With Me.lblSaturation
            .Name = "lblSaturation"
            .Text = "Saturation"
            .Location = New Point(8, 149)
            .Size = New Size(70, 18)
        End With
        With Me.numSaturation
            .Name = "numSaturation"
            .Location = New Point(80, 146)
            .Width = 70
            .MinValue = 0
            .MaxValue = 100
            .DecimalPlaces = 1
        End With
        With Me.trbColorPickerSaturation
            .Name = "trbColorPickerSaturation"
            .Location = New Point(156, 146)
            .Width = 150
            .AutoSize = False
            .Height = 26
            .TickStyle = TickStyle.None
            .MinValue = 0
            .MaxValue = 1000
        End With
        With Me.lblLuminance
            .Name = "lblLuminance"
            .Text = "Luminance"
            .Location = New Point(8, 177)
            .Size = New Size(70, 18)
        End With
        With Me.numLuminance
            .Name = "numLuminance"
            .Location = New Point(80, 174)
            .Width = 70
            .MinValue = 0
            .MaxValue = 100
            .DecimalPlaces = 1
        End With
        With Me.trbColorPickerLuminance
            .Name = "trbColorPickerLuminance"
            .Location = New Point(156, 174)
            .Width = 150
            .AutoSize = False
            .Height = 26
            .TickStyle = TickStyle.None
            .MinValue = 0
            .MaxValue = 1000
        End With
        With Me.lblCIEL
            .Name = "lblCIEL"
            .Text = "CIE L"
            .Location = New Point(8, 205)
            .Size = New Size(70, 18)
        End With
        With Me.numCIEL
            .Name = "numCIEL"
            .Location = New Point(80, 202)
            .Width = 70
            .MinValue = 0
            .MaxValue = 100
            .DecimalPlaces = 1
        End With
        With Me.trbColorPickerCIEL
            .Name = "trbColorPickerCIEL"
            .Location = New Point(156, 202)
            .Width = 150
            .AutoSize = False
            .Height = 26
            .TickStyle = TickStyle.None
            .MinValue = 0
            .MaxValue = 1000
        End With
        With Me.lblCIEa
            .Name = "lblCIEa"
            .Text = "CIE a"
            .Location = New Point(8, 233)
            .Size = New Size(70, 18)
        End With
        With Me.numCIEa
            .Name = "numCIEa"
            .Location = New Point(80, 230)
            .Width = 70
            .MinValue = -128
            .MaxValue = 127
            .DecimalPlaces = 1
        End With
        With Me.trbColorPickerCIEa
            .Name = "trbColorPickerCIEa"
            .Location = New Point(156, 230)
            .Width = 150
            .AutoSize = False
            .Height = 26
            .TickStyle = TickStyle.None
            .MinValue = -1280
            .MaxValue = 1270
        End With
        With Me.lblCIEb
            .Name = "lblCIEb"
            .Text = "CIE b"
            .Location = New Point(8, 261)
            .Size = New Size(70, 18)
        End With
        With Me.numCIEb
            .Name = "numCIEb"
            .Location = New Point(80, 258)
            .Width = 70
            .MinValue = -128
            .MaxValue = 127
            .DecimalPlaces = 1
        End With
        With Me.trbColorPickerCIEb
            .Name = "trbColorPickerCIEb"
            .Location = New Point(156, 258)
            .Width = 150
            .AutoSize = False
            .Height = 26
            .TickStyle = TickStyle.None
            .MinValue = -1280
            .MaxValue = 1270
        End With
        With Me.lblHexColorValueText
            .Name = "lblHexColorValueText"
            .Text = "Hex"
            .Location = New Point(8, 289)
            .Size = New Size(70, 18)
        End With
        With Me.lblHexColorValue
            .Name = "lblHexColorValue"
            .Text = ""
            .Location = New Point(80, 289)
            .Size = New Size(120, 18)
        End With
        Me.pnlColorPickerSliders.ClientArea.Controls.AddRange(New Control() {Me.btnColorPickerSelectedColor, Me.btnColorPickerMouseColor, Me.UltraLabel39, Me.numRed, Me.trbColorPickerRed, Me.UltraLabel40, Me.numGreen, Me.trbColorPickerGreen, Me.UltraLabel41, Me.numBlue, Me.trbColorPickerBlue, Me.lblHue, Me.numHue, Me.trbColorPickerHue, Me.lblSaturation, Me.numSaturation, Me.trbColorPickerSaturation, Me.lblLuminance, Me.numLuminance, Me.trbColorPickerLuminance, Me.lblCIEL, Me.numCIEL, Me.trbColorPickerCIEL, Me.lblCIEa, Me.numCIEa, Me.trbColorPickerCIEa, Me.lblCIEb, Me.numCIEb, Me.trbColorPickerCIEb, Me.lblHexColorValueText, Me.lblHexColorValue})
        Me.pnlColorPicker.ClientArea.Controls.AddRange(New Control() {Me.pnlColorPickerSliders, Me.picColorPicker})
        With Me.pnlTextureProperties
            .Name = "pnlTextureProperties"
            .Text = "Texture properties"
            .Dock = DockStyle.Bottom
            .Height = 300
        End With
        With Me.txtTexturePropertiesFilename
            .Name = "txtTexturePropertiesFilename"
            .Location = New Point(8, 4)
            .Width = 300
            .ReadOnly = True
        End With
        With Me.picSchloss
            .Name = "picSchloss"
            .Location = New Point(286, 30)
            .Size = New Size(22, 22)
            .Cursor = Cursors.Hand
        End With
        With Me.UltraLabel31
            .Name = "UltraLabel31"
            .Text = "Gloss"
            .Location = New Point(8, 33)
            .Size = New Size(70, 18)
        End With
        With Me.numTexturePropertiesGloss
            .Name = "numTexturePropertiesGloss"
            .Location = New Point(80, 30)
            .Width = 70
            .MinValue = 0
            .MaxValue = 100
        End With
        With Me.trbTexturePropertiesGloss
            .Name = "trbTexturePropertiesGloss"
            .Location = New Point(156, 30)
            .Width = 124
            .AutoSize = False
            .Height = 26
            .TickStyle = TickStyle.None
            .MinValue = 0
            .MaxValue = 100
        End With
        With Me.UltraLabel32
            .Name = "UltraLabel32"
            .Text = "Contrast"
            .Location = New Point(8, 61)
            .Size = New Size(70, 18)
        End With
        With Me.numTexturePropertiesContrast
            .Name = "numTexturePropertiesContrast"
            .Location = New Point(80, 58)
            .Width = 70
            .MinValue = 0
            .MaxValue = 100
        End With
        With Me.trbTexturePropertiesContrast
            .Name = "trbTexturePropertiesContrast"
            .Location = New Point(156, 58)
            .Width = 124
            .AutoSize = False
            .Height = 26
            .TickStyle = TickStyle.None
            .MinValue = 0
            .MaxValue = 100
        End With
        With Me.UltraLabel33
            .Name = "UltraLabel33"
            .Text = "Placing X"
            .Location = New Point(8, 89)
            .Size = New Size(70, 18)
        End With
        With Me.numTexturePropertiesPlacingPointX
            .Name = "numTexturePropertiesPlacingPointX"
            .Location = New Point(80, 86)
            .Width = 70
            .MinValue = 0
            .MaxValue = 100
        End With
        With Me.trbTexturePropertiesPlacingPointX
            .Name = "trbTexturePropertiesPlacingPointX"
            .Location = New Point(156, 86)
            .Width = 124
            .AutoSize = False
            .Height = 26
            .TickStyle = TickStyle.None
            .MinValue = 0
            .MaxValue = 100
        End With
        With Me.UltraLabel34
            .Name = "UltraLabel34"
            .Text = "Placing Y"
            .Location = New Point(8, 117)
            .Size = New Size(70, 18)
        End With
        With Me.numTexturePropertiesPlacingPointY
            .Name = "numTexturePropertiesPlacingPointY"
            .Location = New Point(80, 114)
            .Width = 70
            .MinValue = 0
            .MaxValue = 100
        End With
        With Me.trbTexturePropertiesPlacingPointY
            .Name = "trbTexturePropertiesPlacingPointY"
            .Location = New Point(156, 114)
            .Width = 124
            .AutoSize = False
            .Height = 26
            .TickStyle = TickStyle.None
            .MinValue = 0
            .MaxValue = 100
        End With
        With Me.UltraLabel35
            .Name = "UltraLabel35"
            .Text = "Width"
            .Location = New Point(8, 145)
            .Size = New Size(70, 18)
        End With
        With Me.numTexturePropertiesWidth
            .Name = "numTexturePropertiesWidth"
            .Location = New Point(80, 142)
            .Width = 70
            .MinValue = 1
            .MaxValue = 3333
        End With
        With Me.trbTexturePropertiesWidth
            .Name = "trbTexturePropertiesWidth"
            .Location = New Point(156, 142)
            .Width = 124
            .AutoSize = False
            .Height = 26
            .TickStyle = TickStyle.None
            .MinValue = 1
            .MaxValue = 3333
        End With
        With Me.UltraLabel36
            .Name = "UltraLabel36"
            .Text = "Height"
            .Location = New Point(8, 173)
            .Size = New Size(70, 18)
        End With
        With Me.numTexturePropertiesHeight
            .Name = "numTexturePropertiesHeight"
            .Location = New Point(80, 170)
            .Width = 70
            .MinValue = 1
            .MaxValue = 3333
        End With
        With Me.trbTexturePropertiesHeight
            .Name = "trbTexturePropertiesHeight"
            .Location = New Point(156, 170)
            .Width = 124
            .AutoSize = False
            .Height = 26
            .TickStyle = TickStyle.None
            .MinValue = 1
            .MaxValue = 3333
        End With
        With Me.UltraLabel37
            .Name = "UltraLabel37"
            .Text = "Repeat"
            .Location = New Point(8, 201)
            .Size = New Size(70, 18)
        End With
        With Me.cboTexturePropertiesRepeatMode
            .Name = "cboTexturePropertiesRepeatMode"
            .Location = New Point(80, 198)
            .Width = 150
        End With
        With Me.numTexturePropertiesRepeatOffset
            .Name = "numTexturePropertiesRepeatOffset"
            .Location = New Point(236, 198)
            .Width = 70
            .MinValue = 0
            .MaxValue = 100
        End With
        With Me.UltraLabel38
            .Name = "UltraLabel38"
            .Text = "Transform"
            .Location = New Point(8, 227)
            .Size = New Size(70, 18)
        End With
        With Me.cboTexturePropertiesTransformation
            .Name = "cboTexturePropertiesTransformation"
            .Location = New Point(80, 224)
            .Width = 226
        End With
        With Me.picTexturePropertiesTexture
            .Name = "picTexturePropertiesTexture"
            .Location = New Point(8, 252)
            .Size = New Size(60, 60)
        End With
        Me.pnlTextureProperties.ClientArea.Controls.AddRange(New Control() {Me.txtTexturePropertiesFilename, Me.picSchloss, Me.UltraLabel31, Me.numTexturePropertiesGloss, Me.trbTexturePropertiesGloss, Me.UltraLabel32, Me.numTexturePropertiesContrast, Me.trbTexturePropertiesContrast, Me.UltraLabel33, Me.numTexturePropertiesPlacingPointX, Me.trbTexturePropertiesPlacingPointX, Me.UltraLabel34, Me.numTexturePropertiesPlacingPointY, Me.trbTexturePropertiesPlacingPointY, Me.UltraLabel35, Me.numTexturePropertiesWidth, Me.trbTexturePropertiesWidth, Me.UltraLabel36, Me.numTexturePropertiesHeight, Me.trbTexturePropertiesHeight, Me.UltraLabel37, Me.cboTexturePropertiesRepeatMode, Me.numTexturePropertiesRepeatOffset, Me.UltraLabel38, Me.cboTexturePropertiesTransformation, Me.picTexturePropertiesTexture})
        Me.cboTexturePropertiesRepeatMode.Items.Add(CInt(RepeatMode.NoRepeat), "No repeat")
        Me.cboTexturePropertiesRepeatMode.Items.Add(CInt(RepeatMode.RepeatOffsetX), "Offset X")
        Me.cboTexturePropertiesRepeatMode.Items.Add(CInt(RepeatMode.RepeatOffsetY), "Offset Y")
        For Each transformation As LanraRa.TransformationEnum In [Enum].GetValues(GetType(LanraRa.TransformationEnum))
            Me.cboTexturePropertiesTransformation.Items.Add(CInt(transformation), transformation.ToString())
        Next
        With Me.pnlTextures
            .Name = "pnlTextures"
            .Text = "Textures"
            .Dock = DockStyle.Fill
        End With
        Me.pnlTextures.ClientArea.AutoScroll = True
        Me.UltraFlowLayoutManagerTextures.ContainerControl = Me.pnlTextures.ClientArea
        Me.WindowDockingArea2.Controls.AddRange(New Control() {Me.pnlColorPicker, Me.pnlPalettes})
        Me.WindowDockingArea3.Controls.AddRange(New Control() {Me.pnlTextures, Me.pnlTextureProperties})

        ' Centre: the project, photo and preview tabs
        With Me.pnlBackground
            .Name = "pnlBackground"
            .Dock = DockStyle.Fill
        End With
        With Me.tabCenter
            .Name = "tabCenter"
            .Dock = DockStyle.Fill
        End With
        With Me.UltraTabPageControl1
            .Name = "UltraTabPageControl1"
        End With
        With Me.UltraTabPageControl2
            .Name = "UltraTabPageControl2"
        End With
        With Me.UltraTabPageControl3
            .Name = "UltraTabPageControl3"
        End With
        With Me.UltraTabPageControl4
            .Name = "UltraTabPageControl4"
        End With
        With Me.pnlProject
            .Name = "pnlProject"
            .Dock = DockStyle.Fill
        End With
        With Me.UltraLabel1
            .Name = "UltraLabel1"
            .Text = "Title"
            .Location = New Point(12, 15)
            .Size = New Size(120, 18)
        End With
        With Me.txtProjectTitle
            .Name = "txtProjectTitle"
            .Location = New Point(140, 12)
            .Width = 360
        End With
        With Me.UltraLabel2
            .Name = "UltraLabel2"
            .Text = "Description"
            .Location = New Point(12, 45)
            .Size = New Size(120, 18)
        End With
        With Me.txtProjectDescription
            .Name = "txtProjectDescription"
            .Location = New Point(140, 42)
            .Width = 360
        End With
        With Me.lblProjectFoto
            .Name = "lblProjectFoto"
            .Text = "Foto"
            .Location = New Point(12, 75)
            .Size = New Size(120, 18)
        End With
        With Me.txtProjectFREEFoto
            .Name = "txtProjectFREEFoto"
            .Location = New Point(140, 72)
            .Width = 360
        End With
        With Me.UltraLabel3
            .Name = "UltraLabel3"
            .Text = "Foto folder"
            .Location = New Point(12, 105)
            .Size = New Size(120, 18)
        End With
        With Me.txtProjectPROFolderFotos
            .Name = "txtProjectPROFolderFotos"
            .Location = New Point(140, 102)
            .Width = 360
        End With
        With Me.UltraLabel4
            .Name = "UltraLabel4"
            .Text = "Texture folder"
            .Location = New Point(12, 135)
            .Size = New Size(120, 18)
        End With
        With Me.txtProjectFolderTextures
            .Name = "txtProjectFolderTextures"
            .Location = New Point(140, 132)
            .Width = 360
        End With
        With Me.UltraLabel5
            .Name = "UltraLabel5"
            .Text = "Category 1"
            .Location = New Point(12, 165)
            .Size = New Size(120, 18)
        End With
        With Me.txtProjectLabelTextCategory1
            .Name = "txtProjectLabelTextCategory1"
            .Location = New Point(140, 162)
            .Width = 360
        End With
        With Me.UltraLabel6
            .Name = "UltraLabel6"
            .Text = "Category 2"
            .Location = New Point(12, 195)
            .Size = New Size(120, 18)
        End With
        With Me.txtProjectLabelTextCategory2
            .Name = "txtProjectLabelTextCategory2"
            .Location = New Point(140, 192)
            .Width = 360
        End With
        With Me.UltraLabel7
            .Name = "UltraLabel7"
            .Text = "Category 3"
            .Location = New Point(12, 225)
            .Size = New Size(120, 18)
        End With
        With Me.txtProjectLabelTextCategory3
            .Name = "txtProjectLabelTextCategory3"
            .Location = New Point(140, 222)
            .Width = 360
        End With
        With Me.UltraLabel8
            .Name = "UltraLabel8"
            .Text = "Category 4"
            .Location = New Point(12, 255)
            .Size = New Size(120, 18)
        End With
        With Me.txtProjectLabelTextCategory4
            .Name = "txtProjectLabelTextCategory4"
            .Location = New Point(140, 252)
            .Width = 360
        End With
        With Me.UltraLabel9
            .Name = "UltraLabel9"
            .Text = "PDF title"
            .Location = New Point(12, 285)
            .Size = New Size(120, 18)
        End With
        With Me.txtProjectPDFTitleText
            .Name = "txtProjectPDFTitleText"
            .Location = New Point(140, 282)
            .Width = 360
        End With
        With Me.UltraLabel10
            .Name = "UltraLabel10"
            .Text = "PDF footer"
            .Location = New Point(12, 315)
            .Size = New Size(120, 18)
        End With
        With Me.txtProjectPDFFooterText
            .Name = "txtProjectPDFFooterText"
            .Location = New Point(140, 312)
            .Width = 360
        End With
        Me.txtProjectFREEFoto.ButtonsRight.Add(New EditorButton("LOADFOTO") With {.Text = "..."})
        Me.txtProjectPROFolderFotos.ButtonsRight.Add(New EditorButton(MainWindowMessagesEditorButtonToolLocateFolder) With {.Text = "..."})
        Me.txtProjectFolderTextures.ButtonsRight.Add(New EditorButton(MainWindowMessagesEditorButtonToolOpenInExplorer) With {.Text = "Open"})
        Me.txtProjectFolderTextures.ButtonsRight.Add(New EditorButton(MainWindowMessagesEditorButtonToolLocateFolder) With {.Text = "..."})
        With Me.btnFinished
            .Name = "btnFinished"
            .Text = "Finished"
            .Location = New Point(140, 342)
            .Size = New Size(110, 26)
        End With
        With Me.btnCloseProjectProperties
            .Name = "btnCloseProjectProperties"
            .Text = "Close"
            .Location = New Point(260, 342)
            .Size = New Size(110, 26)
        End With
        Me.pnlProject.ClientArea.Controls.AddRange(New Control() {Me.UltraLabel1, Me.txtProjectTitle, Me.UltraLabel2, Me.txtProjectDescription, Me.lblProjectFoto, Me.txtProjectFREEFoto, Me.UltraLabel3, Me.txtProjectPROFolderFotos, Me.UltraLabel4, Me.txtProjectFolderTextures, Me.UltraLabel5, Me.txtProjectLabelTextCategory1, Me.UltraLabel6, Me.txtProjectLabelTextCategory2, Me.UltraLabel7, Me.txtProjectLabelTextCategory3, Me.UltraLabel8, Me.txtProjectLabelTextCategory4, Me.UltraLabel9, Me.txtProjectPDFTitleText, Me.UltraLabel10, Me.txtProjectPDFFooterText, Me.btnFinished, Me.btnCloseProjectProperties})
        Me.UltraTabPageControl1.Controls.Add(Me.pnlProject)
        With Me.pnlFoto
            .Name = "pnlFoto"
            .Dock = DockStyle.Fill
        End With
        Me.pnlFoto.ClientArea.AutoScroll = True
        With Me.picFoto
            .Name = "picFoto"
            .Location = New Point(0, 0)
            .SizeMode = PictureBoxSizeMode.Normal
            .AllowDrop = True
        End With
        Me.pnlFoto.ClientArea.Controls.Add(Me.picFoto)
        With Me.pnlFotoSettings
            .Name = "pnlFotoSettings"
            .Dock = DockStyle.Bottom
            .Height = 32
        End With
        With Me.trbZoomFactor
            .Name = "trbZoomFactor"
            .Location = New Point(4, 4)
            .Width = 150
            .AutoSize = False
            .Height = 26
            .TickStyle = TickStyle.None
            .MinValue = 0
            .MaxValue = 10
        End With
        With Me.lblZoomLevel
            .Name = "lblZoomLevel"
            .Text = ""
            .Location = New Point(158, 8)
            .Size = New Size(60, 18)
        End With
        With Me.btnZoomLevelFit
            .Name = "btnZoomLevelFit"
            .Text = "Fit"
            .Location = New Point(222, 3)
            .Size = New Size(60, 26)
        End With
        With Me.chkSmooth
            .Name = "chkSmooth"
            .Text = "Smooth"
            .Location = New Point(288, 6)
        End With
        With Me.btnFotoSettingsReset
            .Name = "btnFotoSettingsReset"
            .Text = "Reset"
            .Location = New Point(392, 3)
            .Size = New Size(60, 26)
        End With
        Me.pnlFotoSettings.ClientArea.Controls.AddRange(New Control() {Me.trbZoomFactor, Me.lblZoomLevel, Me.btnZoomLevelFit, Me.chkSmooth, Me.btnFotoSettingsReset})
        Me.UltraTabPageControl2.Controls.AddRange(New Control() {Me.pnlFoto, Me.pnlFotoSettings})
        With Me.PdfViewer
            .Name = "PdfViewer"
            .Dock = DockStyle.Fill
        End With
        With Me.cboPreviewStyle
            .Name = "cboPreviewStyle"
            .Location = New Point(4, 4)
            .Width = 150
        End With
        Me.cboPreviewStyle.Items.Add(0, "Standard")
        With Me.btnPrintPreview
            .Name = "btnPrintPreview"
            .Text = "Print"
            .Location = New Point(160, 3)
            .Size = New Size(80, 26)
        End With
        With Me.btnSavePreview
            .Name = "btnSavePreview"
            .Text = "Save"
            .Location = New Point(246, 3)
            .Size = New Size(80, 26)
        End With
        With Me.btnClosePreview
            .Name = "btnClosePreview"
            .Text = "Close"
            .Location = New Point(332, 3)
            .Size = New Size(80, 26)
        End With
        With Me.grpCenter
            .Name = "grpCenter"
            .Dock = DockStyle.Bottom
            .Height = 36
        End With
        Me.grpCenter.Controls.AddRange(New Control() {Me.cboPreviewStyle, Me.btnPrintPreview, Me.btnSavePreview, Me.btnClosePreview})
        Me.UltraTabPageControl3.Controls.AddRange(New Control() {Me.PdfViewer, Me.grpCenter})
        Me.tabCenter.Tabs.Add("tabNeu", "Start", Me.UltraTabPageControl4)
        Me.tabCenter.Tabs.Add("tabEdit", "Project", Me.UltraTabPageControl1)
        Me.tabCenter.Tabs.Add("tabValid", "Foto", Me.UltraTabPageControl2)
        Me.tabCenter.Tabs.Add("tabPreview", "Preview", Me.UltraTabPageControl3)
        Me.pnlBackground.ClientArea.Controls.Add(Me.tabCenter)

        ' Popups
        With Me.btnRemoveObject
            .Name = "btnRemoveObject"
            .Text = "Remove mapping"
            .Location = New Point(0, 0)
            .Size = New Size(140, 26)
        End With
        Me.popObjectRemove.PopupControl = Me.btnRemoveObject
        With Me.pnlTexturesMenuRight
            .Name = "pnlTexturesMenuRight"
            .Size = New Size(150, 84)
        End With
        With Me.btnShowDescriptionEditor
            .Name = "btnShowDescriptionEditor"
            .Text = "Description"
            .Location = New Point(0, 0)
            .Size = New Size(150, 28)
        End With
        With Me.btnShowBigDesign
            .Name = "btnShowBigDesign"
            .Text = "Big preview"
            .Location = New Point(0, 28)
            .Size = New Size(150, 28)
        End With
        With Me.btnRemoveTextureFromList
            .Name = "btnRemoveTextureFromList"
            .Text = "Remove"
            .Location = New Point(0, 56)
            .Size = New Size(150, 28)
        End With
        Me.pnlTexturesMenuRight.ClientArea.Controls.AddRange(New Control() {Me.btnShowDescriptionEditor, Me.btnShowBigDesign, Me.btnRemoveTextureFromList})
        Me.popTexturesMenuRight.PopupControl = Me.pnlTexturesMenuRight
        With Me.grpDesignDescriptionEditor
            .Name = "grpDesignDescriptionEditor"
            .Text = "Design"
            .Size = New Size(320, 220)
        End With
        With Me.picDesignDescriptionEditor
            .Name = "picDesignDescriptionEditor"
            .Location = New Point(8, 20)
            .Size = New Size(80, 80)
        End With
        With Me.lblLabelTextCategory1
            .Name = "lblLabelTextCategory1"
            .Text = "Category 1"
            .Location = New Point(96, 23)
            .Size = New Size(90, 18)
        End With
        With Me.txtCategoryValue1
            .Name = "txtCategoryValue1"
            .Location = New Point(190, 20)
            .Width = 120
        End With
        With Me.lblLabelTextCategory2
            .Name = "lblLabelTextCategory2"
            .Text = "Category 2"
            .Location = New Point(96, 51)
            .Size = New Size(90, 18)
        End With
        With Me.txtCategoryValue2
            .Name = "txtCategoryValue2"
            .Location = New Point(190, 48)
            .Width = 120
        End With
        With Me.lblLabelTextCategory3
            .Name = "lblLabelTextCategory3"
            .Text = "Category 3"
            .Location = New Point(96, 79)
            .Size = New Size(90, 18)
        End With
        With Me.txtCategoryValue3
            .Name = "txtCategoryValue3"
            .Location = New Point(190, 76)
            .Width = 120
        End With
        With Me.lblLabelTextCategory4
            .Name = "lblLabelTextCategory4"
            .Text = "Category 4"
            .Location = New Point(96, 107)
            .Size = New Size(90, 18)
        End With
        With Me.txtCategoryValue4
            .Name = "txtCategoryValue4"
            .Location = New Point(190, 104)
            .Width = 120
        End With
        With Me.btnSaveTextureDescriptionEditor
            .Name = "btnSaveTextureDescriptionEditor"
            .Text = "Save"
            .Location = New Point(96, 150)
            .Size = New Size(100, 26)
            .Enabled = False
        End With
        With Me.btnCancelTextureDescriptionEditor
            .Name = "btnCancelTextureDescriptionEditor"
            .Text = "Cancel"
            .Location = New Point(204, 150)
            .Size = New Size(100, 26)
        End With
        Me.grpDesignDescriptionEditor.Controls.AddRange(New Control() {Me.picDesignDescriptionEditor, Me.lblLabelTextCategory1, Me.txtCategoryValue1, Me.lblLabelTextCategory2, Me.txtCategoryValue2, Me.lblLabelTextCategory3, Me.txtCategoryValue3, Me.lblLabelTextCategory4, Me.txtCategoryValue4, Me.btnSaveTextureDescriptionEditor, Me.btnCancelTextureDescriptionEditor})
        Me.popDesignDescriptionEditor.PopupControl = Me.grpDesignDescriptionEditor
        With Me.picBigDesign
            .Name = "picBigDesign"
            .Size = New Size(300, 300)
        End With
        Me.popBigDesign.PopupControl = Me.picBigDesign

        ' Form
        Me.Controls.AddRange(New Control() {Me.pnlBackground, Me.WindowDockingArea1, Me.WindowDockingArea3, Me.WindowDockingArea2, Me.pnlCompany, Me.pnlHeader})
        Me.AllowDrop = True
        Me.ClientSize = New Size(1360, 730)
        Me.KeyPreview = True
        Me.Name = "MainWindow"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "fotomakr"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>The colour picker's image: the hues from left to right, light to dark from top to bottom.</summary>
    Private Shared Function CreateColorPickerImage() As Bitmap
        Dim picker As New Bitmap(360, 100)
        For x As Integer = 0 To 359
            For y As Integer = 0 To 99
                Dim rgb = ColorHelper.HSLtosRGB(New HSL(x, 1D, 1D - y / 99D))
                picker.SetPixel(x, y, Color.FromArgb(rgb.Red, rgb.Green, rgb.Blue))
            Next
        Next
        Return picker
    End Function

End Class
