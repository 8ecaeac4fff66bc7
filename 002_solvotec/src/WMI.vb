' Runs WQL queries through ManagementObjectSearcher and wraps each returned WMI object in a typed
' class. The generic method builds its query from the name of T and an optional filter, then
' constructs each T from the raw object by reflection. The specialized methods get the class name
' from Win32_ManagementObjectHelper and call the wrapper constructors directly. Only the generic
' method catches errors; the others let them propagate to the caller.
#If ILLICENSE Then
<CLSCompliant(False)>
Public Class WMI

    Public Shared Function GetAllManagementObjects(Of T)() As List(Of T)
        ' An empty filter skips the WHERE prefixing, so every instance of the class is returned.
        Return GetAllManagementObjects(Of T)(String.Empty)
    End Function

    Public Shared Function GetAllManagementObjects(Of T)(ByVal WhereClause As String) As List(Of T)
        Dim ReturnValue As New List(Of T)
        ' Only a trimmed, lowercased copy is checked, so "DriveType = 3" becomes "WHERE DriveType
        ' = 3", while " Where x" is used exactly as given.
        If Not String.IsNullOrEmpty(WhereClause) AndAlso
            Not WhereClause.Trim().ToLower().StartsWith("where") Then
            WhereClause = "WHERE " & WhereClause
        End If

        Try

            ' The WMI class queried is the simple type name of T, so T must be named exactly like
            ' that class.
            Using ManagementObjectSearcher As New System.Management.ManagementObjectSearcher(String.Format("SELECT * FROM {0} {1}", GetType(T).Name, WhereClause))
                Dim ManagementObjectCollection As System.Management.ManagementObjectCollection = ManagementObjectSearcher.Get()
                For Each ManagementBaseObject As System.Management.ManagementBaseObject In ManagementObjectSearcher.Get()
                    ' T needs a public constructor that accepts the returned object; otherwise
                    ' CreateInstance throws and the Catch below handles it.
                    Dim Win32Instance As T = CType(Activator.CreateInstance(GetType(T), ManagementBaseObject), T)
                    ReturnValue.Add(Win32Instance)
                Next
            End Using
        Catch ex As Exception
            ' Any failure is shown to the user and passed on, so the caller can tell failure from
            ' no results.
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A bare Throw rethrows the exception with its original stack trace.
            Throw
        End Try

        Return ReturnValue
    End Function

    Public Shared Function GetAllManagementObjects_Win32_LogicalDisk() As Dictionary(Of String, Win32_LogicalDisk)
        Dim ReturnValue As New Dictionary(Of String, Win32_LogicalDisk)
        Dim CimClass As String = Win32_ManagementObjectHelper.GetWin32ClassName(Win32_ManagementObjectHelper.Win32ClassEnum.Win32_LogicalDisk)

        Using ManagementObjectSearcher As New System.Management.ManagementObjectSearcher(String.Format("SELECT * FROM {0}", CimClass))
            For Each ManagementObject As System.Management.ManagementObject In ManagementObjectSearcher.Get()
                Dim x As New Win32_LogicalDisk(ManagementObject)
                ' Results are keyed by DeviceID, so a repeated ID makes Add throw an
                ' ArgumentException.
                ReturnValue.Add(x.DeviceID, x)
            Next
        End Using

        Return ReturnValue
    End Function

    <Obsolete()>
    Public Shared Function GetAllManagementObjects_Win32_Product() As List(Of Win32_Product)
        Dim ReturnValue As New List(Of Win32_Product)
        Dim CimClass As String = Win32_ManagementObjectHelper.GetWin32ClassName(Win32_ManagementObjectHelper.Win32ClassEnum.Win32_Product)

        Using ManagementObjectSearcher As New System.Management.ManagementObjectSearcher(String.Format("SELECT * FROM {0}", CimClass))
            For Each ManagementObject As System.Management.ManagementObject In ManagementObjectSearcher.Get()
                Dim x As New Win32_Product(ManagementObject)
                ReturnValue.Add(x)
            Next
        End Using

        Return ReturnValue
    End Function

    <Obsolete()>
    Public Shared Function GetAllManagementObjects_Win32_Product(Vendor As String) As List(Of Win32_Product)
        Dim ReturnValue As New List(Of Win32_Product)
        Dim CimClass As String = Win32_ManagementObjectHelper.GetWin32ClassName(Win32_ManagementObjectHelper.Win32ClassEnum.Win32_Product)
        ' Backslashes are escaped before quotes so that the backslash added for a quote is not
        ' doubled again: O'B\x becomes O\'B\\x, and Nothing becomes an empty string.
        Dim SafeVendor As String = If(Vendor, String.Empty).Replace("\", "\\").Replace("'", "\'")

        Using ManagementObjectSearcher As New System.Management.ManagementObjectSearcher(String.Format("SELECT * FROM {0} WHERE Vendor = '{1}'", CimClass, SafeVendor))
            For Each ManagementObject As System.Management.ManagementObject In ManagementObjectSearcher.Get()
                Dim x As New Win32_Product(ManagementObject)
                ReturnValue.Add(x)
            Next
        End Using

        Return ReturnValue
    End Function

End Class
#End If
