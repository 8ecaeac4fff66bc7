' Declares two private delegate signatures for MainWindow: one that takes no arguments, and one
' that takes a palette file name as a String.
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports System.Management
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinListView
Imports Matrix.Framework.Authentication
Imports solvotec.Tools

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form
    Implements ISolvoTec

#Region "Private Types"

    Private Delegate Sub LoadFramePhaseDelegate()

    Private Delegate Sub ShowPaletteDialogDelegate(PaletteFileName As String)

#End Region
End Class
