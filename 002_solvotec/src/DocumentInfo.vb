''' <summary>
''' Plain holder of descriptive text metadata for a document, without behaviour.
''' </summary>
Public Class DocumentInfo

	Property Author() As String
	Property Creator() As String
	Property Keywords() As String
	Property Title() As String
	Property Subject() As String

End Class
