Partial Class frmPhoneLocalKey

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtKey1 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey2 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey3 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey4 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey5 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey6 As System.Windows.Forms.TextBox
    Friend WithEvents txtActive6 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtActive5 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtActive4 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtActive3 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtActive2 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtActive1 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblDetails As System.Windows.Forms.Label

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private Sub InitializeComponent()
        Me.txtKey1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtKey2 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtKey3 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtKey4 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtKey5 = New System.Windows.Forms.TextBox
        Me.txtKey6 = New System.Windows.Forms.TextBox
        Me.txtActive6 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtActive5 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtActive4 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtActive3 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtActive2 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtActive1 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblDetails = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtKey1
        '
        Me.txtKey1.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.txtKey1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKey1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKey1.ForeColor = System.Drawing.Color.Black
        Me.txtKey1.Location = New System.Drawing.Point(59, 216)
        Me.txtKey1.Name = "txtKey1"
        Me.txtKey1.ReadOnly = True
        Me.txtKey1.Size = New System.Drawing.Size(56, 20)
        Me.txtKey1.TabIndex = 6
        Me.txtKey1.TabStop = False
        Me.txtKey1.Text = "A1I2B3"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(115, 216)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(8, 20)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "-"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(179, 216)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(8, 20)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "-"
        '
        'txtKey2
        '
        Me.txtKey2.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.txtKey2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKey2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKey2.ForeColor = System.Drawing.Color.Black
        Me.txtKey2.Location = New System.Drawing.Point(123, 216)
        Me.txtKey2.Name = "txtKey2"
        Me.txtKey2.ReadOnly = True
        Me.txtKey2.Size = New System.Drawing.Size(56, 20)
        Me.txtKey2.TabIndex = 8
        Me.txtKey2.TabStop = False
        Me.txtKey2.Text = "A1I2B3"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(243, 216)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(8, 20)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "-"
        '
        'txtKey3
        '
        Me.txtKey3.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.txtKey3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKey3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKey3.ForeColor = System.Drawing.Color.Black
        Me.txtKey3.Location = New System.Drawing.Point(187, 216)
        Me.txtKey3.Name = "txtKey3"
        Me.txtKey3.ReadOnly = True
        Me.txtKey3.Size = New System.Drawing.Size(56, 20)
        Me.txtKey3.TabIndex = 10
        Me.txtKey3.TabStop = False
        Me.txtKey3.Text = "A1I2B3"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(307, 216)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(8, 20)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "-"
        '
        'txtKey4
        '
        Me.txtKey4.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.txtKey4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKey4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKey4.ForeColor = System.Drawing.Color.Black
        Me.txtKey4.Location = New System.Drawing.Point(251, 216)
        Me.txtKey4.Name = "txtKey4"
        Me.txtKey4.ReadOnly = True
        Me.txtKey4.Size = New System.Drawing.Size(56, 20)
        Me.txtKey4.TabIndex = 12
        Me.txtKey4.TabStop = False
        Me.txtKey4.Text = "A1I2B3"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(371, 216)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(8, 20)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "-"
        '
        'txtKey5
        '
        Me.txtKey5.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.txtKey5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKey5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKey5.ForeColor = System.Drawing.Color.Black
        Me.txtKey5.Location = New System.Drawing.Point(315, 216)
        Me.txtKey5.Name = "txtKey5"
        Me.txtKey5.ReadOnly = True
        Me.txtKey5.Size = New System.Drawing.Size(56, 20)
        Me.txtKey5.TabIndex = 14
        Me.txtKey5.TabStop = False
        Me.txtKey5.Text = "A1I2B3"
        '
        'txtKey6
        '
        Me.txtKey6.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.txtKey6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKey6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKey6.ForeColor = System.Drawing.Color.Black
        Me.txtKey6.Location = New System.Drawing.Point(379, 216)
        Me.txtKey6.Name = "txtKey6"
        Me.txtKey6.ReadOnly = True
        Me.txtKey6.Size = New System.Drawing.Size(56, 20)
        Me.txtKey6.TabIndex = 16
        Me.txtKey6.TabStop = False
        Me.txtKey6.Text = "A1I2B3"
        '
        'txtActive6
        '
        Me.txtActive6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtActive6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActive6.Location = New System.Drawing.Point(379, 280)
        Me.txtActive6.MaxLength = 6
        Me.txtActive6.Name = "txtActive6"
        Me.txtActive6.Size = New System.Drawing.Size(56, 20)
        Me.txtActive6.TabIndex = 6
        Me.txtActive6.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(371, 280)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(8, 20)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "-"
        '
        'txtActive5
        '
        Me.txtActive5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtActive5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActive5.Location = New System.Drawing.Point(315, 280)
        Me.txtActive5.MaxLength = 6
        Me.txtActive5.Name = "txtActive5"
        Me.txtActive5.Size = New System.Drawing.Size(56, 20)
        Me.txtActive5.TabIndex = 5
        Me.txtActive5.Text = ""
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(307, 280)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(8, 20)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "-"
        '
        'txtActive4
        '
        Me.txtActive4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtActive4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActive4.Location = New System.Drawing.Point(251, 280)
        Me.txtActive4.MaxLength = 6
        Me.txtActive4.Name = "txtActive4"
        Me.txtActive4.Size = New System.Drawing.Size(56, 20)
        Me.txtActive4.TabIndex = 4
        Me.txtActive4.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(243, 280)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(8, 20)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "-"
        '
        'txtActive3
        '
        Me.txtActive3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtActive3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActive3.Location = New System.Drawing.Point(187, 280)
        Me.txtActive3.MaxLength = 6
        Me.txtActive3.Name = "txtActive3"
        Me.txtActive3.Size = New System.Drawing.Size(56, 20)
        Me.txtActive3.TabIndex = 3
        Me.txtActive3.Text = ""
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(179, 280)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(8, 20)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "-"
        '
        'txtActive2
        '
        Me.txtActive2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtActive2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActive2.Location = New System.Drawing.Point(123, 280)
        Me.txtActive2.MaxLength = 6
        Me.txtActive2.Name = "txtActive2"
        Me.txtActive2.Size = New System.Drawing.Size(56, 20)
        Me.txtActive2.TabIndex = 2
        Me.txtActive2.Text = ""
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(115, 280)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(8, 20)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "-"
        '
        'txtActive1
        '
        Me.txtActive1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtActive1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActive1.Location = New System.Drawing.Point(59, 280)
        Me.txtActive1.MaxLength = 6
        Me.txtActive1.Name = "txtActive1"
        Me.txtActive1.Size = New System.Drawing.Size(56, 20)
        Me.txtActive1.TabIndex = 1
        Me.txtActive1.Text = ""
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(48, 200)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 16)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "Local Key"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(48, 264)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(96, 16)
        Me.Label12.TabIndex = 29
        Me.Label12.Text = "Activation Key"
        '
        'lblDetails
        '
        Me.lblDetails.Location = New System.Drawing.Point(-1, 96)
        Me.lblDetails.Name = "lblDetails"
        Me.lblDetails.Size = New System.Drawing.Size(496, 104)
        Me.lblDetails.TabIndex = 30
        Me.lblDetails.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmPhoneLocalKey
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackVisible = True
        Me.ClientSize = New System.Drawing.Size(494, 368)
        Me.Controls.Add(Me.lblDetails)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtActive6)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtActive5)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtActive4)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtActive3)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtActive2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtActive1)
        Me.Controls.Add(Me.txtKey6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtKey5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtKey4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtKey3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtKey2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtKey1)
        Me.Name = "frmPhoneLocalKey"
        Me.NextEnabled = False
        Me.Text = "Activate by Phone"
        Me.Controls.SetChildIndex(Me.txtKey1, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtKey2, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.txtKey3, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.txtKey4, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.txtKey5, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.txtKey6, 0)
        Me.Controls.SetChildIndex(Me.txtActive1, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.txtActive2, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.txtActive3, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.txtActive4, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.txtActive5, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.txtActive6, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.lblDetails, 0)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
