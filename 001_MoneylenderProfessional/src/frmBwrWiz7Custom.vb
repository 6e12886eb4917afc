Public Class frmBwrWiz7Custom
    Inherits frmBwrWizTemplate

    ''' <summary>
    ''' Runs whenever Borrower_Set is raised and fills each text box from the borrower field with
    ''' the same key, Custom1 through Custom4.
    ''' </summary>
    Private Sub frmBwrWiz7Custom_Borrower_Set() Handles Me.Borrower_Set
        txtCustom1.Text = bwr("Custom1")
        txtCustom2.Text = bwr("Custom2")
        txtCustom3.Text = bwr("Custom3")
        txtCustom4.Text = bwr("Custom4")
    End Sub

    ''' <summary>
    ''' Sets Next to Hidden and Finish to Enabled whatever the boxes hold, so nothing typed on this
    ''' page can block finishing.
    ''' </summary>
    Protected Overrides Sub VerifyDialog()
        EnableNext = ButtonEnableStates.Hidden
        EnableFinish = ButtonEnableStates.Enabled
    End Sub

    ''' <summary>
    ''' Writes the boxes back under the same four keys read on Borrower_Set, so the two lists must
    ''' stay matched.
    ''' </summary>
    Protected Overrides Sub WriteData()
        bwr("Custom1") = txtCustom1.Text
        bwr("Custom2") = txtCustom2.Text
        bwr("Custom3") = txtCustom3.Text
        bwr("Custom4") = txtCustom4.Text
    End Sub

    ''' <summary>
    ''' Sets only the caption label beside the first box; the box's own text comes from bwr.
    ''' </summary>
    Public WriteOnly Property Custom1() As String
        Set(ByVal Value As String)
            lblCustom1.Text = Value
        End Set
    End Property

    Public WriteOnly Property Custom2() As String
        Set(ByVal Value As String)
            lblCustom2.Text = Value
        End Set
    End Property

    Public WriteOnly Property custom3() As String
        Set(ByVal Value As String)
            lblCustom3.Text = Value
        End Set
    End Property

    Public WriteOnly Property Custom4() As String
        Set(ByVal Value As String)
            lblCustom4.Text = Value
        End Set
    End Property

    '---------------------------------------------------------------
    '- SelectAllOnFocus() selects all text when the text box
    '- obtains focus
    '
    Private Sub SelectAllOnFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustom1.Enter, _
                    txtCustom2.Enter, txtCustom3.Enter, txtCustom4.Enter
        ' sender is typed Object, so these members resolve late bound; a start of 0 with the full
        ' text length selects everything.
        sender.SelectionStart = 0
        sender.SelectionLength = Len(sender.Text)
    End Sub
End Class
