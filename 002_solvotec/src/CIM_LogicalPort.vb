''' <summary>
''' Extends the logical-device base with port speeds, a usage restriction, a port type code and free
''' text for other types. Public fields give the boundaries of the port type number ranges, while
''' PortType itself keeps any UInt16 unchecked. UsageRestriction follows the same
''' raw-field-plus-enum-view pattern as the device base class.
''' </summary>
<System.CLSCompliant(False)> Public Class CIM_LogicalPort
    Inherits CIM_LogicalDevice

    ''' <summary>
    ''' Together these split the UInt16 range: 0, 1 and 2 stand alone, 3 through 15999 form one
    ''' reserved block, and 16000 through 65535 form the other. For example, a PortType of 20000
    ''' falls in the second block.
    ''' </summary>
    Public PortTypeUnknown As UShort = 0
    Public PortTypeOther As UShort = 1
    Public PortTypeNotApplicable As UShort = 2
    Public PortTypeDMTFReservedStart As UShort = 3
    Public PortTypeDMTFReservedEnd As UShort = 15999
    Public PortTypeVendorReservedStart As UShort = 16000
    Public PortTypeVendorReserved As UShort = 65535

    Private speedField As System.UInt64

    Private maxSpeedField As System.UInt64

    Private requestedSpeedField As System.UInt64

    Private usageRestrictionField As System.UInt16

    Private portTypeField As System.UInt16

    Private otherPortTypeField As System.String

    Public Property Speed() As System.UInt64
        Get
            Return Me.speedField
        End Get
        Set(value As System.UInt64)
            Me.speedField = value
        End Set
    End Property

    Public Property MaxSpeed() As System.UInt64
        Get
            Return Me.maxSpeedField
        End Get
        Set(value As System.UInt64)
            Me.maxSpeedField = value
        End Set
    End Property

    Public Property RequestedSpeed() As System.UInt64
        Get
            Return Me.requestedSpeedField
        End Get
        Set(value As System.UInt64)
            Me.requestedSpeedField = value
        End Set
    End Property

    Public Property UsageRestriction() As System.UInt16
        Get
            Return Me.usageRestrictionField
        End Get
        Set(value As System.UInt16)
            Me.usageRestrictionField = value
        End Set
    End Property

    ''' <summary>
    ''' Casts without checks: 1 is not a member, so a stored 1 reads back as an unnamed value, and
    ''' so does 5 or more.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property UsageRestrictionAsEnum() As UsageRestrictionEnum
        Get
            Return CType(Me.usageRestrictionField, UsageRestrictionEnum)
        End Get
        Set(value As UsageRestrictionEnum)
            Me.usageRestrictionField = CType(value, System.UInt16)
        End Set
    End Property

    Public Property PortType() As System.UInt16
        Get
            Return Me.portTypeField
        End Get
        Set(value As System.UInt16)
            Me.portTypeField = value
        End Set
    End Property

    Public Property OtherPortType() As System.String
        Get
            Return Me.otherPortTypeField
        End Get
        Set(value As System.String)
            Me.otherPortTypeField = value
        End Set
    End Property

    ''' <summary>
    ''' Members skip 1: the numbers go 0, then 2 to 4.
    ''' </summary>
    Public Enum UsageRestrictionEnum As System.UInt16

        Unknown = 0

        Front_end_only = 2

        Back_end_only = 3

        Not_restricted = 4
    End Enum
End Class
