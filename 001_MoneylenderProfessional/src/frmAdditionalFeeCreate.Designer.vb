<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdditionalFeeCreate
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAdditionalFeeCreate))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtLoan = New System.Windows.Forms.TextBox
        Me.txtThirdParty = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnNew = New System.Windows.Forms.Button
        Me.btnExisting = New System.Windows.Forms.Button
        Me.rbOneTime = New System.Windows.Forms.RadioButton
        Me.rbProrated = New System.Windows.Forms.RadioButton
        Me.nmPaymentCount = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbDate = New System.Windows.Forms.ComboBox
        Me.btnApply = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.txtAccount = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.nmAmount = New System.Windows.Forms.NumericUpDown
        Me.lblAmount = New System.Windows.Forms.Label
        Me.lblCustom4 = New System.Windows.Forms.Label
        Me.txtCustom4 = New System.Windows.Forms.TextBox
        Me.lblCustom3 = New System.Windows.Forms.Label
        Me.txtCustom3 = New System.Windows.Forms.TextBox
        Me.lblCustom2 = New System.Windows.Forms.Label
        Me.txtCustom2 = New System.Windows.Forms.TextBox
        Me.lblCustom1 = New System.Windows.Forms.Label
        Me.txtCustom1 = New System.Windows.Forms.TextBox
        CType(Me.nmPaymentCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(303, 31)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please enter the details of the additional fee applied to this loan."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(17, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 22)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Loan:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLoan
        '
        Me.txtLoan.Location = New System.Drawing.Point(82, 3)
        Me.txtLoan.Name = "txtLoan"
        Me.txtLoan.ReadOnly = True
        Me.txtLoan.Size = New System.Drawing.Size(221, 22)
        Me.txtLoan.TabIndex = 2
        Me.txtLoan.TabStop = False
        Me.txtLoan.Text = "TextBox1"
        '
        'txtThirdParty
        '
        Me.txtThirdParty.Location = New System.Drawing.Point(90, 59)
        Me.txtThirdParty.Name = "txtThirdParty"
        Me.txtThirdParty.ReadOnly = True
        Me.txtThirdParty.Size = New System.Drawing.Size(221, 22)
        Me.txtThirdParty.TabIndex = 4
        Me.txtThirdParty.TabStop = False
        Me.txtThirdParty.Text = "Please choose..."
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 22)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Third Party:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(71, 83)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.TabIndex = 0
        Me.btnNew.Text = "&New..."
        '
        'btnExisting
        '
        Me.btnExisting.Location = New System.Drawing.Point(161, 83)
        Me.btnExisting.Name = "btnExisting"
        Me.btnExisting.Size = New System.Drawing.Size(89, 23)
        Me.btnExisting.TabIndex = 1
        Me.btnExisting.Text = "&Existing..."
        '
        'rbOneTime
        '
        Me.rbOneTime.Checked = True
        Me.rbOneTime.Location = New System.Drawing.Point(46, 140)
        Me.rbOneTime.Name = "rbOneTime"
        Me.rbOneTime.Size = New System.Drawing.Size(154, 22)
        Me.rbOneTime.TabIndex = 3
        Me.rbOneTime.TabStop = True
        Me.rbOneTime.Text = "One-time payment"
        '
        'rbProrated
        '
        Me.rbProrated.Location = New System.Drawing.Point(46, 162)
        Me.rbProrated.Name = "rbProrated"
        Me.rbProrated.Size = New System.Drawing.Size(107, 22)
        Me.rbProrated.TabIndex = 4
        Me.rbProrated.Text = "Prorated over"
        '
        'nmPaymentCount
        '
        Me.nmPaymentCount.Enabled = False
        Me.nmPaymentCount.Location = New System.Drawing.Point(153, 162)
        Me.nmPaymentCount.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nmPaymentCount.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nmPaymentCount.Name = "nmPaymentCount"
        Me.nmPaymentCount.ReadOnly = True
        Me.nmPaymentCount.Size = New System.Drawing.Size(56, 22)
        Me.nmPaymentCount.TabIndex = 5
        Me.nmPaymentCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmPaymentCount.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(209, 162)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 22)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "payments"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(7, 191)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(203, 22)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Starting with the payment due:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbDate
        '
        Me.cmbDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDate.Location = New System.Drawing.Point(210, 191)
        Me.cmbDate.Name = "cmbDate"
        Me.cmbDate.Size = New System.Drawing.Size(104, 22)
        Me.cmbDate.TabIndex = 6
        '
        'btnApply
        '
        Me.btnApply.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnApply.Enabled = False
        Me.btnApply.Location = New System.Drawing.Point(69, 272)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(96, 23)
        Me.btnApply.TabIndex = 9
        Me.btnApply.Text = "Apply Fee"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(173, 272)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(78, 23)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        '
        'txtAccount
        '
        Me.txtAccount.Location = New System.Drawing.Point(48, 237)
        Me.txtAccount.Name = "txtAccount"
        Me.txtAccount.Size = New System.Drawing.Size(224, 22)
        Me.txtAccount.TabIndex = 7
        Me.txtAccount.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(25, 220)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(271, 17)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Account number assigned by Third Party:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'nmAmount
        '
        Me.nmAmount.DecimalPlaces = 2
        Me.nmAmount.Location = New System.Drawing.Point(164, 113)
        Me.nmAmount.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nmAmount.Name = "nmAmount"
        Me.nmAmount.Size = New System.Drawing.Size(109, 22)
        Me.nmAmount.TabIndex = 2
        Me.nmAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmAmount.ThousandsSeparator = True
        '
        'lblAmount
        '
        Me.lblAmount.Location = New System.Drawing.Point(47, 113)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(117, 22)
        Me.lblAmount.TabIndex = 19
        Me.lblAmount.Text = "Total Amount ($):"
        Me.lblAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCustom4
        '
        Me.lblCustom4.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lblCustom4.Location = New System.Drawing.Point(4, 366)
        Me.lblCustom4.Name = "lblCustom4"
        Me.lblCustom4.Size = New System.Drawing.Size(121, 20)
        Me.lblCustom4.TabIndex = 156
        Me.lblCustom4.Text = "Custom1:"
        Me.lblCustom4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustom4
        '
        Me.txtCustom4.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.txtCustom4.Location = New System.Drawing.Point(125, 366)
        Me.txtCustom4.MaxLength = 50
        Me.txtCustom4.Name = "txtCustom4"
        Me.txtCustom4.Size = New System.Drawing.Size(192, 20)
        Me.txtCustom4.TabIndex = 14
        Me.txtCustom4.Text = ""
        '
        'lblCustom3
        '
        Me.lblCustom3.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lblCustom3.Location = New System.Drawing.Point(4, 345)
        Me.lblCustom3.Name = "lblCustom3"
        Me.lblCustom3.Size = New System.Drawing.Size(121, 20)
        Me.lblCustom3.TabIndex = 155
        Me.lblCustom3.Text = "Custom1:"
        Me.lblCustom3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustom3
        '
        Me.txtCustom3.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.txtCustom3.Location = New System.Drawing.Point(125, 345)
        Me.txtCustom3.MaxLength = 50
        Me.txtCustom3.Name = "txtCustom3"
        Me.txtCustom3.Size = New System.Drawing.Size(192, 20)
        Me.txtCustom3.TabIndex = 13
        Me.txtCustom3.Text = ""
        '
        'lblCustom2
        '
        Me.lblCustom2.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lblCustom2.Location = New System.Drawing.Point(4, 324)
        Me.lblCustom2.Name = "lblCustom2"
        Me.lblCustom2.Size = New System.Drawing.Size(121, 20)
        Me.lblCustom2.TabIndex = 154
        Me.lblCustom2.Text = "Custom1:"
        Me.lblCustom2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustom2
        '
        Me.txtCustom2.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.txtCustom2.Location = New System.Drawing.Point(125, 324)
        Me.txtCustom2.MaxLength = 50
        Me.txtCustom2.Name = "txtCustom2"
        Me.txtCustom2.Size = New System.Drawing.Size(192, 20)
        Me.txtCustom2.TabIndex = 12
        Me.txtCustom2.Text = ""
        '
        'lblCustom1
        '
        Me.lblCustom1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lblCustom1.Location = New System.Drawing.Point(4, 303)
        Me.lblCustom1.Name = "lblCustom1"
        Me.lblCustom1.Size = New System.Drawing.Size(121, 20)
        Me.lblCustom1.TabIndex = 153
        Me.lblCustom1.Text = "Custom1:"
        Me.lblCustom1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCustom1
        '
        Me.txtCustom1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.txtCustom1.Location = New System.Drawing.Point(125, 303)
        Me.txtCustom1.MaxLength = 50
        Me.txtCustom1.Name = "txtCustom1"
        Me.txtCustom1.Size = New System.Drawing.Size(192, 20)
        Me.txtCustom1.TabIndex = 11
        Me.txtCustom1.Text = ""
        '
        'frmAdditionalFeeCreate
        '
        Me.AcceptButton = Me.btnApply
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(320, 390)
        Me.Controls.Add(Me.lblCustom4)
        Me.Controls.Add(Me.txtCustom4)
        Me.Controls.Add(Me.lblCustom3)
        Me.Controls.Add(Me.txtCustom3)
        Me.Controls.Add(Me.lblCustom2)
        Me.Controls.Add(Me.txtCustom2)
        Me.Controls.Add(Me.lblCustom1)
        Me.Controls.Add(Me.txtCustom1)
        Me.Controls.Add(Me.lblAmount)
        Me.Controls.Add(Me.nmAmount)
        Me.Controls.Add(Me.txtAccount)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.cmbDate)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.nmPaymentCount)
        Me.Controls.Add(Me.rbProrated)
        Me.Controls.Add(Me.rbOneTime)
        Me.Controls.Add(Me.btnExisting)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.txtThirdParty)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtLoan)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdditionalFeeCreate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pro-Rated Additional Fees"
        CType(Me.nmPaymentCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmAmount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLoan As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents nmAmount As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtThirdParty As System.Windows.Forms.TextBox
    Friend WithEvents btnExisting As System.Windows.Forms.Button
    Friend WithEvents rbOneTime As System.Windows.Forms.RadioButton
    Friend WithEvents rbProrated As System.Windows.Forms.RadioButton
    Friend WithEvents nmPaymentCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbDate As System.Windows.Forms.ComboBox
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtAccount As System.Windows.Forms.TextBox
    Friend WithEvents lblAmount As System.Windows.Forms.Label
    Friend WithEvents lblCustom4 As System.Windows.Forms.Label
    Friend WithEvents txtCustom4 As System.Windows.Forms.TextBox
    Friend WithEvents lblCustom3 As System.Windows.Forms.Label
    Friend WithEvents txtCustom3 As System.Windows.Forms.TextBox
    Friend WithEvents lblCustom2 As System.Windows.Forms.Label
    Friend WithEvents txtCustom2 As System.Windows.Forms.TextBox
    Friend WithEvents lblCustom1 As System.Windows.Forms.Label
    Friend WithEvents txtCustom1 As System.Windows.Forms.TextBox
End Class
