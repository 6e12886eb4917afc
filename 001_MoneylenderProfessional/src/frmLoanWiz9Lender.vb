' Lets a loan wizard step set the loan's lender, either by creating one through the lender wizard
' or by picking one from the lender manager dialog. The chosen lender is held in lnd, and pfl must
' be set through the Portfolio property before the buttons or the Loan_Set handler use it.
' VerifyDialog turns Next and Finish on only while a lender is held. WriteData stores that
' lender's ObjectID in the loan's LenderID field, or 0 when there is none.
Imports Moneylender_Professional.MLP2
Public Class frmLoanWiz9Lender
    Inherits frmLoanWizTemplate

    Public Property Portfolio() As Portfolio
        Get
            Return pfl
        End Get
        Set(ByVal value As Portfolio)
            pfl = value
        End Set
    End Property

    Private lnd As Lender
    Private pfl As Portfolio

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        lnd = New Lender
        ' A fresh Lender is passed to the wizard to be filled in; on cancel it is dropped so the
        ' step shows no lender and Next and Finish are disabled again.
        If MLP2.Wizards.LenderWizard(lnd, pfl) = WizardResponses.Cancelled Then
            'Wizard cancelled
            lnd = Nothing
            txtLender.Text = "None Selected..."
            VerifyDialog()
            Exit Sub
        End If
        txtLender.Text = lnd.ToString
        VerifyDialog()
    End Sub

    Protected Overrides Sub VerifyDialog()
        Dim state As ButtonEnableStates = ButtonEnableStates.Disabled

        If Not IsNothing(lnd) Then
            state = ButtonEnableStates.Enabled
        End If

        EnableFinish = state
        EnableNext = state
    End Sub

    Protected Overrides Sub WriteData()

        If IsNothing(lnd) Then
            ' Zero means no lender, since Loan_Set only looks up LenderID values above zero.
            ln("LenderID") = 0
        Else
            ln("LenderID") = lnd.ObjectID
        End If

    End Sub

    Private Sub frmLoanWiz9Lender_Loan_Set() Handles MyBase.Loan_Set
        'Display an existing lender if it exists
        If ln("LenderID") > 0 Then
            ' The lookup can give Nothing, for example when the stored ID matches no lender in the
            ' portfolio; the step then shows no lender and lnd stays Nothing.
            lnd = pfl.LoanObject(ln("LenderID"), MLP2.MLP2ObjectTypes.Lender)
            If IsNothing(lnd) Then
                txtLender.Text = "None Selected..."
                Exit Sub
            End If

            txtLender.Text = lnd.ToString

        Else
            txtLender.Text = "None Selected..."
        End If
    End Sub

    Private Sub btnExisting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExisting.Click
        Dim i As New frmManageLenders
        i.FormMode = FormModes.ReturnValue
        i.Portfolio = pfl

        ' Only an OK result changes the selection; any other result keeps the current lender.
        If i.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If IsNothing(i.SelectedLender) Then
                lnd = Nothing
                txtLender.Text = "None Selected..."
                VerifyDialog()
            Else
                lnd = i.SelectedLender
                txtLender.Text = lnd.ToString
                VerifyDialog()
            End If
        End If
    End Sub
End Class
