Namespace CI
    ''' <summary>
    ''' Checkpoints: Code records the last one reached; Dummy, the decoy flag, is False.
    ''' </summary>
    Public Module Checkpoints
        ''' <summary>
        ''' LastCode returns whatever Code stored last, and it is zero until Code is first called
        ''' because _LastCode is an Integer field with no initialiser.
        ''' </summary>
        Public ReadOnly Property LastCode As Integer
            Get
                Return _LastCode
            End Get
        End Property
        ''' <summary>
        ''' A module field is shared by the whole program, and Code overwrites it without any check,
        ''' so a lower checkpoint number replaces a higher one.
        ''' </summary>
        Private _LastCode As Integer

        Public Sub Code(ByVal Checkpoint As Integer)
            _LastCode = Checkpoint
        End Sub

        Public ReadOnly Property Dummy As Boolean
            Get
                Return False
            End Get
        End Property
    End Module

    ''' <summary>
    ''' The corporate identity: the edition, its artwork (blank placeholders) and the services
    ''' address.
    ''' </summary>
    Public NotInheritable Class CI
        ''' <summary>
        ''' Free is the only member, and none of the methods below reads its Version argument, so
        ''' every edition gets the same image.
        ''' </summary>
        Public Enum fotomakrVersion
            Free
        End Enum

        ''' <summary>
        ''' Each call makes a new solid-colour bitmap that the caller owns and should dispose. The
        ''' Graphics is disposed by Using before the bitmap is returned.
        ''' </summary>
        Private Shared Function Placeholder(ByVal Width As Integer, ByVal Height As Integer, ByVal BackColor As Color) As Image
            Dim art As New Bitmap(Width, Height)
            Using g As Graphics = Graphics.FromImage(art)
                g.Clear(BackColor)
            End Using
            Return art
        End Function

        Public Shared Function GetSplashScreen(ByVal Version As fotomakrVersion) As Image
            Return Placeholder(500, 300, Color.White)
        End Function

        Public Shared Function GetPrintLogo(ByVal Version As fotomakrVersion) As Image
            Return Placeholder(200, 60, Color.White)
        End Function

        Public Shared Function GetPrintPoweredByLogo() As Image
            Return Placeholder(200, 57, Color.White)
        End Function

        Public Shared Function GetTopLeftImage() As Image
            Return Placeholder(200, 60, Color.White)
        End Function

        ''' <summary>
        ''' The hover image differs from the normal one only in its fill colour, Gainsboro instead
        ''' of White.
        ''' </summary>
        Public Shared Function GetYourServices(ByVal Hover As Boolean) As Image
            Return Placeholder(200, 60, If(Hover, Color.Gainsboro, Color.White))
        End Function

        Public Shared Function GetYourServicesURL() As String
            Return "http://www.vendor.example/services"
        End Function
    End Class
End Namespace
