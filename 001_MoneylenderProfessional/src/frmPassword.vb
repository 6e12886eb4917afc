''' <summary>
''' Asks for the password of an encrypted portfolio file. Callers read Password after an OK result.
''' </summary>
Public Class frmPassword

    Public Property Password() As String
        Get
            Return txtPassword.Text
        End Get
        Set(ByVal Value As String)
            txtPassword.Text = Value
        End Set
    End Property

End Class
