''' <summary>
''' A wizard step that edits a record's physical address: the ThirdParty_Set handler loads the
''' Physical fields of tp into the text boxes, WriteData saves the boxes back under the same keys,
''' and the copy button fills the boxes from the mailing address.
''' </summary>
Public Class frmThirdPartyWiz3PhysAddr
    Inherits frmThirdPartyWizTemplate

    Protected Overrides Sub VerifyDialog()
        'no verification needed, all of these fields are optional
    End Sub

    Protected Overrides Sub WriteData()
        ' Key names here must match the ones read in the ThirdParty_Set handler, or saved values
        ' won't reload.
        tp("PhysicalAddress") = txtAddress.Text
        tp("PhysicalAddress2") = txtAddress2.Text
        tp("PhysicalCity") = txtCity.Text
        tp("PhysicalState") = txtState.Text
        tp("PhysicalCountry") = txtCountry.Text
        tp("PhysicalPostalCode") = txtPostalCode.Text
    End Sub

    Private Sub frmThirdPartyWiz3PhysAddr_ThirdParty_Set() Handles Me.ThirdParty_Set
        txtAddress.Text = tp("PhysicalAddress")
        txtAddress2.Text = tp("PhysicalAddress2")
        txtCity.Text = tp("PhysicalCity")
        txtState.Text = tp("PhysicalState")
        txtCountry.Text = tp("PhysicalCountry")
        txtPostalCode.Text = tp("PhysicalPostalCode")
    End Sub

    Private Sub SelectAllOnFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress.Enter, txtAddress2.Enter, txtCity.Enter, txtState.Enter, txtCountry.Enter, txtPostalCode.Enter
        ' sender is declared as Object, so these members are resolved late at run time; each
        ' handled sender is a text box.
        sender.SelectionStart = 0
        sender.SelectionLength = Len(sender.Text)
    End Sub

    Private Sub btnCopyPhysical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyPhysical.Click
        ' Only the boxes change here; tp picks up the copied mailing values when WriteData runs.
        txtAddress.Text = tp("MailingAddress")
        txtAddress2.Text = tp("MailingAddress2")
        txtCity.Text = tp("MailingCity")
        txtState.Text = tp("MailingState")
        txtCountry.Text = tp("MailingCountry")
        txtPostalCode.Text = tp("MailingPostalCode")
    End Sub

    Private Sub txtAddress_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress.TextChanged, txtAddress2.TextChanged, txtCity.TextChanged, txtCountry.TextChanged, txtPostalCode.TextChanged, txtState.TextChanged
        ' Verification re-runs on every edit of any of the six boxes, though this form's
        ' VerifyDialog does nothing.
        VerifyDialog()
    End Sub
End Class
