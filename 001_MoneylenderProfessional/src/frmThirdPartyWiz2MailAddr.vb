' Lets a wizard page edit six mailing-address values held in the inherited tp record. When the
' base form raises ThirdParty_Set, each value is copied from tp into its text box, and WriteData
' copies the boxes back under the same keys, so both key lists must stay in step.
#Region " Imports... "
#End Region

#Region " Delegate... "
Partial Public Class frmThirdPartyWiz2MailAddr
    Inherits frmThirdPartyWizTemplate

#End Region

#Region " ThirdParty_Set... "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
#End Region

#Region " VerifyDialog ... "
    Protected Overrides Sub VerifyDialog()
    End Sub
#End Region

#Region " WriteData... "
    Protected Overrides Sub WriteData()

        tp.Item("MailingAddress") = txtMailingAddress.Text
        tp.Item("MailingAddress2") = txtMailingAddress2.Text
        tp.Item("MailingCity") = txtMailingCity.Text
        tp.Item("MailingState") = txtMailingState.Text
        tp.Item("MailingCountry") = txtMailingCountry.Text
        tp.Item("MailingPostalCode") = txtMailingPostalCode.Text

    End Sub
#End Region

#Region " ThirdParty_Set... "
    Private Sub frmThirdPartyWiz2MailAddr_ThirdParty_Set() Handles MyBase.ThirdParty_Set

        ' This handler runs when the base form raises ThirdParty_Set, so tp is read here rather
        ' than in the constructor.
        txtMailingAddress.Text = CStr(tp.Item("MailingAddress"))
        txtMailingAddress2.Text = CStr(tp.Item("MailingAddress2"))
        txtMailingCity.Text = CStr(tp.Item("MailingCity"))
        txtMailingState.Text = CStr(tp.Item("MailingState"))
        txtMailingCountry.Text = CStr(tp.Item("MailingCountry"))
        txtMailingPostalCode.Text = CStr(tp.Item("MailingPostalCode"))

    End Sub
#End Region

#Region " Private Stuff ... "
    Private Sub SelectAllOnFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles txtMailingAddress.Enter, txtMailingAddress2.Enter, txtMailingCity.Enter, txtMailingState.Enter, txtMailingCountry.Enter, txtMailingPostalCode.Enter


        ' These calls are late-bound on sender, so every handled control must expose
        ' SelectionStart, SelectionLength and Text; selecting all of the text lets typing replace
        ' the old value.
        sender.SelectionStart = 0
        sender.SelectionLength = Len(sender.Text)

    End Sub
#End Region

End Class
