' LicenseDialog shows the state of the current IntelliLock license and offers deactivation and
' registration actions. ShowCurrentLicenseInformation reads everything from the shared license
' object e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq and writes it into labels and two list
' views. It rebuilds both lists on every call, so it can be run repeatedly. The button handlers
' either refresh that view and switch tabs, or hand off to DeactivateLicenseAndCopyToClipboard and
' SendRegistrationEmail. Visible texts come from eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI
' by integer index.
Partial Public Class LicenseDialog
    Inherits System.Windows.Forms.Form

#Region "Methods"
    ''' <summary>
    ''' Shared Guid that the send-registration button passes to SendRegistrationEmail; being Shared,
    ''' all open dialogs see the same value.
    ''' </summary>
    Private Shared eqB8FSiBwX As System.Guid

    ''' <summary>
    ''' Obtains the deactivation code, puts it on the clipboard and shows it in a message box; it is
    ''' Shared because it touches no control of the form.
    ''' </summary>
    Private Shared Sub DeactivateLicenseAndCopyToClipboard()
        Dim deactivationCode As String = eNbOWOWx97ISiTcTfxH.eBdOy1WjNrGNIV8CHUp.ekuLeARb4B
        ' An empty code skips both the clipboard and the message, so the user gets no feedback in
        ' that case.
        If deactivationCode.Length > 0 Then
            ' Passing True keeps the code on the clipboard after the application exits, so it can
            ' still be pasted elsewhere.
            Clipboard.SetDataObject(deactivationCode, True)
            ' The message is a fixed prefix followed by the code itself, with a separate caption.
            System.Windows.Forms.MessageBox.Show(eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(6770) & deactivationCode, eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(6812))
        End If
    End Sub

    ''' <summary>
    ''' Refreshes every license field on the current-license tab from the shared license object.
    ''' </summary>
    Public Sub ShowCurrentLicenseInformation()

        ' When this check returns True, nothing is refreshed and the dialog keeps whatever it
        ' showed before.
        If eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.eUdesEeVYI(136) Then Return

        ' The group caption is a fixed text followed by the license status enum name, e.g. the
        ' text for EvaluationMode or Licensed.
        grpValidLicenseAvailable.Text = eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(6856) & e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.ebPYRNrvyH.ToString
        lblExternalAssemblyStatus.Text = e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.ewYYpAjMr8.ToString
        lblHarddiskStatus.Text = e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.eGBYm3e5lH.ToString
        lblLicenseLocation.Text = e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.eBjYKVAnj1.ToString

        ' Both lists are cleared first so repeated calls do not add duplicate rows; for other
        ' statuses they stay empty.
        lvwLicenseInformation.Items.Clear()
        lvwLocks.Items.Clear()

        If e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.ebPYRNrvyH = IntelliLock.Licensing.LicenseStatus.EvaluationMode OrElse e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.ebPYRNrvyH = IntelliLock.Licensing.LicenseStatus.Licensed Then
            Dim li As Infragistics.Win.UltraWinListView.UltraListViewItem
            ' Copies each key/value pair of eqvrkPv7iv in index order; the row key is the index,
            ' so three entries give keys "0", "1", "2".
            For i As Integer = 0 To e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.eqvrkPv7iv.Count - 1
                li = New Infragistics.Win.UltraWinListView.UltraListViewItem
                li.Key = i.ToString
                li.Value = e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.eqvrkPv7iv.GetKey(i).ToString()
                Dim lvi As Infragistics.Win.UltraWinListView.UltraListViewItem = li
                lvwLicenseInformation.Items.Add(lvi)
                ' The value column is written through SubItems(0) only after the item has been
                ' added to the list view.
                lvi.SubItems(0).Value = e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.eqvrkPv7iv.GetByIndex(i).ToString()
            Next

            ' The seven lock rows below share one pattern. The key is the row count before Add, so
            ' after the Clear above they get keys "0" to "6" in this order. The value is a
            ' formatted detail when that lock's flag is True, or a fixed text otherwise.
            li = New Infragistics.Win.UltraWinListView.UltraListViewItem
            li.Key = lvwLocks.Items.Count.ToString
            li.Value = eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(6892)
            Dim lvi0 As Infragistics.Win.UltraWinListView.UltraListViewItem = li
            lvwLocks.Items.Add(lvi0)
            ' Two-value lock: ExpirationDays and e0Rrfynbs5 fill placeholders {0} and {1} of the
            ' format text.
            lvi0.SubItems(0).Value = If(e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.eDarjajDvV, String.Format(eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(6934), e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.ExpirationDays, e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.e0Rrfynbs5), eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(6926))

            li = New Infragistics.Win.UltraWinListView.UltraListViewItem
            li.Key = lvwLocks.Items.Count.ToString
            li.Value = eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(6994)
            Dim lvi1 As Infragistics.Win.UltraWinListView.UltraListViewItem = li
            lvwLocks.Items.Add(lvi1)
            ' Single value: ExpirationDate fills {0}, formatted by String.Format's default date
            ' conversion.
            lvi1.SubItems(0).Value = If(e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.exkrcUGmp8, String.Format(eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7036), e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.ExpirationDate), eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7028))

            li = New Infragistics.Win.UltraWinListView.UltraListViewItem
            li.Key = lvwLocks.Items.Count.ToString
            li.Value = eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7056)
            Dim lvi2 As Infragistics.Win.UltraWinListView.UltraListViewItem = li
            lvwLocks.Items.Add(lvi2)
            ' Executions and eAErTLssxu fill the two placeholders.
            lvi2.SubItems(0).Value = If(e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.e3Br7JjCMC, String.Format(eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7088), e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.Executions, e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.eAErTLssxu), eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7080))

            li = New Infragistics.Win.UltraWinListView.UltraListViewItem
            li.Key = lvwLocks.Items.Count.ToString
            li.Value = eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7172)
            Dim lvi3 As Infragistics.Win.UltraWinListView.UltraListViewItem = li
            lvwLocks.Items.Add(lvi3)
            ' Runtime alone fills the format text.
            lvi3.SubItems(0).Value = If(e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.enpriTjHAl, String.Format(eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7214), e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.Runtime), eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7206))

            li = New Infragistics.Win.UltraWinListView.UltraListViewItem
            li.Key = lvwLocks.Items.Count.ToString
            li.Value = eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7250)
            Dim lvi4 As Infragistics.Win.UltraWinListView.UltraListViewItem = li
            lvwLocks.Items.Add(lvi4)
            ' GlobalTime and eqOrrjF0sf fill the two placeholders.
            lvi4.SubItems(0).Value = If(e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.ecwrVYPPQH, String.Format(eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7284), e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.GlobalTime, e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.eqOrrjF0sf), eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7276))

            li = New Infragistics.Win.UltraWinListView.UltraListViewItem
            li.Key = lvwLocks.Items.Count.ToString
            li.Value = eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7356)
            Dim lvi5 As Infragistics.Win.UltraWinListView.UltraListViewItem = li
            lvwLocks.Items.Add(lvi5)
            ' Instances alone fills the format text.
            lvi5.SubItems(0).Value = If(e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.ewNrvFX4Ur, String.Format(eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7386), e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.Instances), eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7378))

            li = New Infragistics.Win.UltraWinListView.UltraListViewItem
            li.Key = lvwLocks.Items.Count.ToString
            li.Value = eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7426)
            Dim lvi6 As Infragistics.Win.UltraWinListView.UltraListViewItem = li
            lvwLocks.Items.Add(lvi6)
            ' eIGrxQ8KRL alone fills the format text.
            lvi6.SubItems(0).Value = If(e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.enHrgBJGsp, String.Format(eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7462), e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.eIGrxQ8KRL), eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7454))
        End If


        ' Set on every call, whatever the status; LicenseServer goes into the format only when
        ' eADYOsgCKg is True.
        lblServerValidationRequired.Text = If(e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.eADYOsgCKg, String.Format(eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7490), e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.LicenseServer), eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7482))

        ' The enabled flag drives both the text and the visibility of the two hardware-ID labels
        ' below.
        Dim hardwareLockEnabled As Boolean = e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.elNruEJq20
        ' Default text, used as is when the hardware lock is off.
        Dim hardwareLockText As String = eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7522)
        If hardwareLockEnabled Then
            ' When enabled, the default is replaced and one fragment is appended for each True
            ' flag below, in fixed order; with all six False only this base text remains.
            hardwareLockText = eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7530)
            If e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.eYQG4XEEJU Then hardwareLockText = hardwareLockText & eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7540)
            If e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.e9MGAR0Sd6 Then hardwareLockText = hardwareLockText & eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7556)
            If e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.eg9GN1PSP1 Then hardwareLockText = hardwareLockText & eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7568)
            If e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.eCHrnUx5tc Then hardwareLockText = hardwareLockText & eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7582)
            If e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.e7TGykQ2FC Then hardwareLockText = hardwareLockText & eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7596)
            If e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.eJfrDMwZlF Then hardwareLockText = hardwareLockText & eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7610)
        End If
        lblHardwareLockEnabled.Text = hardwareLockText
        lblHardwareIDLabel.Visible = hardwareLockEnabled
        lblHardwareID.Visible = hardwareLockEnabled
        ' The ID text is assigned even when the labels are hidden, so it is already current when
        ' they are shown again.
        lblHardwareID.Text = e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.HardwareID

        ' Chooses between two fixed texts by eNWGtBihNp.
        lblTrialRestricted.Text = If(e53sGDWUquTZ2BGJMby.eutILNWPPrm9fif6OtH.eT8Ly09XRq.eNWGtBihNp, eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7644), eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7636))
    End Sub

    ''' <summary>
    ''' Sets the debug button caption by inserting one of two texts, chosen by the saved
    ''' LicenseDebug setting, into a format text.
    ''' </summary>
    Private Sub UpdateLicenseDebugButtonText()
        btnToggleLicenseDebug.Text = String.Format(eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7654), If(My.Settings.LicenseDebug, eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7742), eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(7726)))
    End Sub
#End Region

#Region "Event Handler"
    ''' <summary>
    ''' Refreshes the data before switching, so the selected tab never shows stale values.
    ''' </summary>
    Private Sub btnShowCurrentLicense_Click(sender As Object, e As System.EventArgs) Handles btnShowCurrentLicense.Click
        ShowCurrentLicenseInformation()
        ' The tab is looked up by a string key; if the key does not match, Tabs throws instead of
        ' switching.
        UltraTabControl1.SelectedTab = UltraTabControl1.Tabs(eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(8032))
    End Sub

    Private Sub btnDeactivateLicenseAndCopyToClipboard_Click(sender As Object, e As System.EventArgs) Handles btnDeactivateLicenseAndCopyToClipboard.Click
        DeactivateLicenseAndCopyToClipboard()
    End Sub

    Private Sub btnBackToRegistration_Click(sender As Object, e As System.EventArgs) Handles btnBackToRegistration.Click
        ' Switches back by key without changing any license data.
        UltraTabControl1.SelectedTab = UltraTabControl1.Tabs(eiF7nlaTe5Kfgnd2nK.eIYFyPN6SPJuwLsG2P.e8geY7qrUI(8066))
    End Sub

    Private Sub btnSendRegistrationEmail_Click(sender As Object, e As System.EventArgs) Handles btnSendRegistrationEmail.Click
        SendRegistrationEmail(eqB8FSiBwX)
    End Sub
#End Region

End Class
