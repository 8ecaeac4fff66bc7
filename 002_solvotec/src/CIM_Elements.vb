''' <summary>
''' The CIM base classes the Win32 wrappers derive from; their properties are the subclasses'.
''' </summary>
<System.CLSCompliant(False)> Public Class CIM_SoftwareElement
    Inherits CIM_LogicalElement
End Class

<System.CLSCompliant(False)> Public Class CIM_StorageExtent
    Inherits CIM_LogicalDevice
End Class

<System.CLSCompliant(False)> Public Class CIM_Processor
    Inherits CIM_LogicalDevice
End Class

<System.CLSCompliant(False)> Public Class CIM_OperatingSystem
    Inherits CIM_LogicalElement
End Class

''' <summary>
''' Switches and helpers of the WMI wrappers: whether they copy WMI objects at all, and the
''' method and parameter names of the WMI methods they invoke.
''' </summary>
Public Module Win32Support
    Public bEnableWin32 As Boolean = True

    Public Enum Win32MethodEnum
        Win32_LogicalDisk__Chkdsk
        Win32_LogicalDisk__ExcludeFromAutochk
        Win32_LogicalDisk__ScheduleAutoChk
    End Enum

    Public Enum Win32MethodParameterEnum
        FixErrors
        VigorousIndexCheck
        SkipFolderCycle
        ForceDismount
        RecoverBadSectors
        OKToRunAtBootUp
        LogicalDisk
    End Enum

    ''' <summary>
    ''' The parameters of a method call by name; the two arrays are read pairwise.
    ''' </summary>
    Public Function CreateConditionalDictionary(ByVal Names As Object(), ByVal Values As Object()) As Dictionary(Of String, Object)
        Dim Parameters As New Dictionary(Of String, Object)
        For i As Integer = 0 To Names.Length - 1
            Parameters.Add(CStr(Names(i)), Values(i))
        Next
        Return Parameters
    End Function

    Public NotInheritable Class Win32MethodNameHelper
        ''' <summary>
        ''' The WMI name of a method: the part of its enum name after the class name and "__".
        ''' </summary>
        Public Shared Function GetAdjustedMethodName(ByVal Method As Win32MethodEnum, ByVal Parameters As Dictionary(Of String, Object)) As String
            Dim Name As String = Method.ToString()
            Return Name.Substring(Name.IndexOf("__", StringComparison.Ordinal) + 2)
        End Function
    End Class
End Module
