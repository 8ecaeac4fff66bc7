#If ILLICENSE Then
Imports System.Xml.Serialization

''' <summary>
''' Represents a product. Note that queries and enumerations on this class
''' are expensive, as is access to the Caption, Description, IdentifyingNumber,
''' Name, InstallDate, InstallState, Vendor, Version, and PackageCache
''' properties. If an application uses WMI to notify it when software is
''' installed on a computer, the application should monitor the
''' __InstanceCreationEvent event and filter the event only to
''' Win32_ProductInstallOperationEvent. Also, to keep Windows Installer
''' functionality as stable as possible, do not code applications to make
''' frequent use of this class. If used in a query, be sure to include an
''' appropriate WHERE clause (for example: SELECT * FROM Win32_Product WHERE
''' Name LIKE "%ODBC%"). Not including a WHERE clause causes the query to
''' execute an entire product table scan, which in turn triggers a
''' configuration consistency check for every product installed on the
''' operating system. This can significantly reduce the system's overall
''' performance. A system reboot may be necessary before object updates are
''' reflected. Uninstalling using Win32_Product may perform an uninstall of
''' a software product other than the one intended. Win32_Product should not
''' be used to detect installation state or to check product dependencies
''' within setup scripts. Development of setup programs and checks for
''' product dependencies should be done with the MSI API. The provider
''' generates thousands of events when it builds its list of products.
''' Therefore, call WMI asynchronously when using this class or issue an
''' instance creation event filter notification query for the
''' __InstanceCreationEvent class and filter the events to Win32_Product.
''' Customers should note that the Windows Installer Provider (MSI), PS_MSI,
''' is implemented not as an ordinary WMI provider, but as an MI provider.
''' </summary>
<CLSCompliant(False)>
Public Class Win32_Product
    Inherits CIM_Product

    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor. This one leaves every property at
    ''' its default, so AssignmentType reads 0 and InstallDate2 reads DateTime.MinValue.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' WMI.GetAllManagementObjects(Of T) builds instances through Activator.CreateInstance with one
    ''' management object argument. Removing this overload or changing its parameter type breaks
    ''' that path at run time, not at compile time.
    ''' </summary>
    Public Sub New(ManagementObject As System.Management.ManagementObject)
        MyBase.New()
        Win32_ManagementObjectHelper.CreateWin32Instance(Me, ManagementObject, Win32_ManagementObjectHelper.Win32ClassEnum.Win32_Product)
    End Sub

    ''' <summary>
    ''' The default 0 equals AssignmentTypeEnum.ProductAssignedByUser. An object that was never
    ''' filled therefore reads as assigned by user.
    ''' </summary>
    Private _AssignmentType As UInt16

    Public Property AssignmentType() As UInt16
        Get
            Return _AssignmentType
        End Get
        Set(ByVal value As UInt16)
            _AssignmentType = value
        End Set
    End Property

    ''' <summary>
    ''' This is a view over AssignmentType, so only the raw UInt16 is serialized. CType does not
    ''' validate, so a stored 7 comes back as AssignmentTypeEnum 7 with no named member.
    ''' </summary>
    <XmlIgnore()>
    Public Property AssignmentTypeAsEnum() As Win32_Product.AssignmentTypeEnum
        Get
            Return CType(Me.AssignmentType, Win32_Product.AssignmentTypeEnum)
        End Get

        Set(ByVal value As Win32_Product.AssignmentTypeEnum)
            Me.AssignmentType = CType(value, UInt16)
        End Set
    End Property

    Private _HelpLink As String

    Public Property HelpLink() As String
        Get
            Return _HelpLink
        End Get
        Set(ByVal value As String)
            _HelpLink = value
        End Set
    End Property

    Private _HelpTelephone As String

    Public Property HelpTelephone() As String
        Get
            Return _HelpTelephone
        End Get
        Set(ByVal value As String)
            _HelpTelephone = value
        End Set
    End Property

    ''' <summary>
    ''' <para>
    ''' Name: InstallDate
    ''' Type: String
    ''' Date when the package was installed. The format is yymmdd. Most
    ''' applications leave this value blank. This is a required field.
    ''' </para>
    ''' <para>
    ''' Note: Obsolete. WMI no longer supports this property.
    ''' </para>
    ''' </summary>
    Private _InstallDate As String

    ''' <summary>
    ''' Date when the package was installed. The format is yymmdd. Most
    ''' applications leave this value blank. This is a required field.
    ''' </summary>
    <System.Obsolete()>
    Public Property InstallDate() As String
        Get
            Return _InstallDate
        End Get
        Set(ByVal value As String)
            _InstallDate = value
        End Set
    End Property

    Private _InstallDate2 As DateTime

    Public Property InstallDate2() As DateTime
        Get
            Return _InstallDate2
        End Get
        Set(ByVal value As DateTime)
            _InstallDate2 = value
        End Set
    End Property

    Private _InstallLocation As String

    Public Property InstallLocation() As String
        Get
            Return _InstallLocation
        End Get
        Set(ByVal value As String)
            _InstallLocation = value
        End Set
    End Property

    Private _InstallSource As String

    Public Property InstallSource() As String
        Get
            Return _InstallSource
        End Get
        Set(ByVal value As String)
            _InstallSource = value
        End Set
    End Property

    ''' <summary>
    ''' The type is signed because InstallStateEnum uses negative codes down to -6. The default 0 is
    ''' not a named member.
    ''' </summary>
    Private _InstallState As Int16

    Public Property InstallState() As Int16
        Get
            Return _InstallState
        End Get
        Set(ByVal value As Int16)
            _InstallState = value
        End Set
    End Property

    ''' <summary>
    ''' Skipped by XmlSerializer because InstallState already carries the value. Unnamed codes such
    ''' as 3 or -4 pass through the cast unchanged, so compare against named members rather than
    ''' assume one matches.
    ''' </summary>
    <XmlIgnore()>
    Public Property InstallStateAsEnum() As Win32_Product.InstallStateEnum
        Get
            Return CType(Me.InstallState, Win32_Product.InstallStateEnum)
        End Get

        Set(ByVal value As Win32_Product.InstallStateEnum)
            Me.InstallState = CType(value, Int16)
        End Set
    End Property

    Private _Language As String

    Public Property Language() As String
        Get
            Return _Language
        End Get
        Set(ByVal value As String)
            _Language = value
        End Set
    End Property

    Private _LocalPackage As String

    Public Property LocalPackage() As String
        Get
            Return _LocalPackage
        End Get
        Set(ByVal value As String)
            _LocalPackage = value
        End Set
    End Property

    Private _PackageCache As String

    Public Property PackageCache() As String
        Get
            Return _PackageCache
        End Get
        Set(ByVal value As String)
            _PackageCache = value
        End Set
    End Property

    Private _PackageCode As String

    Public Property PackageCode() As String
        Get
            Return _PackageCode
        End Get
        Set(ByVal value As String)
            _PackageCode = value
        End Set
    End Property

    Private _PackageName As String

    Public Property PackageName() As String
        Get
            Return _PackageName
        End Get
        Set(ByVal value As String)
            _PackageName = value
        End Set
    End Property

    ''' <summary>
    ''' Product identification; for example ODBC. Some applications leave
    ''' this value blank.
    ''' </summary>
    Private _ProductID As String

    ''' <summary>
    ''' Product identification; for example ODBC. Some applications leave
    ''' this value blank.
    ''' </summary>
    Public Property ProductID() As String
        Get
            Return _ProductID
        End Get
        Set(ByVal value As String)
            _ProductID = value
        End Set
    End Property

    Private _RegCompany As String

    Public Property RegCompany() As String
        Get
            Return _RegCompany
        End Get
        Set(ByVal value As String)
            _RegCompany = value
        End Set
    End Property

    Private _RegOwner As String

    Public Property RegOwner() As String
        Get
            Return _RegOwner
        End Get
        Set(ByVal value As String)
            _RegOwner = value
        End Set
    End Property

    Private _Transforms As String

    Public Property Transforms() As String
        Get
            Return _Transforms
        End Get
        Set(ByVal value As String)
            _Transforms = value
        End Set
    End Property

    Private _URLInfoAbout As String

    Public Property URLInfoAbout() As String
        Get
            Return _URLInfoAbout
        End Get
        Set(ByVal value As String)
            _URLInfoAbout = value
        End Set
    End Property

    Private _URLUpdateInfo As String

    Public Property URLUpdateInfo() As String
        Get
            Return _URLUpdateInfo
        End Get
        Set(ByVal value As String)
            _URLUpdateInfo = value
        End Set
    End Property

    Private _WordCount As String

    Public Property WordCount() As String
        Get
            Return _WordCount
        End Get
        Set(ByVal value As String)
            _WordCount = value
        End Set
    End Property

    ''' <summary>
    ''' The backing type matches AssignmentType, so converting between the property and the enum
    ''' loses nothing.
    ''' </summary>
    Public Enum AssignmentTypeEnum As UInt16
        ProductAssignedByUser = 0
        ProductAssignedByComputer = 1
    End Enum

    ''' <summary>
    ''' The backing type matches InstallState. Only the listed codes are named; the gaps -5 to -3,
    ''' 0, 3 and 4 are not.
    ''' </summary>
    Public Enum InstallStateEnum As Int16
        Bad_Configuration = -6
        Invalid_Argument = -2
        Unknown_Package = -1
        Advertised = 1
        Absent = 2
        Installed = 5
    End Enum

End Class
#End If
