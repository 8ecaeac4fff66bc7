' Stores four category values for a texture image and keeps them as XML, written by XmlSerializer
' to a ".cat.xml" file beside that image. The instance Save derives the target path from FileName
' and hands off to the shared Save. Load reads such a file back and returns Nothing when the name
' is empty or the file is missing.
Imports System.Xml.Serialization
Imports System.IO

<Serializable()>
Public Class CategoryTexts

	''' <summary>
	''' XmlSerializer needs a public parameterless constructor, so this empty one must stay.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Path of the texture, not of the XML file; Save derives the .cat.xml name from it, and it is
	''' serialized along with the values.
	''' </summary>
	Public Property FileName As String
	Public Property Category1Value As String
	Public Property Category2Value As String
	Public Property Category3Value As String
	Public Property Category4Value As String

	''' <summary>
	''' Only the last extension is stripped, so "a.b.jpg" gives "a.b.cat.xml"; a name without an
	''' extension is kept whole.
	''' </summary>
	Public Shared Function BuildCategoryfilename(ByVal TextureFileName As String) As String
		Dim fi As FileInfo = My.Computer.FileSystem.GetFileInfo(TextureFileName)
		' The file lies beside the texture. For example, "C:\img\tree.jpg" gives "C:\img\tree.cat.xml".
		Dim result As String = Path.Combine(fi.DirectoryName, String.Format("{0}.cat.xml", fi.Name.Substring(0, fi.Name.Length - fi.Extension.Length)))
		Return result
	End Function

	Public Function Save() As Boolean
		Try
			' The target lies beside the texture (BuildCategoryfilename).
			Return Save(Me, BuildCategoryfilename(FileName))
		Catch ex As Exception
			MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End Try
	End Function

	''' <summary>
	''' A null object or an empty name returns False with no message. A write error shows the
	''' exception and returns False. StreamWriter overwrites an existing file.
	''' </summary>
	Public Shared Function Save(ByVal CategoryTexts As CategoryTexts, ByVal FileName As String) As Boolean

		If CategoryTexts Is Nothing Then Return False
		If String.IsNullOrEmpty(FileName) Then Return False

		Try
			Dim xmlSerializer As New XmlSerializer(GetType(CategoryTexts))
			Using Writer As TextWriter = New StreamWriter(FileName)
				xmlSerializer.Serialize(Writer, CategoryTexts)
				Writer.Close()
			End Using

		Catch ex As Exception
			MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End Try
		Return True

	End Function

	''' <summary>
	''' Unlike Save, read or deserialization errors are not caught here and reach the caller.
	''' </summary>
	Public Shared Function Load(ByVal FileName As String, ByVal ShowMessage As Boolean) As CategoryTexts

		If String.IsNullOrEmpty(FileName) Then Return Nothing
		If Not My.Computer.FileSystem.FileExists(FileName) Then
			If ShowMessage _
			  Then
				' The missing-file message appears only when ShowMessage is True; Nothing is
				' returned either way.
				MessageBox.Show(String.Format(My.Resources.ResourceManager.GetString("Definition_nonexixten"), FileName), My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If
			Return Nothing
		End If

		Dim CategoryTexts As CategoryTexts
		Dim xmlSerializer As XmlSerializer = New XmlSerializer(GetType(CategoryTexts))
		Using Reader As TextReader = New StreamReader(FileName)
			CategoryTexts = CType(xmlSerializer.Deserialize(Reader), CategoryTexts)
			Reader.Close()
		End Using

		Return CategoryTexts

	End Function

End Class
