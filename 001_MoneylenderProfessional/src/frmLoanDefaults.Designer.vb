<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoanDefaults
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmbLoanType As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkOverpayments As System.Windows.Forms.CheckBox
    Friend WithEvents nmRate As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmLateFee As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmPaymentCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkLateFees As System.Windows.Forms.CheckBox
    Friend WithEvents chkSimpleInterest As System.Windows.Forms.CheckBox
    Friend WithEvents cmbPaymentSchedule As System.Windows.Forms.ComboBox
    Friend WithEvents chkInterestWithPayment As System.Windows.Forms.CheckBox
    Friend WithEvents cmbInterestRateType As System.Windows.Forms.ComboBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents rbFeePercent As System.Windows.Forms.RadioButton
    Friend WithEvents rbFeeAmount As System.Windows.Forms.RadioButton
    Friend WithEvents cmbInterestSchedule As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmLoanDefaults))
        Me.Label1 = New System.Windows.Forms.Label
        Me.nmRate = New System.Windows.Forms.NumericUpDown
        Me.nmLateFee = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.nmPaymentCount = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.chkLateFees = New System.Windows.Forms.CheckBox
        Me.cmbLoanType = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rbFeePercent = New System.Windows.Forms.RadioButton
        Me.rbFeeAmount = New System.Windows.Forms.RadioButton
        Me.chkSimpleInterest = New System.Windows.Forms.CheckBox
        Me.cmbPaymentSchedule = New System.Windows.Forms.ComboBox
        Me.chkInterestWithPayment = New System.Windows.Forms.CheckBox
        Me.cmbInterestRateType = New System.Windows.Forms.ComboBox
        Me.chkOverpayments = New System.Windows.Forms.CheckBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.cmbInterestSchedule = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        CType(Me.nmRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmLateFee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmPaymentCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(18, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(169, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Initial Interest Rate:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmRate
        '
        Me.nmRate.DecimalPlaces = 3
        Me.nmRate.Location = New System.Drawing.Point(191, 12)
        Me.nmRate.Name = "nmRate"
        Me.nmRate.TabIndex = 1
        Me.nmRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nmLateFee
        '
        Me.nmLateFee.DecimalPlaces = 3
        Me.nmLateFee.Location = New System.Drawing.Point(191, 35)
        Me.nmLateFee.Name = "nmLateFee"
        Me.nmLateFee.TabIndex = 3
        Me.nmLateFee.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(18, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(169, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Late Fee Amount:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(18, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(169, 20)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Always pay late fees first:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(18, 58)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(169, 20)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Late Fee Is:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(18, 173)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(169, 20)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Payment Schedule:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmPaymentCount
        '
        Me.nmPaymentCount.DecimalPlaces = 3
        Me.nmPaymentCount.Location = New System.Drawing.Point(191, 150)
        Me.nmPaymentCount.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nmPaymentCount.Name = "nmPaymentCount"
        Me.nmPaymentCount.TabIndex = 13
        Me.nmPaymentCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(18, 150)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(169, 20)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Payment Count:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(18, 129)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(169, 20)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Simple Interest:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(18, 104)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(169, 20)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Loan Type:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(18, 268)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(169, 20)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "Allow Payments to Carry Over:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(18, 243)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(169, 20)
        Me.Label15.TabIndex = 20
        Me.Label15.Text = "Interest Rate Type:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(18, 197)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(169, 20)
        Me.Label16.TabIndex = 16
        Me.Label16.Text = "Interest on Payment Schedule:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkLateFees
        '
        Me.chkLateFees.Location = New System.Drawing.Point(191, 81)
        Me.chkLateFees.Name = "chkLateFees"
        Me.chkLateFees.Size = New System.Drawing.Size(209, 20)
        Me.chkLateFees.TabIndex = 7
        Me.chkLateFees.Text = "Late fees always before principal"
        '
        'cmbLoanType
        '
        Me.cmbLoanType.Location = New System.Drawing.Point(191, 104)
        Me.cmbLoanType.Name = "cmbLoanType"
        Me.cmbLoanType.Size = New System.Drawing.Size(174, 21)
        Me.cmbLoanType.TabIndex = 9
        Me.cmbLoanType.Text = "ComboBox1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbFeePercent)
        Me.Panel1.Controls.Add(Me.rbFeeAmount)
        Me.Panel1.Location = New System.Drawing.Point(191, 58)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(277, 20)
        Me.Panel1.TabIndex = 5
        '
        'rbFeePercent
        '
        Me.rbFeePercent.Location = New System.Drawing.Point(111, 0)
        Me.rbFeePercent.Name = "rbFeePercent"
        Me.rbFeePercent.Size = New System.Drawing.Size(167, 20)
        Me.rbFeePercent.TabIndex = 1
        Me.rbFeePercent.Text = "Percent of Regular Payment"
        '
        'rbFeeAmount
        '
        Me.rbFeeAmount.Location = New System.Drawing.Point(0, 0)
        Me.rbFeeAmount.Name = "rbFeeAmount"
        Me.rbFeeAmount.Size = New System.Drawing.Size(94, 20)
        Me.rbFeeAmount.TabIndex = 0
        Me.rbFeeAmount.Text = "Fixed Amount"
        '
        'chkSimpleInterest
        '
        Me.chkSimpleInterest.Location = New System.Drawing.Point(192, 129)
        Me.chkSimpleInterest.Name = "chkSimpleInterest"
        Me.chkSimpleInterest.Size = New System.Drawing.Size(121, 20)
        Me.chkSimpleInterest.TabIndex = 11
        Me.chkSimpleInterest.Text = "Simple Interest"
        '
        'cmbPaymentSchedule
        '
        Me.cmbPaymentSchedule.Location = New System.Drawing.Point(191, 173)
        Me.cmbPaymentSchedule.Name = "cmbPaymentSchedule"
        Me.cmbPaymentSchedule.Size = New System.Drawing.Size(174, 21)
        Me.cmbPaymentSchedule.TabIndex = 15
        Me.cmbPaymentSchedule.Text = "ComboBox1"
        '
        'chkInterestWithPayment
        '
        Me.chkInterestWithPayment.Location = New System.Drawing.Point(191, 197)
        Me.chkInterestWithPayment.Name = "chkInterestWithPayment"
        Me.chkInterestWithPayment.Size = New System.Drawing.Size(188, 20)
        Me.chkInterestWithPayment.TabIndex = 17
        Me.chkInterestWithPayment.Text = "Interest on Payment Schedule"
        '
        'cmbInterestRateType
        '
        Me.cmbInterestRateType.Location = New System.Drawing.Point(191, 243)
        Me.cmbInterestRateType.Name = "cmbInterestRateType"
        Me.cmbInterestRateType.Size = New System.Drawing.Size(174, 21)
        Me.cmbInterestRateType.TabIndex = 21
        Me.cmbInterestRateType.Text = "ComboBox2"
        '
        'chkOverpayments
        '
        Me.chkOverpayments.Location = New System.Drawing.Point(191, 268)
        Me.chkOverpayments.Name = "chkOverpayments"
        Me.chkOverpayments.Size = New System.Drawing.Size(165, 20)
        Me.chkOverpayments.TabIndex = 23
        Me.chkOverpayments.Text = "Overpayments carry over"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(162, 310)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.TabIndex = 24
        Me.btnSave.Text = "Save"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(250, 310)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 25
        Me.btnCancel.Text = "Cancel"
        '
        'cmbInterestSchedule
        '
        Me.cmbInterestSchedule.Location = New System.Drawing.Point(191, 219)
        Me.cmbInterestSchedule.Name = "cmbInterestSchedule"
        Me.cmbInterestSchedule.Size = New System.Drawing.Size(174, 21)
        Me.cmbInterestSchedule.TabIndex = 19
        Me.cmbInterestSchedule.Text = "ComboBox1"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(18, 219)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(169, 20)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Interest Schedule:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmLoanDefaults
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(487, 352)
        Me.Controls.Add(Me.cmbInterestSchedule)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.chkOverpayments)
        Me.Controls.Add(Me.cmbInterestRateType)
        Me.Controls.Add(Me.chkInterestWithPayment)
        Me.Controls.Add(Me.cmbPaymentSchedule)
        Me.Controls.Add(Me.chkSimpleInterest)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmbLoanType)
        Me.Controls.Add(Me.chkLateFees)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.nmPaymentCount)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.nmLateFee)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nmRate)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLoanDefaults"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Default Loan Settings"
        CType(Me.nmRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmLateFee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmPaymentCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
