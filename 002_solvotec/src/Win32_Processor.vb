' Holds processor properties in the same pattern as the operating-system class: private fields
' behind public properties, a parameterless constructor for empty creation or deserialization, and
' a constructor that passes this instance, a ManagementObject and the Win32_Processor tag to
' Win32_ManagementObjectHelper.CreateWin32Instance. Coded numbers are stored raw as UInt16 or
' UInt32. Each coded number has an AsEnum view marked XmlIgnore that casts on every read and
' write, so XML carries only the numbers.
Imports System.Management
Imports System.Xml.Serialization
''' <summary>
''' The class is marked non-compliant because its public properties use the unsigned types UInt16
''' and UInt32.
''' </summary>
<CLSCompliant(False)> _
Public Class Win32_Processor
    Inherits CIM_Processor
    #Region "Constructors"
' Documentation missing for constructors
    Public Sub New()
    End Sub
' Documentation missing for constructors
    Public Sub New(ByVal ManagementObject As System.Management.ManagementObject)
        Dim w32ce As Win32_ManagementObjectHelper.Win32ClassEnum = Win32_ManagementObjectHelper.Win32ClassEnum.Win32_Processor
        ' The helper is shared with other classes, so this tag must stay matched to
        ' Win32_Processor; the constructor itself does not test ManagementObject for Nothing.
        Win32_ManagementObjectHelper.CreateWin32Instance(Me, ManagementObject, w32ce)
    End Sub
    #End Region
    #Region "Properties"
    Private myArchitecture As System.UInt16
    Public Property Architecture() As System.UInt16
        Get
            Return Me.myArchitecture
        End Get
        Set(ByVal Value As System.UInt16)
            Me.myArchitecture = Value
        End Set
    End Property

''' <summary>
''' A default 0 maps to x86, so an object never populated reads as x86. The values 4, 7 and 8 have
''' no member and convert to unnamed enum values without error.
''' </summary>
<System.Xml.Serialization.XmlIgnore()>
    Public Property ArchitectureAsEnum() As Win32_Processor.ArchitectureEnum
        Get
            Return CType(Me.Architecture, Win32_Processor.ArchitectureEnum)
        End Get
        Set(ByVal Value As Win32_Processor.ArchitectureEnum)
            Me.Architecture = CType(Value, UInt16)
        End Set
    End Property

    Private myCpuStatus As System.UInt16
    Public Property CpuStatus() As System.UInt16
        Get
            Return Me.myCpuStatus
        End Get
        Set(ByVal Value As System.UInt16)
            Me.myCpuStatus = Value
        End Set
    End Property

