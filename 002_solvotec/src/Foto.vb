''' <summary>
''' Plain holder of a single photo's file path, without behaviour.
''' </summary>
Public Class Foto
	Property FileName() As String
End Class
