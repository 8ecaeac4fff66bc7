Imports solvotec.Win32_ManagementObjectHelper
''' <summary>
''' Represents a data source resource on a Windows system.
''' </summary>
<CLSCompliant(False)> _
Public Class Win32_LogicalDisk
Inherits CIM_LogicalDisk

''' <summary>
''' Set only by the constructor that takes a ManagementObject. Chkdsk, ExcludeFromAutochk and
''' ScheduleAutoChk all call through it. On an instance built with the parameterless constructor, or
''' by XML deserialization, it is Nothing and those calls throw NullReferenceException.
''' </summary>
Private MgmtObj As System.Management.ManagementObject

''' <summary>
''' Initializes a new Win32_LogicalDisk object.
''' </summary>
Public Sub New()
' Leaves MgmtObj as Nothing, so such an instance can hold data but cannot run the disk methods.
MyBase.New()
End Sub

''' <summary>
''' Initializes a new Win32_LogicalDisk object based on an existing ManagementObject
''' </summary>
''' <param name="ManagementObject">A ManagementObject with an underlying object of type Win32_LogicalDisk.</param>
Public Sub New(ByVal ManagementObject As System.Management.ManagementObject)
MyBase.New()
' The helper fills the inherited and local properties from the Win32_LogicalDisk object.
Win32_ManagementObjectHelper.CreateWin32Instance(Me, ManagementObject, Win32ClassEnum.Win32_LogicalDisk)
' The reference is kept so the disk methods run against this same WMI instance.
Me.MgmtObj = ManagementObject
End Sub

''' <summary>
''' Checks the file system and file system metadata of a specified logical disk for errors. It supports both the NTFS and FAT formats. You can schedule this method to run at the next system restart if the drive is being used at the time that the method is executed.
''' This method must be called to check the file system for errors and bad sectors on the local disk drive. Chkdsk checks the file system and file system metadata for errors, displaying any that are found. On NTFS volumes, it also verifies free space and security descriptors. On all file systems, it checks for bad sectors. This command then attempts to locate the bad sectors (on NTFS volumes only) and recover readable information.
''' </summary>
''' <param name="FixErrors">Writes the free-space/allocation-unit bitmap to disk if any free allocation units are not marked free or if lost allocation units are detected on the Windows XP volume. NT does not do the bitmap processing, but repairs volume error conditions that are detectable without such processing.</param>
''' <param name="VigorousIndexCheck">Performs a vigorous check of index entries. This parameter calls an aggressive matching algorithm that identifies duplicate entries in a large directory and removes them. Unless told to skip file cycle checks, this parameter checks the file's cycle beforehand.  If set to "True," Chkdsk deletes corrupted indexes.  If set to "False," Chkdsk checks for problems that can be corrected without deleting indexes. There is always a check on the cycle and delete of corrupted indexes on NT.</param>
''' <param name="SkipFolderCycle">Skips reorganization checking during path traversal. The reorganization cycle should be checked because it ensures that Win32 subsystem reparse and symbolic link data is consistent in the file system. If such data is invalid, Win32 subsystem functions on the files may not work properly. There is always this file cycle check on NT.</param>
''' <param name="ForceDismount">Forces the volume to dismount before loading Chkdsk, if necessary. All open handles to the volume become invalid.</param>
''' <param name="RecoverBadSectors">Locates bad sectors and recovers readable information. Implies FixErrors.</param>
''' <param name="OKToRunAtBootUp">Enables automatic fixing of detected errors during system startup (only available for NTFS). When you run a CHKDSK checking and fixing command on a drive currently in use, Windows will prompt if you want to run the next CHKDSK check, triggered by the next system reboot. If yes is indicated, the system reboots and runs CHKDSK. The results are automatically logged into the Event Log for future administrative review.</param>
Public Function Chkdsk(ByVal FixErrors As Boolean, ByVal VigorousIndexCheck As Boolean, ByVal SkipFolderCycle As Boolean, ByVal ForceDismount As Boolean, ByVal RecoverBadSectors As Boolean, ByVal OKToRunAtBootUp As Boolean) As ChkdskReturnCodeEnum
' The parameter names, the values given to CreateConditionalDictionary and the argument array
' given to InvokeMethod are written in the same order. Adding, removing or reordering a parameter
' means changing all three lists together. The WMI return value is cast straight to
' ChkdskReturnCodeEnum, so a code other than 0 to 3 comes back as an unnamed value.
Return CType(Me.MgmtObj.InvokeMethod(Win32MethodNameHelper.GetAdjustedMethodName(Win32MethodEnum.Win32_LogicalDisk__Chkdsk, CreateConditionalDictionary(New Object() {Win32MethodParameterEnum.FixErrors.ToString(), Win32MethodParameterEnum.VigorousIndexCheck.ToString(), Win32MethodParameterEnum.SkipFolderCycle.ToString(), Win32MethodParameterEnum.ForceDismount.ToString(), Win32MethodParameterEnum.RecoverBadSectors.ToString(), Win32MethodParameterEnum.OKToRunAtBootUp.ToString()}, New Object() {FixErrors, VigorousIndexCheck, SkipFolderCycle, ForceDismount, RecoverBadSectors, OKToRunAtBootUp})), New Object() {FixErrors, VigorousIndexCheck, SkipFolderCycle, ForceDismount, RecoverBadSectors, OKToRunAtBootUp}), ChkdskReturnCodeEnum)
End Function

''' <summary>
''' Removes a specified logical disk from the list of volumes that are checked every time the computer starts. This method must be used to remove a logical disk from the automatic CHKDSK list before using the ScheduleAutoChk method in this class to add the logical disk to the list.
''' This method does not need explicitly checked by the caller, as it returns immediately.</summary>
''' <param name="LogicalDisk">Array of logical disks to be taken off the CHECKDSK schedule during next the reboot.</param>
Public Function ExcludeFromAutochk(ByVal LogicalDisk As String()) As ExcludeFromAutochkReturnCodeEnum
' New Object() {LogicalDisk} wraps the whole String array as one argument, matching the single
' LogicalDisk parameter, rather than spreading it into one argument per drive. The return code is
' cast without checking, so values above 4 read as unnamed.
Return CType(Me.MgmtObj.InvokeMethod(Win32MethodNameHelper.GetAdjustedMethodName(Win32MethodEnum.Win32_LogicalDisk__ExcludeFromAutochk, CreateConditionalDictionary(New Object() {Win32MethodParameterEnum.LogicalDisk.ToString()}, New Object() {LogicalDisk})), New Object() {LogicalDisk}), ExcludeFromAutochkReturnCodeEnum)
End Function

''' <summary>
''' Add a logical disk to the list of disks that are checked automatically each time the computer starts. This method should be used to add a logical disk to the automatic autochk list after using the ExcludeFromAutoChk method in this class.
''' The file system should be checked automatically each time the computer starts. The Win32_LogicalDisk class, a file system element of the Common Information Model (CIM), represents a data source resource on a Windows system. This method is used to keep the integrity of the file system. Any drive that is added to this list is checked for errors before starting the computer.
''' This method does not need explicitly checked by the caller, as it returns immediately.
''' </summary>
''' <param name="LogicalDisk">Array of logical disks to be automatically checked during the reboot.</param>
Public Function ScheduleAutoChk(ByVal LogicalDisk As String()) As ScheduleAutoChkReturnCodeEnum
' Same call shape as ExcludeFromAutochk: the drive array goes in as one argument, and the return
' code is cast without range checking.
Return CType(Me.MgmtObj.InvokeMethod(Win32MethodNameHelper.GetAdjustedMethodName(Win32MethodEnum.Win32_LogicalDisk__ScheduleAutoChk, CreateConditionalDictionary(New Object() {Win32MethodParameterEnum.LogicalDisk.ToString()}, New Object() {LogicalDisk})), New Object() {LogicalDisk}), ScheduleAutoChkReturnCodeEnum)
End Function

''' <summary>
''' Specifies whether a file system is compressed. This will be true if the file system is compressed and false if the file system is not compressed.
''' </summary>
Public Property Compressed() As Boolean

