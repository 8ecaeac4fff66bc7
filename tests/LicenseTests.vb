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
                    Dialogs.WhenShownOver(dialog, Sub(report)
                                                      refusal = System.Windows.Forms.Application.OpenForms.OfType(Of solvotec.LicenseDialogDebug)().Single().UltraTextEditor1.Text
                                                      report.Close()
                                                  End Sub)
                    Dialogs.CallPrivate(dialog, "btnCheckDownloadActivation_Click", dialog.btnCheckDownloadActivation, EventArgs.Empty)
                    Dialogs.Eventually(Function() refusal IsNot Nothing)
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
            ' The debug window's own button turns the debug setting off.
            Dim debugWindow = System.Windows.Forms.Application.OpenForms.OfType(Of solvotec.LicenseDialogDebug)().Single()
            Assert.True(solvotec.My.MySettings.Default.LicenseDebug)
            Dialogs.CallPrivate(debugWindow, "btnDeactivate_Click", debugWindow.btnDeactivate, EventArgs.Empty)
            Assert.False(solvotec.My.MySettings.Default.LicenseDebug)
            debugWindow.Close()
            ' Text written to the closed debug window is dropped.
            debugWindow.Write("after closing")
            window.Close()
        End Using
    End Sub

    <Fact>
    Public Sub RegistrationMailGoesToTheMailServerTheSettingsNameAndAMissingSenderIsReported()
        Dim sink = Net.Sockets.TcpListener.Create(0)
        sink.Start()
        solvotec.My.MySettings.Default.SmtpHost = "localhost"
        solvotec.My.MySettings.Default.SmtpPort = DirectCast(sink.LocalEndpoint, Net.IPEndPoint).Port
        Dim received = Threading.Tasks.Task.Run(Function() Receive(sink))
        Using dialog As New solvotec.LicenseDialog({""}, "", Guid.Empty)
            dialog.txtFirstName.Text = "Anna"
            dialog.txtEmail.Text = "anna@example.org"
            Dialogs.CallPrivate(dialog, "btnSendRegistrationEmail_Click", dialog.btnSendRegistrationEmail, EventArgs.Empty)
            Dim mail = received.Result
            For Each expected In {"Anna", "anna@example.org", dialog.txtHardwareID.Text}
                Assert.Contains(expected, mail)
            Next
            dialog.txtEmail.Text = ""
            Dim reported = False
            Dialogs.WhenShown(Of Form)(Sub(box)
                                           reported = True
                                           box.Close()
                                       End Sub)
            Dialogs.CallPrivate(dialog, "btnSendRegistrationEmail_Click", dialog.btnSendRegistrationEmail, EventArgs.Empty)
            Assert.True(reported)
        End Using
        sink.Stop()
    End Sub

    <Fact>
    Public Sub ALicensedStartAfterTheFirstClosesTheSplashAndOpensTheLicenceView()
        ProgramStart.Clean()
        ProgramStart.License(True)
        e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.HardwareID = "ABCD-1234"
        Dim splash As New solvotec.SplashScreen()
        splash.Show()
        solvotec.My.MyProject.Application.SplashScreen = splash
        Dim status As String = Nothing, licenceTab As String = Nothing, registrationTab As String = Nothing, deactivation As String = Nothing
        Dialogs.WhenShown(Of solvotec.LicenseDialog)(
            Sub(dialog)
                Dialogs.CallPrivate(dialog, "btnShowCurrentLicense_Click", dialog.btnShowCurrentLicense, EventArgs.Empty)
                status = dialog.grpValidLicenseAvailable.Text
                licenceTab = dialog.UltraTabControl1.SelectedTab.Key
                Dialogs.WhenShownOver(dialog, Sub(report)
                                                  deactivation = Clipboard.GetText()
                                                  report.Close()
                                              End Sub)
                Dialogs.CallPrivate(dialog, "btnDeactivateLicenseAndCopyToClipboard_Click", dialog.btnDeactivateLicenseAndCopyToClipboard, EventArgs.Empty)
                Dialogs.CallPrivate(dialog, "btnBackToRegistration_Click", dialog.btnBackToRegistration, EventArgs.Empty)
                registrationTab = dialog.UltraTabControl1.SelectedTab.Key
                dialog.Close()
            End Sub)
        Using window = ProgramStart.StartMainWindow(FirstStart:=False)
            Assert.False(splash.Visible)
            Assert.EndsWith("Licensed", status)
            Assert.Equal({"8032", "8066", "ABCD-1234"}, {licenceTab, registrationTab, deactivation})
            window.Close()
        End Using
        e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.HardwareID = ""
        ProgramStart.License(False)
    End Sub

    ''' <summary>A mail server on this machine for one mail: answers SMTP and returns the mail.</summary>
    Private Shared Function Receive(ByVal sink As Net.Sockets.TcpListener) As String
        Using client = sink.AcceptTcpClient(), reader As New StreamReader(client.GetStream()), writer As New StreamWriter(client.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
            Dim mail As New Text.StringBuilder()
            Dim inData = False
            writer.WriteLine("220 localhost")
            Do
                Dim line = reader.ReadLine()
                If line Is Nothing Then Exit Do
                If inData Then
                    If line = "." Then
                        inData = False
                        writer.WriteLine("250 OK")
                    Else
                        mail.AppendLine(line)
                    End If
                ElseIf line.StartsWith("DATA") Then
                    inData = True
                    writer.WriteLine("354 Go on")
                ElseIf line.StartsWith("QUIT") Then
                    writer.WriteLine("221 Bye")
                    Exit Do
                Else
                    writer.WriteLine("250 OK")
                End If
            Loop
            Return mail.ToString()
        End Using
    End Function
End Class
