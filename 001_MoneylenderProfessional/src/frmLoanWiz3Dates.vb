''' <summary>
''' Step 3 of the loan wizard: the open date, the day interest starts and the first payment date.
''' </summary>
Public Class frmLoanWiz3Dates
    Inherits frmLoanWizTemplate

    Private Sub frmLoanWiz3Dates_Loan_Set() Handles Me.Loan_Set
        dtOpen.Value = CDate(ln("OpenDate"))
        dtInterest.Value = CDate(ln("FirstInterest"))
        dtPayment.Value = CDate(ln("FirstPayment"))
    End Sub

    Private Sub dtOpen_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtOpen.ValueChanged, dtInterest.ValueChanged, dtPayment.ValueChanged
        VerifyDialog()
    End Sub

    ''' <summary>
    ''' Interest cannot start before the loan opens, and the first payment cannot come before
    ''' interest starts.
    ''' </summary>
    Protected Overrides Sub VerifyDialog()
        If dtInterest.Value.Date >= dtOpen.Value.Date And dtPayment.Value.Date >= dtInterest.Value.Date Then
            EnableNext = ButtonEnableStates.Enabled
        Else
            EnableNext = ButtonEnableStates.Disabled
        End If
    End Sub

    Protected Overrides Sub WriteData()
        ' Only the date parts are stored.
        ln("OpenDate") = dtOpen.Value.Date
        ln("FirstInterest") = dtInterest.Value.Date
        ln("FirstPayment") = dtPayment.Value.Date
    End Sub
End Class
