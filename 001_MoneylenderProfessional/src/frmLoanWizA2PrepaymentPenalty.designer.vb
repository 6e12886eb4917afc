<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoanWizA2PrepaymentPenalty
    Inherits Moneylender_Professional.frmLoanWizTemplate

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
        Me.nmPartPercent = New System.Windows.Forms.NumericUpDown()
        Me.cmbPartMethod = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dtPartExpires = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblPartFore = New System.Windows.Forms.Label()
        Me.nmPartVariable = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkPart = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.dtFullExpires = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblFullFore = New System.Windows.Forms.Label()
        Me.nmFullVariable = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkFull = New System.Windows.Forms.CheckBox()
        Me.cmbFullMethod = New System.Windows.Forms.ComboBox()
        Me.nmFullPercent = New System.Windows.Forms.NumericUpDown()
        CType(Me.nmPartPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nmPartVariable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.nmFullVariable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmFullPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nmPartPercent
        '
        Me.nmPartPercent.Location = New System.Drawing.Point(359, 14)
        Me.nmPartPercent.Name = "nmPartPercent"
        Me.nmPartPercent.Size = New System.Drawing.Size(48, 22)
        Me.nmPartPercent.TabIndex = 1
        Me.nmPartPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmPartPercent.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'cmbPartMethod
        '
        Me.cmbPartMethod.Location = New System.Drawing.Point(130, 63)
        Me.cmbPartMethod.Name = "cmbPartMethod"
        Me.cmbPartMethod.Size = New System.Drawing.Size(234, 22)
        Me.cmbPartMethod.TabIndex = 2
        Me.cmbPartMethod.Text = "Percent of Outstanding Principal"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dtPartExpires)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lblPartFore)
        Me.GroupBox1.Controls.Add(Me.nmPartVariable)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.chkPart)
        Me.GroupBox1.Controls.Add(Me.cmbPartMethod)
        Me.GroupBox1.Controls.Add(Me.nmPartPercent)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 31)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(432, 123)
        Me.GroupBox1.TabIndex = 111
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Partial Prepayment Penalty"
        '
        'dtPartExpires
        '
        Me.dtPartExpires.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtPartExpires.Location = New System.Drawing.Point(317, 93)
        Me.dtPartExpires.Name = "dtPartExpires"
        Me.dtPartExpires.Size = New System.Drawing.Size(101, 22)
        Me.dtPartExpires.TabIndex = 118
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(261, 95)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 19)
        Me.Label3.TabIndex = 117
        Me.Label3.Text = "Expires:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPartFore
        '
        Me.lblPartFore.Location = New System.Drawing.Point(14, 95)
        Me.lblPartFore.Name = "lblPartFore"
        Me.lblPartFore.Size = New System.Drawing.Size(117, 19)
        Me.lblPartFore.TabIndex = 115
        Me.lblPartFore.Text = "Days of Interest:"
        Me.lblPartFore.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmPartVariable
        '
        Me.nmPartVariable.DecimalPlaces = 3
        Me.nmPartVariable.Location = New System.Drawing.Point(133, 93)
        Me.nmPartVariable.Maximum = New Decimal(New Integer() {-1530494977, 232830, 0, 0})
        Me.nmPartVariable.Name = "nmPartVariable"
        Me.nmPartVariable.Size = New System.Drawing.Size(102, 22)
        Me.nmPartVariable.TabIndex = 3
        Me.nmPartVariable.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmPartVariable.Value = New Decimal(New Integer() {101, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(68, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 22)
        Me.Label2.TabIndex = 113
        Me.Label2.Text = "Method:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(44, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(345, 14)
        Me.Label1.TabIndex = 112
        Me.Label1.Text = "percent of initial principal during a calendar year."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkPart
        '
        Me.chkPart.Location = New System.Drawing.Point(25, 16)
        Me.chkPart.Name = "chkPart"
        Me.chkPart.Size = New System.Drawing.Size(333, 22)
        Me.chkPart.TabIndex = 0
        Me.chkPart.Text = "Assess penalty when additional payments exceed"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dtFullExpires)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.lblFullFore)
        Me.GroupBox2.Controls.Add(Me.nmFullVariable)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.chkFull)
        Me.GroupBox2.Controls.Add(Me.cmbFullMethod)
        Me.GroupBox2.Controls.Add(Me.nmFullPercent)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 156)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(432, 123)
        Me.GroupBox2.TabIndex = 112
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Prepayment of Loan in Full"
        '
        'dtFullExpires
        '
        Me.dtFullExpires.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtFullExpires.Location = New System.Drawing.Point(317, 95)
        Me.dtFullExpires.Name = "dtFullExpires"
        Me.dtFullExpires.Size = New System.Drawing.Size(101, 22)
        Me.dtFullExpires.TabIndex = 122
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(261, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 19)
        Me.Label4.TabIndex = 121
        Me.Label4.Text = "Expires:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFullFore
        '
        Me.lblFullFore.Location = New System.Drawing.Point(15, 97)
        Me.lblFullFore.Name = "lblFullFore"
        Me.lblFullFore.Size = New System.Drawing.Size(116, 19)
        Me.lblFullFore.TabIndex = 120
        Me.lblFullFore.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmFullVariable
        '
        Me.nmFullVariable.DecimalPlaces = 3
        Me.nmFullVariable.Location = New System.Drawing.Point(133, 95)
        Me.nmFullVariable.Maximum = New Decimal(New Integer() {-1530494977, 232830, 0, 0})
        Me.nmFullVariable.Name = "nmFullVariable"
        Me.nmFullVariable.Size = New System.Drawing.Size(102, 22)
        Me.nmFullVariable.TabIndex = 119
        Me.nmFullVariable.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmFullVariable.Value = New Decimal(New Integer() {101, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(53, 37)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(107, 22)
        Me.Label7.TabIndex = 116
        Me.Label7.Text = "balance exceeds"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(70, 66)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 22)
        Me.Label5.TabIndex = 113
        Me.Label5.Text = "Method:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(212, 36)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(168, 22)
        Me.Label6.TabIndex = 112
        Me.Label6.Text = "percent of initial principal."
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkFull
        '
        Me.chkFull.Location = New System.Drawing.Point(29, 16)
        Me.chkFull.Name = "chkFull"
        Me.chkFull.Size = New System.Drawing.Size(374, 20)
        Me.chkFull.TabIndex = 4
        Me.chkFull.Text = "Assess penalty when loan is paid in full and outstanding"
        '
        'cmbFullMethod
        '
        Me.cmbFullMethod.Location = New System.Drawing.Point(128, 66)
        Me.cmbFullMethod.Name = "cmbFullMethod"
        Me.cmbFullMethod.Size = New System.Drawing.Size(234, 22)
        Me.cmbFullMethod.TabIndex = 6
        Me.cmbFullMethod.Text = "Percent of Outstanding Principal Balance"
        '
        'nmFullPercent
        '
        Me.nmFullPercent.Location = New System.Drawing.Point(162, 35)
        Me.nmFullPercent.Name = "nmFullPercent"
        Me.nmFullPercent.Size = New System.Drawing.Size(48, 22)
        Me.nmFullPercent.TabIndex = 5
        Me.nmFullPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmFullPercent.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'frmLoanWizA2PrepaymentPenalty
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmLoanWizA2PrepaymentPenalty"
        Me.Text = "Prepayment Penalty"
        Me.Title = "Prepayment Penalties (if any)"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        CType(Me.nmPartPercent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.nmPartVariable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.nmFullVariable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmFullPercent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents nmPartPercent As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbPartMethod As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkPart As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nmPartVariable As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblPartFore As System.Windows.Forms.Label
    Friend WithEvents chkFull As System.Windows.Forms.CheckBox
    Friend WithEvents cmbFullMethod As System.Windows.Forms.ComboBox
    Friend WithEvents nmFullPercent As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nmFullVariable As System.Windows.Forms.NumericUpDown
    Friend WithEvents dtPartExpires As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtFullExpires As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblFullFore As System.Windows.Forms.Label
End Class
