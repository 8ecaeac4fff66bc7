Imports solvotec.Win32_ManagementObjectHelper
''' <summary>
''' Typed holder for the properties of an MSFT_NetAdapter instance. Status and medium codes are
''' stored as raw UInt32 values. Each has a companion AsEnum property that reads and writes the same
''' value through a .NET enum, so the two views always agree.
''' </summary>
Public Class MSFT_NetAdapter
Inherits CIM_NetworkPort

''' <summary>
''' Name of the network adapter.
''' </summary>
Public Property InterfaceDescription() As String

''' <summary>
''' Alias of the network interface.
''' </summary>
Public Property InterfaceName() As String

''' <summary>
''' LUID of the network adapter.
''' </summary>
Public Property NetLuid() As UInt64

''' <summary>
''' Interface Globally Unique Identifier (GUID) of the network adapter.
''' </summary>
Public Property InterfaceGuid() As String

''' <summary>
''' Interface index of the network adapter.
''' </summary>
Public Property InterfaceIndex() As UInt32

''' <summary>
''' Device Name.
''' </summary>
Public Property DeviceName() As String

''' <summary>
''' LUID index of the network adapter.
''' </summary>
Public Property NetLuidIndex() As UInt32

''' <summary>
''' Specifies that the network adapter is implemented in software.
''' </summary>
Public Property [Virtual]() As Boolean

''' <summary>
''' Defines whether or not the network adapter is visible in the NCPA (ncpa.cpl UI).
''' </summary>
Public Property Hidden() As Boolean

''' <summary>
''' Specifies that the network adapter should not present this network adapter in apps, such as ipconfig and the operating system UI.
''' </summary>
Public Property NotUserRemovable() As Boolean

Public Property [IMFilter]() As Boolean

''' <summary>
''' Physical type of the network interface.
''' </summary>
Public Property InterfaceType() As UInt32

''' <summary>
''' Specifies whether this network adapter is implemented via hardware.
''' </summary>
Public Property HardwareInterface() As Boolean

''' <summary>
''' Specifies whether this network adapter is implemented via Windows Driver Model (WDM).
''' </summary>
Public Property WdmInterface() As Boolean

''' <summary>
''' Specifies attributes of an adapter that provide connectivity to a LAN segment.
''' </summary>
Public Property EndPointInterface() As Boolean

''' <summary>
''' Defines whether or not the network adapter is an iSCSI Host Bus Adapter (HBA).
''' </summary>
Public Property iSCSIInterface() As Boolean

''' <summary>
''' (1) Specifies that the network adapter's NetAdapter object has been created and the adapter is either waiting for its lower edge to be initialized to start or it is in a clean state.
'''(2) Specifies that the network adapter is fully initialized and it is ready to register with the NDIS wrapper on the lower edge and the Network Stack on the upper edge.
'''(3) Specifies that the network adapter is in the process of being restarted due to intentional configuration changes.
'''(4) Specifies that the network adapter is fully functional and is currently registered with the NDIS wrapper on the lower edge and the Network Stack on the upper edge. The network adapter is actively processing the defined set of requests or OIDs in addition to any custom requests or OIDs that the network adapter may be handling.
'''(5) Specifies that the network adapter is in the process of pausing.In this state, the network adapter is deregistered with both the NDIS wrapper (on the lower edge) and the Network Stack (on the upper edge). The network adapter will not be processing any more requests or OIDs until it goes back to the Running state.
'''(6) Specifies that the network adapter has been successfully paused and is deregistered with both the NDIS wrapper (on the lower edge) and the Network Stack (on the upper edge). The network adapter will not receive any more requests or OIDs until it goes back to the Running state.
'''(7) Specifies that the network adapter is undergoing a transition in which it is deregistering from both the NDIS wrapper (on the lower edge) and the Network Stack (on the upper edge). This is typically done as part of a graceful halt operation in preparation to unload or as precursor to reinitializing the network adapter.
'''(8) Specifies that the network adapter has deregistered with both the NDIS wrapper (on the lower edge) and the Network Stack (on the upper edge) and is ready to be halted and/or unloaded by NDIS. This is the final state of the network adapter and it will be removed from the system if a 'plug and play' device or will be forced to go down this path if a legacy network adapter is being unloaded by NDIS.
'''</summary>
Public Property State() As UInt32
''' <summary>
''' Kept out of XML serialization so only the raw State number is written. The enum view holds no
''' data of its own, and XmlSerializer cannot write an enum value that has no named member.
''' </summary>
<Xml.Serialization.XmlIgnore()> _
Public Property StateAsEnum() As StateEnum
Get
' The cast does not check the value. A State with no named member, such as 5, comes back as an
' unnamed StateEnum value instead of failing, so test it with Enum.IsDefined before relying on the
' name.
Return CType(Me.State, StateEnum)
End Get
Set(ByVal value As StateEnum)
' Any StateEnum value, named or not, is stored unchanged.
Me.State = CType(value, UInt32)
End Set
End Property

