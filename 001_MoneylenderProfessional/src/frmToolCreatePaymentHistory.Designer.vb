Partial Class frmToolCreatePaymentHistory

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rbDate As System.Windows.Forms.RadioButton
    Friend WithEvents cmbStartDate As System.Windows.Forms.ComboBox
    Friend WithEvents cmbEndDate As System.Windows.Forms.ComboBox
    Friend WithEvents rbCount As System.Windows.Forms.RadioButton
    Friend WithEvents nmPmtCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnGo As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents rbAmount As System.Windows.Forms.RadioButton
    Friend WithEvents nmAmount As System.Windows.Forms.NumericUpDown
    Friend WithEvents rbRegPmt As System.Windows.Forms.RadioButton

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmToolCreatePaymentHistory))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rbDate = New System.Windows.Forms.RadioButton()
        Me.cmbStartDate = New System.Windows.Forms.ComboBox()
        Me.cmbEndDate = New System.Windows.Forms.ComboBox()
        Me.rbCount = New System.Windows.Forms.RadioButton()
        Me.nmPmtCount = New System.Windows.Forms.NumericUpDown()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.rbAmount = New System.Windows.Forms.RadioButton()
        Me.nmAmount = New System.Windows.Forms.NumericUpDown()
        Me.rbRegPmt = New System.Windows.Forms.RadioButton()
        Me.btnGo = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.nmPmtCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.nmAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.Label1.Location = New System.Drawing.Point(9, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(565, 77)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "This tool will add several payment records to the currently selected loan.  Enter " & _
            "the starting due date, and either the number of payments or the ending due date." & _
            "  Then choose to have MLP enter the prevailing regular payment amount for each pay" & _
            "ment, or to set each payment to a fixed amount.  Once created, you can adjust th" & _
            "e payments individually from Loan > Manage Payments."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(135, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(198, 22)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "First Date for New Payments:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rbDate
        '
        Me.rbDate.Checked = True
        Me.rbDate.Location = New System.Drawing.Point(23, 4)
        Me.rbDate.Name = "rbDate"
        Me.rbDate.Size = New System.Drawing.Size(323, 22)
        Me.rbDate.TabIndex = 0
        Me.rbDate.TabStop = True
        Me.rbDate.Text = "Create Payments up to and Including This Date:"
        '
        'cmbStartDate
        '
        Me.cmbStartDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStartDate.Location = New System.Drawing.Point(333, 112)
        Me.cmbStartDate.Name = "cmbStartDate"
        Me.cmbStartDate.Size = New System.Drawing.Size(117, 22)
        Me.cmbStartDate.TabIndex = 2
        '
        'cmbEndDate
        '
        Me.cmbEndDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEndDate.Location = New System.Drawing.Point(346, 4)
        Me.cmbEndDate.Name = "cmbEndDate"
        Me.cmbEndDate.Size = New System.Drawing.Size(117, 22)
        Me.cmbEndDate.TabIndex = 1
        '
        'rbCount
        '
        Me.rbCount.Location = New System.Drawing.Point(23, 36)
        Me.rbCount.Name = "rbCount"
        Me.rbCount.Size = New System.Drawing.Size(203, 22)
        Me.rbCount.TabIndex = 2
        Me.rbCount.Text = "Create This Many Payments:"
        '
        'nmPmtCount
        '
        Me.nmPmtCount.Location = New System.Drawing.Point(228, 38)
        Me.nmPmtCount.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nmPmtCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nmPmtCount.Name = "nmPmtCount"
        Me.nmPmtCount.Size = New System.Drawing.Size(69, 22)
        Me.nmPmtCount.TabIndex = 3
        Me.nmPmtCount.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbCount)
        Me.Panel1.Controls.Add(Me.nmPmtCount)
        Me.Panel1.Controls.Add(Me.rbDate)
        Me.Panel1.Controls.Add(Me.cmbEndDate)
        Me.Panel1.Location = New System.Drawing.Point(42, 156)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(501, 68)
        Me.Panel1.TabIndex = 3
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.rbAmount)
        Me.Panel2.Controls.Add(Me.nmAmount)
        Me.Panel2.Controls.Add(Me.rbRegPmt)
        Me.Panel2.Location = New System.Drawing.Point(42, 249)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(501, 68)
        Me.Panel2.TabIndex = 4
        '
        'rbAmount
        '
        Me.rbAmount.Location = New System.Drawing.Point(23, 36)
        Me.rbAmount.Name = "rbAmount"
        Me.rbAmount.Size = New System.Drawing.Size(245, 22)
        Me.rbAmount.TabIndex = 1
        Me.rbAmount.Text = "Payments Should Be This Amount:"
        '
        'nmAmount
        '
        Me.nmAmount.Location = New System.Drawing.Point(268, 36)
        Me.nmAmount.Maximum = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.nmAmount.Name = "nmAmount"
        Me.nmAmount.Size = New System.Drawing.Size(115, 22)
        Me.nmAmount.TabIndex = 2
        Me.nmAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'rbRegPmt
        '
        Me.rbRegPmt.Checked = True
        Me.rbRegPmt.Location = New System.Drawing.Point(23, 4)
        Me.rbRegPmt.Name = "rbRegPmt"
        Me.rbRegPmt.Size = New System.Drawing.Size(390, 22)
        Me.rbRegPmt.TabIndex = 0
        Me.rbRegPmt.TabStop = True
        Me.rbRegPmt.Text = "Use the Regular Payment Amount Settings on the Loan"
        '
        'btnGo
        '
        Me.btnGo.Location = New System.Drawing.Point(419, 334)
        Me.btnGo.Name = "btnGo"
        Me.btnGo.TabIndex = 5
        Me.btnGo.Text = "Create"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(501, 334)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        '
        'frmToolCreatePaymentHistory
        '
        Me.AcceptButton = Me.btnGo
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(584, 365)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnGo)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmbStartDate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmToolCreatePaymentHistory"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Auto-Generate Payment History"
        CType(Me.nmPmtCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.nmAmount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
