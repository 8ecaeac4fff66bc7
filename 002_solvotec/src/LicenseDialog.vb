' Declares the designer-generated half of a Windows Forms dialog built from Infragistics controls.
' These include a tab control with page containers, group boxes, status labels, two list views,
' text and combo editors for name, company, address, town, ZIP, country and email, and action
' buttons. It also declares Shared fields that keep flags, a hardware ID, a country list and a
' BackgroundWorker at type level across every instance. The shown part of the class has no logic
' besides disposal; event handling depends on the WithEvents control fields below.
Imports System.ComponentModel
Imports solvotec.LicenseDialogDebug
Imports Chilkat
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinListView

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class LicenseDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even when disposing the component container throws,
        ' so the form's own handle and controls are still released.
        Try
            ' Managed components are released only on the explicit Dispose path (disposing True),
            ' not during finalization, and components may be Nothing when the form created no
            ' container-owned components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets methods use Handles clauses; assigning a different
    ''' instance to one of these fields moves such handlers to the new control automatically.
    ''' </summary>
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpValidLicenseAvailable As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLicenseLocation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHarddiskStatus As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblExternalAssemblyStatus As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lvwLicenseInformation As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lvwLocks As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTrialRestricted As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHardwareIDLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHardwareID As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHardwareLockEnabled As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblServerValidationRequired As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtHardwareID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnSendRegistrationEmail As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEmail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCompany As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLastName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtFirstName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnShowCurrentLicense As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDeactivateLicenseAndCopyToClipboard As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnBackToRegistration As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnCheckDownloadActivation As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnToggleLicenseDebug As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cboCountry As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraLabel15 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTown As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel16 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel17 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtZIP As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtAddress2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel18 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAddress1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    ''' <summary>
    ''' txtAdress1 is an UltraLabel, separate from the txtAddress1 text editor declared just above;
    ''' edits aimed at the address input must use txtAddress1.
    ''' </summary>
    Friend WithEvents txtAdress1 As Infragistics.Win.Misc.UltraLabel

    ''' <summary>
    ''' As Const values these strings are fixed at compile time and substituted wherever this class
    ''' uses them; changing the text here changes every such use.
    ''' </summary>
    Private Const strSTARTPage_CURRENTLICENSE As String = "Current License"
    Private Const strSTARTPage_REGISTER As String = "Register"

    ''' <summary>
    ''' Shared fields exist once for the LicenseDialog type rather than per dialog, so values set by
    ''' one instance stay visible to later instances for the life of the application; Booleans start
    ''' as False until assigned.
    ''' </summary>
    Private Shared bLicensesRead As Boolean
    Private Shared l_bTrialLicense As Boolean
    Private Shared l_bTrialVersion As Boolean
    Private Shared bNoStartupPageOverride As Boolean
    Private Shared l_bForceDebugOutput As Boolean
    Private Shared l_bLicenseDialogShown As Boolean

    ''' <summary>
    ''' Shared, so all dialog instances refer to the same worker; it is Nothing until something
    ''' assigns it, and code must check for that before use.
    ''' </summary>
    Private Shared _bcwR As BackgroundWorker

    ''' <summary>
    ''' The array is Nothing until assigned, so callers must test it before reading Length or
    ''' indexing it.
    ''' </summary>
    Private Shared l_arstrLicenseCountries() As String
    ''' <summary>
    ''' A String field starts as Nothing, not an empty string, until a value is stored.
    ''' </summary>
    Private Shared l_strHardwareIDRead As String
    ''' <summary>
    ''' Guid is a value type, so this field is never Nothing and always holds some Guid value, even
    ''' before an explicit assignment.
    ''' </summary>
    Private Shared l_gHardwareID As System.Guid

End Class
