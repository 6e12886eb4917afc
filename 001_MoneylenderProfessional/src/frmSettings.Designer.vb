<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.chkSaveSound = New System.Windows.Forms.CheckBox()
        Me.chkAutoOpen = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpGeneral = New System.Windows.Forms.TabPage()
        Me.chkPmtNotes = New System.Windows.Forms.CheckBox()
        Me.rbUKDates = New System.Windows.Forms.RadioButton()
        Me.rbUSDates = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkAutoUpdate = New System.Windows.Forms.CheckBox()
        Me.chkColorPrinting = New System.Windows.Forms.CheckBox()
        Me.chkColorBackground = New System.Windows.Forms.CheckBox()
        Me.tpGeneral2 = New System.Windows.Forms.TabPage()
        Me.nmCacheSize = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkSaveStatements = New System.Windows.Forms.CheckBox()
        Me.chkAutoRecalc = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnOpenDirBrowse = New System.Windows.Forms.Button()
        Me.btnOpenDirDefault = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblOpenDir = New System.Windows.Forms.Label()
        Me.tpColumns = New System.Windows.Forms.TabPage()
        Me.chkCustom2 = New System.Windows.Forms.CheckBox()
        Me.chkCustom1 = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkLoanType = New System.Windows.Forms.CheckBox()
        Me.chkLoanStatus = New System.Windows.Forms.CheckBox()
        Me.chkNextPaymentDue = New System.Windows.Forms.CheckBox()
        Me.chkMaturationDate = New System.Windows.Forms.CheckBox()
        Me.chkInterestRate = New System.Windows.Forms.CheckBox()
        Me.chkRegularPayment = New System.Windows.Forms.CheckBox()
        Me.chkAmountDue = New System.Windows.Forms.CheckBox()
        Me.chkLoanBalance = New System.Windows.Forms.CheckBox()
        Me.chkLenderName = New System.Windows.Forms.CheckBox()
        Me.chkBorrowerName = New System.Windows.Forms.CheckBox()
        Me.chkLockStatus = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkAccountNumber = New System.Windows.Forms.CheckBox()
        Me.tpBackup = New System.Windows.Forms.TabPage()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.nmCopyCount = New System.Windows.Forms.NumericUpDown()
        Me.btnAutoBackupFile = New System.Windows.Forms.Button()
        Me.lblAutoBackupFile = New System.Windows.Forms.Label()
        Me.cmbAutoBackupSchedule = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkAutoBackup = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tpAccounting = New System.Windows.Forms.TabPage()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.rbAccrual = New System.Windows.Forms.RadioButton()
        Me.rbCash = New System.Windows.Forms.RadioButton()
        Me.TabControl1.SuspendLayout()
        Me.tpGeneral.SuspendLayout()
        Me.tpGeneral2.SuspendLayout()
        CType(Me.nmCacheSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpColumns.SuspendLayout()
        Me.tpBackup.SuspendLayout()
        CType(Me.nmCopyCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpAccounting.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkSaveSound
        '
        Me.chkSaveSound.Checked = True
        Me.chkSaveSound.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSaveSound.Location = New System.Drawing.Point(126, 28)
        Me.chkSaveSound.Name = "chkSaveSound"
        Me.chkSaveSound.Size = New System.Drawing.Size(381, 24)
        Me.chkSaveSound.TabIndex = 0
        Me.chkSaveSound.Text = "Play sound when save completes"
        '
        'chkAutoOpen
        '
        Me.chkAutoOpen.Location = New System.Drawing.Point(126, 52)
        Me.chkAutoOpen.Name = "chkAutoOpen"
        Me.chkAutoOpen.Size = New System.Drawing.Size(381, 24)
        Me.chkAutoOpen.TabIndex = 1
        Me.chkAutoOpen.Text = "Automatically open most recent portfolio on startup"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(500, 376)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(580, 376)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tpGeneral)
        Me.TabControl1.Controls.Add(Me.tpGeneral2)
        Me.TabControl1.Controls.Add(Me.tpColumns)
        Me.TabControl1.Controls.Add(Me.tpBackup)
        Me.TabControl1.Controls.Add(Me.tpAccounting)
        Me.TabControl1.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(640, 358)
        Me.TabControl1.TabIndex = 23
        '
        'tpGeneral
        '
        Me.tpGeneral.Controls.Add(Me.chkPmtNotes)
        Me.tpGeneral.Controls.Add(Me.rbUKDates)
        Me.tpGeneral.Controls.Add(Me.rbUSDates)
        Me.tpGeneral.Controls.Add(Me.Label3)
        Me.tpGeneral.Controls.Add(Me.chkAutoUpdate)
        Me.tpGeneral.Controls.Add(Me.chkColorPrinting)
        Me.tpGeneral.Controls.Add(Me.chkAutoOpen)
        Me.tpGeneral.Controls.Add(Me.chkSaveSound)
        Me.tpGeneral.Controls.Add(Me.chkColorBackground)
        Me.tpGeneral.Location = New System.Drawing.Point(4, 23)
        Me.tpGeneral.Name = "tpGeneral"
        Me.tpGeneral.Size = New System.Drawing.Size(632, 331)
        Me.tpGeneral.TabIndex = 0
        Me.tpGeneral.Text = "General"
        '
        'chkPmtNotes
        '
        Me.chkPmtNotes.Location = New System.Drawing.Point(126, 148)
        Me.chkPmtNotes.Name = "chkPmtNotes"
        Me.chkPmtNotes.Size = New System.Drawing.Size(381, 24)
        Me.chkPmtNotes.TabIndex = 34
        Me.chkPmtNotes.Text = "Show Description in Manage Payments dialog"
        '
        'rbUKDates
        '
        Me.rbUKDates.AutoSize = True
        Me.rbUKDates.Location = New System.Drawing.Point(319, 295)
        Me.rbUKDates.Name = "rbUKDates"
        Me.rbUKDates.Size = New System.Drawing.Size(173, 18)
        Me.rbUKDates.TabIndex = 33
        Me.rbUKDates.Text = "UK Dates (dd/mm/yyyy)"
        '
        'rbUSDates
        '
        Me.rbUSDates.AutoSize = True
        Me.rbUSDates.Location = New System.Drawing.Point(140, 295)
        Me.rbUSDates.Name = "rbUSDates"
        Me.rbUSDates.Size = New System.Drawing.Size(173, 18)
        Me.rbUSDates.TabIndex = 32
        Me.rbUSDates.Text = "US Dates (mm/dd/yyyy)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(144, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(344, 14)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Please select your preferences for the options below."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkAutoUpdate
        '
        Me.chkAutoUpdate.Location = New System.Drawing.Point(126, 124)
        Me.chkAutoUpdate.Name = "chkAutoUpdate"
        Me.chkAutoUpdate.Size = New System.Drawing.Size(381, 24)
        Me.chkAutoUpdate.TabIndex = 30
        Me.chkAutoUpdate.Text = "Enable Automatic Updates from the web"
        '
        'chkColorPrinting
        '
        Me.chkColorPrinting.Location = New System.Drawing.Point(126, 76)
        Me.chkColorPrinting.Name = "chkColorPrinting"
        Me.chkColorPrinting.Size = New System.Drawing.Size(381, 24)
        Me.chkColorPrinting.TabIndex = 2
        Me.chkColorPrinting.Text = "Allow colored text on reports"
        '
        'chkColorBackground
        '
        Me.chkColorBackground.Location = New System.Drawing.Point(126, 100)
        Me.chkColorBackground.Name = "chkColorBackground"
        Me.chkColorBackground.Size = New System.Drawing.Size(381, 24)
        Me.chkColorBackground.TabIndex = 29
        Me.chkColorBackground.Text = "Highlight Late Accounts with colored backgrounds"
        '
        'tpGeneral2
        '
        Me.tpGeneral2.Controls.Add(Me.nmCacheSize)
        Me.tpGeneral2.Controls.Add(Me.Label10)
        Me.tpGeneral2.Controls.Add(Me.chkSaveStatements)
        Me.tpGeneral2.Controls.Add(Me.chkAutoRecalc)
        Me.tpGeneral2.Controls.Add(Me.Label12)
        Me.tpGeneral2.Controls.Add(Me.btnOpenDirBrowse)
        Me.tpGeneral2.Controls.Add(Me.btnOpenDirDefault)
        Me.tpGeneral2.Controls.Add(Me.Label11)
        Me.tpGeneral2.Controls.Add(Me.lblOpenDir)
        Me.tpGeneral2.ForeColor = System.Drawing.Color.Black
        Me.tpGeneral2.Location = New System.Drawing.Point(4, 23)
        Me.tpGeneral2.Name = "tpGeneral2"
        Me.tpGeneral2.Size = New System.Drawing.Size(444, 269)
        Me.tpGeneral2.TabIndex = 5
        Me.tpGeneral2.Text = "General2"
        '
        'nmCacheSize
        '
        Me.nmCacheSize.Location = New System.Drawing.Point(288, 234)
        Me.nmCacheSize.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nmCacheSize.Name = "nmCacheSize"
        Me.nmCacheSize.Size = New System.Drawing.Size(120, 22)
        Me.nmCacheSize.TabIndex = 8
        Me.nmCacheSize.Value = New Decimal(New Integer() {500, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(26, 234)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(253, 22)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "Number of records to store in cache:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkSaveStatements
        '
        Me.chkSaveStatements.Location = New System.Drawing.Point(26, 187)
        Me.chkSaveStatements.Name = "chkSaveStatements"
        Me.chkSaveStatements.Size = New System.Drawing.Size(415, 19)
        Me.chkSaveStatements.TabIndex = 6
        Me.chkSaveStatements.Text = "Automatically save statements when printed"
        '
        'chkAutoRecalc
        '
        Me.chkAutoRecalc.Location = New System.Drawing.Point(26, 160)
        Me.chkAutoRecalc.Name = "chkAutoRecalc"
        Me.chkAutoRecalc.Size = New System.Drawing.Size(415, 19)
        Me.chkAutoRecalc.TabIndex = 5
        Me.chkAutoRecalc.Text = "Automatically recalculate loans before printing statements."
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(7, 98)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(430, 59)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = resources.GetString("Label12.Text")
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOpenDirBrowse
        '
        Me.btnOpenDirBrowse.Location = New System.Drawing.Point(358, 9)
        Me.btnOpenDirBrowse.Name = "btnOpenDirBrowse"
        Me.btnOpenDirBrowse.Size = New System.Drawing.Size(79, 23)
        Me.btnOpenDirBrowse.TabIndex = 3
        Me.btnOpenDirBrowse.Text = "Browse..."
        '
        'btnOpenDirDefault
        '
        Me.btnOpenDirDefault.Location = New System.Drawing.Point(286, 9)
        Me.btnOpenDirDefault.Name = "btnOpenDirDefault"
        Me.btnOpenDirDefault.Size = New System.Drawing.Size(69, 23)
        Me.btnOpenDirDefault.TabIndex = 2
        Me.btnOpenDirDefault.Text = "Default"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(275, 35)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "When opening a portfolio file, Moneylender will display this folder first."
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOpenDir
        '
        Me.lblOpenDir.Location = New System.Drawing.Point(13, 40)
        Me.lblOpenDir.Name = "lblOpenDir"
        Me.lblOpenDir.Size = New System.Drawing.Size(418, 44)
        Me.lblOpenDir.TabIndex = 0
        Me.lblOpenDir.Text = "Default Directory:"
        Me.lblOpenDir.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tpColumns
        '
        Me.tpColumns.Controls.Add(Me.chkCustom2)
        Me.tpColumns.Controls.Add(Me.chkCustom1)
        Me.tpColumns.Controls.Add(Me.Label5)
        Me.tpColumns.Controls.Add(Me.chkLoanType)
        Me.tpColumns.Controls.Add(Me.chkLoanStatus)
        Me.tpColumns.Controls.Add(Me.chkNextPaymentDue)
        Me.tpColumns.Controls.Add(Me.chkMaturationDate)
        Me.tpColumns.Controls.Add(Me.chkInterestRate)
        Me.tpColumns.Controls.Add(Me.chkRegularPayment)
        Me.tpColumns.Controls.Add(Me.chkAmountDue)
        Me.tpColumns.Controls.Add(Me.chkLoanBalance)
        Me.tpColumns.Controls.Add(Me.chkLenderName)
        Me.tpColumns.Controls.Add(Me.chkBorrowerName)
        Me.tpColumns.Controls.Add(Me.chkLockStatus)
        Me.tpColumns.Controls.Add(Me.Label4)
        Me.tpColumns.Controls.Add(Me.chkAccountNumber)
        Me.tpColumns.Location = New System.Drawing.Point(4, 23)
        Me.tpColumns.Name = "tpColumns"
        Me.tpColumns.Size = New System.Drawing.Size(444, 269)
        Me.tpColumns.TabIndex = 1
        Me.tpColumns.Text = "Columns"
        '
        'chkCustom2
        '
        Me.chkCustom2.Location = New System.Drawing.Point(279, 43)
        Me.chkCustom2.Name = "chkCustom2"
        Me.chkCustom2.Size = New System.Drawing.Size(146, 16)
        Me.chkCustom2.TabIndex = 15
        Me.chkCustom2.Text = "Custom2"
        '
        'chkCustom1
        '
        Me.chkCustom1.Location = New System.Drawing.Point(279, 27)
        Me.chkCustom1.Name = "chkCustom1"
        Me.chkCustom1.Size = New System.Drawing.Size(146, 16)
        Me.chkCustom1.TabIndex = 14
        Me.chkCustom1.Text = "Custom1"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(-4, 226)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(452, 36)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "*displaying these columns requires loading additional objects from the portfolio and can slow refreshing, especially over a network."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkLoanType
        '
        Me.chkLoanType.Location = New System.Drawing.Point(83, 139)
        Me.chkLoanType.Name = "chkLoanType"
        Me.chkLoanType.Size = New System.Drawing.Size(146, 16)
        Me.chkLoanType.TabIndex = 12
        Me.chkLoanType.Text = "Loan Type"
        '
        'chkLoanStatus
        '
        Me.chkLoanStatus.Location = New System.Drawing.Point(83, 123)
        Me.chkLoanStatus.Name = "chkLoanStatus"
        Me.chkLoanStatus.Size = New System.Drawing.Size(146, 16)
        Me.chkLoanStatus.TabIndex = 11
        Me.chkLoanStatus.Text = "Loan Status"
        '
        'chkNextPaymentDue
        '
        Me.chkNextPaymentDue.Location = New System.Drawing.Point(83, 187)
        Me.chkNextPaymentDue.Name = "chkNextPaymentDue"
        Me.chkNextPaymentDue.Size = New System.Drawing.Size(146, 16)
        Me.chkNextPaymentDue.TabIndex = 10
        Me.chkNextPaymentDue.Text = "Next Payment Due"
        '
        'chkMaturationDate
        '
        Me.chkMaturationDate.Location = New System.Drawing.Point(83, 171)
        Me.chkMaturationDate.Name = "chkMaturationDate"
        Me.chkMaturationDate.Size = New System.Drawing.Size(146, 16)
        Me.chkMaturationDate.TabIndex = 9
        Me.chkMaturationDate.Text = "Maturation Date"
        '
        'chkInterestRate
        '
        Me.chkInterestRate.Location = New System.Drawing.Point(83, 155)
        Me.chkInterestRate.Name = "chkInterestRate"
        Me.chkInterestRate.Size = New System.Drawing.Size(146, 16)
        Me.chkInterestRate.TabIndex = 8
        Me.chkInterestRate.Text = "Interest Rate*"
        '
        'chkRegularPayment
        '
        Me.chkRegularPayment.Location = New System.Drawing.Point(83, 107)
        Me.chkRegularPayment.Name = "chkRegularPayment"
        Me.chkRegularPayment.Size = New System.Drawing.Size(146, 16)
        Me.chkRegularPayment.TabIndex = 7
        Me.chkRegularPayment.Text = "Regular Payment"
        '
        'chkAmountDue
        '
        Me.chkAmountDue.Location = New System.Drawing.Point(83, 203)
        Me.chkAmountDue.Name = "chkAmountDue"
        Me.chkAmountDue.Size = New System.Drawing.Size(146, 16)
        Me.chkAmountDue.TabIndex = 6
        Me.chkAmountDue.Text = "Amount Due"
        '
        'chkLoanBalance
        '
        Me.chkLoanBalance.Location = New System.Drawing.Point(83, 91)
        Me.chkLoanBalance.Name = "chkLoanBalance"
        Me.chkLoanBalance.Size = New System.Drawing.Size(146, 16)
        Me.chkLoanBalance.TabIndex = 5
        Me.chkLoanBalance.Text = "Loan Balance"
        '
        'chkLenderName
        '
        Me.chkLenderName.Location = New System.Drawing.Point(83, 75)
        Me.chkLenderName.Name = "chkLenderName"
        Me.chkLenderName.Size = New System.Drawing.Size(146, 16)
        Me.chkLenderName.TabIndex = 4
        Me.chkLenderName.Text = "Lender Name*"
        '
        'chkBorrowerName
        '
        Me.chkBorrowerName.Location = New System.Drawing.Point(83, 59)
        Me.chkBorrowerName.Name = "chkBorrowerName"
        Me.chkBorrowerName.Size = New System.Drawing.Size(146, 16)
        Me.chkBorrowerName.TabIndex = 3
        Me.chkBorrowerName.Text = "Borrower Name*"
        '
        'chkLockStatus
        '
        Me.chkLockStatus.Location = New System.Drawing.Point(83, 43)
        Me.chkLockStatus.Name = "chkLockStatus"
        Me.chkLockStatus.Size = New System.Drawing.Size(146, 16)
        Me.chkLockStatus.TabIndex = 2
        Me.chkLockStatus.Text = "Lock Status"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(18, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(409, 21)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Which columns would you like to appear in the main window?"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkAccountNumber
        '
        Me.chkAccountNumber.Location = New System.Drawing.Point(83, 27)
        Me.chkAccountNumber.Name = "chkAccountNumber"
        Me.chkAccountNumber.Size = New System.Drawing.Size(146, 16)
        Me.chkAccountNumber.TabIndex = 0
        Me.chkAccountNumber.Text = "Account Number"
        '
        'tpBackup
        '
        Me.tpBackup.Controls.Add(Me.Label7)
        Me.tpBackup.Controls.Add(Me.Label6)
        Me.tpBackup.Controls.Add(Me.nmCopyCount)
        Me.tpBackup.Controls.Add(Me.btnAutoBackupFile)
        Me.tpBackup.Controls.Add(Me.lblAutoBackupFile)
        Me.tpBackup.Controls.Add(Me.cmbAutoBackupSchedule)
        Me.tpBackup.Controls.Add(Me.Label2)
        Me.tpBackup.Controls.Add(Me.chkAutoBackup)
        Me.tpBackup.Controls.Add(Me.Label1)
        Me.tpBackup.Location = New System.Drawing.Point(4, 23)
        Me.tpBackup.Name = "tpBackup"
        Me.tpBackup.Size = New System.Drawing.Size(444, 269)
        Me.tpBackup.TabIndex = 2
        Me.tpBackup.Text = "Backup"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(269, 139)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(154, 22)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "copies of each portfolio."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(22, 139)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(207, 22)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Allow Moneylender to save up to"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmCopyCount
        '
        Me.nmCopyCount.Location = New System.Drawing.Point(229, 139)
        Me.nmCopyCount.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nmCopyCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nmCopyCount.Name = "nmCopyCount"
        Me.nmCopyCount.Size = New System.Drawing.Size(40, 22)
        Me.nmCopyCount.TabIndex = 6
        Me.nmCopyCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmCopyCount.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'btnAutoBackupFile
        '
        Me.btnAutoBackupFile.Location = New System.Drawing.Point(152, 172)
        Me.btnAutoBackupFile.Name = "btnAutoBackupFile"
        Me.btnAutoBackupFile.Size = New System.Drawing.Size(140, 23)
        Me.btnAutoBackupFile.TabIndex = 5
        Me.btnAutoBackupFile.Text = "AutoBackup Folder"
        '
        'lblAutoBackupFile
        '
        Me.lblAutoBackupFile.Location = New System.Drawing.Point(14, 200)
        Me.lblAutoBackupFile.Name = "lblAutoBackupFile"
        Me.lblAutoBackupFile.Size = New System.Drawing.Size(416, 63)
        Me.lblAutoBackupFile.TabIndex = 4
        Me.lblAutoBackupFile.Text = "<no file specified>"
        Me.lblAutoBackupFile.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmbAutoBackupSchedule
        '
        Me.cmbAutoBackupSchedule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAutoBackupSchedule.Items.AddRange(New Object() {"five minutes.", "ten minutes.", "thirty minutes.", "hour.", "two hours.", "six hours."})
        Me.cmbAutoBackupSchedule.Location = New System.Drawing.Point(231, 108)
        Me.cmbAutoBackupSchedule.Name = "cmbAutoBackupSchedule"
        Me.cmbAutoBackupSchedule.Size = New System.Drawing.Size(121, 22)
        Me.cmbAutoBackupSchedule.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(93, 108)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(138, 22)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Save a backup every"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkAutoBackup
        '
        Me.chkAutoBackup.Location = New System.Drawing.Point(150, 83)
        Me.chkAutoBackup.Name = "chkAutoBackup"
        Me.chkAutoBackup.Size = New System.Drawing.Size(202, 23)
        Me.chkAutoBackup.TabIndex = 1
        Me.chkAutoBackup.Text = "Enable AutoBackup"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(15, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(414, 65)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = resources.GetString("Label1.Text")
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tpAccounting
        '
        Me.tpAccounting.Controls.Add(Me.Label8)
        Me.tpAccounting.Controls.Add(Me.Label9)
        Me.tpAccounting.Controls.Add(Me.rbAccrual)
        Me.tpAccounting.Controls.Add(Me.rbCash)
        Me.tpAccounting.Location = New System.Drawing.Point(4, 23)
        Me.tpAccounting.Name = "tpAccounting"
        Me.tpAccounting.Size = New System.Drawing.Size(444, 269)
        Me.tpAccounting.TabIndex = 4
        Me.tpAccounting.Text = "Accounting"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(7, 191)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(431, 60)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = resources.GetString("Label8.Text")
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(10, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(424, 75)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = resources.GetString("Label9.Text")
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rbAccrual
        '
        Me.rbAccrual.Location = New System.Drawing.Point(62, 133)
        Me.rbAccrual.Name = "rbAccrual"
        Me.rbAccrual.Size = New System.Drawing.Size(321, 21)
        Me.rbAccrual.TabIndex = 1
        Me.rbAccrual.Text = "Use Accrual Reporting (based on Date Applied)"
        '
        'rbCash
        '
        Me.rbCash.Location = New System.Drawing.Point(62, 112)
        Me.rbCash.Name = "rbCash"
        Me.rbCash.Size = New System.Drawing.Size(321, 21)
        Me.rbCash.TabIndex = 0
        Me.rbCash.Text = "Use Cash Reporting (based on Date Received)"
        '
        'frmSettings
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(664, 411)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Moneylender Settings"
        Me.TabControl1.ResumeLayout(False)
        Me.tpGeneral.ResumeLayout(False)
        Me.tpGeneral.PerformLayout()
        Me.tpGeneral2.ResumeLayout(False)
        CType(Me.nmCacheSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpColumns.ResumeLayout(False)
        Me.tpBackup.ResumeLayout(False)
        CType(Me.nmCopyCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpAccounting.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents chkSaveSound As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoOpen As System.Windows.Forms.CheckBox
    Friend WithEvents chkAccountNumber As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkLockStatus As System.Windows.Forms.CheckBox
    Friend WithEvents chkBorrowerName As System.Windows.Forms.CheckBox
    Friend WithEvents chkLenderName As System.Windows.Forms.CheckBox
    Friend WithEvents chkInterestRate As System.Windows.Forms.CheckBox
    Friend WithEvents chkRegularPayment As System.Windows.Forms.CheckBox
    Friend WithEvents chkAmountDue As System.Windows.Forms.CheckBox
    Friend WithEvents chkLoanBalance As System.Windows.Forms.CheckBox
    Friend WithEvents chkNextPaymentDue As System.Windows.Forms.CheckBox
    Friend WithEvents chkMaturationDate As System.Windows.Forms.CheckBox
    Friend WithEvents chkLoanStatus As System.Windows.Forms.CheckBox
    Friend WithEvents chkLoanType As System.Windows.Forms.CheckBox
    Friend WithEvents chkColorPrinting As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkAutoBackup As System.Windows.Forms.CheckBox
    Friend WithEvents cmbAutoBackupSchedule As System.Windows.Forms.ComboBox
    Friend WithEvents lblAutoBackupFile As System.Windows.Forms.Label
    Friend WithEvents btnAutoBackupFile As System.Windows.Forms.Button
    Friend WithEvents chkAutoUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents chkColorBackground As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents rbUSDates As System.Windows.Forms.RadioButton
    Friend WithEvents rbUKDates As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents nmCopyCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents rbCash As System.Windows.Forms.RadioButton
    Friend WithEvents rbAccrual As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tpGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tpColumns As System.Windows.Forms.TabPage
    Friend WithEvents tpBackup As System.Windows.Forms.TabPage
    Friend WithEvents tpAccounting As System.Windows.Forms.TabPage
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tpGeneral2 As System.Windows.Forms.TabPage
    Friend WithEvents lblOpenDir As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnOpenDirDefault As System.Windows.Forms.Button
    Friend WithEvents btnOpenDirBrowse As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chkAutoRecalc As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaveStatements As System.Windows.Forms.CheckBox
    Friend WithEvents chkCustom1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCustom2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPmtNotes As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents nmCacheSize As System.Windows.Forms.NumericUpDown
End Class
