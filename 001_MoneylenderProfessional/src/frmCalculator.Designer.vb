Partial Class frmCalculator
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents btnCreateLoan As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nmPrincipal As System.Windows.Forms.NumericUpDown
    Friend WithEvents nmRate As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nmPayments As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbPmtFreq As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblPayment As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblInterest As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbIntType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbIntFreq As System.Windows.Forms.ComboBox
    Friend WithEvents lblInterestPmt As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCalculator))
        Me.btnDone = New System.Windows.Forms.Button()
        Me.btnCreateLoan = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nmPrincipal = New System.Windows.Forms.NumericUpDown()
        Me.nmRate = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nmPayments = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbPmtFreq = New System.Windows.Forms.ComboBox()
        Me.cmbIntType = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblPayment = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblInterest = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbIntFreq = New System.Windows.Forms.ComboBox()
        Me.lblInterestPmt = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        CType(Me.nmPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnDone
        '
        Me.btnDone.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnDone.Location = New System.Drawing.Point(210, 285)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.TabIndex = 7
        Me.btnDone.Text = "Done"
        '
        'btnCreateLoan
        '
        Me.btnCreateLoan.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnCreateLoan.Location = New System.Drawing.Point(76, 285)
        Me.btnCreateLoan.Name = "btnCreateLoan"
        Me.btnCreateLoan.Size = New System.Drawing.Size(127, 23)
        Me.btnCreateLoan.TabIndex = 6
        Me.btnCreateLoan.Text = "Create Loan..."
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 23)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Principal:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmPrincipal
        '
        Me.nmPrincipal.DecimalPlaces = 2
        Me.nmPrincipal.Location = New System.Drawing.Point(127, 4)
        Me.nmPrincipal.Maximum = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.nmPrincipal.Name = "nmPrincipal"
        Me.nmPrincipal.Size = New System.Drawing.Size(152, 22)
        Me.nmPrincipal.TabIndex = 0
        Me.nmPrincipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmPrincipal.ThousandsSeparator = True
        Me.nmPrincipal.Value = New Decimal(New Integer() {150000000, 0, 0, 0})
        '
        'nmRate
        '
        Me.nmRate.DecimalPlaces = 3
        Me.nmRate.Location = New System.Drawing.Point(127, 33)
        Me.nmRate.Maximum = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.nmRate.Name = "nmRate"
        Me.nmRate.Size = New System.Drawing.Size(107, 22)
        Me.nmRate.TabIndex = 1
        Me.nmRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmRate.ThousandsSeparator = True
        Me.nmRate.Value = New Decimal(New Integer() {350, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(123, 23)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Interest Rate:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmPayments
        '
        Me.nmPayments.Location = New System.Drawing.Point(127, 120)
        Me.nmPayments.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.nmPayments.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nmPayments.Name = "nmPayments"
        Me.nmPayments.Size = New System.Drawing.Size(78, 22)
        Me.nmPayments.TabIndex = 4
        Me.nmPayments.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmPayments.ThousandsSeparator = True
        Me.nmPayments.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(4, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(123, 23)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Payments:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPmtFreq
        '
        Me.cmbPmtFreq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPmtFreq.Items.AddRange(New Object() {"Daily", "Weekly", "Biweekly", "Semimonthly", "Monthly", "Bimonthly", "Quarterly", "Semiannually", "Annually"})
        Me.cmbPmtFreq.Location = New System.Drawing.Point(208, 120)
        Me.cmbPmtFreq.Name = "cmbPmtFreq"
        Me.cmbPmtFreq.Size = New System.Drawing.Size(114, 22)
        Me.cmbPmtFreq.TabIndex = 5
        '
        'cmbIntType
        '
        Me.cmbIntType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIntType.Items.AddRange(New Object() {"Annual", "Per-payment", "Percent of Initial Principal"})
        Me.cmbIntType.Location = New System.Drawing.Point(127, 62)
        Me.cmbIntType.Name = "cmbIntType"
        Me.cmbIntType.Size = New System.Drawing.Size(229, 22)
        Me.cmbIntType.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 149)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(196, 22)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Regular Repayment Payment:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPayment
        '
        Me.lblPayment.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPayment.Location = New System.Drawing.Point(203, 149)
        Me.lblPayment.Name = "lblPayment"
        Me.lblPayment.Size = New System.Drawing.Size(151, 22)
        Me.lblPayment.TabIndex = 17
        Me.lblPayment.Text = "$150,000.00"
        Me.lblPayment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotal
        '
        Me.lblTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotal.Location = New System.Drawing.Point(203, 203)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(151, 22)
        Me.lblTotal.TabIndex = 19
        Me.lblTotal.Text = "$150,000,000.00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(6, 203)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(196, 22)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "*Total Paid:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblInterest
        '
        Me.lblInterest.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInterest.Location = New System.Drawing.Point(203, 230)
        Me.lblInterest.Name = "lblInterest"
        Me.lblInterest.Size = New System.Drawing.Size(151, 22)
        Me.lblInterest.TabIndex = 21
        Me.lblInterest.Text = "$150,000.00"
        Me.lblInterest.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(6, 230)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(196, 22)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "*Interest Paid:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(4, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(123, 23)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Interest Type:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(4, 91)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(123, 23)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "Interest Schedule:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbIntFreq
        '
        Me.cmbIntFreq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIntFreq.Items.AddRange(New Object() {"Daily", "Weekly", "Biweekly", "Semimonthly", "Monthly", "Bimonthly", "Quarterly", "Semiannually", "Annually"})
        Me.cmbIntFreq.Location = New System.Drawing.Point(127, 91)
        Me.cmbIntFreq.Name = "cmbIntFreq"
        Me.cmbIntFreq.Size = New System.Drawing.Size(114, 22)
        Me.cmbIntFreq.TabIndex = 3
        '
        'lblInterestPmt
        '
        Me.lblInterestPmt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInterestPmt.Location = New System.Drawing.Point(203, 176)
        Me.lblInterestPmt.Name = "lblInterestPmt"
        Me.lblInterestPmt.Size = New System.Drawing.Size(151, 22)
        Me.lblInterestPmt.TabIndex = 26
        Me.lblInterestPmt.Text = "$150,000.00"
        Me.lblInterestPmt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(6, 176)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(196, 22)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "Interest-Only Payment:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(6, 259)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(348, 17)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "*Assumes Regular Repayment"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmCalculator
        '
        Me.AcceptButton = Me.btnDone
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.btnDone
        Me.ClientSize = New System.Drawing.Size(360, 315)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblInterestPmt)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cmbIntFreq)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblInterest)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblPayment)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbIntType)
        Me.Controls.Add(Me.cmbPmtFreq)
        Me.Controls.Add(Me.nmPayments)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.nmRate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nmPrincipal)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCreateLoan)
        Me.Controls.Add(Me.btnDone)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCalculator"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Payment Calculator"
        CType(Me.nmPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmPayments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
