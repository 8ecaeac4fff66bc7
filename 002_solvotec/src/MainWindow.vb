' Declares part of the main application form. It holds the designer controls for picking a colour
' as red/green/blue, hue/saturation/luminance and CIE L, a and b values, and for editing texture
' properties and design descriptions. It also holds controls for PDF footer text, preview and
' small object thumbnails, plus the form's working state. The imports make Infragistics WinForms,
' Chilkat, Gnostice PDFOne, cryptography, compression, mail and WMI namespaces available to the
' whole file. Controls are Friend WithEvents fields, so any method of the class declared with a
' Handles clause on one of them is attached automatically, and reassigning the field moves those
' handlers to the new control.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinProgressBar
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports System.ComponentModel
Imports System.Windows.Forms
Imports ChilkatDotNet4
Imports Gnostice.PDFOne
Imports System.IO
Imports System.Windows.Forms.ToolStripItem
Imports System.Security.Cryptography
Imports Matrix.Framework.SuperPool.Gui.Resources
Imports System.Web.HttpUtility
Imports solvotec.CI
Imports System.IO.Compression
Imports solvotec.clsPostAdv
Imports System.Net.Mail
Imports System.Management
Imports Matrix.Framework.SuperPool.Reporting

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form
    Implements ISolvoTec

    ''' <summary>
    ''' Container of the WinForms designer pattern for components that are not child controls; it
    ''' stays Nothing until something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents UltraLabel17 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel18 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel19 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' The red, green and blue numeric editors pair with the three colour-picker track bars
    ''' declared below, giving two editors for each channel.
    ''' </summary>
    Friend WithEvents numBlue As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents numGreen As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents numRed As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents DockableWindow6 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents DockableWindow4 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents WindowDockingArea3 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents DockableWindow2 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents DockableWindow1 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents trbColorPickerBlue As Infragistics.Win.UltraWinEditors.UltraTrackBar
    Friend WithEvents trbColorPickerGreen As Infragistics.Win.UltraWinEditors.UltraTrackBar
    Friend WithEvents trbColorPickerRed As Infragistics.Win.UltraWinEditors.UltraTrackBar
    Friend WithEvents btnColorPickerSelectedColor As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnColorPickerMouseColor As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblHexColorValue As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' The CIE a and b channels have only a track bar and a label, while L also has the numCIEL
    ''' numeric editor, so a and b can be set only by sliding.
    ''' </summary>
    Friend WithEvents trbColorPickerCIEb As Infragistics.Win.UltraWinEditors.UltraTrackBar
    Friend WithEvents trbColorPickerCIEa As Infragistics.Win.UltraWinEditors.UltraTrackBar
    Friend WithEvents trbColorPickerCIEL As Infragistics.Win.UltraWinEditors.UltraTrackBar
    Friend WithEvents lblCIEb As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCIEa As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCIEL As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numCIEL As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    ''' <summary>
    ''' Hue, saturation and luminance follow the RGB layout, with a track bar plus a numeric editor
    ''' for each value.
    ''' </summary>
    Friend WithEvents trbColorPickerLuminance As Infragistics.Win.UltraWinEditors.UltraTrackBar
    Friend WithEvents trbColorPickerSaturation As Infragistics.Win.UltraWinEditors.UltraTrackBar
    Friend WithEvents trbColorPickerHue As Infragistics.Win.UltraWinEditors.UltraTrackBar
    Friend WithEvents lblLuminance As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblSaturation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numLuminance As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents numSaturation As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents numHue As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    ''' <summary>
    ''' Groups the texture property editors; gloss, contrast, placing point X/Y, width and height
    ''' each have a track bar and a numeric editor side by side.
    ''' </summary>
    Friend WithEvents pnlTextureProperties As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents trbTexturePropertiesGloss As Infragistics.Win.UltraWinEditors.UltraTrackBar
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboTexturePropertiesTransformation As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numTexturePropertiesGloss As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents numTexturePropertiesPlacingPointY As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents trbTexturePropertiesPlacingPointY As Infragistics.Win.UltraWinEditors.UltraTrackBar
    Friend WithEvents UltraLabel25 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numTexturePropertiesPlacingPointX As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents trbTexturePropertiesPlacingPointX As Infragistics.Win.UltraWinEditors.UltraTrackBar
    Friend WithEvents UltraLabel24 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numTexturePropertiesContrast As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents trbTexturePropertiesContrast As Infragistics.Win.UltraWinEditors.UltraTrackBar
    Friend WithEvents UltraLabel23 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents DockableWindow8 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents WindowDockingArea10 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents picTexturePropertiesTexture As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents numTexturePropertiesHeight As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents trbTexturePropertiesHeight As Infragistics.Win.UltraWinEditors.UltraTrackBar
    Friend WithEvents UltraLabel26 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numTexturePropertiesWidth As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents trbTexturePropertiesWidth As Infragistics.Win.UltraWinEditors.UltraTrackBar
    Friend WithEvents UltraLabel27 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' The repeat offset has a numeric editor only, with no track bar, and sits next to the
    ''' repeat-mode combo box.
    ''' </summary>
    Friend WithEvents numTexturePropertiesRepeatOffset As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cboTexturePropertiesRepeatMode As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtTexturePropertiesFilename As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel28 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents picBigDesign As Infragistics.Win.UltraWinEditors.UltraPictureBox
    ''' <summary>
    ''' Popup containers show their hosted control on demand, one for a large design picture and one
    ''' for the design description editor group box.
    ''' </summary>
    Friend WithEvents popBigDesign As Infragistics.Win.Misc.UltraPopupControlContainer
    Friend WithEvents popDesignDescriptionEditor As Infragistics.Win.Misc.UltraPopupControlContainer
    Friend WithEvents grpDesignDescriptionEditor As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnCancelTextureDescriptionEditor As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSaveTextureDescriptionEditor As Infragistics.Win.Misc.UltraButton
    ''' <summary>
    ''' Four category value text boxes, each paired with its own label control.
    ''' </summary>
    Friend WithEvents txtCategoryValue4 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblLabelTextCategory4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCategoryValue3 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblLabelTextCategory3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCategoryValue2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblLabelTextCategory2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCategoryValue1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblLabelTextCategory1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents picDesignDescriptionEditor As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel29 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtProjectPDFFooterText As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnPreview As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClosePreview As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cboPreviewStyle As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel30 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' These thumbnail names are the PicNameObjectThumbSmall prefix followed by a number from 15 to
    ''' 19.
    ''' </summary>
    Friend WithEvents picObjectThumbSmall15 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents picObjectThumbSmall16 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents picObjectThumbSmall17 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents picObjectThumbSmall18 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents picObjectThumbSmall19 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents WindowDockingArea6 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents picUpdateAvailable As System.Windows.Forms.PictureBox
    Friend WithEvents WindowDockingArea8 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents WindowDockingArea9 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents WindowDockingArea7 As Infragistics.Win.UltraWinDock.WindowDockingArea

