Namespace Fenmerel
Public NotInheritable Class Tools
    ''' <summary>
    ''' Hands its argument back: the program's hidden strings stay as they are.
    ''' </summary>
    Public Shared Function Decrypt(ByVal Text As String) As String
        Return Text
    End Function

    ''' <summary>
    ''' Black text on light colours and white on dark ones, by perceived intensity.
    ''' </summary>
    Public Shared Function GetIntensityBasedForeColor(ByVal BackColor As Color) As Color
        Return If(BackColor.R * 0.299 + BackColor.G * 0.587 + BackColor.B * 0.114 > 140, Color.Black, Color.White)
    End Function

    ''' <summary>
    ''' The files at the top of a folder whose names match one of the patterns in any letter case
    ''' (file systems such as Linux' tell case apart); none for a folder that does not exist.
    ''' </summary>
    Public Shared Function GetFiles(ByVal Folder As String, ParamArray Patterns As String()) As List(Of String)
        If Not IO.Directory.Exists(Folder) Then Return New List(Of String)
        Return IO.Directory.GetFiles(Folder).Where(Function(f) Patterns.Any(Function(p) IO.Path.GetFileName(f).ToLowerInvariant() Like p.ToLowerInvariant())).OrderBy(Function(f) f).ToList()
    End Function

    ''' <summary>
    ''' The special folders a stored path may start with, by the placeholder that stands for them.
    ''' </summary>
    Private Shared Function SpecialDirectories() As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {"%MyDocumentsApplication%", ApplicationFolders.MyDocumentsApplication},
            {"%ApplicationFolder%", My.Application.Info.DirectoryPath}}
    End Function

    ''' <summary>
    ''' Replaces a leading placeholder with its folder; Nothing stays Nothing.
    ''' </summary>
    Public Shared Function ExpandSpecialDirectories(ByVal Path As String) As String
        If String.IsNullOrEmpty(Path) Then Return Path
        For Each special In SpecialDirectories()
            If Path.StartsWith(special.Key, StringComparison.Ordinal) Then Return special.Value & Path.Substring(special.Key.Length)
        Next
        Return Path
    End Function

    ''' <summary>
    ''' Replaces a leading special folder with its placeholder; Nothing stays Nothing.
    ''' </summary>
    Public Shared Function UnExpandSpecialDirectories(ByVal Path As String) As String
        If String.IsNullOrEmpty(Path) Then Return Path
        For Each special In SpecialDirectories()
            If Path = special.Value OrElse Path.StartsWith(special.Value & IO.Path.DirectorySeparatorChar, StringComparison.Ordinal) Then Return special.Key & Path.Substring(special.Value.Length)
        Next
        Return Path
    End Function
End Class
End Namespace
