''' <summary>
''' Wizard page that lets the user override the maturation date. On Loan_Set it loads the stored
''' date, keeps the picker from going earlier than FirstPayment and chooses the explanatory message
''' by loan type. Next is enabled only when the date is on or after FirstPayment. WriteData stores
''' just the date part of the picker value.
''' </summary>
Public Class frmLoanWiz5bMaturation
    Inherits frmLoanWizTemplate

    Private Sub dtCreated_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtMature.ValueChanged
        VerifyDialog()
    End Sub

    Protected Overrides Sub VerifyDialog()
        If dtMature.Value >= ln("FirstPayment") Then
            EnableNext = ButtonEnableStates.Enabled
        Else
            EnableNext = ButtonEnableStates.Disabled
        End If
    End Sub
    Protected Overrides Sub WriteData()
        ln("MaturationDate") = CDate(dtMature.Value.Date)
    End Sub

    Private Sub frmLoanWiz5bMaturation_Loan_Set() Handles Me.Loan_Set
        dtMature.Value = CDate(ln("MaturationDate"))
        dtMature.MinDate = CDate(ln("FirstPayment"))
        If CByte(ln("LoanType")) = 3 Then
            lblMsg.Text = "This is a variable/variable loan.  Please tell us when you expect the loan to be fully paid off.  This date is used for creating reports, and to set an end where the interest calculator will stop."
        Else
            lblMsg.Text = "Moneylender has chosen the maturation date based on the payment count and frequency.  In some cases you may wish to choose a different maturation date. (For example, setting a maturation date earlier will create a balloon payment scenario.)"
        End If
    End Sub
End Class