''' <summary>
''' Media type of the network adapter.
''' </summary>
Public Property NdisMedium() As UInt32
''' <summary>
''' Same pattern as StateAsEnum: only NdisMedium is serialized, and the getter passes codes with no
''' member through unchanged.
''' </summary>
<Xml.Serialization.XmlIgnore()> _
Public Property NdisMediumAsEnum() As NdisMediumEnum
Get
Return CType(Me.NdisMedium, NdisMediumEnum)
End Get
Set(ByVal value As NdisMediumEnum)
Me.NdisMedium = CType(value, UInt32)
End Set
End Property

''' <summary>
''' Physical Type of the network adapter.
''' </summary>
Public Property NdisPhysicalMedium() As UInt32
''' <summary>
''' Only NdisPhysicalMedium is serialized; unnamed codes pass through the getter unchanged.
''' </summary>
<Xml.Serialization.XmlIgnore()> _
Public Property NdisPhysicalMediumAsEnum() As NdisPhysicalMediumEnum
Get
Return CType(Me.NdisPhysicalMedium, NdisPhysicalMediumEnum)
End Get
Set(ByVal value As NdisPhysicalMediumEnum)
Me.NdisPhysicalMedium = CType(value, UInt32)
End Set
End Property

''' <summary>
''' Current operational status of the network adapter.
''' </summary>
Public Property InterfaceOperationalStatus() As UInt32
''' <summary>
''' Only InterfaceOperationalStatus is serialized; unnamed codes pass through the getter unchanged.
''' </summary>
<Xml.Serialization.XmlIgnore()> _
Public Property InterfaceOperationalStatusAsEnum() As InterfaceOperationalStatusEnum
Get
Return CType(Me.InterfaceOperationalStatus, InterfaceOperationalStatusEnum)
End Get
Set(ByVal value As InterfaceOperationalStatusEnum)
Me.InterfaceOperationalStatus = CType(value, UInt32)
End Set
End Property

''' <summary>
''' OperationalStatusDownDefaultPortNotAuthenticated (0x40000001) means that a port access control server has not authenticated the default port.
''' </summary>
Public Property OperationalStatusDownDefaultPortNotAuthenticated() As Boolean

''' <summary>
''' OperationalMediaDisconnected (0x40000002) means that the media connection to this interface was disconnected.
''' </summary>
Public Property OperationalStatusDownMediaDisconnected() As Boolean

''' <summary>
''' OperationalStatusDownInterfacePaused (0x40000003) means that the interface is paused.
''' </summary>
Public Property OperationalStatusDownInterfacePaused() As Boolean

