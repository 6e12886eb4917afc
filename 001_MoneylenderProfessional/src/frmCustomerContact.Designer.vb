Partial Class frmCustomerContact
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblCustom1 As System.Windows.Forms.Label
    Friend WithEvents txtCustom1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCustomerContact))
        Me.lblCustom1 = New System.Windows.Forms.Label
        Me.txtCustom1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.txtReasonForContact = New System.Windows.Forms.TextBox
        Me.txtDetails = New System.Windows.Forms.TextBox
        Me.txtResolution = New System.Windows.Forms.TextBox
        Me.lblReasonForContact = New System.Windows.Forms.Label
        Me.lblDetails = New System.Windows.Forms.Label
        Me.lblResolution = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblPrincipal = New System.Windows.Forms.Label
        Me.dtCreated = New System.Windows.Forms.DateTimePicker
        Me.lblLoan = New System.Windows.Forms.Label
        Me.txtLoanID = New System.Windows.Forms.TextBox
        Me.cmbBorrower = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'lblCustom1
        '
        Me.lblCustom1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lblCustom1.Location = New System.Drawing.Point(6, 275)
        Me.lblCustom1.Name = "lblCustom1"
        Me.lblCustom1.Size = New System.Drawing.Size(118, 16)
        Me.lblCustom1.TabIndex = 9
        Me.lblCustom1.Text = "Custom1:"
        Me.lblCustom1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txtCustom1
        '
        Me.txtCustom1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.txtCustom1.Location = New System.Drawing.Point(6, 291)
        Me.txtCustom1.MaxLength = 50
        Me.txtCustom1.Name = "txtCustom1"
        Me.txtCustom1.Size = New System.Drawing.Size(119, 20)
        Me.txtCustom1.TabIndex = 10
        Me.txtCustom1.Text = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label1.Location = New System.Drawing.Point(127, 275)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 16)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Custom1:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.TextBox1.Location = New System.Drawing.Point(127, 291)
        Me.TextBox1.MaxLength = 50
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(119, 20)
        Me.TextBox1.TabIndex = 12
        Me.TextBox1.Text = ""
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label2.Location = New System.Drawing.Point(369, 275)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 16)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Custom1:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.TextBox2.Location = New System.Drawing.Point(369, 291)
        Me.TextBox2.MaxLength = 50
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(119, 20)
        Me.TextBox2.TabIndex = 16
        Me.TextBox2.Text = ""
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label3.Location = New System.Drawing.Point(248, 275)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(118, 16)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Custom1:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TextBox3
        '
        Me.TextBox3.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.TextBox3.Location = New System.Drawing.Point(248, 291)
        Me.TextBox3.MaxLength = 50
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(119, 20)
        Me.TextBox3.TabIndex = 14
        Me.TextBox3.Text = ""
        '
        'txtReasonForContact
        '
        Me.txtReasonForContact.Location = New System.Drawing.Point(7, 178)
        Me.txtReasonForContact.MaxLength = 500
        Me.txtReasonForContact.Multiline = True
        Me.txtReasonForContact.Name = "txtReasonForContact"
        Me.txtReasonForContact.Size = New System.Drawing.Size(155, 90)
        Me.txtReasonForContact.TabIndex = 21
        Me.txtReasonForContact.Text = ""
        '
        'txtDetails
        '
        Me.txtDetails.Location = New System.Drawing.Point(170, 179)
        Me.txtDetails.MaxLength = 500
        Me.txtDetails.Multiline = True
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.Size = New System.Drawing.Size(155, 90)
        Me.txtDetails.TabIndex = 22
        Me.txtDetails.Text = ""
        '
        'txtResolution
        '
        Me.txtResolution.Location = New System.Drawing.Point(333, 180)
        Me.txtResolution.MaxLength = 500
        Me.txtResolution.Multiline = True
        Me.txtResolution.Name = "txtResolution"
        Me.txtResolution.Size = New System.Drawing.Size(155, 90)
        Me.txtResolution.TabIndex = 23
        Me.txtResolution.Text = ""
        '
        'lblReasonForContact
        '
        Me.lblReasonForContact.Location = New System.Drawing.Point(5, 162)
        Me.lblReasonForContact.Name = "lblReasonForContact"
        Me.lblReasonForContact.Size = New System.Drawing.Size(130, 12)
        Me.lblReasonForContact.TabIndex = 24
        Me.lblReasonForContact.Text = "Reason For Contact"
        '
        'lblDetails
        '
        Me.lblDetails.Location = New System.Drawing.Point(168, 163)
        Me.lblDetails.Name = "lblDetails"
        Me.lblDetails.Size = New System.Drawing.Size(100, 12)
        Me.lblDetails.TabIndex = 25
        Me.lblDetails.Text = "Details"
        '
        'lblResolution
        '
        Me.lblResolution.Location = New System.Drawing.Point(331, 164)
        Me.lblResolution.Name = "lblResolution"
        Me.lblResolution.Size = New System.Drawing.Size(100, 12)
        Me.lblResolution.TabIndex = 26
        Me.lblResolution.Text = "Resolution"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(146, 348)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 27
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(252, 348)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 28
        Me.btnCancel.Text = "Cancel"
        '
        'lblPrincipal
        '
        Me.lblPrincipal.Location = New System.Drawing.Point(9, 27)
        Me.lblPrincipal.Name = "lblPrincipal"
        Me.lblPrincipal.Size = New System.Drawing.Size(60, 22)
        Me.lblPrincipal.TabIndex = 29
        Me.lblPrincipal.Text = "&Created:"
        Me.lblPrincipal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtCreated
        '
        Me.dtCreated.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtCreated.Location = New System.Drawing.Point(74, 27)
        Me.dtCreated.Name = "dtCreated"
        Me.dtCreated.Size = New System.Drawing.Size(111, 22)
        Me.dtCreated.TabIndex = 30
        '
        'lblLoan
        '
        Me.lblLoan.Location = New System.Drawing.Point(202, 4)
        Me.lblLoan.Name = "lblLoan"
        Me.lblLoan.Size = New System.Drawing.Size(59, 23)
        Me.lblLoan.TabIndex = 106
        Me.lblLoan.Text = "Loan:"
        Me.lblLoan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLoanID
        '
        Me.txtLoanID.Location = New System.Drawing.Point(262, 4)
        Me.txtLoanID.Name = "txtLoanID"
        Me.txtLoanID.ReadOnly = True
        Me.txtLoanID.Size = New System.Drawing.Size(226, 22)
        Me.txtLoanID.TabIndex = 105
        Me.txtLoanID.Text = "TextBox1"
        '
        'cmbBorrower
        '
        Me.cmbBorrower.Location = New System.Drawing.Point(64, 77)
        Me.cmbBorrower.Name = "cmbBorrower"
        Me.cmbBorrower.TabIndex = 107
        Me.cmbBorrower.Text = "Borrower"
        '
        'frmCustomerContact
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(495, 382)
        Me.Controls.Add(Me.cmbBorrower)
        Me.Controls.Add(Me.lblLoan)
        Me.Controls.Add(Me.txtLoanID)
        Me.Controls.Add(Me.lblPrincipal)
        Me.Controls.Add(Me.dtCreated)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblResolution)
        Me.Controls.Add(Me.lblDetails)
        Me.Controls.Add(Me.lblReasonForContact)
        Me.Controls.Add(Me.txtResolution)
        Me.Controls.Add(Me.txtDetails)
        Me.Controls.Add(Me.txtReasonForContact)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.lblCustom1)
        Me.Controls.Add(Me.txtCustom1)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = New System.Drawing.Icon(Me.GetType(), "MLP.ico")
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustomerContact"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Customer Contact"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblPrincipal As System.Windows.Forms.Label
    Friend WithEvents dtCreated As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtLoanID As System.Windows.Forms.TextBox
    Friend WithEvents cmbBorrower As System.Windows.Forms.ComboBox
    Friend WithEvents txtReasonForContact As System.Windows.Forms.TextBox
    Friend WithEvents txtDetails As System.Windows.Forms.TextBox
    Friend WithEvents txtResolution As System.Windows.Forms.TextBox
    Friend WithEvents lblReasonForContact As System.Windows.Forms.Label
    Friend WithEvents lblDetails As System.Windows.Forms.Label
    Friend WithEvents lblResolution As System.Windows.Forms.Label
    Friend WithEvents lblLoan As System.Windows.Forms.Label
End Class
