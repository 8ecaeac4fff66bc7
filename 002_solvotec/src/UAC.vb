Imports System.Security.Principal

''' <summary>
''' User Account Control: whether the program runs elevated. Only Windows elevates; elsewhere
''' the answer is False.
''' </summary>
Public Module UAC
    Public Function IsRunningAsAdmin() As Boolean
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Return False
        Return New WindowsPrincipal(WindowsIdentity.GetCurrent()).IsInRole(WindowsBuiltInRole.Administrator)
    End Function
End Module
