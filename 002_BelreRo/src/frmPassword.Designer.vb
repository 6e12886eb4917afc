Partial Class frmPassword
    Inherits frmWelcome

    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSendPassword As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblInvalid As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSendPassword = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblInvalid = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(164, 149)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(184, 20)
        Me.txtPassword.TabIndex = 1
        Me.txtPassword.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(146, 132)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 17)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Password:"
        '
        'btnSendPassword
        '
        Me.btnSendPassword.Location = New System.Drawing.Point(173, 230)
        Me.btnSendPassword.Name = "btnSendPassword"
        Me.btnSendPassword.Size = New System.Drawing.Size(149, 23)
        Me.btnSendPassword.TabIndex = 2
        Me.btnSendPassword.Text = "Send Temporary Password"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(103, 202)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(288, 27)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "If you forgot your password, click below to send a temporary password to your em" & _
    "ail address."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInvalid
        '
        Me.lblInvalid.ForeColor = System.Drawing.Color.Red
        Me.lblInvalid.Location = New System.Drawing.Point(141, 97)
        Me.lblInvalid.Name = "lblInvalid"
        Me.lblInvalid.Size = New System.Drawing.Size(212, 24)
        Me.lblInvalid.TabIndex = 10
        '
        'frmPassword
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackVisible = True
        Me.ClientSize = New System.Drawing.Size(494, 368)
        Me.Controls.Add(Me.lblInvalid)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnSendPassword)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPassword)
        Me.Name = "frmPassword"
        Me.NextEnabled = False
        Me.Topic = "You already have an account with DranoVio.  Please enter the password for" & _
    " your account below."
        Me.Controls.SetChildIndex(Me.txtPassword, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.btnSendPassword, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.lblInvalid, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
