Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Resources
Imports System.Windows.Forms
Imports Gnostice
Imports Gnostice.PDFOne
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.Skins
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinDock

Partial Public Class MainWindow
	Inherits Form
	Implements ISolvoTec

    Friend WithEvents picSchloss As Infragistics.Win.UltraWinEditors.UltraPictureBox

    Friend WithEvents btnSave As Infragistics.Win.Misc.UltraButton

    Friend WithEvents upnlYourServicesCom As Infragistics.Win.Misc.UltraPanel

    Friend WithEvents btnRemoveObject As Infragistics.Win.Misc.UltraButton

    Friend WithEvents popObjectRemove As Infragistics.Win.Misc.UltraPopupControlContainer

    Friend WithEvents btnCloseProjectProperties As Infragistics.Win.Misc.UltraButton

    Friend WithEvents txtProjectFREEFoto As Infragistics.Win.UltraWinEditors.UltraTextEditor

    Friend WithEvents btnFoto As Infragistics.Win.Misc.UltraButton

    Friend WithEvents btnTextures As Infragistics.Win.Misc.UltraButton

    Friend WithEvents picHeadLeft As System.Windows.Forms.PictureBox

    Friend WithEvents picYourServicesCom As System.Windows.Forms.PictureBox

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel14 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel15 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel16 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel20 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel21 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel22 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel31 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel32 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel33 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel34 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel35 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel36 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel37 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel38 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel39 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel40 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel41 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel42 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel43 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel44 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel45 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel46 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel47 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel48 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel49 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel50 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel51 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel52 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents UltraLabel53 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents DockableWindow9 As Infragistics.Win.UltraWinDock.DockableWindow

    Friend WithEvents btnFinished1 As Infragistics.Win.Misc.UltraButton

    Friend WithEvents UltraLabel54 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents txtProjectPDFTitleText As Infragistics.Win.UltraWinEditors.UltraTextEditor

    Friend WithEvents btnShortcuts As Infragistics.Win.Misc.UltraButton

    Friend WithEvents btnRegister As Infragistics.Win.Misc.UltraButton

	Friend WithEvents PdfViewer As Gnostice.PDFOne.Windows.PDFViewer.PDFViewer

    Friend WithEvents btnPrintPreview As Infragistics.Win.Misc.UltraButton

    Private WithEvents prntDlg As PrintDialog

    Friend WithEvents btnSavePreview As Infragistics.Win.Misc.UltraButton

    Friend WithEvents WindowDockingArea12 As Infragistics.Win.UltraWinDock.WindowDockingArea

    Friend WithEvents WindowDockingArea1 As Infragistics.Win.UltraWinDock.WindowDockingArea

    Friend WithEvents WindowDockingArea5 As Infragistics.Win.UltraWinDock.WindowDockingArea

    Friend WithEvents numCIEb As Infragistics.Win.UltraWinEditors.UltraNumericEditor

    Friend WithEvents numCIEa As Infragistics.Win.UltraWinEditors.UltraNumericEditor

    Friend WithEvents pnlTexturesMenuRight As Infragistics.Win.Misc.UltraPanel

    Friend WithEvents btnRemoveTextureFromList As Infragistics.Win.Misc.UltraButton

    Friend WithEvents btnShowDescriptionEditor As Infragistics.Win.Misc.UltraButton

    Friend WithEvents btnShowBigDesign As Infragistics.Win.Misc.UltraButton

    Friend WithEvents popTexturesMenuRight As Infragistics.Win.Misc.UltraPopupControlContainer

    Friend WithEvents pnlObjectThumb19 As Infragistics.Win.Misc.UltraPanel

    Friend WithEvents lblObjectThumb19 As Infragistics.Win.Misc.UltraLabel

#Region "Texturenmenü und Texturen mehr"
    Friend WithEvents pnlObjectThumb0 As Infragistics.Win.Misc.UltraPanel

    Friend WithEvents picObjectThumb0 As Infragistics.Win.UltraWinEditors.UltraPictureBox

    Friend WithEvents lblObjectThumb0 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents pnlObjectThumb1 As Infragistics.Win.Misc.UltraPanel

    Friend WithEvents picObjectThumb1 As Infragistics.Win.UltraWinEditors.UltraPictureBox

#End Region

End Class
