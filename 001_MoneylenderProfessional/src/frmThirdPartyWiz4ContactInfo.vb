''' <summary>
''' Wizard page for a third party's contact details: when ThirdParty_Set fires, the five text boxes
''' are filled from the matching ThirdParty keys, and WriteData copies them back under the same
''' keys. VerifyDialog is overridden empty, so no entry is rejected.
''' </summary>
Public Class frmThirdPartyWiz4ContactInfo
    Inherits Moneylender_Professional.frmThirdPartyWizTemplate


    Protected Overrides Sub VerifyDialog()
    End Sub

    Protected Overrides Sub WriteData()
        ThirdParty("DayPhone") = txtDayPhone.Text
        ThirdParty("EveningPhone") = txtEveningPhone.Text
        ThirdParty("OtherPhone") = txtOtherPhone.Text
        ThirdParty("Fax") = txtFax.Text
        ThirdParty("EmailAddress") = txteMailAddress.Text
    End Sub

    Private Sub frmThirdPartyWiz4ContactInfo_ThirdParty_Set() Handles Me.ThirdParty_Set
        txtDayPhone.Text = ThirdParty("DayPhone")
        txtEveningPhone.Text = ThirdParty("EveningPhone")
        txtOtherPhone.Text = ThirdParty("OtherPhone")
        txtFax.Text = ThirdParty("Fax")
        txteMailAddress.Text = ThirdParty("EmailAddress")
    End Sub

    Private Sub SelectAllOnFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txteMailAddress.Enter, txtFax.Enter, txtOtherPhone.Enter, txtEveningPhone.Enter, txtDayPhone.Enter
        ' sender is late bound, so one handler serves all five boxes; selecting the whole text on
        ' entry lets typing replace the old value.
        sender.SelectionStart = 0
        sender.SelectionLength = Len(sender.Text)
    End Sub
End Class
