''' <summary>
''' Represents the Win32_NetworkAdapter WMI class
''' </summary>
Public Class Win32_NetworkAdapter
    Inherits CIM_NetworkAdapter


    ''' <summary>
    ''' Leaves every field at its default, and is the constructor XmlSerializer needs, since the
    ''' XmlIgnore attributes below show this class is used with XML serialization.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal ManagementObject As System.Management.ManagementObject)
        MyBase.New()
        ' The WMI object must be a Win32_NetworkAdapter instance or an ArgumentException is
        ' thrown; every property it carries is then set here by name, so each needs a matching
        ' settable member on this class or a base class.
        Win32_ManagementObjectHelper.CreateWin32Instance(Me, ManagementObject, Win32_ManagementObjectHelper.Win32ClassEnum.Win32_NetworkAdapter)
    End Sub

#Region "Public Enums"
    ''' <summary>
    ''' Values follow the numeric codes held in AdapterTypeID; AdapterTypeAsEnum casts between them
    ''' without a range check, so a code above 13 comes back as an unnamed enum value.
    ''' </summary>
    Public Enum AdapterTypeEnum As UShort
        Ethernet_802_3 = 0 'Ethernet 802.3
        Token_Ring_802_5 = 1 'Token Ring 802.5
        Fiber_Distributed_Data_Interface_FDDI = 2 'Fiber Distributed Data Interface (FDDI)
        Wide_Area_Network_WAN = 3 'Wide Area Network (WAN)
        LocalTalk = 4 'LocalTalk
        Ethernet_using_DIX_header_format = 5 'Ethernet using DIX header format
        ARCNET = 6 'ARCNET
        ARCNET_878_2 = 7 'ARCNET (878.2)
        ATM = 8 'ATM
        Wireless = 9 'Wireless
        Infrared_Wireless = 10 'Infrared Wireless
        Bpc = 11 'Bpc
        CoWan = 12 'CoWan
        Firewire1394 = 13 'Firewire 1394
    End Enum
    ''' <summary>
    ''' Codes for NetConnectionStatus, 0 through 12; as with adapter types, a code outside that
    ''' range passes through the cast as an unnamed value.
    ''' </summary>
    Public Enum NetConnectionStatusEnum As UShort
        Disconnected = 0
        Connecting = 1
        Connected = 2
        Disconnecting = 3
        Hardware_not_present = 4
        Hardware_disabled = 5
        Hardware_malfunction = 6
        Media_disconnected = 7
        Authenticating = 8
        Authentication_succeeded = 9
        Authentication_failed = 10
        Invalid_address = 11
        Credentials_required = 12
    End Enum
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Text description of the adapter type, set independently of AdapterTypeID; nothing in this
    ''' class keeps the two in agreement.
    ''' </summary>
    Dim _AdapterType As String
    Public Property AdapterType() As String
        Get
            Return _AdapterType
        End Get
        Set(ByVal value As String)
            _AdapterType = value
        End Set
    End Property

    ''' <summary>
    ''' The stored code that AdapterTypeAsEnum reads and writes, so the enum view and this value
    ''' never differ.
    ''' </summary>
    Dim _AdapterTypeID As UShort
    Public Property AdapterTypeID() As UShort
        Get
            Return _AdapterTypeID
        End Get
        Set(ByVal value As UShort)
            _AdapterTypeID = value
        End Set
    End Property

    ''' <summary>
    ''' Excluded from XML so serialized output carries the adapter type only once, as AdapterTypeID;
    ''' the enum is just a typed view over that field.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property AdapterTypeAsEnum() As AdapterTypeEnum
        Get
            Return CType(AdapterTypeID, AdapterTypeEnum)
        End Get
        Set(ByVal value As AdapterTypeEnum)
            ' Stores through AdapterTypeID rather than the field; the enum's UShort underlying
            ' type lets it convert directly, so Wireless is stored as 9.
            AdapterTypeID = value
        End Set
    End Property


    Dim _GUID As String
    Public Property GUID() As String
        Get
            Return _GUID
        End Get
        Set(ByVal value As String)
            _GUID = value
        End Set
    End Property

    Dim _Index As UInt32
    Public Property Index() As UInt32
        Get
            Return _Index
        End Get
        Set(ByVal value As UInt32)
            _Index = value
        End Set
    End Property

    Dim _Installed As Boolean
    Public Property Installed() As Boolean
        Get
            Return _Installed
        End Get
        Set(ByVal value As Boolean)
            _Installed = value
        End Set
    End Property

    Dim _InterfaceIndex As UInteger
    Public Property InterfaceIndex() As UInteger
        Get
            Return _InterfaceIndex
        End Get
        Set(ByVal value As UInteger)
            _InterfaceIndex = value
        End Set
    End Property

    Dim _MACAddress As String
    Public Property MACAddress() As String
        Get
            Return _MACAddress
        End Get
        Set(ByVal value As String)
            _MACAddress = value
        End Set
    End Property

    Dim _Manufacturer As String
    Public Property Manufacturer() As String
        Get
            Return _Manufacturer
        End Get
        Set(ByVal value As String)
            _Manufacturer = value
        End Set
    End Property

    Dim _MaxNumberControlled As UInt32
    Public Property MaxNumberControlled() As UInt32
        Get
            Return _MaxNumberControlled
        End Get
        Set(ByVal value As UInt32)
            _MaxNumberControlled = value
        End Set
    End Property

    Dim _NetConnectionID As String
    Public Property NetConnectionID() As String
        Get
            Return _NetConnectionID
        End Get
        Set(ByVal value As String)
            _NetConnectionID = value
        End Set
    End Property

    Dim _NetConnectionStatus As UInt16
    Public Property NetConnectionStatus() As UInt16
        Get
            Return _NetConnectionStatus
        End Get
        Set(ByVal value As UInt16)
            _NetConnectionStatus = value
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as AdapterTypeAsEnum: a typed view over NetConnectionStatus, left out of XML to
    ''' avoid duplicating it.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property NetConnectionStatusAsEnum() As NetConnectionStatusEnum
        Get
            ' For example, a stored 7 reads back as Media_disconnected and a stored 2 as
            ' Connected.
            Return CType(NetConnectionStatus, NetConnectionStatusEnum)
        End Get
        Set(ByVal value As NetConnectionStatusEnum)
            NetConnectionStatus = value
        End Set
    End Property

    ''' <summary>
    ''' NetEnabled and NetConnectionStatus are copied from WMI separately; this class does not
    ''' derive one from the other.
    ''' </summary>
    Dim _NetEnabled As Boolean
    Public Property NetEnabled() As Boolean
        Get
            Return _NetEnabled
        End Get
        Set(ByVal value As Boolean)
            _NetEnabled = value
        End Set
    End Property

    Dim _PhysicalAdapter As Boolean
    Public Property PhysicalAdapter() As Boolean
        Get
            Return _PhysicalAdapter
        End Get
        Set(ByVal value As Boolean)
            _PhysicalAdapter = value
        End Set
    End Property

    Dim _ProductName As String
    Public Property ProductName() As String
        Get
            Return _ProductName
        End Get
        Set(ByVal value As String)
            _ProductName = value
        End Set
    End Property

    Dim _ServiceName As String
    Public Property ServiceName() As String
        Get
            Return _ServiceName
        End Get
        Set(ByVal value As String)
            _ServiceName = value
        End Set
    End Property

    ''' <summary>
    ''' Because this property is DateTime, the helper converts the WMI CIM datetime string with
    ''' ManagementDateTimeConverter before setting it; a String property would receive the raw text
    ''' instead.
    ''' </summary>
    Dim _TimeOfLastReset As DateTime
    Public Property TimeOfLastReset() As DateTime
        Get
            Return _TimeOfLastReset
        End Get
        Set(ByVal value As DateTime)
            _TimeOfLastReset = value
        End Set
    End Property
#End Region
End Class
