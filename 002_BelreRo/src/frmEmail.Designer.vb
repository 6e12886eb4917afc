Partial Class frmEmail
    Inherits frmWelcome
#Region " Windows Form Designer generated code "

    Private Sub InitializeComponent()
        Me.lnkPrivacy = New System.Windows.Forms.LinkLabel()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnPhone = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lnkPrivacy
        '
        Me.lnkPrivacy.Location = New System.Drawing.Point(181, 352)
        Me.lnkPrivacy.Name = "lnkPrivacy"
        Me.lnkPrivacy.Size = New System.Drawing.Size(76, 13)
        Me.lnkPrivacy.TabIndex = 1
        Me.lnkPrivacy.TabStop = True
        Me.lnkPrivacy.Text = "Privacy Policy"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(143, 181)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(225, 20)
        Me.txtEmail.TabIndex = 0
        Me.txtEmail.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(127, 167)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 14)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Email Address:"
        '
        'btnPhone
        '
        Me.btnPhone.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.btnPhone.Location = New System.Drawing.Point(279, 267)
        Me.btnPhone.Name = "btnPhone"
        Me.btnPhone.TabIndex = 9
        Me.btnPhone.Text = "Phone"
        Me.btnPhone.Visible = False
        '
        'frmEmail
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackVisible = True
        Me.ClientSize = New System.Drawing.Size(494, 368)
        Me.Controls.Add(Me.btnPhone)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.lnkPrivacy)
        Me.Name = "frmEmail"
        Me.Text = "Activation - Email Address"
        Me.Controls.SetChildIndex(Me.lnkPrivacy, 0)
        Me.Controls.SetChildIndex(Me.txtEmail, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.btnPhone, 0)
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lnkPrivacy As System.Windows.Forms.LinkLabel
    Friend WithEvents btnPhone As System.Windows.Forms.Button
End Class
