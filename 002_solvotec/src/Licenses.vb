' Saves the user's answer to the license prompt in persisted application settings, then hides the
' form with OK for agreement or No for refusal.
Imports Infragistics.Win.Misc

Public Class Licenses

    Private Sub btnAgree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgree.Click
        My.Settings.LicenseAgree = True
        My.Settings.Save()
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub btnDisagree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisagree.Click
        My.Settings.LicenseAgree = False
        My.Settings.Save()
        Me.DialogResult = DialogResult.No
        Me.Hide()
    End Sub
End Class
