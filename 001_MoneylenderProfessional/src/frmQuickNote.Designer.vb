Partial Class frmQuickNote
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblLoan As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbTemplate As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtNote As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtShortDesc As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtField1 As System.Windows.Forms.TextBox
    Friend WithEvents txtField2 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnRevert As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents tmNote As System.Windows.Forms.DateTimePicker

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmQuickNote))
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblLoan = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbTemplate = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtNote = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtShortDesc = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtField1 = New System.Windows.Forms.TextBox
        Me.txtField2 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnRevert = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tmNote = New System.Windows.Forms.DateTimePicker
        Me.lblNote = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(20, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 19)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Loan:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLoan
        '
        Me.lblLoan.BackColor = System.Drawing.Color.LightGray
        Me.lblLoan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLoan.Location = New System.Drawing.Point(67, 6)
        Me.lblLoan.Name = "lblLoan"
        Me.lblLoan.Size = New System.Drawing.Size(298, 19)
        Me.lblLoan.TabIndex = 8
        Me.lblLoan.Text = "ACCOUNT_NUMBER - $55,095.09"
        Me.lblLoan.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(23, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 22)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Template:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbTemplate
        '
        Me.cmbTemplate.DisplayMember = "ToString"
        Me.cmbTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTemplate.Location = New System.Drawing.Point(91, 30)
        Me.cmbTemplate.Name = "cmbTemplate"
        Me.cmbTemplate.Size = New System.Drawing.Size(275, 22)
        Me.cmbTemplate.TabIndex = 0
        Me.cmbTemplate.ValueMember = "ObjectID"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 91)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 23)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Note Date:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtNote
        '
        Me.dtNote.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtNote.Location = New System.Drawing.Point(92, 91)
        Me.dtNote.Name = "dtNote"
        Me.dtNote.Size = New System.Drawing.Size(100, 22)
        Me.dtNote.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(11, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 22)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Short Desc:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtShortDesc
        '
        Me.txtShortDesc.Location = New System.Drawing.Point(91, 56)
        Me.txtShortDesc.Name = "txtShortDesc"
        Me.txtShortDesc.Size = New System.Drawing.Size(275, 22)
        Me.txtShortDesc.TabIndex = 1
        Me.txtShortDesc.Text = "TextBox1"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(7, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(220, 16)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Field1: (max 3,000 characters)"
        '
        'txtField1
        '
        Me.txtField1.AcceptsReturn = True
        Me.txtField1.Location = New System.Drawing.Point(4, 144)
        Me.txtField1.MaxLength = 3000
        Me.txtField1.Multiline = True
        Me.txtField1.Name = "txtField1"
        Me.txtField1.Size = New System.Drawing.Size(551, 125)
        Me.txtField1.TabIndex = 4
        Me.txtField1.Text = "TextBox2"
        '
        'txtField2
        '
        Me.txtField2.AcceptsReturn = True
        Me.txtField2.Location = New System.Drawing.Point(5, 287)
        Me.txtField2.MaxLength = 500
        Me.txtField2.Multiline = True
        Me.txtField2.Name = "txtField2"
        Me.txtField2.Size = New System.Drawing.Size(551, 68)
        Me.txtField2.TabIndex = 5
        Me.txtField2.Text = "TextBox3"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 272)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(214, 16)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Field2: (max 500 characters)"
        '
        'btnRevert
        '
        Me.btnRevert.Location = New System.Drawing.Point(481, 36)
        Me.btnRevert.Name = "btnRevert"
        Me.btnRevert.TabIndex = 8
        Me.btnRevert.Text = "Revert"
        '
        'btnSave
        '
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSave.Location = New System.Drawing.Point(393, 6)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = "Save"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(481, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        '
        'tmNote
        '
        Me.tmNote.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.tmNote.Location = New System.Drawing.Point(192, 91)
        Me.tmNote.Name = "tmNote"
        Me.tmNote.ShowUpDown = True
        Me.tmNote.Size = New System.Drawing.Size(109, 22)
        Me.tmNote.TabIndex = 3
        '
        'lblNote
        '
        Me.lblNote.Location = New System.Drawing.Point(310, 87)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(262, 33)
        Me.lblNote.TabIndex = 20
        Me.lblNote.Text = "Enter a future date to cause a pop-up reminder at the selected date/time"
        '
        'frmQuickNote
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(563, 365)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.tmNote)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnRevert)
        Me.Controls.Add(Me.txtField2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtField1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtShortDesc)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dtNote)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbTemplate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblLoan)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmQuickNote"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "QuickNote"
        Me.ResumeLayout(False)

    End Sub

End Class
