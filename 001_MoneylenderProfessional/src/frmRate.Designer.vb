<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lblLoan As System.Windows.Forms.Label
    Friend WithEvents lblEffectiveDate As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblCustom1 As System.Windows.Forms.Label
    Friend WithEvents txtCustom1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblRate As System.Windows.Forms.Label
    Friend WithEvents nmRate As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtLoan As System.Windows.Forms.TextBox
    Friend WithEvents dtEffective As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtCustom2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCustom2 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRate))
        Me.lblLoan = New System.Windows.Forms.Label()
        Me.txtLoan = New System.Windows.Forms.TextBox()
        Me.lblEffectiveDate = New System.Windows.Forms.Label()
        Me.dtEffective = New System.Windows.Forms.DateTimePicker()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblCustom2 = New System.Windows.Forms.Label()
        Me.txtCustom2 = New System.Windows.Forms.TextBox()
        Me.lblCustom1 = New System.Windows.Forms.Label()
        Me.txtCustom1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblRate = New System.Windows.Forms.Label()
        Me.nmRate = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.nmRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLoan
        '
        Me.lblLoan.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoan.Location = New System.Drawing.Point(94, 4)
        Me.lblLoan.Name = "lblLoan"
        Me.lblLoan.Size = New System.Drawing.Size(41, 23)
        Me.lblLoan.TabIndex = 120
        Me.lblLoan.Text = "Loan:"
        Me.lblLoan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLoan
        '
        Me.txtLoan.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLoan.Location = New System.Drawing.Point(137, 4)
        Me.txtLoan.Name = "txtLoan"
        Me.txtLoan.ReadOnly = True
        Me.txtLoan.Size = New System.Drawing.Size(200, 22)
        Me.txtLoan.TabIndex = 119
        Me.txtLoan.Text = "TextBox1"
        '
        'lblEffectiveDate
        '
        Me.lblEffectiveDate.Location = New System.Drawing.Point(108, 142)
        Me.lblEffectiveDate.Name = "lblEffectiveDate"
        Me.lblEffectiveDate.Size = New System.Drawing.Size(100, 22)
        Me.lblEffectiveDate.TabIndex = 2
        Me.lblEffectiveDate.Text = "&Effective Date:"
        Me.lblEffectiveDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtEffective
        '
        Me.dtEffective.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtEffective.Location = New System.Drawing.Point(212, 143)
        Me.dtEffective.Name = "dtEffective"
        Me.dtEffective.Size = New System.Drawing.Size(111, 22)
        Me.dtEffective.TabIndex = 3
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(221, 232)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(91, 23)
        Me.btnCancel.TabIndex = 116
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(119, 232)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(91, 23)
        Me.btnOK.TabIndex = 115
        Me.btnOK.Text = "OK"
        '
        'lblCustom2
        '
        Me.lblCustom2.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lblCustom2.Location = New System.Drawing.Point(221, 182)
        Me.lblCustom2.Name = "lblCustom2"
        Me.lblCustom2.Size = New System.Drawing.Size(183, 16)
        Me.lblCustom2.TabIndex = 109
        Me.lblCustom2.Text = "Custom2:"
        Me.lblCustom2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txtCustom2
        '
        Me.txtCustom2.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.txtCustom2.Location = New System.Drawing.Point(221, 198)
        Me.txtCustom2.MaxLength = 50
        Me.txtCustom2.Name = "txtCustom2"
        Me.txtCustom2.Size = New System.Drawing.Size(183, 20)
        Me.txtCustom2.TabIndex = 5
        Me.txtCustom2.Text = ""
        '
        'lblCustom1
        '
        Me.lblCustom1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lblCustom1.Location = New System.Drawing.Point(27, 182)
        Me.lblCustom1.Name = "lblCustom1"
        Me.lblCustom1.Size = New System.Drawing.Size(183, 16)
        Me.lblCustom1.TabIndex = 107
        Me.lblCustom1.Text = "Custom1:"
        Me.lblCustom1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txtCustom1
        '
        Me.txtCustom1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.txtCustom1.Location = New System.Drawing.Point(27, 198)
        Me.txtCustom1.MaxLength = 50
        Me.txtCustom1.Name = "txtCustom1"
        Me.txtCustom1.Size = New System.Drawing.Size(183, 20)
        Me.txtCustom1.TabIndex = 4
        Me.txtCustom1.Text = ""
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label4.Location = New System.Drawing.Point(69, 102)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(293, 14)
        Me.Label4.TabIndex = 123
        Me.Label4.Text = "Enter as percentage (14.6) not fraction (.146)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblRate
        '
        Me.lblRate.Location = New System.Drawing.Point(107, 79)
        Me.lblRate.Name = "lblRate"
        Me.lblRate.Size = New System.Drawing.Size(102, 22)
        Me.lblRate.TabIndex = 0
        Me.lblRate.Text = "New &Rate (%):"
        Me.lblRate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmRate
        '
        Me.nmRate.DecimalPlaces = 3
        Me.nmRate.Location = New System.Drawing.Point(213, 79)
        Me.nmRate.Maximum = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.nmRate.Name = "nmRate"
        Me.nmRate.Size = New System.Drawing.Size(111, 22)
        Me.nmRate.TabIndex = 1
        Me.nmRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(1, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(428, 32)
        Me.Label2.TabIndex = 124
        Me.Label2.Text = "To change the interest rate on this loan, please enter the new rate and the date " & _
            "when this rate first applies to the loan below."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmRate
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(431, 264)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblRate)
        Me.Controls.Add(Me.nmRate)
        Me.Controls.Add(Me.lblLoan)
        Me.Controls.Add(Me.txtLoan)
        Me.Controls.Add(Me.txtCustom2)
        Me.Controls.Add(Me.txtCustom1)
        Me.Controls.Add(Me.lblEffectiveDate)
        Me.Controls.Add(Me.dtEffective)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblCustom2)
        Me.Controls.Add(Me.lblCustom1)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRate"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set Interest Rate"
        CType(Me.nmRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
