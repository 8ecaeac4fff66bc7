' Builds this machine's hardware identifier by passing six shared lock flags to
' HardwareIdentifier.GetHardwareID, shows it in the dialog's text box, and writes optional debug
' output to a separate window. The flags are Shared, so every LicenseDialog sees the same values,
' and a flag only affects the result if it is set before HardwareID is read.
Imports solvotec.Basics.BaseCode
Imports System.ComponentModel
Imports System.IO.Ports
Imports Microsoft.Win32
Imports System.Management
Imports Matrix.SystemHelpers
Imports solvotec.WSAuthentication
Imports Matrix.Framework.LicenseManagement

Partial Public Class LicenseDialog
    Inherits System.Windows.Forms.Form

    Public Sub DisplayHardwareID()
        ' Any exception raised while building the identifier is caught, and the box shows N/A
        ' instead, so the dialog still opens.
        Try
            txtHardwareID.Text = HardwareID
        Catch ex As Exception
            txtHardwareID.Text = "N/A"
        End Try
    End Sub

#Region "LicenseDialog Debugging"

    Private Shared Sub WriteLicenseDebug(ByVal value As String, ByVal lineBeginning As Boolean)

        ' Pending window messages are processed on every call, before the setting is checked, so
        ' this runs even when debugging is off.
        System.Windows.Forms.Application.DoEvents()
        If My.Settings.LicenseDebug = False Then
            Exit Sub
        End If

        ' One debug window is kept across calls; if it has been disposed, a new one is created on
        ' the next write.
        Static mLicenseDebug As LicenseDialogDebug = New LicenseDialogDebug
        If mLicenseDebug Is Nothing OrElse mLicenseDebug.IsDisposed Then
            mLicenseDebug = New LicenseDialogDebug
        End If
        ' When lineBeginning is true, the text starts on a new line; the shorter overloads append
        ' without a line break.
        mLicenseDebug.Write(If(lineBeginning, Environment.NewLine, "") & value)
    End Sub

    Private Shared Sub WriteLicenseDebug()
        WriteLicenseDebug("")
    End Sub

    Private Shared Sub WriteLicenseDebug(ByVal value As String)
        WriteLicenseDebug(value, False)
    End Sub
#End Region

#Region "LicenseDialog Helper"

    ''' <summary>
    ''' By default the hard disk, mainboard and BIOS locks are on, and the CPU, MAC and OS locks are
    ''' off.
    ''' </summary>
    Protected Shared Property CpuLock() As Boolean
        Get
            Return mCPULock
        End Get
        Set(ByVal value As Boolean)
            mCPULock = value
        End Set
    End Property
    Private Shared mCPULock As Boolean

    Protected Shared Property HddLock() As Boolean
        Get
            Return mHarddiskLock
        End Get
        Set(ByVal value As Boolean)
            mHarddiskLock = value
        End Set
    End Property
    Private Shared mHarddiskLock As Boolean = True

    Protected Shared Property MacLock() As Boolean
        Get
            Return mMacLock
        End Get
        Set(ByVal value As Boolean)
            mMacLock = value
        End Set
    End Property
    Private Shared mMacLock As Boolean

    Protected Shared Property MainboardLock() As Boolean
        Get
            Return mMainboardLock
        End Get
        Set(ByVal value As Boolean)
            mMainboardLock = value
        End Set
    End Property
    Private Shared mMainboardLock As Boolean = True

    Protected Shared Property BiosLock() As Boolean
        Get
            Return mBiosLock
        End Get
        Set(ByVal value As Boolean)
            mBiosLock = value
        End Set
    End Property
    Private Shared mBiosLock As Boolean = True

    Protected Shared Property OsLock() As Boolean
        Get
            Return mOsLock
        End Get
        Set(ByVal value As Boolean)
            mOsLock = value
        End Set
    End Property
    Private Shared mOsLock As Boolean

    Protected Shared bwActivationWorker As BackgroundWorker = New BackgroundWorker With {.WorkerSupportsCancellation = True, .WorkerReportsProgress = True}

#End Region

#Region "Local Properties - HID"
    Private WithEvents MailMan As Chilkat.MailMan

    Friend Shared ReadOnly Property HardwareID() As String
        Get
            ' The identifier is computed again on every read, so it always reflects the current
            ' flags.
            Return HardwareIdentifier.GetHardwareID(CpuLock, HddLock, MacLock, MainboardLock, BiosLock, OsLock)
        End Get
    End Property
#End Region

End Class
