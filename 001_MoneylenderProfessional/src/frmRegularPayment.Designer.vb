<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegularPayment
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

    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtCustom1 As System.Windows.Forms.TextBox
    Friend WithEvents lblCustom1 As System.Windows.Forms.Label
    Friend WithEvents dtApplied As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDateApplied As System.Windows.Forms.Label
    Friend WithEvents lblPrincipal As System.Windows.Forms.Label
    Friend WithEvents nmPayment As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblLoan As System.Windows.Forms.Label
    Friend WithEvents lnkInterest As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkAmortized As System.Windows.Forms.LinkLabel
    Friend WithEvents lblCurrent As System.Windows.Forms.Label
    Friend WithEvents lnkApparent As System.Windows.Forms.LinkLabel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbMode As System.Windows.Forms.ComboBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRegularPayment))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.txtCustom1 = New System.Windows.Forms.TextBox()
        Me.lblCustom1 = New System.Windows.Forms.Label()
        Me.dtApplied = New System.Windows.Forms.DateTimePicker()
        Me.lblDateApplied = New System.Windows.Forms.Label()
        Me.lblPrincipal = New System.Windows.Forms.Label()
        Me.nmPayment = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lnkAmortized = New System.Windows.Forms.LinkLabel()
        Me.lnkInterest = New System.Windows.Forms.LinkLabel()
        Me.lblLoan = New System.Windows.Forms.Label()
        Me.lblCurrent = New System.Windows.Forms.Label()
        Me.lnkApparent = New System.Windows.Forms.LinkLabel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbMode = New System.Windows.Forms.ComboBox()
        CType(Me.nmPayment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(213, 285)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(91, 23)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(111, 285)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(91, 23)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "Save"
        '
        'txtCustom1
        '
        Me.txtCustom1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.txtCustom1.Location = New System.Drawing.Point(101, 253)
        Me.txtCustom1.MaxLength = 50
        Me.txtCustom1.Name = "txtCustom1"
        Me.txtCustom1.Size = New System.Drawing.Size(212, 20)
        Me.txtCustom1.TabIndex = 6
        Me.txtCustom1.Text = ""
        '
        'lblCustom1
        '
        Me.lblCustom1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lblCustom1.Location = New System.Drawing.Point(101, 237)
        Me.lblCustom1.Name = "lblCustom1"
        Me.lblCustom1.Size = New System.Drawing.Size(211, 16)
        Me.lblCustom1.TabIndex = 136
        Me.lblCustom1.Text = "Custom1:"
        Me.lblCustom1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'dtApplied
        '
        Me.dtApplied.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtApplied.Location = New System.Drawing.Point(202, 56)
        Me.dtApplied.Name = "dtApplied"
        Me.dtApplied.Size = New System.Drawing.Size(111, 22)
        Me.dtApplied.TabIndex = 1
        '
        'lblDateApplied
        '
        Me.lblDateApplied.Location = New System.Drawing.Point(101, 56)
        Me.lblDateApplied.Name = "lblDateApplied"
        Me.lblDateApplied.Size = New System.Drawing.Size(101, 22)
        Me.lblDateApplied.TabIndex = 0
        Me.lblDateApplied.Text = "Date &Applied:"
        Me.lblDateApplied.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPrincipal
        '
        Me.lblPrincipal.Location = New System.Drawing.Point(63, 149)
        Me.lblPrincipal.Name = "lblPrincipal"
        Me.lblPrincipal.Size = New System.Drawing.Size(140, 22)
        Me.lblPrincipal.TabIndex = 4
        Me.lblPrincipal.Text = "&Regular Payment($):"
        Me.lblPrincipal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmPayment
        '
        Me.nmPayment.DecimalPlaces = 2
        Me.nmPayment.Location = New System.Drawing.Point(203, 149)
        Me.nmPayment.Maximum = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.nmPayment.Name = "nmPayment"
        Me.nmPayment.Size = New System.Drawing.Size(130, 22)
        Me.nmPayment.TabIndex = 5
        Me.nmPayment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmPayment.ThousandsSeparator = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(383, 28)
        Me.Label1.TabIndex = 140
        Me.Label1.Text = "Enter the new regular payment amount.  You can click the quicklinks to select a predetermined amount."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkAmortized
        '
        Me.lnkAmortized.Location = New System.Drawing.Point(47, 83)
        Me.lnkAmortized.Name = "lnkAmortized"
        Me.lnkAmortized.Size = New System.Drawing.Size(320, 19)
        Me.lnkAmortized.TabIndex = 2
        Me.lnkAmortized.TabStop = True
        Me.lnkAmortized.Text = "Amortized ($2,356.00)"
        Me.lnkAmortized.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkInterest
        '
        Me.lnkInterest.Location = New System.Drawing.Point(47, 102)
        Me.lnkInterest.Name = "lnkInterest"
        Me.lnkInterest.Size = New System.Drawing.Size(320, 19)
        Me.lnkInterest.TabIndex = 3
        Me.lnkInterest.TabStop = True
        Me.lnkInterest.Text = "Interest Only ($2,356.00)"
        Me.lnkInterest.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLoan
        '
        Me.lblLoan.Location = New System.Drawing.Point(22, 1)
        Me.lblLoan.Name = "lblLoan"
        Me.lblLoan.Size = New System.Drawing.Size(371, 15)
        Me.lblLoan.TabIndex = 141
        Me.lblLoan.Text = "AZ0000001 - $3583.,4.5.345,34"
        Me.lblLoan.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCurrent
        '
        Me.lblCurrent.Location = New System.Drawing.Point(62, 173)
        Me.lblCurrent.Name = "lblCurrent"
        Me.lblCurrent.Size = New System.Drawing.Size(290, 18)
        Me.lblCurrent.TabIndex = 142
        Me.lblCurrent.Text = "Current Payment: $255,355.25"
        Me.lblCurrent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkApparent
        '
        Me.lnkApparent.Location = New System.Drawing.Point(47, 121)
        Me.lnkApparent.Name = "lnkApparent"
        Me.lnkApparent.Size = New System.Drawing.Size(320, 19)
        Me.lnkApparent.TabIndex = 144
        Me.lnkApparent.TabStop = True
        Me.lnkApparent.Text = "Apparent/Actual ($2,356.00)"
        Me.lnkApparent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(25, 204)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(166, 22)
        Me.Label3.TabIndex = 145
        Me.Label3.Text = "Special Payment Mode:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbMode
        '
        Me.cmbMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMode.Items.AddRange(New Object() {"Daily", "Weekly", "Biweekly", "Semi-Monthly", "Monthly", "Bimonthly", "Quarterly", "Semiannually", "Anually"})
        Me.cmbMode.Location = New System.Drawing.Point(196, 204)
        Me.cmbMode.Name = "cmbMode"
        Me.cmbMode.Size = New System.Drawing.Size(178, 22)
        Me.cmbMode.TabIndex = 146
        '
        'frmRegularPayment
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(414, 319)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbMode)
        Me.Controls.Add(Me.lnkApparent)
        Me.Controls.Add(Me.lblCurrent)
        Me.Controls.Add(Me.lblLoan)
        Me.Controls.Add(Me.lnkInterest)
        Me.Controls.Add(Me.lnkAmortized)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtCustom1)
        Me.Controls.Add(Me.lblCustom1)
        Me.Controls.Add(Me.dtApplied)
        Me.Controls.Add(Me.lblDateApplied)
        Me.Controls.Add(Me.lblPrincipal)
        Me.Controls.Add(Me.nmPayment)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRegularPayment"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Regular Payment Change"
        CType(Me.nmPayment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
