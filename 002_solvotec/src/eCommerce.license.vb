' Keeps the billing part of the license dialog in step with its country, ZIP, town and two
' address-line fields. Every value change in these fields calls RefreshCustomerInvoice, so the
' invoice is rebuilt after each keystroke or selection. Each text box selects all its text when it
' gains focus and is converted to proper case when focus leaves.
Imports Microsoft.VisualBasic
Imports System, System.Collections
Imports LanraRa

Partial Public Class LicenseDialog
    Inherits System.Windows.Forms.Form

#Region " BILLING "

    ''' <summary>
    ''' Country has no text handling here; a new selection only rebuilds the invoice.
    ''' </summary>
    Private Sub cboCountry_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCountry.ValueChanged
        RefreshCustomerInvoice()
    End Sub

#Region " ADDRESS "
    Private Sub txtZIP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZIP.GotFocus
        txtZIP.SelectAll()
    End Sub

    Private Sub txtZIP_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZIP.Leave
        ' ProperCase capitalizes each word and lowercases the rest, so letters in a postcode
        ' change too: "ab1 2cd" becomes "Ab1 2cd".
        txtZIP.Text = StrConv(txtZIP.Text, VbStrConv.ProperCase)
    End Sub

    Private Sub txtZIP_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZIP.ValueChanged
        RefreshCustomerInvoice()
    End Sub
    Private Sub txtTown_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTown.GotFocus
        txtTown.SelectAll()
    End Sub

    Private Sub txtTown_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTown.LostFocus
        ' Assigning Text can raise ValueChanged, so the invoice may be rebuilt once more with the
        ' re-cased town.
        txtTown.Text = StrConv(txtTown.Text, VbStrConv.ProperCase)
    End Sub

    Private Sub txtTown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTown.ValueChanged
        RefreshCustomerInvoice()
    End Sub
    Private Sub txtAddress1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress1.GotFocus
        ' Selecting everything on entry lets typing replace the old line rather than append to it.
        txtAddress1.SelectAll()
    End Sub

    Private Sub txtAddress1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress1.LostFocus
        txtAddress1.Text = StrConv(txtAddress1.Text, VbStrConv.ProperCase)
    End Sub

    Private Sub txtAddress1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress1.ValueChanged
        RefreshCustomerInvoice()
    End Sub

    Private Sub txtAddress2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress2.GotFocus
        txtAddress2.SelectAll()
    End Sub

    Private Sub txtAddress2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress2.LostFocus
        txtAddress2.Text = StrConv(txtAddress2.Text, VbStrConv.ProperCase)
    End Sub

    Private Sub txtAddress2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress2.ValueChanged
        RefreshCustomerInvoice()
    End Sub
#End Region

#End Region

End Class
