''' <summary>
''' Edits a TWServer.UserAccount on a form derived from frmWelcome. UpdateForm copies the account
''' into the text boxes on load, and reading User copies the boxes back through UpdateUser. Each
''' required field's TextChanged handler sets one slot of bValid and colours its label, then
''' EnableNext turns NextEnabled on only when all six slots are true. On load every handler is run
''' once, so the flags and labels match the loaded values before any typing.
''' </summary>
Public Class frmAccount
    Inherits BelreRo.frmWelcome
    Private usr As TWServer.UserAccount
    Public Sub New()
        usr = New TWServer.UserAccount
    End Sub

    ''' <summary>
    ''' Six slots, indexes 0 to 5: first name, last name, phone, email, password length and password
    ''' match. They start False until a handler sets them.
    ''' </summary>
    Private bValid(5) As Boolean

    Private Sub frmAccount_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeComponent()
        ' Fills the boxes from usr, which is either the empty account made in New or one assigned
        ' through User before the form loads.
        UpdateForm()

        ' The handlers are called directly so that every flag and label colour is set from the
        ' current text, even when filling a box raised no change.
        txtFirstName_TextChanged(sender, e)
        txtLastName_TextChanged(sender, e)
        txtPhone_TextChanged(sender, e)
        txtEmail_TextChanged(sender, e)
        txtPassword_TextChanged(sender, e)
        txtPassword2_TextChanged(sender, e)
    End Sub

    Public Property User() As TWServer.UserAccount
        Get
            ' Each read pulls the current box contents into usr, so callers get the edits made so
            ' far. The setter only stores the object and does not refresh the form.
            UpdateUser()
            Return usr
        End Get
        Set(ByVal Value As TWServer.UserAccount)
            usr = Value
        End Set
    End Property

    Private Sub UpdateUser()
        usr.FirstName = txtFirstName.Text
        usr.LastName = txtLastName.Text
        usr.Company = txtCompany.Text
        ' The email is stored lowercased, while the form shows it as it was stored.
        usr.Email = LCase(txtEmail.Text)
        usr.Password = txtPassword.Text
        usr.Phone = txtPhone.Text
        usr.Fax = txtFax.Text
        usr.Address = txtAddress.Text
        usr.Address2 = txtAddress2.Text
        usr.City = txtCity.Text
        usr.State = txtState.Text
        usr.Zip = txtZip.Text
        usr.Country = txtCountry.Text
    End Sub

    Private Sub UpdateForm()
        txtFirstName.Text = usr.FirstName
        txtLastName.Text = usr.LastName
        txtCompany.Text = usr.Company
        txtEmail.Text = usr.Email
        txtPassword.Text = usr.Password
        ' The confirmation box gets the same stored password, so a loaded account starts with the
        ' two entries matching.
        txtPassword2.Text = usr.Password
        txtPhone.Text = usr.Phone
        txtFax.Text = usr.Fax
        txtAddress.Text = usr.Address
        txtAddress2.Text = usr.Address2
        txtCity.Text = usr.City
        txtState.Text = usr.State
        txtZip.Text = usr.Zip
        txtCountry.Text = usr.Country
    End Sub

    Private Sub txtFirstName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFirstName.TextChanged
        ' More than one character is required, so "A" fails and "Al" passes. Last name and phone
        ' use the same rule.
        If Len(txtFirstName.Text) > 1 Then
            bValid(0) = True
            lblFirstName.ForeColor = Color.Black
            EnableNext()
        Else
            bValid(0) = False
            lblFirstName.ForeColor = Color.Red
            EnableNext()
        End If
    End Sub

    Private Sub txtLastName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLastName.TextChanged
        If Len(txtLastName.Text) > 1 Then
            bValid(1) = True
            lblLastName.ForeColor = Color.Black
            EnableNext()
        Else
            bValid(1) = False
            lblLastName.ForeColor = Color.Red
            EnableNext()
        End If
    End Sub

    Private Sub txtPhone_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPhone.TextChanged
        If Len(txtPhone.Text) > 1 Then
            bValid(2) = True
            lblPhone.ForeColor = Color.Black
            EnableNext()
        Else
            bValid(2) = False
            lblPhone.ForeColor = Color.Red
            EnableNext()
        End If
    End Sub

    Private Sub txtEmail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmail.TextChanged
        ' InStr is 1-based and returns 0 when the text is absent. The email is valid if "@" is at
        ' position 2 or later, and the last "." is at position 4 or later. For example, "a@b.c" passes.
        If InStr(txtEmail.Text, "@") >= 2 And InStrRev(txtEmail.Text, ".") >= 4 Then
            bValid(3) = True
            lblEmail.ForeColor = Color.Black
            EnableNext()
        Else
            bValid(3) = False
            lblEmail.ForeColor = Color.Red
            EnableNext()
        End If
    End Sub

    Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
        lblPassNote.Text = ""
        ' The match is checked again here because the confirmation handler runs only when its own
        ' box changes. It runs before the length test, so a short password's note replaces the
        ' mismatch note. For example, "abc" against "xyz" shows the length message.
        txtPassword2_TextChanged(sender, e)
        If Len(txtPassword.Text) >= 6 Then
            bValid(4) = True
            lblPassword.ForeColor = Color.Black
            EnableNext()
        Else
            bValid(4) = False
            lblPassword.ForeColor = Color.Red
            EnableNext()
            lblPassNote.Text = "Password must be at least 6 characters."
        End If
    End Sub

    Private Sub txtPassword2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword2.TextChanged
        If txtPassword.Text = txtPassword2.Text Then
            bValid(5) = True
            lblPassword2.ForeColor = Color.Black
            lblPassNote.Text = ""
            EnableNext()
        Else
            bValid(5) = False
            lblPassword2.ForeColor = Color.Red
            EnableNext()
            lblPassNote.Text = "Passwords do not match."
        End If
    End Sub

    Private Sub EnableNext()
        Dim b As Boolean = True
        Dim i As Integer
        ' One False slot is enough to disable Next. For example, if only the email flag is False,
        ' b ends False.
        For i = 0 To bValid.GetUpperBound(0)
            If bValid(i) = False Then
                b = False
            End If
        Next
        Me.NextEnabled = b
    End Sub
End Class