<System.Xml.Serialization.XmlIgnore()>
    Public Property CpuStatusAsEnum() As Win32_Processor.CpuStatusEnum
        Get
            ' A default 0 reads as Unknown. Values above 7 convert to unnamed enum values.
            Return CType(Me.CpuStatus, Win32_Processor.CpuStatusEnum)
        End Get
        Set(ByVal Value As Win32_Processor.CpuStatusEnum)
            Me.CpuStatus = CType(Value, UInt16)
        End Set
    End Property

    ''' <summary>
    ''' The voltage is returned exactly as stored; this class applies no scaling or unit conversion.
    ''' </summary>
    Private myCurrentVoltage As System.UInt16
    Public Property CurrentVoltage() As System.UInt16
        Get
            Return Me.myCurrentVoltage
        End Get
        Set(ByVal Value As System.UInt16)
            Me.myCurrentVoltage = Value
        End Set
    End Property

    Private myExtClock As System.UInt32
    Public Property ExtClock() As System.UInt32
        Get
            Return Me.myExtClock
        End Get
        Set(ByVal Value As System.UInt32)
            Me.myExtClock = Value
        End Set
    End Property

    Private myL2CacheSize As System.UInt32
    Public Property L2CacheSize() As System.UInt32
        Get
            Return Me.myL2CacheSize
        End Get
        Set(ByVal Value As System.UInt32)
            Me.myL2CacheSize = Value
        End Set
    End Property

    Private myL2CacheSpeed As System.UInt32
    Public Property L2CacheSpeed() As System.UInt32
        Get
            Return Me.myL2CacheSpeed
        End Get
        Set(ByVal Value As System.UInt32)
            Me.myL2CacheSpeed = Value
        End Set
    End Property

    Private myL3CacheSize As System.UInt32
    Public Property L3CacheSize() As System.UInt32
        Get
            Return Me.myL3CacheSize
        End Get
        Set(ByVal Value As System.UInt32)
            Me.myL3CacheSize = Value
        End Set
    End Property

    Private myL3CacheSpeed As System.UInt32
    Public Property L3CacheSpeed() As System.UInt32
        Get
            Return Me.myL3CacheSpeed
        End Get
        Set(ByVal Value As System.UInt32)
            Me.myL3CacheSpeed = Value
        End Set
    End Property

    Private myLevel As System.UInt16
    Public Property Level() As System.UInt16
        Get
            Return Me.myLevel
        End Get
        Set(ByVal Value As System.UInt16)
            Me.myLevel = Value
        End Set
    End Property

    Private myManufacturer As System.String
    Public Property Manufacturer() As System.String
        Get
            Return Me.myManufacturer
        End Get
        Set(ByVal Value As System.String)
            Me.myManufacturer = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing ties this value to NumberOfLogicalProcessors, and the class does not check that the
    ''' logical count is at least the core count.
    ''' </summary>
    Private myNumberOfCores As System.UInt32
    Public Property NumberOfCores() As System.UInt32
        Get
            Return Me.myNumberOfCores
        End Get
        Set(ByVal Value As System.UInt32)
            Me.myNumberOfCores = Value
        End Set
    End Property

    Private myNumberOfLogicalProcessors As System.UInt32
    Public Property NumberOfLogicalProcessors() As System.UInt32
        Get
            Return Me.myNumberOfLogicalProcessors
        End Get
        Set(ByVal Value As System.UInt32)
            Me.myNumberOfLogicalProcessors = Value
        End Set
    End Property

    Private myProcessorId As System.String
    Public Property ProcessorId() As System.String
        Get
            Return Me.myProcessorId
        End Get
        Set(ByVal Value As System.String)
            Me.myProcessorId = Value
        End Set
    End Property

    Private myProcessorType As System.UInt16
    Public Property ProcessorType() As System.UInt16
        Get
            Return Me.myProcessorType
        End Get
        Set(ByVal Value As System.UInt16)
            Me.myProcessorType = Value
        End Set
    End Property

<System.Xml.Serialization.XmlIgnore()>
    Public Property ProcessorTypeAsEnum() As Win32_Processor.ProcessorTypeEnum
        Get
            ' Named values start at 1, so a default 0 yields an unnamed enum value.
            Return CType(Me.ProcessorType, Win32_Processor.ProcessorTypeEnum)
        End Get
        Set(ByVal Value As Win32_Processor.ProcessorTypeEnum)
            Me.ProcessorType = CType(Value, UInt16)
        End Set
    End Property

    Private myRevision As System.UInt16
    Public Property Revision() As System.UInt16
        Get
            Return Me.myRevision
        End Get
        Set(ByVal Value As System.UInt16)
            Me.myRevision = Value
        End Set
    End Property

    Private mySocketDesignation As System.String
    Public Property SocketDesignation() As System.String
        Get
            Return Me.mySocketDesignation
        End Get
        Set(ByVal Value As System.String)
            Me.mySocketDesignation = Value
        End Set
    End Property

    Private myVersion As System.String
    Public Property Version() As System.String
        Get
            Return Me.myVersion
        End Get
        Set(ByVal Value As System.String)
            Me.myVersion = Value
        End Set
    End Property

    ''' <summary>
    ''' Raw UInt32 bit mask whose members are 1, 2 and 4.
    ''' </summary>
    Private myVoltageCaps As System.UInt32
    Public Property VoltageCaps() As System.UInt32
        Get
            Return Me.myVoltageCaps
        End Get
        Set(ByVal Value As System.UInt32)
            Me.myVoltageCaps = Value
        End Set
    End Property

<System.Xml.Serialization.XmlIgnore()>
    Public Property VoltageCapsAsEnum() As Win32_Processor.VoltageCapsEnum
        Get
            ' VoltageCapsEnum has no Flags attribute, so a stored 3 (the 5-volt and 3.3-volt bits
            ' together) converts without error but prints as "3". Test individual bits with And.
            Return CType(Me.VoltageCaps, Win32_Processor.VoltageCapsEnum)
        End Get
        Set(ByVal Value As Win32_Processor.VoltageCapsEnum)
            Me.VoltageCaps = CType(Value, UInt32)
        End Set
    End Property

    Public Enum ArchitectureEnum As UInt16
        x86 = 0
        MIPS = 1
        Alpha = 2
        PowerPC = 3
        ARM = 5
        Itanium_based_systems = 6
        x64 = 9
    End Enum

    Public Enum CpuStatusEnum As UInt16
        Unknown = 0
        CPU_Enabled = 1
        CPU_Disabled_By_User_Via_BIOS_Setup = 2
        CPU_Disabled_By_BIOS_POST_Error = 3
        CPU_Is_Idle = 4
        ''' <summary>
        ''' The two reserved members give every value from 0 to 7 a name.
        ''' </summary>
        Reserved5 = 5
        Reserved6 = 6
        Other = 7
    End Enum

    Public Enum ProcessorTypeEnum As UInt16
        Other = 1
        Unknown = 2
        Central_Processor = 3
        Math_Processor = 4
        DSP_Processor = 5
        Video_Processor = 6
    End Enum

    Public Enum VoltageCapsEnum As UInt32
        ''' <summary>
        ''' The names begin with an underscore because Visual Basic identifiers cannot start with a
        ''' digit, and the second underscore stands in for a decimal point, as in _3_3_volts.
        ''' </summary>
        _5_volts = 1
        _3_3_volts = 2
        _2_9_volts = 4
    End Enum

    #End Region
End Class
