' Looks up Windows folder locations and system details by reading named values from fixed registry
' keys, grouped into nested classes by where they read: the current user's hive, the .DEFAULT
' subkey of HKEY_USERS, and HKEY_LOCAL_MACHINE. Every function opens its key read-only, reads one
' value and returns it as a string. Nothing is cached, so each call reflects the registry at that
' moment. No function depends on another or needs a set call order. Apart from CommonAppDataPath,
' no function checks for a missing key, so a missing key makes the chained call throw
' NullReferenceException.
Imports Microsoft.Win32
Imports Microsoft.Win32.Registry
Imports System.Security
''' <summary>
''' Serves only as a container for the nested classes and holds no members or state of its own.
''' </summary>
Public NotInheritable Class SpecialFolders

    ''' <summary>
    ''' Reads from HKEY_CURRENT_USER, named bare as CurrentUser through the Microsoft.Win32.Registry
    ''' import, so results belong to the account the process runs as. Every function here passes
    ''' False as GetValue's default value. A missing value therefore comes back as the Boolean
    ''' False, and ToString turns it into the string "False" rather than throwing.
    ''' </summary>
    Public NotInheritable Class LocalUserFolders

#Region " Current User "

        ''' <summary>
        ''' Every function in this class follows the same pattern. OpenSubKey opens the key with
        ''' writable set to False, then GetValue looks up a name that must match the registry value
        ''' exactly, spaces included. If the Shell Folders key is absent, OpenSubKey returns Nothing
        ''' and the chained GetValue throws.
        ''' </summary>
        Public Shared Function AppDataPath() As String
            Return CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("AppData", False).ToString
        End Function
        Public Shared Function CookiesPath() As String
            Return CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Cookies", False).ToString
        End Function
        Public Shared Function DesktopPath() As String
            Return CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Desktop", False).ToString
        End Function
        Public Shared Function FavoritesPath() As String
            Return CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Favorites", False).ToString
        End Function
        Public Shared Function NetHoodPath() As String
            Return CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("NetHood", False).ToString
        End Function
        Public Shared Function PersonalPath() As String
            Return CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Personal", False).ToString
        End Function
        Public Shared Function PrintHoodPath() As String
            Return CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("PrintHood", False).ToString
        End Function
        Public Shared Function RecentPath() As String
            Return CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Recent", False).ToString
        End Function
        Public Shared Function SendToPath() As String
            Return CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("SendTo", False).ToString
        End Function
        Public Shared Function StartMenuPath() As String
            Return CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Start Menu", False).ToString
        End Function
        Public Shared Function TemplatesPath() As String
            Return CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Templates", False).ToString
        End Function
        Public Shared Function ProgramsPath() As String
            Return CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Programs", False).ToString
        End Function
        Public Shared Function StartupPath() As String
            Return CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Startup", False).ToString
        End Function
        Public Shared Function LocalSettingsPath() As String
            Return CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Local Settings", False).ToString
        End Function
        ''' <summary>
        ''' Reads "Local AppData", a separate value from the "Local Settings" read by
        ''' LocalSettingsPath. The two names differ only in their second word, so check which one a
        ''' caller actually needs.
        ''' </summary>
        Public Shared Function LocalAppDataPath() As String
            Return CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Local AppData", False).ToString
        End Function
        Public Shared Function CachePath() As String
            Return CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Cache", False).ToString
        End Function
        Public Shared Function HistoryPath() As String
            Return CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("History", False).ToString
        End Function
        Public Shared Function MyPicturesPath() As String
            Return CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("My Pictures", False).ToString
        End Function
        Public Shared Function FontsPath() As String
            Return CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Fonts", False).ToString
        End Function
        Public Shared Function MyMusicPath() As String
            Return CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("My Music", False).ToString
        End Function

