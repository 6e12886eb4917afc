Partial Class frmActivating
    Inherits frmWelcome
#Region " Windows Form Designer generated code "

    Private Sub InitializeComponent()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.ForeColor = System.Drawing.Color.Red
        Me.lblMessage.Location = New System.Drawing.Point(71, 104)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(352, 56)
        Me.lblMessage.TabIndex = 104
        '
        'frmActivating
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackEnabled = False
        Me.BackVisible = True
        Me.CancelEnabled = False
        Me.ClientSize = New System.Drawing.Size(494, 368)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblMessage)
        Me.Name = "frmActivating"
        Me.NextEnabled = False
        Me.Text = "Activating Software"
        Me.Topic = "Please wait while we attempt to activate this program on your computer..."
        Me.Controls.SetChildIndex(Me.lblMessage, 0)
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents lblMessage As System.Windows.Forms.Label
End Class
