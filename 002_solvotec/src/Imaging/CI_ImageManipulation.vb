' Resizes an image file on disk and saves the result as a JPEG. The routine loads the source
' bitmap, picks a scale from the ratio of source size to requested size, draws a new bitmap with
' bicubic interpolation and the source's DPI, then saves it.
Imports solvotec
Imports Messaging

Namespace Global.Imaging
Module CI_ImageManipulation

    Public Function ResampleImageNW(ByVal s As String, ByVal d As String, ByVal dim1 As Integer, ByVal dim2 As Integer) As Boolean
        Try
            If System.IO.File.Exists(s) Then

                Dim image As System.Drawing.Bitmap = System.Drawing.Bitmap.FromFile(s)
                Dim destinationwidth As Integer = dim1
                Dim destinationheight As Integer = dim2

                ' A ratio above 1 means the source is larger than the target on that side; `/` on
                ' Integers gives a Double, so fractions are kept.
                Dim widthratio As Double = image.Width / destinationwidth
                Dim heightratio As Double = image.Height / destinationheight
                Dim newImage As Drawing.Bitmap
                Dim g As System.Drawing.Graphics

                If widthratio > 1 Or heightratio > 1 Then
                    Dim ratio As Double

                    ' Dividing both sides by the smaller ratio keeps the aspect ratio and makes
                    ' the result cover the whole target box. For example, 4000x2000 to 800x600
                    ' gives ratios 5 and 3.33, so the output is 1200x600.
                    If widthratio < heightratio Then
                        ratio = widthratio
                    Else
                        ratio = heightratio
                    End If

                    newImage = New Drawing.Bitmap(CInt(image.Width / ratio), CInt(image.Height / ratio))
                    newImage.SetResolution(image.HorizontalResolution, image.VerticalResolution)
                    g = System.Drawing.Graphics.FromImage(newImage)
                    g.InterpolationMode = Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                    g.DrawImage(image, New Drawing.Rectangle(0, 0, CInt(image.Width / ratio), CInt(image.Height / ratio)), 0, 0, image.Width, image.Height, GraphicsUnit.Pixel)
                    g.Dispose()
                Else
                    ' If the source is no larger on either side, each axis is scaled on its own to
                    ' exactly dim1 by dim2, so the aspect ratio can change. For example, 400x300
                    ' to 800x800 gives 800x800.
                    newImage = New Drawing.Bitmap(CInt(image.Width / widthratio), CInt(image.Height / heightratio))
                    newImage.SetResolution(image.HorizontalResolution, image.VerticalResolution)
                    g = System.Drawing.Graphics.FromImage(newImage)
                    g.InterpolationMode = Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                    g.DrawImage(image, New Drawing.Rectangle(0, 0, CInt(image.Width / widthratio), CInt(image.Height / heightratio)), 0, 0, image.Width, image.Height, GraphicsUnit.Pixel)
                    g.Dispose()
                End If
                image.Dispose()
                newImage.Save(d.ToString, System.Drawing.Imaging.ImageFormat.Jpeg)
                newImage.Dispose()
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' After the message box the function reaches End Function with no Return, so it yields
            ' False.
            MsgBox(ex.ToString)
        End Try
    End Function

End Module
End Namespace
