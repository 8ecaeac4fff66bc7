' Holds a snapshot of operating-system settings as plain properties, each backed by its own
' private field, so an instance can be built from a System.Management.ManagementObject or created
' empty and filled later, for example by XmlSerializer. The constructor that takes a
' ManagementObject passes this instance, that object and the Win32_OperatingSystem class tag to
' Win32_ManagementObjectHelper.CreateWin32Instance, and sets no property itself. Coded values are
' stored raw as Byte or UInt32. Each coded value has a companion AsEnum property that converts to
' and from a nested enum on every access and has no field of its own. The enum views carry
' XmlIgnore, so XML output holds only the raw numbers, and the two views of a value can never
' disagree.
Imports System.Management
Imports System.Xml.Serialization
''' <summary>
''' The attribute is needed because public properties expose UInt32, UInt16 and similar unsigned
''' types, which are outside the Common Language Specification, so languages without unsigned types
''' may not be able to use them directly.
''' </summary>
<CLSCompliant(False)> _
Public Class Win32_OperatingSystem
      Inherits CIM_OperatingSystem
    #Region "Constructors"
' Documentation missing for constructors
    Public Sub New()
    End Sub
' Documentation missing for constructors
    Public Sub New( ByVal ManagementObject As System.Management.ManagementObject)
        ' Win32_ManagementObjectHelper is shared with other classes such as Win32_Processor, which
        ' pass their own tag, so this tag must stay matched to the class being built.
        Dim w32ce As Win32_ManagementObjectHelper.Win32ClassEnum = Win32_ManagementObjectHelper.Win32ClassEnum.Win32_OperatingSystem
        ' The constructor does nothing but this call and does not test ManagementObject for
        ' Nothing itself.
        Win32_ManagementObjectHelper.CreateWin32Instance(Me, ManagementObject, w32ce)
    End Sub
    #End Region
    #Region "Properties"
    ''' <summary>
    ''' The parameterless constructor leaves every field at its default, so strings and arrays are
    ''' Nothing, Booleans are False and numbers are 0 until something sets them.
    ''' </summary>
    Private myBootDevice As System.String
        Public Property BootDevice() As System.String
            Get
                Return  Me.myBootDevice
            End Get
           Set(ByVal value As System.String)
                Me.myBootDevice = value
            End Set
        End Property

        ''' <summary>
        ''' The build number is kept as text, so ordering needs parsing first: compared as strings,
        ''' "10000" sorts before "9600".
        ''' </summary>
        Private myBuildNumber As System.String
        Public Property BuildNumber() As System.String
            Get
                Return  Me.myBuildNumber
            End Get
           Set(ByVal value As System.String)
                Me.myBuildNumber = value
            End Set
        End Property

        Private myBuildType As System.String
        Public Property BuildType() As System.String
            Get
                Return  Me.myBuildType
            End Get
           Set(ByVal value As System.String)
                Me.myBuildType = value
            End Set
        End Property

        Private myCodeSet As System.String
        Public Property CodeSet() As System.String
            Get
                Return  Me.myCodeSet
            End Get
           Set(ByVal value As System.String)
                Me.myCodeSet = value
            End Set
        End Property

        Private myCountryCode As System.String
        Public Property CountryCode() As System.String
            Get
                Return  Me.myCountryCode
            End Get
           Set(ByVal value As System.String)
                Me.myCountryCode = value
            End Set
        End Property

        Private myCSDVersion As System.String
        Public Property CSDVersion() As System.String
            Get
                Return  Me.myCSDVersion
            End Get
           Set(ByVal value As System.String)
                Me.myCSDVersion = value
            End Set
        End Property

        ''' <summary>
        ''' A Boolean has no unknown state, so on an unpopulated instance each
        ''' DataExecutionPrevention flag reads False and cannot be told apart from a reported False.
        ''' </summary>
        Private myDataExecutionPrevention_32BitApplications As System.Boolean
        Public Property DataExecutionPrevention_32BitApplications() As System.Boolean
            Get
                Return  Me.myDataExecutionPrevention_32BitApplications
            End Get
           Set(ByVal value As System.Boolean)
                Me.myDataExecutionPrevention_32BitApplications = value
            End Set
        End Property

        Private myDataExecutionPrevention_Available As System.Boolean
        Public Property DataExecutionPrevention_Available() As System.Boolean
            Get
                Return  Me.myDataExecutionPrevention_Available
            End Get
           Set(ByVal value As System.Boolean)
                Me.myDataExecutionPrevention_Available = value
            End Set
        End Property

        Private myDataExecutionPrevention_Drivers As System.Boolean
        Public Property DataExecutionPrevention_Drivers() As System.Boolean
            Get
                Return  Me.myDataExecutionPrevention_Drivers
            End Get
           Set(ByVal value As System.Boolean)
                Me.myDataExecutionPrevention_Drivers = value
            End Set
        End Property

        ''' <summary>
        ''' The raw code stays a Byte so that it serializes as a number; the enum view below gives
        ''' names to 0 through 3.
        ''' </summary>
        Private myDataExecutionPrevention_SupportPolicy As System.Byte
        Public Property DataExecutionPrevention_SupportPolicy() As System.Byte
            Get
                Return  Me.myDataExecutionPrevention_SupportPolicy
            End Get
           Set(ByVal value As System.Byte)
                Me.myDataExecutionPrevention_SupportPolicy = value
            End Set
        End Property

''' <summary>
''' XmlIgnore keeps XmlSerializer from writing this derived view, so the value is serialized only
''' once through the raw property. CType does no range check: a stored 7 comes back as enum value 7,
''' which matches no member and prints as "7". A default instance reads Always_Off because that
''' member is 0.
''' </summary>
<System.Xml.Serialization.XmlIgnore()>
        Public Property DataExecutionPrevention_SupportPolicyAsEnum() As Win32_OperatingSystem.DataExecutionPrevention_SupportPolicyEnum
            Get
                Return  CType(Me.DataExecutionPrevention_SupportPolicy, Win32_OperatingSystem.DataExecutionPrevention_SupportPolicyEnum)
            End Get
           Set(ByVal value As Win32_OperatingSystem.DataExecutionPrevention_SupportPolicyEnum)
                ' The enum's underlying type is Byte, so this conversion cannot overflow and any
                ' enum value, named or not, round-trips to the raw property unchanged.
                Me.DataExecutionPrevention_SupportPolicy =  CType(value, Byte)
            End Set
        End Property

    ''' <summary>
    ''' Inside this class an unqualified Debug resolves to this property, so code added here that
    ''' means System.Diagnostics.Debug must use the full name.
    ''' </summary>
    Private myDebug As System.Boolean
        Public Property Debug() As System.Boolean
            Get
                Return  Me.myDebug
            End Get
           Set(ByVal value As System.Boolean)
                Me.myDebug = value
            End Set
        End Property

        Private myEncryptionLevel As System.UInt32
        Public Property EncryptionLevel() As System.UInt32
            Get
                Return  Me.myEncryptionLevel
            End Get
           Set(ByVal value As System.UInt32)
                Me.myEncryptionLevel = value
            End Set
        End Property

        ''' <summary>
        ''' Raw Byte code; only 0 to 2 have names in ForegroundApplicationBoostEnum.
        ''' </summary>
        Private myForegroundApplicationBoost As System.Byte
        Public Property ForegroundApplicationBoost() As System.Byte
            Get
                Return  Me.myForegroundApplicationBoost
            End Get
           Set(ByVal value As System.Byte)
                Me.myForegroundApplicationBoost = value
            End Set
        End Property

