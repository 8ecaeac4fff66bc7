' Shows license debug messages in a text box that any thread can write to. Write shows the form
' through ShowMe, then appends through SetText. Each of these re-runs itself on the form's thread
' via Invoke when needed, and ignores exceptions, so a closed window simply drops output.
' Deactivate turns off and saves the LicenseDebug setting.
Partial Public Class LicenseDialogDebug

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Delegate Sub SetTextDelegate(ByVal Text As String, ByVal Clear As Boolean)
    Delegate Sub ShowMeDelegate()

    Overloads Sub Write(ByVal Text As String)
        Write(Text, False)
    End Sub
    Overloads Sub Write(ByVal Text As String, ByVal Clear As Boolean)
        ShowMe()
        SetText(Text, Clear)
    End Sub
    Sub SetText(ByVal Text As String, ByVal Clear As Boolean)
        ' If either the form or the editor needs marshalling, the call is replayed on the UI
        ' thread with the same arguments.
        If Me.InvokeRequired Or Me.UltraTextEditor1.InvokeRequired Then
            Me.Invoke(New SetTextDelegate(AddressOf SetText), New Object() {Text, Clear})
        Else
            Try
                If Clear Then Me.UltraTextEditor1.Text = Nothing
                ' No line break is added; callers supply their own.
                Me.UltraTextEditor1.Text &= String.Format("{0}{1}", Text, "")
                Me.UltraTextEditor1.SelectionStart = Me.UltraTextEditor1.TextLength
                Me.UltraTextEditor1.ScrollToCaret()
                Application.DoEvents()
            Catch ex As Exception
                ' A closed window takes no more text.
            End Try
        End If
    End Sub
    Sub ShowMe()
        If Me.InvokeRequired Then
            Me.Invoke(New ShowMeDelegate(AddressOf ShowMe))
        Else
            Try
                Me.Show()
            Catch ex As Exception
                ' A closed window is not shown again.
            End Try
        End If
    End Sub

    Private Sub btnDeactivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeactivate.Click
        My.Settings.LicenseDebug = False
        My.Settings.Save()
    End Sub
End Class
