' Collects a scenes folder, a title and a description for a new project and exposes them through
' read-only properties. The constructor fills the folder with the user's Pictures directory and
' runs ChangedValue. Each later change to the folder text runs it again, so OK is enabled only
' while that text names an existing directory. The browse button opens a folder picker at the
' current path when it exists, and otherwise at the Pictures root. Title and Description return
' the editor's NullText when the typed text is empty.
Imports System.IO

Public Class NewProject
#Region "Public Properties"
    Public ReadOnly Property FolderScenes As String
        Get
            Return utxtScenesFolder.Text
        End Get
    End Property

    Public ReadOnly Property Title As String
        Get
            If Not String.IsNullOrEmpty(utxtTitle.Text) Then
                Return utxtTitle.Text
            Else
                ' Empty or null Text falls back to NullText rather than returning an empty value.
                Return utxtTitle.NullText
            End If
        End Get
    End Property

    Public ReadOnly Property Description As String
        Get
            If Not String.IsNullOrEmpty(utxtDescription.Text) Then
                Return utxtDescription.Text
            Else
                Return utxtDescription.NullText
            End If
        End Get
    End Property
#End Region

#Region "private Members"


#End Region

#Region "System Events"

    ' user pressed a custom button of the editor's in the bottom/right
    Private Sub utxtScenesFolder_EditorButtonClick(sender As Object, e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles utxtScenesFolder.EditorButtonClick
        If e.Button.Key = "ButtonExplore" Then
            Dim fb As New FolderBrowserDialog() With {.Description = ""}

            If String.IsNullOrEmpty(utxtScenesFolder.Text) OrElse
                Not My.Computer.FileSystem.DirectoryExists(utxtScenesFolder.Text) Then
                fb.RootFolder = Environment.SpecialFolder.MyPictures
            Else
                fb.SelectedPath = utxtScenesFolder.Text
            End If
            fb.ShowNewFolderButton = True

            If fb.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                utxtScenesFolder.Text = fb.SelectedPath
            End If
        End If
    End Sub

    ' Scenes folder changed by user
    Private Sub _editor_ValueChanged(sender As Object, e As EventArgs) Handles utxtScenesFolder.ValueChanged
        ChangedValue()
    End Sub

    Private Sub ChangedValue()
        Dim status As Boolean

        ' check if the folder's path exists
        If My.Computer.FileSystem.DirectoryExists(utxtScenesFolder.Text) Then
            status = True
        Else
            status = False
        End If

        btnOK.Enabled = status
    End Sub
#End Region

#Region "Class Constructor"
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        utxtScenesFolder.Text = My.Computer.FileSystem.SpecialDirectories.MyPictures

        ' Sets the initial OK state from the path just filled in; if the Pictures folder does not
        ' exist, OK starts disabled.
        ChangedValue()
    End Sub

#End Region

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Uses the same empty-text fallback as the Title property.
        Dim t As String = If(String.IsNullOrEmpty(utxtTitle.Text), utxtTitle.NullText, utxtTitle.Text)
        Dim d As String = If(String.IsNullOrEmpty(utxtDescription.Text), utxtDescription.NullText, utxtDescription.Text)
    End Sub
End Class
