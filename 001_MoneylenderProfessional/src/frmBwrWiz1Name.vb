''' <summary>
''' Wizard page for a borrower's name and ID. When Borrower_Set fires, it loads the fields of bwr
''' into its controls. Next and Finish stay enabled only while first name, last name, company or SSN
''' has text. WriteData copies the controls back into bwr and tags a change whenever the name or the
''' SSN differs.
''' </summary>
Public Class frmBwrWiz1Name

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        EnableNext = ButtonEnableStates.Enabled
        EnableFinish = ButtonEnableStates.Enabled
        EnableBack = False
        ' Pressing Enter on this page acts as the Next button.
        AcceptButton = WizardButtons.NextButton
    End Sub

    Private Sub frmBwrWiz1Name_Borrower_Set() Handles Me.Borrower_Set
        With bwr
            txtFirstName.Text = .Item("FirstName")
            txtMiddleName.Text = .Item("MiddleName")
            txtLastName.Text = .Item("LastName")
            txtSSN.Text = .Item("SSN")
            txtCompany.Text = .Item("Company")
            txtNotes.Text = .Item("Notes")
            If .Item("IsSSN") Then
                rbSSN.Checked = True
            Else
                rbOtherID.Checked = True
            End If
            dtDOB.Value = .Item("DOB")
        End With
    End Sub

    Protected Overrides Sub VerifyDialog()
        ' Middle name and notes do not count here: with only a company such as "Acme", both
        ' buttons are enabled, and with all four boxes empty, both are disabled.
        If Len(txtFirstName.Text) > 0 Or Len(txtLastName.Text) > 0 Or Len(txtCompany.Text) > 0 _
            Or Len(txtSSN.Text) > 0 Then
            EnableNext = ButtonEnableStates.Enabled
            EnableFinish = ButtonEnableStates.Enabled
        Else
            EnableNext = ButtonEnableStates.Disabled
            EnableFinish = ButtonEnableStates.Disabled
        End If
    End Sub

    Protected Overrides Sub WriteData()
        With bwr
            ' Compare before assigning, because once the new text is stored the old value is gone
            ' and no change could be noted; one "N" tag covers all three name parts.
            If .Item("FirstName") <> txtFirstName.Text Or .Item("MiddleName") <> txtMiddleName.Text _
            Or .Item("LastName") <> txtLastName.Text Then .NoteChange("N"c)
            .Item("FirstName") = txtFirstName.Text
            .Item("MiddleName") = txtMiddleName.Text
            .Item("LastName") = txtLastName.Text
            If .Item("SSN") <> txtSSN.Text Then .NoteChange("S"c)
            .Item("SSN") = txtSSN.Text
            .Item("Company") = txtCompany.Text
            .Item("Notes") = txtNotes.Text
            .Item("IsSSN") = rbSSN.Checked
            .Item("DOB") = dtDOB.Value
        End With
    End Sub

    ''' <summary>
    ''' Only the four boxes that VerifyDialog tests are wired here.
    ''' </summary>
    Private Sub txtFirstName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFirstName.TextChanged, txtLastName.TextChanged, txtSSN.TextChanged, txtCompany.TextChanged
        VerifyDialog()
    End Sub

    Private Sub txtFirstName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFirstName.Enter, txtMiddleName.Enter, txtLastName.Enter, txtCompany.Enter, txtNotes.Enter
        'select whole presets when get focus, to avoid unneeded deletion
        sender.SelectionStart = 0
        ' The SSN box is not in this handler's list, so it keeps the caret where the user clicks.
        sender.SelectionLength = Len(sender.Text)
    End Sub

    Private Sub LabelCompany_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelCompany.Enter
        ' A label takes no input: focus goes on to the company box after it.
        txtCompany.Focus()
    End Sub
End Class
