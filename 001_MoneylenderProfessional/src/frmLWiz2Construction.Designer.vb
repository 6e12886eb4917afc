Partial Class frmLWiz2Construction
    Inherits frmLoanWizTemplate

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
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtPayment As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtInterest As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtCreated As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtAccountNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtBorrower1 As System.Windows.Forms.TextBox
    Friend WithEvents btnBorrower1Existing As System.Windows.Forms.Button
    Friend WithEvents btnBorrower1New As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnLenderSelect As System.Windows.Forms.Button
    Friend WithEvents btnLenderNew As System.Windows.Forms.Button
    Friend WithEvents txtLender As System.Windows.Forms.TextBox
    Friend WithEvents lblRate As System.Windows.Forms.Label
    Friend WithEvents nmRate As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmPrincipal As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents nmLateFee As System.Windows.Forms.NumericUpDown
    Friend WithEvents rbLatePercent As System.Windows.Forms.RadioButton
    Friend WithEvents rbFixedFee As System.Windows.Forms.RadioButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbFrequency As System.Windows.Forms.ComboBox
    Friend WithEvents Labewl12 As System.Windows.Forms.Label
    Friend WithEvents lblPrincipal As System.Windows.Forms.Label
    Friend WithEvents chkSkip31 As System.Windows.Forms.CheckBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dtPayment = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtInterest = New System.Windows.Forms.DateTimePicker()
        Me.Labewl12 = New System.Windows.Forms.Label()
        Me.dtCreated = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtAccountNumber = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtBorrower1 = New System.Windows.Forms.TextBox()
        Me.btnBorrower1Existing = New System.Windows.Forms.Button()
        Me.btnBorrower1New = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtLender = New System.Windows.Forms.TextBox()
        Me.btnLenderSelect = New System.Windows.Forms.Button()
        Me.btnLenderNew = New System.Windows.Forms.Button()
        Me.lblRate = New System.Windows.Forms.Label()
        Me.nmRate = New System.Windows.Forms.NumericUpDown()
        Me.lblPrincipal = New System.Windows.Forms.Label()
        Me.nmPrincipal = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.nmLateFee = New System.Windows.Forms.NumericUpDown()
        Me.rbLatePercent = New System.Windows.Forms.RadioButton()
        Me.rbFixedFee = New System.Windows.Forms.RadioButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbFrequency = New System.Windows.Forms.ComboBox()
        Me.chkSkip31 = New System.Windows.Forms.CheckBox()
        CType(Me.nmRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmLateFee, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.Label1.Location = New System.Drawing.Point(7, 257)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(429, 24)
        Me.Label1.TabIndex = 100
        Me.Label1.Text = "If you want to open this new loan in the loan wizard to make more changes, click " & _
            "Next.  Click Finish to save this loan and return to the main window."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(9, 106)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 22)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "First Payment:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtPayment
        '
        Me.dtPayment.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPayment.Location = New System.Drawing.Point(121, 106)
        Me.dtPayment.Name = "dtPayment"
        Me.dtPayment.Size = New System.Drawing.Size(104, 22)
        Me.dtPayment.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(9, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 22)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Interest Applies:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtInterest
        '
        Me.dtInterest.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtInterest.Location = New System.Drawing.Point(121, 83)
        Me.dtInterest.Name = "dtInterest"
        Me.dtInterest.Size = New System.Drawing.Size(104, 22)
        Me.dtInterest.TabIndex = 4
        '
        'Labewl12
        '
        Me.Labewl12.Location = New System.Drawing.Point(49, 60)
        Me.Labewl12.Name = "Labewl12"
        Me.Labewl12.Size = New System.Drawing.Size(72, 22)
        Me.Labewl12.TabIndex = 1
        Me.Labewl12.Text = "Created:"
        Me.Labewl12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtCreated
        '
        Me.dtCreated.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtCreated.Location = New System.Drawing.Point(121, 60)
        Me.dtCreated.Name = "dtCreated"
        Me.dtCreated.Size = New System.Drawing.Size(104, 22)
        Me.dtCreated.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(5, 33)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(116, 22)
        Me.Label4.TabIndex = 109
        Me.Label4.Text = "Account Number:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAccountNumber
        '
        Me.txtAccountNumber.Location = New System.Drawing.Point(121, 33)
        Me.txtAccountNumber.MaxLength = 50
        Me.txtAccountNumber.Name = "txtAccountNumber"
        Me.txtAccountNumber.Size = New System.Drawing.Size(184, 22)
        Me.txtAccountNumber.TabIndex = 0
        Me.txtAccountNumber.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(6, 210)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 22)
        Me.Label6.TabIndex = 113
        Me.Label6.Text = "Borrower:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBorrower1
        '
        Me.txtBorrower1.Location = New System.Drawing.Point(79, 210)
        Me.txtBorrower1.Name = "txtBorrower1"
        Me.txtBorrower1.ReadOnly = True
        Me.txtBorrower1.Size = New System.Drawing.Size(220, 22)
        Me.txtBorrower1.TabIndex = 114
        Me.txtBorrower1.TabStop = False
        Me.txtBorrower1.Text = "None Specified..."
        '
        'btnBorrower1Existing
        '
        Me.btnBorrower1Existing.Location = New System.Drawing.Point(357, 210)
        Me.btnBorrower1Existing.Name = "btnBorrower1Existing"
        Me.btnBorrower1Existing.Size = New System.Drawing.Size(80, 22)
        Me.btnBorrower1Existing.TabIndex = 21
        Me.btnBorrower1Existing.Text = "Existing..."
        '
        'btnBorrower1New
        '
        Me.btnBorrower1New.Location = New System.Drawing.Point(300, 210)
        Me.btnBorrower1New.Name = "btnBorrower1New"
        Me.btnBorrower1New.Size = New System.Drawing.Size(56, 22)
        Me.btnBorrower1New.TabIndex = 20
        Me.btnBorrower1New.Text = "New..."
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(6, 233)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 22)
        Me.Label7.TabIndex = 117
        Me.Label7.Text = "Lender:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLender
        '
        Me.txtLender.Location = New System.Drawing.Point(79, 233)
        Me.txtLender.Name = "txtLender"
        Me.txtLender.ReadOnly = True
        Me.txtLender.Size = New System.Drawing.Size(220, 22)
        Me.txtLender.TabIndex = 118
        Me.txtLender.TabStop = False
        Me.txtLender.Text = "None Specified..."
        '
        'btnLenderSelect
        '
        Me.btnLenderSelect.Location = New System.Drawing.Point(357, 233)
        Me.btnLenderSelect.Name = "btnLenderSelect"
        Me.btnLenderSelect.Size = New System.Drawing.Size(80, 22)
        Me.btnLenderSelect.TabIndex = 23
        Me.btnLenderSelect.Text = "Existing..."
        '
        'btnLenderNew
        '
        Me.btnLenderNew.Location = New System.Drawing.Point(300, 233)
        Me.btnLenderNew.Name = "btnLenderNew"
        Me.btnLenderNew.Size = New System.Drawing.Size(56, 22)
        Me.btnLenderNew.TabIndex = 22
        Me.btnLenderNew.Text = "New..."
        '
        'lblRate
        '
        Me.lblRate.Location = New System.Drawing.Point(14, 158)
        Me.lblRate.Name = "lblRate"
        Me.lblRate.Size = New System.Drawing.Size(108, 22)
        Me.lblRate.TabIndex = 9
        Me.lblRate.Text = "Initial Rate (%):"
        Me.lblRate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmRate
        '
        Me.nmRate.DecimalPlaces = 3
        Me.nmRate.Location = New System.Drawing.Point(122, 158)
        Me.nmRate.Maximum = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.nmRate.Name = "nmRate"
        Me.nmRate.Size = New System.Drawing.Size(99, 22)
        Me.nmRate.TabIndex = 10
        Me.nmRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPrincipal
        '
        Me.lblPrincipal.Location = New System.Drawing.Point(23, 135)
        Me.lblPrincipal.Name = "lblPrincipal"
        Me.lblPrincipal.Size = New System.Drawing.Size(99, 22)
        Me.lblPrincipal.TabIndex = 7
        Me.lblPrincipal.Text = "Principal ($):"
        Me.lblPrincipal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmPrincipal
        '
        Me.nmPrincipal.DecimalPlaces = 2
        Me.nmPrincipal.Location = New System.Drawing.Point(122, 135)
        Me.nmPrincipal.Maximum = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.nmPrincipal.Name = "nmPrincipal"
        Me.nmPrincipal.TabIndex = 8
        Me.nmPrincipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmPrincipal.ThousandsSeparator = True
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(259, 81)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 22)
        Me.Label8.TabIndex = 125
        Me.Label8.Text = "&Late Fee:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmLateFee
        '
        Me.nmLateFee.DecimalPlaces = 2
        Me.nmLateFee.Location = New System.Drawing.Point(327, 81)
        Me.nmLateFee.Maximum = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.nmLateFee.Name = "nmLateFee"
        Me.nmLateFee.Size = New System.Drawing.Size(94, 22)
        Me.nmLateFee.TabIndex = 15
        Me.nmLateFee.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmLateFee.ThousandsSeparator = True
        '
        'rbLatePercent
        '
        Me.rbLatePercent.Location = New System.Drawing.Point(348, 103)
        Me.rbLatePercent.Name = "rbLatePercent"
        Me.rbLatePercent.Size = New System.Drawing.Size(84, 16)
        Me.rbLatePercent.TabIndex = 17
        Me.rbLatePercent.Text = "% of Pmt"
        '
        'rbFixedFee
        '
        Me.rbFixedFee.Checked = True
        Me.rbFixedFee.Location = New System.Drawing.Point(264, 103)
        Me.rbFixedFee.Name = "rbFixedFee"
        Me.rbFixedFee.Size = New System.Drawing.Size(84, 16)
        Me.rbFixedFee.TabIndex = 16
        Me.rbFixedFee.TabStop = True
        Me.rbFixedFee.Text = "Fixed Fee"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(3, 181)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(119, 22)
        Me.Label10.TabIndex = 133
        Me.Label10.Text = "Payments Arrive:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbFrequency
        '
        Me.cmbFrequency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFrequency.Location = New System.Drawing.Point(122, 181)
        Me.cmbFrequency.Name = "cmbFrequency"
        Me.cmbFrequency.Size = New System.Drawing.Size(154, 22)
        Me.cmbFrequency.TabIndex = 19
        '
        'chkSkip31
        '
        Me.chkSkip31.Location = New System.Drawing.Point(274, 144)
        Me.chkSkip31.Name = "chkSkip31"
        Me.chkSkip31.Size = New System.Drawing.Size(157, 20)
        Me.chkSkip31.TabIndex = 134
        Me.chkSkip31.Text = "Skip interest on 31st"
        '
        'frmLWiz2Construction
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.chkSkip31)
        Me.Controls.Add(Me.cmbFrequency)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.rbLatePercent)
        Me.Controls.Add(Me.rbFixedFee)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.nmLateFee)
        Me.Controls.Add(Me.lblPrincipal)
        Me.Controls.Add(Me.nmPrincipal)
        Me.Controls.Add(Me.lblRate)
        Me.Controls.Add(Me.nmRate)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtLender)
        Me.Controls.Add(Me.btnLenderSelect)
        Me.Controls.Add(Me.btnLenderNew)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtBorrower1)
        Me.Controls.Add(Me.btnBorrower1Existing)
        Me.Controls.Add(Me.btnBorrower1New)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtAccountNumber)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.dtPayment)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dtInterest)
        Me.Controls.Add(Me.Labewl12)
        Me.Controls.Add(Me.dtCreated)
        Me.Controls.Add(Me.Label1)
        Me.EnableBack = False
        Me.Name = "frmLWiz2Construction"
        Me.Text = "Make a New Loan"
        Me.Title = "Construction Loan Settings"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.dtCreated, 0)
        Me.Controls.SetChildIndex(Me.Labewl12, 0)
        Me.Controls.SetChildIndex(Me.dtInterest, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.dtPayment, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.txtAccountNumber, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.btnBorrower1New, 0)
        Me.Controls.SetChildIndex(Me.btnBorrower1Existing, 0)
        Me.Controls.SetChildIndex(Me.txtBorrower1, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.btnLenderNew, 0)
        Me.Controls.SetChildIndex(Me.btnLenderSelect, 0)
        Me.Controls.SetChildIndex(Me.txtLender, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.nmRate, 0)
        Me.Controls.SetChildIndex(Me.lblRate, 0)
        Me.Controls.SetChildIndex(Me.nmPrincipal, 0)
        Me.Controls.SetChildIndex(Me.lblPrincipal, 0)
        Me.Controls.SetChildIndex(Me.nmLateFee, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.rbFixedFee, 0)
        Me.Controls.SetChildIndex(Me.rbLatePercent, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.cmbFrequency, 0)
        Me.Controls.SetChildIndex(Me.chkSkip31, 0)
        CType(Me.nmRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmLateFee, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
