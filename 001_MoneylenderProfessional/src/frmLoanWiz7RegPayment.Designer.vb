<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoanWiz7RegPayment
    Inherits Moneylender_Professional.frmLoanWizTemplate

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblPrincipal As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbRegular As System.Windows.Forms.RadioButton
    Friend WithEvents rbInterestOnly As System.Windows.Forms.RadioButton
    Friend WithEvents rbCustom As System.Windows.Forms.RadioButton
    Friend WithEvents nmPayment As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblInterestNote As System.Windows.Forms.Label
    Friend WithEvents chkAllowCarryover As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbMode As System.Windows.Forms.ComboBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rbRegular = New System.Windows.Forms.RadioButton()
        Me.rbInterestOnly = New System.Windows.Forms.RadioButton()
        Me.rbCustom = New System.Windows.Forms.RadioButton()
        Me.lblPrincipal = New System.Windows.Forms.Label()
        Me.nmPayment = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblInterestNote = New System.Windows.Forms.Label()
        Me.chkAllowCarryover = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbMode = New System.Windows.Forms.ComboBox()
        CType(Me.nmPayment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rbRegular
        '
        Me.rbRegular.Location = New System.Drawing.Point(100, 70)
        Me.rbRegular.Name = "rbRegular"
        Me.rbRegular.Size = New System.Drawing.Size(288, 20)
        Me.rbRegular.TabIndex = 1
        Me.rbRegular.Text = "&Regular Repayment"
        '
        'rbInterestOnly
        '
        Me.rbInterestOnly.Location = New System.Drawing.Point(100, 93)
        Me.rbInterestOnly.Name = "rbInterestOnly"
        Me.rbInterestOnly.Size = New System.Drawing.Size(288, 20)
        Me.rbInterestOnly.TabIndex = 2
        Me.rbInterestOnly.Text = "&Interest Only Payment"
        '
        'rbCustom
        '
        Me.rbCustom.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.rbCustom.Location = New System.Drawing.Point(100, 116)
        Me.rbCustom.Name = "rbCustom"
        Me.rbCustom.Size = New System.Drawing.Size(288, 20)
        Me.rbCustom.TabIndex = 3
        Me.rbCustom.Text = "&Custom Regular Payment"
        '
        'lblPrincipal
        '
        Me.lblPrincipal.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.lblPrincipal.Location = New System.Drawing.Point(85, 186)
        Me.lblPrincipal.Name = "lblPrincipal"
        Me.lblPrincipal.Size = New System.Drawing.Size(147, 22)
        Me.lblPrincipal.TabIndex = 5
        Me.lblPrincipal.Text = "Regular Pa&yment ($):"
        Me.lblPrincipal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmPayment
        '
        Me.nmPayment.DecimalPlaces = 2
        Me.nmPayment.Enabled = False
        Me.nmPayment.Location = New System.Drawing.Point(237, 186)
        Me.nmPayment.Maximum = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.nmPayment.Name = "nmPayment"
        Me.nmPayment.TabIndex = 6
        Me.nmPayment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmPayment.ThousandsSeparator = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 165)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(411, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Enter the amount expected for each payment."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(11, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(420, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please select a precomputed regular payment, or enter your own."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblInterestNote
        '
        Me.lblInterestNote.BackColor = System.Drawing.Color.Transparent
        Me.lblInterestNote.Location = New System.Drawing.Point(11, 250)
        Me.lblInterestNote.Name = "lblInterestNote"
        Me.lblInterestNote.Size = New System.Drawing.Size(420, 29)
        Me.lblInterestNote.TabIndex = 7
        Me.lblInterestNote.Text = "*Average interest per payment cycle, interest may vary from payment to payment"
        Me.lblInterestNote.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblInterestNote.Visible = False
        '
        'chkAllowCarryover
        '
        Me.chkAllowCarryover.Location = New System.Drawing.Point(42, 221)
        Me.chkAllowCarryover.Name = "chkAllowCarryover"
        Me.chkAllowCarryover.Size = New System.Drawing.Size(386, 24)
        Me.chkAllowCarryover.TabIndex = 100
        Me.chkAllowCarryover.Text = "Allow overpayments to carry over to next payment due"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 138)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(166, 22)
        Me.Label3.TabIndex = 101
        Me.Label3.Text = "Special Payment Mode:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbMode
        '
        Me.cmbMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMode.Items.AddRange(New Object() {"Daily", "Weekly", "Biweekly", "Semi-Monthly", "Monthly", "Bimonthly", "Quarterly", "Semiannually", "Anually"})
        Me.cmbMode.Location = New System.Drawing.Point(195, 138)
        Me.cmbMode.Name = "cmbMode"
        Me.cmbMode.Size = New System.Drawing.Size(178, 22)
        Me.cmbMode.TabIndex = 102
        '
        'frmLoanWiz7RegPayment
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbMode)
        Me.Controls.Add(Me.chkAllowCarryover)
        Me.Controls.Add(Me.lblInterestNote)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblPrincipal)
        Me.Controls.Add(Me.nmPayment)
        Me.Controls.Add(Me.rbCustom)
        Me.Controls.Add(Me.rbInterestOnly)
        Me.Controls.Add(Me.rbRegular)
        Me.EnableFinish = ButtonEnableStates.Hidden
        Me.Name = "frmLoanWiz7RegPayment"
        Me.Title = "Regular Payment"
        Me.Controls.SetChildIndex(Me.rbRegular, 0)
        Me.Controls.SetChildIndex(Me.rbInterestOnly, 0)
        Me.Controls.SetChildIndex(Me.rbCustom, 0)
        Me.Controls.SetChildIndex(Me.nmPayment, 0)
        Me.Controls.SetChildIndex(Me.lblPrincipal, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.lblInterestNote, 0)
        Me.Controls.SetChildIndex(Me.chkAllowCarryover, 0)
        Me.Controls.SetChildIndex(Me.cmbMode, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        CType(Me.nmPayment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
