' Holds the fields read from the WMI class Win32_MotherboardDevice, adding three bus and revision
' strings to what CIM_LogicalDevice provides. The ManagementObject constructor fills them through
' Win32_ManagementObjectHelper, while the empty constructor leaves them Nothing.
Imports System.Management

<CLSCompliant(False)> _
Public Class Win32_MotherboardDevice
    Inherits CIM_LogicalDevice
    Dim _PrimaryBusType As String
    Dim _RevisionNumber As String
    Dim _SecondaryBusType As String

    Public Sub New()

    End Sub

    Public Sub New(ByVal ManagementObject As ManagementObject)
        MyBase.New()
        ' Runs after the base constructor, so copied WMI values overwrite any defaults set there.
        Win32_ManagementObjectHelper.CreateWin32Instance(Me, ManagementObject, Win32_ManagementObjectHelper.Win32ClassEnum.Win32_MatherboardDevice)
    End Sub

    Public Property PrimaryBusType() As String
        Get
            Return _PrimaryBusType
        End Get
        Set(ByVal Value As String)
            _PrimaryBusType = Value
        End Set
    End Property

    Public Property RevisionNumber() As String
        Get
            Return _RevisionNumber
        End Get
        Set(ByVal Value As String)
            _RevisionNumber = Value
        End Set
    End Property

    Public Property SecondaryBusType() As String
        Get
            Return _SecondaryBusType
        End Get
        Set(ByVal Value As String)
            _SecondaryBusType = Value
        End Set
    End Property

End Class
