''' <summary>
''' Lets a user change or clear a password: the caller sets Password to the current value, shows the
''' form, then reads Password back. Both buttons first check the current password; OK also needs two
''' matching new entries, None stores an empty one. Either hides the form with an OK result.
''' </summary>
Public Class frmChangePassword
    Inherits System.Windows.Forms.Form

    Dim svPassword As String
    Dim svNewPass As String

#Region " Property "
    Public Property Password() As String
        Get
            Return svNewPass
        End Get
        Set(ByVal Value As String)
            svPassword = Value
            ' Seeding the new value means Password reads back unchanged unless a button succeeds.
            svNewPass = Value
        End Set
    End Property
#End Region

#Region " Public Methods "
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If txtCurrentPassword.Text = svPassword Then
            If txtPassword.Text = txtPassword2.Text Then
                svNewPass = txtPassword.Text
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Hide()
            Else
                MsgBox("Passwords don't match, please enter the same password in both boxes.")
            End If
        Else
            MsgBox("The current pasword is incorrect!")
        End If
    End Sub

    Private Sub btnNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNone.Click
        If txtCurrentPassword.Text = svPassword Then
            svNewPass = ""
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Hide()
        Else
            MsgBox("The current pasword is incorrect!")
        End If
    End Sub

    Private Sub SelectAllOnFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.Enter, txtPassword2.Enter, txtCurrentPassword.Enter
        sender.SelectionStart = 0
        ' Selecting from 0 for the text's length highlights all existing text on entry.
        sender.SelectionLength = Len(sender.Text)
    End Sub

#End Region

End Class