''' <summary>
''' A default instance reads None because that member is 0; a stored 5 converts to an unnamed value
''' without error.
''' </summary>
<System.Xml.Serialization.XmlIgnore()>
        Public Property ForegroundApplicationBoostAsEnum() As Win32_OperatingSystem.ForegroundApplicationBoostEnum
            Get
                Return  CType(Me.ForegroundApplicationBoost, Win32_OperatingSystem.ForegroundApplicationBoostEnum)
            End Get
           Set(ByVal value As Win32_OperatingSystem.ForegroundApplicationBoostEnum)
                Me.ForegroundApplicationBoost =  CType(value, Byte)
            End Set
        End Property

        ''' <summary>
        ''' Raw UInt32 code whose enum view names only 0 and 1.
        ''' </summary>
        Private myLargeSystemCache As System.UInt32
        Public Property LargeSystemCache() As System.UInt32
            Get
                Return  Me.myLargeSystemCache
            End Get
           Set(ByVal value As System.UInt32)
                Me.myLargeSystemCache = value
            End Set
        End Property

''' <summary>
''' The enum's underlying type is UInt32, the same width as the raw value, so both conversions keep
''' every bit. The default 0 reads as Optimize_memory_for_applications, so an unpopulated object
''' looks the same as one that reported 0.
''' </summary>
<System.Xml.Serialization.XmlIgnore()>
        Public Property LargeSystemCacheAsEnum() As Win32_OperatingSystem.LargeSystemCacheEnum
            Get
                Return  CType(Me.LargeSystemCache, Win32_OperatingSystem.LargeSystemCacheEnum)
            End Get
           Set(ByVal value As Win32_OperatingSystem.LargeSystemCacheEnum)
                Me.LargeSystemCache =  CType(value, UInt32)
            End Set
        End Property

        Private myLocale As System.String
        Public Property Locale() As System.String
            Get
                Return  Me.myLocale
            End Get
           Set(ByVal value As System.String)
                Me.myLocale = value
            End Set
        End Property

        Private myManufacturer As System.String
        Public Property Manufacturer() As System.String
            Get
                Return  Me.myManufacturer
            End Get
           Set(ByVal value As System.String)
                Me.myManufacturer = value
            End Set
        End Property

        ''' <summary>
        ''' The getter and setter pass the array reference itself and make no copy. Changing an
        ''' element of the returned array therefore changes this object, and a caller that keeps the
        ''' array it assigned can change this object later. The value may be Nothing.
        ''' </summary>
        Private myMUILanguages() As System.String
        Public Property MUILanguages() As System.String()
            Get
                Return  Me.myMUILanguages
            End Get
           Set(ByVal value As System.String())
                Me.myMUILanguages = value
            End Set
        End Property

        ''' <summary>
        ''' Raw UInt32 code; the enum view names 0 through 25.
        ''' </summary>
        Private myOperatingSystemSKU As System.UInt32
        Public Property OperatingSystemSKU() As System.UInt32
            Get
                Return  Me.myOperatingSystemSKU
            End Get
           Set(ByVal value As System.UInt32)
                Me.myOperatingSystemSKU = value
            End Set
        End Property

