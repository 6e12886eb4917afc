' Holds the main window's form-level fields: every menu item, toolbar button, list column, status
' and tray control, plus the open portfolio and the update-check objects. Each control is declared
' Friend WithEvents, so handler methods in other parts of this partial class can bind with Handles
' clauses, and other code in the same assembly can reach the control. The Imports line lets
' Portfolio be written without its MLP2 qualifier. Nothing here runs on its own; these fields are
' the state that the form's other code reads and assigns.
Imports Moneylender_Professional.MLP2

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Image source for toolbar buttons. A button's ImageIndex only resolves once the toolbar's
    ''' ImageList points here, so reordering its images shifts every button's icon.
    ''' </summary>
    Friend WithEvents ilButtons As System.Windows.Forms.ImageList
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUserGuide As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTrailsWeb As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSeparator2 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A ContextMenu shows nothing until it is assigned to a control's ContextMenu property or
    ''' shown explicitly.
    ''' </summary>
    Friend WithEvents cmView As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuNewPortfolio As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpenPortfolio As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBackupPortfolio As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Legacy MainMenu rather than MenuStrip, so every menu entry here is a MenuItem and raises
    ''' Click, not ToolStripItem events.
    ''' </summary>
    Friend WithEvents mmMLP As System.Windows.Forms.MainMenu
    Friend WithEvents mnuChangePassword As System.Windows.Forms.MenuItem
    Friend WithEvents mnuActivate As System.Windows.Forms.MenuItem
    Friend WithEvents tipLoans As System.Windows.Forms.ToolTip
    Friend WithEvents btnNewLoan As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' A StatusBarPanel only displays if the StatusBar has ShowPanels set and the panel is in its
    ''' Panels collection.
    ''' </summary>
    Friend WithEvents pnlMain As System.Windows.Forms.StatusBarPanel
    Friend WithEvents tbbRecalcVisible As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbNewLender As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbNewPayment As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbNewRate As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbNewBorrower As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Separator buttons are ToolBarButtons too, so they count in the toolbar's Buttons collection
    ''' and in any index-based lookup of the clicked button.
    ''' </summary>
    Friend WithEvents tbbSeparator1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuPreferences As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Column headers set the order of a ListView's SubItems: code that fills or reads a row must
    ''' follow the column order, or values land under the wrong header.
    ''' </summary>
    Friend WithEvents colLoanID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPrimaryBorrower As System.Windows.Forms.ColumnHeader
    Friend WithEvents colBalance As System.Windows.Forms.ColumnHeader
    Friend WithEvents colRegularPayment As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLoanStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLoanType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCurrentRate As System.Windows.Forms.ColumnHeader
    Friend WithEvents tbbSeparator2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSeparator3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSeparator4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSearchLoans As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSearchBorrowers As System.Windows.Forms.ToolBarButton
    Friend WithEvents colLocked As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' A second ContextMenu, kept separate from cmView so each menu can be attached to a different
    ''' owner.
    ''' </summary>
    Friend WithEvents mnuSysTrayIcon As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuClosePortfolio As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' In Details view, each ListViewItem's Text fills the first column and its SubItems fill the
    ''' rest, in the order of the ColumnHeader fields above.
    ''' </summary>
    Friend WithEvents lvLoans As System.Windows.Forms.ListView
    Friend WithEvents sbMainWindow As System.Windows.Forms.StatusBar
    Friend WithEvents pbMainProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents mnuConnectNetwork As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNetworkPublish As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A NotifyIcon stays in the system tray until hidden or disposed, so it must be cleaned up
    ''' when the form closes or the icon lingers.
    ''' </summary>
    Friend WithEvents niNetwork As System.Windows.Forms.NotifyIcon
    Friend WithEvents mnuNewLoan As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' HelpProvider attaches help text or topics per control; nothing shows until values are set
    ''' for a given control.
    ''' </summary>
    Friend WithEvents mlpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents mnuPortfolioSettings As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewBorrower As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewLender As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFindBorrower As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFindLender As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The legacy ToolBar raises one ButtonClick event for all buttons, so a handler must tell them
    ''' apart through the event's Button argument.
    ''' </summary>
    Friend WithEvents tbMain As System.Windows.Forms.ToolBar
    Friend WithEvents tbbRefresh As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' The mnuC_ items are MenuItem objects distinct from similarly named entries such as
    ''' mnuChangeLender, so each needs its own Click handler or a shared Handles list.
    ''' </summary>
    Friend WithEvents mnuC_RecalculateLoan As System.Windows.Forms.MenuItem
    Friend WithEvents mnuC_ChangeBorrower As System.Windows.Forms.MenuItem
    Friend WithEvents mnuC_ChangeLender As System.Windows.Forms.MenuItem
    Friend WithEvents mnuC_ChangePayment As System.Windows.Forms.MenuItem
    Friend WithEvents mnuC_PayoffQuote As System.Windows.Forms.MenuItem
    Friend WithEvents mnuC_ChangeRate As System.Windows.Forms.MenuItem
    Friend WithEvents mnuC_NewPayment As System.Windows.Forms.MenuItem
    Friend WithEvents mnuC_EditLoan As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChangeBorrowers As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChangeLender As System.Windows.Forms.MenuItem
    Friend WithEvents mnuQuickstart As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUnlockAll As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAgingReport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReceipts As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPaymentDetailReports As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPaymentDetailNoRate As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLoanTPFeeReport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCompleteAccountingReport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPortfolioSnapshot As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAmortizationTables As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAmortizationScheduleTotals As System.Windows.Forms.MenuItem
    Friend WithEvents mnuServicing As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDocuments As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNotices As System.Windows.Forms.MenuItem
    Friend WithEvents mnuScanDocument As System.Windows.Forms.MenuItem
    Friend WithEvents mnuManageDocuments As System.Windows.Forms.MenuItem
    Friend WithEvents mnuScanCheck As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewNotice As System.Windows.Forms.MenuItem
    Friend WithEvents mnuManageNotices As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLoanLender As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMultipleLenders As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExtendedPaymentDetail As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMultiLenderReports As System.Windows.Forms.MenuItem
    Friend WithEvents mnuComplexIncomeAnalysis As System.Windows.Forms.MenuItem
    Friend WithEvents mnuComplexCashFlow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuComplexSOL As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLoanYields As System.Windows.Forms.MenuItem
    Friend WithEvents tbbIntCalc As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuInterestTool As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSeparator5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLoanSummary As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBorrowerSummary As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLenderSummary As System.Windows.Forms.MenuItem
    Friend WithEvents tbbHelp As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuExportLoans As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread and only while Enabled, so its handler
    ''' may touch controls directly.
    ''' </summary>
    Friend WithEvents tmrSchedule As System.Windows.Forms.Timer
    Friend WithEvents mnuChangeManyRates As System.Windows.Forms.MenuItem

#Region "Local Variables"
    ''' <summary>
    ''' A public field with no property wrapper: any code can replace it, and it holds Nothing until
    ''' something assigns a portfolio.
    ''' </summary>
    Public pfl As Portfolio
    ''' <summary>
    ''' Controls on this form belong to the UI thread, so work on this thread must marshal any
    ''' control updates through Invoke or BeginInvoke.
    ''' </summary>
    Private thdUpdate As Threading.Thread 'Thread used for checking for program updates
    Private act As BelreRo.ApplicationUpdate 'Used for checking for software updates

#End Region
End Class
