''' <summary>
''' Holds device-level data for a logical element: availability, configuration-manager error codes,
''' identifiers, error details, power-management support and status. Each numeric code is stored
''' once as a raw unsigned field and exposed twice, as the plain number and as an enum view that
''' casts to and from that same field. Setting either property therefore changes the other. The enum
''' views carry XmlIgnore, so XML serialization moves only the raw numbers. Every other property
''' stores and returns its value unchanged.
''' </summary>
<System.CLSCompliant(False)> Public Class CIM_LogicalDevice
    Inherits CIM_LogicalElement

    ''' <summary>
    ''' Raw storage behind both Availability and AvailabilityAsEnum. Left unset it is 0, which
    ''' AvailabilityEnum does not name because its members start at 1.
    ''' </summary>
    Private availabilityField As UShort

    Private configManagerErrorCodeField As UInteger

    Private configManagerUserConfigField As Boolean

    Private creationClassNameField As String

    Private deviceIDField As String

    Private errorClearedField As Boolean

    Private errorDescriptionField As String

    Private lastErrorCodeField As UInteger

    Private pNPDeviceIDField As String

    ''' <summary>
    ''' Held by reference and Nothing until assigned: PowerManagementCapabilities returns and stores
    ''' this same array object, so element changes a caller makes to it are seen here.
    ''' </summary>
    Private powerManagementCapabilitiesField() As UShort

    Private powerManagementSupportedField As Boolean

    Private statusInfoField As UShort

    Private systemCreationClassNameField As String

    Private systemNameField As String

    Public Property Availability() As UShort
        Get
            Return Me.availabilityField
        End Get
        Set(value As UShort)
            Me.availabilityField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps the serializer from writing this view a second time; only the numeric
    ''' Availability is written, and reading it back restores the view as well.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property AvailabilityAsEnum() As AvailabilityEnum
        Get
            ' The cast never fails: a number with no member comes back as an unnamed enum value.
            ' For example, 0 gives AvailabilityEnum 0, and 18 likewise has no name.
            Return CType(Me.availabilityField, AvailabilityEnum)
        End Get
        Set(value As AvailabilityEnum)
            Me.availabilityField = CType(value, System.UInt16)
        End Set
    End Property

    Public Property ConfigManagerErrorCode() As UInteger
        Get
            Return Me.configManagerErrorCodeField
        End Get
        Set(value As UInteger)
            Me.configManagerErrorCodeField = value
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()> _
    Public Property ConfigManagerErrorCodeAsEnum() As ConfigManagerErrorCodeEnum
        Get
            ' As with Availability, any UInteger converts; codes 0 through 31 map to named
            ' members, and 32 and above come back unnamed.
            Return CType(Me.configManagerErrorCodeField, ConfigManagerErrorCodeEnum)
        End Get
        Set(value As ConfigManagerErrorCodeEnum)
            Me.configManagerErrorCodeField = CType(value, System.UInt32)
        End Set
    End Property

    Public Property ConfigManagerUserConfig() As Boolean
        Get
            Return Me.configManagerUserConfigField
        End Get
        Set(value As Boolean)
            Me.configManagerUserConfigField = value
        End Set
    End Property

    Public Property CreationClassName() As String
        Get
            Return Me.creationClassNameField
        End Get
        Set(value As String)
            Me.creationClassNameField = value
        End Set
    End Property

    Public Property DeviceID() As String
        Get
            Return Me.deviceIDField
        End Get
        Set(value As String)
            Me.deviceIDField = value
        End Set
    End Property

    Public Property ErrorCleared() As Boolean
        Get
            Return Me.errorClearedField
        End Get
        Set(value As Boolean)
            Me.errorClearedField = value
        End Set
    End Property

    Public Property ErrorDescription() As String
        Get
            Return Me.errorDescriptionField
        End Get
        Set(value As String)
            Me.errorDescriptionField = value
        End Set
    End Property

    Public Property LastErrorCode() As UInteger
        Get
            Return Me.lastErrorCodeField
        End Get
        Set(value As UInteger)
            Me.lastErrorCodeField = value
        End Set
    End Property

    Public Property PNPDeviceID() As String
        Get
            Return Me.pNPDeviceIDField
        End Get
        Set(value As String)
            Me.pNPDeviceIDField = value
        End Set
    End Property

    Public Property PowerManagementCapabilities() As UShort()
        Get
            Return Me.powerManagementCapabilitiesField
        End Get
        Set(value As UShort())
            Me.powerManagementCapabilitiesField = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a converted copy rather than sharing the stored array, so changing elements of the
    ''' returned array does not alter the stored capabilities.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property PowerManagementCapabilitiesAsEnum() As PowerManagementCapabilitiesEnum()
        Get
            ' The query walks the stored array, so that array must be set; a Nothing array makes
            ' the query raise ArgumentNullException. An empty array gives an empty result, and {3,
            ' 5} gives {Enabled, PowerStateSettable}.
            Return (From xPowerManagementCapabilities In Me.PowerManagementCapabilities Select CType(xPowerManagementCapabilities, PowerManagementCapabilitiesEnum)).ToArray()
        End Get
        Set(value As PowerManagementCapabilitiesEnum())
            ' Replaces the stored array with a new UShort array converted element by element, so
            ' the caller's enum array is not kept. A Nothing value makes this query throw as well.
            Me.PowerManagementCapabilities = (From xPowerManagementCapabilities In value Select CType(xPowerManagementCapabilities, UShort)).ToArray()
        End Set
    End Property

    Public Property PowerManagementSupported() As Boolean
        Get
            Return Me.powerManagementSupportedField
        End Get
        Set(value As Boolean)
            Me.powerManagementSupportedField = value
        End Set
    End Property

    Public Property StatusInfo() As UShort
        Get
            Return Me.statusInfoField
        End Get
        Set(value As UShort)
            Me.statusInfoField = value
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()> _
    Public Property StatusInfoAsEnum() As StatusInfoEnum
        Get
            ' Values 1 to 5 are named; 0 and anything above 5 come back as unnamed StatusInfoEnum
            ' values.
            Return CType(Me.statusInfoField, StatusInfoEnum)
        End Get
        Set(value As StatusInfoEnum)
            Me.statusInfoField = CType(value, System.UInt16)
        End Set
    End Property

    Public Property SystemCreationClassName() As String
        Get
            Return Me.systemCreationClassNameField
        End Get
        Set(value As String)
            Me.systemCreationClassNameField = value
        End Set
    End Property

    Public Property SystemName() As String
        Get
            Return Me.systemNameField
        End Get
        Set(value As String)
            Me.systemNameField = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 1, so the default 0 of a fresh object has no member here.
    ''' </summary>
    Public Enum AvailabilityEnum As UShort

        Other = 1

        Unknown = 2

        RunningFullPower = 3

        Warning = 4

        InTest = 5

        NotApplicable = 6

        PowerOff = 7

        OffLine = 8

        OffDuty = 9

        Degraded = 10

        NotInstalled = 11

        InstallError = 12

        PowerSaveUnknown = 13

        PowerSaveLowPowerMode = 14

        PowerSaveStandby = 15

        PowerCycle = 16

        PowerSaveWarning = 17
    End Enum

    ''' <summary>
    ''' Members run without gaps from 0 to 31, and 0, the default, is DeviceWorkingProperly.
    ''' </summary>
    Public Enum ConfigManagerErrorCodeEnum As UInteger

        DeviceWorkingProperly = 0

        DeviceNotConfiguredCorrectly = 1

        WindowsCannotLoadDriverForDevice = 2

        DriverCorruptedOrSystemLowMemoryOrOtherResources = 3

        DeviceNotWorkingProperlyOneOfDriversOrRegistryCorrupted = 4

        DriverRequiresResourceWindowsCannotManage = 5

        BootConfigurationForDeviceConflictsWithOtherDevices = 6

        CannotFilter = 7

        DriverLoaderMissing = 8

        DeviceNotWorkingProperlyControllingFirmwareIncorrectlyReportingResourcesForDevice = 9

        DeviceCannotStart = 10

        DeviceFailed = 11

        DeviceCannotFindEnoughFreeResources = 12

        WindowsCannotVerifyDevicesResources = 13

        DeviceCannotWorkProperlyUntilComputerRestarted = 14

        DeviceNotWorkingProperlyPossibleReEnumerationProblem = 15

        WindowsCannotIdentifyResourcesDeviceUses = 16

        DeviceRequestingUnknownResourceType = 17

        DeviceDriversMustBeReinstalled = 18

        FailureUsingVxDLoader = 19

        RegistryCorrupted = 20

        SystemFailureDeviceRemoved = 21

        DeviceDisabled = 22

        SystemFailure = 23

        DeviceNotPresentNotWorkingProperlyOrNotAllDriversInstalled = 24

        WindowsSettingUpDevice = 25

        WindowsSettingUpDevice2 = 26

        DeviceInvalidLogConfiguration = 27

        DeviceDriversNotInstalled = 28

        DeviceDisabledDeviceFirmwareDidNotProvideResources = 29

        DeviceUsingIRQFromAnotherDevice = 30

        DeviceNotWorkingProperlyCannotLoadDeviceDrivers = 31
    End Enum

    ''' <summary>
    ''' Unlike AvailabilityEnum and StatusInfoEnum, 0 is named (Unknown), so a zero element in the
    ''' capabilities array still maps to a member.
    ''' </summary>
    Public Enum PowerManagementCapabilitiesEnum As UShort

        Unknown = 0

        NotSupported = 1

        Disabled = 2

        Enabled = 3

        PowerSavingModesEnteredAutomatically = 4

        PowerStateSettable = 5

        PowerCyclingSupported = 6

        TimedPowerOnSupported = 7
    End Enum

    Public Enum StatusInfoEnum As UShort

        Other = 1

        Unknown = 2

        Enabled = 3

        Disabled = 4

        NotApplicable = 5
    End Enum
End Class
