' Copies the properties of a WMI ManagementObject onto a matching .NET wrapper object. A wrapper
' constructor passes itself, the WMI object and an enum value to CreateWin32Instance. That method
' resolves the expected WMI class name through GetWin32ClassName and rejects an object of another
' class. It then sets each WMI property by name, with retrievePropertyValue turning CIM datetime
' strings into DateTime where the target property expects one. Nothing is copied while
' bEnableWin32 is not True.
Imports System.Management
Imports System.Reflection
Imports System.Windows.Forms

Public MustInherit Class Win32_ManagementObjectHelper
    Private ReadOnly _ManagementObject As ManagementObject

    Public Shared Sub CreateWin32Instance(ByVal Instance As Object, ByVal ManagementObject As ManagementObject, ByVal Win32Class As Win32ClassEnum)
        If bEnableWin32 = True Then
            Try
                ' Retrieve the WMI class name of the given Win32 class
                Dim WmiClassPath As String = GetWin32ClassName(Win32Class)

                ' Check that class path matches given class
                If ManagementObject.Path.ClassName <> WmiClassPath Then
                    Throw New ArgumentException(String.Format("ManagementObject is not an instance of the class {0}", WmiClassPath))
                End If

                ' Replicate properties of WMI object in Win32 class
                For Each Prop As PropertyData In ManagementObject.Properties
                    ' Each WMI property name must match a public settable property on Instance,
                    ' inherited ones included, or CallByName fails and the error reaches the
                    ' general handler below.
                    CallByName(Instance, Prop.Name, CallType.Set, retrievePropertyValue(Instance, Prop))
                Next

            Catch e1 As ArgumentNullException
                Throw

            Catch e2 As ArgumentException
                Throw

            Catch ex As Exception
                MessageBox.Show(ex.ToString(), My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Throw
            End Try
        End If
    End Sub

    Private Shared Function retrievePropertyValue(instance As Object, prop As PropertyData) As Object
        Dim v As Object = prop.Value
        ' AndAlso short-circuits, so the reflection lookup runs only for non-null DateTime values,
        ' and a target property of any other type keeps the raw DMTF text unchanged.
        If ((Not IsNothing(v)) AndAlso (prop.Type = CimType.DateTime) AndAlso (instance.GetType().GetProperty(prop.Name).PropertyType Is GetType(DateTime))) Then
            v = ManagementDateTimeConverter.ToDateTime(CStr(v))
        End If
        Return v
    End Function

    Enum Win32ClassEnum
        Win32_BIOS
        Win32_LogicalDisk
        Win32_MatherboardDevice
        Win32_OperatingSystem
        Win32_Processor
        Win32_Product
        Win32_NetworkAdapter
    End Enum

    Public Shared Function GetWin32ClassName(ByVal Win32Class As Win32ClassEnum) As String
        Select Case Win32Class
            Case Win32ClassEnum.Win32_BIOS : Return "Win32_BIOS"
            Case Win32ClassEnum.Win32_LogicalDisk : Return "Win32_LogicalDisk"
            ' The enum member's spelling differs from the WMI class name it maps to; the returned
            ' string is what gets compared with Path.ClassName.
            Case Win32ClassEnum.Win32_MatherboardDevice : Return "Win32_MotherboardDevice"
            Case Win32ClassEnum.Win32_OperatingSystem : Return "Win32_OperatingSystem"
            Case Win32ClassEnum.Win32_Processor : Return "Win32_Processor"
            Case Win32ClassEnum.Win32_Product : Return "Win32_Product"
            Case Win32ClassEnum.Win32_NetworkAdapter : Return "Win32_NetworkAdapter"
            Case Else : Throw New NotImplementedException(String.Format("The Win32 class {0} is not supported by this library.", Win32Class))
        End Select
    End Function
End Class