#End Region

    End Class
    ''' <summary>
    ''' Reads the same value names as LocalUserFolders, but from the .DEFAULT subkey of HKEY_USERS
    ''' instead of the calling user's hive, so results do not change with the account the process
    ''' runs as. Here GetValue is called without a default value. A missing value therefore comes
    ''' back as Nothing, and ToString throws NullReferenceException instead of yielding "False" as
    ''' in LocalUserFolders.
    ''' </summary>
    Public NotInheritable Class DefaultUserFolders
#Region " Default User "
        Public Shared Function AppDataPath() As String
            ' If the process may not read this part of HKEY_USERS, OpenSubKey throws a
            ' SecurityException. A key that does not exist instead returns Nothing and fails on
            ' the chained GetValue.
            Return Registry.Users.OpenSubKey(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("AppData").ToString
        End Function
        Public Shared Function CookiesPath() As String
            Return Registry.Users.OpenSubKey(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Cookies").ToString
        End Function
        Public Shared Function DesktopPath() As String
            Return Registry.Users.OpenSubKey(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Desktop").ToString.ToString
        End Function
        Public Shared Function FavoritesPath() As String
            Return Registry.Users.OpenSubKey(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Favorites").ToString.ToString
        End Function
        Public Shared Function NetHoodPath() As String
            Return Registry.Users.OpenSubKey(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("NetHood").ToString.ToString
        End Function
        Public Shared Function PersonalPath() As String
            Return Registry.Users.OpenSubKey(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Personal").ToString.ToString
        End Function
        Public Shared Function PrintHoodPath() As String
            Return Registry.Users.OpenSubKey(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("PrintHood").ToString
        End Function
        Public Shared Function RecentPath() As String
            Return Registry.Users.OpenSubKey(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Recent").ToString
        End Function
        Public Shared Function SendToPath() As String
            Return Registry.Users.OpenSubKey(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("SendTo").ToString
        End Function
        Public Shared Function StartMenuPath() As String
            Return Registry.Users.OpenSubKey(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Start Menu").ToString
        End Function
        Public Shared Function TemplatesPath() As String
            Return Registry.Users.OpenSubKey(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Templates").ToString
        End Function
        Public Shared Function ProgramsPath() As String
            Return Registry.Users.OpenSubKey(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Programs").ToString
        End Function
        Public Shared Function StartupPath() As String
            Return Registry.Users.OpenSubKey(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Startup").ToString
        End Function
        Public Shared Function LocalSettingsPath() As String
            Return Registry.Users.OpenSubKey(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Local Settings").ToString
        End Function
        Public Shared Function LocalAppDataPath() As String
            Return Registry.Users.OpenSubKey(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Local AppData").ToString
        End Function
        Public Shared Function CachePath() As String
            Return Registry.Users.OpenSubKey(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Cache").ToString
        End Function
        Public Shared Function HistoryPath() As String
            Return Registry.Users.OpenSubKey(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("History").ToString
        End Function
        Public Shared Function MyPicturesPath() As String
            Return Registry.Users.OpenSubKey(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("My Pictures").ToString
        End Function
        Public Shared Function FontsPath() As String
            Return Registry.Users.OpenSubKey(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Fonts").ToString
        End Function
        Public Shared Function MyMusicPath() As String
            Return Registry.Users.OpenSubKey(".DEFAULT\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("My Music").ToString
        End Function
#End Region
    End Class
    ''' <summary>
    ''' Reads machine-wide locations from the Shell Folders key under HKEY_LOCAL_MACHINE, so every
    ''' user of the machine gets the same results. Value names must be matched exactly. Some carry a
    ''' space, as in "Common Desktop", and some do not, as in "CommonMusic", "CommonPictures" and
    ''' "CommonVideo". Changing the spelling makes GetValue return Nothing and ToString throw.
    ''' </summary>
    Public NotInheritable Class CommonFolders
#Region " Common Folders "
        Public Shared Function CommonAdministrativeToolsPath() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Common Administrative Tools").ToString
        End Function
        Public Shared Function CommonAppDataPath() As String
            ' Without Windows' shell folder key (Mono on Linux), the user's application data folder
            ' holds the program data.
            Dim shellFolders As RegistryKey = LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False)
            If shellFolders Is Nothing Then Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            ' Reached only when the key exists. If the key lacks the "Common AppData" value,
            ' GetValue returns Nothing and ToString throws, with no fallback to the
            ' ApplicationData folder.
            Return shellFolders.GetValue("Common AppData").ToString
        End Function
        Public Shared Function CommonDesktopPath() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Common Desktop").ToString
        End Function
        Public Shared Function CommonDocumentsPath() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Common Documents").ToString
        End Function
        Public Shared Function CommonFavoritesPath() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Common Favorites").ToString
        End Function
        Public Shared Function CommonProgramsPath() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Common Programs").ToString
        End Function
        Public Shared Function CommonStartMenuPath() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Common Start Menu").ToString
        End Function
        Public Shared Function CommonStartupPath() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Common Startup").ToString
        End Function
        Public Shared Function CommonTemplatesPath() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Common Templates").ToString
        End Function
        Public Shared Function CommonMusicPath() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("CommonMusic").ToString
        End Function
        Public Shared Function CommonPicturesPath() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("CommonPictures").ToString
        End Function
        Public Shared Function CommonVideoPath() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("CommonVideo").ToString
        End Function
        ''' <summary>
        ''' LocalUserFolders.PersonalPath reads "Personal" from HKEY_CURRENT_USER, but this function
        ''' reads a value of that name from the machine-wide key. It throws when that key holds no
        ''' such value.
        ''' </summary>
        Public Shared Function PersonalPath() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False).GetValue("Personal").ToString
        End Function
