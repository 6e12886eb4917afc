''' <summary>
''' Borrower contact-details wizard page: on Borrower_Set the five text boxes load the bwr record's
''' phone, fax and email fields, and WriteData copies their text back into the same fields. Next and
''' Finish are enabled at construction and again in VerifyDialog, so nothing entered here blocks
''' moving on.
''' </summary>
Public Class frmBwrWiz4ContactInfo

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        EnableNext = ButtonEnableStates.Enabled
        EnableBack = True
        EnableFinish = ButtonEnableStates.Enabled
        ' Pressing Enter anywhere on the page acts as Next.
        Me.AcceptButton = WizardButtons.NextButton
        'Add any initialization after the InitializeComponent() call

    End Sub

    Protected Overrides Sub VerifyDialog()
        EnableNext = ButtonEnableStates.Enabled
        EnableFinish = ButtonEnableStates.Enabled
    End Sub

    Protected Overrides Sub WriteData()
        bwr("Dayphone") = txtDayPhone.Text
        bwr("EveningPhone") = txtEveningPhone.Text
        bwr("OtherPhone") = txtOtherPhone.Text
        bwr("Fax") = txtFax.Text
        bwr("Emailaddress") = txtEmailAddress.Text
    End Sub

    Private Sub frmBwrWiz4ContactInfo_Borrower_Set() Handles MyBase.Borrower_Set
        txtDayPhone.Text = bwr("Dayphone")
        txtEveningPhone.Text = bwr("EveningPhone")
        txtOtherPhone.Text = bwr("OtherPhone")
        txtFax.Text = bwr("Fax")
        txtEmailAddress.Text = bwr("EmailAddress")
    End Sub

    ''' <summary>
    ''' One Enter handler serves all five boxes, and selecting the whole text lets typing replace
    ''' the old value.
    ''' </summary>
    Private Sub SelectAllOnFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDayPhone.Enter, txtEveningPhone.Enter, txtOtherPhone.Enter, txtFax.Enter, txtEmailAddress.Enter
        Dim tb As Object
        tb = sender
        tb.SelectionStart = 0
        tb.SelectionLength = Len(tb.Text)
    End Sub

End Class
