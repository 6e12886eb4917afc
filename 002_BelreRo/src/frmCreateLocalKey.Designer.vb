Partial Class frmCreateLocalKey
    Inherits frmWelcome
#Region " Windows Form Designer generated code "

    Private Sub InitializeComponent()
        Me.pbKey = New System.Windows.Forms.ProgressBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'pbKey
        '
        Me.pbKey.Location = New System.Drawing.Point(135, 184)
        Me.pbKey.Name = "pbKey"
        Me.pbKey.Size = New System.Drawing.Size(248, 16)
        Me.pbKey.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(111, 168)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(241, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Creating a serial number for your computer..."
        '
        'frmCreateLocalKey
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackVisible = True
        Me.ClientSize = New System.Drawing.Size(494, 368)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pbKey)
        Me.Name = "frmCreateLocalKey"
        Me.Controls.SetChildIndex(Me.pbKey, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.ResumeLayout(False)

    End Sub

#End Region

    Public WithEvents pbKey As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
