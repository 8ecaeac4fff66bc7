Public Class Help
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Escape closes the help dialog; every other key is ignored.
    ''' </summary>
    Private Sub HandleKeyDownAction(ByVal sender As Object, _
   ByVal e As KeyEventArgs) Handles Me.KeyDown


        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If


    End Sub

End Class
