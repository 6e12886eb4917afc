''' <summary>
''' Asks again for the user name and password when the portfolio server refuses a login. The
''' caller fills both boxes with the values it tried and reads them back after OK.
''' </summary>
Public Class frmLogin

    Public Property Username() As String
        Get
            Return txtUsername.Text
        End Get
        Set(ByVal Value As String)
            txtUsername.Text = Value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return txtPassword.Text
        End Get
        Set(ByVal Value As String)
            txtPassword.Text = Value
        End Set
    End Property

    Private Sub SelectAllOnFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUsername.Enter, txtPassword.Enter
        sender.SelectionStart = 0
        sender.SelectionLength = Len(sender.Text)
    End Sub

End Class
