Imports solvotec.Win32_ManagementObjectHelper
''' <summary>
''' Represents the attributes and state of a computer system's basic input output service (BIOS) that are installed on a computer. 
''' </summary>
<CLSCompliant(False)> _
Public Class Win32_BIOS
Inherits CIM_BIOSElement

''' <summary>
''' Array of BIOS characteristics supported by the system as defined by the System Management BIOS Reference Specification.
''' </summary>
Public Property BiosCharacteristics() As UInt16()
''' <summary>
''' Kept out of XML serialization; BiosCharacteristics holds the data, and this property only
''' converts it.
''' </summary>
<Xml.Serialization.XmlIgnore()> _
Public Property BiosCharacteristicsAsEnum() As BiosCharacteristicsEnum()
Get
' Builds a new array on every read, so changing an element of the result does not change
' BiosCharacteristics. Throws ArgumentNullException while BiosCharacteristics is Nothing, for
' example on an instance made with the parameterless constructor and never filled.
Return Me.BiosCharacteristics.Select(Function(b) CType(b, BiosCharacteristicsEnum)).ToArray()
End Get
Set(ByVal value As BiosCharacteristicsEnum())
' Replaces the stored array with a converted copy, so later changes to the array passed in are not
' seen. Passing Nothing throws ArgumentNullException.
Me.BiosCharacteristics = value.Select(Function(b) CType(b, UInt16)).ToArray()
End Set
End Property

''' <summary>
''' Array of the complete system BIOS information.
''' </summary>
Public Property BIOSVersion() As String()

''' <summary>
''' Name of the current BIOS language.
''' </summary>
Public Property CurrentLanguage() As String

''' <summary>
''' Number of languages available for installation on this system. Languages may determine properties such as how date information is displayed.
''' </summary>
Public Property InstallableLanguages() As UInt16

''' <summary>
''' Array of names of available BIOS-installable languages.
''' </summary>
Public Property ListOfLanguages() As String()

''' <summary>
''' String representation of the release date of the Windows BIOS in the Coordinated Universal Time (UTC) format for dates and times as defined in the Common Information Model (CIM) specification.
''' </summary>
Public Property ReleaseDate() As String

''' <summary>
''' Version of the BIOS as identified by the manufacturer.
''' </summary>
Public Property SMBIOSBIOSVersion() As String

''' <summary>
''' Major release of the System Management BIOS (SMBIOS) specification supported by this BIOS.
''' </summary>
Public Property SMBIOSMajorVersion() As UInt16

''' <summary>
''' Minor release of the SMBIOS specification supported by this BIOS.
''' </summary>
Public Property SMBIOSMinorVersion() As UInt16

''' <summary>
''' Specifies whether the system manufacturer has accommodated the SMBIOS standard.
''' </summary>
Public Property SMBIOSPresent() As Boolean

''' <summary>
''' Initializes a new Win32_BIOS object.
''' </summary>
Public Sub New()
' The parameterless form is what XmlSerializer uses. All properties start at their type defaults.
MyBase.New()
End Sub

''' <summary>
''' Initializes a new Win32_BIOS object based on an existing ManagementObject
''' </summary>
''' <param name="ManagementObject">A ManagementObject with an underlying object of type Win32_BIOS.</param>
Public Sub New(ByVal ManagementObject As System.Management.ManagementObject)
MyBase.New()
' The helper fills the properties from the Win32_BIOS management object. This class keeps no field
' for the ManagementObject afterwards.
Win32_ManagementObjectHelper.CreateWin32Instance(Me, ManagementObject, Win32ClassEnum.Win32_BIOS)
End Sub

#Region ".NET Framework Enum Types"
''' <summary>
''' .NET Enum type for the BiosCharacteristics CIM type.
''' </summary>
Public Enum BiosCharacteristicsEnum As UInt16
''' <summary>
''' Member numbers are the raw BiosCharacteristics codes. 0 and 1 are reserved, and 3 means
''' characteristics are not supported. Renumbering would misread stored arrays.
''' </summary>
Reserved_0 = 0
Reserved_1 = 1
Unknown = 2
BIOS_Characteristics_Not_upported = 3
ISA_Is_Supported = 4
MCA_Is_Supported = 5
EISA_Is_Supported = 6
PCI_Is_Supported = 7
PC_Card_PCMCIA_Is_Supported = 8
Plug_and_Play_Is_Supported = 9
APM_Is_Supported = 10
BIOS_is_Upgradable_Flash = 11
BIOS_shadowing_Is_Allowed = 12
VL_VESA_Is_Supported = 13
ESCD_Support_Is_Available = 14
Boot_From_CD_Is_Supported = 15
Selectable_Boot_Is_Supported = 16
BIOS_ROM_Is_Socketed = 17
Boot_From_PC_Card_PCMCIA_Is_Supported = 18
EDD_Enhanced_Disk_Drive_Specification_Is_Supported = 19
Int_13h_Japanese_Floppy_for_NEC_9800_1_2mb_3_5_1k_Bytes_Sector_360_RPM_Is_Supported = 20
Int_13h_Japanese_Floppy_for_Toshiba_1_2mb_3_5_360_RPM_Is_Supported = 21
Int_13h_5_25_360_KB_Floppy_Services_Are_Supported = 22
Int_13h_5_25_1_2MB_Floppy_Services_Are_Supported = 23
Int_13h_3_5_720_KB_Floppy_Services_Are_Supported = 24
Int_13h_3_5_2_88_MB_Floppy_Services_Are_Supported = 25
Int_5h_Print_Screen_Service_Is_Supported = 26
Int_9h_8042_Keyboard_services_Are_Supported = 27
Int_14h_Serial_Services_Are_Supported = 28
Int_17h_Printer_Services_Are_Supported = 29
Int_10h_CGA_Mono_Video_Services_Are_Supported = 30
NEC_PC_98 = 31
ACPI_Is_Supported = 32
USB_Legacy_Is_Supported = 33
AGP_Is_Supported = 34
I2O_boot_Is_Supported = 35
LS_120_boot_Is_Supported = 36
ATAPI_ZIP_Drive_boot_Is_Supported = 37
IEEE1394_boot_Is_Supported = 38
Smart_Battery_Is_Supported = 39
End Enum
#End Region
End Class
