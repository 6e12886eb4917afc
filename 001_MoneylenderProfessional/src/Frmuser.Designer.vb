<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUser
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblCustom4 As System.Windows.Forms.Label
    Friend WithEvents txtCustom4 As System.Windows.Forms.TextBox
    Friend WithEvents lblCustom3 As System.Windows.Forms.Label
    Friend WithEvents txtCustom3 As System.Windows.Forms.TextBox
    Friend WithEvents lblCustom2 As System.Windows.Forms.Label
    Friend WithEvents txtCustom2 As System.Windows.Forms.TextBox
    Friend WithEvents lblCustom1 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtLoginID As System.Windows.Forms.TextBox
    Friend WithEvents btnShow As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbPermission As System.Windows.Forms.ComboBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtCustom1 As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmUser))
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblCustom4 = New System.Windows.Forms.Label
        Me.txtCustom4 = New System.Windows.Forms.TextBox
        Me.lblCustom3 = New System.Windows.Forms.Label
        Me.txtCustom3 = New System.Windows.Forms.TextBox
        Me.lblCustom2 = New System.Windows.Forms.Label
        Me.txtCustom2 = New System.Windows.Forms.TextBox
        Me.lblCustom1 = New System.Windows.Forms.Label
        Me.txtCustom1 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtLoginID = New System.Windows.Forms.TextBox
        Me.btnShow = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbPermission = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(102, 6)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(187, 22)
        Me.txtName.TabIndex = 0
        Me.txtName.Text = "TextBox1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(22, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 22)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "User Name:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCustom4
        '
        Me.lblCustom4.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lblCustom4.Location = New System.Drawing.Point(1, 175)
        Me.lblCustom4.Name = "lblCustom4"
        Me.lblCustom4.Size = New System.Drawing.Size(122, 19)
        Me.lblCustom4.TabIndex = 12
        Me.lblCustom4.Text = "Last Name:"
        Me.lblCustom4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustom4
        '
        Me.txtCustom4.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtCustom4.Location = New System.Drawing.Point(123, 175)
        Me.txtCustom4.MaxLength = 50
        Me.txtCustom4.Name = "txtCustom4"
        Me.txtCustom4.Size = New System.Drawing.Size(180, 19)
        Me.txtCustom4.TabIndex = 8
        Me.txtCustom4.Text = "TextBox3"
        '
        'lblCustom3
        '
        Me.lblCustom3.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lblCustom3.Location = New System.Drawing.Point(1, 154)
        Me.lblCustom3.Name = "lblCustom3"
        Me.lblCustom3.Size = New System.Drawing.Size(122, 19)
        Me.lblCustom3.TabIndex = 10
        Me.lblCustom3.Text = "Middle Name:"
        Me.lblCustom3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustom3
        '
        Me.txtCustom3.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtCustom3.Location = New System.Drawing.Point(123, 154)
        Me.txtCustom3.MaxLength = 50
        Me.txtCustom3.Name = "txtCustom3"
        Me.txtCustom3.Size = New System.Drawing.Size(180, 19)
        Me.txtCustom3.TabIndex = 7
        Me.txtCustom3.Text = "TextBox2"
        '
        'lblCustom2
        '
        Me.lblCustom2.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lblCustom2.Location = New System.Drawing.Point(1, 133)
        Me.lblCustom2.Name = "lblCustom2"
        Me.lblCustom2.Size = New System.Drawing.Size(122, 19)
        Me.lblCustom2.TabIndex = 8
        Me.lblCustom2.Text = "First Name:"
        Me.lblCustom2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustom2
        '
        Me.txtCustom2.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtCustom2.Location = New System.Drawing.Point(123, 133)
        Me.txtCustom2.MaxLength = 50
        Me.txtCustom2.Name = "txtCustom2"
        Me.txtCustom2.Size = New System.Drawing.Size(180, 19)
        Me.txtCustom2.TabIndex = 6
        Me.txtCustom2.Text = "TextBox1"
        '
        'lblCustom1
        '
        Me.lblCustom1.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.lblCustom1.Location = New System.Drawing.Point(1, 112)
        Me.lblCustom1.Name = "lblCustom1"
        Me.lblCustom1.Size = New System.Drawing.Size(122, 19)
        Me.lblCustom1.TabIndex = 18
        Me.lblCustom1.Text = "Last Name:"
        Me.lblCustom1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustom1
        '
        Me.txtCustom1.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtCustom1.Location = New System.Drawing.Point(123, 112)
        Me.txtCustom1.MaxLength = 50
        Me.txtCustom1.Name = "txtCustom1"
        Me.txtCustom1.Size = New System.Drawing.Size(180, 19)
        Me.txtCustom1.TabIndex = 5
        Me.txtCustom1.Text = "TextBox3"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(32, 54)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(70, 22)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Password:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(102, 54)
        Me.txtPassword.MaxLength = 20
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(139, 22)
        Me.txtPassword.TabIndex = 2
        Me.txtPassword.Text = "TextBox2"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(32, 30)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(70, 22)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "LoginID:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLoginID
        '
        Me.txtLoginID.Location = New System.Drawing.Point(102, 30)
        Me.txtLoginID.MaxLength = 20
        Me.txtLoginID.Name = "txtLoginID"
        Me.txtLoginID.Size = New System.Drawing.Size(187, 22)
        Me.txtLoginID.TabIndex = 1
        Me.txtLoginID.Text = "TextBox1"
        '
        'btnShow
        '
        Me.btnShow.Location = New System.Drawing.Point(243, 54)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.Size = New System.Drawing.Size(46, 22)
        Me.btnShow.TabIndex = 3
        Me.btnShow.Text = "Show"
        Me.btnShow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Enabled = False
        Me.btnOK.Location = New System.Drawing.Point(71, 201)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(165, 201)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(37, 83)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 22)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Permission:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPermission
        '
        Me.cmbPermission.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPermission.Items.AddRange(New Object() {"Limited (Read-Only)", "Limited", "Normal (Read-Only)", "Normal", "Advanced"})
        Me.cmbPermission.Location = New System.Drawing.Point(115, 83)
        Me.cmbPermission.Name = "cmbPermission"
        Me.cmbPermission.Size = New System.Drawing.Size(159, 22)
        Me.cmbPermission.TabIndex = 4
        '
        'frmUser
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(311, 231)
        Me.Controls.Add(Me.cmbPermission)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnShow)
        Me.Controls.Add(Me.lblCustom1)
        Me.Controls.Add(Me.txtCustom1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtLoginID)
        Me.Controls.Add(Me.lblCustom4)
        Me.Controls.Add(Me.txtCustom4)
        Me.Controls.Add(Me.lblCustom3)
        Me.Controls.Add(Me.txtCustom3)
        Me.Controls.Add(Me.lblCustom2)
        Me.Controls.Add(Me.txtCustom2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtName)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = New System.Drawing.Icon(Me.GetType, "MLP.ico")
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUser"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit User"
        Me.ResumeLayout(False)

    End Sub

End Class
