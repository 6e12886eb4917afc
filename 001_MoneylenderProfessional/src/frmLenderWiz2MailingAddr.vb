''' <summary>
''' A wizard page that loads the lender's six mailing-address fields into text boxes when a lender
''' is set, and writes the box contents back under the same keys when WriteData runs.
''' </summary>
Public Class frmLenderWiz2MailingAddr

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Next and Finish are enabled from the start because no field on this page is validated.
        EnableNext = ButtonEnableStates.Enabled
        EnableBack = True
        EnableFinish = ButtonEnableStates.Enabled
        AcceptButton = WizardButtons.NextButton
    End Sub

    Protected Overrides Sub VerifyDialog()
        ' Nothing is checked here, so Next and Back stay enabled whatever the boxes contain.
        EnableNext = ButtonEnableStates.Enabled
        EnableBack = True
    End Sub

    Protected Overrides Sub WriteData()
        ' These keys match those read in the Lender_Set handler, so the values round-trip
        ' unchanged.
        lndr.Item("MailingAddress") = txtMailingAddress.Text
        lndr.Item("MailingAddress2") = txtMailingAddress2.Text
        lndr.Item("MailingCity") = txtMailingCity.Text
        lndr.Item("MailingState") = txtMailingState.Text
        lndr.Item("MailingCountry") = txtMailingCountry.Text
        lndr.Item("MailingPostalCode") = txtMailingPostalCode.Text
    End Sub

    Private Sub frmLenderWiz2MailingAddr_Lender_Set() Handles Me.Lender_Set
        txtMailingAddress.Text = lndr.Item("MailingAddress")
        txtMailingAddress2.Text = lndr.Item("MailingAddress2")
        txtMailingCity.Text = lndr.Item("MailingCity")
        txtMailingState.Text = lndr.Item("MailingState")
        txtMailingCountry.Text = lndr.Item("MailingCountry")
        txtMailingPostalCode.Text = lndr.Item("MailingPostalCode")
    End Sub
    Private Sub SelectAllOnFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMailingAddress.Enter, txtMailingAddress2.Enter, txtMailingCity.Enter, txtMailingState.Enter, txtMailingCountry.Enter, txtMailingPostalCode.Enter
        ' Sender is typed Object, so these property calls are late-bound. Selecting from 0 across
        ' the full length highlights all the text, so typing replaces it.
        sender.SelectionStart = 0
        sender.SelectionLength = Len(sender.Text)
    End Sub
End Class
