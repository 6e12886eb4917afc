''' <summary>
''' Edits a borrower's mailing address as one wizard page. When Borrower_Set fires, six mailing
''' fields are copied from bwr into their textboxes. WriteData compares each textbox with its stored
''' field, calls NoteChange once if any differs, then writes all six back. With no required field,
''' Next and Finish stay enabled at construction and on every VerifyDialog call, and entering any
''' textbox selects all of its text.
''' </summary>
Public Class frmBwrWiz2MailAddr
    Inherits frmBwrWizTemplate

#Region " WizForm Overrides"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.EnableNext = ButtonEnableStates.Enabled
        Me.EnableBack = True
        Me.EnableFinish = ButtonEnableStates.Enabled
        Me.AcceptButton = WizardButtons.NextButton
    End Sub
#End Region

#Region " Abstract Methods "

    Protected Overrides Sub VerifyDialog()
        ' there are no mandatory fields
        Me.EnableNext = ButtonEnableStates.Enabled
        Me.EnableFinish = ButtonEnableStates.Enabled
    End Sub

    Protected Overrides Sub WriteData()
        ' change flag if required
        If bwr("MailingAddress") <> Me.txtMailingAddress.Text Or _
           bwr("MailingAddress2") <> Me.txtMailingAddress2.Text Or _
           bwr("MailingCity") <> Me.txtMailingCity.Text Or _
           bwr("MailingState") <> Me.txtMailingState.Text Or _
           bwr("MailingCountry") <> Me.txtMailingCountry.Text Or _
           bwr("MailingPostalCode") <> Me.txtMailingPostalCode.Text Then
            ' NoteChange runs only once, however many of the six fields differ, and this check
            ' must come before the writes below, because afterwards every field would equal its
            ' textbox and no change would be noted.
            bwr.NoteChange("A"c)
        End If

        ' update fields
        bwr("MailingAddress") = Me.txtMailingAddress.Text
        bwr("MailingAddress2") = Me.txtMailingAddress2.Text
        bwr("MailingCity") = Me.txtMailingCity.Text
        bwr("MailingState") = Me.txtMailingState.Text
        bwr("MailingCountry") = Me.txtMailingCountry.Text
        bwr("MailingPostalCode") = Me.txtMailingPostalCode.Text
    End Sub

    Private Sub frmBwrWiz2MailAddr_Borrower_Set() Handles Me.Borrower_Set
        Me.txtMailingAddress.Text = CStr(bwr("MailingAddress"))
        Me.txtMailingAddress2.Text = CStr(bwr("MailingAddress2"))
        Me.txtMailingCity.Text = CStr(bwr("MailingCity"))
        Me.txtMailingState.Text = CStr(bwr("MailingState"))
        Me.txtMailingCountry.Text = CStr(bwr("MailingCountry"))
        Me.txtMailingPostalCode.Text = CStr(bwr("MailingPostalCode"))
    End Sub
#End Region

#Region " Clear Old Text When User Enters A Textbox"
    Private Sub SelectAllOnFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMailingAddress.Enter, txtMailingAddress2.Enter, txtMailingCity.Enter, txtMailingState.Enter, txtMailingCountry.Enter, txtMailingPostalCode.Enter
        ' sender is late-bound, so one handler serves whichever of the six textboxes raised Enter;
        ' for an empty box, Len gives 0 and nothing is selected.
        sender.SelectionStart = 0
        sender.SelectionLength = Len(sender.Text)
    End Sub
#End Region
End Class