#End Region
    End Class

    ''' <summary>
    ''' Reads from Software\Microsoft\Windows\CurrentVersion itself rather than its Shell Folders
    ''' subkey. In a 32-bit process on 64-bit Windows, Registry.LocalMachine opens the 32-bit
    ''' registry view, so ProgramFilesDir and CommonFilesDir are then taken from that view.
    ''' </summary>
    Public NotInheritable Class OtherWindowsFolders
#Region "  "
        Public Shared Function GetCommonFilesPath() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion", False).GetValue("CommonFilesDir").ToString
        End Function
        Public Shared Function ProgramFilesPath() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion", False).GetValue("ProgramFilesDir").ToString
        End Function
        Public Shared Function MediaPathPath() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion", False).GetValue("MediaPath").ToString
        End Function
#End Region
    End Class

    ''' <summary>
    ''' Reads identity and version details from Software\Microsoft\Windows NT\CurrentVersion under
    ''' HKEY_LOCAL_MACHINE. Each function returns one value converted with ToString and throws if
    ''' the key or the value is missing.
    ''' </summary>
    Public NotInheritable Class WindowsNTValues
#Region " HKLM Windows NT\CurrentVersion "
        Public Shared Function GetProductNameValues() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", False).GetValue("DigitalProductId").ToString
        End Function
        Public Shared Function WindowsProductName() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", False).GetValue("ProductName").ToString
        End Function
        Public Shared Function RegisteredOrganization() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", False).GetValue("RegisteredOrganization").ToString
        End Function
        Public Shared Function RegisteredOwner() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", False).GetValue("RegisteredOwner").ToString
        End Function
        ''' <summary>
        ''' CurrentVersion and CurrentBuildNumber both come back as strings. A caller comparing
        ''' builds must parse them first, because an ordinal string comparison puts "10" before "9".
        ''' </summary>
        Public Shared Function CurrentVersion() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", False).GetValue("CurrentVersion").ToString
        End Function
        Public Shared Function CurrentBuildNumber() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", False).GetValue("CurrentBuildNumber").ToString
        End Function
        Public Shared Function SystemRoot() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", False).GetValue("SystemRoot").ToString
        End Function
        Public Shared Function SubVersionNumber() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", False).GetValue("SubVersionNumber").ToString
        End Function
        ''' <summary>
        ''' GetValue has no default here either, so when this value is absent the call throws
        ''' NullReferenceException rather than returning an empty string.
        ''' </summary>
        Public Shared Function CSDVersion() As String
            Return LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", False).GetValue("CSDVersion").ToString
        End Function
#End Region
    End Class
End Class
