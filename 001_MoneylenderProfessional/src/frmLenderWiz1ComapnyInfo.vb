''' <summary>
''' Wizard page for a lender's company contact details: once the lender is set, each field is copied
''' from lndr into its text box, and WriteData copies the boxes back under the same keys. Next and
''' Finish stay enabled only while the payable-to or company box holds text, and this is rechecked
''' whenever either box changes. Entering any box selects all of its text.
''' </summary>
Class frmLenderWiz1ComapnyInfo
    Inherits Moneylender_Professional.frmLenderWizTemplate

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Next and Finish start disabled until a payable-to or company value appears.
        EnableNext = ButtonEnableStates.Disabled
        EnableBack = False
        MyBase.EnableFinish = ButtonEnableStates.Disabled
        AcceptButton = WizardButtons.NextButton
    End Sub


    Protected Overrides Sub VerifyDialog()
        ' Either box alone is enough, so a company name with an empty payable-to still enables
        ' both buttons.
        If Len(txtPayableTo.Text) > 0 Or Len(txtCompany.Text) > 0 Then
            EnableNext = ButtonEnableStates.Enabled
            MyBase.EnableFinish = ButtonEnableStates.Enabled
        Else
            EnableNext = ButtonEnableStates.Disabled
            MyBase.EnableFinish = ButtonEnableStates.Disabled
        End If
    End Sub

    Protected Overrides Sub WriteData()
        lndr("PayableTo") = txtPayableTo.Text
        lndr("Company") = txtCompany.Text
        lndr("ServicePhone") = txtServicePhone.Text
        lndr("OtherPhone") = txtOtherPhone.Text
        lndr("Fax") = txtFax.Text
        lndr("EmailAddress") = txteMailAddress.Text
        lndr("Notes") = txtNotes.Text
    End Sub

    Private Sub frmLenderWiz1ComapnyInfo_Lender_Set() Handles Me.Lender_Set
        ' Filling these two boxes raises their TextChanged handlers, so the buttons reflect the
        ' loaded lender.
        txtPayableTo.Text = CStr(lndr("PayableTo"))
        txtCompany.Text = CStr(lndr("Company"))
        txtServicePhone.Text = CStr(lndr("ServicePhone"))
        txtOtherPhone.Text = CStr(lndr("OtherPhone"))
        txtFax.Text = CStr(lndr("Fax"))
        txteMailAddress.Text = CStr(lndr("EmailAddress"))
        txtNotes.Text = CStr(lndr("Notes"))
    End Sub

    Private Sub txtPayableTo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPayableTo.TextChanged
        VerifyDialog()
    End Sub

    Private Sub txtCompany_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCompany.TextChanged
        VerifyDialog()
    End Sub

    Private Sub SelectAllOnFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        txtFax.Enter, txteMailAddress.Enter, txtOtherPhone.Enter, _
        txtServicePhone.Enter, txtCompany.Enter, txtPayableTo.Enter, txtNotes.Enter
        ' sender is typed as Object, so these calls are late-bound and work for any of the handled
        ' text boxes.
        sender.SelectionStart = 0
        sender.SelectionLength = Len(sender.Text)
    End Sub

End Class