''' <summary>
''' Type of drive.
''' </summary>
Public Property DriveType() As UInt32
''' <summary>
''' Kept out of XML serialization; DriveType carries the value.
''' </summary>
<Xml.Serialization.XmlIgnore()> _
Public Property DriveTypeAsEnum() As DriveTypeEnum
Get
' Unchecked cast, so a DriveType above 6 reads back as an unnamed value.
Return CType(Me.DriveType, DriveTypeEnum)
End Get
Set(ByVal value As DriveTypeEnum)
Me.DriveType = CType(value, UInt32)
End Set
End Property

''' <summary>
''' Name of the file system on the logical disk (if the disk is formatted).
''' </summary>
Public Property FileSystem() As String

''' <summary>
''' Maximum length of a filename component supported by the specified file system.
''' </summary>
Public Property MaximumComponentLength() As UInt32

''' <summary>
''' Type of media used or accessed by this logical disk.
'''  </summary>
Public Property MediaType() As UInt32
''' <summary>
''' Kept out of XML serialization; MediaType carries the value.
''' </summary>
<Xml.Serialization.XmlIgnore()> _
Public Property MediaTypeAsEnum() As MediaTypeEnum
Get
Return CType(Me.MediaType, MediaTypeEnum)
End Get
Set(ByVal value As MediaTypeEnum)
Me.MediaType = CType(value, UInt32)
End Set
End Property

''' <summary>
''' The name of this drive's system resources provider when the drive is a network resource. If this Logical Disk is not a network drive, then this property is NULL.
''' Windows 2000:  This property is not supported under Windows 2000.
''' </summary>
Public Property ProviderName() As String

