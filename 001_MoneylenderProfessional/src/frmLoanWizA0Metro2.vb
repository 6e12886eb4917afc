''' <summary>
''' Copies the loan's M2 fields and Cycle between the loan record ln and this form's controls.
''' WriteData saves each combo box's leading characters as a code and each text box verbatim. The
''' Loan_Set handler reverses this by selecting the first combo item whose prefix matches the stored
''' code.
''' </summary>
Public Class frmLoanWizA0Metro2

    Private Sub cmbSecondaryAgency_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSecondaryAgency.SelectedIndexChanged
        Dim fNoAgency As Boolean
        ' Index 0 means no agency, which disables the account box and clears it.
        fNoAgency = (cmbSecondaryAgency.SelectedIndex = 0)
        txtSecondaryAccount.Enabled = Not fNoAgency
        txtSecondaryAccount.ReadOnly = fNoAgency
        If fNoAgency Then txtSecondaryAccount.Text = ""
    End Sub

    Protected Overrides Sub WriteData()
        ' Only the code prefix is stored: one character here and two characters for the next two
        ' combos.
        ln("M2PortfolioType") = Mid(cmbPortfolioType.Text, 1, 1)
        ln("M2AccountType") = Mid(cmbAccountType.Text, 1, 2)
        ln("M2SecondaryAgencyCode") = Mid(cmbSecondaryAgency.Text, 1, 2)
        ln("M2SecondaryAgencyAccount") = txtSecondaryAccount.Text
        ln("M2MortgageID") = txtMortgageID.Text
        ln("Cycle") = txtCycle.Text
    End Sub

    Private Sub frmLoanWizA0Metro2_Loan_Set() Handles MyBase.Loan_Set
        Dim cnt As Integer
        For cnt = 0 To cmbPortfolioType.Items.Count - 1
            ' If no item matches, SelectedIndex stays unchanged and the previous selection
            ' remains.
            If Mid(CStr(cmbPortfolioType.Items(cnt)), 1, 1) = ln("M2PortfolioType") Then
                cmbPortfolioType.SelectedIndex = cnt
                Exit For
            End If
        Next
        For cnt = 0 To cmbAccountType.Items.Count - 1
            If Mid(CStr(cmbAccountType.Items(cnt)), 1, 2) = ln("M2AccountType") Then
                cmbAccountType.SelectedIndex = cnt
                Exit For
            End If
        Next
        For cnt = 0 To cmbSecondaryAgency.Items.Count - 1
            If Mid(CStr(cmbSecondaryAgency.Items(cnt)), 1, 2) = ln("M2SecondaryAgencyCode") Then
                cmbSecondaryAgency.SelectedIndex = cnt
                Exit For
            End If
        Next
        ' This assignment follows the agency loop, so text cleared when index 0 is selected is
        ' then overwritten by the stored account.
        txtSecondaryAccount.Text = CStr(ln("M2SecondaryAgencyAccount"))
        txtMortgageID.Text = CStr(ln("M2MortgageID"))
        txtCycle.Text = CStr(ln("Cycle"))
    End Sub
End Class
