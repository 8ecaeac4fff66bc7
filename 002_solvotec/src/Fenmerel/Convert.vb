Imports System.Drawing.Imaging

Namespace Fenmerel
''' <summary>
''' Umwandlungsfunktionen
''' </summary>
Public NotInheritable Class Convert
    ''' <summary>
    ''' Wandelt eine Bitmap in byte()
    ''' </summary>
    Public Shared Function BitmapToBytes(ByVal Bitmap As Bitmap, ByVal ImageFormat As ImageFormat) As Byte()
        ' A missing bitmap yields Nothing instead of an exception.
        If Bitmap Is Nothing Then Return Nothing
        Using ms As New IO.MemoryStream
            Bitmap.Save(ms, ImageFormat)
            ' ToArray returns only the bytes written, not the whole buffer.
            Return ms.ToArray
        End Using
    End Function
    ''' <summary>
    ''' Wandelt einen byte() in eine Bitmap
    ''' </summary>
    Public Shared Function BytesToBitmap(ByVal Bytes() As Byte) As Bitmap
        If Bytes Is Nothing Then Return Nothing
        ' The stream stays open because a Bitmap built from a stream needs it for its lifetime.
        Dim ms As New IO.MemoryStream(Bytes)
        Return New Bitmap(ms)
    End Function
End Class
End Namespace
