Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class LicenseDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The registration dialog for the product with the given id: the contact lines, the hint
    ''' shown beside the hardware id, and the licence as it stands.
    ''' </summary>
    Public Sub New(ByVal Contacts As String(), ByVal CopyHint As String, ByVal ProductUID As Guid)
        InitializeComponent()
        ' eqB8FSiBwX keeps the product id for the activation click and its background worker,
        ' which run after the constructor has returned.
        eqB8FSiBwX = ProductUID
        UltraLabel13.Text = String.Join(Environment.NewLine, Contacts)
        UltraLabel14.Text = CopyHint
        fillCountry()
        ' The fields load from the settings that LicenseDialog_FormClosed writes back under the
        ' same names, so entries carry over from one opening to the next.
        With My.Settings
            txtFirstName.Text = .FirstName
            txtLastName.Text = .LastName
            txtCompany.Text = .Company
            txtAddress1.Text = .Address1
            txtAddress2.Text = .Address2
            txtZIP.Text = .ZIP
            txtTown.Text = .Town
            txtEmail.Text = .Email
            cboCountry.Value = .CountryCode
        End With
        DisplayHardwareID()
        UpdateLicenseDebugButtonText()
        ShowCurrentLicenseInformation()
    End Sub

    ''' <summary>
    ''' The invoice address as it will be printed: name, company, address lines, postcode and
    ''' town, country.
    ''' </summary>
    Private Sub RefreshCustomerInvoice()
        ' Empty parts are dropped twice: first inside the name pair and the postcode-town pair,
        ' then as whole lines. First name "A", no last name, no company, postcode "123", town "X"
        ' and no country selected give the two lines "A" and "123 X".
        Dim lines = {String.Join(" ", {txtFirstName.Text, txtLastName.Text}.Where(Function(s) s <> "")), txtCompany.Text, txtAddress1.Text, txtAddress2.Text, String.Join(" ", {txtZIP.Text, txtTown.Text}.Where(Function(s) s <> "")), If(cboCountry.SelectedItem Is Nothing, "", cboCountry.SelectedItem.DisplayText)}
        ' txtAdress1 is the invoice label built in InitializeComponent, not the txtAddress1 input
        ' field.
        txtAdress1.Text = String.Join(Environment.NewLine, lines.Where(Function(s) s <> ""))
    End Sub

    ''' <summary>
    ''' Sends the registration: the address, the e-mail address, the hardware id and the product
    ''' id, through the mail server the settings name.
    ''' </summary>
    Private Sub SendRegistrationEmail(ByVal ProductUID As Guid)
        ' A new MailMan is made on each send, so host and port are read from the settings as they
        ' stand at that moment.
        MailMan = New Chilkat.MailMan With {.SmtpHost = My.Settings.SmtpHost, .SmtpPort = My.Settings.SmtpPort}
        ' The body reuses the invoice label's text, so it holds whatever RefreshCustomerInvoice
        ' last wrote there.
        Dim registration As New Chilkat.Email With {
            .From = txtEmail.Text,
            .Subject = String.Format("{0} {1}", My.Application.Info.AssemblyName, ProductUID),
            .Body = String.Join(Environment.NewLine, {txtAdress1.Text, txtEmail.Text, HardwareID, ProductUID.ToString()})}
        registration.AddTo(My.Application.Info.CompanyName, "registration@vendor.example")
        ' A failed send raises no exception here: the mail component's last error text is shown
        ' and the method returns.
        If Not MailMan.SendEmail(registration) Then
            MessageBox.Show(MailMan.LastErrorText, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>Asks the activation service for an activation of this hardware, in the background.</summary>
    Private Sub btnCheckDownloadActivation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCheckDownloadActivation.Click
        ' RunWorkerAsync throws while the worker is busy, and returning here also keeps a second
        ' click from adding the handlers twice.
        If bwActivationWorker.IsBusy Then Return
        ' The handlers are attached for each run and removed on completion, so each run gets one
        ' DoWork call and one completion call.
        AddHandler bwActivationWorker.DoWork, AddressOf ActivationWorker_DoWork
        AddHandler bwActivationWorker.RunWorkerCompleted, AddressOf ActivationWorker_RunWorkerCompleted
        WriteLicenseDebug(String.Format("Activation: {0} {1}", HardwareID, eqB8FSiBwX), True)
        ' The hardware id travels as the worker argument, while the product id is read from
        ' eqB8FSiBwX on the worker thread.
        bwActivationWorker.RunWorkerAsync(HardwareID)
    End Sub

    Private Sub ActivationWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' This runs off the UI thread and touches no controls. An exception from the request ends
        ' up in e.Error of the completed event.
        e.Result = IntelliLock.Licensing.ActivationService.RequestActivation(CStr(e.Argument), eqB8FSiBwX)
    End Sub

    ''' <summary>Reports the service's answer and shows the licence as it now stands.</summary>
    Private Sub ActivationWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Removing both handlers first lets the next click attach them again without doubling
        ' them.
        RemoveHandler bwActivationWorker.DoWork, AddressOf ActivationWorker_DoWork
        RemoveHandler bwActivationWorker.RunWorkerCompleted, AddressOf ActivationWorker_RunWorkerCompleted
        ' Reading e.Result after DoWork threw would raise the error again, so the error message
        ' takes its place.
        Dim answer As String = If(e.Error Is Nothing, CStr(e.Result), e.Error.Message)
        WriteLicenseDebug(answer, True)
        MessageBox.Show(Me, answer, My.Application.Info.AssemblyName, MessageBoxButtons.OK, If(e.Error Is Nothing, MessageBoxIcon.Information, MessageBoxIcon.Error))
        ' The licence view is refreshed whether the request succeeded or failed.
        ShowCurrentLicenseInformation()
    End Sub

    ''' <summary>The address fields keep their values in the settings of the same names.</summary>
    Private Sub LicenseDialog_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        With My.Settings
            .FirstName = txtFirstName.Text
            .LastName = txtLastName.Text
            .Company = txtCompany.Text
            .Address1 = txtAddress1.Text
            .Address2 = txtAddress2.Text
            .ZIP = txtZIP.Text
            .Town = txtTown.Text
            .Email = txtEmail.Text
            .CountryCode = CStr(cboCountry.Value)
            ' Without Save, the values would last only for this run of the program.
            .Save()
        End With
    End Sub

    Private Sub btnToggleLicenseDebug_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnToggleLicenseDebug.Click
        ' The toggle is saved at once rather than when the dialog closes.
        My.Settings.LicenseDebug = Not My.Settings.LicenseDebug
        My.Settings.Save()
        UpdateLicenseDebugButtonText()
    End Sub

    ''' <summary>Name and company fields: selected on focus, proper case on leave; the e-mail address keeps its case.</summary>
    Private Sub AddressField_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtFirstName.GotFocus, txtLastName.GotFocus, txtCompany.GotFocus, txtEmail.GotFocus
        ' DirectCast holds because every control this handler is attached to is an
        ' UltraTextEditor.
        DirectCast(sender, UltraTextEditor).SelectAll()
    End Sub

    Private Sub AddressField_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtFirstName.LostFocus, txtLastName.LostFocus, txtCompany.LostFocus
        Dim field = DirectCast(sender, UltraTextEditor)
        ' ProperCase capitalises the first letter of each word and lowers the rest, so "north
        ' WIND" becomes "North Wind".
        field.Text = StrConv(field.Text, VbStrConv.ProperCase)
    End Sub

    Private Sub AddressField_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFirstName.ValueChanged, txtLastName.ValueChanged, txtCompany.ValueChanged, txtEmail.ValueChanged
        ' Only these four fields rebuild the invoice as they change.
        RefreshCustomerInvoice()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        UltraPanel1 = New UltraPanel() With {.Dock = DockStyle.Fill}
        UltraTabControl1 = New UltraTabControl() With {.Dock = DockStyle.Fill}
        UltraTabSharedControlsPage1 = New UltraTabSharedControlsPage()
        UltraTabPageControl1 = New UltraTabPageControl() With {.Name = "UltraTabPageControl1"}
        UltraTabPageControl2 = New UltraTabPageControl() With {.Name = "UltraTabPageControl2"}
        grpValidLicenseAvailable = New UltraGroupBox() With {.Text = "Licence", .Location = New Point(8, 8), .Size = New Size(560, 84)}
        UltraGroupBox1 = New UltraGroupBox() With {.Text = "Locks", .Location = New Point(8, 96), .Size = New Size(560, 112)}
        UltraGroupBox2 = New UltraGroupBox() With {.Text = "Licence information", .Location = New Point(8, 212), .Size = New Size(276, 150)}
        UltraGroupBox3 = New UltraGroupBox() With {.Text = "Lock values", .Location = New Point(292, 212), .Size = New Size(276, 150)}
        UltraGroupBox4 = New UltraGroupBox() With {.Text = "Registration", .Location = New Point(8, 8), .Size = New Size(560, 354)}
        lvwLicenseInformation = New UltraListView() With {.Dock = DockStyle.Fill}
        lvwLocks = New UltraListView() With {.Dock = DockStyle.Fill}
        lvwLicenseInformation.Columns.Add("Key", 120)
        lvwLicenseInformation.Columns.Add("Value", 140)
        lvwLocks.Columns.Add("Lock", 120)
        lvwLocks.Columns.Add("Value", 140)
        UltraGroupBox2.Controls.Add(lvwLicenseInformation)
        UltraGroupBox3.Controls.Add(lvwLocks)

        UltraLabel1 = Label("Status:", 8, 20, 120)
        lblExternalAssemblyStatus = Label("", 130, 20, 420)
        UltraLabel2 = Label("Hard disk:", 8, 40, 120)
        lblHarddiskStatus = Label("", 130, 40, 420)
        UltraLabel3 = Label("Location:", 8, 60, 120)
        lblLicenseLocation = Label("", 130, 60, 420)
        grpValidLicenseAvailable.Controls.AddRange({UltraLabel1, lblExternalAssemblyStatus, UltraLabel2, lblHarddiskStatus, UltraLabel3, lblLicenseLocation})

        UltraLabel5 = Label("Server validation:", 8, 20, 140)
        lblServerValidationRequired = Label("", 150, 20, 400)
        UltraLabel6 = Label("Hardware lock:", 8, 40, 140)
        lblHardwareLockEnabled = Label("", 150, 40, 400)
        lblHardwareIDLabel = Label("Hardware ID:", 8, 60, 140)
        lblHardwareID = Label("", 150, 60, 400)
        UltraLabel7 = Label("Trial:", 8, 80, 140)
        lblTrialRestricted = Label("", 150, 80, 400)
        UltraGroupBox1.Controls.AddRange({UltraLabel5, lblServerValidationRequired, UltraLabel6, lblHardwareLockEnabled, lblHardwareIDLabel, lblHardwareID, UltraLabel7, lblTrialRestricted})

        UltraLabel8 = Label("First name:", 8, 24, 100)
        txtFirstName = TextEditor(110, 22)
        UltraLabel9 = Label("Last name:", 8, 50, 100)
        txtLastName = TextEditor(110, 48)
        UltraLabel10 = Label("Company:", 8, 76, 100)
        txtCompany = TextEditor(110, 74)
        UltraLabel11 = Label("Address:", 8, 102, 100)
        txtAddress1 = TextEditor(110, 100)
        txtAddress2 = TextEditor(110, 126)
        UltraLabel15 = Label("Postcode, town:", 8, 154, 100)
        txtZIP = TextEditor(110, 152)
        txtZIP.Width = 60
        txtTown = TextEditor(174, 152)
        txtTown.Width = 146
        UltraLabel16 = Label("Country:", 8, 180, 100)
        cboCountry = New UltraComboEditor() With {.Location = New Point(110, 178), .Width = 210}
        UltraLabel12 = Label("E-mail:", 8, 206, 100)
        txtEmail = TextEditor(110, 204)
        UltraLabel17 = Label("Invoice:", 330, 24, 100)
        txtAdress1 = Label("", 330, 44, 220)
        txtAdress1.Height = 120
        UltraLabel18 = Label("Hardware ID:", 8, 236, 100)
        txtHardwareID = TextEditor(110, 234)
        txtHardwareID.ReadOnly = True
        UltraLabel4 = Label("", 330, 236, 220)
        UltraLabel13 = Label("", 8, 262, 312)
        UltraLabel13.Height = 36
        UltraLabel14 = Label("", 330, 262, 220)
        btnSendRegistrationEmail = Button("Send registration", 8, 310)
        btnCheckDownloadActivation = Button("Check activation", 148, 310)
        btnShowCurrentLicense = Button("Current licence", 288, 310)
        btnToggleLicenseDebug = Button("", 428, 310)
        UltraGroupBox4.Controls.AddRange({UltraLabel8, txtFirstName, UltraLabel9, txtLastName, UltraLabel10, txtCompany, UltraLabel11, txtAddress1, txtAddress2, UltraLabel15, txtZIP, txtTown, UltraLabel16, cboCountry, UltraLabel12, txtEmail, UltraLabel17, txtAdress1, UltraLabel18, txtHardwareID, UltraLabel4, UltraLabel13, UltraLabel14, btnSendRegistrationEmail, btnCheckDownloadActivation, btnShowCurrentLicense, btnToggleLicenseDebug})

        btnDeactivateLicenseAndCopyToClipboard = Button("Deactivate and copy", 8, 370)
        btnBackToRegistration = Button("Back", 148, 370)
        UltraTabPageControl1.Controls.Add(UltraGroupBox4)
        UltraTabPageControl2.Controls.AddRange({grpValidLicenseAvailable, UltraGroupBox1, UltraGroupBox2, UltraGroupBox3, btnDeactivateLicenseAndCopyToClipboard, btnBackToRegistration})
        ' The tabs are keyed by the licence texts' numbers, as the handlers select them.
        UltraTabControl1.Tabs.Add(eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(8066), "Register", UltraTabPageControl1)
        UltraTabControl1.Tabs.Add(eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(8032), "Current licence", UltraTabPageControl2)
        UltraPanel1.ClientArea.Controls.Add(UltraTabControl1)

        ClientSize = New Size(600, 440)
        Controls.Add(UltraPanel1)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Registration"
    End Sub

    ''' <summary>
    ''' Labels are 18 pixels high. Callers such as the invoice label and the contact label set a
    ''' larger Height afterwards.
    ''' </summary>
    Private Shared Function Label(ByVal Text As String, ByVal X As Integer, ByVal Y As Integer, ByVal Width As Integer) As UltraLabel
        Return New UltraLabel() With {.Text = Text, .Location = New Point(X, Y), .Size = New Size(Width, 18)}
    End Function

    ''' <summary>
    ''' Editors are 210 pixels wide. The postcode and town fields set a narrower Width afterwards.
    ''' </summary>
    Private Shared Function TextEditor(ByVal X As Integer, ByVal Y As Integer) As UltraTextEditor
        Return New UltraTextEditor() With {.Location = New Point(X, Y), .Width = 210}
    End Function

    ''' <summary>
    ''' Buttons are 132 pixels wide, so the x positions 8, 148, 288 and 428 leave an 8-pixel gap
    ''' between them.
    ''' </summary>
    Private Shared Function Button(ByVal Text As String, ByVal X As Integer, ByVal Y As Integer) As UltraButton
        Return New UltraButton() With {.Text = Text, .Location = New Point(X, Y), .Size = New Size(132, 26)}
    End Function

End Class
