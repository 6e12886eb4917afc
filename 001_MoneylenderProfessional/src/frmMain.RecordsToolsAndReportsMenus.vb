' Main window handlers for the record, tool, report and help menus, plus the loan list and the
' toolbar. Most handlers build a dialog, give it the open portfolio pfl and often the selected
' CurrentLoan, show it modally, and then update the loan list with RefreshView or
' RedrawSelectedLoan depending on how the dialog closed. The borrower and lender menus first check
' that a portfolio is open. Report menus all configure a frmReport through its ReportType,
' Portfolio, optional ReportObject and window title. Two tools make bulk passes over every loan or
' payment, showing progress in the status panel and progress bar. The toolbar sends each button
' Tag to the same menu handlers, so a button and its menu item share one code path.
Imports Moneylender_Professional.MLP2
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the print template settings and carries the last chosen recipient and template between
    ''' openings through PrintTempSettings, where slot 0 holds the recipient index and slot 1 holds
    ''' the template index.
    ''' </summary>
    Private Sub mnuPrinting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrinting.Click
        Dim ConfigForm As New frmPrintTemplate
        ConfigForm.MainWindow = Me
        If ConfigForm.DialogResult = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            ' The saved template index is restored only when it falls inside the list. With 3
            ' templates, a saved index of 2 passes because 3 > 2, while a saved index of 3 is
            ' skipped and the combo keeps its default selection.
            If ConfigForm.cmbTemplates.Items.Count > PrintTempSettings(1) Then ConfigForm.cmbTemplates.SelectedIndex = PrintTempSettings(1)
            ' The recipient index is restored without a range check, so slot 0 must hold a
            ' position that exists in cmbRecipients.
            ConfigForm.cmbRecipients.SelectedIndex = PrintTempSettings(0)
            ConfigForm.ShowDialog()
            ' The selections are read back after the modal dialog closes, whatever button closed
            ' it, so the next opening starts from the user's latest choices.
            PrintTempSettings(0) = ConfigForm.cmbRecipients.SelectedIndex
            PrintTempSettings(1) = ConfigForm.cmbTemplates.SelectedIndex
        End If
    End Sub

    Private Sub mnuNewBorrower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewBorrower.Click
        If IsNothing(pfl) Then
            MsgBox("To create a new borrower you must first open, connect to, or create a portfolio.", MsgBoxStyle.Exclamation, "No Portfolio")
        Else
            ' The wizard receives a new blank Borrower together with the portfolio, and the list
            ' is refreshed afterwards whether or not a borrower was saved.
            Wizards.BorrowerWizard(New Borrower(0, 0), pfl)
            Me.RefreshView(False)
        End If
    End Sub

    Private Sub mnuFindBorrower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFindBorrower.Click
        If IsNothing(pfl) Then
            MsgBox("To browse/manage borrowers you must first open, connect to, or create a portfolio.", MsgBoxStyle.Exclamation, "No Portfolio")
        Else
            Dim ManageScreen As New frmManageBorowers
            ManageScreen.FormMode = FormModes.ViewOnly
            ManageScreen.Permission = pfl.Permission
            ManageScreen.Portfolio = pfl
            ManageScreen.Owner = Me
            ' The list is refreshed for any result except Ignore, so the manage screen can return
            ' Ignore to skip the reload when nothing changed.
            If ManageScreen.ShowDialog() <> Windows.Forms.DialogResult.Ignore Then Me.RefreshView(False)
        End If
    End Sub

    Private Sub mnuNewLender_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewLender.Click
        If IsNothing(pfl) Then
            MsgBox("To create a new lender you must first open, connect to, or create a portfolio.", MsgBoxStyle.Exclamation, "No Portfolio")
        Else
            ' Works like the borrower wizard: a new blank Lender goes in, and the view reloads
            ' afterwards in every case.
            Wizards.LenderWizard(New Lender(0, 0), pfl)
            Me.RefreshView(False)
        End If
    End Sub

    Private Sub mnuFindLender_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFindLender.Click
        If IsNothing(pfl) Then
            MsgBox("To browse/manage lenders you must first open, connect to, or create a portfolio.", MsgBoxStyle.Exclamation, "No Portfolio")
        Else
            Dim ManageScreen As New frmManageLenders
            ManageScreen.FormMode = FormModes.ViewOnly
            ManageScreen.Permission = pfl.Permission
            ManageScreen.Portfolio = pfl
            ' Unlike the borrower screen, the dialog result is ignored here and the list is always
            ' refreshed.
            ManageScreen.ShowDialog()
            Me.RefreshView(False)
        End If
    End Sub

    Private Sub mnuThirdPartyNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuThirdPartyNew.Click
        ' No portfolio check is made before the wizard gets pfl. Nothing is refreshed afterwards,
        ' because third parties do not appear in the loan list.
        Wizards.ThirdPartyWizard(New ThirdParty(0, 0), pfl)
    End Sub

    Private Sub mnuManageThirdParties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuManageThirdParties.Click
        Dim NewForm As New frmManageThirdParties
        NewForm.Portfolio = pfl
        NewForm.FormMode = FormModes.ViewOnly
        ' Reads pfl.Permission, so this menu expects a portfolio to be open.
        NewForm.Permission = pfl.Permission
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuOther1099Misc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOther1099Misc.Click
        ' Both tax-form screens receive the portfolio through their constructors rather than
        ' through properties.
        Dim New1099 As New frmReport1099Misc(pfl)
        New1099.ShowDialog()
    End Sub

    Private Sub mnuPrint1098Forms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint1098Forms.Click
        Dim New1098 As New frmReport1098(pfl)
        New1098.ShowDialog()
    End Sub

    Private Sub mnuPaymentCalculator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaymentCalculator.Click
        Dim ConfigForm As New frmCalculator()
        ' Any result other than OK, such as Cancel or closing the window, leaves before a loan is
        ' built.
        If ConfigForm.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' Builds an unsaved loan in memory whose fields are set by name, so the calculator's
        ' figures can seed the loan wizard.
        Dim tmpLoan As New Loan(0)
        tmpLoan("Principal") = ConfigForm.nmPrincipal.Value
        tmpLoan("InitialRate") = ConfigForm.nmRate.Value
        tmpLoan("PaymentCount") = ConfigForm.nmPayments.Value
        ' NameToEnum turns the text shown in each combo into the matching enum value. The combo
        ' items must therefore spell the enum member names exactly.
        tmpLoan("PaymentFrequency") = Config.NameToEnum(ConfigForm.cmbPmtFreq.SelectedItem, GetType(PaymentSchedules))
        tmpLoan("InterestType") = Config.NameToEnum(ConfigForm.cmbIntType.SelectedItem, GetType(InterestTypes))
        tmpLoan("CompoundFrequency") = Config.NameToEnum(ConfigForm.cmbIntFreq.SelectedItem, GetType(PaymentSchedules))
        ' Compounding is tied to payments only when both frequencies match. Monthly payments with
        ' monthly compounding give True, while monthly payments with daily compounding give False.
        tmpLoan("CompoundWithPayment") = (tmpLoan("PaymentFrequency") = tmpLoan("CompoundFrequency"))
        ' With the count and frequency preset, the term page works the maturity out from the first
        ' payment only when the maturity is on or before it, so it starts at the earliest date.
        tmpLoan("MaturationDate") = DateTimePicker.MinimumDateTime
        ' The view reloads only when the wizard returns 0. Any other return value leaves the list
        ' untouched.
        If Wizards.LoanWizard(tmpLoan, pfl, 0) = 0 Then Me.RefreshView(False)
    End Sub

    Private Sub mnuInterestTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInterestTool.Click
        Dim tmpForm As New frmInterest
        tmpForm.Loan = Me.CurrentLoan
        tmpForm.pfl = pfl
        ' Only a Yes result redraws the selected loan, so closing the interest tool any other way
        ' leaves the row as it was.
        If tmpForm.ShowDialog() = DialogResult.Yes Then RedrawSelectedLoan()
    End Sub

    Private Sub mnuLenderOverride_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLenderOverride.Click
        Dim CurForm As New frmManageLenders
        CurForm.Portfolio = pfl
        ' ReturnValue mode makes the lender screen act as a picker, with the choice read back
        ' through SelectedLender after OK.
        CurForm.FormMode = FormModes.ReturnValue
        CurForm.Text = "Set all loans to which lender?"
        If CurForm.ShowDialog = DialogResult.OK Then
            ' Every loan in the portfolio is reassigned, not just the selected one.
            Dim tmpLoans As LoanObject() = pfl.SortRecords(MLP2ObjectTypes.Loan)
            Dim NewLender As Lender = CurForm.SelectedLender
            For i As Integer = 0 To tmpLoans.Length - 1
                ' Each loan is linked to the chosen lender by storing that lender's ObjectID in
                ' its LenderID field.
                tmpLoans(i)("LenderID") = NewLender.ObjectID
                ' The edited record is stored by assigning it back through pfl.LoanObject under
                ' its own ObjectID. Changing the array element alone would not write it back.
                pfl.LoanObject(tmpLoans(i).ObjectID, MLP2ObjectTypes.Loan, True) = tmpLoans(i)
            Next
            MessageBox.Show("Copy of all loans to new lender is complete!")
            Me.RefreshView(False)
        End If
    End Sub

    Private Sub mnuRemovePayments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemovePayments.Click
        ' Only a Yes answer goes ahead. The deletion covers the whole portfolio and no undo is
        ' offered here.
        If MessageBox.Show("CAUTION: This will delete every payment record in the entire portfolio.  It is strongly recommended you back up your portfolio prior to performing this operation. Are you sure you want to remove all the payment records?", "Confirm Deletion", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            ' The payment list is fetched once before any deletion, so the loop works from a fixed
            ' snapshot while the records are removed.
            Dim tmpPayments As LoanObject() = pfl.SortRecords(MLP2ObjectTypes.Payment)
            pnlMain.Text = "Removing Payment Records..."
            ' The progress bar maximum equals the record count, and the value is set to i + 1.
            ' With 250 payments the bar steps through 1 to 250 and ends full.
            pbMainProgress.Maximum = tmpPayments.Length
            ' DoEvents lets the status text and progress bar repaint during this long synchronous
            ' loop on the UI thread.
            Application.DoEvents()
            ' With an empty array, UBound is -1, so the loop body never runs.
            For i As Integer = 0 To UBound(tmpPayments)
                pfl.DeleteObject(tmpPayments(i).ObjectID, MLP2ObjectTypes.Payment)
                pbMainProgress.Value = i + 1
                Application.DoEvents()
            Next
            'Recalculate every loan
            Dim tmpLoans As LoanObject() = pfl.SortRecords(MLP2ObjectTypes.Loan)
            pnlMain.Text = "Recalculating Loans..."
            pbMainProgress.Maximum = tmpLoans.Length
            Application.DoEvents()
            For i As Integer = 0 To UBound(tmpLoans)
                pfl.CalculateLoan(tmpLoans(i).ObjectID)
                pbMainProgress.Value = i + 1
                Application.DoEvents()
            Next
            ' The bar is reset to empty, and the status text stays as the completion message.
            pbMainProgress.Value = 0
            pnlMain.Text = "Payment Removal Complete"
            Me.RefreshView(False)
        End If
    End Sub

    Private Sub mnuCustomFieldAggregator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCustomFieldAggregator.Click
        Dim cForm As New frmCustomAggregator
        cForm.Portfolio = pfl
        cForm.ShowDialog()
    End Sub

    Private Sub mnuToolsAutoGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsAutoGenerate.Click
        ' The tool receives the selected loan and the portfolio, so a loan must be selected before
        ' this menu is used.
        Dim CurForm As New frmToolCreatePaymentHistory(CurrentLoan, pfl)
        If CurForm.ShowDialog = DialogResult.OK Then
            ' After generated payments are accepted, the loan is recalculated before it is drawn,
            ' so the row shows the new balances.
            pfl.CalculateLoan(CurrentLoan.ObjectID)
            ' The first selected row in lvLoans is redrawn in place from CurrentLoan before the
            ' full view refresh.
            DrawItem(lvLoans.SelectedIndices(0), CurrentLoan)
            RefreshView(False)
        End If
    End Sub

    Private Sub mnuReportLoanDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportLoanDetail.Click
        ' Each per-loan report below follows the same pattern: a report type, the selected loan as
        ' ReportObject, and the portfolio, with the account number in the title.
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.LoanDetail
        NewForm.ReportObject = CurrentLoan
        NewForm.Portfolio = pfl
        ' The title is read back through NewForm.ReportObject, so ReportObject must be assigned
        ' before this line. Moving it later would leave the title without a loan.
        NewForm.Text = "Loan Detail: " & NewForm.ReportObject("AccountNumber")
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuPaymentDetailNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaymentDetailNotes.Click
        Dim NewForm As New frmReport
        ' Same layout as the loan detail report, with a different ReportType selecting the variant
        ' that includes payment notes.
        NewForm.ReportType = ReportTypes.PaymentDetailWithNotes
        NewForm.ReportObject = CurrentLoan
        NewForm.Portfolio = pfl
        NewForm.Text = "Loan Detail: " & NewForm.ReportObject("AccountNumber")
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuPaymentDetailNoRate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaymentDetailNoRate.Click
        Dim NewForm As New frmReport
        ' The no-rates variant shares the "Loan Detail:" title prefix with the two handlers above,
        ' so the window title alone does not tell them apart.
        NewForm.ReportType = ReportTypes.PaymentDetailNoRates
        NewForm.ReportObject = CurrentLoan
        NewForm.Portfolio = pfl
        NewForm.Text = "Loan Detail: " & NewForm.ReportObject("AccountNumber")
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuExtendedPaymentDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExtendedPaymentDetail.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.ExtendedPaymentDetail
        NewForm.ReportObject = CurrentLoan
        NewForm.Portfolio = pfl
        ' The title prefix here differs from the loan detail reports, even though the setup is
        ' otherwise the same.
        NewForm.Text = "Extended Payment Detail: " & NewForm.ReportObject("AccountNumber")
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuReportLoanStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportLoanStatus.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.LoanStatusHistory
        NewForm.ReportObject = CurrentLoan
        NewForm.Portfolio = pfl
        NewForm.Text = "Loan Status: " & NewForm.ReportObject("AccountNumber")
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuAmortizationSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAmortizationSchedule.Click
        Dim NewForm As New frmReport
        NewForm.Portfolio = pfl
        NewForm.ReportType = ReportTypes.AmortizationSchedule
        NewForm.ReportObject = CurrentLoan
        ' The title is read from CurrentLoan directly, so the order of these assignments does not
        ' matter here.
        NewForm.Text = "Amortization Schedule: " & CurrentLoan("AccountNumber")
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuAmortizationScheduleTotals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAmortizationScheduleTotals.Click
        Dim NewForm As New frmReport
        NewForm.Portfolio = pfl
        ' Shares its title prefix with the plain amortization schedule, and only ReportType
        ' selects the totals version.
        NewForm.ReportType = ReportTypes.AmortizationScheduleTotals
        NewForm.ReportObject = CurrentLoan
        NewForm.Text = "Amortization Schedule: " & CurrentLoan("AccountNumber")
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuReportPrincipalBalanceLedger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportPrincipalBalanceLedger.Click
        Dim NewForm As New frmReport
        NewForm.Portfolio = pfl
        NewForm.ReportType = ReportTypes.PrincipalLedger
        NewForm.ReportObject = CurrentLoan
        NewForm.Text = "Principal Balance Ledger: " & CurrentLoan("AccountNumber")
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuLoanTPFeeReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoanTPFeeReport.Click
        Dim NewForm As New frmReport
        ' Same per-loan setup, with ReportType picking the third-party fee breakdown for the
        ' selected loan.
        NewForm.ReportType = ReportTypes.LoanThirdPartyDetail
        NewForm.ReportObject = CurrentLoan
        NewForm.Portfolio = pfl
        NewForm.Text = "Third Party Fees: " & NewForm.ReportObject("AccountNumber")
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuCompleteAccountingReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCompleteAccountingReport.Click
        Dim NewForm As New frmReport
        ' The title says Transaction Detail while ReportType selects the total accounting report
        ' for the selected loan.
        NewForm.ReportType = ReportTypes.LoanTotalAccounting
        NewForm.ReportObject = CurrentLoan
        NewForm.Portfolio = pfl
        NewForm.Text = "Transaction Detail: " & NewForm.ReportObject("AccountNumber")
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuIncomeAnalysis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIncomeAnalysis.Click
        ' Portfolio-wide reports set no ReportObject, so they work across the whole portfolio
        ' rather than the selected loan.
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.IncomeAnalysis
        NewForm.Portfolio = pfl
        NewForm.Text = "Income Analysis"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuCashFlow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCashFlow.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.CashFlow
        NewForm.Portfolio = pfl
        NewForm.Text = "Cash Flow"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuStatistics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStatistics.Click
    End Sub

    Private Sub mnuSOL_Principal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSOL_Principal.Click
        Dim NewForm As New frmReport
        ' The summary-of-loans variants below differ only in ReportType and window title.
        NewForm.ReportType = ReportTypes.SummaryOfLoans
        NewForm.Portfolio = pfl
        NewForm.Text = "Summary of Loans"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuSOL_Accumulated_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSOL_Accumulated.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.SummaryOfLoansAccumulated
        NewForm.Portfolio = pfl
        NewForm.Text = "Summary of Loans - Accumulated Totals"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuReportLoanCreation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportLoanCreation.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.LoanCreation
        NewForm.Portfolio = pfl
        NewForm.Text = "Newly Created Loans"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuReportCreationDateCreated_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportCreationDateCreated.Click
        Dim NewForm As New frmReport
        ' Uses the same "Newly Created Loans" title as the handler above, so only ReportType
        ' distinguishes the two reports.
        NewForm.ReportType = ReportTypes.LoanCreationCreated
        NewForm.Portfolio = pfl
        NewForm.Text = "Newly Created Loans"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuReportLoanClosure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportLoanClosure.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.LoanClosure
        NewForm.Portfolio = pfl
        NewForm.Text = "Loan Closures"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuReceivablesReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReceivablesReport.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.ReceivablesReport
        NewForm.Portfolio = pfl
        NewForm.Text = "Receivables Report"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuAgingReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAgingReport.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.Aging
        NewForm.Portfolio = pfl
        NewForm.Text = "Aging Report"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuArrearsReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArrearsReport.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.Arrears
        NewForm.Portfolio = pfl
        NewForm.Text = "Arrears Report"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuReceipts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReceipts.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.Receipts
        NewForm.Portfolio = pfl
        NewForm.Text = "Gross Receipts"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuPortfolioSnapshot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPortfolioSnapshot.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.PortfolioSnapshot
        NewForm.Portfolio = pfl
        NewForm.Text = "Portfolio Snapshot"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuLoanYields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoanYields.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.LoanYields
        NewForm.Portfolio = pfl
        NewForm.Text = "Loan Yield Report"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuReportLoanTotals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportLoanTotals.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.LoanTotals
        NewForm.Portfolio = pfl
        NewForm.Text = "Loan Totals"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuCollectionsReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCollectionsReport.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.CollectionsReport
        NewForm.Portfolio = pfl
        NewForm.Text = "Collections Report"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuComplexIncomeAnalysis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComplexIncomeAnalysis.Click
        Dim NewForm As New frmReport
        ' The Complex report types are the ones titled MultiLender in their windows.
        NewForm.ReportType = ReportTypes.ComplexIncomeAnalysis
        NewForm.Portfolio = pfl
        NewForm.Text = "MultiLender Income Analysis"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuComplexCashFlow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComplexCashFlow.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.ComplexCashFlow
        NewForm.Portfolio = pfl
        NewForm.Text = "MultiLender Cash Flow"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuComplexSOL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComplexSOL.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.ComplexSummaryOfLoans
        NewForm.Portfolio = pfl
        NewForm.Text = "MultiLender Summary of Loans"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuReportComplexLoanTotals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportComplexLoanTotals.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.ComplexLoanTotals
        NewForm.Portfolio = pfl
        NewForm.Text = "Multi-Lender Loan Totals"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuInvestmentAnalysis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInvestmentAnalysis.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.InvestmentAnalysis
        NewForm.Portfolio = pfl
        NewForm.Text = "Investment Analysis"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuInterestEarned_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInterestEarned.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.InterestEarned
        NewForm.Portfolio = pfl
        NewForm.Text = "Interest Earned Report"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuPaymentsDueReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaymentsDueReport.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.PaymentDue
        NewForm.Portfolio = pfl
        NewForm.Text = "Payments Due Report"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuControlReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuControlReport.Click
        Dim NewForm As New frmReport
        NewForm.Portfolio = pfl
        ' Portfolio is set before ReportType here, and none of these handlers relies on the order
        ' of those two assignments.
        NewForm.ReportType = ReportTypes.LoanControlReport
        NewForm.Text = "Loan Control Report"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuReportBorrowerList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportBorrowerList.Click
        Dim NewForm As New frmReport
        NewForm.ReportType = ReportTypes.BorrowerDetails
        NewForm.Portfolio = pfl
        NewForm.Text = "Borrower List"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuDisbursalsAndAvailableCredit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisbursalsAndAvailableCredit.Click
        Dim NewForm As New frmReport
        ' Selects the available-credit variant of the summary of loans, titled by disbursals and
        ' available credit.
        NewForm.ReportType = ReportTypes.SummaryOfLoansAvailableCredit
        NewForm.Portfolio = pfl
        NewForm.Text = "Disbursals and Available Credit"
        NewForm.ShowDialog()

    End Sub

    Private Sub mnuDisbursalsAndPayments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisbursalsAndPayments.Click
        Dim NewForm As New frmReport
        ' The ReportType member name is used as it stands, and this variant reports disbursals
        ' alongside payments.
        NewForm.ReportType = ReportTypes.SummaryOfLoansDusbursalSOL
        NewForm.Portfolio = pfl
        NewForm.Text = "Disbursal and Payment summary"
        NewForm.ShowDialog()
    End Sub

    Private Sub mnuUserGuide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUserGuide.Click
        ' Opens the compiled help file stored next to the executable, going to the keyword index
        ' entry given as the last argument.
        System.Windows.Forms.Help.ShowHelp(Me, Application.StartupPath & "\mlp2.chm", HelpNavigator.KeywordIndex, "Welcome")
    End Sub

    Private Sub mnuQuickstart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQuickstart.Click
        ' Same help file, opened at the quickstart keyword instead of the welcome entry.
        System.Windows.Forms.Help.ShowHelp(Me, Application.StartupPath & "\mlp2.chm", HelpNavigator.KeywordIndex, "Quickstart Tutorials")
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim aboutform As New frmAbout
        aboutform.ShowDialog()
    End Sub

    Private Sub mnuTrailsWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTrailsWeb.Click
        ' Process.Start with a web address hands it to the system's default browser.
        Process.Start("http://www.softwarevendor.example")
    End Sub

    Private Sub mnuHelpCheckForUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpCheckForUpdates.Click
        'Connect to the internet and check for updated versions, in the background if possible.
        Me.UpdateStatusUpdates("Checking for Updates...")
        ' CheckAndDownload runs on a new thread, so the menu click returns at once and the window
        ' stays responsive. The status text is set first, on the UI thread. A thread created this
        ' way is a foreground thread, so it keeps the process running until it finishes.
        Dim strThread As Thread = New Thread(AddressOf CheckAndDownload)
        strThread.Start()
    End Sub

    ''' <summary>
    ''' Handles two menu items. Its only effect is to bring the window back from minimized to the
    ''' window state saved in Config.LastWindowState.
    ''' </summary>
    Private Sub mnuDisconnectPortfolio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisconnectPortfolio.Click, mnuOpenMPL.Click
        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = Config.LastWindowState
    End Sub

    Private Sub lvLoans_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvLoans.DoubleClick
        'Primary function of double clicking on a Loan should be to enter a new payment into the loan
        If Not IsNothing(CurrentLoan) Then
            ' Users with the ReadOnlyNormal permission get no payment entry from a double click.
            If pfl.Permission = UserAuthorityTypes.ReadOnlyNormal Then Exit Sub
            mnuNewPayment_Click(sender, e)
        End If
    End Sub

    Private Sub lvLoans_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvLoans.SelectedIndexChanged
        ' The close and re-open caption changes only when exactly one loan is selected. With zero
        ' or several selected, the caption keeps its last text.
        If lvLoans.SelectedItems.Count = 1 Then
            ' The Closed field of the selected loan chooses between Re-open Loan and Close Loan,
            ' with the ampersand marking the menu access key.
            If CurrentLoan("Closed") Then
                mnuCloseLoan.Text = "Re-open &Loan..."
            Else
                mnuCloseLoan.Text = "&Close Loan..."
            End If
        End If
        ' Menu enabling is recalculated for every selection change, including when the selection
        ' becomes empty.
        ToggleEnabledItems()
    End Sub

    Private Sub lvLoans_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvLoans.ColumnClick
        Cursor = Cursors.WaitCursor
        '*** the sorting method 
        On Error Resume Next
        ProgressUpdate("Sorting Records...", 0)
        ' BeginUpdate and EndUpdate stop the list from repainting during the sort, and the list is
        ' drawn once at the end.
        lvLoans.BeginUpdate()
        ' A new comparer is made for the clicked column on each click, with the form passed in as
        ' well.
        lvLoans.ListViewItemSorter = New ListViewItemComparer(e.Column, Me)
        ' The order is always ascending, so clicking the same column again sorts the same way
        ' rather than reversing it.
        lvLoans.Sorting = Windows.Forms.SortOrder.Ascending
        lvLoans.Sort()
        lvLoans.EndUpdate()
        ProgressUpdate("Sorting Complete", 100)
        Cursor = Cursors.Default
    End Sub

    Private Sub tbMain_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbMain.ButtonClick
        ' The button Tag string picks the action. A Tag that matches no case does nothing.
        Select Case e.Button.Tag
            Case "ShowAll", "Refresh", "ListAll"
                ' All three refresh tags drop the portfolio's cache before reloading the view, so
                ' the reload reads fresh records rather than cached ones.
                pfl.ClearCache()
                RefreshView(False)
            Case "Recalc"
                ' Toolbar buttons reuse the menu handlers and forward their own sender and event
                ' arguments.
                mnuRecalculateLoan_Click(sender, e)
            Case "SearchBorrowers"
                mnuFindBorrower_Click(sender, e)
            Case "Loan from Template"
                mnuLoanTemplate_Click(sender, e)
            Case "NewLoan"
                mnuNewLoan_Click(sender, e)
            Case "NewBorrower"
                mnuNewBorrower_Click(sender, e)
            Case "NewLender"
                mnuNewLender_Click(sender, e)
            Case "NewPayment"
                mnuNewPayment_Click(sender, e)
            Case "NewRate"
                mnuNewRate_Click(sender, e)
            Case "IntTool"
                mnuInterestTool_Click(sender, e)
            Case "Verify"
                ' Verify runs VerifyRecords directly, with no menu handler in between.
                VerifyRecords()
            Case "help"
                If IsNothing(pfl) Then
                    'gives the impression the help is loan specific, but it is also important to give the impression that the button is not meant for this particlular function.
                    System.Windows.Forms.Help.ShowHelp(Me, Application.StartupPath & "\mlp2.chm", HelpNavigator.KeywordIndex, "Welcome - No Portfolio")
                ElseIf lvLoans.Items.Count < 1 Then
                    ' A portfolio is open but the loan list is empty, so the no-loan welcome page
                    ' is shown.
                    System.Windows.Forms.Help.ShowHelp(Me, Application.StartupPath & "\mlp2.chm", HelpNavigator.KeywordIndex, "Welcome - No Loan")
                Else 'Show the top of the handbook
                    System.Windows.Forms.Help.ShowHelp(Me, Application.StartupPath & "\mlp2.chm", HelpNavigator.KeywordIndex, "Welcome")
                End If
        End Select
    End Sub
End Class
