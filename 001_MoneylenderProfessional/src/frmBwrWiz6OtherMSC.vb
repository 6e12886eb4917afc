Imports TWUtilities40
Imports TWControls40

''' <summary>
''' Wizard page that moves a borrower's credit score and card details between its controls and the
''' bwr record.
''' </summary>
Public Class frmBwrWiz6OtherMSC
    Inherits frmBwrWizTemplate

    Public Sub New()
        InitializeComponent()

        ' Pressing Enter triggers the wizard's Next button, and Next, Back and Finish all start
        ' enabled.
        Me.AcceptButton = WizardButtons.NextButton
        Me.EnableNext = ButtonEnableStates.Enabled
        Me.EnableBack = True
        Me.EnableFinish = ButtonEnableStates.Enabled

    End Sub

    Protected Overrides Sub VerifyDialog()

        ' No field is checked here, so validation always leaves Next and Finish enabled.
        Me.EnableNext = ButtonEnableStates.Enabled
        Me.EnableFinish = ButtonEnableStates.Enabled

    End Sub

    Protected Overrides Sub WriteData()

        ' Writes to the same five bwr keys that the Borrower_Set handler reads, so the two lists
        ' must stay in step.
        bwr("CreditScore") = nmCreditScore.Value
        bwr("CCNumber") = txtCCNumber.Text
        bwr("CCExpiration") = txtExpiration.Text
        bwr("CCSecurity") = txtCCSecurity.Text
        bwr("CCName") = txtCCname.Text

    End Sub


    Private Sub frmBwrWiz6OtherMSC_Borrower_Set() Handles MyBase.Borrower_Set

        ' Runs each time the base form raises Borrower_Set; values are assigned as they are, with
        ' no conversion or empty check.
        nmCreditScore.Value = bwr("CreditScore")
        txtCCNumber.Text = bwr("CCNumber")
        txtExpiration.Text = bwr("CCExpiration")
        txtCCSecurity.Text = bwr("CCSecurity")
        txtCCname.Text = bwr("CCName")

    End Sub


    Private Sub nmCreditScore_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles nmCreditScore.Leave

        'Work-around for bug in .NET NumericUpDown Control
        nmCreditScore.Value = nmCreditScore.Value

    End Sub


    ''' <summary>
    ''' Because sender is late-bound, every control in this Handles list must provide both
    ''' Select(start, length) and Text.
    ''' </summary>
    Private Sub SelectAllOnFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCCname.Enter, txtCCNumber.Enter, txtCCSecurity.Enter, txtCCSecurity.Enter, nmCreditScore.Enter, txtExpiration.Enter

        'Select all text in the textbox... whether by mouse or keyboard focus
        sender.Select(0, Len(sender.Text))

    End Sub
End Class
