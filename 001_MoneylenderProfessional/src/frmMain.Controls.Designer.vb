Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuARCurrentSelected As System.Windows.Forms.MenuItem
    Friend WithEvents mnuARLenderLoans As System.Windows.Forms.MenuItem
    Friend WithEvents mnuARAllLoans As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHistoricalStatement As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCollectionsReport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReceivablesReport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFixGracePeriod As System.Windows.Forms.MenuItem
    Friend WithEvents tbbLoanTemplates As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuLoanTemplate As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReportLoanTotals As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReportComplexLoanTotals As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditCustom As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditBorrower As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditLender As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSeparatorOther1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOther1099Misc As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrint1098Forms As System.Windows.Forms.MenuItem
    Friend WithEvents mnuC_ManagePayments As System.Windows.Forms.MenuItem
    Friend WithEvents tbbVerifyRecords As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuLenderOverride As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInvestmentAnalysis As System.Windows.Forms.MenuItem
    Friend WithEvents mnuImportPayments As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRemovePayments As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpenUndelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInterestEarned As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPaymentsDueReport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCustomFieldAggregator As System.Windows.Forms.MenuItem
    Friend WithEvents mnuControlReport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExportPayments As System.Windows.Forms.MenuItem
    Friend WithEvents mnuArrearsReport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsAdvancedOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_ln_LateFeeSettings As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSOL_Principal As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSOL_Accumulated As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReportPrincipalBalanceLedger As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSelectAllLoans As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReportBorrowerList As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolShowBrokenMultilender As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsAutoGenerate As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpCheckForUpdates As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReportLoanCreation As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReportLoanClosure As System.Windows.Forms.MenuItem
    Friend WithEvents mnuImportBorrowersFromExcel As System.Windows.Forms.MenuItem
End Class
