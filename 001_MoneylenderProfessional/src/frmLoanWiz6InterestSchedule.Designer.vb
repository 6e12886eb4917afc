Partial Class frmLoanWiz6InterestSchedule
    Inherits Moneylender_Professional.frmLoanWizTemplate

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblQuestion1 As System.Windows.Forms.Label
    Friend WithEvents cmbFrequency As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rbPayment As System.Windows.Forms.RadioButton
    Friend WithEvents rbSeparate As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbInterestType As System.Windows.Forms.ComboBox
    Friend WithEvents lblQuestion2 As System.Windows.Forms.Label
    Friend WithEvents chkSkip31 As System.Windows.Forms.CheckBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rbPayment = New System.Windows.Forms.RadioButton
        Me.rbSeparate = New System.Windows.Forms.RadioButton
        Me.lblQuestion1 = New System.Windows.Forms.Label
        Me.lblQuestion2 = New System.Windows.Forms.Label
        Me.cmbFrequency = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbInterestType = New System.Windows.Forms.ComboBox
        Me.chkSkip31 = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'rbPayment
        '
        Me.rbPayment.Location = New System.Drawing.Point(53, 67)
        Me.rbPayment.Name = "rbPayment"
        Me.rbPayment.Size = New System.Drawing.Size(337, 20)
        Me.rbPayment.TabIndex = 1
        Me.rbPayment.Text = "Compound on &Payment Schedule (most common)"
        '
        'rbSeparate
        '
        Me.rbSeparate.Location = New System.Drawing.Point(53, 90)
        Me.rbSeparate.Name = "rbSeparate"
        Me.rbSeparate.Size = New System.Drawing.Size(337, 20)
        Me.rbSeparate.TabIndex = 2
        Me.rbSeparate.Text = "Compound on &Separate Schedule"
        '
        'lblQuestion1
        '
        Me.lblQuestion1.Location = New System.Drawing.Point(8, 46)
        Me.lblQuestion1.Name = "lblQuestion1"
        Me.lblQuestion1.Size = New System.Drawing.Size(426, 17)
        Me.lblQuestion1.TabIndex = 0
        Me.lblQuestion1.Text = "When should interest be computed for the loan?"
        Me.lblQuestion1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'lblQuestion2
        '
        Me.lblQuestion2.Location = New System.Drawing.Point(8, 134)
        Me.lblQuestion2.Name = "lblQuestion2"
        Me.lblQuestion2.Size = New System.Drawing.Size(426, 16)
        Me.lblQuestion2.TabIndex = 3
        Me.lblQuestion2.Text = "How often should interest be added to the balance?"
        Me.lblQuestion2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'cmbFrequency
        '
        Me.cmbFrequency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFrequency.Enabled = False
        Me.cmbFrequency.Items.AddRange(New Object() {"Daily", "Weekly", "Biweekly", "Semi-Monthly", "Monthly", "Bimonthly", "Quarterly", "Semiannually", "Anually"})
        Me.cmbFrequency.Location = New System.Drawing.Point(220, 155)
        Me.cmbFrequency.Name = "cmbFrequency"
        Me.cmbFrequency.Size = New System.Drawing.Size(154, 22)
        Me.cmbFrequency.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(69, 155)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(146, 22)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Interest Fre&quency:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(38, 226)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(131, 22)
        Me.Label2.TabIndex = 100
        Me.Label2.Text = "Interest rate is the"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbInterestType
        '
        Me.cmbInterestType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInterestType.Items.AddRange(New Object() {"Daily", "Weekly", "Biweekly", "Semi-Monthly", "Monthly", "Bimonthly", "Quarterly", "Semiannually", "Anually"})
        Me.cmbInterestType.Location = New System.Drawing.Point(169, 226)
        Me.cmbInterestType.Name = "cmbInterestType"
        Me.cmbInterestType.Size = New System.Drawing.Size(235, 22)
        Me.cmbInterestType.TabIndex = 101
        '
        'chkSkip31
        '
        Me.chkSkip31.Location = New System.Drawing.Point(151, 180)
        Me.chkSkip31.Name = "chkSkip31"
        Me.chkSkip31.Size = New System.Drawing.Size(157, 20)
        Me.chkSkip31.TabIndex = 135
        Me.chkSkip31.Text = "Skip interest on 31st"
        '
        'frmLoanWiz6InterestSchedule
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.chkSkip31)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbInterestType)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbFrequency)
        Me.Controls.Add(Me.lblQuestion2)
        Me.Controls.Add(Me.lblQuestion1)
        Me.Controls.Add(Me.rbSeparate)
        Me.Controls.Add(Me.rbPayment)
        Me.EnableFinish = ButtonEnableStates.Hidden
        Me.Name = "frmLoanWiz6InterestSchedule"
        Me.Title = "Interest Schedule"
        Me.Controls.SetChildIndex(Me.rbPayment, 0)
        Me.Controls.SetChildIndex(Me.rbSeparate, 0)
        Me.Controls.SetChildIndex(Me.lblQuestion1, 0)
        Me.Controls.SetChildIndex(Me.lblQuestion2, 0)
        Me.Controls.SetChildIndex(Me.cmbFrequency, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.cmbInterestType, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.chkSkip31, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
