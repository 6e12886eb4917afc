' A password step of a wizard inherited from frmWelcome: the caller sets Email, reads Password
' once Next is enabled, and sets Failed to show or clear the error text. The send button asks
' GardeDor.Activate to email a temporary password to the stored address.
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms

Public Class frmPassword
    Inherits frmWelcome

    Private svEmail As String

    Friend ReadOnly Property Password() As String
        Get
            Password = txtPassword.Text
        End Get
    End Property


    Private Sub frmPassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        InitializeComponent()

    End Sub
    Friend WriteOnly Property Email() As String
        Set(ByVal Value As String)
            svEmail = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting True shows the incorrect-password message and setting False clears it.
    ''' </summary>
    WriteOnly Property Failed() As Boolean
        Set(ByVal Value As Boolean)
            If Value = True Then
                lblInvalid.Text = "The password is incorrect."
            Else
                lblInvalid.Text = ""
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses whatever address Email last set; set Email before this button can be clicked.
    ''' </summary>
    Private Sub btnSendPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendPassword.Click
        Dim Server As New GardeDor.Activate

        Server.EmailPassword(svEmail)

        MsgBox("An email was sent to " & svEmail & " with a temporary password.  Please check your inbox and enter the new password here.")
    End Sub

    Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
        ' A five-character entry keeps Next disabled, while six or more enables it.
        If Len(txtPassword.Text) >= 6 Then
            NextEnabled = True
        Else
            NextEnabled = False
        End If
    End Sub
End Class
