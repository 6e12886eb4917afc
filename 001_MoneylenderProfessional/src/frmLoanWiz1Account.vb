''' <summary>
''' Step 1 of the loan wizard: the loan's account number.
''' </summary>
Public Class frmLoanWiz1Account
    Inherits frmLoanWizTemplate

    Private bAutoNumber As Boolean
    Private svAutoNumber As String

    ''' <summary>When True, an empty account number is filled with AutoNumberValue.</summary>
    Public Property AutoNumberEnabled() As Boolean
        Get
            Return bAutoNumber
        End Get
        Set(ByVal Value As Boolean)
            bAutoNumber = Value
            FillAutoNumber()
        End Set
    End Property

    ''' <summary>The next free account number, already formatted.</summary>
    Public Property AutoNumberValue() As String
        Get
            Return svAutoNumber
        End Get
        Set(ByVal Value As String)
            svAutoNumber = Value
            FillAutoNumber()
        End Set
    End Property

    ''' <summary>
    ''' Only a loan without an account number gets the automatic one, so an existing loan, or one
    ''' reached again through Back, keeps its number.
    ''' </summary>
    Private Sub FillAutoNumber()
        If bAutoNumber And Len(txtAccountNumber.Text) = 0 Then txtAccountNumber.Text = svAutoNumber
    End Sub

    Private Sub frmLoanWiz1Account_Loan_Set() Handles Me.Loan_Set
        txtAccountNumber.Text = CStr(ln("AccountNumber"))
        FillAutoNumber()
    End Sub

    Private Sub txtAccountNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAccountNumber.TextChanged
        VerifyDialog()
    End Sub

    Protected Overrides Sub VerifyDialog()
        If Len(txtAccountNumber.Text) > 0 Then
            EnableNext = ButtonEnableStates.Enabled
        Else
            EnableNext = ButtonEnableStates.Disabled
        End If
    End Sub

    Protected Overrides Sub WriteData()
        ln("AccountNumber") = txtAccountNumber.Text
    End Sub

    Private Sub SelectAllOnFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAccountNumber.Enter
        txtAccountNumber.SelectAll()
    End Sub
End Class
