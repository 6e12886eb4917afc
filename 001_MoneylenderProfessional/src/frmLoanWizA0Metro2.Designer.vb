<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoanWizA0Metro2
    Inherits Moneylender_Professional.frmLoanWizTemplate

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

    Friend WithEvents cmbAccountType As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbPortfolioType As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbSecondaryAgency As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSecondaryAccount As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtMortgageID As System.Windows.Forms.TextBox
    Friend WithEvents txtCycle As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmbAccountType = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbPortfolioType = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbSecondaryAgency = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSecondaryAccount = New System.Windows.Forms.TextBox()
        Me.txtMortgageID = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCycle = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Name = "btnCancel"
        '
        'cmbAccountType
        '
        Me.cmbAccountType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAccountType.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.cmbAccountType.Items.AddRange(New Object() {"00 - Auto", "01 - Unsecured", "02 - Secured", "03 - Partially Secured", "04 - Home Improvement", "05 - Federal Housing Administration (FHA) Home Improvement Loan", "06 - Installment Sales Contract", "07 - Charge Account", "08 - Real Estate - Specific Type Unknown", "0A - Time Share Loan", "0C - Debt Purchaser (a.k.a. Factoring Company)", "0F - Construction Loan", "0G - Flexible Spending Credit Card", "10 - Business Loan", "11 - Recreational Merchandise", "12 - Education Loan", "13 - Lease (Non-auto)", "15 - Line of Credit", "17 - Manufactured Housing", "18 - Credit Card", "19 - Federal Housing Administration (FHA) Real Estate Mortgage Loan", "1C - Household Goods", "20 - Note Loan", "22 - Secured by Household Goods", "23 - Secured by Household Goods and Other Collateral", "25 - Veteran's Administration (VA) Real Estate Mortgage Loan", "26 - Conventional Real Estate Mortgage", "29 - Rental Agreement", "2A - Secured Credit Card", "2C - Farmer's Home Administration (FmHA) Real Estate Mortgage Loan", "34 - Debt Counseling Service", "37 - Combined Credit Plan", "3A - Auto Lease", "43 - Debit Card", "47 - Credit Line Secured", "48 - Collection Agency/Attorney", "4D - Telecommunications / Cellular", "50 - Family Support", "5A - Real Estate - Junior Liens and Non-Purchase Money First", "5B - Second Mortgage", "65 - Governemnt Unsecured Guaranteed Loan", "66 - Government Secured Guaranteed Loan", "67 - Government Unsecured Sirect Loan", "68 - Government Secured Direct Loan", "69 - Government Grant", "6A - Commercial Installment Loan", "6B - Commercial Mortgage Loan", "6D - Home Equity", "70 - Government Overpayment", "71 - Government Fine", "72 - Government Fee for Services", "73 - Government Employee Advance", "74 - Government Miscellaneous Debt", "75 - Government Benefit", "77 - Returned Check", "7A - Commercial Line of Credit", "7B - Agricultural", "89 - Home Equity Line of Credit", "8A - Business Credit Card", "8B - Deposit Related", "90 - Medical Debt", "91 - Debt Consolidation", "92 - Utility Company", "93 - Child Support", "95 - Attorney Fees", "9A - Secured Home Improvement", "9B - Business Line Personally Guaranteed"})
        Me.cmbAccountType.Location = New System.Drawing.Point(7, 137)
        Me.cmbAccountType.Name = "cmbAccountType"
        Me.cmbAccountType.Size = New System.Drawing.Size(429, 21)
        Me.cmbAccountType.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(7, 123)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 14)
        Me.Label1.TabIndex = 101
        Me.Label1.Text = "Account Type:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(13, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(416, 62)
        Me.Label2.TabIndex = 102
        Me.Label2.Text = "The information on this page is used when generating Metro2 reports.  Check with " & _
            "your rep(s) from the credit bureau(s) if you have questions about how to enter th" & _
            "ese fields.  You may ignore these fields if you do not submit to the credit bure" & _
            "aus"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(98, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 22)
        Me.Label3.TabIndex = 104
        Me.Label3.Text = "Portfolio Type:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPortfolioType
        '
        Me.cmbPortfolioType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPortfolioType.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.cmbPortfolioType.Items.AddRange(New Object() {"C - Line of Credit", "I - Installment", "M - Mortgage", "O - Open Account", "R - Revolving"})
        Me.cmbPortfolioType.Location = New System.Drawing.Point(198, 96)
        Me.cmbPortfolioType.Name = "cmbPortfolioType"
        Me.cmbPortfolioType.Size = New System.Drawing.Size(147, 22)
        Me.cmbPortfolioType.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(89, 163)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(165, 22)
        Me.Label4.TabIndex = 106
        Me.Label4.Text = "Secondary Agency Code:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbSecondaryAgency
        '
        Me.cmbSecondaryAgency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSecondaryAgency.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.cmbSecondaryAgency.Items.AddRange(New Object() {"00 - Not Applicable", "01 - Fannie Mae", "02 - Freddie Mac"})
        Me.cmbSecondaryAgency.Location = New System.Drawing.Point(254, 163)
        Me.cmbSecondaryAgency.Name = "cmbSecondaryAgency"
        Me.cmbSecondaryAgency.Size = New System.Drawing.Size(147, 22)
        Me.cmbSecondaryAgency.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(46, 190)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(208, 22)
        Me.Label5.TabIndex = 108
        Me.Label5.Text = "Secondary Agency Account No.:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSecondaryAccount
        '
        Me.txtSecondaryAccount.Enabled = False
        Me.txtSecondaryAccount.Location = New System.Drawing.Point(254, 190)
        Me.txtSecondaryAccount.MaxLength = 18
        Me.txtSecondaryAccount.Name = "txtSecondaryAccount"
        Me.txtSecondaryAccount.Size = New System.Drawing.Size(147, 22)
        Me.txtSecondaryAccount.TabIndex = 3
        Me.txtSecondaryAccount.Text = ""
        '
        'txtMortgageID
        '
        Me.txtMortgageID.Location = New System.Drawing.Point(254, 217)
        Me.txtMortgageID.MaxLength = 18
        Me.txtMortgageID.Name = "txtMortgageID"
        Me.txtMortgageID.Size = New System.Drawing.Size(147, 22)
        Me.txtMortgageID.TabIndex = 4
        Me.txtMortgageID.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(3, 217)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(251, 22)
        Me.Label6.TabIndex = 110
        Me.Label6.Text = "Mortgage Identification Number (MIN):"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(89, 244)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(165, 22)
        Me.Label7.TabIndex = 113
        Me.Label7.Text = "Billing Cycle:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCycle
        '
        Me.txtCycle.Location = New System.Drawing.Point(254, 244)
        Me.txtCycle.MaxLength = 2
        Me.txtCycle.Name = "txtCycle"
        Me.txtCycle.Size = New System.Drawing.Size(25, 22)
        Me.txtCycle.TabIndex = 5
        Me.txtCycle.Text = "88"
        '
        'frmLoanWizA0Metro2
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.txtCycle)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtMortgageID)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtSecondaryAccount)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbSecondaryAgency)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbPortfolioType)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbAccountType)
        Me.Name = "frmLoanWizA0Metro2"
        Me.Title = "Metro2 Reporting Information"
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.cmbAccountType, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.cmbPortfolioType, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.cmbSecondaryAgency, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.txtSecondaryAccount, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.txtMortgageID, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.txtCycle, 0)
        Me.ResumeLayout(False)

    End Sub
End Class
