''' <summary>
''' A wizard page that edits the name fields of a third-party record held in tp, which it shares
''' with the base template. When ThirdParty_Set is raised, the record's values are copied into the
''' textboxes, and WriteData copies them back. Edits to the first name, last name, company or
''' payable-to box re-run VerifyDialog, which enables or disables Next and Finish together.
''' </summary>
Public Class frmThirdPartyWiz1Name
    Inherits frmThirdPartyWizTemplate

    Protected Overloads Overrides Sub VerifyDialog()
        'Make sure there is something in the name, company or payable to fields
        'before enabling the next and finish buttons.

        If Len(txtFirstName.Text) > 0 _
        Or Len(txtLastName.Text) > 0 _
        Or Len(txtCompany.Text) > 0 _
        Or Len(txtPayableTo.Text) > 0 Then
            EnableNext = ButtonEnableStates.Enabled
            EnableFinish = ButtonEnableStates.Enabled 'this enables the finish button
        Else
            EnableNext = ButtonEnableStates.Disabled
            EnableFinish = ButtonEnableStates.Disabled 'this disables the finish button
        End If
    End Sub

    Protected Overloads Overrides Sub WriteData()

        ' The middle name is saved here as well, even though it never counts toward enabling the
        ' buttons.
        tp("FirstName") = txtFirstName.Text
        tp("MiddleName") = txtMiddleName.Text
        tp("LastName") = txtLastName.Text
        tp("Company") = txtCompany.Text
        tp("PayableTo") = txtPayableTo.Text

    End Sub

    Private Sub frmThirdPartyWiz1Name_ThirdParty_Set() Handles Me.ThirdParty_Set
        txtFirstName.Text = tp("FirstName")
        txtMiddleName.Text = tp("MiddleName")
        txtLastName.Text = tp("LastName")
        txtCompany.Text = tp("Company")
        txtPayableTo.Text = tp("PayableTo")
    End Sub

    Private Sub SelectAllOnFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCompany.Enter, txtFirstName.Enter, txtLastName.Enter, txtMiddleName.Enter, txtPayableTo.Enter
        ' sender is typed Object, so these members are resolved at run time; starting at 0 and
        ' spanning the full text length selects the whole entry, so typing replaces it.
        sender.SelectionStart = 0
        sender.SelectionLength = Len(sender.Text)
    End Sub

    Private Sub txtPayableTo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCompany.TextChanged, txtFirstName.TextChanged, txtLastName.TextChanged, txtPayableTo.TextChanged
        ' The middle name box is not wired to this handler because it cannot change the button
        ' state.
        VerifyDialog()
    End Sub
End Class
