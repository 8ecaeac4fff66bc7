''' <summary>
''' B22: the registration dialog as the register button opens it on the unlicensed program: this
''' machine's hardware id, the address fields, the debug window and an activation that is refused.
''' </summary>
Public Class LicenseTests

    <Fact>
    Public Sub RegisterShowsTheDialogAndARefusedActivationLeavesTheProgramUnlicensed()
        ProgramStart.Clean()
        solvotec.My.MySettings.Default.LicenseDebug = False
        Using window = ProgramStart.StartMainWindow()
            Dim hardwareId As String = Nothing, firstName As String = Nothing, invoice As String = Nothing, refusal As String = Nothing
            Dialogs.WhenShown(Of solvotec.LicenseDialog)(
                Sub(dialog)
                    hardwareId = dialog.txtHardwareID.Text
                    dialog.txtFirstName.Text = "anna maria"
                    Dialogs.CallPrivate(dialog, "AddressField_LostFocus", dialog.txtFirstName, EventArgs.Empty)
                    dialog.txtEmail.Text = "Anna@Example.org"
                    firstName = dialog.txtFirstName.Text
                    invoice = dialog.txtAdress1.Text
                    Dialogs.CallPrivate(dialog, "btnToggleLicenseDebug_Click", dialog.btnToggleLicenseDebug, EventArgs.Empty)
                    ' The answer is reported in a message box, once the debug window has it.
                    Dim closeReport As Action = Nothing
                    closeReport = Sub() Dialogs.WhenShown(Of Form)(Sub(report)
                                                                       If report Is dialog Then
                                                                           closeReport()
                                                                           Return
                                                                       End If
                                                                       refusal = System.Windows.Forms.Application.OpenForms.OfType(Of solvotec.LicenseDialogDebug)().Single().UltraTextEditor1.Text
                                                                       report.Close()
                                                                   End Sub)
                    closeReport()
                    Dialogs.CallPrivate(dialog, "btnCheckDownloadActivation_Click", dialog.btnCheckDownloadActivation, EventArgs.Empty)
                    Dim waited = Stopwatch.StartNew()
                    While refusal Is Nothing AndAlso waited.ElapsedMilliseconds < 5000
                        System.Windows.Forms.Application.DoEvents()
                        Threading.Thread.Sleep(20)
                    End While
                    dialog.Close()
                End Sub)
            Dialogs.CallPrivate(window, "btnRegister_Click", window.btnRegister, EventArgs.Empty)
            Assert.Matches("^\w{4}(-\w{4}){4}$", hardwareId)
            Assert.Equal("Anna Maria", firstName)
            Assert.Contains("Anna Maria", invoice)
            Assert.Contains("refuses", refusal)
            Assert.Contains(hardwareId, refusal)
            Assert.Equal(IntelliLock.Licensing.LicenseStatus.Unlicensed, e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.ebPYRNrvyH)
            ' The next dialog shows the address as it was left.
            Using again As New solvotec.LicenseDialog({""}, "", Guid.Empty)
                Assert.Equal({"Anna Maria", "Anna@Example.org"}, {again.txtFirstName.Text, again.txtEmail.Text})
            End Using
            For Each debugWindow In System.Windows.Forms.Application.OpenForms.OfType(Of solvotec.LicenseDialogDebug)().ToList()
                debugWindow.Close()
            Next
            solvotec.My.MySettings.Default.LicenseDebug = False
            window.Close()
        End Using
    End Sub
End Class
