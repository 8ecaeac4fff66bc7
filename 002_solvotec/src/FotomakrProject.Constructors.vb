Imports System.Collections.Concurrent

Partial Public Class FotomakrProject

	''' <summary>
	''' An empty project whose wait form the given manager shows.
	''' </summary>
	Public Sub New(ByVal WaitFormManager As DevExpress.XtraSplashScreen.SplashScreenManager)
		Me.New()
		Me.WaitFormManager = WaitFormManager
	End Sub

	''' <summary>
	''' An empty project, as XmlSerializer makes it before it reads the file into it. It joins the
	''' message pool, through which a new photo selection is announced.
	''' </summary>
	Public Sub New()
		Fotos = New ConcurrentDictionary(Of Int32, Foto)
		TextureInformations = New ConcurrentDictionary(Of String, TextureInformation)
		MappedTextureInformations = New ConcurrentDictionary(Of Short, TextureInformation)
		MappedColorInformations = New ConcurrentDictionary(Of Short, ColorInformation)
		_cp = SuperPoolClients.AddClient(WinKey, Me)
	End Sub

End Class
