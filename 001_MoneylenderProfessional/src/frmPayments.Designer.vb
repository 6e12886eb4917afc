<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPayments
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPayments))
        Me.lblPrincipal = New System.Windows.Forms.Label()
        Me.lblDateApplied = New System.Windows.Forms.Label()
        Me.lblDateReceived = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.nmPayment = New System.Windows.Forms.NumericUpDown()
        Me.dtApplied = New System.Windows.Forms.DateTimePicker()
        Me.dtReceived = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCustom2 = New System.Windows.Forms.TextBox()
        Me.txtCustom1 = New System.Windows.Forms.TextBox()
        Me.lblCustom2 = New System.Windows.Forms.Label()
        Me.lblCustom1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblLoan = New System.Windows.Forms.Label()
        Me.txtLoan = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lnkReg = New System.Windows.Forms.LinkLabel()
        Me.lnkTot = New System.Windows.Forms.LinkLabel()
        Me.cmbType = New System.Windows.Forms.ComboBox()
        Me.lblLAte = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkWaive = New System.Windows.Forms.CheckBox()
        CType(Me.nmPayment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPrincipal
        '
        Me.lblPrincipal.Location = New System.Drawing.Point(85, 130)
        Me.lblPrincipal.Name = "lblPrincipal"
        Me.lblPrincipal.Size = New System.Drawing.Size(164, 22)
        Me.lblPrincipal.TabIndex = 7
        Me.lblPrincipal.Text = "&Payment Amount($):"
        Me.lblPrincipal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDateApplied
        '
        Me.lblDateApplied.Location = New System.Drawing.Point(91, 158)
        Me.lblDateApplied.Name = "lblDateApplied"
        Me.lblDateApplied.Size = New System.Drawing.Size(158, 22)
        Me.lblDateApplied.TabIndex = 9
        Me.lblDateApplied.Text = "Date &Applied:"
        Me.lblDateApplied.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDateReceived
        '
        Me.lblDateReceived.Location = New System.Drawing.Point(88, 185)
        Me.lblDateReceived.Name = "lblDateReceived"
        Me.lblDateReceived.Size = New System.Drawing.Size(161, 22)
        Me.lblDateReceived.TabIndex = 12
        Me.lblDateReceived.Text = "Date &Received:"
        Me.lblDateReceived.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(110, 243)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(82, 22)
        Me.lblDescription.TabIndex = 16
        Me.lblDescription.Text = "&Description:"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(197, 243)
        Me.txtDescription.MaxLength = 50
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(184, 22)
        Me.txtDescription.TabIndex = 17
        '
        'nmPayment
        '
        Me.nmPayment.DecimalPlaces = 2
        Me.nmPayment.Location = New System.Drawing.Point(254, 130)
        Me.nmPayment.Maximum = New Decimal(New Integer() {276447231, 23283, 0, 0})
        Me.nmPayment.Minimum = New Decimal(New Integer() {276447231, 23283, 0, -2147483648})
        Me.nmPayment.Name = "nmPayment"
        Me.nmPayment.Size = New System.Drawing.Size(130, 22)
        Me.nmPayment.TabIndex = 8
        Me.nmPayment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmPayment.ThousandsSeparator = True
        '
        'dtApplied
        '
        Me.dtApplied.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtApplied.Location = New System.Drawing.Point(254, 158)
        Me.dtApplied.Name = "dtApplied"
        Me.dtApplied.Size = New System.Drawing.Size(111, 22)
        Me.dtApplied.TabIndex = 10
        '
        'dtReceived
        '
        Me.dtReceived.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtReceived.Location = New System.Drawing.Point(254, 185)
        Me.dtReceived.Name = "dtReceived"
        Me.dtReceived.Size = New System.Drawing.Size(111, 22)
        Me.dtReceived.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(56, 209)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(378, 29)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "If you have a check number or other information about the payment please enter it in the description field."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtCustom2
        '
        Me.txtCustom2.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.txtCustom2.Location = New System.Drawing.Point(251, 286)
        Me.txtCustom2.MaxLength = 50
        Me.txtCustom2.Name = "txtCustom2"
        Me.txtCustom2.Size = New System.Drawing.Size(183, 20)
        Me.txtCustom2.TabIndex = 21
        '
        'txtCustom1
        '
        Me.txtCustom1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.txtCustom1.Location = New System.Drawing.Point(57, 286)
        Me.txtCustom1.MaxLength = 50
        Me.txtCustom1.Name = "txtCustom1"
        Me.txtCustom1.Size = New System.Drawing.Size(183, 20)
        Me.txtCustom1.TabIndex = 19
        '
        'lblCustom2
        '
        Me.lblCustom2.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lblCustom2.Location = New System.Drawing.Point(251, 270)
        Me.lblCustom2.Name = "lblCustom2"
        Me.lblCustom2.Size = New System.Drawing.Size(183, 16)
        Me.lblCustom2.TabIndex = 20
        Me.lblCustom2.Text = "Custom2:"
        Me.lblCustom2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblCustom1
        '
        Me.lblCustom1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lblCustom1.Location = New System.Drawing.Point(57, 270)
        Me.lblCustom1.Name = "lblCustom1"
        Me.lblCustom1.Size = New System.Drawing.Size(183, 16)
        Me.lblCustom1.TabIndex = 18
        Me.lblCustom1.Text = "Custom1:"
        Me.lblCustom1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(87, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(317, 21)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Please enter the details of this payment below."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLoan
        '
        Me.lblLoan.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoan.Location = New System.Drawing.Point(56, 12)
        Me.lblLoan.Name = "lblLoan"
        Me.lblLoan.Size = New System.Drawing.Size(67, 23)
        Me.lblLoan.TabIndex = 0
        Me.lblLoan.Text = "Loan:"
        Me.lblLoan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLoan
        '
        Me.txtLoan.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLoan.Location = New System.Drawing.Point(125, 12)
        Me.txtLoan.Name = "txtLoan"
        Me.txtLoan.ReadOnly = True
        Me.txtLoan.Size = New System.Drawing.Size(310, 22)
        Me.txtLoan.TabIndex = 1
        Me.txtLoan.TabStop = False
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(251, 314)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(112, 23)
        Me.btnCancel.TabIndex = 23
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(128, 314)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(112, 23)
        Me.btnOK.TabIndex = 22
        Me.btnOK.Text = "Add Principal"
        '
        'lnkReg
        '
        Me.lnkReg.Location = New System.Drawing.Point(40, 109)
        Me.lnkReg.Name = "lnkReg"
        Me.lnkReg.Size = New System.Drawing.Size(205, 17)
        Me.lnkReg.TabIndex = 5
        Me.lnkReg.TabStop = True
        Me.lnkReg.Text = "Regular Pmt. ($5655.00)"
        Me.lnkReg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkTot
        '
        Me.lnkTot.Location = New System.Drawing.Point(245, 109)
        Me.lnkTot.Name = "lnkTot"
        Me.lnkTot.Size = New System.Drawing.Size(205, 17)
        Me.lnkTot.TabIndex = 6
        Me.lnkTot.TabStop = True
        Me.lnkTot.Text = "Total Due ($5655.00)"
        Me.lnkTot.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbType
        '
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.Location = New System.Drawing.Point(168, 73)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(256, 22)
        Me.cmbType.TabIndex = 4
        '
        'lblLAte
        '
        Me.lblLAte.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblLAte.Location = New System.Drawing.Point(371, 158)
        Me.lblLAte.Name = "lblLAte"
        Me.lblLAte.Size = New System.Drawing.Size(123, 22)
        Me.lblLAte.TabIndex = 11
        Me.lblLAte.Text = "Late Fee Applies"
        Me.lblLAte.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(66, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 22)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Payment Type:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkWaive
        '
        Me.chkWaive.Location = New System.Drawing.Point(374, 182)
        Me.chkWaive.Name = "chkWaive"
        Me.chkWaive.Size = New System.Drawing.Size(79, 25)
        Me.chkWaive.TabIndex = 14
        Me.chkWaive.Text = "Waive"
        '
        'frmPayments
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(491, 349)
        Me.Controls.Add(Me.chkWaive)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblLAte)
        Me.Controls.Add(Me.cmbType)
        Me.Controls.Add(Me.lnkTot)
        Me.Controls.Add(Me.lnkReg)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblLoan)
        Me.Controls.Add(Me.txtCustom2)
        Me.Controls.Add(Me.txtCustom1)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.txtLoan)
        Me.Controls.Add(Me.lblCustom2)
        Me.Controls.Add(Me.lblCustom1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dtReceived)
        Me.Controls.Add(Me.dtApplied)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.lblDateReceived)
        Me.Controls.Add(Me.lblDateApplied)
        Me.Controls.Add(Me.lblPrincipal)
        Me.Controls.Add(Me.nmPayment)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPayments"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Payment Record"
        CType(Me.nmPayment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblPrincipal As System.Windows.Forms.Label
    Friend WithEvents lblDateApplied As System.Windows.Forms.Label
    Friend WithEvents lblDateReceived As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCustom2 As System.Windows.Forms.TextBox
    Friend WithEvents txtCustom1 As System.Windows.Forms.TextBox
    Friend WithEvents lblCustom1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblLoan As System.Windows.Forms.Label
    Friend WithEvents txtLoan As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents nmPayment As System.Windows.Forms.NumericUpDown
    Friend WithEvents dtApplied As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtReceived As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblCustom2 As System.Windows.Forms.Label
    Friend WithEvents lnkReg As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkTot As System.Windows.Forms.LinkLabel
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents lblLAte As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkWaive As System.Windows.Forms.CheckBox
End Class