''' <summary>
''' OperationalStatusDownLowPowerState (0x40000004) means that the interface is in low-power state.
''' </summary>
Public Property OperationalStatusDownLowPowerState() As Boolean

''' <summary>
''' State that you request that Networking change the operation status of the network interface to.
''' You can set the value of the InterfaceAdminStatus property to control the activity that is occurring on an interface.
''' </summary>
Public Property InterfaceAdminStatus() As UInt32
''' <summary>
''' Only InterfaceAdminStatus is serialized; this view only converts it.
''' </summary>
<Xml.Serialization.XmlIgnore()> _
Public Property InterfaceAdminStatusAsEnum() As InterfaceAdminStatusEnum
Get
' This enum is UInt16-based while the stored property is UInt32, so the getter narrows the value.
' A stored value above 65535 cannot be represented in InterfaceAdminStatusEnum.
Return CType(Me.InterfaceAdminStatus, InterfaceAdminStatusEnum)
End Get
Set(ByVal value As InterfaceAdminStatusEnum)
' The UInt16 value widens into the UInt32 property without loss; for example, Testing stores 3.
Me.InterfaceAdminStatus = CType(value, UInt16)
End Set
End Property

''' <summary>
''' Network adapter's media connect state.
''' </summary>
Public Property MediaConnectState() As UInt32
''' <summary>
''' Only MediaConnectState is serialized; unnamed codes pass through the getter unchanged.
''' </summary>
<Xml.Serialization.XmlIgnore()> _
Public Property MediaConnectStateAsEnum() As MediaConnectStateEnum
Get
Return CType(Me.MediaConnectState, MediaConnectStateEnum)
End Get
Set(ByVal value As MediaConnectStateEnum)
Me.MediaConnectState = CType(value, UInt32)
End Set
End Property

''' <summary>
''' The maximum transmission unit (MTU) size.
''' </summary>
Public Property MtuSize() As UInt32

''' <summary>
''' Current VLAN ID that is set for the network adapter.
''' </summary>
Public Property VlanID() As UInt16

''' <summary>
''' The transmit link speed between the network port and its connected network switch.
''' </summary>
Public Property TransmitLinkSpeed() As UInt64

''' <summary>
''' The receive speed between the network port and its connected network switch.
''' </summary>
Public Property ReceiveLinkSpeed() As UInt64

''' <summary>
''' Specifies whether this network adapter has been placed into promiscuous mode in which the network adapter accepts all network traffic it receives.
''' </summary>
Public Property PromiscuousMode() As Boolean

Public Property DeviceWakeUpEnable() As Boolean

''' <summary>
''' Connectivity media present for the connector.
''' </summary>
Public Property ConnectorPresent() As Boolean

''' <summary>
''' Whether the network adapter is operating in full duplex or half duplex.
''' </summary>
Public Property MediaDuplexState() As UInt32

''' <summary>
''' Driver date and time.
''' </summary>
Public Property DriverDate() As String

''' <summary>
''' Driver date and time.
''' </summary>
Public Property DriverDateData() As UInt64

''' <summary>
''' User-visible driver version information.
''' </summary>
Public Property DriverVersionString() As String

''' <summary>
''' Driver file name.
''' </summary>
Public Property DriverName() As String

''' <summary>
''' Description of the driver.
''' </summary>
Public Property DriverDescription() As String

''' <summary>
''' Driver major version.
''' </summary>
Public Property MajorDriverVersion() As UInt16

''' <summary>
''' Driver minor version.
''' </summary>
Public Property MinorDriverVersion() As UInt16

''' <summary>
''' NDIS major version.
''' </summary>
Public Property DriverMajorNdisVersion() As Byte

''' <summary>
''' NDIS minor version.
''' </summary>
Public Property DriverMinorNdisVersion() As Byte

''' <summary>
''' Driver vendor.
''' </summary>
Public Property DriverProvider() As String

''' <summary>
''' Component identifier of the network adapter.
''' </summary>
Public Property ComponentID() As String

