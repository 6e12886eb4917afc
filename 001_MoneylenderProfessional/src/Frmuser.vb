''' <summary>
''' Edits one MLP2.User record in a dialog. Setting User stores the record and copies its fields
''' into the text boxes and permission list, and clicking OK writes the boxes back into that same
''' record object. The constructor fills the permission list with the UserAuthorityTypes names
''' before any User is assigned, so the setter can select one. The Custom label properties set
''' captions for the four custom fields. OK is enabled or disabled whenever the login or password
''' text changes.
''' </summary>
Public Class frmUser
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        With cmbPermission
            .Items.Clear()
            .Items.AddRange(MLP2.Config.EnumNames(GetType(MLP2.UserAuthorityTypes)))
        End With
    End Sub

    Private usr As MLP2.User
    Public Property User() As MLP2.User
        Get
            Return usr
        End Get
        Set(ByVal Value As MLP2.User)
            usr = Value
            With usr
                txtName.Text = !UserName
                ' If the stored level's name is not in the list, nothing is selected and the index
                ' is -1, so the first entry is used instead.
                cmbPermission.SelectedItem = MLP2.Config.EnumToName(CType(!AuthorizationLevel, MLP2.UserAuthorityTypes))
                If cmbPermission.SelectedIndex < 0 Then cmbPermission.SelectedIndex = 0
                txtLoginID.Text = !LoginID
                txtPassword.Text = !Password
                txtCustom1.Text = !Custom1
                txtCustom2.Text = !Custom2
                txtCustom3.Text = !Custom3
                txtCustom4.Text = !Custom4
            End With
        End Set
    End Property

    Public WriteOnly Property Custom1() As String
        Set(ByVal Value As String)
            ' The caption gets a colon appended, so "Phone" shows as "Phone:".
            lblCustom1.Text = Value & ":"
        End Set
    End Property

    Public WriteOnly Property Custom2() As String
        Set(ByVal Value As String)
            lblCustom2.Text = Value & ":"
        End Set
    End Property

    Public WriteOnly Property Custom3() As String
        Set(ByVal Value As String)
            lblCustom3.Text = Value & ":"
        End Set
    End Property

    Public WriteOnly Property Custom4() As String
        Set(ByVal Value As String)
            lblCustom4.Text = Value & ":"
        End Set
    End Property

    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        ' ChrW(0) means the text is shown plainly, so each click toggles between masked and plain
        ' display.
        If txtPassword.PasswordChar = ChrW(0) Then
            txtPassword.PasswordChar = "*"
            txtPassword.Text = txtPassword.Text ' redraw showing asterixes
        Else
            ' reveal actual password
            txtPassword.PasswordChar = ""

        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The selected permission name is turned back into a UserAuthorityTypes value before it is
        ' stored.
        With usr
            !UserName = txtName.Text
            !Password = txtPassword.Text
            !LoginID = txtLoginID.Text
            !AuthorizationLevel = MLP2.Config.NameToEnum(cmbPermission.SelectedItem, GetType(MLP2.UserAuthorityTypes))
            !Custom1 = txtCustom1.Text
            !Custom2 = txtCustom2.Text
            !Custom3 = txtCustom3.Text
            !Custom4 = txtCustom4.Text
        End With
    End Sub

    Private Sub txtLoginID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLoginID.TextChanged, txtPassword.TextChanged
        ' OK is enabled only when both boxes hold text; login "ab" with an empty password leaves
        ' it disabled.
        If Len(txtLoginID.Text) > 0 And Len(txtPassword.Text) > 0 Then
            btnOK.Enabled = True
        Else
            btnOK.Enabled = False
        End If
    End Sub

    Private Sub SelectAllOnFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles txtCustom4.Enter, txtCustom3.Enter, txtCustom2.Enter, txtCustom1.Enter, _
        txtName.Enter, txtPassword.Enter, txtLoginID.Enter
        ' Inline, select all text when control receives Focus
        sender.SelectionStart = 0
        ' sender is late-bound, so this runs on whichever listed text box was entered and selects
        ' its whole text.
        sender.SelectionLength = Len(sender.Text)
    End Sub

End Class
