<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPayoffCalculator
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
    Friend WithEvents dtPayoff As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblPayoffDate As System.Windows.Forms.Label
    Friend WithEvents lblPayoffAmount As System.Windows.Forms.Label
    Friend WithEvents btnCalculate As System.Windows.Forms.Button
    Friend WithEvents btnPayoff As System.Windows.Forms.Button
    Friend WithEvents btnNewLoan As System.Windows.Forms.Button
    Friend WithEvents btnChargeOff As System.Windows.Forms.Button
    Friend WithEvents btnInsufficient As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPayoffCalculator))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtPayoff = New System.Windows.Forms.DateTimePicker()
        Me.btnCalculate = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblPayoffDate = New System.Windows.Forms.Label()
        Me.lblPayoffAmount = New System.Windows.Forms.Label()
        Me.btnPayoff = New System.Windows.Forms.Button()
        Me.btnNewLoan = New System.Windows.Forms.Button()
        Me.btnChargeOff = New System.Windows.Forms.Button()
        Me.btnInsufficient = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(13, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(260, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please choose the date for the payoff"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'dtPayoff
        '
        Me.dtPayoff.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPayoff.Location = New System.Drawing.Point(33, 39)
        Me.dtPayoff.Name = "dtPayoff"
        Me.dtPayoff.Size = New System.Drawing.Size(103, 22)
        Me.dtPayoff.TabIndex = 0
        '
        'btnCalculate
        '
        Me.btnCalculate.Location = New System.Drawing.Point(158, 39)
        Me.btnCalculate.Name = "btnCalculate"
        Me.btnCalculate.Size = New System.Drawing.Size(95, 23)
        Me.btnCalculate.TabIndex = 1
        Me.btnCalculate.Text = "Calculate"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(30, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 19)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Payoff Date:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(30, 94)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(101, 19)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Payoff Amount:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPayoffDate
        '
        Me.lblPayoffDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPayoffDate.Location = New System.Drawing.Point(134, 72)
        Me.lblPayoffDate.Name = "lblPayoffDate"
        Me.lblPayoffDate.Size = New System.Drawing.Size(123, 19)
        Me.lblPayoffDate.TabIndex = 5
        Me.lblPayoffDate.Text = "- - -"
        Me.lblPayoffDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPayoffAmount
        '
        Me.lblPayoffAmount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPayoffAmount.Location = New System.Drawing.Point(134, 94)
        Me.lblPayoffAmount.Name = "lblPayoffAmount"
        Me.lblPayoffAmount.Size = New System.Drawing.Size(123, 19)
        Me.lblPayoffAmount.TabIndex = 6
        Me.lblPayoffAmount.Text = "- - -"
        Me.lblPayoffAmount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnPayoff
        '
        Me.btnPayoff.Enabled = False
        Me.btnPayoff.Location = New System.Drawing.Point(30, 129)
        Me.btnPayoff.Name = "btnPayoff"
        Me.btnPayoff.Size = New System.Drawing.Size(226, 23)
        Me.btnPayoff.TabIndex = 7
        Me.btnPayoff.Text = "Pay Off This Loan"
        '
        'btnNewLoan
        '
        Me.btnNewLoan.Enabled = False
        Me.btnNewLoan.Location = New System.Drawing.Point(31, 191)
        Me.btnNewLoan.Name = "btnNewLoan"
        Me.btnNewLoan.Size = New System.Drawing.Size(226, 23)
        Me.btnNewLoan.TabIndex = 8
        Me.btnNewLoan.Text = "Pay This Loan with New Loan"
        '
        'btnChargeOff
        '
        Me.btnChargeOff.Enabled = False
        Me.btnChargeOff.Location = New System.Drawing.Point(31, 222)
        Me.btnChargeOff.Name = "btnChargeOff"
        Me.btnChargeOff.Size = New System.Drawing.Size(226, 23)
        Me.btnChargeOff.TabIndex = 9
        Me.btnChargeOff.Text = "Charge Off This Loan"
        '
        'btnInsufficient
        '
        Me.btnInsufficient.Enabled = False
        Me.btnInsufficient.Location = New System.Drawing.Point(30, 160)
        Me.btnInsufficient.Name = "btnInsufficient"
        Me.btnInsufficient.Size = New System.Drawing.Size(226, 23)
        Me.btnInsufficient.TabIndex = 10
        Me.btnInsufficient.Text = "Record Insufficient Payment"
        '
        'frmPayoffCalculator
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(287, 263)
        Me.Controls.Add(Me.btnInsufficient)
        Me.Controls.Add(Me.btnChargeOff)
        Me.Controls.Add(Me.btnNewLoan)
        Me.Controls.Add(Me.btnPayoff)
        Me.Controls.Add(Me.lblPayoffAmount)
        Me.Controls.Add(Me.lblPayoffDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnCalculate)
        Me.Controls.Add(Me.dtPayoff)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPayoffCalculator"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Payoff Calculator"
        Me.ResumeLayout(False)

    End Sub

End Class