<System.Xml.Serialization.XmlIgnore()>
        Public Property OperatingSystemSKUAsEnum() As Win32_OperatingSystem.OperatingSystemSKUEnum
            Get
                ' Any number above 25 still converts, producing an unnamed enum value, so a Select
                ' Case over this view needs a Case Else. A default instance reads Undefined.
                Return  CType(Me.OperatingSystemSKU, Win32_OperatingSystem.OperatingSystemSKUEnum)
            End Get
           Set(ByVal value As Win32_OperatingSystem.OperatingSystemSKUEnum)
                Me.OperatingSystemSKU =  CType(value, UInt32)
            End Set
        End Property

        Private myOrganization As System.String
        Public Property Organization() As System.String
            Get
                Return  Me.myOrganization
            End Get
           Set(ByVal value As System.String)
                Me.myOrganization = value
            End Set
        End Property

        Private myOSArchitecture As System.String
        Public Property OSArchitecture() As System.String
            Get
                Return  Me.myOSArchitecture
            End Get
           Set(ByVal value As System.String)
                Me.myOSArchitecture = value
            End Set
        End Property

        ''' <summary>
        ''' Raw numeric language code; the enum below gives names to the numbers it lists.
        ''' </summary>
        Private myOSLanguage As System.UInt32
        Public Property OSLanguage() As System.UInt32
            Get
                Return  Me.myOSLanguage
            End Get
           Set(ByVal value As System.UInt32)
                Me.myOSLanguage = value
            End Set
        End Property

<System.Xml.Serialization.XmlIgnore()>
        Public Property OSLanguageAsEnum() As Win32_OperatingSystem.OSLanguageEnum
            Get
                ' For example, a raw 1033 reads as English_United_States and 2057 as
                ' English_United_Kingdom. A number missing from OSLanguageEnum, such as 1064,
                ' converts without error but has no name. Because no member is 0, a default
                ' instance has no name either.
                Return  CType(Me.OSLanguage, Win32_OperatingSystem.OSLanguageEnum)
            End Get
           Set(ByVal value As Win32_OperatingSystem.OSLanguageEnum)
                Me.OSLanguage =  CType(value, UInt32)
            End Set
        End Property

        ''' <summary>
        ''' Raw UInt32 that can hold several bits at once, since each member of OSProductSuiteEnum
        ''' is a single power of two.
        ''' </summary>
        Private myOSProductSuite As System.UInt32
        Public Property OSProductSuite() As System.UInt32
            Get
                Return  Me.myOSProductSuite
            End Get
           Set(ByVal value As System.UInt32)
                Me.myOSProductSuite = value
            End Set
        End Property

<System.Xml.Serialization.XmlIgnore()>
        Public Property OSProductSuiteAsEnum() As Win32_OperatingSystem.OSProductSuiteEnum
            Get
                ' OSProductSuiteEnum has no Flags attribute, so a combined value such as 3 (1 + 2)
                ' converts without error but ToString prints "3" rather than member names. Test
                ' single bits with And, for example (OSProductSuiteAsEnum And
                ' OSProductSuiteEnum._16) <> 0.
                Return  CType(Me.OSProductSuite, Win32_OperatingSystem.OSProductSuiteEnum)
            End Get
           Set(ByVal value As Win32_OperatingSystem.OSProductSuiteEnum)
                Me.OSProductSuite =  CType(value, UInt32)
            End Set
        End Property

        Private myPAEEnabled As System.Boolean
        Public Property PAEEnabled() As System.Boolean
            Get
                Return  Me.myPAEEnabled
            End Get
           Set(ByVal value As System.Boolean)
                Me.myPAEEnabled = value
            End Set
        End Property

        Private myPlusProductID As System.String
        Public Property PlusProductID() As System.String
            Get
                Return  Me.myPlusProductID
            End Get
           Set(ByVal value As System.String)
                Me.myPlusProductID = value
            End Set
        End Property

        Private myPlusVersionNumber As System.String
        Public Property PlusVersionNumber() As System.String
            Get
                Return  Me.myPlusVersionNumber
            End Get
           Set(ByVal value As System.String)
                Me.myPlusVersionNumber = value
            End Set
        End Property

        Private myPortableOperatingSystem As System.Boolean
        Public Property PortableOperatingSystem() As System.Boolean
            Get
                Return  Me.myPortableOperatingSystem
            End Get
           Set(ByVal value As System.Boolean)
                Me.myPortableOperatingSystem = value
            End Set
        End Property

        Private myPrimary As System.Boolean
        Public Property Primary() As System.Boolean
            Get
                Return  Me.myPrimary
            End Get
           Set(ByVal value As System.Boolean)
                Me.myPrimary = value
            End Set
        End Property

        ''' <summary>
        ''' Raw UInt32 code whose enum view names 1 to 3.
        ''' </summary>
        Private myProductType As System.UInt32
        Public Property ProductType() As System.UInt32
            Get
                Return  Me.myProductType
            End Get
           Set(ByVal value As System.UInt32)
                Me.myProductType = value
            End Set
        End Property

