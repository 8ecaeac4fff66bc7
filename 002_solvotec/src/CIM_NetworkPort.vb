''' <summary>
''' Extends the logical-port base with network-specific data: port number, link technology,
''' addresses, duplex and auto-sense flags, and supported and active transmission-unit sizes.
''' LinkTechnology follows the raw-number-plus-enum-view pattern, with only the number serialized to
''' XML. Speed and MaxSpeed come from the base port class and are not redeclared here.
''' </summary>
<System.CLSCompliant(False)> Public Class CIM_NetworkPort
    Inherits CIM_LogicalPort

    ''' <summary>
    ''' Separate from the base class's OtherPortType; setting one leaves the other unchanged.
    ''' </summary>
    Private otherNetworkPortTypeField As String

    Private portNumberField As UShort

    Private linkTechnologyField As UShort

    Private otherLinkTechnologyField As String

    Private permanentAddressField As String

    ''' <summary>
    ''' Held by reference and Nothing until set; NetworkAddresses returns and stores this same array
    ''' object.
    ''' </summary>
    Private networkAddressesField() As String

    Private fullDuplexField As Boolean

    Private autoSenseField As Boolean

    Private supportedMaximumTransmissionUnitField As ULong

    Private activeMaximumTransmissionUnitField As ULong

    Public Property OtherNetworkPortType() As String
        Get
            Return Me.otherNetworkPortTypeField
        End Get
        Set(value As String)
            Me.otherNetworkPortTypeField = value
        End Set
    End Property

    Public Property PortNumber() As UShort
        Get
            Return Me.portNumberField
        End Get
        Set(value As UShort)
            Me.portNumberField = value
        End Set
    End Property

    Public Property LinkTechnology() As UShort
        Get
            Return Me.linkTechnologyField
        End Get
        Set(value As UShort)
            Me.linkTechnologyField = value
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()> _
    Public Property LinkTechnologyAsEnum() As LinkTechnologyEnum
        Get
            ' Codes 0 to 11 are named without gaps; 12 or more casts to an unnamed value without
            ' error.
            Return CType(Me.linkTechnologyField, LinkTechnologyEnum)
        End Get
        Set(value As LinkTechnologyEnum)
            Me.linkTechnologyField = CType(value, System.UInt16)
        End Set
    End Property

    ''' <summary>
    ''' Stored independently of LinkTechnology; nothing here requires it to be filled when
    ''' LinkTechnology is Other.
    ''' </summary>
    Public Property OtherLinkTechnology() As String
        Get
            Return Me.otherLinkTechnologyField
        End Get
        Set(value As String)
            Me.otherLinkTechnologyField = value
        End Set
    End Property

    Public Property PermanentAddress() As String
        Get
            Return Me.permanentAddressField
        End Get
        Set(value As String)
            Me.permanentAddressField = value
        End Set
    End Property

    Public Property NetworkAddresses() As String()
        Get
            Return Me.networkAddressesField
        End Get
        Set(value As String())
            Me.networkAddressesField = value
        End Set
    End Property

    Public Property FullDuplex() As Boolean
        Get
            Return Me.fullDuplexField
        End Get
        Set(value As Boolean)
            Me.fullDuplexField = value
        End Set
    End Property

    Public Property AutoSense() As Boolean
        Get
            Return Me.autoSenseField
        End Get
        Set(value As Boolean)
            Me.autoSenseField = value
        End Set
    End Property

    ''' <summary>
    ''' Supported and active sizes are stored independently; nothing here keeps the active value
    ''' within the supported one.
    ''' </summary>
    Public Property SupportedMaximumTransmissionUnit() As ULong
        Get
            Return Me.supportedMaximumTransmissionUnitField
        End Get
        Set(value As ULong)
            Me.supportedMaximumTransmissionUnitField = value
        End Set
    End Property

    Public Property ActiveMaximumTransmissionUnit() As ULong
        Get
            Return Me.activeMaximumTransmissionUnitField
        End Get
        Set(value As ULong)
            Me.activeMaximumTransmissionUnitField = value
        End Set
    End Property

    ''' <summary>
    ''' Zero is named Unknown, so a fresh object reads back as Unknown rather than as an unnamed
    ''' value.
    ''' </summary>
    Public Enum LinkTechnologyEnum As UShort

        Unknown = 0

        Other = 1

        Ethernet = 2

        IB = 3

        FC = 4

        FDDI = 5

        ATM = 6

        Token_Ring = 7

        Frame_Relay = 8

        Infrared = 9

        BlueTooth = 10

        Wireless_LAN = 11
    End Enum
End Class
