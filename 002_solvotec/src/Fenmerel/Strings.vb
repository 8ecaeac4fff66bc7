' Measures how large a string would draw in a named font and size, using a 1x1 bitmap only as a
' surface for a Graphics object.
Imports System.Runtime.CompilerServices
Imports System.Drawing

Namespace Fenmerel
''' <summary>
''' Übergreifende Stringfunktionen
''' </summary>
Public NotInheritable Class Strings
    Public Shared Sub MeasureTextSize(Text As String, FontName As String, FontSize As Single, ByRef Size As SizeF)
        Using td As New Bitmap(1, 1, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            Using g As Graphics = Graphics.FromImage(td)
                Using f As New Font(FontName, FontSize)
                    ' The result comes back through the ByRef Size argument and is not clipped to
                    ' the bitmap's single pixel.
                    Size = g.MeasureString(Text, f)
                End Using
            End Using
        End Using
    End Sub
End Class
End Namespace
