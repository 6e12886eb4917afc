Option Explicit On

Partial Class frmInterest
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblLoan As System.Windows.Forms.Label
    Friend WithEvents lblIntDate As System.Windows.Forms.Label
    Friend WithEvents lblPmtDate As System.Windows.Forms.Label
    Friend WithEvents lblOpenDate As System.Windows.Forms.Label
    Friend WithEvents lblInterestRate As System.Windows.Forms.Label
    Friend WithEvents lblPerDiem As System.Windows.Forms.Label
    Friend WithEvents dtTotal As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblInt As System.Windows.Forms.Label
    Friend WithEvents lblDays As System.Windows.Forms.Label
    Friend WithEvents btnPayment As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmInterest))
        Me.lblLoan = New System.Windows.Forms.Label()
        Me.lblIntDate = New System.Windows.Forms.Label()
        Me.lblPmtDate = New System.Windows.Forms.Label()
        Me.lblOpenDate = New System.Windows.Forms.Label()
        Me.lblInterestRate = New System.Windows.Forms.Label()
        Me.lblPerDiem = New System.Windows.Forms.Label()
        Me.dtTotal = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblInt = New System.Windows.Forms.Label()
        Me.lblDays = New System.Windows.Forms.Label()
        Me.btnPayment = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblLoan
        '
        Me.lblLoan.Location = New System.Drawing.Point(8, 8)
        Me.lblLoan.Name = "lblLoan"
        Me.lblLoan.Size = New System.Drawing.Size(272, 18)
        Me.lblLoan.TabIndex = 0
        Me.lblLoan.Text = "Loan: az00001"
        Me.lblLoan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIntDate
        '
        Me.lblIntDate.Location = New System.Drawing.Point(8, 44)
        Me.lblIntDate.Name = "lblIntDate"
        Me.lblIntDate.Size = New System.Drawing.Size(272, 18)
        Me.lblIntDate.TabIndex = 1
        Me.lblIntDate.Text = "Loan: az00001"
        Me.lblIntDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPmtDate
        '
        Me.lblPmtDate.Location = New System.Drawing.Point(8, 62)
        Me.lblPmtDate.Name = "lblPmtDate"
        Me.lblPmtDate.Size = New System.Drawing.Size(272, 18)
        Me.lblPmtDate.TabIndex = 2
        Me.lblPmtDate.Text = "Loan: az00001"
        Me.lblPmtDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOpenDate
        '
        Me.lblOpenDate.Location = New System.Drawing.Point(8, 26)
        Me.lblOpenDate.Name = "lblOpenDate"
        Me.lblOpenDate.Size = New System.Drawing.Size(272, 18)
        Me.lblOpenDate.TabIndex = 3
        Me.lblOpenDate.Text = "Loan: az00001"
        Me.lblOpenDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInterestRate
        '
        Me.lblInterestRate.Location = New System.Drawing.Point(8, 80)
        Me.lblInterestRate.Name = "lblInterestRate"
        Me.lblInterestRate.Size = New System.Drawing.Size(272, 18)
        Me.lblInterestRate.TabIndex = 4
        Me.lblInterestRate.Text = "Interest Rate: 18.995%"
        Me.lblInterestRate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPerDiem
        '
        Me.lblPerDiem.Location = New System.Drawing.Point(8, 98)
        Me.lblPerDiem.Name = "lblPerDiem"
        Me.lblPerDiem.Size = New System.Drawing.Size(272, 18)
        Me.lblPerDiem.TabIndex = 5
        Me.lblPerDiem.Text = "Per Diem Interest: $65.89"
        Me.lblPerDiem.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dtTotal
        '
        Me.dtTotal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtTotal.Location = New System.Drawing.Point(159, 120)
        Me.dtTotal.Name = "dtTotal"
        Me.dtTotal.Size = New System.Drawing.Size(124, 22)
        Me.dtTotal.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 122)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(148, 22)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Per Diem Interest Thru"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblInt
        '
        Me.lblInt.Location = New System.Drawing.Point(8, 166)
        Me.lblInt.Name = "lblInt"
        Me.lblInt.Size = New System.Drawing.Size(272, 18)
        Me.lblInt.TabIndex = 9
        Me.lblInt.Text = "Per Diem Interest: $65.89"
        Me.lblInt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDays
        '
        Me.lblDays.Location = New System.Drawing.Point(8, 148)
        Me.lblDays.Name = "lblDays"
        Me.lblDays.Size = New System.Drawing.Size(272, 18)
        Me.lblDays.TabIndex = 8
        Me.lblDays.Text = "Interest Rate: 18.995%"
        Me.lblDays.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnPayment
        '
        Me.btnPayment.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnPayment.Location = New System.Drawing.Point(79, 189)
        Me.btnPayment.Name = "btnPayment"
        Me.btnPayment.Size = New System.Drawing.Size(130, 23)
        Me.btnPayment.TabIndex = 10
        Me.btnPayment.Text = "New Payment"
        '
        'frmInterest
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(292, 222)
        Me.Controls.Add(Me.btnPayment)
        Me.Controls.Add(Me.lblInt)
        Me.Controls.Add(Me.lblDays)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dtTotal)
        Me.Controls.Add(Me.lblPerDiem)
        Me.Controls.Add(Me.lblInterestRate)
        Me.Controls.Add(Me.lblOpenDate)
        Me.Controls.Add(Me.lblPmtDate)
        Me.Controls.Add(Me.lblIntDate)
        Me.Controls.Add(Me.lblLoan)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInterest"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Interest Tool"
        Me.ResumeLayout(False)

    End Sub
End Class
