' Shows a print preview of one report, chosen by ReportType, and can also send it to a printer or
' write it to a CSV file. The caller sets ReportType, Portfolio and, for per-loan reports,
' ReportObject before the form loads. The Load handler then enables, disables or relabels the
' date-range radio buttons, options and export button to suit that report kind. SetupForm gathers
' per-report data into fields, and pdReport_PrintPage passes that data with the chosen dates to
' the matching Reporting draw routine, one page per call. Export calls the same routines with no
' Graphics and a StreamWriter, and Print All repeats the print path once for each open loan.
Imports Moneylender_Professional.MLP2

Public Class frmReport

    Friend Sub New()
        InitializeComponent()
    End Sub

#Region " Properties "
    ''' <summary>
    ''' The chosen report kind. Every Select Case in the form branches on it, and Load reads it, so
    ''' it is set before the form is shown.
    ''' </summary>
    Private rType As ReportTypes
    ''' <summary>
    ''' rObj is the object the report is about, read as a Loan by the per-loan reports. rObj2
    ''' receives the Borrower that SetupForm looks up from rObj's Borrower1 field.
    ''' </summary>
    Private rObj, rObj2 As LoanObject
    ''' <summary>
    ''' rObj's payments, sorted by a date field in SetupForm. The detail, notes and status reports
    ''' use them.
    ''' </summary>
    Private rArr As LoanObject()
    Private rArrVals(,) As Double
    Private pfl As Portfolio
    ''' <summary>
    ''' Accounting reports returned by LoanCalculator.ComputeBalance, reduced by
    ''' TrimAccountingReports to the chosen date range.
    ''' </summary>
    Private rps() As AccountingReport
    ''' <summary>
    ''' A record set populated from rObj and the portfolio, used only by the extended payment detail
    ''' report for printing and export.
    ''' </summary>
    Private cs As ComprehensiveRecordSet

    Public Property ReportType() As ReportTypes
        Get
            Return rType
        End Get
        Set(ByVal value As ReportTypes)
            rType = value
        End Set
    End Property
    Public Property ReportObject() As LoanObject
        Get
            Return rObj
        End Get
        Set(ByVal value As LoanObject)
            rObj = value
            ' Forces the preview to call PrintPage again for the new object. Print All relies on
            ' this setter when it switches from loan to loan.
            ppvReport.InvalidatePreview()
        End Set
    End Property
    Public Property Portfolio() As Portfolio
        Get
            Return pfl
        End Get
        Set(ByVal value As Portfolio)
            pfl = value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes the same picker as StartDate, but setting it does not redraw the preview.
    ''' </summary>
    Public Property FirstDate() As Date
        Get
            Return dtFirst.Value
        End Get
        Set(ByVal value As Date)
            dtFirst.Value = value
        End Set
    End Property
    Public Property LastDate() As Date
        Get
            Return dtLast.Value
        End Get
        Set(ByVal value As Date)
            dtLast.Value = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike FirstDate, this setter invalidates the preview, so setting it from code redraws the
    ''' report with the new date.
    ''' </summary>
    Friend Property StartDate() As Date
        Get
            Return dtFirst.Value
        End Get
        Set(ByVal value As Date)
            dtFirst.Value = value
            ppvReport.InvalidatePreview()
        End Set
    End Property
    Friend Property EndDate() As Date
        Get
            Return dtLast.Value
        End Get
        Set(ByVal value As Date)
            dtLast.Value = value
            ppvReport.InvalidatePreview()
        End Set
    End Property

#End Region


    Private Sub frmReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Print All starts disabled. Only the two per-loan branches below turn it back on.
        btnPrintAll.Enabled = False
        ' Per-loan reports keep every range preset and add Open to Maturity, which takes its dates
        ' from the loan itself.
        If rType = ReportTypes.LoanDetail Or rType = ReportTypes.LoanStatusHistory _
         Or rType = ReportTypes.PaymentDetailWithNotes Or rType = ReportTypes.LoanThirdPartyDetail _
         Or rType = ReportTypes.LoanTotalAccounting Or rType = ReportTypes.ExtendedPaymentDetail Then
            rbOpenMaturity.Enabled = True
            rbOpenMaturity.Text = "Open to Maturity"
            btnPrintAll.Enabled = True
        ElseIf rType = ReportTypes.AmortizationSchedule _
         Or rType = ReportTypes.AmortizationScheduleTotals _
         Or rType = ReportTypes.PrincipalLedger Then
            ' These reports run over the whole loan, so Open to Maturity is the only preset left
            ' and it is checked. The handler call at the end of Load then fills both dates from
            ' the loan.
            rbOpenMaturity.Enabled = True
            rbOpenMaturity.Checked = True
            rbCurrentMonth.Enabled = False
            rbCurrentYear.Enabled = False
            rbCustom.Enabled = False
            rbLastMonth.Enabled = False
            rbLastYear.Enabled = False
            rbYTD.Enabled = False
            btnPrintAll.Enabled = True
        ElseIf rType = ReportTypes.PortfolioSnapshot Or rType = ReportTypes.LoanTotals _
            Or rType = ReportTypes.ComplexLoanTotals Or rType = ReportTypes.LoanYields _
            Or rType = ReportTypes.SummaryOfLoansAvailableCredit Then
            ' Point-in-time reports take no date range, so every range option is disabled.
            rbCurrentMonth.Enabled = False
            rbCurrentYear.Enabled = False
            rbCustom.Enabled = False
            rbLastMonth.Enabled = False
            rbLastYear.Enabled = False
            rbYTD.Enabled = False
            rbOpenMaturity.Enabled = False
        ElseIf rType = ReportTypes.ReceivablesReport Then
            ' The receivables report reuses two radio buttons as a show/hide switch for the loan
            ' list. PrintPage passes rbYTD.Checked as that flag and uses today for both dates.
            rbYTD.Text = "Suppress List of Loans"
            rbCurrentYear.Text = "Display List of Loans"
            rbCurrentMonth.Enabled = False
            rbCustom.Enabled = False
            rbLastMonth.Enabled = False
            rbLastYear.Enabled = False
            rbOpenMaturity.Enabled = False
        ElseIf rType = ReportTypes.InvestmentAnalysis Then
            ' Investment analysis also passes rbYTD.Checked to its draw routine, even though the
            ' button is disabled here.
            rbYTD.Enabled = False
            rbCurrentYear.Enabled = False
            rbCurrentMonth.Enabled = False
            rbCustom.Enabled = False
            rbLastMonth.Enabled = False
            rbLastYear.Enabled = False
            rbOpenMaturity.Enabled = False
            lblMessage.Visible = True
        ElseIf rType = ReportTypes.LoanControlReport Then
            ' Loan control uses one target date in dtFirst (today by default) and a year-start
            ' date in dtYTDStart (1 January of this year). dtLast stays locked.
            rbCurrentMonth.Enabled = False
            rbCurrentYear.Enabled = False
            rbCustom.Enabled = False
            rbLastMonth.Enabled = False
            rbLastYear.Enabled = False
            rbYTD.Enabled = False
            rbOpenMaturity.Enabled = False
            dtLast.Enabled = False
            dtFirst.Enabled = True
            rbCustom.Checked = True
            dtFirst.Value = Today
            Label1.Text = "Target Date:"
            Label6.Visible = True
            dtYTDStart.Value = New Date(Date.Now.Year, 1, 1)
            dtYTDStart.Visible = True
        ElseIf rType = ReportTypes.Arrears Then
            ' Arrears uses only a target date. PrintPage passes StartDate, which reads dtFirst, so
            ' the end picker and its label are hidden.
            rbCurrentMonth.Enabled = False
            rbCurrentYear.Enabled = False
            rbCustom.Enabled = False
            rbLastMonth.Enabled = False
            rbLastYear.Enabled = False
            rbYTD.Enabled = False
            rbOpenMaturity.Enabled = False
            dtLast.Enabled = False
            dtFirst.Enabled = True
            rbCustom.Checked = True
            dtFirst.Value = Today
            Label1.Text = "Target Date:"
            Label2.Visible = False
            dtLast.Visible = False
        ElseIf rType = ReportTypes.InterestEarned Then
            ' Interest earned takes an overall range from 1 January of last year to 31 December of
            ' next year, plus a cut-off in dtYTDStart. For a current year Y, the cut-off is 1
            ' January Y minus one day, which gives 31 December of Y-1.
            rbCurrentMonth.Enabled = False
            rbCurrentYear.Enabled = False
            rbCustom.Enabled = False
            rbLastMonth.Enabled = False
            rbLastYear.Enabled = False
            rbYTD.Enabled = False
            rbOpenMaturity.Enabled = False
            dtLast.Enabled = True
            dtFirst.Enabled = True
            rbCustom.Checked = True
            dtFirst.Value = New Date(Now.Year - 1, 1, 1)
            dtLast.Value = New Date(Now.Year + 1, 12, 31)
            Label1.Text = "Overall Range:"
            Label2.Visible = True
            dtLast.Visible = True
            Label6.Visible = True
            Label6.Text = "Last Day for Earned:"
            dtYTDStart.Value = New Date(Now.Year, 1, 1).AddDays(-1)
            dtYTDStart.Visible = True
        ElseIf rType = ReportTypes.SummaryOfLoansAccumulated Or rType = ReportTypes.SummaryOfLoans OrElse rType = ReportTypes.SummaryOfLoansDusbursalSOL Then
            ' Summary-of-loans variants show the sort panel and the closed-loan checkbox.
            ' PrintPage and export pass these on as rbSortAccount.Checked and
            ' chkClosedLoans.Checked.
            rbOpenMaturity.Enabled = False
            rbOpenMaturity.Text = "Open to Maturity (Only Available with Loan Reports)"
            pnlSort.Visible = True
            chkClosedLoans.Visible = True
        ElseIf rType = ReportTypes.BorrowerDetails Then
            ' The borrower list takes no dates at all, only the sort and closed-loan options.
            rbOpenMaturity.Enabled = False
            rbOpenMaturity.Text = "Open to Maturity (Only Available with Loan Reports)"
            pnlSort.Visible = True
            chkClosedLoans.Visible = True
            rbCurrentMonth.Enabled = False
            rbCurrentYear.Enabled = False
            rbCustom.Enabled = False
            rbLastMonth.Enabled = False
            rbLastYear.Enabled = False
            rbYTD.Enabled = False
            rbOpenMaturity.Enabled = False
            dtLast.Enabled = False
            dtFirst.Enabled = False
        Else
            ' Every other kind uses the normal range presets. Open to Maturity is disabled because
            ' it needs a loan object.
            rbOpenMaturity.Enabled = False
            rbOpenMaturity.Text = "Open to Maturity (Only Available with Loan Reports)"
        End If

        ' Export is shown only for the kinds listed below. Each of them has a matching case in
        ' btnExport_Click.
        btnExport.Visible = False
        Select Case rType
            Case ReportTypes.Arrears, ReportTypes.IncomeAnalysis, ReportTypes.SummaryOfLoans, _
                ReportTypes.Receipts, ReportTypes.PortfolioSnapshot, _
                ReportTypes.ExtendedPaymentDetail, ReportTypes.ComplexIncomeAnalysis, _
                ReportTypes.LoanYields, ReportTypes.SummaryOfLoansAccumulated, _
                ReportTypes.InvestmentAnalysis, _
                ReportTypes.InterestEarned, ReportTypes.PaymentDue, ReportTypes.LoanControlReport, ReportTypes.PrincipalLedger, ReportTypes.BorrowerDetails, _
                ReportTypes.LoanCreation, ReportTypes.LoanClosure, ReportTypes.LoanCreationCreated, ReportTypes.SummaryOfLoansAvailableCredit, ReportTypes.SummaryOfLoansDusbursalSOL
                btnExport.Visible = True
        End Select

        ' The title defaults to the form caption. Every draw routine receives this text box, and
        ' Print All overwrites it for each loan.
        txtTitle.Text = Me.Text
        btnExport.Enabled = btnExport.Visible

        ' Runs the range handler once, so the date pickers match the checked preset before the
        ' preview first draws.
        rbYTD_CheckedChanged(sender, e)
        ' Maximizing raises Resize, which sets the zoom to fit the new width. Refresh and DoEvents
        ' let the form repaint before Load returns.
        Me.WindowState = FormWindowState.Maximized
        Me.Refresh()
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Handles both print buttons. SetupForm runs before Print because PrintPage reads the fields
    ''' it fills. The margins are zeroed with OriginAtMargins on, so drawing coordinates start at
    ''' the page corner.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles btnPrint.Click, btnPrint2.Click
        If dlgReport.ShowDialog = DialogResult.OK Then
            pdReport.OriginAtMargins = True
            SetupForm()
            pdReport.DefaultPageSettings.Margins.Left = 0
            pdReport.DefaultPageSettings.Margins.Right = 0
            pdReport.DefaultPageSettings.Margins.Top = 0
            pdReport.DefaultPageSettings.Margins.Bottom = 0
            ' Copies the zeroed margins onto the printer settings' default page as well.
            pdReport.PrinterSettings.DefaultPageSettings.Margins = _
             pdReport.DefaultPageSettings.Margins
            pdReport.Print()
        End If
    End Sub
    ''' <summary>
    ''' Refreshes the data that PrintPage needs for the current kind and ReportObject. Kinds without
    ''' a case here draw from the portfolio and dates alone. It is called before printing, before
    ''' exporting, and whenever the preview tab is shown.
    ''' </summary>
    Private Sub SetupForm()
        ResetPage()
        Select Case rType
            Case ReportTypes.LoanDetail, ReportTypes.PaymentDetailWithNotes, ReportTypes.PaymentDetailNoRates
                ' Reads the loan's Borrower1 ID and loads that Borrower, then sorts the loan's
                ' payments by the date they were applied.
                rObj2 = pfl.LoanObject(CLng(rObj("Borrower1")), MLP2ObjectTypes.Borrower, True)
                rArr = pfl.SortSubindexRecords(MLP2ObjectTypes.Payment, _
                 1, rObj.ObjectID, "DateApplied")
            Case ReportTypes.LoanStatusHistory
                rObj2 = pfl.LoanObject(CLng(rObj("Borrower1")), MLP2ObjectTypes.Borrower, True)
                ' Status history sorts the same payments by date received instead.
                rArr = pfl.SortSubindexRecords(MLP2ObjectTypes.Payment, _
                 1, rObj.ObjectID, "DateReceived")
            Case ReportTypes.LoanTotalAccounting
                ' Computes the loan's balance to get its accounting reports, then keeps only those
                ' whose charge dates fall in the chosen range.
                rps = LoanCalculator.ComputeBalance(New ComputePackage(pfl, CType(rObj, Loan)), False).arRpt
                TrimAccountingReports()
            Case ReportTypes.ExtendedPaymentDetail
                ' A new record set is built on each call, so no rows carry over from an earlier
                ' loan.
                cs = New ComprehensiveRecordSet
                cs.Populate(rObj, pfl)
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' The print document calls this once per page, both for the preview and for real printing.
    ''' Each draw routine returns whether more pages follow, and that value becomes HasMorePages.
    ''' Every call for one document gets the same arguments from here.
    ''' </summary>
    Private Sub pdReport_PrintPage(ByVal sender As Object, _
     ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles pdReport.PrintPage
        Select Case rType
            Case ReportTypes.LoanDetail
                e.HasMorePages = _
                 Reporting.DrawLoanDetail(e.Graphics, txtTitle.Text, CType(rObj, Loan), _
                 CType(rObj2, Borrower), rArr, GetRegularPayment(CType(rObj, Loan), pfl), dtFirst.Value, _
                 dtLast.Value)
            Case ReportTypes.LoanStatusHistory
                e.HasMorePages = _
                 Reporting.DrawLoanStatus(e.Graphics, txtTitle.Text, CType(rObj, Loan), _
                 CType(rObj2, Borrower), rArr, GetRegularPayment(CType(rObj, Loan), pfl), dtFirst.Value, _
                 dtLast.Value)
            Case ReportTypes.IncomeAnalysis
                e.HasMorePages = Reporting.DrawIncomeAnalysis(e.Graphics, txtTitle.Text, _
                 pfl, dtFirst.Value, dtLast.Value)
            Case ReportTypes.CashFlow
                e.HasMorePages = Reporting.DrawCashFlow(e.Graphics, txtTitle.Text, _
                 pfl, dtFirst.Value, dtLast.Value)
            Case ReportTypes.PaymentDetailWithNotes
                e.HasMorePages = _
                 Reporting.DrawLoanDetailNotes(e.Graphics, txtTitle.Text, CType(rObj, Loan), _
                 CType(rObj2, Borrower), rArr, GetRegularPayment(CType(rObj, Loan), pfl), dtFirst.Value, _
                 dtLast.Value)
            Case ReportTypes.PaymentDetailNoRates
                e.HasMorePages = _
                 Reporting.DrawLoanDetailNoRates(e.Graphics, txtTitle.Text, CType(rObj, Loan), _
                 CType(rObj2, Borrower), rArr, GetRegularPayment(CType(rObj, Loan), pfl), dtFirst.Value, _
                 dtLast.Value)
            Case ReportTypes.SummaryOfLoans
                e.HasMorePages = Reporting.DrawSOL(e.Graphics, txtTitle.Text, _
                 pfl, dtFirst.Value, dtLast.Value, chkClosedLoans.Checked, rbSortAccount.Checked)
            Case ReportTypes.SummaryOfLoansAccumulated
                e.HasMorePages = Reporting.DrawSOLAccumulated(e.Graphics, txtTitle.Text, _
                 pfl, dtFirst.Value, dtLast.Value, chkClosedLoans.Checked, rbSortAccount.Checked)
            Case ReportTypes.LoanCreation
                e.HasMorePages = Reporting.DrawLoansCreated(e.Graphics, txtTitle.Text, _
                 pfl, dtFirst.Value, dtLast.Value)
            Case ReportTypes.LoanCreationCreated
                e.HasMorePages = Reporting.DrawLoansCreated2(e.Graphics, txtTitle.Text, _
                 pfl, dtFirst.Value, dtLast.Value)
            Case ReportTypes.LoanClosure
                e.HasMorePages = Reporting.DrawLoansClosed(e.Graphics, txtTitle.Text, _
                 pfl, dtFirst.Value, dtLast.Value)
            Case ReportTypes.BorrowerDetails
                e.HasMorePages = Reporting.DrawBorrowerList(e.Graphics, txtTitle.Text, _
                 pfl, chkClosedLoans.Checked, rbSortAccount.Checked)
            Case ReportTypes.InterestEarned
                e.HasMorePages = Reporting.DrawInterestAnalysis(e.Graphics, txtTitle.Text, _
                 pfl, dtFirst.Value, dtLast.Value, dtYTDStart.Value)
            Case ReportTypes.AmortizationSchedule
                e.HasMorePages = Reporting.DrawAmortization(e.Graphics, txtTitle.Text, _
                 pfl, CType(rObj, Loan), False)
            Case ReportTypes.AmortizationScheduleTotals
                e.HasMorePages = Reporting.DrawAmortization(e.Graphics, txtTitle.Text, _
                 pfl, CType(rObj, Loan), True)
            Case ReportTypes.Aging
                e.HasMorePages = Reporting.DrawAging(e.Graphics, txtTitle.Text, pfl)
            Case ReportTypes.Receipts
                ' Passes every payment in the portfolio, sorted, together with the chosen range.
                e.HasMorePages = Reporting.DrawReceipts(e.Graphics, txtTitle.Text, _
                 pfl.SortRecords(MLP2ObjectTypes.Payment), pfl, dtFirst.Value, dtLast.Value)
            Case ReportTypes.LoanThirdPartyDetail
                e.HasMorePages = Reporting.DrawLoanTPDetail(e.Graphics, txtTitle.Text, _
                 CType(rObj, Loan), pfl, GetRegularPayment(CType(rObj, Loan), pfl), _
                 dtFirst.Value, dtLast.Value)
            Case ReportTypes.LoanTotalAccounting
                e.HasMorePages = Reporting.DrawCompleteAccounting(e.Graphics, txtTitle.Text, _
                 rps, dtFirst.Value, dtLast.Value)
            Case ReportTypes.PortfolioSnapshot
                e.HasMorePages = Reporting.DrawSnapshot(e.Graphics, txtTitle.Text, pfl)
            Case ReportTypes.ExtendedPaymentDetail
                e.HasMorePages = Reporting.DrawExtendedDetail(e.Graphics, txtTitle.Text, _
                cs, GetRegularPayment(CType(rObj, Loan), pfl), dtFirst.Value, _
                                     dtLast.Value)

            Case ReportTypes.ComplexIncomeAnalysis
                e.HasMorePages = Reporting.DrawComplexIncomeAnalysis(e.Graphics, txtTitle.Text, _
                 pfl, dtFirst.Value, dtLast.Value)
            Case ReportTypes.ComplexCashFlow
                e.HasMorePages = Reporting.DrawComplexCashFlow(e.Graphics, txtTitle.Text, _
                 pfl, dtFirst.Value, dtLast.Value)
            Case ReportTypes.ComplexSummaryOfLoans
                e.HasMorePages = Reporting.DrawComplexSOL(e.Graphics, txtTitle.Text, _
                 pfl, dtFirst.Value, dtLast.Value)
            Case ReportTypes.LoanYields
                e.HasMorePages = Reporting.DrawLoanYields(e.Graphics, txtTitle.Text, pfl, True)
            Case ReportTypes.CollectionsReport
                e.HasMorePages = Reporting.DrawCollections(e.Graphics, txtTitle.Text, pfl, dtFirst.Value, dtLast.Value)
            Case ReportTypes.ReceivablesReport
                ' Receivables ignores the range pickers and uses today for both dates.
                ' rbYTD.Checked is the suppress-list flag that Load relabels.
                e.HasMorePages = Reporting.DrawReceivables(e.Graphics, txtTitle.Text, pfl, Today, Today, rbYTD.Checked)
            Case ReportTypes.LoanTotals
                e.HasMorePages = Reporting.DrawAccrual(e.Graphics, txtTitle.Text, pfl)
            Case ReportTypes.ComplexLoanTotals
                e.HasMorePages = Reporting.DrawComplexAccrual(e.Graphics, txtTitle.Text, pfl)
            Case ReportTypes.InvestmentAnalysis
                e.HasMorePages = Reporting.DrawInvestmentAnalysis(e.Graphics, txtTitle.Text, _
                 pfl, rbYTD.Checked)
            Case ReportTypes.PaymentDue
                e.HasMorePages = Reporting.DrawPaymentDue(e.Graphics, txtTitle.Text, pfl, _
                 dtFirst.Value, dtLast.Value)
            Case ReportTypes.LoanControlReport
                ' Loan control passes the target date and only the date part of the year-start
                ' picker.
                e.HasMorePages = Reporting.DrawLoanControl(e.Graphics, txtTitle.Text, _
                 pfl, dtFirst.Value, dtYTDStart.Value.Date)
            Case ReportTypes.Arrears
                ' StartDate reads dtFirst, the target date set up in Load.
                e.HasMorePages = Reporting.DrawArrears(e.Graphics, txtTitle.Text, StartDate, pfl)
            Case ReportTypes.PrincipalLedger
                ' The principal ledger sorts the payments again here with no sort field, instead
                ' of using rArr.
                e.HasMorePages = Reporting.DrawPrincipalBalanceLedger(e.Graphics, _
                 txtTitle.Text, CType(rObj, Loan), pfl.SortSubindexRecords( _
                    MLP2ObjectTypes.Payment, 1, rObj.ObjectID))
            Case ReportTypes.SummaryOfLoansAvailableCredit
                e.HasMorePages = Reporting.DrawSOLAvailableCredit(e.Graphics, txtTitle.Text, _
                 pfl, chkClosedLoans.Checked, rbSortAccount.Checked)
            Case ReportTypes.SummaryOfLoansDusbursalSOL
                e.HasMorePages = Reporting.DrawSOLDisbursalsPayments(e.Graphics, txtTitle.Text, _
                pfl, StartDate, EndDate, chkClosedLoans.Checked, rbSortAccount.Checked)
        End Select
    End Sub
    ''' <summary>
    ''' Maps the zoom list index to a preview scale from 25% to 400%, where index 4 is 100%. Any
    ''' other index leaves the zoom unchanged.
    ''' </summary>
    Private Sub cmbZoom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbZoom.SelectedIndexChanged
        Select Case cmbZoom.SelectedIndex
            Case 0
                ppvReport.Zoom = 0.25
            Case 1
                ppvReport.Zoom = 0.5
            Case 2
                ppvReport.Zoom = 0.65
            Case 3
                ppvReport.Zoom = 0.75
            Case 4
                ppvReport.Zoom = 1
            Case 5
                ppvReport.Zoom = 2
            Case 6
                ppvReport.Zoom = 3
            Case 7
                ppvReport.Zoom = 4
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Moves the preview one page forward. If setting StartPage throws, the previous page number is
    ''' restored.
    ''' </summary>
    Private Sub btnNextPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextPage.Click
        Dim StartPage As Integer = ppvReport.StartPage
        Try
            ppvReport.StartPage += 1
        Catch ex As Exception
            ppvReport.StartPage = StartPage
        End Try
    End Sub
    ''' <summary>
    ''' Moves the preview one page back. If setting StartPage throws, the previous page number is
    ''' restored.
    ''' </summary>
    Private Sub btnPrevPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevPage.Click
        Dim StartPage As Integer = ppvReport.StartPage
        Try
            ppvReport.StartPage -= 1
        Catch ex As Exception
            ppvReport.StartPage = StartPage
        End Try
    End Sub
    ''' <summary>
    ''' Whenever the second tab is visible, the report data is rebuilt and the preview redrawn, so
    ''' the current options take effect.
    ''' </summary>
    Private Sub tcReport_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tcReport.SelectedIndexChanged
        If tcReport.TabPages.Item(1).Visible Then
            SetupForm()
            ppvReport.InvalidatePreview()
        End If
    End Sub

    ''' <summary>
    ''' One shared handler for every range radio button. It sets dtFirst and dtLast for the checked
    ''' preset and leaves the pickers editable only for Custom. Date strings are built in month/day
    ''' or day/month order, as Config.USDates selects, because CDate parses by the current culture.
    ''' </summary>
    Private Sub rbYTD_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCurrentYear.CheckedChanged, rbLastMonth.CheckedChanged, rbCurrentMonth.CheckedChanged, rbLastYear.CheckedChanged, rbOpenMaturity.CheckedChanged, rbYTD.CheckedChanged, rbCustom.CheckedChanged
        ' Single-target-date reports keep dtFirst editable and dtLast locked, whichever button
        ' changed.
        If rType = ReportTypes.LoanControlReport Or rType = ReportTypes.Arrears Then
            dtFirst.Enabled = True
            dtLast.Enabled = False
            Exit Sub
        End If

        ' Custom keeps the current dates for the user to edit, so nothing below runs.
        If rbCustom.Checked Then
            dtFirst.Enabled = True
            dtLast.Enabled = True
            Exit Sub
        Else
            dtFirst.Enabled = False
            dtLast.Enabled = False
        End If

        If rbYTD.Checked Then
            ' "1/1/year" reads the same in either day/month order, so no USDates branch is needed.
            dtFirst.Value = CDate("1/1/" & _
             Year(Today))
            dtLast.Value = Today
        ElseIf rbCurrentYear.Checked Then
            dtFirst.Value = CDate("1/1/" & _
             Year(Today))
            If Config.USDates Then
                ' In US order the string is "12/31/year". The else branch builds "31/12/year" for
                ' day-first order.
                dtLast.Value = CDate("12/31/" & _
                 Year(Today))
            Else
                dtLast.Value = CDate("31/12/" & _
                 Year(Today))
            End If
        ElseIf rbCurrentMonth.Checked Then
            If Config.USDates Then
                ' The first of this month, with month and day placed in the configured order.
                dtFirst.Value = CDate(Month(Today) & "/1/" & _
                 Year(Today))
            Else
                dtFirst.Value = CDate("1/" & Month(Today) & "/" & _
                 Year(Today))
            End If
            ' In December, month 13 does not exist, so the month end is the day before 1 January
            ' of next year. Year(Today) + 1 is added before the & joins it, so in December of Y
            ' this gives 31 December Y.
            If Month(Today) + 1 = 13 Then
                dtLast.Value = DateAdd(DateInterval.Day, -1, _
                 CDate("1/1/" & Year(Today) + 1))
            Else
                ' For other months, the end is the first of next month minus a day. In April this
                ' gives 30 April, and in February it gives the leap-year-correct end.
                If Config.USDates Then
                    dtLast.Value = DateAdd(DateInterval.Day, -1, _
                     CDate(Month(Today) + 1 & "/1/" & Year(Today)))
                Else
                    dtLast.Value = DateAdd(DateInterval.Day, -1, _
                     CDate("1/" & Month(Today) + 1 & "/" & Year(Today)))
                End If
            End If
        ElseIf rbLastMonth.Checked Then
            ' In January, last month is December of the previous year. The subtraction happens
            ' before the & concatenation.
            If Month(Today) - 1 = 0 Then
                If Config.USDates Then
                    dtFirst.Value = CDate("12/1/" & Year(Today) - 1)
                Else
                    dtFirst.Value = CDate("1/12/" & Year(Today) - 1)
                End If
            Else
                If Config.USDates Then
                    dtFirst.Value = CDate(Month(Today) - 1 & "/1/" & Year(Today))
                Else
                    dtFirst.Value = CDate("1/" & Month(Today) - 1 & "/" & Year(Today))
                End If
            End If
            ' Last month ends the day before the first of this month. For example, 1 March minus
            ' one day is the last day of February.
            If Config.USDates Then
                dtLast.Value = DateAdd(DateInterval.Day, -1, _
                 CDate(Month(Today) & "/1/" & Year(Today)))
            Else
                dtLast.Value = DateAdd(DateInterval.Day, -1, _
                 CDate("1/" & Month(Today) & "/" & Year(Today)))
            End If
        ElseIf rbLastYear.Checked Then
            ' Last year runs from 1 January to 31 December of the previous year.
            dtFirst.Value = CDate("1/1/" & _
             Year(Today) - 1)
            If Config.USDates Then
                dtLast.Value = CDate("12/31/" & _
                 Year(Today) - 1)
            Else
                dtLast.Value = CDate("31/12/" & _
                 Year(Today) - 1)
            End If
        ElseIf rbOpenMaturity.Checked Then
            ' The dates come from the loan's OpenDate and MaturationDate fields, so this preset
            ' needs ReportObject set. Load enables it only for per-loan kinds.
            dtFirst.Value = rObj("OpenDate")
            dtLast.Value = rObj("MaturationDate")
        End If
    End Sub

    ''' <summary>
    ''' Shows the current zoom as a whole percentage in the combo box; for example, 0.75 shows as
    ''' 75%.
    ''' </summary>
    Private Sub ppvReport_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ppvReport.SizeChanged
        cmbZoom.Text = FormatNumber((ppvReport.Zoom * 100), 0) & "%"
    End Sub
    Private Sub frmReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Fits the page to the form width. The expression equals (Width - 50) / 850, so a
        ' 900-pixel form gives 850/850 = 1.0 and a 475-pixel form gives 425/850 = 0.5.
        ppvReport.Zoom = 1 / (850 / (Width - 50))
    End Sub
    ''' <summary>
    ''' Keeps only the reports whose ChargeDate lies between dtFirst and dtLast, with both ends
    ''' included. The result array starts empty (UBound -1), so the first ReDim makes index 0 and
    ''' each match adds one slot. If nothing matches, rps becomes an empty array.
    ''' </summary>
    Private Sub TrimAccountingReports()
        Dim ReportsReturn() As AccountingReport = New AccountingReport() {}
        For i As Integer = 0 To UBound(rps)
            If rps(i).ChargeDate >= dtFirst.Value And rps(i).ChargeDate <= dtLast.Value Then
                ReDim Preserve ReportsReturn(UBound(ReportsReturn) + 1)
                ReportsReturn(UBound(ReportsReturn)) = rps(i)
            End If
        Next
        rps = ReportsReturn
    End Sub
    ''' <summary>
    ''' After a confirmation and one printer dialog, prints the current report once for each open
    ''' loan. The date range on the form is shared by every loan and is not reset per loan.
    ''' SetupForm runs after ReportObject changes, so the borrower, payments and accounting data
    ''' belong to that loan.
    ''' </summary>
    Private Sub btnPrintAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintAll.Click
        If MsgBox("Are you sure you want to print this report for ALL open loans?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If dlgReport.ShowDialog = DialogResult.OK Then
                Dim lns() As LoanObject = pfl.SortRecords(MLP2ObjectTypes.Loan)
                For i As Integer = 0 To UBound(lns)
                    ' Only loans whose Closed field equals LoanClosedStatuses.Open are printed.
                    If lns(i)("Closed") = LoanClosedStatuses.Open Then

                        Select Case rType
                            Case ReportTypes.AmortizationSchedule, ReportTypes.AmortizationScheduleTotals
                                ' Builds a title for each loan from its account number and a
                                ' prefix for the report kind. Kinds not listed get the plain
                                ' "Report:" prefix.
                                txtTitle.Text = "Amortization Schedule: " & lns(i)("AccountNumber")
                            Case ReportTypes.LoanDetail, ReportTypes.PaymentDetailWithNotes, ReportTypes.PaymentDetailNoRates, ReportTypes.ExtendedPaymentDetail
                                txtTitle.Text = "Payment Detail: " & lns(i)("AccountNumber")
                            Case ReportTypes.LoanStatusHistory
                                txtTitle.Text = "Loan Status: " & lns(i)("AccountNumber")
                            Case ReportTypes.LoanThirdPartyDetail
                                txtTitle.Text = "Third Party Detail: " & lns(i)("AccountNumber")
                            Case ReportTypes.LoanTotalAccounting
                                txtTitle.Text = "Complete Accounting Report: " & lns(i)("AccountNumber")
                            Case ReportTypes.PrincipalLedger
                                txtTitle.Text = "Principal Balance Ledger: " & lns(i)("AccountNumber")
                            Case Else
                                txtTitle.Text = "Report: " & lns(i)("AccountNumber")
                        End Select

                        ' Goes through the property rather than the field, so the preview is
                        ' invalidated too.
                        ReportObject = lns(i)

                        SetupForm()
                        pdReport.OriginAtMargins = True
                        pdReport.DefaultPageSettings.Margins.Left = 0
                        pdReport.DefaultPageSettings.Margins.Right = 0
                        pdReport.DefaultPageSettings.Margins.Top = 0
                        pdReport.DefaultPageSettings.Margins.Bottom = 0
                        pdReport.PrinterSettings.DefaultPageSettings.Margins = _
                         pdReport.DefaultPageSettings.Margins
                        pdReport.Print()
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the current report as CSV. Each draw routine is called with Nothing for Graphics and
    ''' the StreamWriter as its last argument. The kinds handled here are the same ones for which
    ''' Load shows the button.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim dlgExport As New SaveFileDialog
        dlgExport.Filter = "Comma Separate Files (*.csv)|*.csv|All Files (*.*)|*.*"
        dlgExport.DefaultExt = "csv"
        ' The default name is the report kind's name followed by today's short date, with slashes
        ' turned into dashes because "/" cannot appear in a file name.
        dlgExport.FileName = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & _
         Config.EnumToName(ReportType) & Today.ToShortDateString.Replace("/", "-") & ".csv"

        ' An account number is added to the name only when the object's exact type is Loan. The Is
        ' comparison does not match subclasses.
        If Not IsNothing(ReportObject) AndAlso ReportObject.GetType Is GetType(Loan) Then
            Dim ln As Loan = CType(ReportObject, Loan)
            dlgExport.FileName = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & _
             Config.EnumToName(ReportType) & " " & ln("AccountNumber") & " " & Today.ToShortDateString.Replace("/", "-") & ".csv"
        End If

        If dlgExport.ShowDialog = DialogResult.OK Then
            ' Shows a wait cursor while the file is written. It is restored after the streams are
            ' closed.
            Cursor = Cursors.WaitCursor
            SetupForm()
            ' Create overwrites any existing file, and FileShare.None keeps other processes from
            ' opening it during the write.
            Dim fs As New IO.FileStream(dlgExport.FileName, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            Dim sw As New IO.StreamWriter(fs)
            Select Case ReportType
                Case ReportTypes.InvestmentAnalysis
                    Reporting.DrawInvestmentAnalysis(Nothing, txtTitle.Text, pfl, rbYTD.Checked, sw)
                Case ReportTypes.ExtendedPaymentDetail
                    SetupForm()
                    Reporting.DrawExtendedDetail(Nothing, txtTitle.Text, cs, GetRegularPayment(CType(rObj, Loan), pfl), dtFirst.Value, _
                                     dtLast.Value, sw)
                Case ReportTypes.IncomeAnalysis
                    Reporting.DrawIncomeAnalysis(Nothing, txtTitle.Text, pfl, dtFirst.Value, dtLast.Value, sw)
                Case ReportTypes.ComplexIncomeAnalysis
                    Reporting.DrawComplexIncomeAnalysis(Nothing, txtTitle.Text, pfl, dtFirst.Value, dtLast.Value, sw)
                Case ReportTypes.LoanYields
                    Reporting.DrawLoanYields(Nothing, txtTitle.Text, pfl, True, sw)
                Case ReportTypes.InterestEarned
                    Reporting.DrawInterestAnalysis(Nothing, txtTitle.Text, pfl, dtFirst.Value, dtLast.Value, dtYTDStart.Value, sw)
                Case ReportTypes.PaymentDue
                    Reporting.DrawPaymentDue(Nothing, txtTitle.Text, pfl, dtFirst.Value, dtLast.Value, sw)
                Case ReportTypes.LoanControlReport
                    Reporting.DrawLoanControl(Nothing, txtTitle.Text, pfl, dtFirst.Value, dtYTDStart.Value.Date, sw)
                Case ReportTypes.Arrears
                    Reporting.DrawArrears(Nothing, txtTitle.Text, StartDate, pfl, sw)
                Case ReportTypes.SummaryOfLoans
                    Reporting.DrawSOL(Nothing, txtTitle.Text, pfl, dtFirst.Value, dtLast.Value, chkClosedLoans.Checked, rbSortAccount.Checked, sw)
                Case ReportTypes.SummaryOfLoansAccumulated
                    Reporting.DrawSOLAccumulated(Nothing, txtTitle.Text, pfl, dtFirst.Value, dtLast.Value, chkClosedLoans.Checked, rbSortAccount.Checked, sw)
                Case ReportTypes.BorrowerDetails
                    Reporting.DrawBorrowerList(Nothing, txtTitle.Text, pfl, chkClosedLoans.Checked, rbSortAccount.Checked, sw)
                Case ReportTypes.PrincipalLedger
                    Reporting.DrawPrincipalBalanceLedger(Nothing, txtTitle.Text, CType(rObj, Loan), pfl.SortSubindexRecords( _
                                    MLP2ObjectTypes.Payment, 1, rObj.ObjectID), sw)
                Case ReportTypes.Receipts
                    Reporting.DrawReceipts(Nothing, txtTitle.Text, pfl.SortRecords(MLP2ObjectTypes.Payment), pfl, dtFirst.Value, dtLast.Value, sw)
                Case ReportTypes.PortfolioSnapshot
                    Reporting.DrawSnapshot(Nothing, txtTitle.Text, pfl, sw)
                Case ReportTypes.LoanCreation
                    Reporting.DrawLoansCreated(Nothing, txtTitle.Text, pfl, dtFirst.Value, dtLast.Value, sw)
                Case ReportTypes.LoanCreationCreated
                    Reporting.DrawLoansCreated2(Nothing, txtTitle.Text, pfl, dtFirst.Value, dtLast.Value, sw)
                Case ReportTypes.LoanClosure
                    Reporting.DrawLoansClosed(Nothing, txtTitle.Text, pfl, dtFirst.Value, dtLast.Value, sw)
                Case ReportTypes.SummaryOfLoansAvailableCredit
                    Reporting.DrawSOLAvailableCredit(Nothing, txtTitle.Text, pfl, chkClosedLoans.Checked, rbSortAccount.Checked, sw)
                Case ReportTypes.SummaryOfLoansDusbursalSOL
                    Reporting.DrawSOLDisbursalsPayments(Nothing, txtTitle.Text, pfl, StartDate, EndDate, chkClosedLoans.Checked, rbSortAccount.Checked, sw)
            End Select
            ' Closing the writer flushes its buffered text into the file before the stream itself
            ' is closed.
            sw.Close()
            fs.Close()
            Cursor = Cursors.Default
            MessageBox.Show("Export Successful!", "Moneylender Report", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Returns the regular payment in force. It starts from the loan's RegularPayment field and
    ''' replaces it with the Amount of each regular-payment sub-record whose EffectiveDate is before
    ''' the form's EndDate, taken in the order SortSubindexRecords returns them, so the last match
    ''' wins. For example, a base of 500 with qualifying records of 550 then 600 returns 600, and
    ''' with no qualifying record it returns 500.
    ''' </summary>
    Private Function GetRegularPayment(ByVal ln As Loan, ByVal pfl As Portfolio) As Double
        Dim paySubs() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.RegularPayment, 1, ln.ObjectID)

        ' With no sub-records, the loan's own field is the answer.
        If paySubs.Length < 1 Then
            GetRegularPayment = ln("RegularPayment")
            Exit Function
        End If

        Dim val As Double = ln("RegularPayment")

        For i As Integer = 0 To paySubs.Length - 1
            If paySubs(i)("EffectiveDate") < EndDate Then
                val = paySubs(i)("Amount")
            End If
        Next

        GetRegularPayment = val
    End Function

End Class
