''' <summary>
''' The loan's two user-defined fields. The loan wizard shows it near the end; the main window's
''' Edit Custom Values shows it alone.
''' </summary>
Public Class frmLoanWizA1Custom
    Inherits frmLoanWizTemplate

    ''' <summary>The portfolio's caption for the loan's first custom field.</summary>
    Public WriteOnly Property Custom1() As String
        Set(ByVal NewName As String)
            lblCustom1.Text = NewName + ":"
        End Set
    End Property

    Public WriteOnly Property Custom2() As String
        Set(ByVal NewName As String)
            lblCustom2.Text = NewName + ":"
        End Set
    End Property

    ''' <summary>
    ''' True when the extended notes page follows this one, so Next leads on. Otherwise this is
    ''' the last page and only Finish is offered.
    ''' </summary>
    Public WriteOnly Property ExtendedFields() As Boolean
        Set(ByVal Value As Boolean)
            If Value Then
                EnableNext = ButtonEnableStates.Enabled
                EnableFinish = ButtonEnableStates.Hidden
                AcceptButton = WizardButtons.NextButton
            Else
                EnableNext = ButtonEnableStates.Hidden
                EnableFinish = ButtonEnableStates.Enabled
                AcceptButton = WizardButtons.FinishButton
            End If
        End Set
    End Property

    Private Sub frmLoanWizA1Custom_Loan_Set() Handles Me.Loan_Set
        txtCustom1.Text = CStr(ln("Custom1"))
        txtCustom2.Text = CStr(ln("Custom2"))
    End Sub

    Protected Overrides Sub WriteData()
        ln("Custom1") = txtCustom1.Text
        ln("Custom2") = txtCustom2.Text
    End Sub

    Private Sub SelectAllOnFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustom1.Enter, txtCustom2.Enter
        sender.SelectionStart = 0
        sender.SelectionLength = Len(sender.Text)
    End Sub
End Class
