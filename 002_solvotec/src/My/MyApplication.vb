Namespace My
Partial Friend Class MyApplication

    Private Const StyleFileName As String = "solvotec.isl"

    Private _runningDefaultStyle As Boolean

    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        ' Pulls settings forward from the previous install. Clearing and saving the flag stops the
        ' upgrade from repeating on later starts.
        If My.Settings.UpdateSettings Then
            My.Settings.Upgrade()
            My.Settings.UpdateSettings = False
            My.Settings.Save()
        End If
        Dim dataFolder As String = ApplicationFolders.ProgramDataFolder
        Dim styleFile As String = My.Computer.FileSystem.CombinePath(dataFolder, StyleFileName)
        Dim defaultStyleFile As String = My.Computer.FileSystem.CombinePath(Me.Info.DirectoryPath, "default_style.isl")
        Try
            ' A failure here is only shown to the user, and start-up carries on. The other folder
            ' checks below work the same way.
            If Not My.Computer.FileSystem.DirectoryExists(dataFolder) Then
                My.Computer.FileSystem.CreateDirectory(dataFolder)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Try
            ' This overwrites the data-folder style with the bundled one on every start. If the
            ' copy fails, for example because the data folder could not be created above, the
            ' bundled file is loaded in place.
            My.Computer.FileSystem.CopyFile(defaultStyleFile, styleFile, True)
        Catch ex As Exception
            styleFile = defaultStyleFile
        End Try

        Infragistics.Win.AppStyling.StyleManager.Load(styleFile)
        ' True only when the bundled file was loaded directly because the copy into the data
        ' folder failed. This is a plain string comparison of the two paths.
        Me.RunningDefaultStyle = (styleFile = defaultStyleFile)

        Dim folder As String = ApplicationFolders.MyDocumentsApplication
        Try
            If Not My.Computer.FileSystem.DirectoryExists(folder) Then
                My.Computer.FileSystem.CreateDirectory(folder)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        folder = My.Computer.FileSystem.CombinePath(ApplicationFolders.MyDocumentsApplication, ApplicationFolders.Projects)
        Try
            If Not My.Computer.FileSystem.DirectoryExists(folder) Then
                My.Computer.FileSystem.CreateDirectory(folder)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        folder = My.Computer.FileSystem.CombinePath(ApplicationFolders.MyDocumentsApplication, ApplicationFolders.ImageLibrary)
        Try
            If Not My.Computer.FileSystem.DirectoryExists(folder) Then
                My.Computer.FileSystem.CreateDirectory(folder)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The trailing ".." makes this the parent folder of ThemeTemplateIndesigns, so that
        ' folder itself is not created here.
        folder = My.Computer.FileSystem.CombinePath(ApplicationFolders.MyDocumentsApplication, IO.Path.Combine(ApplicationFolders.ThemeTemplateIndesigns, ".."))
        Try
            If Not My.Computer.FileSystem.DirectoryExists(folder) Then
                My.Computer.FileSystem.CreateDirectory(folder)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    <DebuggerStepThrough()> _
    Protected Overrides Sub OnCreateMainForm()
        Me.MainForm = My.Forms.MainWindow
    End Sub

    <DebuggerStepThrough()> _
    Protected Overrides Sub OnCreateSplashScreen()
        Me.SplashScreen = My.Forms.SplashScreen
    End Sub

    Private ReadOnly _imageLibraryProjects As New List(Of FotomakrProject)
    Public Property RunningDefaultStyle() As Boolean
        Get
            Return Me._runningDefaultStyle
        End Get
        Set(ByVal value As Boolean)
            Me._runningDefaultStyle = value
        End Set
    End Property

    ''' <summary>
    ''' Every caller gets the same list instance, so changes made by one caller are seen by all.
    ''' </summary>
    Public ReadOnly Property ImageLibraryProjects() As List(Of FotomakrProject)
        Get
            Return Me._imageLibraryProjects
        End Get
    End Property
    Public ReadOnly Property AppVersion() As String
        Get
            With Me.Info.Version
                Return String.Format("{0}.{1}.{2}", .Major, .Minor, .Build)
            End With
        End Get
    End Property

    <DebuggerStepThrough()> _
    Public Sub New()
        MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
        Me.IsSingleInstance = False
        Me.EnableVisualStyles = True
        Me.SaveMySettingsOnExit = True
        Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
    End Sub

End Class
End Namespace
