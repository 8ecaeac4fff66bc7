Public NotInheritable Class SplashScreen

    ''' <summary>
    ''' Set by the first FormClosing so that the Close issued from CloseMe is allowed to proceed.
    ''' </summary>
    Private closeRequested As Boolean

    Public Delegate Sub SetStatusCallback(ByVal Status As String)
    Public Delegate Sub SetVersionCallback(ByVal Version As String)
    Public Delegate Sub SetCopyrightCallback(ByVal Copyright As String)

    Public Delegate Sub HideMeCallback()
    Public Delegate Sub ShowMeCallback()
    Public Delegate Sub CloseMeCallback()

    Public Sub New()
        Me.InitializeComponent()
        Me.SetBackground()

    End Sub

    Public Sub HideMe()
        If Me.InvokeRequired Then
            ' Invoke runs the same method on the UI thread, and the calling thread blocks until it
            ' returns.
            Me.Invoke(New HideMeCallback(AddressOf HideMe))
        Else
            Try
                Me.Hide()
            Catch ex As Exception
                ' A closed splash screen is left as it is.
            End Try
        End If
    End Sub

    Public Sub ShowMe()
        If Me.InvokeRequired Then
            Me.Invoke(New ShowMeCallback(AddressOf ShowMe))
        Else
            Try
                Me.Show()
            Catch ex As Exception
                ' A closed splash screen is left as it is.
            End Try
        End If
    End Sub

    Public Sub CloseMe()
        If Me.InvokeRequired Then
            Me.Invoke(New CloseMeCallback(AddressOf CloseMe))
        Else
            Try
                Me.Close()
            Catch ex As Exception
                ' A closed splash screen is left as it is.
            End Try
        End If
    End Sub

    Private Sub SetStatus(ByVal message As String)
    End Sub

    Public WriteOnly Property Status As String
        Set(ByVal value As String)
            SetStatus(value)
            ' Pumps the calling thread's pending window messages, so the splash can repaint while
            ' startup work runs on that thread.
            System.Windows.Forms.Application.DoEvents()
        End Set
    End Property

    Private Sub SetVersion(ByVal version As String)
        ' Marshals on the label's handle; on the UI thread the text is set directly.
        If Me.lblVersion.InvokeRequired Then
            Dim d As New SetVersionCallback(AddressOf SetVersion)
            Me.Invoke(d, New Object() {version})
        Else
            Me.lblVersion.Text = version
        End If
    End Sub

    Private Sub SetCopyright(ByVal copyright As String)
        If Me.lblVersion.InvokeRequired Then
            Dim d As New SetCopyrightCallback(AddressOf SetCopyright)
            Me.Invoke(d, New Object() {copyright})
        End If
    End Sub

    Private Sub SplashScreen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A cancelled first close re-enters through CloseMe, and that nested Close finds the flag
        ' already set and passes.
        If Not Me.closeRequested Then
            Me.closeRequested = True
            e.Cancel = True
            Me.CloseMe()
        End If
    End Sub

    Private Sub SplashScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.SetVersion(String.Format("fotomakr {0}.{1}.{2}", solvotec.Program.Info.Version.Major, solvotec.Program.Info.Version.MajorRevision, solvotec.Program.GetFlavourShort()))
        ' The "Build n" line is left off when MinorRevision equals 2012. Otherwise it follows the
        ' fixed text after a line break; for example, MinorRevision 57 gives "Build 57".
        Me.SetCopyright(String.Format("Northwind Studio - All rights reserved.{1}{0}", If(2012 = solvotec.Program.Info.Version.MinorRevision, "", String.Format("Build {0}", solvotec.Program.Info.Version.MinorRevision)), vbCrLf))
    End Sub

    Private Sub SetBackground()
        Me.BackgroundImage = GetBackgroundImage()
    End Sub

    Private Shared Function GetBackgroundImage() As System.Drawing.Image
        ' The initial 0 is overwritten at once, so the free variant's image is always requested.
        Dim version As CI.CI.fotomakrVersion = 0
        version = CI.CI.fotomakrVersion.free
        Return CI.CI.GetSplashScreen(version)
    End Function

End Class
