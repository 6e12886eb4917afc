''' <summary>
''' Wizard page that edits a borrower's physical address. When the base class raises Borrower_Set,
''' the six text boxes are filled from the borrower record bwr, and WriteData copies them back under
''' matching keys. A button can prefill the boxes from the same record's mailing fields. Next and
''' Finish stay enabled throughout, so every field may be left blank.
''' </summary>
Public Class frmBwr3PhysAddr
	Inherits frmBwrWizTemplate

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		EnableNext = ButtonEnableStates.Enabled
		EnableFinish = ButtonEnableStates.Enabled
		EnableBack = True
		' Pressing Enter anywhere on the page acts as the Next button.
		AcceptButton = WizardButtons.NextButton

	End Sub

    Protected Overrides Sub VerifyDialog()
        EnableNext = ButtonEnableStates.Enabled
        EnableFinish = ButtonEnableStates.Enabled
    End Sub

    Protected Overrides Sub WriteData()
        bwr("PhysicalAddress") = txtPhysicalAddress.Text
        bwr("Physicaladdress2") = txtPhysicalAddress2.Text
        bwr("PhysicalCity") = txtPhysicalCity.Text
        bwr("PhysicalState") = txtPhysicalState.Text
        bwr("PhysicalCountry") = txtPhysicalCountry.Text
        bwr("PhysicalPostalCode") = txtPhysicalPostalCode.Text
    End Sub

    Private Sub frmBwr3PhysAddr_Borrower_Set() Handles MyBase.Borrower_Set
        txtPhysicalAddress.Text = bwr("PhysicalAddress")
        txtPhysicalAddress2.Text = bwr("PhysicalAddress2")
        txtPhysicalCity.Text = bwr("PhysicalCity")
        txtPhysicalState.Text = bwr("PhysicalState")
        txtPhysicalCountry.Text = bwr("PhysicalCountry")
        txtPhysicalPostalCode.Text = bwr("PhysicalPostalCode")
    End Sub

    ''' <summary>
    ''' Copied values live only in the text boxes until WriteData stores them.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyMailing.Click
        txtPhysicalAddress.Text = bwr("MailingAddress")
        txtPhysicalAddress2.Text = bwr("MailingAddress2")
        txtPhysicalCity.Text = bwr("MailingCity")
        txtPhysicalState.Text = bwr("MailingState")
        txtPhysicalCountry.Text = bwr("MailingCountry")
        txtPhysicalPostalCode.Text = bwr("MailingPostalCode")
    End Sub

    Private Sub SelectAllOnFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtPhysicalAddress.Enter, _
     txtPhysicalAddress2.Enter, _
     txtPhysicalCity.Enter, _
     txtPhysicalState.Enter, _
     txtPhysicalPostalCode.Enter, _
     txtPhysicalCountry.Enter
        sender.SelectionStart = 0
        ' Selects the whole text, for example all 7 characters of "Main St", so typing replaces
        ' it.
        sender.SelectionLength = Len(sender.Text)
    End Sub
End Class
