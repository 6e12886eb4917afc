''' <summary>
''' Collects an email address for an activation step, enabling Next only while the text passes a
''' rough shape check, re-run on each key release. The address is read back lower-cased through
''' Email, and focus returns to the text box whenever the form becomes visible.
''' </summary>
Public Class frmEmail

    Dim bFirstPress As Boolean = True

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Topic = "Please enter your email address below to begin activation."
        NextEnabled = False
        BackEnabled = True
    End Sub

    Private Sub lnkPrivacy_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPrivacy.LinkClicked
        Process.Start("http://www.dranovio.example/redir.asp?ref=privacy")
    End Sub

    Private Sub txtEmail_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmail.KeyUp
        If InStr(txtEmail.Text, "@") > 1 And InStr(txtEmail.Text, ".") > 3 Then
            NextEnabled = True
        Else
            NextEnabled = False
        End If
    End Sub

    Public Property Email() As String
        Get
            ' Returned lower-cased; the text box keeps the typed case.
            Return LCase(txtEmail.Text)
        End Get
        Set(ByVal Value As String)
            txtEmail.Text = Value
        End Set
    End Property

    Private Sub frmEmail_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Visible Then
            txtEmail.Focus()
        End If
    End Sub
End Class