#Region "Member"

    ''' <summary>
    ''' Public, so code outside the class can refer to this form by the same key string.
    ''' </summary>
    Public Const WinKey As String = "MainWindow"
    ''' <summary>
    ''' Three plug-in names kept as constants so each one is spelled identically wherever the class
    ''' uses it.
    ''' </summary>
    Private Const c_strStorePluginName As String = "solvotecQSA.PlugIn"
    Private Const c_strPluginName2 As String = "solvotecQSB.PlugIn"
    Private Const c_strPluginName3 As String = "solvotecQSC.PlugIn"

    ''' <summary>
    ''' Instance state of the form; _ProjectDirty and _IsLoading start as False and _CurrentProject
    ''' as Nothing until assigned.
    ''' </summary>
    Private _State As ProgramStateEnum
    Private _CurrentProject As FotomakrProject
    Private _ProjectDirty As Boolean
    ''' <summary>
    ''' Typed with a fully qualified DevExpress name because that namespace is not imported.
    ''' </summary>
    Private _NewInstallerSplashScreen As DevExpress.XtraSplashScreen.SplashScreenManager
    Private _ProjectFolderPath As String
    Private _Updates As ProgramUpdates
#End Region

#Region "Const"
    ''' <summary>
    ''' Tab keys kept as constants so every tab lookup uses the same string.
    ''' </summary>
    Private Const TabKeyProject As String = "Project"
    Private Const TabKeyFoto As String = "Foto"
    Private Const TabKeyPreview As String = "Preview"

    ''' <summary>
    ''' Encoded values stored as constants; this one and SolvotecQuickStartGuideStandard hold
    ''' identical text, so either name yields the same string.
    ''' </summary>
    Private Const SolvotecQuickStartGuide As String = _
      "2ePOl9V0oBinyzBtgH6IsdxD68NDf29z2qK5ITv3+fr7X+jfnreUFTB39hpt/uXoXHcR5yiVuz4iwquDUNzdfnFRS7aOgZqNGzK" & _
      "V1audGbE="
    Private Const SolvotecQuickStartGuideStandard As String = _
      "2ePOl9V0oBinyzBtgH6IsdxD68NDf29z2qK5ITv3+fr7X+jfnreUFTB39hpt/uXoXHcR5yiVuz4iwquDUNzdfnFRS7aOgZqNGzK" & _
      "V1audGbE="

    Private Const SolvotecQuickRegistrationGuide As String = _
        "LUAQ098xBPEMJ9xDfsKHzJmqFMDGiigjm6pFSnxA/Co="

    Private _IsLoading As Boolean
    Private Const PicNameHeadLeft As String = "HeadLeft"
#End Region

    ''' <summary>
    ''' ReadOnly, so it can be assigned only in its declaration or in a constructor; the list object
    ''' it refers to can still change.
    ''' </summary>
    Private ReadOnly _RecentProjects As RecentProjects

    Private _ThubsWithProject As Boolean

#Region "SharedVars"
    ''' <summary>
    ''' Shared, so one value is seen by every MainWindow instance; it holds a ProgramStateEnum
    ''' despite its name suggesting an index.
    ''' </summary>
    Private Shared _currentTabIndexFoto As ProgramStateEnum
#End Region

    Private _SelectedColor As System.Drawing.Color
    Private _ColorPickerUpdating As Boolean
    ''' <summary>
    ''' The three Integer-keyed dictionaries hold thumbnail object ids, zoom levels and zoom
    ''' factors; each stays Nothing until created.
    ''' </summary>
    Private _ThumbObjectIds As Dictionary(Of Integer, Guid)
    Private _ZoomLevels As Dictionary(Of Integer, ZoomLevelEnum)
    Private _ZoomFactors As Dictionary(Of Integer, Double)
    ''' <summary>
    ''' Name prefixes for thumbnail picture boxes; the small-thumbnail prefix begins with the full
    ''' thumbnail prefix, so a match on picObjectThumb alone also matches the small ones.
    ''' </summary>
    Private Const PicNameObjectThumb As String = "picObjectThumb"
    Private Const PicNameObjectThumbSmall As String = "picObjectThumbSmall"
    ''' <summary>
    ''' Shared ReadOnly, so it is one value for all instances and can be set only in its declaration
    ''' or a shared constructor; otherwise it keeps the default Color.Empty.
    ''' </summary>
    Private Shared ReadOnly DefaultThumbBackColor As System.Drawing.Color
    ''' <summary>
    ''' Short rather than Integer, so it is limited to the range -32768 to 32767.
    ''' </summary>
    Private _SelectedThumbIndex As Short
    ''' <summary>
    ''' Palettes are looked up by name; _SelectedPaletteName holds the chosen key and starts as
    ''' Nothing.
    ''' </summary>
    Private _Palettes As Dictionary(Of String, Palette)
    Private _SelectedPaletteName As String
    Private _CurrentTexture As TextureInformation
    ''' <summary>
    ''' Boolean flag that starts as False.
    ''' </summary>
    Private _TextureUpdating As Boolean

End Class
