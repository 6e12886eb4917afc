Partial Class frmBegin
    Inherits frmWelcome

    Friend WithEvents lblDisplay As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button

    Private Sub InitializeComponent()
        Me.lblDisplay = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblDisplay
        '
        Me.lblDisplay.Location = New System.Drawing.Point(118, 118)
        Me.lblDisplay.Name = "lblDisplay"
        Me.lblDisplay.Size = New System.Drawing.Size(259, 68)
        Me.lblDisplay.TabIndex = 6
        Me.lblDisplay.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(150, 197)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(195, 34)
        Me.Button1.TabIndex = 104
        Me.Button1.Text = "Run as Demo"
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(150, 242)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(195, 34)
        Me.Button2.TabIndex = 105
        Me.Button2.Text = "Purchase / Activate"
        '
        'frmBegin
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackVisible = True
        Me.ClientSize = New System.Drawing.Size(494, 368)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lblDisplay)
        Me.Name = "frmBegin"
        Me.Text = "Thank You from DranoVio"
        Me.Controls.SetChildIndex(Me.lblDisplay, 0)
        Me.Controls.SetChildIndex(Me.Button1, 0)
        Me.Controls.SetChildIndex(Me.Button2, 0)
        Me.ResumeLayout(False)

    End Sub
End Class
