''' <summary>
''' Step 4 of the loan wizard: the loan's structure. Each radio button's Tag holds its LoanTypes
''' value; later steps read ln("LoanType") to choose which pages follow.
''' </summary>
Public Class frmLoanWiz4Type
    Inherits frmLoanWizTemplate

    Private Function TypeButtons() As RadioButton()
        Return New RadioButton() {rbFixedTerm, rbFixedSchedule, rbVariable, rbFlexible, rbUpFront}
    End Function

    ''' <summary>A loan whose type is Unspecified has no button checked.</summary>
    Private Sub frmLoanWiz4Type_Loan_Set() Handles Me.Loan_Set
        For Each rb As RadioButton In TypeButtons()
            rb.Checked = (CByte(rb.Tag) = CByte(ln("LoanType")))
        Next
    End Sub

    Private Sub rbFixedTerm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbFixedTerm.CheckedChanged, _
            rbFixedSchedule.CheckedChanged, rbVariable.CheckedChanged, rbFlexible.CheckedChanged, rbUpFront.CheckedChanged
        VerifyDialog()
    End Sub

    Protected Overrides Sub VerifyDialog()
        EnableNext = ButtonEnableStates.Disabled
        For Each rb As RadioButton In TypeButtons()
            If rb.Checked Then EnableNext = ButtonEnableStates.Enabled
        Next
    End Sub

    Protected Overrides Sub WriteData()
        For Each rb As RadioButton In TypeButtons()
            If rb.Checked Then ln("LoanType") = CByte(rb.Tag)
        Next
    End Sub
End Class
