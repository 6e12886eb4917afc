Partial Class frmInitialize
    Inherits frmWelcome

#Region " Windows Form Designer generated code "

    Private Sub InitializeComponent()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblProgress
        '
        Me.lblProgress.Location = New System.Drawing.Point(57, 106)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(381, 156)
        Me.lblProgress.TabIndex = 6
        Me.lblProgress.Text = "Label1"
        '
        'frmInitialize
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackVisible = True
        Me.ClientSize = New System.Drawing.Size(494, 368)
        Me.Controls.Add(Me.lblProgress)
        Me.Name = "frmInitialize"
        Me.Controls.SetChildIndex(Me.lblProgress, 0)
        Me.ResumeLayout(False)

    End Sub

#End Region
    Friend WithEvents lblProgress As System.Windows.Forms.Label
End Class
