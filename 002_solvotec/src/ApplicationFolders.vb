Imports System.IO
Imports solvotec.UAC

''' <summary>
''' Shared path helpers for the program's folders. The ProgramDataFolder and MyDocumentsApplication
''' getters can move old folders and save settings the first time they are read.
''' </summary>
Public NotInheritable Class ApplicationFolders

	Enum FolderEnum
		Application
		Einstellungen
		Help
	End Enum

	''' <summary>
	''' Declares the Current User Application Data folder (Temp folder).
	''' </summary>
	''' <returns>Temp Folder: \USER\AppData\Local\xxx</returns>
	Public Shared ReadOnly Property CurrentUserApplicationData() As String
		Get
			Return My.Computer.FileSystem.CombinePath( _
				My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData,
				"Temp")
		End Get
	End Property

	''' <summary>
	''' Moves a into b, overwriting any files that already exist in b. Returns True when a is gone
	''' and b exists, so it also returns True if the move already happened earlier. If neither
	''' folder exists it returns False. On any error it shows a message box and returns False.
	''' </summary>
	Private Shared Function MoveDir(ByVal a As String, ByVal b As String) As Boolean
		Try
			' With no old folder there is nothing to move, and the new one is used.
			If Not My.Computer.FileSystem.DirectoryExists(a) Then Return True
			My.Computer.FileSystem.MoveDirectory(a, b, True)
			Return Not My.Computer.FileSystem.DirectoryExists(a) _
			  And My.Computer.FileSystem.DirectoryExists(b)
		Catch ex As System.Exception
			System.Windows.Forms.MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End Try
	End Function


	''' <summary>
	''' Declares the Common Program Data Folder. (Logo, Thumbnails, etc.)
	''' </summary>
	''' <value>C:\DOCUMENTS AND SETTINGS\All Users\Application Data\xxx\</value>
	Public Shared ReadOnly Property ProgramDataFolder() As String
		Get
			' Example: CommonAppDataPath\Database\ProductName, with "_Admin" added when running
			' elevated.
			Dim dir As String = GetProgramDataFolder("Database")
			If My.Settings.ProgramDataFolderMoved = False _
			  Then
				' The flag is saved only after the move succeeds. On failure the old folder is
				' returned and the move is tried again on the next read.
				If MoveDir(GetProgramDataFolder(), dir) = False _
				  Then
					Return GetProgramDataFolder()
				Else
					My.Settings.ProgramDataFolderMoved = True
					My.Settings.Save()
				End If
			End If
			Return dir
		End Get
	End Property


	Private Shared Function GetProgramDataFolder() As String
		Return GetProgramDataFolder(String.Empty)
	End Function

	Private Shared Function GetProgramDataFolder(ByVal Folder As String) As String
		Return My.Computer.FileSystem.CombinePath( _
			SpecialFolders.CommonFolders.CommonAppDataPath,
			Path.Combine(Folder, My.Application.Info.ProductName & If(IsRunningAsAdmin(), "_Admin", String.Empty)))
	End Function


	''' <summary>
	''' Declares the help folder in the current running application path
	''' </summary>
	''' <returns>C:\Programme\xxx\Help\</returns>
	''' <summary>
	''' Subfolders of MyDocumentsApplication: projects, the image library, and the InDesign
	''' theme templates (nested below a templates folder).
	''' </summary>
	Public Const Projects As String = "Projects"
	Public Const ImageLibrary As String = "ImageLibrary"
	Public Shared ReadOnly ThemeTemplateIndesigns As String = Path.Combine("Templates", "Indesign")

	Public Shared ReadOnly Property Help() As String
		Get
			Return My.Computer.FileSystem.CombinePath( _
				System.Windows.Forms.Application.StartupPath,
				"Help")
		End Get
	End Property

	''' <summary>
	''' Declares the current user My Documents folder
	''' </summary>
	''' <returns>C:\USER\Eigene Dateien\</returns>
	Public Shared ReadOnly Property MyDocuments() As String
		Get
			Return My.Computer.FileSystem.SpecialDirectories.MyDocuments
		End Get
	End Property

	''' <summary>
	''' Declares the current user My Documents folder for the current application as user data-backup folder.
	''' </summary>
	''' <returns>C:\USER\Eigene Dateien\xxx\</returns>
	Public Shared ReadOnly Property MyDocumentsApplication() As String
		Get
			Dim DocumentsFolder As String = GetMyDocumentsFolder("Database")
			If My.Settings.MyDocumentsFolderMoved = False _
			  Then
				' Like ProgramDataFolder, a failed move returns the old folder and leaves the flag
				' unset, so the move is retried later.
				If MoveDir(MyDocumentsApplicationOld, DocumentsFolder) = False _
				  Then
					Return MyDocumentsApplicationOld
				Else
					Dim CategoryPictureFolder As String = My.Computer.FileSystem.CombinePath(MyDocumentsApplicationOld, "CategoryPictures")
					If My.Computer.FileSystem.DirectoryExists(CategoryPictureFolder) Then
						' The result is ignored, so the flag is set even if this move fails.
						MoveDir(CategoryPictureFolder, My.Computer.FileSystem.CombinePath(DocumentsFolder, "CategoryPictures"))
					End If
					My.Settings.MyDocumentsFolderMoved = True
					My.Settings.Save()
				End If
			End If
			Return DocumentsFolder
		End Get
	End Property

	''' <summary>
	''' Declares the current user My Documents folder for the current application as user data-backup folder.
	''' </summary>
	''' <returns>C:\USER\Eigene Dateien\xxx\</returns>
	Public Shared ReadOnly Property MyDocumentsApplicationOld() As String
		Get
			Return GetMyDocumentsFolder(String.Empty)
		End Get
	End Property

	Private Shared Function GetMyDocumentsFolder(ByVal Folder As String) As String
		Return My.Computer.FileSystem.CombinePath( _
			MyDocuments,
			Path.Combine(Folder, My.Application.Info.ProductName))
	End Function

End Class