''' <summary>
''' State of whether disk quotas are disabled. This will be true if disk quotas are disabled and false if disk quotas are enabled.
''' </summary>
Public Property QuotasDisabled() As Boolean

''' <summary>
''' Current state of the disk quota. This will be true if the disk quota is incomplete and false if the disk quota is complete.
'''<para>If an application calls a Win32_LogicalDisk method while disk quotas are being changed, Win32_LogicalDisk returns incorrect values.</para>
''' </summary>
Public Property QuotasIncomplete() As Boolean

''' <summary>
''' Current state of the disk quota being rebuilt. This will be true if the disk quota is being rebuilt and false if the disk quota is not being rebuilt.
'''<para>If an application calls a Win32_LogicalDisk method while a disk quota is being rebuilt, Win32_LogicalDisk returns incorrect values.</para>
''' </summary>
Public Property QuotasRebuilding() As Boolean

''' <summary>
''' Indicates whether the file system on the logical disk can support disk quotas. This will be true if the file system can support disk quotas and false if it cannot. You can enable quotas on the Disk Quota property sheet if the file system that is installed on the target disk supports them. When quotas are enabled on such drives, most controls on the Disk Quota property sheet are enabled. This property is True if quotas can be set for the target drive (for example, if the file system is NTFS). You cannot enable quotas if the target drive is in a configuration that does not support quotas; therefore, the Disk Quota property sheet is disabled. You can set quotas from the Security tab of the Properties dialog box (on the shortcut menu) in Windows Explorer. If the disk does not support Disk Quotas, the Quota tab is not even visible. You must be a member of the Administrators group to set quotas.
''' </summary>
Public Property SupportsDiskQuotas() As Boolean

''' <summary>
''' Indicates whether the file system supports file-based compression. This will be true if the file system supports file-based compression and false if it does not.
''' To get the properties of a compressed file, the file-based compression property is used.
''' The drive NTFS must be formatted with—for example, NTFS—therefore, when the file is copied to a floppy disk formatted in the FAT file system, the file is automatically uncompressed, and the file-based compression property is turned off.
''' </summary>
Public Property SupportsFileBasedCompression() As Boolean

''' <summary>
''' Indicates whether the file system is dirty (True) or not. A dirty file system is an indication that the file system has open files.
''' </summary>
Public Property VolumeDirty() As Boolean

''' <summary>
''' Label assigned to the disk volume, if any.
''' NOTE: Any trailing spaces to the left of the last non-space character are stripped off during normalization
''' </summary>
Public Property VolumeName() As String

''' <summary>
''' Hexadecimal representation of the logical disk's volume serial number.
''' </summary>
Public Property VolumeSerialNumber() As String

#Region ".Net Framework Enum Types"
''' <summary>
''' Possible return values from the Chkdsk method.
''' </summary>
Public Enum ChkdskReturnCodeEnum As Integer
''' <summary>
''' Numbers are the raw return codes of the WMI Chkdsk method. A result of 1 means the check was
''' scheduled for the next restart, so callers should not treat it as a completed check.
''' </summary>
ChkdskCompleted = 0
LockedAndScheduledOnReboot = 1
UnknownFileSystem = 2
UnknownError = 3
End Enum
''' <summary>
''' Possible values for the DriveType property.
''' </summary>
Public Enum DriveTypeEnum As UInt32
''' <summary>
''' Member numbers are the raw DriveType codes; for example, a value of 3 reads as LocalDisk.
''' </summary>
Unknown = 0
NoRootDirectory = 1
RemovableDisk = 2
LocalDisk = 3
NetworkDrive = 4
CompactDisc = 5
RAMDisk = 6
End Enum
''' <summary>
''' Possible return values from the ExcludeFromAutochk method.
''' </summary>
Public Enum ExcludeFromAutochkReturnCodeEnum As Integer
''' <summary>
''' Shares its numbering with ScheduleAutoChkReturnCodeEnum but is a separate type, so results of
''' the two methods need a cast to be compared.
''' </summary>
Success = 0
RemoteDrive = 1
RemovableDrive = 2
DriveNotRootDirectory = 3
UnknownDrive = 4
End Enum
''' <summary>
''' Possible values for the MediaType property.
''' </summary>
Public Enum MediaTypeEnum As UInt32
''' <summary>
''' Member numbers are the raw MediaType codes, 0 to 22; renumbering would misread stored values.
''' </summary>
Unknown = 0
F5_1Pt2_512 = 1
F3_1Pt44_512 = 2
F3_2Pt88_512 = 3
F3_20Pt8_512 = 4
F3_720_512 = 5
F5_360_512 = 6
F5_320_512 = 7
F5_320_1024 = 8
F5_180_512 = 9
F5_160_512 = 10
RemovableMedia = 11
FixedHarddisk = 12
F3_120M_512 = 13
F3_640_512 = 14
F5_640_512 = 15
F5_720_512 = 16
F3_1Pt2_512 = 17
F3_1Pt23_1024 = 18
F5_1Pt23_1024 = 19
F3_128Mb_512 = 20
F3_230Mb_512 = 21
F8_256_128 = 22
End Enum
''' <summary>
''' Possible return values from the ScheduleAutoChk method.
''' </summary>
Public Enum ScheduleAutoChkReturnCodeEnum As Integer
''' <summary>
''' Same codes as ExcludeFromAutochkReturnCodeEnum, except that 0 is named NoError here instead of
''' Success.
''' </summary>
NoError = 0
RemoteDrive = 1
RemovableDrive = 2
DriveNotRootDirectory = 3
UnknownDrive = 4
End Enum
#End Region
End Class
