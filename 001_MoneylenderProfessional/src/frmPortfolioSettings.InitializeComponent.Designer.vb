Partial Class frmPortfolioSettings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPortfolioSettings))
        Me.Tabs = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label100 = New System.Windows.Forms.Label
        Me.Label99 = New System.Windows.Forms.Label
        Me.cmb1098MortgageInsurance = New System.Windows.Forms.ComboBox
        Me.Label98 = New System.Windows.Forms.Label
        Me.cmb1098MortgageOrigination = New System.Windows.Forms.ComboBox
        Me.Label96 = New System.Windows.Forms.Label
        Me.cmb1098Address = New System.Windows.Forms.ComboBox
        Me.Label97 = New System.Windows.Forms.Label
        Me.Label95 = New System.Windows.Forms.Label
        Me.chkShowSSN = New System.Windows.Forms.CheckBox
        Me.btnLoanDefaults = New System.Windows.Forms.Button
        Me.rbCompany = New System.Windows.Forms.RadioButton
        Me.Label91 = New System.Windows.Forms.Label
        Me.rbName = New System.Windows.Forms.RadioButton
        Me.chkSecondaryBorrowers = New System.Windows.Forms.CheckBox
        Me.chkMetro2 = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbAnonymousPermission = New System.Windows.Forms.ComboBox
        Me.chkAnonymousAccess = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.nmMaxUsers = New System.Windows.Forms.NumericUpDown
        Me.chkNetworkAutoPublish = New System.Windows.Forms.CheckBox
        Me.lblPrincipal = New System.Windows.Forms.Label
        Me.nmNetworkPortNumber = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.cmbDelayType = New System.Windows.Forms.ComboBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.nmStatementDelay = New System.Windows.Forms.NumericUpDown
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.nmGracePeriod = New System.Windows.Forms.NumericUpDown
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmbInterestModifier = New System.Windows.Forms.ComboBox
        Me.lblCurrencyDisplay = New System.Windows.Forms.Label
        Me.nmCurrencyCode = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.cmbCurrency = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.nmInterestPrecision = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.nmCurrencyPrecision = New System.Windows.Forms.NumericUpDown
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.Label59 = New System.Windows.Forms.Label
        Me.txtLoanCat4 = New System.Windows.Forms.TextBox
        Me.Label60 = New System.Windows.Forms.Label
        Me.txtLoanCat3 = New System.Windows.Forms.TextBox
        Me.Label61 = New System.Windows.Forms.Label
        Me.txtLoanCat2 = New System.Windows.Forms.TextBox
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.txtLoanCat1 = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtRate2 = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.txtRate1 = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtPayment2 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtPayment1 = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.txtContact4 = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.txtContact3 = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.txtContact2 = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.txtContact1 = New System.Windows.Forms.TextBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.txtUser4 = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.txtUser3 = New System.Windows.Forms.TextBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.txtUser2 = New System.Windows.Forms.TextBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.txtUser1 = New System.Windows.Forms.TextBox
        Me.Label50 = New System.Windows.Forms.Label
        Me.txtFee4 = New System.Windows.Forms.TextBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.txtFee3 = New System.Windows.Forms.TextBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.txtFee2 = New System.Windows.Forms.TextBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.txtFee1 = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.txtLoan2 = New System.Windows.Forms.TextBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.txtLoan1 = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.txtThird4 = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.txtThird3 = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.txtThird2 = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.txtThird1 = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtLender4 = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtLender3 = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.txtLender2 = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.txtLender1 = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtBorrower4 = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtBorrower3 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtBorrower2 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtBorrower1 = New System.Windows.Forms.TextBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.Label71 = New System.Windows.Forms.Label
        Me.Label72 = New System.Windows.Forms.Label
        Me.txtNote9 = New System.Windows.Forms.TextBox
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.txtNote8 = New System.Windows.Forms.TextBox
        Me.Label76 = New System.Windows.Forms.Label
        Me.Label77 = New System.Windows.Forms.Label
        Me.txtNote7 = New System.Windows.Forms.TextBox
        Me.Label78 = New System.Windows.Forms.Label
        Me.Label79 = New System.Windows.Forms.Label
        Me.txtNote6 = New System.Windows.Forms.TextBox
        Me.Label80 = New System.Windows.Forms.Label
        Me.Label81 = New System.Windows.Forms.Label
        Me.txtNote5 = New System.Windows.Forms.TextBox
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.txtNote4 = New System.Windows.Forms.TextBox
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.txtNote3 = New System.Windows.Forms.TextBox
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.txtNote2 = New System.Windows.Forms.TextBox
        Me.Label56 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.txtNote1 = New System.Windows.Forms.TextBox
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.txtNote0 = New System.Windows.Forms.TextBox
        Me.chkExtendedFields = New System.Windows.Forms.CheckBox
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.Label94 = New System.Windows.Forms.Label
        Me.txtRefinance = New System.Windows.Forms.TextBox
        Me.Label87 = New System.Windows.Forms.Label
        Me.cmbPaymentDetail = New System.Windows.Forms.ComboBox
        Me.cmbFeeDetail = New System.Windows.Forms.ComboBox
        Me.Label88 = New System.Windows.Forms.Label
        Me.cmbFeeGroup = New System.Windows.Forms.ComboBox
        Me.Label93 = New System.Windows.Forms.Label
        Me.Label92 = New System.Windows.Forms.Label
        Me.cmbDisbursement = New System.Windows.Forms.ComboBox
        Me.Label90 = New System.Windows.Forms.Label
        Me.txtSettlement = New System.Windows.Forms.TextBox
        Me.Label89 = New System.Windows.Forms.Label
        Me.txtDefault = New System.Windows.Forms.TextBox
        Me.Label85 = New System.Windows.Forms.Label
        Me.cmbDefault = New System.Windows.Forms.ComboBox
        Me.Label86 = New System.Windows.Forms.Label
        Me.txtOrigValue = New System.Windows.Forms.TextBox
        Me.Label84 = New System.Windows.Forms.Label
        Me.cmbOrigField = New System.Windows.Forms.ComboBox
        Me.Label83 = New System.Windows.Forms.Label
        Me.Label82 = New System.Windows.Forms.Label
        Me.chkControlReport = New System.Windows.Forms.CheckBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.mlpHelp = New System.Windows.Forms.HelpProvider
        Me.btnRevert = New System.Windows.Forms.Button
        Me.Tabs.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.nmMaxUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmNetworkPortNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.nmStatementDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmGracePeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmCurrencyCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmInterestPrecision, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmCurrencyPrecision, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tabs
        '
        Me.Tabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Tabs.Controls.Add(Me.TabPage1)
        Me.Tabs.Controls.Add(Me.TabPage2)
        Me.Tabs.Controls.Add(Me.TabPage3)
        Me.Tabs.Controls.Add(Me.TabPage5)
        Me.Tabs.Controls.Add(Me.TabPage4)
        Me.Tabs.Controls.Add(Me.TabPage6)
        Me.Tabs.Location = New System.Drawing.Point(12, 12)
        Me.Tabs.Name = "Tabs"
        Me.Tabs.SelectedIndex = 0
        Me.Tabs.Size = New System.Drawing.Size(740, 358)
        Me.Tabs.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label100)
        Me.TabPage1.Controls.Add(Me.Label99)
        Me.TabPage1.Controls.Add(Me.cmb1098MortgageInsurance)
        Me.TabPage1.Controls.Add(Me.Label98)
        Me.TabPage1.Controls.Add(Me.cmb1098MortgageOrigination)
        Me.TabPage1.Controls.Add(Me.Label96)
        Me.TabPage1.Controls.Add(Me.cmb1098Address)
        Me.TabPage1.Controls.Add(Me.Label97)
        Me.TabPage1.Controls.Add(Me.Label95)
        Me.TabPage1.Controls.Add(Me.chkShowSSN)
        Me.TabPage1.Controls.Add(Me.btnLoanDefaults)
        Me.TabPage1.Controls.Add(Me.rbCompany)
        Me.TabPage1.Controls.Add(Me.Label91)
        Me.TabPage1.Controls.Add(Me.rbName)
        Me.TabPage1.Controls.Add(Me.chkSecondaryBorrowers)
        Me.TabPage1.Controls.Add(Me.chkMetro2)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(732, 331)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        '
        'Label100
        '
        Me.Label100.Location = New System.Drawing.Point(390, 179)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(333, 43)
        Me.Label100.TabIndex = 46
        Me.Label100.Text = "When you create a new loan, Moneylender will prepopulate the settings you choose " & _
            "in the fields."
        Me.Label100.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label99
        '
        Me.Label99.Location = New System.Drawing.Point(51, 175)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(312, 47)
        Me.Label99.TabIndex = 45
        Me.Label99.Text = "Moneylender can generate 1098 Mortgage Interest Statements.  Beginning in 2016, a" & _
            "dditional details are required on the form. "
        Me.Label99.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmb1098MortgageInsurance
        '
        Me.cmb1098MortgageInsurance.DisplayMember = "Name"
        Me.cmb1098MortgageInsurance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb1098MortgageInsurance.FormattingEnabled = True
        Me.cmb1098MortgageInsurance.Location = New System.Drawing.Point(196, 281)
        Me.cmb1098MortgageInsurance.Name = "cmb1098MortgageInsurance"
        Me.cmb1098MortgageInsurance.Size = New System.Drawing.Size(188, 22)
        Me.cmb1098MortgageInsurance.TabIndex = 44
        Me.cmb1098MortgageInsurance.ValueMember = "Val"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(51, 284)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(139, 14)
        Me.Label98.TabIndex = 43
        Me.Label98.Text = "Mortgage Insurance:"
        '
        'cmb1098MortgageOrigination
        '
        Me.cmb1098MortgageOrigination.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb1098MortgageOrigination.FormattingEnabled = True
        Me.cmb1098MortgageOrigination.Location = New System.Drawing.Point(196, 253)
        Me.cmb1098MortgageOrigination.Name = "cmb1098MortgageOrigination"
        Me.cmb1098MortgageOrigination.Size = New System.Drawing.Size(188, 22)
        Me.cmb1098MortgageOrigination.TabIndex = 42
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(11, 256)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(179, 14)
        Me.Label96.TabIndex = 41
        Me.Label96.Text = "Mortgage Origination Date:"
        '
        'cmb1098Address
        '
        Me.cmb1098Address.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb1098Address.FormattingEnabled = True
        Me.cmb1098Address.Location = New System.Drawing.Point(196, 225)
        Me.cmb1098Address.Name = "cmb1098Address"
        Me.cmb1098Address.Size = New System.Drawing.Size(188, 22)
        Me.cmb1098Address.TabIndex = 40
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(69, 229)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(121, 14)
        Me.Label97.TabIndex = 39
        Me.Label97.Text = "Property Address:"
        '
        'Label95
        '
        Me.Label95.ForeColor = System.Drawing.Color.Red
        Me.Label95.Location = New System.Drawing.Point(3, 88)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(342, 61)
        Me.Label95.TabIndex = 8
        Me.Label95.Text = "Please Note: When Metro2 is enabled, additional information is required in Loan ," & _
            " Borrower, and Lender records.  You can enable or disable this setting at any ti" & _
            "me."
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkShowSSN
        '
        Me.chkShowSSN.AutoSize = True
        Me.chkShowSSN.Location = New System.Drawing.Point(421, 129)
        Me.chkShowSSN.Name = "chkShowSSN"
        Me.chkShowSSN.Size = New System.Drawing.Size(259, 18)
        Me.chkShowSSN.TabIndex = 7
        Me.chkShowSSN.Text = "Show SSN/EIN with Borrower's name"
        '
        'btnLoanDefaults
        '
        Me.btnLoanDefaults.Location = New System.Drawing.Point(447, 225)
        Me.btnLoanDefaults.Name = "btnLoanDefaults"
        Me.btnLoanDefaults.Size = New System.Drawing.Size(233, 23)
        Me.btnLoanDefaults.TabIndex = 6
        Me.btnLoanDefaults.Text = "Set Defaults for New Loans..."
        '
        'rbCompany
        '
        Me.rbCompany.AutoSize = True
        Me.rbCompany.Location = New System.Drawing.Point(380, 103)
        Me.rbCompany.Name = "rbCompany"
        Me.rbCompany.Size = New System.Drawing.Size(341, 18)
        Me.rbCompany.TabIndex = 5
        Me.rbCompany.Text = "Display the borrower's company name if available."
        '
        'Label91
        '
        Me.Label91.Location = New System.Drawing.Point(377, 8)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(352, 66)
        Me.Label91.TabIndex = 3
        Me.Label91.Text = "If your portfolio is comprised mostly of commercial borrowers, Moneylender can di" & _
            "splay the company name when available instead of the first and last name on borr" & _
            "ower accounts."
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'rbName
        '
        Me.rbName.AutoSize = True
        Me.rbName.Checked = True
        Me.rbName.Location = New System.Drawing.Point(380, 77)
        Me.rbName.Name = "rbName"
        Me.rbName.Size = New System.Drawing.Size(340, 18)
        Me.rbName.TabIndex = 4
        Me.rbName.TabStop = True
        Me.rbName.Text = "Always display the borrower's first and last name."
        '
        'chkSecondaryBorrowers
        '
        Me.chkSecondaryBorrowers.AutoSize = True
        Me.chkSecondaryBorrowers.Location = New System.Drawing.Point(19, 65)
        Me.chkSecondaryBorrowers.Name = "chkSecondaryBorrowers"
        Me.chkSecondaryBorrowers.Size = New System.Drawing.Size(311, 18)
        Me.chkSecondaryBorrowers.TabIndex = 2
        Me.chkSecondaryBorrowers.Text = "Include secondary borrowers in credit report."
        '
        'chkMetro2
        '
        Me.chkMetro2.AutoSize = True
        Me.chkMetro2.Location = New System.Drawing.Point(19, 45)
        Me.chkMetro2.Name = "chkMetro2"
        Me.chkMetro2.Size = New System.Drawing.Size(286, 18)
        Me.chkMetro2.TabIndex = 1
        Me.chkMetro2.Text = "Enable Metro2 reporting on this portfolio."
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(3, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(342, 35)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Moneylender can create Metro2 compliant files for submitting your account data to" & _
            " the credit bureaus."
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.cmbAnonymousPermission)
        Me.TabPage2.Controls.Add(Me.chkAnonymousAccess)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.nmMaxUsers)
        Me.TabPage2.Controls.Add(Me.chkNetworkAutoPublish)
        Me.TabPage2.Controls.Add(Me.lblPrincipal)
        Me.TabPage2.Controls.Add(Me.nmNetworkPortNumber)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(732, 331)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Network"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(152, 183)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(240, 15)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "(Use 0 for unlimited connections)"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(63, 253)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(265, 22)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Anonymous users have permission level:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbAnonymousPermission
        '
        Me.cmbAnonymousPermission.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAnonymousPermission.Location = New System.Drawing.Point(333, 253)
        Me.cmbAnonymousPermission.Name = "cmbAnonymousPermission"
        Me.cmbAnonymousPermission.Size = New System.Drawing.Size(148, 22)
        Me.cmbAnonymousPermission.TabIndex = 11
        '
        'chkAnonymousAccess
        '
        Me.chkAnonymousAccess.Location = New System.Drawing.Point(79, 230)
        Me.chkAnonymousAccess.Name = "chkAnonymousAccess"
        Me.chkAnonymousAccess.Size = New System.Drawing.Size(386, 20)
        Me.chkAnonymousAccess.TabIndex = 10
        Me.chkAnonymousAccess.Text = "Allow network &users to access this portfolio anonymously"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(122, 154)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(226, 22)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "&Maximum Concurrent Connections:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmMaxUsers
        '
        Me.nmMaxUsers.Location = New System.Drawing.Point(353, 154)
        Me.nmMaxUsers.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nmMaxUsers.Name = "nmMaxUsers"
        Me.nmMaxUsers.Size = New System.Drawing.Size(69, 22)
        Me.nmMaxUsers.TabIndex = 5
        Me.nmMaxUsers.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmMaxUsers.ThousandsSeparator = True
        '
        'chkNetworkAutoPublish
        '
        Me.chkNetworkAutoPublish.Location = New System.Drawing.Point(89, 105)
        Me.chkNetworkAutoPublish.Name = "chkNetworkAutoPublish"
        Me.chkNetworkAutoPublish.Size = New System.Drawing.Size(367, 20)
        Me.chkNetworkAutoPublish.TabIndex = 3
        Me.chkNetworkAutoPublish.Text = "&Automatically publish to network when portfolio opens"
        '
        'lblPrincipal
        '
        Me.lblPrincipal.Location = New System.Drawing.Point(188, 56)
        Me.lblPrincipal.Name = "lblPrincipal"
        Me.lblPrincipal.Size = New System.Drawing.Size(90, 22)
        Me.lblPrincipal.TabIndex = 1
        Me.lblPrincipal.Text = "&Port Number:"
        Me.lblPrincipal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmNetworkPortNumber
        '
        Me.nmNetworkPortNumber.Location = New System.Drawing.Point(283, 56)
        Me.nmNetworkPortNumber.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nmNetworkPortNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nmNetworkPortNumber.Name = "nmNetworkPortNumber"
        Me.nmNetworkPortNumber.Size = New System.Drawing.Size(73, 22)
        Me.nmNetworkPortNumber.TabIndex = 2
        Me.nmNetworkPortNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmNetworkPortNumber.Value = New Decimal(New Integer() {18040, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(31, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(482, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Choose a port for publishing the portfolio over a network (1 to 32767)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.cmbDelayType)
        Me.TabPage3.Controls.Add(Me.Label41)
        Me.TabPage3.Controls.Add(Me.nmStatementDelay)
        Me.TabPage3.Controls.Add(Me.Label55)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.nmGracePeriod)
        Me.TabPage3.Controls.Add(Me.Label8)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Controls.Add(Me.cmbInterestModifier)
        Me.TabPage3.Controls.Add(Me.lblCurrencyDisplay)
        Me.TabPage3.Controls.Add(Me.nmCurrencyCode)
        Me.TabPage3.Controls.Add(Me.Label1)
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Controls.Add(Me.cmbCurrency)
        Me.TabPage3.Controls.Add(Me.Label12)
        Me.TabPage3.Controls.Add(Me.nmInterestPrecision)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.nmCurrencyPrecision)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(732, 331)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Numbers"
        '
        'cmbDelayType
        '
        Me.cmbDelayType.DisplayMember = "0"
        Me.cmbDelayType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDelayType.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.cmbDelayType.Items.AddRange(New Object() {"1 / 360 Rate", "1 / 365 Rate", "1 / 366 Rate", "1 / 336 Rate"})
        Me.cmbDelayType.Location = New System.Drawing.Point(332, 238)
        Me.cmbDelayType.Name = "cmbDelayType"
        Me.cmbDelayType.Size = New System.Drawing.Size(139, 22)
        Me.cmbDelayType.TabIndex = 25
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(293, 238)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(35, 22)
        Me.Label41.TabIndex = 24
        Me.Label41.Text = "days"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nmStatementDelay
        '
        Me.nmStatementDelay.Location = New System.Drawing.Point(235, 238)
        Me.nmStatementDelay.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nmStatementDelay.Name = "nmStatementDelay"
        Me.nmStatementDelay.Size = New System.Drawing.Size(54, 22)
        Me.nmStatementDelay.TabIndex = 23
        Me.nmStatementDelay.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(73, 238)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(158, 22)
        Me.Label55.TabIndex = 22
        Me.Label55.Text = "Advance to next period"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(396, 207)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 22)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "days"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nmGracePeriod
        '
        Me.nmGracePeriod.Location = New System.Drawing.Point(342, 207)
        Me.nmGracePeriod.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nmGracePeriod.Name = "nmGracePeriod"
        Me.nmGracePeriod.Size = New System.Drawing.Size(54, 22)
        Me.nmGracePeriod.TabIndex = 20
        Me.nmGracePeriod.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(252, 207)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 22)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Grace Period:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(111, 167)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(200, 22)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Daily and Weekly Interest Use:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbInterestModifier
        '
        Me.cmbInterestModifier.DisplayMember = "0"
        Me.cmbInterestModifier.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInterestModifier.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.cmbInterestModifier.Items.AddRange(New Object() {"1 / 360 Rate", "1 / 365 Rate", "1 / 366 Rate", "1 / 336 Rate", "1 / 365.25 Rate"})
        Me.cmbInterestModifier.Location = New System.Drawing.Point(316, 167)
        Me.cmbInterestModifier.Name = "cmbInterestModifier"
        Me.cmbInterestModifier.Size = New System.Drawing.Size(155, 22)
        Me.cmbInterestModifier.TabIndex = 18
        '
        'lblCurrencyDisplay
        '
        Me.lblCurrencyDisplay.Location = New System.Drawing.Point(379, 121)
        Me.lblCurrencyDisplay.Name = "lblCurrencyDisplay"
        Me.lblCurrencyDisplay.Size = New System.Drawing.Size(33, 22)
        Me.lblCurrencyDisplay.TabIndex = 16
        Me.lblCurrencyDisplay.Text = "($)"
        Me.lblCurrencyDisplay.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nmCurrencyCode
        '
        Me.nmCurrencyCode.Location = New System.Drawing.Point(309, 121)
        Me.nmCurrencyCode.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nmCurrencyCode.Name = "nmCurrencyCode"
        Me.nmCurrencyCode.Size = New System.Drawing.Size(68, 22)
        Me.nmCurrencyCode.TabIndex = 15
        Me.nmCurrencyCode.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(133, 121)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(175, 22)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Currency Character Code:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(116, 96)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(119, 22)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "Currency Symbol:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbCurrency
        '
        Me.cmbCurrency.DisplayMember = "0"
        Me.cmbCurrency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCurrency.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.cmbCurrency.Location = New System.Drawing.Point(240, 96)
        Me.cmbCurrency.Name = "cmbCurrency"
        Me.cmbCurrency.Size = New System.Drawing.Size(188, 22)
        Me.cmbCurrency.TabIndex = 13
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(170, 55)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(134, 22)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "Interest &Precision:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmInterestPrecision
        '
        Me.nmInterestPrecision.Location = New System.Drawing.Point(309, 55)
        Me.nmInterestPrecision.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nmInterestPrecision.Name = "nmInterestPrecision"
        Me.nmInterestPrecision.Size = New System.Drawing.Size(66, 22)
        Me.nmInterestPrecision.TabIndex = 7
        Me.nmInterestPrecision.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmInterestPrecision.ThousandsSeparator = True
        Me.nmInterestPrecision.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(79, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(387, 15)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "How many decimal places should be used in this portfolio?"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(170, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(134, 22)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Currency &Precision:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmCurrencyPrecision
        '
        Me.nmCurrencyPrecision.Location = New System.Drawing.Point(309, 30)
        Me.nmCurrencyPrecision.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nmCurrencyPrecision.Name = "nmCurrencyPrecision"
        Me.nmCurrencyPrecision.Size = New System.Drawing.Size(66, 22)
        Me.nmCurrencyPrecision.TabIndex = 4
        Me.nmCurrencyPrecision.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmCurrencyPrecision.ThousandsSeparator = True
        Me.nmCurrencyPrecision.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label59)
        Me.TabPage5.Controls.Add(Me.txtLoanCat4)
        Me.TabPage5.Controls.Add(Me.Label60)
        Me.TabPage5.Controls.Add(Me.txtLoanCat3)
        Me.TabPage5.Controls.Add(Me.Label61)
        Me.TabPage5.Controls.Add(Me.txtLoanCat2)
        Me.TabPage5.Controls.Add(Me.Label62)
        Me.TabPage5.Controls.Add(Me.Label63)
        Me.TabPage5.Controls.Add(Me.txtLoanCat1)
        Me.TabPage5.Controls.Add(Me.Label23)
        Me.TabPage5.Controls.Add(Me.txtRate2)
        Me.TabPage5.Controls.Add(Me.Label24)
        Me.TabPage5.Controls.Add(Me.Label40)
        Me.TabPage5.Controls.Add(Me.txtRate1)
        Me.TabPage5.Controls.Add(Me.Label20)
        Me.TabPage5.Controls.Add(Me.txtPayment2)
        Me.TabPage5.Controls.Add(Me.Label21)
        Me.TabPage5.Controls.Add(Me.Label22)
        Me.TabPage5.Controls.Add(Me.txtPayment1)
        Me.TabPage5.Controls.Add(Me.Label30)
        Me.TabPage5.Controls.Add(Me.txtContact4)
        Me.TabPage5.Controls.Add(Me.Label31)
        Me.TabPage5.Controls.Add(Me.txtContact3)
        Me.TabPage5.Controls.Add(Me.Label32)
        Me.TabPage5.Controls.Add(Me.txtContact2)
        Me.TabPage5.Controls.Add(Me.Label33)
        Me.TabPage5.Controls.Add(Me.Label34)
        Me.TabPage5.Controls.Add(Me.txtContact1)
        Me.TabPage5.Controls.Add(Me.Label45)
        Me.TabPage5.Controls.Add(Me.txtUser4)
        Me.TabPage5.Controls.Add(Me.Label46)
        Me.TabPage5.Controls.Add(Me.txtUser3)
        Me.TabPage5.Controls.Add(Me.Label47)
        Me.TabPage5.Controls.Add(Me.txtUser2)
        Me.TabPage5.Controls.Add(Me.Label48)
        Me.TabPage5.Controls.Add(Me.Label49)
        Me.TabPage5.Controls.Add(Me.txtUser1)
        Me.TabPage5.Controls.Add(Me.Label50)
        Me.TabPage5.Controls.Add(Me.txtFee4)
        Me.TabPage5.Controls.Add(Me.Label51)
        Me.TabPage5.Controls.Add(Me.txtFee3)
        Me.TabPage5.Controls.Add(Me.Label52)
        Me.TabPage5.Controls.Add(Me.txtFee2)
        Me.TabPage5.Controls.Add(Me.Label53)
        Me.TabPage5.Controls.Add(Me.Label54)
        Me.TabPage5.Controls.Add(Me.txtFee1)
        Me.TabPage5.Controls.Add(Me.Label42)
        Me.TabPage5.Controls.Add(Me.txtLoan2)
        Me.TabPage5.Controls.Add(Me.Label43)
        Me.TabPage5.Controls.Add(Me.Label44)
        Me.TabPage5.Controls.Add(Me.txtLoan1)
        Me.TabPage5.Controls.Add(Me.Label35)
        Me.TabPage5.Controls.Add(Me.txtThird4)
        Me.TabPage5.Controls.Add(Me.Label36)
        Me.TabPage5.Controls.Add(Me.txtThird3)
        Me.TabPage5.Controls.Add(Me.Label37)
        Me.TabPage5.Controls.Add(Me.txtThird2)
        Me.TabPage5.Controls.Add(Me.Label38)
        Me.TabPage5.Controls.Add(Me.Label39)
        Me.TabPage5.Controls.Add(Me.txtThird1)
        Me.TabPage5.Controls.Add(Me.Label25)
        Me.TabPage5.Controls.Add(Me.txtLender4)
        Me.TabPage5.Controls.Add(Me.Label26)
        Me.TabPage5.Controls.Add(Me.txtLender3)
        Me.TabPage5.Controls.Add(Me.Label27)
        Me.TabPage5.Controls.Add(Me.txtLender2)
        Me.TabPage5.Controls.Add(Me.Label28)
        Me.TabPage5.Controls.Add(Me.Label29)
        Me.TabPage5.Controls.Add(Me.txtLender1)
        Me.TabPage5.Controls.Add(Me.Label19)
        Me.TabPage5.Controls.Add(Me.txtBorrower4)
        Me.TabPage5.Controls.Add(Me.Label18)
        Me.TabPage5.Controls.Add(Me.txtBorrower3)
        Me.TabPage5.Controls.Add(Me.Label17)
        Me.TabPage5.Controls.Add(Me.txtBorrower2)
        Me.TabPage5.Controls.Add(Me.Label16)
        Me.TabPage5.Controls.Add(Me.Label15)
        Me.TabPage5.Controls.Add(Me.Label14)
        Me.TabPage5.Controls.Add(Me.txtBorrower1)
        Me.TabPage5.Location = New System.Drawing.Point(4, 23)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(732, 331)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Custom Fields"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(533, 144)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(20, 14)
        Me.Label59.TabIndex = 100
        Me.Label59.Text = "4:"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLoanCat4
        '
        Me.txtLoanCat4.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtLoanCat4.Location = New System.Drawing.Point(555, 143)
        Me.txtLoanCat4.MaxLength = 25
        Me.txtLoanCat4.Name = "txtLoanCat4"
        Me.txtLoanCat4.Size = New System.Drawing.Size(70, 19)
        Me.txtLoanCat4.TabIndex = 99
        Me.txtLoanCat4.Text = "TextBox1"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(533, 125)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(20, 14)
        Me.Label60.TabIndex = 98
        Me.Label60.Text = "3:"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLoanCat3
        '
        Me.txtLoanCat3.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtLoanCat3.Location = New System.Drawing.Point(555, 124)
        Me.txtLoanCat3.MaxLength = 25
        Me.txtLoanCat3.Name = "txtLoanCat3"
        Me.txtLoanCat3.Size = New System.Drawing.Size(70, 19)
        Me.txtLoanCat3.TabIndex = 97
        Me.txtLoanCat3.Text = "TextBox1"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(533, 106)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(20, 14)
        Me.Label61.TabIndex = 96
        Me.Label61.Text = "2:"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLoanCat2
        '
        Me.txtLoanCat2.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtLoanCat2.Location = New System.Drawing.Point(555, 105)
        Me.txtLoanCat2.MaxLength = 25
        Me.txtLoanCat2.Name = "txtLoanCat2"
        Me.txtLoanCat2.Size = New System.Drawing.Size(70, 19)
        Me.txtLoanCat2.TabIndex = 95
        Me.txtLoanCat2.Text = "TextBox18"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(533, 87)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(20, 14)
        Me.Label62.TabIndex = 94
        Me.Label62.Text = "1:"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label63
        '
        Me.Label63.Location = New System.Drawing.Point(544, 51)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(81, 35)
        Me.Label63.TabIndex = 93
        Me.Label63.Text = "Loan Category"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtLoanCat1
        '
        Me.txtLoanCat1.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtLoanCat1.Location = New System.Drawing.Point(555, 86)
        Me.txtLoanCat1.MaxLength = 25
        Me.txtLoanCat1.Name = "txtLoanCat1"
        Me.txtLoanCat1.Size = New System.Drawing.Size(70, 19)
        Me.txtLoanCat1.TabIndex = 92
        Me.txtLoanCat1.Text = "TextBox1"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(48, 278)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(20, 14)
        Me.Label23.TabIndex = 91
        Me.Label23.Text = "2:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRate2
        '
        Me.txtRate2.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtRate2.Location = New System.Drawing.Point(71, 276)
        Me.txtRate2.MaxLength = 25
        Me.txtRate2.Name = "txtRate2"
        Me.txtRate2.Size = New System.Drawing.Size(70, 19)
        Me.txtRate2.TabIndex = 90
        Me.txtRate2.Text = "TextBox6"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(48, 259)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(20, 14)
        Me.Label24.TabIndex = 89
        Me.Label24.Text = "1:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(60, 219)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(81, 35)
        Me.Label40.TabIndex = 88
        Me.Label40.Text = "Rate"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtRate1
        '
        Me.txtRate1.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtRate1.Location = New System.Drawing.Point(71, 257)
        Me.txtRate1.MaxLength = 25
        Me.txtRate1.Name = "txtRate1"
        Me.txtRate1.Size = New System.Drawing.Size(70, 19)
        Me.txtRate1.TabIndex = 87
        Me.txtRate1.Text = "TextBox1"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(49, 188)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(20, 14)
        Me.Label20.TabIndex = 86
        Me.Label20.Text = "2:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPayment2
        '
        Me.txtPayment2.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtPayment2.Location = New System.Drawing.Point(71, 186)
        Me.txtPayment2.MaxLength = 25
        Me.txtPayment2.Name = "txtPayment2"
        Me.txtPayment2.Size = New System.Drawing.Size(70, 19)
        Me.txtPayment2.TabIndex = 85
        Me.txtPayment2.Text = "TextBox4"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(49, 169)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(20, 14)
        Me.Label21.TabIndex = 84
        Me.Label21.Text = "1:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(60, 129)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(81, 35)
        Me.Label22.TabIndex = 83
        Me.Label22.Text = "Payment"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtPayment1
        '
        Me.txtPayment1.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtPayment1.Location = New System.Drawing.Point(71, 167)
        Me.txtPayment1.MaxLength = 25
        Me.txtPayment1.Name = "txtPayment1"
        Me.txtPayment1.Size = New System.Drawing.Size(70, 19)
        Me.txtPayment1.TabIndex = 82
        Me.txtPayment1.Text = "TextBox1"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(433, 279)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(20, 14)
        Me.Label30.TabIndex = 81
        Me.Label30.Text = "4:"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtContact4
        '
        Me.txtContact4.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtContact4.Location = New System.Drawing.Point(455, 277)
        Me.txtContact4.MaxLength = 25
        Me.txtContact4.Name = "txtContact4"
        Me.txtContact4.Size = New System.Drawing.Size(70, 19)
        Me.txtContact4.TabIndex = 80
        Me.txtContact4.Text = "TextBox1"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(433, 260)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(20, 14)
        Me.Label31.TabIndex = 79
        Me.Label31.Text = "3:"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtContact3
        '
        Me.txtContact3.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtContact3.Location = New System.Drawing.Point(455, 258)
        Me.txtContact3.MaxLength = 25
        Me.txtContact3.Name = "txtContact3"
        Me.txtContact3.Size = New System.Drawing.Size(70, 19)
        Me.txtContact3.TabIndex = 78
        Me.txtContact3.Text = "TextBox1"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(433, 241)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(20, 14)
        Me.Label32.TabIndex = 77
        Me.Label32.Text = "2:"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtContact2
        '
        Me.txtContact2.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtContact2.Location = New System.Drawing.Point(455, 239)
        Me.txtContact2.MaxLength = 25
        Me.txtContact2.Name = "txtContact2"
        Me.txtContact2.Size = New System.Drawing.Size(70, 19)
        Me.txtContact2.TabIndex = 76
        Me.txtContact2.Text = "TextBox14"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(433, 222)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(20, 14)
        Me.Label33.TabIndex = 75
        Me.Label33.Text = "1:"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(444, 185)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(81, 35)
        Me.Label34.TabIndex = 74
        Me.Label34.Text = "Customer Contact"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtContact1
        '
        Me.txtContact1.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtContact1.Location = New System.Drawing.Point(455, 220)
        Me.txtContact1.MaxLength = 25
        Me.txtContact1.Name = "txtContact1"
        Me.txtContact1.Size = New System.Drawing.Size(70, 19)
        Me.txtContact1.TabIndex = 73
        Me.txtContact1.Text = "TextBox1"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(333, 279)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(20, 14)
        Me.Label45.TabIndex = 72
        Me.Label45.Text = "4:"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUser4
        '
        Me.txtUser4.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtUser4.Location = New System.Drawing.Point(355, 277)
        Me.txtUser4.MaxLength = 25
        Me.txtUser4.Name = "txtUser4"
        Me.txtUser4.Size = New System.Drawing.Size(70, 19)
        Me.txtUser4.TabIndex = 71
        Me.txtUser4.Text = "TextBox1"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(333, 260)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(20, 14)
        Me.Label46.TabIndex = 70
        Me.Label46.Text = "3:"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUser3
        '
        Me.txtUser3.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtUser3.Location = New System.Drawing.Point(355, 258)
        Me.txtUser3.MaxLength = 25
        Me.txtUser3.Name = "txtUser3"
        Me.txtUser3.Size = New System.Drawing.Size(70, 19)
        Me.txtUser3.TabIndex = 69
        Me.txtUser3.Text = "TextBox1"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(333, 241)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(20, 14)
        Me.Label47.TabIndex = 68
        Me.Label47.Text = "2:"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUser2
        '
        Me.txtUser2.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtUser2.Location = New System.Drawing.Point(355, 239)
        Me.txtUser2.MaxLength = 25
        Me.txtUser2.Name = "txtUser2"
        Me.txtUser2.Size = New System.Drawing.Size(70, 19)
        Me.txtUser2.TabIndex = 67
        Me.txtUser2.Text = "TextBox26"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(333, 222)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(20, 14)
        Me.Label48.TabIndex = 66
        Me.Label48.Text = "1:"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(344, 185)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(81, 35)
        Me.Label49.TabIndex = 65
        Me.Label49.Text = "User"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtUser1
        '
        Me.txtUser1.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtUser1.Location = New System.Drawing.Point(355, 220)
        Me.txtUser1.MaxLength = 25
        Me.txtUser1.Name = "txtUser1"
        Me.txtUser1.Size = New System.Drawing.Size(70, 19)
        Me.txtUser1.TabIndex = 64
        Me.txtUser1.Text = "TextBox1"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(234, 279)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(20, 14)
        Me.Label50.TabIndex = 63
        Me.Label50.Text = "4:"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFee4
        '
        Me.txtFee4.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtFee4.Location = New System.Drawing.Point(256, 277)
        Me.txtFee4.MaxLength = 25
        Me.txtFee4.Name = "txtFee4"
        Me.txtFee4.Size = New System.Drawing.Size(70, 19)
        Me.txtFee4.TabIndex = 62
        Me.txtFee4.Text = "TextBox1"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(234, 260)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(20, 14)
        Me.Label51.TabIndex = 61
        Me.Label51.Text = "3:"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFee3
        '
        Me.txtFee3.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtFee3.Location = New System.Drawing.Point(256, 258)
        Me.txtFee3.MaxLength = 25
        Me.txtFee3.Name = "txtFee3"
        Me.txtFee3.Size = New System.Drawing.Size(70, 19)
        Me.txtFee3.TabIndex = 60
        Me.txtFee3.Text = "TextBox1"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(234, 241)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(20, 14)
        Me.Label52.TabIndex = 59
        Me.Label52.Text = "2:"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFee2
        '
        Me.txtFee2.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtFee2.Location = New System.Drawing.Point(256, 239)
        Me.txtFee2.MaxLength = 25
        Me.txtFee2.Name = "txtFee2"
        Me.txtFee2.Size = New System.Drawing.Size(70, 19)
        Me.txtFee2.TabIndex = 58
        Me.txtFee2.Text = "TextBox30"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(234, 222)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(20, 14)
        Me.Label53.TabIndex = 57
        Me.Label53.Text = "1:"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(245, 185)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(81, 35)
        Me.Label54.TabIndex = 56
        Me.Label54.Text = "Add'l Fee"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtFee1
        '
        Me.txtFee1.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtFee1.Location = New System.Drawing.Point(256, 220)
        Me.txtFee1.MaxLength = 25
        Me.txtFee1.Name = "txtFee1"
        Me.txtFee1.Size = New System.Drawing.Size(70, 19)
        Me.txtFee1.TabIndex = 55
        Me.txtFee1.Text = "TextBox1"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(49, 98)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(20, 14)
        Me.Label42.TabIndex = 50
        Me.Label42.Text = "2:"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLoan2
        '
        Me.txtLoan2.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtLoan2.Location = New System.Drawing.Point(71, 96)
        Me.txtLoan2.MaxLength = 25
        Me.txtLoan2.Name = "txtLoan2"
        Me.txtLoan2.Size = New System.Drawing.Size(70, 19)
        Me.txtLoan2.TabIndex = 49
        Me.txtLoan2.Text = "TextBox22"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(49, 79)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(20, 14)
        Me.Label43.TabIndex = 48
        Me.Label43.Text = "1:"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(60, 39)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(81, 35)
        Me.Label44.TabIndex = 47
        Me.Label44.Text = "Loan"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtLoan1
        '
        Me.txtLoan1.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtLoan1.Location = New System.Drawing.Point(71, 77)
        Me.txtLoan1.MaxLength = 25
        Me.txtLoan1.Name = "txtLoan1"
        Me.txtLoan1.Size = New System.Drawing.Size(70, 19)
        Me.txtLoan1.TabIndex = 46
        Me.txtLoan1.Text = "TextBox1"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(433, 145)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(20, 14)
        Me.Label35.TabIndex = 45
        Me.Label35.Text = "4:"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtThird4
        '
        Me.txtThird4.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtThird4.Location = New System.Drawing.Point(455, 143)
        Me.txtThird4.MaxLength = 25
        Me.txtThird4.Name = "txtThird4"
        Me.txtThird4.Size = New System.Drawing.Size(70, 19)
        Me.txtThird4.TabIndex = 44
        Me.txtThird4.Text = "TextBox1"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(433, 126)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(20, 14)
        Me.Label36.TabIndex = 43
        Me.Label36.Text = "3:"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtThird3
        '
        Me.txtThird3.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtThird3.Location = New System.Drawing.Point(455, 124)
        Me.txtThird3.MaxLength = 25
        Me.txtThird3.Name = "txtThird3"
        Me.txtThird3.Size = New System.Drawing.Size(70, 19)
        Me.txtThird3.TabIndex = 42
        Me.txtThird3.Text = "TextBox1"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(433, 107)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(20, 14)
        Me.Label37.TabIndex = 41
        Me.Label37.Text = "2:"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtThird2
        '
        Me.txtThird2.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtThird2.Location = New System.Drawing.Point(455, 105)
        Me.txtThird2.MaxLength = 25
        Me.txtThird2.Name = "txtThird2"
        Me.txtThird2.Size = New System.Drawing.Size(70, 19)
        Me.txtThird2.TabIndex = 40
        Me.txtThird2.Text = "TextBox18"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(433, 88)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(20, 14)
        Me.Label38.TabIndex = 39
        Me.Label38.Text = "1:"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(444, 51)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(81, 35)
        Me.Label39.TabIndex = 38
        Me.Label39.Text = "Third Party"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtThird1
        '
        Me.txtThird1.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtThird1.Location = New System.Drawing.Point(455, 86)
        Me.txtThird1.MaxLength = 25
        Me.txtThird1.Name = "txtThird1"
        Me.txtThird1.Size = New System.Drawing.Size(70, 19)
        Me.txtThird1.TabIndex = 37
        Me.txtThird1.Text = "TextBox1"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(333, 145)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(20, 14)
        Me.Label25.TabIndex = 27
        Me.Label25.Text = "4:"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLender4
        '
        Me.txtLender4.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtLender4.Location = New System.Drawing.Point(355, 143)
        Me.txtLender4.MaxLength = 25
        Me.txtLender4.Name = "txtLender4"
        Me.txtLender4.Size = New System.Drawing.Size(70, 19)
        Me.txtLender4.TabIndex = 26
        Me.txtLender4.Text = "TextBox1"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(333, 126)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(20, 14)
        Me.Label26.TabIndex = 25
        Me.Label26.Text = "3:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLender3
        '
        Me.txtLender3.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtLender3.Location = New System.Drawing.Point(355, 124)
        Me.txtLender3.MaxLength = 25
        Me.txtLender3.Name = "txtLender3"
        Me.txtLender3.Size = New System.Drawing.Size(70, 19)
        Me.txtLender3.TabIndex = 24
        Me.txtLender3.Text = "TextBox1"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(333, 107)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(20, 14)
        Me.Label27.TabIndex = 23
        Me.Label27.Text = "2:"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLender2
        '
        Me.txtLender2.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtLender2.Location = New System.Drawing.Point(355, 105)
        Me.txtLender2.MaxLength = 25
        Me.txtLender2.Name = "txtLender2"
        Me.txtLender2.Size = New System.Drawing.Size(70, 19)
        Me.txtLender2.TabIndex = 22
        Me.txtLender2.Text = "TextBox10"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(333, 88)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(20, 14)
        Me.Label28.TabIndex = 21
        Me.Label28.Text = "1:"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(344, 51)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(81, 35)
        Me.Label29.TabIndex = 20
        Me.Label29.Text = "Lender"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtLender1
        '
        Me.txtLender1.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtLender1.Location = New System.Drawing.Point(355, 86)
        Me.txtLender1.MaxLength = 25
        Me.txtLender1.Name = "txtLender1"
        Me.txtLender1.Size = New System.Drawing.Size(70, 19)
        Me.txtLender1.TabIndex = 19
        Me.txtLender1.Text = "TextBox1"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(234, 145)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(20, 14)
        Me.Label19.TabIndex = 9
        Me.Label19.Text = "4:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBorrower4
        '
        Me.txtBorrower4.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtBorrower4.Location = New System.Drawing.Point(256, 143)
        Me.txtBorrower4.MaxLength = 25
        Me.txtBorrower4.Name = "txtBorrower4"
        Me.txtBorrower4.Size = New System.Drawing.Size(70, 19)
        Me.txtBorrower4.TabIndex = 8
        Me.txtBorrower4.Text = "TextBox1"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(234, 126)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(20, 14)
        Me.Label18.TabIndex = 7
        Me.Label18.Text = "3:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBorrower3
        '
        Me.txtBorrower3.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtBorrower3.Location = New System.Drawing.Point(256, 124)
        Me.txtBorrower3.MaxLength = 25
        Me.txtBorrower3.Name = "txtBorrower3"
        Me.txtBorrower3.Size = New System.Drawing.Size(70, 19)
        Me.txtBorrower3.TabIndex = 6
        Me.txtBorrower3.Text = "TextBox1"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(234, 107)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(20, 14)
        Me.Label17.TabIndex = 5
        Me.Label17.Text = "2:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBorrower2
        '
        Me.txtBorrower2.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtBorrower2.Location = New System.Drawing.Point(256, 105)
        Me.txtBorrower2.MaxLength = 25
        Me.txtBorrower2.Name = "txtBorrower2"
        Me.txtBorrower2.Size = New System.Drawing.Size(70, 19)
        Me.txtBorrower2.TabIndex = 4
        Me.txtBorrower2.Text = "TextBox1"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(234, 88)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(20, 14)
        Me.Label16.TabIndex = 3
        Me.Label16.Text = "1:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(245, 51)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(81, 35)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "Borrower"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(197, 8)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(336, 30)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Many loan object types support custom fields.  You may provide a title for each c" & _
            "ustom field below."
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtBorrower1
        '
        Me.txtBorrower1.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtBorrower1.Location = New System.Drawing.Point(256, 86)
        Me.txtBorrower1.MaxLength = 25
        Me.txtBorrower1.Name = "txtBorrower1"
        Me.txtBorrower1.Size = New System.Drawing.Size(70, 19)
        Me.txtBorrower1.TabIndex = 0
        Me.txtBorrower1.Text = "TextBox1"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label71)
        Me.TabPage4.Controls.Add(Me.Label72)
        Me.TabPage4.Controls.Add(Me.txtNote9)
        Me.TabPage4.Controls.Add(Me.Label73)
        Me.TabPage4.Controls.Add(Me.Label75)
        Me.TabPage4.Controls.Add(Me.txtNote8)
        Me.TabPage4.Controls.Add(Me.Label76)
        Me.TabPage4.Controls.Add(Me.Label77)
        Me.TabPage4.Controls.Add(Me.txtNote7)
        Me.TabPage4.Controls.Add(Me.Label78)
        Me.TabPage4.Controls.Add(Me.Label79)
        Me.TabPage4.Controls.Add(Me.txtNote6)
        Me.TabPage4.Controls.Add(Me.Label80)
        Me.TabPage4.Controls.Add(Me.Label81)
        Me.TabPage4.Controls.Add(Me.txtNote5)
        Me.TabPage4.Controls.Add(Me.Label69)
        Me.TabPage4.Controls.Add(Me.Label70)
        Me.TabPage4.Controls.Add(Me.txtNote4)
        Me.TabPage4.Controls.Add(Me.Label67)
        Me.TabPage4.Controls.Add(Me.Label68)
        Me.TabPage4.Controls.Add(Me.txtNote3)
        Me.TabPage4.Controls.Add(Me.Label65)
        Me.TabPage4.Controls.Add(Me.Label66)
        Me.TabPage4.Controls.Add(Me.txtNote2)
        Me.TabPage4.Controls.Add(Me.Label56)
        Me.TabPage4.Controls.Add(Me.Label57)
        Me.TabPage4.Controls.Add(Me.txtNote1)
        Me.TabPage4.Controls.Add(Me.Label64)
        Me.TabPage4.Controls.Add(Me.Label58)
        Me.TabPage4.Controls.Add(Me.Label74)
        Me.TabPage4.Controls.Add(Me.txtNote0)
        Me.TabPage4.Controls.Add(Me.chkExtendedFields)
        Me.TabPage4.ForeColor = System.Drawing.Color.Black
        Me.TabPage4.Location = New System.Drawing.Point(4, 23)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(732, 331)
        Me.TabPage4.TabIndex = 5
        Me.TabPage4.Text = "Extended Fields"
        '
        'Label71
        '
        Me.Label71.Location = New System.Drawing.Point(313, 239)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(262, 19)
        Me.Label71.TabIndex = 101
        Me.Label71.Text = "this field will hold up to 50 characters "
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label72
        '
        Me.Label72.Location = New System.Drawing.Point(157, 239)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(55, 19)
        Me.Label72.TabIndex = 100
        Me.Label72.Text = "Note9:"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNote9
        '
        Me.txtNote9.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtNote9.Location = New System.Drawing.Point(212, 239)
        Me.txtNote9.MaxLength = 25
        Me.txtNote9.Name = "txtNote9"
        Me.txtNote9.Size = New System.Drawing.Size(101, 19)
        Me.txtNote9.TabIndex = 10
        Me.txtNote9.Text = "TextBox1"
        '
        'Label73
        '
        Me.Label73.Location = New System.Drawing.Point(313, 220)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(262, 19)
        Me.Label73.TabIndex = 98
        Me.Label73.Text = "this field will hold up to 50 characters "
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label75
        '
        Me.Label75.Location = New System.Drawing.Point(157, 220)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(55, 19)
        Me.Label75.TabIndex = 97
        Me.Label75.Text = "Note8:"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNote8
        '
        Me.txtNote8.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtNote8.Location = New System.Drawing.Point(212, 220)
        Me.txtNote8.MaxLength = 25
        Me.txtNote8.Name = "txtNote8"
        Me.txtNote8.Size = New System.Drawing.Size(101, 19)
        Me.txtNote8.TabIndex = 9
        Me.txtNote8.Text = "TextBox1"
        '
        'Label76
        '
        Me.Label76.Location = New System.Drawing.Point(313, 201)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(262, 19)
        Me.Label76.TabIndex = 95
        Me.Label76.Text = "this field will hold up to 50 characters "
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label77
        '
        Me.Label77.Location = New System.Drawing.Point(157, 201)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(55, 19)
        Me.Label77.TabIndex = 94
        Me.Label77.Text = "Note7:"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNote7
        '
        Me.txtNote7.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtNote7.Location = New System.Drawing.Point(212, 201)
        Me.txtNote7.MaxLength = 25
        Me.txtNote7.Name = "txtNote7"
        Me.txtNote7.Size = New System.Drawing.Size(101, 19)
        Me.txtNote7.TabIndex = 8
        Me.txtNote7.Text = "TextBox1"
        '
        'Label78
        '
        Me.Label78.Location = New System.Drawing.Point(313, 182)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(262, 19)
        Me.Label78.TabIndex = 92
        Me.Label78.Text = "this field will hold up to 50 characters "
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label79
        '
        Me.Label79.Location = New System.Drawing.Point(157, 182)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(55, 19)
        Me.Label79.TabIndex = 91
        Me.Label79.Text = "Note6:"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNote6
        '
        Me.txtNote6.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtNote6.Location = New System.Drawing.Point(212, 182)
        Me.txtNote6.MaxLength = 25
        Me.txtNote6.Name = "txtNote6"
        Me.txtNote6.Size = New System.Drawing.Size(101, 19)
        Me.txtNote6.TabIndex = 7
        Me.txtNote6.Text = "TextBox8"
        '
        'Label80
        '
        Me.Label80.Location = New System.Drawing.Point(313, 163)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(262, 19)
        Me.Label80.TabIndex = 89
        Me.Label80.Text = "this field will hold up to 50 characters "
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label81
        '
        Me.Label81.Location = New System.Drawing.Point(157, 163)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(55, 19)
        Me.Label81.TabIndex = 88
        Me.Label81.Text = "Note5:"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNote5
        '
        Me.txtNote5.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtNote5.Location = New System.Drawing.Point(212, 163)
        Me.txtNote5.MaxLength = 25
        Me.txtNote5.Name = "txtNote5"
        Me.txtNote5.Size = New System.Drawing.Size(101, 19)
        Me.txtNote5.TabIndex = 6
        Me.txtNote5.Text = "TextBox1"
        '
        'Label69
        '
        Me.Label69.Location = New System.Drawing.Point(313, 144)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(262, 19)
        Me.Label69.TabIndex = 86
        Me.Label69.Text = "this field will hold up to 500 characters "
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label70
        '
        Me.Label70.Location = New System.Drawing.Point(157, 144)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(55, 19)
        Me.Label70.TabIndex = 85
        Me.Label70.Text = "Note4:"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNote4
        '
        Me.txtNote4.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtNote4.Location = New System.Drawing.Point(212, 144)
        Me.txtNote4.MaxLength = 25
        Me.txtNote4.Name = "txtNote4"
        Me.txtNote4.Size = New System.Drawing.Size(101, 19)
        Me.txtNote4.TabIndex = 5
        Me.txtNote4.Text = "TextBox1"
        '
        'Label67
        '
        Me.Label67.Location = New System.Drawing.Point(313, 125)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(262, 19)
        Me.Label67.TabIndex = 83
        Me.Label67.Text = "this field will hold up to 500 characters "
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label68
        '
        Me.Label68.Location = New System.Drawing.Point(157, 125)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(55, 19)
        Me.Label68.TabIndex = 82
        Me.Label68.Text = "Note3:"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNote3
        '
        Me.txtNote3.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtNote3.Location = New System.Drawing.Point(212, 125)
        Me.txtNote3.MaxLength = 25
        Me.txtNote3.Name = "txtNote3"
        Me.txtNote3.Size = New System.Drawing.Size(101, 19)
        Me.txtNote3.TabIndex = 4
        Me.txtNote3.Text = "TextBox1"
        '
        'Label65
        '
        Me.Label65.Location = New System.Drawing.Point(313, 106)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(262, 19)
        Me.Label65.TabIndex = 80
        Me.Label65.Text = "this field will hold up to 500 characters "
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label66
        '
        Me.Label66.Location = New System.Drawing.Point(157, 106)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(55, 19)
        Me.Label66.TabIndex = 79
        Me.Label66.Text = "Note2:"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNote2
        '
        Me.txtNote2.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtNote2.Location = New System.Drawing.Point(212, 106)
        Me.txtNote2.MaxLength = 25
        Me.txtNote2.Name = "txtNote2"
        Me.txtNote2.Size = New System.Drawing.Size(101, 19)
        Me.txtNote2.TabIndex = 3
        Me.txtNote2.Text = "TextBox1"
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(313, 87)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(262, 19)
        Me.Label56.TabIndex = 77
        Me.Label56.Text = "this field will hold up to 500 characters "
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(157, 87)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(55, 19)
        Me.Label57.TabIndex = 76
        Me.Label57.Text = "Note1:"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNote1
        '
        Me.txtNote1.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtNote1.Location = New System.Drawing.Point(212, 87)
        Me.txtNote1.MaxLength = 25
        Me.txtNote1.Name = "txtNote1"
        Me.txtNote1.Size = New System.Drawing.Size(101, 19)
        Me.txtNote1.TabIndex = 2
        Me.txtNote1.Text = "TextBox1"
        '
        'Label64
        '
        Me.Label64.Location = New System.Drawing.Point(204, 45)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(325, 18)
        Me.Label64.TabIndex = 74
        Me.Label64.Text = "Enter the labels to display in the Loan Wizard"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label58
        '
        Me.Label58.Location = New System.Drawing.Point(313, 68)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(262, 19)
        Me.Label58.TabIndex = 73
        Me.Label58.Text = "this field will hold up to 5000 characters "
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label74
        '
        Me.Label74.Location = New System.Drawing.Point(157, 68)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(55, 19)
        Me.Label74.TabIndex = 48
        Me.Label74.Text = "Note0:"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNote0
        '
        Me.txtNote0.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.txtNote0.Location = New System.Drawing.Point(212, 68)
        Me.txtNote0.MaxLength = 25
        Me.txtNote0.Name = "txtNote0"
        Me.txtNote0.Size = New System.Drawing.Size(101, 19)
        Me.txtNote0.TabIndex = 1
        Me.txtNote0.Text = "TextBox1"
        '
        'chkExtendedFields
        '
        Me.chkExtendedFields.Location = New System.Drawing.Point(278, 16)
        Me.chkExtendedFields.Name = "chkExtendedFields"
        Me.chkExtendedFields.Size = New System.Drawing.Size(176, 18)
        Me.chkExtendedFields.TabIndex = 0
        Me.chkExtendedFields.Text = "Enable extended fields"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Label94)
        Me.TabPage6.Controls.Add(Me.txtRefinance)
        Me.TabPage6.Controls.Add(Me.Label87)
        Me.TabPage6.Controls.Add(Me.cmbPaymentDetail)
        Me.TabPage6.Controls.Add(Me.cmbFeeDetail)
        Me.TabPage6.Controls.Add(Me.Label88)
        Me.TabPage6.Controls.Add(Me.cmbFeeGroup)
        Me.TabPage6.Controls.Add(Me.Label93)
        Me.TabPage6.Controls.Add(Me.Label92)
        Me.TabPage6.Controls.Add(Me.cmbDisbursement)
        Me.TabPage6.Controls.Add(Me.Label90)
        Me.TabPage6.Controls.Add(Me.txtSettlement)
        Me.TabPage6.Controls.Add(Me.Label89)
        Me.TabPage6.Controls.Add(Me.txtDefault)
        Me.TabPage6.Controls.Add(Me.Label85)
        Me.TabPage6.Controls.Add(Me.cmbDefault)
        Me.TabPage6.Controls.Add(Me.Label86)
        Me.TabPage6.Controls.Add(Me.txtOrigValue)
        Me.TabPage6.Controls.Add(Me.Label84)
        Me.TabPage6.Controls.Add(Me.cmbOrigField)
        Me.TabPage6.Controls.Add(Me.Label83)
        Me.TabPage6.Controls.Add(Me.Label82)
        Me.TabPage6.Controls.Add(Me.chkControlReport)
        Me.TabPage6.Location = New System.Drawing.Point(4, 23)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(732, 331)
        Me.TabPage6.TabIndex = 6
        Me.TabPage6.Text = "Control Report"
        '
        'Label94
        '
        Me.Label94.ForeColor = System.Drawing.Color.Red
        Me.Label94.Location = New System.Drawing.Point(118, 54)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(497, 35)
        Me.Label94.TabIndex = 22
        Me.Label94.Text = "Enabling this report will change some of the calculations Moneylender makes. Do n" & _
            "ot enable if you will not use all the control report's features."
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtRefinance
        '
        Me.txtRefinance.Location = New System.Drawing.Point(560, 190)
        Me.txtRefinance.MaxLength = 20
        Me.txtRefinance.Name = "txtRefinance"
        Me.txtRefinance.Size = New System.Drawing.Size(77, 22)
        Me.txtRefinance.TabIndex = 9
        Me.txtRefinance.Text = "refi"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(96, 193)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(458, 14)
        Me.Label87.TabIndex = 8
        Me.Label87.Text = "Payments indicating the amount refinanced into a new loan are marked"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPaymentDetail
        '
        Me.cmbPaymentDetail.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPaymentDetail.Items.AddRange(New Object() {"Custom1", "Custom2"})
        Me.cmbPaymentDetail.Location = New System.Drawing.Point(484, 218)
        Me.cmbPaymentDetail.Name = "cmbPaymentDetail"
        Me.cmbPaymentDetail.Size = New System.Drawing.Size(89, 22)
        Me.cmbPaymentDetail.TabIndex = 11
        '
        'cmbFeeDetail
        '
        Me.cmbFeeDetail.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFeeDetail.Items.AddRange(New Object() {"Custom1", "Custom2"})
        Me.cmbFeeDetail.Location = New System.Drawing.Point(531, 246)
        Me.cmbFeeDetail.Name = "cmbFeeDetail"
        Me.cmbFeeDetail.Size = New System.Drawing.Size(89, 22)
        Me.cmbFeeDetail.TabIndex = 15
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(418, 249)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(107, 14)
        Me.Label88.TabIndex = 14
        Me.Label88.Text = "and itemized by"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbFeeGroup
        '
        Me.cmbFeeGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFeeGroup.Items.AddRange(New Object() {"Custom1", "Custom2"})
        Me.cmbFeeGroup.Location = New System.Drawing.Point(323, 246)
        Me.cmbFeeGroup.Name = "cmbFeeGroup"
        Me.cmbFeeGroup.Size = New System.Drawing.Size(89, 22)
        Me.cmbFeeGroup.TabIndex = 13
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(113, 249)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(204, 14)
        Me.Label93.TabIndex = 12
        Me.Label93.Text = "Additional Fees are grouped by"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(159, 221)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(319, 14)
        Me.Label92.TabIndex = 10
        Me.Label92.Text = "Payments and origination fees will be itemized by"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbDisbursement
        '
        Me.cmbDisbursement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDisbursement.Items.AddRange(New Object() {"Custom1", "Custom2"})
        Me.cmbDisbursement.Location = New System.Drawing.Point(550, 302)
        Me.cmbDisbursement.Name = "cmbDisbursement"
        Me.cmbDisbursement.Size = New System.Drawing.Size(89, 22)
        Me.cmbDisbursement.TabIndex = 21
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(94, 305)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(450, 14)
        Me.Label90.TabIndex = 20
        Me.Label90.Text = "A loan with a disbursement to another lender will have that amount in"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSettlement
        '
        Me.txtSettlement.Location = New System.Drawing.Point(560, 168)
        Me.txtSettlement.MaxLength = 20
        Me.txtSettlement.Name = "txtSettlement"
        Me.txtSettlement.Size = New System.Drawing.Size(77, 22)
        Me.txtSettlement.TabIndex = 7
        Me.txtSettlement.Text = "set"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(114, 171)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(440, 14)
        Me.Label89.TabIndex = 6
        Me.Label89.Text = "Settlement payments and settlement credit adjustments are marked"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDefault
        '
        Me.txtDefault.Location = New System.Drawing.Point(541, 274)
        Me.txtDefault.MaxLength = 20
        Me.txtDefault.Name = "txtDefault"
        Me.txtDefault.Size = New System.Drawing.Size(77, 22)
        Me.txtDefault.TabIndex = 19
        Me.txtDefault.Text = "default"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(499, 277)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(36, 14)
        Me.Label85.TabIndex = 18
        Me.Label85.Text = "says"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbDefault
        '
        Me.cmbDefault.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDefault.Items.AddRange(New Object() {"Custom1", "Custom2"})
        Me.cmbDefault.Location = New System.Drawing.Point(404, 274)
        Me.cmbDefault.Name = "cmbDefault"
        Me.cmbDefault.Size = New System.Drawing.Size(89, 22)
        Me.cmbDefault.TabIndex = 17
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(115, 277)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(283, 14)
        Me.Label86.TabIndex = 16
        Me.Label86.Text = "A loan in default has an interest rate where"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOrigValue
        '
        Me.txtOrigValue.Location = New System.Drawing.Point(560, 146)
        Me.txtOrigValue.MaxLength = 20
        Me.txtOrigValue.Name = "txtOrigValue"
        Me.txtOrigValue.Size = New System.Drawing.Size(77, 22)
        Me.txtOrigValue.TabIndex = 5
        Me.txtOrigValue.Text = "orig"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(232, 149)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(322, 14)
        Me.Label84.TabIndex = 4
        Me.Label84.Text = "Origination fees are principal adjustments marked"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbOrigField
        '
        Me.cmbOrigField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrigField.Items.AddRange(New Object() {"Custom1", "Custom2"})
        Me.cmbOrigField.Location = New System.Drawing.Point(520, 118)
        Me.cmbOrigField.Name = "cmbOrigField"
        Me.cmbOrigField.Size = New System.Drawing.Size(89, 22)
        Me.cmbOrigField.TabIndex = 3
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(202, 121)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(312, 14)
        Me.Label83.TabIndex = 2
        Me.Label83.Text = "Separate payments for various scenarious using"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label82
        '
        Me.Label82.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label82.Location = New System.Drawing.Point(86, 4)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(561, 43)
        Me.Label82.TabIndex = 0
        Me.Label82.Text = resources.GetString("Label82.Text")
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkControlReport
        '
        Me.chkControlReport.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.chkControlReport.AutoSize = True
        Me.chkControlReport.Location = New System.Drawing.Point(254, 89)
        Me.chkControlReport.Name = "chkControlReport"
        Me.chkControlReport.Size = New System.Drawing.Size(225, 18)
        Me.chkControlReport.TabIndex = 1
        Me.chkControlReport.Text = "Enable the Loan Control Report"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(670, 376)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(82, 23)
        Me.btnCancel.TabIndex = 100
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(580, 376)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(82, 23)
        Me.btnOK.TabIndex = 99
        Me.btnOK.Text = "OK"
        '
        'mlpHelp
        '
        Me.mlpHelp.HelpNamespace = "C:\Documents and Settings\Pat Sample\My Documents\Visual Studio Projects\MLP " & _
            "2.0000\help\MLP 2.chm"
        '
        'btnRevert
        '
        Me.btnRevert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRevert.Location = New System.Drawing.Point(490, 376)
        Me.btnRevert.Name = "btnRevert"
        Me.btnRevert.Size = New System.Drawing.Size(82, 23)
        Me.btnRevert.TabIndex = 101
        Me.btnRevert.Text = "Revert"
        '
        'frmPortfolioSettings
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(764, 411)
        Me.Controls.Add(Me.btnRevert)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Tabs)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPortfolioSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Portfolio Settings"
        Me.Tabs.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.nmMaxUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmNetworkPortNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.nmStatementDelay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmGracePeriod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmCurrencyCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmInterestPrecision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmCurrencyPrecision, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
