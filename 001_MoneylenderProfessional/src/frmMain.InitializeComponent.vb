Imports System.Data.OleDb
Imports System.Threading
Imports System.IO

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
		Me.mmMLP = New System.Windows.Forms.MainMenu(Me.components)
		Me.mnuFile = New System.Windows.Forms.MenuItem
		Me.mnuNewPortfolio = New System.Windows.Forms.MenuItem
		Me.mnuOpenPortfolio = New System.Windows.Forms.MenuItem
		Me.mnuOpenUndelete = New System.Windows.Forms.MenuItem
		Me.mnuConnectNetwork = New System.Windows.Forms.MenuItem
		Me.mnuBackupPortfolio = New System.Windows.Forms.MenuItem
		Me.mnuAutoBackupPortfolio = New System.Windows.Forms.MenuItem
		Me.mnuClosePortfolio = New System.Windows.Forms.MenuItem
		Me.mnuSeparator2 = New System.Windows.Forms.MenuItem
		Me.mnuChangePassword = New System.Windows.Forms.MenuItem
		Me.mnuSeparator3 = New System.Windows.Forms.MenuItem
		Me.mnuImport = New System.Windows.Forms.MenuItem
		Me.mnuImportMLP1 = New System.Windows.Forms.MenuItem
		Me.mnuImportPayments = New System.Windows.Forms.MenuItem
		Me.mnuImportBorrowersFromExcel = New System.Windows.Forms.MenuItem
		Me.mnuExportPayments = New System.Windows.Forms.MenuItem
		Me.mnuPreferences = New System.Windows.Forms.MenuItem
		Me.mnuActivate = New System.Windows.Forms.MenuItem
		Me.mnuSeparator4 = New System.Windows.Forms.MenuItem
		Me.mnuExit = New System.Windows.Forms.MenuItem
		Me.mnuPortfolio = New System.Windows.Forms.MenuItem
		Me.mnuNetworkPublish = New System.Windows.Forms.MenuItem
		Me.mnuManageUsers = New System.Windows.Forms.MenuItem
		Me.mnuPortfolioSettings = New System.Windows.Forms.MenuItem
		Me.mnuCreateMetro2 = New System.Windows.Forms.MenuItem
		Me.mnuManageTemplates = New System.Windows.Forms.MenuItem
		Me.mnuNetUse = New System.Windows.Forms.MenuItem
		Me.mnuUnlockAll = New System.Windows.Forms.MenuItem
		Me.mnuLoans = New System.Windows.Forms.MenuItem
		Me.mnuNewLoan = New System.Windows.Forms.MenuItem
		Me.mnuLoanTemplate = New System.Windows.Forms.MenuItem
		Me.mnuPayoffCalculator = New System.Windows.Forms.MenuItem
		Me.mnuRecaclulateLoan = New System.Windows.Forms.MenuItem
		Me.mnuEditLoan = New System.Windows.Forms.MenuItem
		Me.mnuCloseLoan = New System.Windows.Forms.MenuItem
		Me.mnuDeleteLoan = New System.Windows.Forms.MenuItem
		Me.mnuPayments = New System.Windows.Forms.MenuItem
		Me.mnuNewPayment = New System.Windows.Forms.MenuItem
		Me.mnuManagePayments = New System.Windows.Forms.MenuItem
		Me.mnuRates = New System.Windows.Forms.MenuItem
		Me.mnuNewRate = New System.Windows.Forms.MenuItem
		Me.mnuManageRates = New System.Windows.Forms.MenuItem
		Me.mnuOtherCharges = New System.Windows.Forms.MenuItem
		Me.mnuThirdPartyFee = New System.Windows.Forms.MenuItem
		Me.mnuOneTimeFee = New System.Windows.Forms.MenuItem
		Me.mnuManageFees = New System.Windows.Forms.MenuItem
		Me.mnuRegularPayment = New System.Windows.Forms.MenuItem
		Me.mnuChangeRegularPayment = New System.Windows.Forms.MenuItem
		Me.mnuManageRegularPayments = New System.Windows.Forms.MenuItem
		Me.mnu_ln_LateFeeSettings = New System.Windows.Forms.MenuItem
		Me.mnuChangeBorrowers = New System.Windows.Forms.MenuItem
		Me.mnuLoanLender = New System.Windows.Forms.MenuItem
		Me.mnuChangeLender = New System.Windows.Forms.MenuItem
		Me.mnuMultipleLenders = New System.Windows.Forms.MenuItem
		Me.mnuExportLoans = New System.Windows.Forms.MenuItem
		Me.mnuSelectAllLoans = New System.Windows.Forms.MenuItem
		Me.mnuServicing = New System.Windows.Forms.MenuItem
		Me.mnuDocuments = New System.Windows.Forms.MenuItem
		Me.mnuScanCheck = New System.Windows.Forms.MenuItem
		Me.mnuScanDocument = New System.Windows.Forms.MenuItem
		Me.mnuManageDocuments = New System.Windows.Forms.MenuItem
		Me.mnuNotices = New System.Windows.Forms.MenuItem
		Me.mnuNewNotice = New System.Windows.Forms.MenuItem
		Me.mnuManageNotices = New System.Windows.Forms.MenuItem
		Me.mnuPrinting = New System.Windows.Forms.MenuItem
		Me.mnuChangeManyRates = New System.Windows.Forms.MenuItem
		Me.mnuARCurrentSelected = New System.Windows.Forms.MenuItem
		Me.mnuARLenderLoans = New System.Windows.Forms.MenuItem
		Me.mnuARAllLoans = New System.Windows.Forms.MenuItem
		Me.mnuHistoricalStatement = New System.Windows.Forms.MenuItem
		Me.mnuOtherRecords = New System.Windows.Forms.MenuItem
		Me.mnuNewBorrower = New System.Windows.Forms.MenuItem
		Me.mnuFindBorrower = New System.Windows.Forms.MenuItem
		Me.mnuNewLender = New System.Windows.Forms.MenuItem
		Me.mnuFindLender = New System.Windows.Forms.MenuItem
		Me.mnuThirdPartyNew = New System.Windows.Forms.MenuItem
		Me.mnuManageThirdParties = New System.Windows.Forms.MenuItem
		Me.mnuSeparatorOther1 = New System.Windows.Forms.MenuItem
		Me.mnuOther1099Misc = New System.Windows.Forms.MenuItem
		Me.mnuPrint1098Forms = New System.Windows.Forms.MenuItem
		Me.mnuTools = New System.Windows.Forms.MenuItem
		Me.mnuPaymentCalculator = New System.Windows.Forms.MenuItem
		Me.mnuInterestTool = New System.Windows.Forms.MenuItem
		Me.mnuLenderOverride = New System.Windows.Forms.MenuItem
		Me.mnuToolsAutoGenerate = New System.Windows.Forms.MenuItem
		Me.mnuRemovePayments = New System.Windows.Forms.MenuItem
		Me.mnuFixGracePeriod = New System.Windows.Forms.MenuItem
		Me.mnuCustomFieldAggregator = New System.Windows.Forms.MenuItem
		Me.mnuToolShowBrokenMultilender = New System.Windows.Forms.MenuItem
		Me.mnuToolsAdvancedOptions = New System.Windows.Forms.MenuItem
		Me.mnuReports = New System.Windows.Forms.MenuItem
		Me.mnuPaymentDetailReports = New System.Windows.Forms.MenuItem
		Me.mnuReportLoanDetail = New System.Windows.Forms.MenuItem
		Me.mnuPaymentDetailNotes = New System.Windows.Forms.MenuItem
		Me.mnuPaymentDetailNoRate = New System.Windows.Forms.MenuItem
		Me.mnuExtendedPaymentDetail = New System.Windows.Forms.MenuItem
		Me.mnuReportLoanStatus = New System.Windows.Forms.MenuItem
		Me.mnuAmortizationTables = New System.Windows.Forms.MenuItem
		Me.mnuAmortizationSchedule = New System.Windows.Forms.MenuItem
		Me.mnuAmortizationScheduleTotals = New System.Windows.Forms.MenuItem
		Me.mnuLoanTPFeeReport = New System.Windows.Forms.MenuItem
		Me.mnuCompleteAccountingReport = New System.Windows.Forms.MenuItem
		Me.mnuReportPrincipalBalanceLedger = New System.Windows.Forms.MenuItem
		Me.mnuSeparator1 = New System.Windows.Forms.MenuItem
		Me.mnuControlReport = New System.Windows.Forms.MenuItem
		Me.mnuIncomeAnalysis = New System.Windows.Forms.MenuItem
		Me.mnuCashFlow = New System.Windows.Forms.MenuItem
		Me.mnuStatistics = New System.Windows.Forms.MenuItem
		Me.MenuItem1 = New System.Windows.Forms.MenuItem
		Me.mnuSOL_Principal = New System.Windows.Forms.MenuItem
		Me.mnuSOL_Accumulated = New System.Windows.Forms.MenuItem
		Me.mnuReportLoanCreation = New System.Windows.Forms.MenuItem
		Me.mnuReportCreationDateCreated = New System.Windows.Forms.MenuItem
		Me.mnuReportLoanClosure = New System.Windows.Forms.MenuItem
		Me.mnuReceivablesReport = New System.Windows.Forms.MenuItem
		Me.mnuArrearsReport = New System.Windows.Forms.MenuItem
		Me.mnuInterestEarned = New System.Windows.Forms.MenuItem
		Me.mnuAgingReport = New System.Windows.Forms.MenuItem
		Me.mnuReceipts = New System.Windows.Forms.MenuItem
		Me.mnuPortfolioSnapshot = New System.Windows.Forms.MenuItem
		Me.mnuReportBorrowerList = New System.Windows.Forms.MenuItem
		Me.mnuLoanYields = New System.Windows.Forms.MenuItem
		Me.mnuReportLoanTotals = New System.Windows.Forms.MenuItem
		Me.mnuCollectionsReport = New System.Windows.Forms.MenuItem
		Me.mnuPaymentsDueReport = New System.Windows.Forms.MenuItem
		Me.mnuMultiLenderReports = New System.Windows.Forms.MenuItem
		Me.mnuComplexIncomeAnalysis = New System.Windows.Forms.MenuItem
		Me.mnuComplexCashFlow = New System.Windows.Forms.MenuItem
		Me.mnuComplexSOL = New System.Windows.Forms.MenuItem
		Me.mnuReportComplexLoanTotals = New System.Windows.Forms.MenuItem
		Me.mnuInvestmentAnalysis = New System.Windows.Forms.MenuItem
		Me.mnuDisbursalsAndAvailableCredit = New System.Windows.Forms.MenuItem
		Me.mnuDisbursalsAndPayments = New System.Windows.Forms.MenuItem
		Me.mnuHelp = New System.Windows.Forms.MenuItem
		Me.mnuUserGuide = New System.Windows.Forms.MenuItem
		Me.mnuQuickstart = New System.Windows.Forms.MenuItem
		Me.mnuHelpCheckForUpdates = New System.Windows.Forms.MenuItem
		Me.mnuAbout = New System.Windows.Forms.MenuItem
		Me.mnuTrailsWeb = New System.Windows.Forms.MenuItem
		Me.cmView = New System.Windows.Forms.ContextMenu
		Me.mnuC_NewPayment = New System.Windows.Forms.MenuItem
		Me.mnuC_ManagePayments = New System.Windows.Forms.MenuItem
		Me.mnuC_EditLoan = New System.Windows.Forms.MenuItem
		Me.mnuEditBorrower = New System.Windows.Forms.MenuItem
		Me.mnuEditLender = New System.Windows.Forms.MenuItem
		Me.mnuC_RecalculateLoan = New System.Windows.Forms.MenuItem
		Me.mnuC_ChangeBorrower = New System.Windows.Forms.MenuItem
		Me.mnuC_ChangeLender = New System.Windows.Forms.MenuItem
		Me.mnuC_ChangeRate = New System.Windows.Forms.MenuItem
		Me.mnuC_ChangePayment = New System.Windows.Forms.MenuItem
		Me.mnuC_PayoffQuote = New System.Windows.Forms.MenuItem
		Me.mnuEditCustom = New System.Windows.Forms.MenuItem
		Me.mnuSeparator5 = New System.Windows.Forms.MenuItem
		Me.mnuLoanSummary = New System.Windows.Forms.MenuItem
		Me.mnuBorrowerSummary = New System.Windows.Forms.MenuItem
		Me.mnuLenderSummary = New System.Windows.Forms.MenuItem
		Me.ilButtons = New System.Windows.Forms.ImageList(Me.components)
		Me.tipLoans = New System.Windows.Forms.ToolTip(Me.components)
		Me.sbMainWindow = New System.Windows.Forms.StatusBar
		Me.pnlMain = New System.Windows.Forms.StatusBarPanel
		Me.pnlBackup = New System.Windows.Forms.StatusBarPanel
		Me.niNetwork = New System.Windows.Forms.NotifyIcon(Me.components)
		Me.tbMain = New System.Windows.Forms.ToolBar
		Me.tbbSeparator3 = New System.Windows.Forms.ToolBarButton
		Me.tbbShowClosed = New System.Windows.Forms.ToolBarButton
		Me.tbbSeparator2 = New System.Windows.Forms.ToolBarButton
		Me.tbbLoanTemplates = New System.Windows.Forms.ToolBarButton
		Me.btnNewLoan = New System.Windows.Forms.ToolBarButton
		Me.tbbNewLender = New System.Windows.Forms.ToolBarButton
		Me.tbbNewBorrower = New System.Windows.Forms.ToolBarButton
		Me.tbbNewPayment = New System.Windows.Forms.ToolBarButton
		Me.tbbNewRate = New System.Windows.Forms.ToolBarButton
		Me.tbbIntCalc = New System.Windows.Forms.ToolBarButton
		Me.tbbSeparator1 = New System.Windows.Forms.ToolBarButton
		Me.tbbRecalcVisible = New System.Windows.Forms.ToolBarButton
		Me.tbbSeparator4 = New System.Windows.Forms.ToolBarButton
		Me.tbbSearchLoans = New System.Windows.Forms.ToolBarButton
		Me.tbbSearchBorrowers = New System.Windows.Forms.ToolBarButton
		Me.tbbSeparator5 = New System.Windows.Forms.ToolBarButton
		Me.tbbRefresh = New System.Windows.Forms.ToolBarButton
		Me.tbbHelp = New System.Windows.Forms.ToolBarButton
		Me.tbbVerifyRecords = New System.Windows.Forms.ToolBarButton
		Me.lvLoans = New System.Windows.Forms.ListView
		Me.colLoanID = New System.Windows.Forms.ColumnHeader
		Me.colLocked = New System.Windows.Forms.ColumnHeader
		Me.colPrimaryBorrower = New System.Windows.Forms.ColumnHeader
		Me.colBalance = New System.Windows.Forms.ColumnHeader
		Me.colRegularPayment = New System.Windows.Forms.ColumnHeader
		Me.colLoanStatus = New System.Windows.Forms.ColumnHeader
		Me.colLoanType = New System.Windows.Forms.ColumnHeader
		Me.colCurrentRate = New System.Windows.Forms.ColumnHeader
		Me.mnuSysTrayIcon = New System.Windows.Forms.ContextMenu
		Me.mnuOpenMPL = New System.Windows.Forms.MenuItem
		Me.mnuDisconnectPortfolio = New System.Windows.Forms.MenuItem
		Me.pbMainProgress = New System.Windows.Forms.ProgressBar
		Me.mlpHelp = New System.Windows.Forms.HelpProvider
		Me.tmrAutoBackup = New System.Windows.Forms.Timer(Me.components)
		Me.tmrSchedule = New System.Windows.Forms.Timer(Me.components)
		Me.lblNoPortfolio = New System.Windows.Forms.Label
		CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.pnlBackup, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'mmMLP
		'
		Me.mmMLP.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuPortfolio, Me.mnuLoans, Me.mnuServicing, Me.mnuOtherRecords, Me.mnuTools, Me.mnuReports, Me.mnuHelp})
		'
		'mnuFile
		'
		Me.mnuFile.Index = 0
		Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewPortfolio, Me.mnuOpenPortfolio, Me.mnuOpenUndelete, Me.mnuConnectNetwork, Me.mnuBackupPortfolio, Me.mnuAutoBackupPortfolio, Me.mnuClosePortfolio, Me.mnuSeparator2, Me.mnuChangePassword, Me.mnuSeparator3, Me.mnuImport, Me.mnuExportPayments, Me.mnuPreferences, Me.mnuActivate, Me.mnuSeparator4, Me.mnuExit})
		Me.mnuFile.Text = "&File"
		'
		'mnuNewPortfolio
		'
		Me.mnuNewPortfolio.Index = 0
		Me.mnuNewPortfolio.Text = "&New Portfolio..."
		'
		'mnuOpenPortfolio
		'
		Me.mnuOpenPortfolio.Index = 1
		Me.mnuOpenPortfolio.Text = "&Open Portfolio..."
		'
		'mnuOpenUndelete
		'
		Me.mnuOpenUndelete.Index = 2
		Me.mnuOpenUndelete.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftO
		Me.mnuOpenUndelete.Text = "Open and Undelete Payments..."
		Me.mnuOpenUndelete.Visible = False
		'
		'mnuConnectNetwork
		'
		Me.mnuConnectNetwork.Index = 3
		Me.mnuConnectNetwork.Text = "Connect to Net&work Portfolio..."
		'
		'mnuBackupPortfolio
		'
		Me.mnuBackupPortfolio.Enabled = False
		Me.mnuBackupPortfolio.Index = 4
		Me.mnuBackupPortfolio.Text = "&Backup Portfolio..."
		'
		'mnuAutoBackupPortfolio
		'
		Me.mnuAutoBackupPortfolio.Enabled = False
		Me.mnuAutoBackupPortfolio.Index = 5
		Me.mnuAutoBackupPortfolio.Text = "Auto-Backup Portfolio"
		Me.mnuAutoBackupPortfolio.Visible = False
		'
		'mnuClosePortfolio
		'
		Me.mnuClosePortfolio.Enabled = False
		Me.mnuClosePortfolio.Index = 6
		Me.mnuClosePortfolio.Text = "&Close Portfolio"
		'
		'mnuSeparator2
		'
		Me.mnuSeparator2.Index = 7
		Me.mnuSeparator2.Text = "-"
		'
		'mnuChangePassword
		'
		Me.mnuChangePassword.Enabled = False
		Me.mnuChangePassword.Index = 8
		Me.mnuChangePassword.Text = "Change &Password..."
		'
		'mnuSeparator3
		'
		Me.mnuSeparator3.Index = 9
		Me.mnuSeparator3.Text = "-"
		'
		'mnuImport
		'
		Me.mnuImport.Index = 10
		Me.mnuImport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuImportMLP1, Me.mnuImportPayments, Me.mnuImportBorrowersFromExcel})
		Me.mnuImport.Text = "&Import"
		'
		'mnuImportMLP1
		'
		Me.mnuImportMLP1.Index = 0
		Me.mnuImportMLP1.Text = "Import ML&P v1.0 Portfolio..."
		'
		'mnuImportPayments
		'
		Me.mnuImportPayments.Enabled = False
		Me.mnuImportPayments.Index = 1
		Me.mnuImportPayments.Text = "Payments From Excel..."
		'
		'mnuImportBorrowersFromExcel
		'
		Me.mnuImportBorrowersFromExcel.Enabled = False
		Me.mnuImportBorrowersFromExcel.Index = 2
		Me.mnuImportBorrowersFromExcel.Text = "Borrowers From Excel..."
		'
		'mnuExportPayments
		'
		Me.mnuExportPayments.Index = 11
		Me.mnuExportPayments.Text = "Export Payments..."
		'
		'mnuPreferences
		'
		Me.mnuPreferences.Index = 12
		Me.mnuPreferences.Shortcut = System.Windows.Forms.Shortcut.F2
		Me.mnuPreferences.Text = "&Moneylender Settings..."
		'
		'mnuActivate
		'
		Me.mnuActivate.Index = 13
		Me.mnuActivate.Text = "Activate..."
		Me.mnuActivate.Visible = False
		'
		'mnuSeparator4
		'
		Me.mnuSeparator4.Index = 14
		Me.mnuSeparator4.Text = "-"
		'
		'mnuExit
		'
		Me.mnuExit.Index = 15
		Me.mnuExit.Text = "E&xit"
		'
		'mnuPortfolio
		'
		Me.mnuPortfolio.Index = 1
		Me.mnuPortfolio.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNetworkPublish, Me.mnuManageUsers, Me.mnuPortfolioSettings, Me.mnuCreateMetro2, Me.mnuManageTemplates, Me.mnuNetUse, Me.mnuUnlockAll})
		Me.mnuPortfolio.Text = "&Portfolio"
		'
		'mnuNetworkPublish
		'
		Me.mnuNetworkPublish.Index = 0
		Me.mnuNetworkPublish.Text = "Make Available on &Network..."
		'
		'mnuManageUsers
		'
		Me.mnuManageUsers.Index = 1
		Me.mnuManageUsers.Text = "Configure Portfolio &Users..."
		'
		'mnuPortfolioSettings
		'
		Me.mnuPortfolioSettings.Index = 2
		Me.mnuPortfolioSettings.Text = "Portfolio &Settings..."
		'
		'mnuCreateMetro2
		'
		Me.mnuCreateMetro2.Index = 3
		Me.mnuCreateMetro2.Text = "Create Metro&2 Report..."
		'
		'mnuManageTemplates
		'
		Me.mnuManageTemplates.Index = 4
		Me.mnuManageTemplates.Text = "&Manage Templates..."
		'
		'mnuNetUse
		'
		Me.mnuNetUse.Index = 5
		Me.mnuNetUse.Text = "Network Usage..."
		'
		'mnuUnlockAll
		'
		Me.mnuUnlockAll.Index = 6
		Me.mnuUnlockAll.Text = "Unlock All Objects"
		'
		'mnuLoans
		'
		Me.mnuLoans.Index = 2
		Me.mnuLoans.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewLoan, Me.mnuLoanTemplate, Me.mnuPayoffCalculator, Me.mnuRecaclulateLoan, Me.mnuEditLoan, Me.mnuCloseLoan, Me.mnuDeleteLoan, Me.mnuPayments, Me.mnuRates, Me.mnuOtherCharges, Me.mnuRegularPayment, Me.mnu_ln_LateFeeSettings, Me.mnuChangeBorrowers, Me.mnuLoanLender, Me.mnuExportLoans, Me.mnuSelectAllLoans})
		Me.mnuLoans.Text = "&Loan"
		'
		'mnuNewLoan
		'
		Me.mnuNewLoan.Index = 0
		Me.mnuNewLoan.Shortcut = System.Windows.Forms.Shortcut.CtrlL
		Me.mnuNewLoan.Text = "&New Loan..."
		'
		'mnuLoanTemplate
		'
		Me.mnuLoanTemplate.Index = 1
		Me.mnuLoanTemplate.Text = "New &Loan from Template..."
		'
		'mnuPayoffCalculator
		'
		Me.mnuPayoffCalculator.Index = 2
		Me.mnuPayoffCalculator.Shortcut = System.Windows.Forms.Shortcut.CtrlY
		Me.mnuPayoffCalculator.Text = "Pa&yoff Calculator..."
		'
		'mnuRecaclulateLoan
		'
		Me.mnuRecaclulateLoan.Index = 3
		Me.mnuRecaclulateLoan.Text = "R&ecalculate Loan"
		'
		'mnuEditLoan
		'
		Me.mnuEditLoan.Index = 4
		Me.mnuEditLoan.Shortcut = System.Windows.Forms.Shortcut.CtrlE
		Me.mnuEditLoan.Text = "Edi&t Loan..."
		'
		'mnuCloseLoan
		'
		Me.mnuCloseLoan.Index = 5
		Me.mnuCloseLoan.Text = "&Close Loan..."
		'
		'mnuDeleteLoan
		'
		Me.mnuDeleteLoan.Index = 6
		Me.mnuDeleteLoan.Shortcut = System.Windows.Forms.Shortcut.Del
		Me.mnuDeleteLoan.Text = "&Delete Loan..."
		'
		'mnuPayments
		'
		Me.mnuPayments.Index = 7
		Me.mnuPayments.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewPayment, Me.mnuManagePayments})
		Me.mnuPayments.Text = "&Payments"
		'
		'mnuNewPayment
		'
		Me.mnuNewPayment.Index = 0
		Me.mnuNewPayment.Shortcut = System.Windows.Forms.Shortcut.CtrlP
		Me.mnuNewPayment.Text = "New &Payment..."
		'
		'mnuManagePayments
		'
		Me.mnuManagePayments.Index = 1
		Me.mnuManagePayments.Text = "&Manage Payments..."
		'
		'mnuRates
		'
		Me.mnuRates.Index = 8
		Me.mnuRates.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewRate, Me.mnuManageRates})
		Me.mnuRates.Text = "&Rates"
		'
		'mnuNewRate
		'
		Me.mnuNewRate.Index = 0
		Me.mnuNewRate.Shortcut = System.Windows.Forms.Shortcut.CtrlR
		Me.mnuNewRate.Text = "Change &Rate..."
		'
		'mnuManageRates
		'
		Me.mnuManageRates.Index = 1
		Me.mnuManageRates.Text = "&Manage Rates..."
		'
		'mnuOtherCharges
		'
		Me.mnuOtherCharges.Index = 9
		Me.mnuOtherCharges.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuThirdPartyFee, Me.mnuOneTimeFee, Me.mnuManageFees})
		Me.mnuOtherCharges.Text = "&Other Charges"
		'
		'mnuThirdPartyFee
		'
		Me.mnuThirdPartyFee.Index = 0
		Me.mnuThirdPartyFee.Shortcut = System.Windows.Forms.Shortcut.CtrlF
		Me.mnuThirdPartyFee.Text = "&Prorated Fee Wizard..."
		'
		'mnuOneTimeFee
		'
		Me.mnuOneTimeFee.Index = 1
		Me.mnuOneTimeFee.Shortcut = System.Windows.Forms.Shortcut.CtrlO
		Me.mnuOneTimeFee.Text = "New &One-Time Fee..."
		'
		'mnuManageFees
		'
		Me.mnuManageFees.Index = 2
		Me.mnuManageFees.Text = "&Manage Fees..."
		'
		'mnuRegularPayment
		'
		Me.mnuRegularPayment.Index = 10
		Me.mnuRegularPayment.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuChangeRegularPayment, Me.mnuManageRegularPayments})
		Me.mnuRegularPayment.Text = "Regular Payment"
		'
		'mnuChangeRegularPayment
		'
		Me.mnuChangeRegularPayment.Index = 0
		Me.mnuChangeRegularPayment.Shortcut = System.Windows.Forms.Shortcut.CtrlG
		Me.mnuChangeRegularPayment.Text = "Change Regular Payment..."
		'
		'mnuManageRegularPayments
		'
		Me.mnuManageRegularPayments.Index = 1
		Me.mnuManageRegularPayments.Text = "Manage Regular Payments..."
		'
		'mnu_ln_LateFeeSettings
		'
		Me.mnu_ln_LateFeeSettings.Index = 11
		Me.mnu_ln_LateFeeSettings.Text = "Late Fee Settings..."
		'
		'mnuChangeBorrowers
		'
		Me.mnuChangeBorrowers.Index = 12
		Me.mnuChangeBorrowers.Shortcut = System.Windows.Forms.Shortcut.CtrlB
		Me.mnuChangeBorrowers.Text = "Change Borrowers..."
		'
		'mnuLoanLender
		'
		Me.mnuLoanLender.Index = 13
		Me.mnuLoanLender.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuChangeLender, Me.mnuMultipleLenders})
		Me.mnuLoanLender.Text = "Lender"
		'
		'mnuChangeLender
		'
		Me.mnuChangeLender.Index = 0
		Me.mnuChangeLender.Shortcut = System.Windows.Forms.Shortcut.CtrlN
		Me.mnuChangeLender.Text = "Change Lender..."
		'
		'mnuMultipleLenders
		'
		Me.mnuMultipleLenders.Index = 1
		Me.mnuMultipleLenders.Shortcut = System.Windows.Forms.Shortcut.CtrlX
		Me.mnuMultipleLenders.Text = "Multiple Lenders..."
		'
		'mnuExportLoans
		'
		Me.mnuExportLoans.Index = 14
		Me.mnuExportLoans.Text = "Export Selected..."
		'
		'mnuSelectAllLoans
		'
		Me.mnuSelectAllLoans.Index = 15
		Me.mnuSelectAllLoans.Shortcut = System.Windows.Forms.Shortcut.CtrlA
		Me.mnuSelectAllLoans.Text = "Select All Displayed Loans"
		'
		'mnuServicing
		'
		Me.mnuServicing.Index = 3
		Me.mnuServicing.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDocuments, Me.mnuNotices, Me.mnuPrinting, Me.mnuChangeManyRates, Me.mnuHistoricalStatement})
		Me.mnuServicing.Text = "&Servicing"
		'
		'mnuDocuments
		'
		Me.mnuDocuments.Index = 0
		Me.mnuDocuments.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuScanCheck, Me.mnuScanDocument, Me.mnuManageDocuments})
		Me.mnuDocuments.Text = "Document Images"
		'
		'mnuScanCheck
		'
		Me.mnuScanCheck.Index = 0
		Me.mnuScanCheck.Text = "Scan Payment Check"
		'
		'mnuScanDocument
		'
		Me.mnuScanDocument.Index = 1
		Me.mnuScanDocument.Text = "Scan Other Document..."
		'
		'mnuManageDocuments
		'
		Me.mnuManageDocuments.Index = 2
		Me.mnuManageDocuments.Text = "View/Print Documents..."
		'
		'mnuNotices
		'
		Me.mnuNotices.Index = 1
		Me.mnuNotices.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewNotice, Me.mnuManageNotices})
		Me.mnuNotices.Text = "QuickNotes and Records"
		'
		'mnuNewNotice
		'
		Me.mnuNewNotice.Index = 0
		Me.mnuNewNotice.Shortcut = System.Windows.Forms.Shortcut.CtrlQ
		Me.mnuNewNotice.Text = "New QuickNote..."
		'
		'mnuManageNotices
		'
		Me.mnuManageNotices.Index = 1
		Me.mnuManageNotices.Shortcut = System.Windows.Forms.Shortcut.CtrlM
		Me.mnuManageNotices.Text = "Manage Records..."
		'
		'mnuPrinting
		'
		Me.mnuPrinting.Index = 2
		Me.mnuPrinting.Shortcut = System.Windows.Forms.Shortcut.CtrlS
		Me.mnuPrinting.Text = "Print &Statements..."
		'
		'mnuChangeManyRates
		'
		Me.mnuChangeManyRates.Enabled = False
		Me.mnuChangeManyRates.Index = 3
		Me.mnuChangeManyRates.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuARCurrentSelected, Me.mnuARLenderLoans, Me.mnuARAllLoans})
		Me.mnuChangeManyRates.Text = "Bulk Rate Changes"
		Me.mnuChangeManyRates.Visible = False
		'
		'mnuARCurrentSelected
		'
		Me.mnuARCurrentSelected.Index = 0
		Me.mnuARCurrentSelected.Text = "Adjust Rates for Currently Selected Loans..."
		'
		'mnuARLenderLoans
		'
		Me.mnuARLenderLoans.Index = 1
		Me.mnuARLenderLoans.Text = "Adjust Rates for Loans by Lender..."
		'
		'mnuARAllLoans
		'
		Me.mnuARAllLoans.Index = 2
		Me.mnuARAllLoans.Text = "Adjust Rates for All Loans in Portfolio..."
		'
		'mnuHistoricalStatement
		'
		Me.mnuHistoricalStatement.Enabled = False
		Me.mnuHistoricalStatement.Index = 4
		Me.mnuHistoricalStatement.Text = "Historical Statement..."
		Me.mnuHistoricalStatement.Visible = False
		'
		'mnuOtherRecords
		'
		Me.mnuOtherRecords.Index = 4
		Me.mnuOtherRecords.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewBorrower, Me.mnuFindBorrower, Me.mnuNewLender, Me.mnuFindLender, Me.mnuThirdPartyNew, Me.mnuManageThirdParties, Me.mnuSeparatorOther1, Me.mnuOther1099Misc, Me.mnuPrint1098Forms})
		Me.mnuOtherRecords.Text = "&Other Records"
		'
		'mnuNewBorrower
		'
		Me.mnuNewBorrower.Index = 0
		Me.mnuNewBorrower.Text = "New &Borrower..."
		'
		'mnuFindBorrower
		'
		Me.mnuFindBorrower.Index = 1
		Me.mnuFindBorrower.Text = "&Manage Borrowers..."
		'
		'mnuNewLender
		'
		Me.mnuNewLender.Index = 2
		Me.mnuNewLender.Text = "New &Lender..."
		'
		'mnuFindLender
		'
		Me.mnuFindLender.Index = 3
		Me.mnuFindLender.Text = "M&anage Lenders..."
		'
		'mnuThirdPartyNew
		'
		Me.mnuThirdPartyNew.Index = 4
		Me.mnuThirdPartyNew.Text = "New &Third Party..."
		'
		'mnuManageThirdParties
		'
		Me.mnuManageThirdParties.Index = 5
		Me.mnuManageThirdParties.Text = "Manage Third &Parties..."
		'
		'mnuSeparatorOther1
		'
		Me.mnuSeparatorOther1.Index = 6
		Me.mnuSeparatorOther1.Text = "-"
		'
		'mnuOther1099Misc
		'
		Me.mnuOther1099Misc.Index = 7
		Me.mnuOther1099Misc.Text = "Print 1099-MISC Forms..."
		'
		'mnuPrint1098Forms
		'
		Me.mnuPrint1098Forms.Index = 8
		Me.mnuPrint1098Forms.Text = "Print 1098 Forms..."
		'
		'mnuTools
		'
		Me.mnuTools.Index = 5
		Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPaymentCalculator, Me.mnuInterestTool, Me.mnuLenderOverride, Me.mnuToolsAutoGenerate, Me.mnuRemovePayments, Me.mnuFixGracePeriod, Me.mnuCustomFieldAggregator, Me.mnuToolShowBrokenMultilender, Me.mnuToolsAdvancedOptions})
		Me.mnuTools.Text = "&Tools"
		'
		'mnuPaymentCalculator
		'
		Me.mnuPaymentCalculator.Index = 0
		Me.mnuPaymentCalculator.Shortcut = System.Windows.Forms.Shortcut.CtrlC
		Me.mnuPaymentCalculator.Text = "&Payment Calculator..."
		'
		'mnuInterestTool
		'
		Me.mnuInterestTool.Index = 1
		Me.mnuInterestTool.Text = "&Interest Tool..."
		'
		'mnuLenderOverride
		'
		Me.mnuLenderOverride.Index = 2
		Me.mnuLenderOverride.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF10
		Me.mnuLenderOverride.Text = "&Lender Override..."
		'
		'mnuToolsAutoGenerate
		'
		Me.mnuToolsAutoGenerate.Index = 3
		Me.mnuToolsAutoGenerate.Text = "Auto-Generate Payment History..."
		'
		'mnuRemovePayments
		'
		Me.mnuRemovePayments.Index = 4
		Me.mnuRemovePayments.Text = "&Remove All Payment Records"
		'
		'mnuFixGracePeriod
		'
		Me.mnuFixGracePeriod.Index = 5
		Me.mnuFixGracePeriod.Shortcut = System.Windows.Forms.Shortcut.CtrlF5
		Me.mnuFixGracePeriod.Text = "Fix GracePeriod"
		'
		'mnuCustomFieldAggregator
		'
		Me.mnuCustomFieldAggregator.Index = 6
		Me.mnuCustomFieldAggregator.Text = "Custom Field Value Aggregator..."
		'
		'mnuToolShowBrokenMultilender
		'
		Me.mnuToolShowBrokenMultilender.Index = 7
		Me.mnuToolShowBrokenMultilender.Text = "Show Loans with Broken Multilender Records"
		'
		'mnuToolsAdvancedOptions
		'
		Me.mnuToolsAdvancedOptions.Index = 8
		Me.mnuToolsAdvancedOptions.Text = "Enable Advanced Options"
		'
		'mnuReports
		'
		Me.mnuReports.Index = 6
		Me.mnuReports.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPaymentDetailReports, Me.mnuReportLoanStatus, Me.mnuAmortizationTables, Me.mnuLoanTPFeeReport, Me.mnuCompleteAccountingReport, Me.mnuReportPrincipalBalanceLedger, Me.mnuSeparator1, Me.mnuControlReport, Me.mnuIncomeAnalysis, Me.mnuCashFlow, Me.mnuStatistics, Me.MenuItem1, Me.mnuReceivablesReport, Me.mnuArrearsReport, Me.mnuInterestEarned, Me.mnuAgingReport, Me.mnuReceipts, Me.mnuPortfolioSnapshot, Me.mnuReportBorrowerList, Me.mnuLoanYields, Me.mnuReportLoanTotals, Me.mnuCollectionsReport, Me.mnuPaymentsDueReport, Me.mnuMultiLenderReports, Me.mnuDisbursalsAndAvailableCredit, Me.mnuDisbursalsAndPayments})
		Me.mnuReports.Text = "&Reports"
		'
		'mnuPaymentDetailReports
		'
		Me.mnuPaymentDetailReports.Index = 0
		Me.mnuPaymentDetailReports.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuReportLoanDetail, Me.mnuPaymentDetailNotes, Me.mnuPaymentDetailNoRate, Me.mnuExtendedPaymentDetail})
		Me.mnuPaymentDetailReports.Text = "Payment Detail Reports"
		'
		'mnuReportLoanDetail
		'
		Me.mnuReportLoanDetail.Enabled = False
		Me.mnuReportLoanDetail.Index = 0
		Me.mnuReportLoanDetail.Shortcut = System.Windows.Forms.Shortcut.CtrlD
		Me.mnuReportLoanDetail.Text = "Loan Payment Detail..."
		'
		'mnuPaymentDetailNotes
		'
		Me.mnuPaymentDetailNotes.Enabled = False
		Me.mnuPaymentDetailNotes.Index = 1
		Me.mnuPaymentDetailNotes.Text = "Payment Detail with Notes..."
		'
		'mnuPaymentDetailNoRate
		'
		Me.mnuPaymentDetailNoRate.Enabled = False
		Me.mnuPaymentDetailNoRate.Index = 2
		Me.mnuPaymentDetailNoRate.Text = "Payment Detail w/o Rates..."
		'
		'mnuExtendedPaymentDetail
		'
		Me.mnuExtendedPaymentDetail.Enabled = False
		Me.mnuExtendedPaymentDetail.Index = 3
		Me.mnuExtendedPaymentDetail.Text = "Extended Payment Detail..."
		'
		'mnuReportLoanStatus
		'
		Me.mnuReportLoanStatus.Enabled = False
		Me.mnuReportLoanStatus.Index = 1
		Me.mnuReportLoanStatus.Text = "Loan Status Detail..."
		'
		'mnuAmortizationTables
		'
		Me.mnuAmortizationTables.Index = 2
		Me.mnuAmortizationTables.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAmortizationSchedule, Me.mnuAmortizationScheduleTotals})
		Me.mnuAmortizationTables.Text = "Amortization Tables"
		'
		'mnuAmortizationSchedule
		'
		Me.mnuAmortizationSchedule.Enabled = False
		Me.mnuAmortizationSchedule.Index = 0
		Me.mnuAmortizationSchedule.Text = "Amortization Schedule..."
		'
		'mnuAmortizationScheduleTotals
		'
		Me.mnuAmortizationScheduleTotals.Enabled = False
		Me.mnuAmortizationScheduleTotals.Index = 1
		Me.mnuAmortizationScheduleTotals.Shortcut = System.Windows.Forms.Shortcut.CtrlW
		Me.mnuAmortizationScheduleTotals.Text = "Amortization Schedule with Totals..."
		'
		'mnuLoanTPFeeReport
		'
		Me.mnuLoanTPFeeReport.Enabled = False
		Me.mnuLoanTPFeeReport.Index = 3
		Me.mnuLoanTPFeeReport.Text = "Third Party Fees..."
		'
		'mnuCompleteAccountingReport
		'
		Me.mnuCompleteAccountingReport.Enabled = False
		Me.mnuCompleteAccountingReport.Index = 4
		Me.mnuCompleteAccountingReport.Text = "Complete Accounting Report..."
		'
		'mnuReportPrincipalBalanceLedger
		'
		Me.mnuReportPrincipalBalanceLedger.Enabled = False
		Me.mnuReportPrincipalBalanceLedger.Index = 5
		Me.mnuReportPrincipalBalanceLedger.Text = "Principal Balance Ledger..."
		'
		'mnuSeparator1
		'
		Me.mnuSeparator1.Index = 6
		Me.mnuSeparator1.Text = "-"
		'
		'mnuControlReport
		'
		Me.mnuControlReport.Index = 7
		Me.mnuControlReport.Text = "Loan Control Report..."
		'
		'mnuIncomeAnalysis
		'
		Me.mnuIncomeAnalysis.Index = 8
		Me.mnuIncomeAnalysis.Shortcut = System.Windows.Forms.Shortcut.Ctrl1
		Me.mnuIncomeAnalysis.Text = "Income Analysis..."
		'
		'mnuCashFlow
		'
		Me.mnuCashFlow.Index = 9
		Me.mnuCashFlow.Shortcut = System.Windows.Forms.Shortcut.Ctrl2
		Me.mnuCashFlow.Text = "Cash Flow..."
		'
		'mnuStatistics
		'
		Me.mnuStatistics.Index = 10
		Me.mnuStatistics.Shortcut = System.Windows.Forms.Shortcut.Ctrl3
		Me.mnuStatistics.Text = "Portfolio Statistics..."
		'
		'MenuItem1
		'
		Me.MenuItem1.Index = 11
		Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSOL_Principal, Me.mnuSOL_Accumulated, Me.mnuReportLoanCreation, Me.mnuReportCreationDateCreated, Me.mnuReportLoanClosure})
		Me.MenuItem1.Text = "Summary of Loans"
		'
		'mnuSOL_Principal
		'
		Me.mnuSOL_Principal.Index = 0
		Me.mnuSOL_Principal.Text = "With Principal Balance..."
		'
		'mnuSOL_Accumulated
		'
		Me.mnuSOL_Accumulated.Index = 1
		Me.mnuSOL_Accumulated.Text = "With Accumulated Total..."
		'
		'mnuReportLoanCreation
		'
		Me.mnuReportLoanCreation.Index = 2
		Me.mnuReportLoanCreation.Text = "Loan Creation Report (using First Interest)..."
		'
		'mnuReportCreationDateCreated
		'
		Me.mnuReportCreationDateCreated.Index = 3
		Me.mnuReportCreationDateCreated.Text = "Loan Creation Report (using Date Created)..."
		'
		'mnuReportLoanClosure
		'
		Me.mnuReportLoanClosure.Index = 4
		Me.mnuReportLoanClosure.Text = "Loan Closure Report..."
		'
		'mnuReceivablesReport
		'
		Me.mnuReceivablesReport.Index = 12
		Me.mnuReceivablesReport.Text = "Receivables Report..."
		'
		'mnuArrearsReport
		'
		Me.mnuArrearsReport.Index = 13
		Me.mnuArrearsReport.Text = "Arrears Report..."
		'
		'mnuInterestEarned
		'
		Me.mnuInterestEarned.Index = 14
		Me.mnuInterestEarned.Text = "Interest Earned Report..."
		'
		'mnuAgingReport
		'
		Me.mnuAgingReport.Index = 15
		Me.mnuAgingReport.Shortcut = System.Windows.Forms.Shortcut.Ctrl5
		Me.mnuAgingReport.Text = "Aging Report..."
		'
		'mnuReceipts
		'
		Me.mnuReceipts.Index = 16
		Me.mnuReceipts.Shortcut = System.Windows.Forms.Shortcut.Ctrl6
		Me.mnuReceipts.Text = "Gross Receipts..."
		'
		'mnuPortfolioSnapshot
		'
		Me.mnuPortfolioSnapshot.Index = 17
		Me.mnuPortfolioSnapshot.Shortcut = System.Windows.Forms.Shortcut.Ctrl0
		Me.mnuPortfolioSnapshot.Text = "Portfolio Snapshot..."
		'
		'mnuReportBorrowerList
		'
		Me.mnuReportBorrowerList.Index = 18
		Me.mnuReportBorrowerList.Text = "Borrower List..."
		'
		'mnuLoanYields
		'
		Me.mnuLoanYields.Index = 19
		Me.mnuLoanYields.Text = "Loan Yields..."
		'
		'mnuReportLoanTotals
		'
		Me.mnuReportLoanTotals.Index = 20
		Me.mnuReportLoanTotals.Text = "Loan Totals..."
		'
		'mnuCollectionsReport
		'
		Me.mnuCollectionsReport.Index = 21
		Me.mnuCollectionsReport.Text = "Collections Report..."
		'
		'mnuPaymentsDueReport
		'
		Me.mnuPaymentsDueReport.Index = 22
		Me.mnuPaymentsDueReport.Text = "Payments Due Report..."
		'
		'mnuMultiLenderReports
		'
		Me.mnuMultiLenderReports.Index = 23
		Me.mnuMultiLenderReports.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuComplexIncomeAnalysis, Me.mnuComplexCashFlow, Me.mnuComplexSOL, Me.mnuReportComplexLoanTotals, Me.mnuInvestmentAnalysis})
		Me.mnuMultiLenderReports.Text = "Multiple Lenders"
		'
		'mnuComplexIncomeAnalysis
		'
		Me.mnuComplexIncomeAnalysis.Index = 0
		Me.mnuComplexIncomeAnalysis.Text = "Income Analysis..."
		'
		'mnuComplexCashFlow
		'
		Me.mnuComplexCashFlow.Index = 1
		Me.mnuComplexCashFlow.Text = "Cash Flow..."
		'
		'mnuComplexSOL
		'
		Me.mnuComplexSOL.Index = 2
		Me.mnuComplexSOL.Text = "Summary of Loans..."
		'
		'mnuReportComplexLoanTotals
		'
		Me.mnuReportComplexLoanTotals.Index = 3
		Me.mnuReportComplexLoanTotals.Text = "Loan Totals..."
		'
		'mnuInvestmentAnalysis
		'
		Me.mnuInvestmentAnalysis.Index = 4
		Me.mnuInvestmentAnalysis.Text = "Investment Analysis..."
		'
		'mnuDisbursalsAndAvailableCredit
		'
		Me.mnuDisbursalsAndAvailableCredit.Index = 24
		Me.mnuDisbursalsAndAvailableCredit.Text = "Disbursals and Available Credit..."
		'
		'mnuDisbursalsAndPayments
		'
		Me.mnuDisbursalsAndPayments.Index = 25
		Me.mnuDisbursalsAndPayments.Text = "Disbursal and Payment Summary..."
		'
		'mnuHelp
		'
		Me.mnuHelp.Index = 7
		Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuUserGuide, Me.mnuQuickstart, Me.mnuHelpCheckForUpdates, Me.mnuAbout, Me.mnuTrailsWeb})
		Me.mnuHelp.Text = "&Help"
		'
		'mnuUserGuide
		'
		Me.mnuUserGuide.Index = 0
		Me.mnuUserGuide.Shortcut = System.Windows.Forms.Shortcut.F1
		Me.mnuUserGuide.Text = "User's Guide..."
		'
		'mnuQuickstart
		'
		Me.mnuQuickstart.Index = 1
		Me.mnuQuickstart.Text = "Quickstart Tutorials..."
		'
		'mnuHelpCheckForUpdates
		'
		Me.mnuHelpCheckForUpdates.Enabled = False
		Me.mnuHelpCheckForUpdates.Index = 2
		Me.mnuHelpCheckForUpdates.Text = "Check for Updates..."
		Me.mnuHelpCheckForUpdates.Visible = False
		'
		'mnuAbout
		'
		Me.mnuAbout.Index = 3
		Me.mnuAbout.Text = "About Moneylender..."
		'
		'mnuTrailsWeb
		'
		Me.mnuTrailsWeb.Index = 4
		Me.mnuTrailsWeb.Text = "DranoVio.example"
		'
		'cmView
		'
		Me.cmView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuC_NewPayment, Me.mnuC_ManagePayments, Me.mnuC_EditLoan, Me.mnuEditBorrower, Me.mnuEditLender, Me.mnuC_RecalculateLoan, Me.mnuC_ChangeBorrower, Me.mnuC_ChangeLender, Me.mnuC_ChangeRate, Me.mnuC_ChangePayment, Me.mnuC_PayoffQuote, Me.mnuEditCustom, Me.mnuSeparator5, Me.mnuLoanSummary, Me.mnuBorrowerSummary, Me.mnuLenderSummary})
		'
		'mnuC_NewPayment
		'
		Me.mnuC_NewPayment.Index = 0
		Me.mnuC_NewPayment.Text = "New Payment..."
		'
		'mnuC_ManagePayments
		'
		Me.mnuC_ManagePayments.Index = 1
		Me.mnuC_ManagePayments.Text = "Manage Payments..."
		'
		'mnuC_EditLoan
		'
		Me.mnuC_EditLoan.Index = 2
		Me.mnuC_EditLoan.Text = "Edit Loan..."
		'
		'mnuEditBorrower
		'
		Me.mnuEditBorrower.Index = 3
		Me.mnuEditBorrower.Text = "Edit Borrower..."
		'
		'mnuEditLender
		'
		Me.mnuEditLender.Index = 4
		Me.mnuEditLender.Text = "Edit Lender..."
		'
		'mnuC_RecalculateLoan
		'
		Me.mnuC_RecalculateLoan.Index = 5
		Me.mnuC_RecalculateLoan.Text = "Recalculate Loan..."
		'
		'mnuC_ChangeBorrower
		'
		Me.mnuC_ChangeBorrower.Index = 6
		Me.mnuC_ChangeBorrower.Text = "Change Borrowers..."
		'
		'mnuC_ChangeLender
		'
		Me.mnuC_ChangeLender.Index = 7
		Me.mnuC_ChangeLender.Text = "Change Lender..."
		'
		'mnuC_ChangeRate
		'
		Me.mnuC_ChangeRate.Index = 8
		Me.mnuC_ChangeRate.Text = "Change Interest Rate..."
		'
		'mnuC_ChangePayment
		'
		Me.mnuC_ChangePayment.Index = 9
		Me.mnuC_ChangePayment.Text = "Change Regular Payment..."
		'
		'mnuC_PayoffQuote
		'
		Me.mnuC_PayoffQuote.Index = 10
		Me.mnuC_PayoffQuote.Text = "Payoff Quote..."
		'
		'mnuEditCustom
		'
		Me.mnuEditCustom.Index = 11
		Me.mnuEditCustom.Text = "Edit Custom Values..."
		'
		'mnuSeparator5
		'
		Me.mnuSeparator5.Index = 12
		Me.mnuSeparator5.Text = "-"
		'
		'mnuLoanSummary
		'
		Me.mnuLoanSummary.Index = 13
		Me.mnuLoanSummary.Text = "Loan Summary"
		'
		'mnuBorrowerSummary
		'
		Me.mnuBorrowerSummary.Index = 14
		Me.mnuBorrowerSummary.Text = "Borrower Summary"
		'
		'mnuLenderSummary
		'
		Me.mnuLenderSummary.Index = 15
		Me.mnuLenderSummary.Text = "Lender Summary"
		'
		'ilButtons
		'
		Me.ilButtons.ImageStream = CType(resources.GetObject("ilButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ilButtons.TransparentColor = System.Drawing.Color.Transparent
		Me.ilButtons.Images.SetKeyName(0, "")
		Me.ilButtons.Images.SetKeyName(1, "")
		Me.ilButtons.Images.SetKeyName(2, "")
		Me.ilButtons.Images.SetKeyName(3, "")
		Me.ilButtons.Images.SetKeyName(4, "")
		Me.ilButtons.Images.SetKeyName(5, "")
		Me.ilButtons.Images.SetKeyName(6, "")
		Me.ilButtons.Images.SetKeyName(7, "")
		Me.ilButtons.Images.SetKeyName(8, "")
		Me.ilButtons.Images.SetKeyName(9, "")
		Me.ilButtons.Images.SetKeyName(10, "")
		Me.ilButtons.Images.SetKeyName(11, "")
		Me.ilButtons.Images.SetKeyName(12, "")
		Me.ilButtons.Images.SetKeyName(13, "")
		Me.ilButtons.Images.SetKeyName(14, "")
		Me.ilButtons.Images.SetKeyName(15, "")
		Me.ilButtons.Images.SetKeyName(16, "")
		Me.ilButtons.Images.SetKeyName(17, "")
		Me.ilButtons.Images.SetKeyName(18, "")
		Me.ilButtons.Images.SetKeyName(19, "")
		Me.ilButtons.Images.SetKeyName(20, "")
		Me.ilButtons.Images.SetKeyName(21, "")
		Me.ilButtons.Images.SetKeyName(22, "")
		Me.ilButtons.Images.SetKeyName(23, "")
		Me.ilButtons.Images.SetKeyName(24, "")
		Me.ilButtons.Images.SetKeyName(25, "")
		Me.ilButtons.Images.SetKeyName(26, "")
		Me.ilButtons.Images.SetKeyName(27, "")
		'
		'tipLoans
		'
		Me.tipLoans.ShowAlways = True
		'
		'sbMainWindow
		'
		Me.sbMainWindow.Font = New System.Drawing.Font("Verdana", 7.0!)
		Me.sbMainWindow.Location = New System.Drawing.Point(0, 745)
		Me.sbMainWindow.Name = "sbMainWindow"
		Me.sbMainWindow.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.pnlMain, Me.pnlBackup})
		Me.sbMainWindow.ShowPanels = True
		Me.sbMainWindow.Size = New System.Drawing.Size(1098, 16)
		Me.sbMainWindow.TabIndex = 0
		Me.tipLoans.SetToolTip(Me.sbMainWindow, "Shows processes and progress")
		'
		'pnlMain
		'
		Me.pnlMain.Name = "pnlMain"
		Me.pnlMain.Text = "Moneylender Professional"
		Me.pnlMain.ToolTipText = "Progress and task information when program is working"
		Me.pnlMain.Width = 370
		'
		'pnlBackup
		'
		Me.pnlBackup.Name = "pnlBackup"
		Me.pnlBackup.Text = "Auto-Backup"
		Me.pnlBackup.ToolTipText = "Auto-Backup Status"
		'
		'niNetwork
		'
		Me.niNetwork.Icon = CType(resources.GetObject("niNetwork.Icon"), System.Drawing.Icon)
		Me.niNetwork.Text = "MLP Network Portfolio"
		'
		'tbMain
		'
		Me.tbMain.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbSeparator3, Me.tbbShowClosed, Me.tbbSeparator2, Me.tbbLoanTemplates, Me.btnNewLoan, Me.tbbNewLender, Me.tbbNewBorrower, Me.tbbNewPayment, Me.tbbNewRate, Me.tbbIntCalc, Me.tbbSeparator1, Me.tbbRecalcVisible, Me.tbbSeparator4, Me.tbbSearchLoans, Me.tbbSearchBorrowers, Me.tbbSeparator5, Me.tbbRefresh, Me.tbbHelp, Me.tbbVerifyRecords})
		Me.tbMain.ButtonSize = New System.Drawing.Size(16, 16)
		Me.tbMain.Divider = False
		Me.tbMain.DropDownArrows = True
		Me.tbMain.ImageList = Me.ilButtons
		Me.tbMain.Location = New System.Drawing.Point(0, 0)
		Me.tbMain.Name = "tbMain"
		Me.tbMain.ShowToolTips = True
		Me.tbMain.Size = New System.Drawing.Size(1098, 226)
		Me.tbMain.TabIndex = 2
		'
		'tbbSeparator3
		'
		Me.tbbSeparator3.Name = "tbbSeparator3"
		Me.tbbSeparator3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
		'
		'tbbShowClosed
		'
		Me.tbbShowClosed.ImageIndex = 8
		Me.tbbShowClosed.Name = "tbbShowClosed"
		Me.tbbShowClosed.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
		Me.tbbShowClosed.Tag = "ListAll"
		Me.tbbShowClosed.ToolTipText = "Show Closed Loans"
		'
		'tbbSeparator2
		'
		Me.tbbSeparator2.Name = "tbbSeparator2"
		Me.tbbSeparator2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
		'
		'tbbLoanTemplates
		'
		Me.tbbLoanTemplates.ImageIndex = 27
		Me.tbbLoanTemplates.Name = "tbbLoanTemplates"
		Me.tbbLoanTemplates.Tag = "Loan from Template"
		Me.tbbLoanTemplates.ToolTipText = "Loan from Template"
		'
		'btnNewLoan
		'
		Me.btnNewLoan.ImageIndex = 13
		Me.btnNewLoan.Name = "btnNewLoan"
		Me.btnNewLoan.Tag = "NewLoan"
		Me.btnNewLoan.ToolTipText = "New Loan"
		'
		'tbbNewLender
		'
		Me.tbbNewLender.ImageIndex = 12
		Me.tbbNewLender.Name = "tbbNewLender"
		Me.tbbNewLender.Tag = "NewLender"
		Me.tbbNewLender.ToolTipText = "New Lender"
		'
		'tbbNewBorrower
		'
		Me.tbbNewBorrower.ImageIndex = 11
		Me.tbbNewBorrower.Name = "tbbNewBorrower"
		Me.tbbNewBorrower.Tag = "NewBorrower"
		Me.tbbNewBorrower.ToolTipText = "New Borrower"
		'
		'tbbNewPayment
		'
		Me.tbbNewPayment.Enabled = False
		Me.tbbNewPayment.ImageIndex = 14
		Me.tbbNewPayment.Name = "tbbNewPayment"
		Me.tbbNewPayment.Tag = "NewPayment"
		Me.tbbNewPayment.ToolTipText = "New Payment"
		'
		'tbbNewRate
		'
		Me.tbbNewRate.Enabled = False
		Me.tbbNewRate.ImageIndex = 15
		Me.tbbNewRate.Name = "tbbNewRate"
		Me.tbbNewRate.Tag = "NewRate"
		Me.tbbNewRate.ToolTipText = "New Interest Rate"
		'
		'tbbIntCalc
		'
		Me.tbbIntCalc.Enabled = False
		Me.tbbIntCalc.ImageIndex = 25
		Me.tbbIntCalc.Name = "tbbIntCalc"
		Me.tbbIntCalc.Tag = "IntTool"
		Me.tbbIntCalc.ToolTipText = "Interest Tool"
		'
		'tbbSeparator1
		'
		Me.tbbSeparator1.Name = "tbbSeparator1"
		Me.tbbSeparator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
		'
		'tbbRecalcVisible
		'
		Me.tbbRecalcVisible.Enabled = False
		Me.tbbRecalcVisible.ImageIndex = 9
		Me.tbbRecalcVisible.Name = "tbbRecalcVisible"
		Me.tbbRecalcVisible.Tag = "Recalc"
		Me.tbbRecalcVisible.ToolTipText = "Recalculate Selected Loans"
		'
		'tbbSeparator4
		'
		Me.tbbSeparator4.Name = "tbbSeparator4"
		Me.tbbSeparator4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
		'
		'tbbSearchLoans
		'
		Me.tbbSearchLoans.ImageIndex = 22
		Me.tbbSearchLoans.Name = "tbbSearchLoans"
		Me.tbbSearchLoans.Tag = "SearchLoans"
		Me.tbbSearchLoans.ToolTipText = "Search for a Loan"
		Me.tbbSearchLoans.Visible = False
		'
		'tbbSearchBorrowers
		'
		Me.tbbSearchBorrowers.ImageIndex = 23
		Me.tbbSearchBorrowers.Name = "tbbSearchBorrowers"
		Me.tbbSearchBorrowers.Tag = "SearchBorrowers"
		Me.tbbSearchBorrowers.ToolTipText = "Search for a Borrower"
		'
		'tbbSeparator5
		'
		Me.tbbSeparator5.Name = "tbbSeparator5"
		Me.tbbSeparator5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
		'
		'tbbRefresh
		'
		Me.tbbRefresh.ImageIndex = 24
		Me.tbbRefresh.Name = "tbbRefresh"
		Me.tbbRefresh.Tag = "Refresh"
		Me.tbbRefresh.ToolTipText = "Refresh"
		'
		'tbbHelp
		'
		Me.tbbHelp.ImageIndex = 26
		Me.tbbHelp.Name = "tbbHelp"
		Me.tbbHelp.Tag = "help"
		'
		'tbbVerifyRecords
		'
		Me.tbbVerifyRecords.ImageIndex = 6
		Me.tbbVerifyRecords.Name = "tbbVerifyRecords"
		Me.tbbVerifyRecords.Tag = "Verify"
		Me.tbbVerifyRecords.Text = "Fix missing lender records..."
		Me.tbbVerifyRecords.ToolTipText = "Fix missing lender records"
		'
		'lvLoans
		'
		Me.lvLoans.BackColor = System.Drawing.Color.LightSteelBlue
		Me.lvLoans.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colLoanID, Me.colLocked, Me.colPrimaryBorrower, Me.colBalance, Me.colRegularPayment, Me.colLoanStatus, Me.colLoanType, Me.colCurrentRate})
		Me.lvLoans.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lvLoans.Enabled = False
		Me.lvLoans.Font = New System.Drawing.Font("Verdana", 8.0!)
		Me.lvLoans.ForeColor = System.Drawing.Color.Black
		Me.lvLoans.FullRowSelect = True
		Me.lvLoans.GridLines = True
		Me.lvLoans.HideSelection = False
		Me.lvLoans.Location = New System.Drawing.Point(0, 226)
		Me.lvLoans.Name = "lvLoans"
		Me.lvLoans.Size = New System.Drawing.Size(1098, 519)
		Me.lvLoans.Sorting = System.Windows.Forms.SortOrder.Ascending
		Me.lvLoans.TabIndex = 3
		Me.lvLoans.UseCompatibleStateImageBehavior = False
		Me.lvLoans.View = System.Windows.Forms.View.Details
		'
		'colLoanID
		'
		Me.colLoanID.Text = "Account Number"
		Me.colLoanID.Width = 120
		'
		'colLocked
		'
		Me.colLocked.Text = "L"
		Me.colLocked.Width = 20
		'
		'colPrimaryBorrower
		'
		Me.colPrimaryBorrower.Text = "Primary Borrower"
		Me.colPrimaryBorrower.Width = 136
		'
		'colBalance
		'
		Me.colBalance.Text = "Balance"
		Me.colBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.colBalance.Width = 83
		'
		'colRegularPayment
		'
		Me.colRegularPayment.Text = "Reg Pmt"
		Me.colRegularPayment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.colRegularPayment.Width = 77
		'
		'colLoanStatus
		'
		Me.colLoanStatus.Text = "Status"
		Me.colLoanStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.colLoanStatus.Width = 48
		'
		'colLoanType
		'
		Me.colLoanType.Text = "Type"
		Me.colLoanType.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.colLoanType.Width = 42
		'
		'colCurrentRate
		'
		Me.colCurrentRate.Text = "Rate"
		Me.colCurrentRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.colCurrentRate.Width = 62
		'
		'mnuSysTrayIcon
		'
		Me.mnuSysTrayIcon.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOpenMPL, Me.mnuDisconnectPortfolio})
		'
		'mnuOpenMPL
		'
		Me.mnuOpenMPL.Index = 0
		Me.mnuOpenMPL.Text = "Open Moneylender Pro"
		'
		'mnuDisconnectPortfolio
		'
		Me.mnuDisconnectPortfolio.Index = 1
		Me.mnuDisconnectPortfolio.Text = "Disconnect Portfolio"
		'
		'pbMainProgress
		'
		Me.pbMainProgress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.pbMainProgress.Location = New System.Drawing.Point(472, 127)
		Me.pbMainProgress.Name = "pbMainProgress"
		Me.pbMainProgress.Size = New System.Drawing.Size(108, 24)
		Me.pbMainProgress.Step = 100
		Me.pbMainProgress.TabIndex = 4
		Me.pbMainProgress.Value = 100
		'
		'mlpHelp
		'
		Me.mlpHelp.HelpNamespace = "C:\Documents and Settings\Sample User\My Documents\Visual Studio Projects\MLP 2." & _
			"0000\help\mlp2.chm"
		'
		'tmrSchedule
		'
		Me.tmrSchedule.Enabled = True
		Me.tmrSchedule.Interval = 60000
		'
		'lblNoPortfolio
		'
		Me.lblNoPortfolio.BackColor = System.Drawing.SystemColors.Control
		Me.lblNoPortfolio.Font = New System.Drawing.Font("Verdana", 13.875!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblNoPortfolio.ForeColor = System.Drawing.Color.DarkRed
		Me.lblNoPortfolio.Location = New System.Drawing.Point(81, 75)
		Me.lblNoPortfolio.Name = "lblNoPortfolio"
		Me.lblNoPortfolio.Size = New System.Drawing.Size(324, 65)
		Me.lblNoPortfolio.TabIndex = 5
		Me.lblNoPortfolio.Text = "To get started, create or open a portfolio from the File menu."
		'
		'frmMain
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
		Me.BackColor = System.Drawing.Color.LightSteelBlue
		Me.ClientSize = New System.Drawing.Size(1098, 761)
		Me.ContextMenu = Me.cmView
		Me.Controls.Add(Me.lblNoPortfolio)
		Me.Controls.Add(Me.pbMainProgress)
		Me.Controls.Add(Me.lvLoans)
		Me.Controls.Add(Me.sbMainWindow)
		Me.Controls.Add(Me.tbMain)
		Me.Font = New System.Drawing.Font("Verdana", 9.0!)
		Me.ForeColor = System.Drawing.Color.Black
		Me.HelpButton = True
		Me.mlpHelp.SetHelpKeyword(Me, "")
		Me.mlpHelp.SetHelpString(Me, "")
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Menu = Me.mmMLP
		Me.MinimumSize = New System.Drawing.Size(600, 400)
		Me.Name = "frmMain"
		Me.mlpHelp.SetShowHelp(Me, True)
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Moneylender Professional"
		CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.pnlBackup, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region

End Class
