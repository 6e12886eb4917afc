''' <summary>
''' Shows and edits a borrower's occupation and employer address in a wizard page, moving ten text
''' values between the page's textboxes and the bwr record. The Borrower_Set handler fills the boxes
''' from bwr, and WriteData copies them back under the same keys. VerifyDialog puts no condition on
''' Next or Finish, so no field is required. Entering any box selects its whole text.
''' </summary>
Public Class frmBwrWiz9Employer

    ''' <summary>
    ''' Next and Finish start enabled and the Enter key acts as Next, so the page can be passed
    ''' untouched.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        EnableNext = ButtonEnableStates.Enabled
        EnableBack = True
        EnableFinish = ButtonEnableStates.Enabled
        AcceptButton = WizardButtons.NextButton

    End Sub

    ''' <summary>
    ''' Checks nothing and re-enables both buttons, so empty fields are accepted.
    ''' </summary>
    Protected Overrides Sub VerifyDialog()

        EnableNext = ButtonEnableStates.Enabled
        EnableFinish = ButtonEnableStates.Enabled

    End Sub

    ''' <summary>
    ''' These ten keys must match those read in the Borrower_Set handler, or a value would not
    ''' round-trip.
    ''' </summary>
    Protected Overrides Sub WriteData()

        bwr("Occupation") = Me.txtOccupation.Text
        bwr("EmployerName") = Me.txtEmployerName.Text
        bwr("EmployerAddress") = Me.txtEmployerAddress.Text
        bwr("EmployerAddress2") = Me.txtEmployerAddress2.Text
        bwr("EmployerCity") = Me.txtEmployerCity.Text
        bwr("EmployerState") = Me.txtEmployerState.Text
        bwr("EmployerStateCode") = Me.txtEmployerStateCode.Text
        bwr("EmployerPostalCode") = Me.txtEmployerPostalCode.Text
        bwr("EmployerCountry") = Me.txtEmployerCountry.Text
        bwr("EmployerCountryCode") = Me.txtEmployerCountryCode.Text

    End Sub

    Private Sub frmBwrWiz2MailAddr_Borrower_Set() Handles Me.Borrower_Set

        Me.txtOccupation.Text = bwr("Occupation")
        Me.txtEmployerName.Text = bwr("EmployerName")
        Me.txtEmployerAddress.Text = bwr("EmployerAddress")
        Me.txtEmployerAddress2.Text = bwr("EmployerAddress2")
        Me.txtEmployerCity.Text = bwr("EmployerCity")
        Me.txtEmployerState.Text = bwr("EmployerState")
        Me.txtEmployerStateCode.Text = bwr("EmployerStateCode")
        Me.txtEmployerPostalCode.Text = bwr("EmployerPostalCode")
        Me.txtEmployerCountry.Text = bwr("EmployerCountry")
        Me.txtEmployerCountryCode.Text = bwr("EmployerCountryCode")

    End Sub
    ''' <summary>
    ''' sender is late-bound, so each listed control needs SelectionStart, SelectionLength and Text;
    ''' for "Clerk" the selection runs from 0 over length 5, so typing replaces it.
    ''' </summary>
    Private Sub SelectAllOnFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOccupation.Enter, txtEmployerName.Enter, txtEmployerPostalCode.Enter, txtEmployerCountry.Enter, txtEmployerState.Enter, txtEmployerAddress.Enter, txtEmployerAddress2.Enter, txtEmployerCity.Enter, txtEmployerStateCode.Enter, txtEmployerCountryCode.Enter

        sender.SelectionStart = 0
        sender.SelectionLength = Len(sender.Text)

    End Sub

End Class
