' Holds one editing project and saves it as XML: a list of photo files, a list of texture files,
' text settings, and the color or texture applied to each object of the selected photo. Load
' settles on a file name, creating a project or asking for one. It then deserializes the file,
' rebuilds the photo and texture lists when files have gone, saves if they changed, and selects
' the first photo. Selecting a photo drops the cached Scene and sends SelectedFotoChanged to every
' IFotoMakr client. Scene reads the photo lazily, and MapColor or MapTexture change one object,
' render, record the mapping and redraw. The text and folder setters set Changed, which raises
' OnProjectChanged and is cleared by a successful save.
Imports System.Collections.Concurrent
Imports LanraRa
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Xml.Serialization

<Serializable()> _
Partial Public Class FotomakrProject
	Implements IDisposable

	Private _PDFFooterText As String
	Private _PDFTitleText As String
	Public Enum SaveOptions
		JPEG
		PDFType1
		JPEGAndPDFType1
	End Enum

	''' <summary>
	''' Raised on every assignment to Changed, including the False written after a save or load, so
	''' handlers see saves as well as edits.
	''' </summary>
	Event OnProjectChanged()

	Public Property DefaultPDFSaveOption As SaveOptions

#Region "Waiting Form"

	<XmlIgnore> Property WaitFormManager As DevExpress.XtraSplashScreen.SplashScreenManager

	''' <summary>
	''' Keys are positions: the FotoList setter uses the array index and InitializeFotoList uses the
	''' count at the time of adding, so after a load they run 0, 1, 2 and so on; RemoveFoto can
	''' leave gaps.
	''' </summary>
	<XmlIgnore> Property Fotos As ConcurrentDictionary(Of Int32, Foto)
	<XmlIgnore> Property TextureInformations As ConcurrentDictionary(Of String, TextureInformation)
	''' <summary>
	''' Keyed by scene object id; StoreMappedColorInformation and StoreMappedTextureInformation
	''' remove the entry from the other dictionary, so an object is in at most one of the two.
	''' </summary>
	<XmlIgnore> Property MappedTextureInformations As ConcurrentDictionary(Of Short, TextureInformation)
	<XmlIgnore> Property MappedColorInformations As ConcurrentDictionary(Of Short, ColorInformation)
	Public Const WinKey As String = "FotomakrProject"
	''' <summary>
	''' These two keys are accepted by the SelectedFotoKey setter without a matching photo; since
	''' the getter reports -1 for keys not in Fotos, Scene returns Nothing while one of them is
	''' selected.
	''' </summary>
	Public Const INT_FabricTest As Integer = -100
	Public Const INT_FabricDetailTest As Integer = -200
	Public Const IsFree As Boolean = True
	''' <summary>
	''' Pool client used to broadcast SelectedFotoChanged to all IFotoMakr clients; Dispose removes
	''' it from SuperPoolClients.
	''' </summary>
	Private ReadOnly _cp As Matrix.Framework.SuperPool.Clients.SuperPoolClient
	Private ReadOnly _FaceSystem As LanraRa.System
	''' <summary>
	''' Raw stored selection, which may name a key no longer in Fotos; SelectedFotoKey is the
	''' checked view of it.
	''' </summary>
	Private SelectedFotoFKey As Integer
	<XmlIgnore> Property SelectedFotoKey As Integer
		Get
			' A key removed by RemoveFoto or a test key both read back as -1 here.
			If Not Fotos.ContainsKey(SelectedFotoFKey) Then
				Return -1
			Else
				Return SelectedFotoFKey
			End If
		End Get
		Set(ByVal value As Integer)
			' Leaves the selection unchanged unless the protection table contains this entry.
			If Not RegPlus.MyProtectionTabelle.Contains("4a2c9dda6fcabebab0436840c23b11d3ddd9c725c6b46419b89fd2ead5e7bbb3") Then
				Exit Property
			End If
			Select Case value
				' The test keys always release the scene and notify, even when the same test key
				' is set again.
				Case INT_FabricTest, INT_FabricDetailTest
					If _Scene IsNot Nothing Then _Scene.Dispose()
					_Scene = Nothing
					SelectedFotoFKey = value
					_cp.CallAll(Of IFotoMakr)().SendMessage(FotoMakrMessage.SelectedFotoChanged, Me)
				Case Else
					' Apart from the test keys, only -1 (no selection) or an existing key is
					' taken; anything else is ignored and keeps the old selection and scene.
					If value <> -1 And Not Fotos.ContainsKey(value) Then
						Exit Property
					End If
					' Photo keys only release the cached scene and notify when the key really
					' changes, so the photo is not re-read needlessly.
					Dim fKeyChanged As Boolean = SelectedFotoFKey <> value
					SelectedFotoFKey = value
					If fKeyChanged Then
						If _Scene IsNot Nothing Then _Scene.Dispose()
						_Scene = Nothing
						_cp.CallAll(Of IFotoMakr)().SendMessage(FotoMakrMessage.SelectedFotoChanged, Me)
					End If
			End Select
		End Set
	End Property

	''' <summary>
	''' An unknown name gives key -1 from FotoKey, which no load path ever assigns, so the call
	''' returns False.
	''' </summary>
	Function RemoveFoto(ByVal FileName As String) As Boolean
		Return Fotos.TryRemove(FotoKey(FileName), Nothing)
	End Function
	''' <summary>
	''' Only file names are written to XML; on load each Foto is rebuilt with just its FileName and
	''' keyed by its array index, e.g. {"a.pfi","b.pfi"} gives keys 0 and 1. A repeated name maps to
	''' its first index twice, and ToDictionary throws on the duplicate key.
	''' </summary>
	Property FotoList As String()
		Get
			Return (From F In Fotos.Values Select F.FileName).ToArray
		End Get
		Set(ByVal value As String())
			Dim dic = (From V In value Select New Foto With {.FileName = V}).ToDictionary(Function(Foto) Array.IndexOf(value, Foto.FileName))
			Fotos = New ConcurrentDictionary(Of Int32, Foto)(dic)
		End Set
	End Property
	''' <summary>
	''' Linear search on exact FileName; returns the first match or Nothing.
	''' </summary>
	Default ReadOnly Property Foto(ByVal FileName As String) As Foto
		Get
			Return (From x In Fotos.Values Where x.FileName = FileName Select x).FirstOrDefault
		End Get
	End Property
	''' <summary>
	''' Finds the key by reference identity of the Foto returned by the indexer, so it is the key of
	''' the first photo with that name; -1 when no photo has it.
	''' </summary>
	ReadOnly Property FotoKey(ByVal Filename As String) As Integer
		Get
			Dim Foto = Me(Filename)
			If Foto Is Nothing Then Return -1
			Return (From KV In Fotos Where KV.Value Is Foto Select KV.Key).First
		End Get
	End Property

	''' <summary>
	''' Written to XML as an array and rebuilt keyed by each entry's Key; two entries with the same
	''' Key make ToDictionary throw.
	''' </summary>
	Property TextureList As TextureInformation()
		Get
			Return (From V In TextureInformations.Values Select V).ToArray
		End Get
		Set(ByVal value As TextureInformation())
			Dim dic = (From V In value Select V).ToDictionary(Function(V) V.Key, Function(V) V)
			TextureInformations = New ConcurrentDictionary(Of String, TextureInformation)(dic)
		End Set
	End Property

	Public Property PDFFooterText As String
		Get
			Return _PDFFooterText
		End Get
		Set(ByVal value As String)
			_PDFFooterText = value
			Changed = True
		End Set
	End Property

	Property PDFTitleText As String
		Get
			Return _PDFTitleText
		End Get
		Set(ByVal value As String)
			_PDFTitleText = value
			Changed = True
		End Set
	End Property

	Property RenderQuality As RenderQualityEnum

	Property LoadFilePlugins As Boolean

	''' <summary>
	''' Opens the splash only if it is not already visible, so repeated calls just replace the
	''' description text; does nothing without a manager.
	''' </summary>
	Public Sub ShowWaitForm(ByVal Description As String)
		If WaitFormManager Is Nothing Then Exit Sub
		If Not WaitFormManager.IsSplashFormVisible Then
			WaitFormManager.ShowWaitForm()
		End If
		WaitFormManager.SetWaitFormDescription(Description)
	End Sub

	''' <summary>
	''' Waits until the splash has actually closed before returning.
	''' </summary>
	Public Sub HideWaitForm()
		If WaitFormManager Is Nothing Then Exit Sub
		If WaitFormManager.IsSplashFormVisible Then
			WaitFormManager.CloseWaitForm()
			WaitFormManager.WaitForSplashFormClose()
		End If
	End Sub

	''' <summary>
	''' Cached scene of the selected photo; the SelectedFotoKey setter and Dispose dispose it and
	''' set it to Nothing.
	''' </summary>
	Private _Scene As Scene
	<XmlIgnore> Friend ReadOnly Property Scene As Scene
		Get
			' Returns the cache when present, Nothing when no valid photo is selected, and
			' otherwise reads the selected photo into a new Scene under the wait form and caches
			' it.
			If _Scene IsNot Nothing Then Return _Scene
			If SelectedFotoKey = -1 Then Return Nothing
			ShowWaitForm("Reading Foto...")
			If _Scene IsNot Nothing Then _Scene.Dispose()
			_Scene = New LanraRa.Scene
			Dim readError = _Scene.Read(SelectedFotoFilename)
			HideWaitForm()
			Return _Scene
		End Get
	End Property
	''' <summary>
	''' Empty string when nothing valid is selected; setting a name not in the list gives FotoKey
	''' -1, which clears the selection through SelectedFotoKey.
	''' </summary>
	Property SelectedFotoFilename As String
		Get
			Dim foto_ As Foto = Nothing
			Fotos.TryGetValue(SelectedFotoKey, foto_)
			If foto_ IsNot Nothing Then
				Return foto_.FileName
			End If
			Return String.Empty
		End Get
		Set(ByVal value As String)
			SelectedFotoKey = FotoKey(value)
		End Set
	End Property

	''' <summary>
	''' Goes through Scene, so the photo is loaded first if not cached; clears both the texture on
	''' the object and any recorded color or texture for it.
	''' </summary>
	Sub RemoveObject(ObjectId As Short)
		Scene.Objects(ObjectId).DeleteTexture()
		Dim dummy As TextureInformation = Nothing
		MappedTextureInformations.TryRemove(ObjectId, dummy)
		Dim dummy1 As ColorInformation = Nothing
		MappedColorInformations.TryRemove(ObjectId, dummy1)
	End Sub

	''' <summary>
	''' AddOrUpdate's update function returns the new value, so an existing entry for the object is
	''' replaced rather than kept.
	''' </summary>
	Private Sub StoreMappedColorInformation(ToList As Short, ThisColorInfo As ColorInformation)
		Dim Dummy As TextureInformation = Nothing
		MappedTextureInformations.TryRemove(ToList, Dummy)
		MappedColorInformations.AddOrUpdate(ToList, ThisColorInfo, Function() ThisColorInfo)
	End Sub

	''' <summary>
	''' Exits quietly when there is no scene or no such object; otherwise sets a color texture,
	''' renders, records the color and redraws at ZoomFactor, passing Rectangle through to
	''' Scene.Draw.
	''' </summary>
	Sub MapColor(ByVal UltraPictureBox As Infragistics.Win.UltraWinEditors.UltraPictureBox, ByVal ColorInformation As ColorInformation, ByVal ObjectId As Short, ByVal ZoomFactor As Double, ByVal AntiAlias As Boolean, ByRef Rectangle As LanraRa.Rect)
		Dim currentScene As Scene = Scene
		If currentScene Is Nothing Then Exit Sub
		Dim currentObject As LanraRa.Object = currentScene.Objects(ObjectId)
		If currentObject Is Nothing Then Exit Sub

		Dim colorTexture = CType(currentObject.CreateTexture(LanraRa.TextureTypeEnum.Color), LanraRa.TextureColor)
		colorTexture.Color = ColorInformation.Color
		Scene.Render()
		StoreMappedColorInformation(ObjectId, ColorInformation)

		DrawFoto(UltraPictureBox, ZoomFactor, AntiAlias, Rectangle)
	End Sub

	Public Sub StoreMappedTextureInformation(ByVal ObjectId As Short, ByVal TextureInformation As TextureInformation)
		Dim Dummy As ColorInformation = Nothing
		MappedColorInformations.TryRemove(ObjectId, Dummy)
		MappedTextureInformations.AddOrUpdate(ObjectId, TextureInformation, Function() TextureInformation)
	End Sub

	''' <summary>
	''' Returns without change unless the protection entry is present, a picture box and texture are
	''' given, and the selected scene has the object.
	''' </summary>
	Sub MapTexture(ByVal UltraPictureBox As Infragistics.Win.UltraWinEditors.UltraPictureBox, ByVal TextureInformation As TextureInformation, ByVal ObjectId As Short, ByVal ZoomFactor As Double, ByVal AntiAlias As Boolean, ByRef Rectangle As LanraRa.Rect)
		If Not RegPlus.MyProtectionTabelle.Contains("4a2c9dda6fcabebab0436840c23b11d3ddd9c725c6b46419b89fd2ead5e7bbb3") Then
			Exit Sub
		End If
		If UltraPictureBox Is Nothing Then ' Wenn keine bitmap vorliegt, dann können wir das Scene Objekt vergessen
			Exit Sub
		End If
		If TextureInformation Is Nothing Then
			Exit Sub
		End If

		Dim theErrorCode As LanraRa.ErrorCode

		Dim currentScene As Scene = Scene
		If currentScene Is Nothing Then Exit Sub
		Dim currentObject As LanraRa.Object = currentScene.Objects(ObjectId)
		If currentObject Is Nothing Then Exit Sub

		' Files flagged IsPFT are read straight into the texture; others go through ImageFileInfo,
		' and the texture is built from its data and properties.
		If TextureInformation.IsPFT Then
			Dim textureTexture = currentObject.CreateTexture(LanraRa.TextureTypeEnum.File)
			theErrorCode = textureTexture.Read(TextureInformation.FileName)
		Else
			Dim textureTexture = currentObject.CreateTexture(LanraRa.TextureTypeEnum.File)
			Dim ImageFileInfo = LanraRa.ImageFileInfo.Read(TextureInformation.FileName)
			theErrorCode = textureTexture.Create(ImageFileInfo.TextureData, ImageFileInfo.TextureProp)
		End If
		' A failed read or create is only reported; the scene is still rendered, the mapping
		' recorded and the picture redrawn.
		If theErrorCode <> ErrorCode.Success Then
			MessageBox.Show(LanraRa.System.GetErrorDescription(theErrorCode), My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End If
		Scene.Render()
		StoreMappedTextureInformation(ObjectId, TextureInformation)

		DrawFoto(UltraPictureBox, ZoomFactor, AntiAlias, Rectangle)
	End Sub

	''' <summary>
	''' The bitmap always has the scene's own width and height; an empty DestRectangle is given the
	''' scene size. Any exception returns Nothing instead of a partly drawn bitmap.
	''' </summary>
	Public Function GetRenderedSceneAsBitmap(Antialias As Boolean, DestRectangle As LanraRa.Rect, ByRef Rectangle As LanraRa.Rect) As Bitmap
		Try
			Dim currentScene As Scene = Scene
			If currentScene Is Nothing Then Return Nothing

			If DestRectangle.IsEmpty Then
				DestRectangle.Width = currentScene.Width
				DestRectangle.Height = currentScene.Height
			End If

			Dim DestinationAspectRatio = DestRectangle.Width / DestRectangle.Height
			Dim SceneAspectRatio = currentScene.Width / currentScene.Height

			Dim tmpBitmap = New Bitmap(currentScene.Width, currentScene.Height, PixelFormat.Format24bppRgb)
			Using theGraphics As Graphics = Graphics.FromImage(tmpBitmap)
				Dim theDrawMode = If(Antialias, LanraRa.DrawModeEnum.AntiAlias, LanraRa.DrawModeEnum.Normal)
				' The native Draw paints through a device context; it is released before the
				' Graphics is disposed, since GDI+ cannot use or free the Graphics while the HDC
				' is held.
				Dim hdc = theGraphics.GetHdc()
				Dim lastError = currentScene.Draw(hdc, 0, 0, currentScene.Width, currentScene.Height, theDrawMode, Rectangle)
				theGraphics.ReleaseHdc(hdc)
			End Using
			Return tmpBitmap
		Catch ex As ArgumentException
			Return Nothing
		Catch ex As Exception
			Return Nothing
		End Try
	End Function

	' The pictures shown on screen are 32-bit: on Mono a 24-bit bitmap that a device context was
	' taken from is not drawn on screen afterwards.
	Private Sub DrawSceneWholeScene(ByVal PictureBox As Infragistics.Win.UltraWinEditors.UltraPictureBox, ByVal Width As Integer, ByVal Height As Integer, ByVal AntiAlias As Boolean, ByRef Rectangle As LanraRa.Rect)
		' Zero width or height returns early, because a Bitmap cannot be created with a zero size.
		' ArgumentException leaves the picture box as it was; other exceptions go up to DrawFoto.
		If Not RegPlus.MyProtectionTabelle.Contains("4a2c9dda6fcabebab0436840c23b11d3ddd9c725c6b46419b89fd2ead5e7bbb3") Then
			Exit Sub
		End If
		Try
			Dim currentScene As Scene = Scene
			If currentScene Is Nothing OrElse Width = 0 OrElse Height = 0 Then Exit Sub

			Dim tmpBitmap = New Bitmap(Width, Height, PixelFormat.Format32bppArgb)
			Using theGraphics As Graphics = Graphics.FromImage(tmpBitmap)
				Dim theDrawMode = If(AntiAlias, LanraRa.DrawModeEnum.AntiAlias, LanraRa.DrawModeEnum.Normal)
				Dim theNativeGraphicsHandle = theGraphics.GetHdc()
				Dim lastError = currentScene.Draw(theNativeGraphicsHandle, 0, 0, Width, Height, theDrawMode, Rectangle)
				theGraphics.ReleaseHdc(theNativeGraphicsHandle)
			End Using

			' The box takes the size of the rendered bitmap.
			PictureBox.Width = Width
			PictureBox.Height = Height
			PictureBox.Image = tmpBitmap
		Catch ex As ArgumentException
			Exit Sub
		Catch ex As Exception
			Throw
		End Try
	End Sub

	''' <summary>
	''' The zoomed size is truncated, e.g. zoom 0.5 on a 1001x751 scene gives 500x375. With no scene
	''' the box is cleared, and errors from drawing are shown in a message box rather than thrown.
	''' </summary>
	Sub DrawFoto(ByVal PictureBox As Infragistics.Win.UltraWinEditors.UltraPictureBox, ZoomFactor As Double, AntiAlias As Boolean, ByRef Rectangle As LanraRa.Rect)
		Try
			Dim currentScene As Scene = Scene
			If currentScene IsNot Nothing Then
				Dim Width = CInt(Math.Truncate(ZoomFactor * currentScene.Width))
				Dim Height = CInt(Math.Truncate(ZoomFactor * currentScene.Height))
				DrawSceneWholeScene(PictureBox, Width, Height, AntiAlias, Rectangle)
			Else
				PictureBox.Image = Nothing
			End If
		Catch ex As Exception
			MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	Public Shared Sub DrawFotoThumb(ByVal PictureBox As Infragistics.Win.UltraWinEditors.UltraPictureBox, ByVal SceneFilename As String)
		DrawFotoThumb(PictureBox, SceneFilename, DrawModeEnum.Normal)
	End Sub


	''' <summary>
	''' Reads the scene thumbnail stored in the file and draws it over a white background at the box
	''' size; the box image changes only when Draw reports Success.
	''' </summary>
	Public Shared Sub DrawFotoThumb(ByVal PictureBox As Infragistics.Win.UltraWinEditors.UltraPictureBox, ByVal SceneFilename As String, ByVal DrawMode As LanraRa.DrawModeEnum)
		If Not RegPlus.MyProtectionTabelle.Contains("4a2c9dda6fcabebab0436840c23b11d3ddd9c725c6b46419b89fd2ead5e7bbb3") Then
			Exit Sub
		End If
		Dim tmpBitmap = New Bitmap(PictureBox.Width, PictureBox.Height, PixelFormat.Format32bppArgb)
		Dim theImage = New LanraRa.Image
		theImage.Read(SceneFilename, ImageTypeEnum.SceneThumb)

		Dim lastError = ErrorCode.Success
		Using theGraphics As Graphics = Graphics.FromImage(tmpBitmap)
			theGraphics.FillRectangle(Brushes.White, 0, 0, PictureBox.Width, PictureBox.Height)
			Dim hdc = theGraphics.GetHdc()
			lastError = theImage.Draw(hdc, 0, 0, PictureBox.Width, PictureBox.Height, DrawMode)
			theGraphics.ReleaseHdc(hdc)
		End Using
		If lastError = ErrorCode.Success Then
			PictureBox.Image = tmpBitmap
		End If
	End Sub

	''' <summary>
	''' Uses the selected photo, or an empty file name when nothing is selected.
	''' </summary>
	Public Sub DrawFotoThumb(ByVal PictureBox As Infragistics.Win.UltraWinEditors.UltraPictureBox)
		DrawFotoThumb(PictureBox, SelectedFotoFilename)
	End Sub


	Sub DrawObjectThumb(ByVal PictureBox As Infragistics.Win.UltraWinEditors.UltraPictureBox, ByVal ObjectId As Short)
		If Not RegPlus.MyProtectionTabelle.Contains("4a2c9dda6fcabebab0436840c23b11d3ddd9c725c6b46419b89fd2ead5e7bbb3") Then
			Exit Sub
		End If
		' The bitmap is 3 pixels smaller each way than the box, e.g. 100x80 gives 97x77. The
		' object image is read from the selected photo file by ObjectId, and the box changes only
		' if both read and draw succeed.
		Dim Width = PictureBox.Width - 3
		Dim Height = PictureBox.Height - 3
		Dim theImage = New LanraRa.Image
		Dim lastError = theImage.Read(SelectedFotoFilename, ObjectId)
		Dim tmpBitmap = New Bitmap(Width, Height, PixelFormat.Format32bppArgb)
		If lastError = ErrorCode.Success Then
			Using theGraphics As Graphics = Graphics.FromImage(tmpBitmap)
				Dim hdc = theGraphics.GetHdc()
				lastError = theImage.Draw(hdc, 0, 0, Width, Height, DrawModeEnum.Normal)
				theGraphics.ReleaseHdc(hdc)
			End Using
		End If
		If lastError = ErrorCode.Success Then
			PictureBox.Image = tmpBitmap
		End If
	End Sub

	Sub DrawTextureThumb(ByVal PictureBox As Infragistics.Win.UltraWinEditors.UltraPictureBox, ByVal TextureInformation As TextureInformation)
		If Not RegPlus.MyProtectionTabelle.Contains("4a2c9dda6fcabebab0436840c23b11d3ddd9c725c6b46419b89fd2ead5e7bbb3") Then
			Exit Sub
		End If
		If TextureInformation Is Nothing Then Exit Sub
		' A missing picture box does nothing; a zero-sized one exits before a Bitmap of zero size
		' could be created.
		If PictureBox Is Nothing Then
		ElseIf PictureBox.Width = 0 Or PictureBox.Height = 0 Then
			Exit Sub
		Else
			Dim ImageType As ImageTypeEnum
			' An info thumbnail takes priority over a design image; otherwise the file's own
			' thumbnail is read.
			If TextureInformation.Info.Value.ThumbnailImage Then
				ImageType = ImageTypeEnum.InfoThumb
			ElseIf TextureInformation.Info.Value.DesignImage Then
				ImageType = ImageTypeEnum.DesignThumb
			Else
				ImageType = ImageTypeEnum.FileThumb
			End If
			Dim tmpBitmap = New Bitmap(PictureBox.Width, PictureBox.Height, PixelFormat.Format32bppArgb)
			Dim theImage = New LanraRa.Image
			Dim theGraphics As Graphics
			Dim lastError = theImage.Read(TextureInformation.FileName, ImageType)
			If lastError = ErrorCode.Success Then
				theGraphics = Graphics.FromImage(tmpBitmap)
				Try
					theGraphics.FillRectangle(Brushes.White, 0, 0, PictureBox.Width, PictureBox.Height)
					Dim hdc = theGraphics.GetHdc()
					lastError = theImage.Draw(hdc, 0, 0, PictureBox.Width, PictureBox.Height, DrawModeEnum.Normal)
					theGraphics.ReleaseHdc(hdc)
				Finally
					' Disposed in Finally so the Graphics is freed even if FillRectangle or Draw
					' throws.
					If Not theGraphics Is Nothing Then theGraphics.Dispose()
				End Try
			End If
			If lastError = ErrorCode.Success Then
				PictureBox.Image = tmpBitmap
			End If
		End If
	End Sub

	Private _Title As String
	Public Property Title As String
		Get
			Return _Title
		End Get
		Set(ByVal value As String)
			_Title = value
			Changed = True
		End Set
	End Property

	Private _Description As String
	Public Property Description As String
		Get
			Return _Description
		End Get
		Set(ByVal value As String)
			_Description = value
			Changed = True
		End Set
	End Property

	Private _LabelTextCategory1 As String
	Public Property LabelTextCategory1 As String
		Get
			Return _LabelTextCategory1
		End Get
		Set(ByVal value As String)
			_LabelTextCategory1 = value
			Changed = True
		End Set
	End Property

	Private _LabelTextCategory2 As String
	Public Property LabelTextCategory2 As String
		Get
			Return _LabelTextCategory2
		End Get
		Set(ByVal value As String)
			_LabelTextCategory2 = value
			Changed = True
		End Set
	End Property

	Private _LabelTextCategory3 As String
	Public Property LabelTextCategory3 As String
		Get
			Return _LabelTextCategory3
		End Get
		Set(ByVal value As String)
			_LabelTextCategory3 = value
			Changed = True
		End Set
	End Property

	Private _LabelTextCategory4 As String
	Public Property LabelTextCategory4 As String
		Get
			Return _LabelTextCategory4
		End Get
		Set(ByVal value As String)
			_LabelTextCategory4 = value
			Changed = True
		End Set
	End Property

	Private _FolderFotos As String
	''' <summary>
	''' The field holds the form returned by UnExpandSpecialDirectories; every reader, XmlSerializer
	''' included when writing, gets the expanded path, and the setter turns it back on load.
	''' </summary>
	Public Property FolderFotos As String
		Get
			Return Fenmerel.Tools.ExpandSpecialDirectories(_FolderFotos)
		End Get
		Set(ByVal value As String)
			_FolderFotos = Fenmerel.Tools.UnExpandSpecialDirectories(value)
			Changed = True
		End Set
	End Property

	Private _FolderTextures As String
	Public Property FolderTextures As String
		Get
			Return Fenmerel.Tools.ExpandSpecialDirectories(_FolderTextures)
		End Get
		Set(ByVal value As String)
			_FolderTextures = Fenmerel.Tools.UnExpandSpecialDirectories(value)
			Changed = True
		End Set
	End Property

	Private _MyClientNumberOnline As String
	Public Property MyClientNumberOnline As String
		Get
			Return _MyClientNumberOnline
		End Get
		Set(ByVal value As String)
			_MyClientNumberOnline = value
			Changed = True
		End Set
	End Property

	Private _Changed As Boolean
	''' <summary>
	''' Not written to XML; each assignment raises OnProjectChanged, even when the value is the
	''' same.
	''' </summary>
	<XmlIgnore> Property Changed As Boolean
		Get
			Return _Changed
		End Get
		Set(ByVal value As Boolean)
			_Changed = value
			RaiseEvent OnProjectChanged()
		End Set
	End Property

	Private _ProjectFileName As String
	''' <summary>
	''' Not written to XML, so the file does not record its own path; Load and SaveAs set it.
	''' </summary>
	<XmlIgnore> Property ProjectFileName As String
		Get
			Return _ProjectFileName
		End Get
		Set(ByVal value As String)
			_ProjectFileName = value
			Changed = True
		End Set
	End Property

#Region "Special Loading function with waitform"

	''' <summary>
	''' Keeps a name that exists. For a given but missing name, with NewFileAllowed, it first saves
	''' a fresh project there and swallows any failure. If the file still does not exist, an open
	''' dialog is shown with the name filled in, and cancel returns an empty string.
	''' </summary>
	Private Shared Function InitializeProjectFileName(ByVal ProjectFileName As String, ByVal ParentForm As System.Windows.Forms.Form, ByVal NewFileAllowed As Boolean, ByVal WaitFormManager As DevExpress.XtraSplashScreen.SplashScreenManager) As String
		If String.IsNullOrEmpty(ProjectFileName) OrElse Not My.Computer.FileSystem.FileExists(ProjectFileName) Then
			Try
				If Not String.IsNullOrEmpty(ProjectFileName) And NewFileAllowed Then
					With New FotomakrProject(WaitFormManager)
						.ProjectFileName = ProjectFileName
						.Save()
					End With
				End If
			Catch

			End Try
			If My.Computer.FileSystem.FileExists(ProjectFileName) Then
				Return ProjectFileName
			End If
			Using OpenFileDialogProject As New OpenFileDialog
				With OpenFileDialogProject
					.Reset()
					.AddExtension = True
					.AutoUpgradeEnabled = True
					.CheckFileExists = True
					.CheckPathExists = True
					.DefaultExt = My.Resources.DefaultExtention
					.FileName = ProjectFileName
					.Filter = My.Resources.ProjectOpenSaveFileDialogFilter
					.FilterIndex = 0
					.InitialDirectory = ApplicationFolders.MyDocumentsApplication
					.SupportMultiDottedExtensions = True
					.Title = My.Resources.ProjectLoadDialogTitle
					.ValidateNames = True
					If .ShowDialog(ParentForm) = Windows.Forms.DialogResult.OK Then
						ProjectFileName = .FileName
					Else
						ProjectFileName = String.Empty
					End If
				End With
			End Using
		End If
		Return ProjectFileName
	End Function

	''' <summary>
	''' Returns True only when the list was empty after the check and so was rebuilt, even if the
	''' folder did not exist; otherwise the function result keeps its default False.
	''' </summary>
	Friend Shared Function InitializeFotoList(ByVal Project As FotomakrProject, ByVal UltraProgressBar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar, ByVal WaitFormManager As DevExpress.XtraSplashScreen.SplashScreenManager) As Boolean
		For Each ExistingFoto In Project.Fotos.Values
			If Not My.Computer.FileSystem.FileExists(ExistingFoto.FileName) Then
				Project.Fotos.Clear() ' In einer booklist darf kein einziges file fehlen. Sonst gibt's Probleme
				Exit For
			End If
		Next
		If Project.Fotos.Count = 0 Then
			' Initialisiere Fotoliste
			InitializeFotoList = True
			If Not WaitFormManager Is Nothing Then
				If Not WaitFormManager.IsSplashFormVisible Then
					WaitFormManager.ShowWaitForm()
				End If
				WaitFormManager.SetWaitFormDescription("Looking for fotos...")
			End If
			If My.Computer.FileSystem.DirectoryExists(Project.FolderFotos) Then
				Dim complete = True
				Dim RetValue = Fenmerel.Tools.GetFiles(Project.FolderFotos, "*.pfi", "*.pfb")
				With UltraProgressBar
					.Minimum = 0
					.Maximum = RetValue.Count
					.Value = 0
					.Step = 1
					.Visible = True
				End With
				For Each Filename In RetValue
					UltraProgressBar.PerformStep()
					Dim NewFoto = New Foto With {.FileName = Filename}
					' Each new photo gets the current count as key, so the third file found gets
					' key 2.
					Project.Fotos.AddOrUpdate(Project.Fotos.Count, NewFoto, Function() NewFoto)
				Next
				UltraProgressBar.Visible = False
			End If
			If Not WaitFormManager Is Nothing AndAlso WaitFormManager.IsSplashFormVisible Then
				WaitFormManager.CloseWaitForm()
				WaitFormManager.WaitForSplashFormClose()
			End If
		End If
	End Function

	''' <summary>
	''' First tries the file as a texture file (IsPFT True), then as image file info, recording its
	''' PFIFileName; a file that is neither gives Nothing. A side file next to it is then deleted
	''' for Nothing or marked hidden otherwise.
	''' </summary>
	Shared Function GetTextureInformation(ByVal FileName As String) As TextureInformation

		GetTextureInformation = Nothing

		' Test PFT
		Dim PFT As Boolean
		Dim lastError = LanraRa.TextureFile.ReadInfo(FileName, Nothing)
		If lastError = ErrorCode.Success Then
			PFT = True
			GetTextureInformation = New TextureInformation With {.FileName = FileName, .IsPFT = PFT}
		Else
			' Test PFI
			PFT = False
			Dim theImageFileInfo As LanraRa.ImageFileInfo = Nothing
			lastError = LanraRa.ImageFileInfo.Read(FileName, theImageFileInfo)
			If lastError = ErrorCode.Success Then

				GetTextureInformation = New TextureInformation With {.FileName = FileName, .IsPFT = PFT, .PFIFilename = theImageFileInfo.PFIFileName}

			End If
		End If
		Dim FI As FileInfo
		' From here any runtime error skips to the next statement, so a side file that is missing
		' or cannot be changed does not stop the function; the result is already set.
		On Error Resume Next
		FI = My.Computer.FileSystem.GetFileInfo(FileName)
		' Side file name: same folder, "Patia_", the base name, then the extension with dots
		' turned to underscores, e.g. C:\tex\wood.ppt gives C:\tex\Patia_wood_ppt.
		Dim TextureInformationFilename = String.Format("{0}\Patia_{1}{2}", FI.DirectoryName, FI.Name.Substring(0, FI.Name.Length - FI.Extension.Length), FI.Extension.Replace(".", "_"))

		If GetTextureInformation Is Nothing Then
			My.Computer.FileSystem.DeleteFile(TextureInformationFilename)
		Else
			FI = My.Computer.FileSystem.GetFileInfo(TextureInformationFilename)
			FI.Attributes = FI.Attributes Or FileAttributes.Hidden
		End If
	End Function
	''' <summary>
	''' One entry whose file is gone clears all entries; entries whose PFIFilename is gone are
	''' collected to be read again. Returns True only when a rescan happened.
	''' </summary>
	Shared Function InitializeTextureList(ByVal Project As FotomakrProject, ByVal UltraProgressBar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar, WaitFormManager As DevExpress.XtraSplashScreen.SplashScreenManager) As Boolean
		Dim Modified = False
		Dim ReInitialize As Boolean = False
		Dim TextureList As New List(Of String)
		For Each KV In Project.TextureInformations.Values
			If Not My.Computer.FileSystem.FileExists(KV.FileName) Then
				Modified = True
			ElseIf Not My.Computer.FileSystem.FileExists(KV.PFIFilename) Then ' PFT und PFI stimmen nicht mehr überein
				TextureList.Add(KV.FileName)
			End If
		Next
		If Modified Then
			Project.TextureInformations.Clear()
		End If
		' And binds tighter than Or: rescan when (the list is empty and the folder exists) or some
		' files are pending. E.g. five entries with one missing PFI file give Modified False and
		' one pending name, so only that file is read again.
		ReInitialize = Project.TextureInformations.Count = 0 And My.Computer.FileSystem.DirectoryExists(Project.FolderTextures) Or TextureList.Count > 0
		If ReInitialize Then
			InitializeTextureList = True
			If Not WaitFormManager Is Nothing Then
				If Not WaitFormManager.IsSplashFormVisible Then
					WaitFormManager.ShowWaitForm()
				End If
				WaitFormManager.SetWaitFormCaption("Looking for Textures...")
			End If
			' A full folder scan happens when entries were cleared or nothing specific is pending;
			' otherwise only the pending files are read, and AddOrUpdate replaces their entries by
			' Key.
			If Modified Or TextureList.Count = 0 Then
				TextureList = Fenmerel.Tools.GetFiles(Project.FolderTextures, "*.ppt", "*.pet", "*.pcb", "*.pdt")
			End If

			With UltraProgressBar
				.Maximum = TextureList.Count
				.Value = 0
				.Step = 1
				.Visible = True
			End With

			For Each Filename In TextureList
				UltraProgressBar.PerformStep()
				Dim TextureInformation = GetTextureInformation(Filename)
				If TextureInformation IsNot Nothing Then
					Project.TextureInformations.AddOrUpdate(TextureInformation.Key, TextureInformation, Function() TextureInformation)
				End If
			Next Filename
		End If
		' The progress bar is hidden and the wait form closed even when no rescan took place.
		UltraProgressBar.Visible = False
		If WaitFormManager IsNot Nothing AndAlso WaitFormManager.IsSplashFormVisible Then
			WaitFormManager.CloseWaitForm()
			WaitFormManager.WaitForSplashFormClose()
		End If
	End Function

	Private WithEvents Backgroundworker As System.ComponentModel.BackgroundWorker

	Private Sub Backgroundworker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Backgroundworker.DoWork

	End Sub

	Private Sub Backgroundworker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Backgroundworker.RunWorkerCompleted

	End Sub

	Shared Function Load(ByVal ProjectFileName As String, ByVal ParentForm As Form _
		, ByVal UltraProgressBar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar _
		, ByVal WaitFormManager As DevExpress.XtraSplashScreen.SplashScreenManager _
	) As FotomakrProject
		' Passing True lets a given but missing path receive a new, freshly saved project before
		' it is opened.
		ProjectFileName = InitializeProjectFileName(ProjectFileName, ParentForm, True, WaitFormManager)
		If String.IsNullOrEmpty(ProjectFileName) Then Return Nothing
		If Not My.Computer.FileSystem.FileExists(ProjectFileName) Then
			MessageBox.Show(String.Format(My.Resources.ProjectFileNotFound, ProjectFileName), My.Application.Info.AssemblyName,
							MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return Nothing
		End If
		Dim project As FotomakrProject
		ParentForm.Cursor = Cursors.WaitCursor
		Try
			' Shared flag, set for deserialization and list rebuilding and reset in Finally
			' whatever happens.
			IsLoading = True

			Dim mySerializer = New System.Xml.Serialization.XmlSerializer(GetType(FotomakrProject))
			Using myFileStream As TextReader = New StreamReader(ProjectFileName)
				' XmlSerializer fills the object through its public setters, so FotoList and
				' TextureList rebuild the dictionaries and the text setters set Changed; Changed
				' is cleared at the end.
				project = CType(mySerializer.Deserialize(myFileStream), FotomakrProject)
				myFileStream.Close()
			End Using
			' Zwingend erforderlich am Anfang. Sowohl initialize FotoList wie auch initialize textureslist können auf waitform arbeiten
			project.WaitFormManager = WaitFormManager
			project.ProjectFileName = ProjectFileName
			' Sonderfunktion: Padded Lists neu erstellen, weil hier äußert viele Such und Fileoperationen anfallen.

			Dim Modified = InitializeFotoList(project, UltraProgressBar, WaitFormManager)
			Modified = Modified Or InitializeTextureList(project, UltraProgressBar, WaitFormManager)
			' Changed is True here from ProjectFileName, so Save does write, and it overwrites the
			' existing file without asking because the instance Save forces when the file exists.
			If Modified Then
				project.Save()
			End If
			' Takes whichever key the dictionary enumerates first, or -1 when empty; the setter
			' also broadcasts SelectedFotoChanged.
			project.SelectedFotoKey = If(project.Fotos.Count > 0, project.Fotos.First.Key, -1)
			project.Changed = False
		Finally
			IsLoading = False
			ParentForm.Cursor = Cursors.Default
		End Try
		If Not project Is Nothing Then
			My.Settings.Save()
		End If
		Return project
	End Function
#End Region

	''' <summary>
	''' No project or no file name gives False. An existing file is only replaced when forced or
	''' when the user answers Yes; No is the default button.
	''' </summary>
	Private Shared Function Save(ByVal Project As FotomakrProject, ByVal ForceSave As Boolean) As Boolean
		If Project Is Nothing Then Return False
		If String.IsNullOrEmpty(Project.ProjectFileName) Then Return False

		Try
			If My.Computer.FileSystem.FileExists(Project.ProjectFileName) And Not ForceSave Then
				ForceSave = MessageBox.Show(String.Format(My.Resources.ProjectSaveOverwrite, Project.ProjectFileName), My.Application.Info.AssemblyName,
							 MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes
				If Not ForceSave Then Return False
			End If
			' The project is serialized first, so a failure leaves the old file as it was.
			Dim mySerializer = New System.Xml.Serialization.XmlSerializer(GetType(FotomakrProject))
			Dim serialized As New MemoryStream()
			Using myFileStream As TextWriter = New StreamWriter(serialized)
				mySerializer.Serialize(myFileStream, Project)
				myFileStream.Close()
			End Using
			If My.Computer.FileSystem.FileExists(Project.ProjectFileName) And ForceSave Then
				My.Computer.FileSystem.DeleteFile(Project.ProjectFileName)
			End If
			File.WriteAllBytes(Project.ProjectFileName, serialized.ToArray())
			Project.Changed = False
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End Try
	End Function

	''' <summary>
	''' An empty name opens a save dialog, which asks about overwriting itself. The name is set
	''' before saving because the shared Save writes to Project.ProjectFileName, and it is put back
	''' if saving fails. Forcing skips a second overwrite question.
	''' </summary>
	Public Function SaveAs(FileName As String) As Boolean
		If String.IsNullOrEmpty(FileName) Then
			Using SaveFileDialogProject As New SaveFileDialog
				With SaveFileDialogProject
					.Reset()
					.AddExtension = True
					.AutoUpgradeEnabled = True
					.CheckFileExists = False
					.CheckPathExists = True
					.DefaultExt = My.Resources.DefaultExtention
					.FileName = FileName
					.Filter = My.Resources.ProjectOpenSaveFileDialogFilter
					.FilterIndex = 0
					.InitialDirectory = ApplicationFolders.MyDocumentsApplication
					.OverwritePrompt = True
					.SupportMultiDottedExtensions = True
					.Title = My.Resources.ProjectSaveAsTitle
					.ValidateNames = True
					If .ShowDialog = Windows.Forms.DialogResult.OK Then
						FileName = .FileName
					Else
						FileName = String.Empty
					End If
				End With
			End Using
		End If
		If String.IsNullOrEmpty(FileName) Then Return False
		Dim oldName = Me.ProjectFileName
		Me.ProjectFileName = FileName
		If Save(Me, True) Then
			Me.ProjectFileName = FileName
			Changed = False
			Return True
		Else
			Me.ProjectFileName = oldName
			Return False
		End If
	End Function

	''' <summary>
	''' An unchanged project returns True without writing. Without a file name SaveAs asks for one;
	''' otherwise the existing file is overwritten without a question, and settings are saved only
	''' after success.
	''' </summary>
	Function Save() As Boolean
		If Not Changed Then Return True
		Dim Result As Boolean
		If String.IsNullOrEmpty(ProjectFileName) Then
			Result = SaveAs(String.Empty)
		Else
			If Save(Me, My.Computer.FileSystem.FileExists(ProjectFileName)) Then
				Changed = False
				Result = True
			Else
				Result = False
			End If
		End If
		If Result Then
			My.Settings.Save()
		End If
		Return Result
	End Function

	''' <summary>
	''' True means the caller may go on: nothing is unsaved, the user chose No, saving worked, or
	''' the user accepted a failed save. Cancel, declining after a failed save, unsaved changes with
	''' no question allowed, and a missing protection entry all give False.
	''' </summary>
	Shared Function CurrentChangesSaved(Project As FotomakrProject, ShowMessageToSave As Boolean) As Boolean
		If Not RegPlus.MyProtectionTabelle.Contains("4a2c9dda6fcabebab0436840c23b11d3ddd9c725c6b46419b89fd2ead5e7bbb3") Then
			Exit Function
		End If
		If Project IsNot Nothing AndAlso Project.Changed Then

			If ShowMessageToSave Then
				Select Case MessageBox.Show(My.Resources.ProjectCurrentChangesSaved, My.Application.Info.AssemblyName,
					MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
					Case Windows.Forms.DialogResult.Cancel
						Return False
					Case Windows.Forms.DialogResult.Yes
						Dim result = Project.Save()
						If Not result Then
							If MessageBox.Show(My.Resources.ProjectSaveFailed, My.Application.Info.AssemblyName,
								MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
								Return False
							End If
						End If
						Return True
					Case Windows.Forms.DialogResult.No
						Return True
				End Select
			End If

			Return False
		Else
			Return True
		End If

	End Function

#End Region

	Private _OriginalPicture As Bitmap
	<XmlIgnore> Property OriginalPicture As Bitmap
		Get
			Return _OriginalPicture
		End Get
		Private Set(ByVal value As Bitmap)
			_OriginalPicture = value
			Changed = True
		End Set
	End Property
	Protected Shared IsLoading As Boolean

	''' <summary>
	''' Matches only a whole string, ignoring case: "%date%" gives the current UTC time, but "Title
	''' %ProjektTitel%" comes back unchanged. Nothing gives an empty string.
	''' </summary>
	Shared Function Replace(Project As FotomakrProject, ByVal InString As String) As String
		If InString Is Nothing Then Return String.Empty
		Select Case InString.ToUpper
			Case UCase("%ProjektTitel%")
				Return Project.Title
			Case UCase("%ProductName%")
				Return My.Application.Info.AssemblyName
			Case UCase("%Date%")
				Return Date.Now.ToUniversalTime.ToString
			Case Else
				Return InString
		End Select
	End Function
	Function Replace(ByVal InStr As String) As String
		Return Replace(Me, InStr)
	End Function


	Private disposedValue As Boolean

	' IDisposable
	Protected Overridable Sub Dispose(disposing As Boolean)
		' Pool client and scene are released only when called with disposing True; disposedValue
		' is set either way, so later calls do nothing.
		If Not Me.disposedValue Then
			If disposing Then
				SuperPoolClients.RemoveClient(Me._cp, True)
				If _Scene IsNot Nothing Then
					_Scene.Dispose()
					_Scene = Nothing
				End If
			End If
		End If
		Me.disposedValue = True
	End Sub
	Public Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub

End Class