''' <summary>
''' The ifIndex values that compose the list of interface indices for the immediate lower-layer interfaces to this interface. This property is used to specify headers for headersets: a nested interface uses the ifIndex value of its lower level interface or adapter. For example, the ifIndex of the VLAN interface would be the ifIndex value of its underlying Ethernet device.
''' </summary>
Public Property LowerLayerInterfaceIndices() As UInt32()

''' <summary>
''' The ifIndex values that compose the list of interface indices for the immediate higher-layer interfaces to this interface. This property is used to specify trailers for headersets: a nested interface uses the ifIndex value of its higher level interface or adapter.
''' For example, the higher level interface would be the protocol driver for this type of network adapter or interface which resides in the network stack.
''' </summary>
Public Property HigherLayerInterfaceIndices() As UInt32()

''' <summary>
''' Administratively locked status of a network adapter.
''' </summary>
Public Property AdminLocked() As Boolean

#Region ".NET Framework Enum Types"
''' <summary>
''' Possible values for the InterfaceAdminStatus property.
''' </summary>
Public Enum InterfaceAdminStatusEnum As UInt16
''' <summary>
''' Values are the raw InterfaceAdminStatus codes, and there is no member for 0.
''' </summary>
Up = 1
Down = 2
Testing = 3
End Enum
''' <summary>
''' Possible values for the InterfaceOperationalStatus property.
''' </summary>
Public Enum InterfaceOperationalStatusEnum As UInt32
''' <summary>
''' Numbering starts at 1, so a stored 0 reads back as an unnamed value. Renumbering any member
''' would change how stored codes are read.
''' </summary>
Up = 1
Down = 2
Testing = 3
Unknown = 4
Dormant = 5
Not_Present = 6
Lower_layer_down = 7
End Enum
''' <summary>
''' Possible values for the State property.
''' </summary>
Public Enum StateEnum As UInt32
''' <summary>
''' Only 0 through 3 are named; any higher State code converts to an unnamed value.
''' </summary>
Unknown = 0
Present = 1
Started = 2
Disabled = 3
End Enum
''' <summary>
''' Possible values for the NdisMedium property.
''' </summary>
Public Enum NdisMediumEnum As UInt32
''' <summary>
''' Each member's number is the raw NdisMedium code it names, so members must not be renumbered.
''' </summary>
IEEE802_3 = 0
IEEE802_5 = 1
FDDI = 2
WAN = 3
Local_Talk = 4
DIX = 5
Raw_Arcnet = 6
IEEE878_2 = 7
ATM = 8
Wireless_WAN = 9
IRDA = 10
BPC = 11
Connection_Oriented_WAN = 12
IP_1394 = 13
IB = 14
Tunnel = 15
Native_802_11 = 16
Loopback = 17
WiMAX = 18
IP = 19
End Enum
''' <summary>
''' Possible values for the NdisPhysicalMedium property.
''' </summary>
Public Enum NdisPhysicalMediumEnum As UInt32
''' <summary>
''' No member is named for 18. That code, and any above 19, converts to an unnamed value. The
''' trailing underscore is part of the member name used in code.
''' </summary>
Unspecified_ = 0
Wireless_LAN = 1
Cable_Modem = 2
Phone_Line = 3
Power_Line = 4
DSL = 5
FC = 6
Firewire1394 = 7
Wireless_WAN = 8
Native_802_11 = 9
BlueTooth = 10
Infiniband = 11
WiMAX = 12
UWB = 13
IEEE802_3 = 14
IEEE802_5 = 15
IRDA = 16
Wired_WAN = 17
Other = 19
End Enum
''' <summary>
''' Possible values for the MediaConnectState property.
''' </summary>
Public Enum MediaConnectStateEnum As UInt32
''' <summary>
''' Stored MediaConnectState codes outside 0 to 2 read back as unnamed values.
''' </summary>
Unknown = 0
Connected = 1
Disconnected = 2
End Enum
#End Region
End Class