<System.Xml.Serialization.XmlIgnore()>
        Public Property ProductTypeAsEnum() As Win32_OperatingSystem.ProductTypeEnum
            Get
                ' ProductTypeEnum has no member for 0, so a never-populated instance yields an
                ' unnamed value here rather than any of the three names.
                Return  CType(Me.ProductType, Win32_OperatingSystem.ProductTypeEnum)
            End Get
           Set(ByVal value As Win32_OperatingSystem.ProductTypeEnum)
                Me.ProductType =  CType(value, UInt32)
            End Set
        End Property

        Private myRegisteredUser As System.String
        Public Property RegisteredUser() As System.String
            Get
                Return  Me.myRegisteredUser
            End Get
           Set(ByVal value As System.String)
                Me.myRegisteredUser = value
            End Set
        End Property

        Private mySerialNumber As System.String
        Public Property SerialNumber() As System.String
            Get
                Return  Me.mySerialNumber
            End Get
           Set(ByVal value As System.String)
                Me.mySerialNumber = value
            End Set
        End Property

        ''' <summary>
        ''' The major and minor service pack numbers are separate UInt16 fields; nothing combines
        ''' them or keeps them consistent with CSDVersion.
        ''' </summary>
        Private myServicePackMajorVersion As System.UInt16
        Public Property ServicePackMajorVersion() As System.UInt16
            Get
                Return  Me.myServicePackMajorVersion
            End Get
           Set(ByVal value As System.UInt16)
                Me.myServicePackMajorVersion = value
            End Set
        End Property

        Private myServicePackMinorVersion As System.UInt16
        Public Property ServicePackMinorVersion() As System.UInt16
            Get
                Return  Me.myServicePackMinorVersion
            End Get
           Set(ByVal value As System.UInt16)
                Me.myServicePackMinorVersion = value
            End Set
        End Property

        ''' <summary>
        ''' Raw UInt32 bit mask, in the same form as OSProductSuite.
        ''' </summary>
        Private mySuiteMask As System.UInt32
        Public Property SuiteMask() As System.UInt32
            Get
                Return  Me.mySuiteMask
            End Get
           Set(ByVal value As System.UInt32)
                Me.mySuiteMask = value
            End Set
        End Property

<System.Xml.Serialization.XmlIgnore()>
        Public Property SuiteMaskAsEnum() As Win32_OperatingSystem.SuiteMaskEnum
            Get
                ' Because SuiteMaskEnum has no Flags attribute, a mask such as 272 (Terminal 16
                ' plus Single_User 256) converts without error but prints as "272". Check
                ' individual bits with And rather than with equality.
                Return  CType(Me.SuiteMask, Win32_OperatingSystem.SuiteMaskEnum)
            End Get
           Set(ByVal value As Win32_OperatingSystem.SuiteMaskEnum)
                Me.SuiteMask =  CType(value, UInt32)
            End Set
        End Property

        ''' <summary>
        ''' The device, directory and drive values below are stored as plain strings exactly as
        ''' assigned; the class checks none of them as a path.
        ''' </summary>
        Private mySystemDevice As System.String
        Public Property SystemDevice() As System.String
            Get
                Return  Me.mySystemDevice
            End Get
           Set(ByVal value As System.String)
                Me.mySystemDevice = value
            End Set
        End Property

        Private mySystemDirectory As System.String
        Public Property SystemDirectory() As System.String
            Get
                Return  Me.mySystemDirectory
            End Get
           Set(ByVal value As System.String)
                Me.mySystemDirectory = value
            End Set
        End Property

        Private mySystemDrive As System.String
        Public Property SystemDrive() As System.String
            Get
                Return  Me.mySystemDrive
            End Get
           Set(ByVal value As System.String)
                Me.mySystemDrive = value
            End Set
        End Property

        Private myWindowsDirectory As System.String
        Public Property WindowsDirectory() As System.String
            Get
                Return  Me.myWindowsDirectory
            End Get
           Set(ByVal value As System.String)
                Me.myWindowsDirectory = value
            End Set
        End Property

   ''' <summary>
   ''' The underlying type is Byte, matching the raw property, so the casts in the view cannot
   ''' overflow.
   ''' </summary>
   Public Enum DataExecutionPrevention_SupportPolicyEnum As Byte
            Always_Off = 0
            Always_On = 1
            Opt_In = 2
            Opt_Out = 3
        End Enum


   ''' <summary>
   ''' The underlying type is Byte, like the raw ForegroundApplicationBoost.
   ''' </summary>
   Public Enum ForegroundApplicationBoostEnum As Byte
            None = 0
            Minimum = 1
            Default_Maximum = 2
        End Enum


   ''' <summary>
   ''' The underlying type is UInt32, matching LargeSystemCache.
   ''' </summary>
   Public Enum LargeSystemCacheEnum As UInt32
            Optimize_memory_for_applications = 0
            Optimize_memory_for_system_performance = 1
        End Enum


   ''' <summary>
   ''' Each member's number is the raw OSLanguage code it names, and the list has gaps, for example
   ''' between 1063 and 1065. There is no member for 0.
   ''' </summary>
   Public Enum OSLanguageEnum As UInt32
            Arabic = 1
            Chinese_Simplified_China = 4
            English = 9
            Arabic_Saudi_Arabia = 1025
            Bulgarian = 1026
            Catalan = 1027
            Chinese_Traditional_Taiwan = 1028
            Czech = 1029
            Danish = 1030
            German_Germany = 1031
            Greek = 1032
            English_United_States = 1033
            Spanish_Traditional_Sort = 1034
            Finnish = 1035
            French_France = 1036
            Hebrew = 1037
            Hungarian = 1038
            Icelandic = 1039
            Italian_Italy = 1040
            Japanese = 1041
            Korean = 1042
            Dutch_Netherlands = 1043
            Norwegian_Bokmal = 1044
            Polish = 1045
            Portuguese_Brazil = 1046
            Rhaeto_Romanic = 1047
            Romanian = 1048
            Russian = 1049
            Croatian = 1050
            Slovak = 1051
            Albanian = 1052
            Swedish = 1053
            Thai = 1054
            Turkish = 1055
            Urdu = 1056
            Indonesian = 1057
            Ukrainian = 1058
            Belarusian = 1059
            Slovenian = 1060
            Estonian = 1061
            Latvian = 1062
            Lithuanian = 1063
            Persian = 1065
            Vietnamese = 1066
            Basque_Basque_Basque = 1069
            Serbian = 1070
            Macedonian_FYROM = 1071
            Sutu = 1072
            Tsonga = 1073
            Tswana = 1074
            Xhosa = 1076
            Zulu = 1077
            Afrikaans = 1078
            Faeroese = 1080
            Hindi = 1081
            Maltese = 1082
            Scottish_Gaelic_United_Kingdom = 1084
            Yiddish = 1085
            Malay_Malaysia = 1086
            Arabic_Iraq = 2049
            Chinese_Simplified_PRC = 2052
            German_Switzerland = 2055
            English_United_Kingdom = 2057
            Spanish_Mexico = 2058
            French_Belgium = 2060
            Italian_Switzerland = 2064
            Dutch_Belgium = 2067
            Norwegian_Nynorsk = 2068
            Portuguese_Portugal = 2070
            Romanian_Moldova = 2072
            Russian_Moldova = 2073
            Serbian_Latin = 2074
            Swedish_Finland = 2077
            Arabic_Egypt = 3073
            Chinese_Traditional_Hong_Kong_SAR = 3076
            German_Austria = 3079
            English_Australia = 3081
            Spanish_International_Sort = 3082
            French_Canada = 3084
            Serbian_Cyrillic = 3098
            Arabic_Libya = 4097
            Chinese_Simplified_Singapore = 4100
            German_Luxembourg = 4103
            English_Canada = 4105
            Spanish_Guatemala = 4106
            French_Switzerland = 4108
            Arabic_Algeria = 5121
            German_Liechtenstein = 5127
            English_New_Zealand = 5129
            Spanish_Costa_Rica = 5130
            French_Luxembourg = 5132
            Arabic_Morocco = 6145
            English_Ireland = 6153
            Spanish_Panama = 6154
            Arabic_Tunisia = 7169
            English_South_Africa = 7177
            Spanish_Dominican_Republic = 7178
            Arabic_Oman = 8193
            English_Jamaica = 8201
            Spanish_Venezuela = 8202
            Arabic_Yemen = 9217
            Spanish_Colombia = 9226
            Arabic_Syria = 10241
            English_Belize = 10249
            Spanish_Peru = 10250
            Arabic_Jordan = 11265
            English_Trinidad = 11273
            Spanish_Argentina = 11274
            Arabic_Lebanon = 12289
            Spanish_Ecuador = 12298
            Arabic_Kuwait = 13313
            Spanish_Chile = 13322
            Arabic_UAE = 14337
            Spanish_Uruguay = 14346
            Arabic_Bahrain = 15361
            Spanish_Paraguay = 15370
            Arabic_Qatar = 16385
            Spanish_Bolivia = 16394
            Spanish_El_Salvador = 17418
            Spanish_Honduras = 18442
            Spanish_Nicaragua = 19466
            Spanish_Puerto_Rico = 20490
        End Enum


   ''' <summary>
   ''' The names are the bit values prefixed with an underscore, because Visual Basic identifiers
   ''' cannot begin with a digit. There are no members for 2048 or 4096.
   ''' </summary>
   Public Enum OSProductSuiteEnum As UInt32
            _1 = 1
            _2 = 2
            _4 = 4
            _8 = 8
            _16 = 16
            _32 = 32
            _64 = 64
            _128 = 128
            _256 = 256
            _512 = 512
            _1024 = 1024
            _8192 = 8192
            _16384 = 16384
        End Enum


   ''' <summary>
   ''' Named values run consecutively from 0 to 25; any other reported number has no member.
   ''' </summary>
   Public Enum OperatingSystemSKUEnum As UInt32
            Undefined = 0
            Ultimate_Edition = 1
            Home_Basic_Edition = 2
            Home_Premium_Edition = 3
            Enterprise_Edition = 4
            Home_Basic_N_Edition = 5
            Business_Edition = 6
            Standard_Server_Edition = 7
            Datacenter_Server_Edition = 8
            Small_Business_Server_Edition = 9
            Enterprise_Server_Edition = 10
            Starter_Edition = 11
            Datacenter_Server_Core_Edition = 12
            Standard_Server_Core_Edition = 13
            Enterprise_Server_Core_Edition = 14
            Enterprise_Server_Edition_for_Itanium_Based_Systems = 15
            Business_N_Edition = 16
            Web_Server_Edition = 17
            Cluster_Server_Edition = 18
            Home_Server_Edition = 19
            Storage_Express_Server_Edition = 20
            Storage_Standard_Server_Edition = 21
            Storage_Workgroup_Server_Edition = 22
            Storage_Enterprise_Server_Edition = 23
            Server_For_Small_Business_Edition = 24
            Small_Business_Server_Premium_Edition = 25
        End Enum


   ''' <summary>
   ''' There is no member for 0, which is the default of the raw field.
   ''' </summary>
   Public Enum ProductTypeEnum As UInt32
            Work_Station = 1
            Domain_Controller = 2
            Server = 3
        End Enum


   ''' <summary>
   ''' Each of the eleven members is one bit, from 1 to 1024, so any combination of them is valid as
   ''' a raw mask but is unnamed as a single enum value.
   ''' </summary>
   Public Enum SuiteMaskEnum As UInt32
            Small_Business = 1
            Enterprise = 2
            BackOffice = 4
            Communications = 8
            Terminal = 16
            Small_Business_Restricted = 32
            Embedded_NT = 64
            Data_Center = 128
            Single_User = 256
            Personal = 512
            Blade = 1024
        End Enum

    #End Region
End Class
