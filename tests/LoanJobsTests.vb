Imports System.Reflection
Imports NUnit.Framework
Imports Moneylender_Professional
Imports Moneylender_Professional.MLP2

''' <summary>
''' The Loan menu's jobs, each run through the main window's own handler on a portfolio with two
''' loans and three payments, with every dialog answered as a user would.
''' A1: 1,200 at 12 %, 12 monthly payments from 1 Feb 2025, paid 2 Feb and 3 Mar: 1,009.81.
''' B1: 2,400 at 6 %, 24 monthly payments from 1 Jul 2025, paid 1 Jul: 2,305.63.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class LoanJobsTests

    Private f As frmMain
    Private pf As FilePortfolio
    Private lnd As Lender
    Private bwr As Borrower

    <SetUp>
    Public Sub OpenPortfolioWithTwoLoans()
        pf = ModelTests.NewPortfolioWithLender(lnd)
        bwr = New Borrower(0, 0)
        bwr("FirstName") = "An"
        bwr("LastName") = "Bo"
        pf.LoanObject(0, MLP2ObjectTypes.Borrower, True) = bwr
        f = New frmMain
        f.Show()
        f.pfl = pf
        Dim a As Loan = NewLoan(ModelTests.SmallLoan("A1"))
        Dim b As Loan = ModelTests.SmallLoan("B1")
        b("Principal") = 2400 : b("InitialRate") = 6 : b("PaymentCount") = 24 : b("RegularPayment") = 106.37
        b("OpenDate") = #6/1/2025# : b("FirstInterest") = #6/1/2025# : b("FirstPayment") = #7/1/2025# : b("MaturationDate") = #6/1/2027#
        NewLoan(b)
        For Each pmt As Payment In {ModelTests.NewPayment(a, 106.62, #2/1/2025#), ModelTests.NewPayment(a, 106.62, #3/1/2025#), ModelTests.NewPayment(b, 106.37, #7/1/2025#)}
            pf.LoanObject(0, MLP2ObjectTypes.Payment, True) = pmt
        Next
        ' As Recalculate does: the computed loans stay in the portfolio's cache.
        For Each ln As LoanObject In pf.SortRecords(MLP2ObjectTypes.Loan)
            pf.CalculateLoan(ln.ObjectID)
        Next
        Run("RefreshView", False)
    End Sub

    <TearDown>
    Public Sub CloseMainWindow()
        f.Close()
        f.Dispose()
    End Sub

    Private Function NewLoan(ByVal ln As Loan) As Loan
        ln("LenderID") = lnd.ObjectID
        ln("Borrower1") = bwr.ObjectID
        pf.LoanObject(0, MLP2ObjectTypes.Loan, True) = ln
        Return ln
    End Function

    ''' <summary>Runs one of the main window's handlers, by default as a click.</summary>
    Private Sub Run(ByVal svName As String, ByVal ParamArray args() As Object)
        GetType(frmMain).GetMethod(svName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public) _
            .Invoke(f, If(args.Length = 0, New Object() {Nothing, EventArgs.Empty}, args))
    End Sub

    Private Function Row(ByVal svAccount As String) As ListViewItem
        For Each li As ListViewItem In f.lvLoans.Items
            If li.Text = svAccount Then Return li
        Next
        Return Nothing
    End Function

    Private Sub SelectLoan(ByVal svAccount As String)
        f.lvLoans.SelectedItems.Clear()
        Row(svAccount).Selected = True
    End Sub

    ''' <summary>A list cell: 1 lock, 4 balance, 5 regular payment, 6 status, 8 rate, 9 maturity, 11 amount due.</summary>
    Private Function Cell(ByVal svAccount As String, ByVal nvColumn As Integer) As String
        Return Row(svAccount).SubItems(nvColumn).Text
    End Function

    Private Shared Function Money(ByVal nvAmount As Double) As String
        Return Config.CurrencyChar & FormatNumber(nvAmount, Config.CurrencyPrecision)
    End Function

    Private Function Saved(ByVal svAccount As String) As LoanObject
        Return pf.LoanObject(CType(Row(svAccount).Tag, Loan).ObjectID, MLP2ObjectTypes.Loan, False)
    End Function

    ''' <summary>Answers the next message boxes with Yes.</summary>
    Private Shared Sub SayingYes(ByVal work As Action)
        TestSupport.AnswerDialogs(Of Form)(Sub(m) If m.GetType.Name = "MessageBoxForm" Then m.DialogResult = DialogResult.Yes, work)
    End Sub

    ''' <summary>
    ''' Loan > New Loan: each wizard page filled in and moved on with its own buttons; the borrower
    ''' and lender picked from their lists. The loan is saved and listed with its figures.
    ''' </summary>
    <Test>
    Public Sub NewLoanWizardSavesTheLoanAndListsIt()
        Dim bBusy As Boolean = False
        Dim nvPages As Integer = 0
        TestSupport.AnswerDialogs(Of frmWizard)(
            Sub(p)
                ' A picker opened from a page runs its own loop; the page waits for it.
                If bBusy Then Return
                bBusy = True
                nvPages += 1
                If TypeOf p Is frmLoanWiz1Account Then
                    DirectCast(p, frmLoanWiz1Account).txtAccountNumber.Text = "N1"
                ElseIf TypeOf p Is frmLoanWiz2Principal Then
                    DirectCast(p, frmLoanWiz2Principal).nmPrincipal.Value = 1200
                    DirectCast(p, frmLoanWiz2Principal).nmRate.Value = 12
                ElseIf TypeOf p Is frmLoanWiz3Dates Then
                    With DirectCast(p, frmLoanWiz3Dates)
                        .dtOpen.Value = #1/1/2025# : .dtInterest.Value = #1/1/2025# : .dtPayment.Value = #2/1/2025#
                    End With
                ElseIf TypeOf p Is frmLoanWiz4Type Then
                    DirectCast(p, frmLoanWiz4Type).rbFixedTerm.Checked = True
                ElseIf TypeOf p Is frmLoanWiz5Term Then
                    DirectCast(p, frmLoanWiz5Term).nmPaymentCount.Value = 12
                    DirectCast(p, frmLoanWiz5Term).cmbFrequency.SelectedItem = "Monthly"
                ElseIf TypeOf p Is frmLoanWiz6InterestSchedule Then
                    DirectCast(p, frmLoanWiz6InterestSchedule).rbPayment.Checked = True
                    DirectCast(p, frmLoanWiz6InterestSchedule).cmbInterestType.SelectedItem = Config.EnumToName(InterestTypes.Annual_Rate)
                ElseIf TypeOf p Is frmLoanWiz7RegPayment Then
                    DirectCast(p, frmLoanWiz7RegPayment).rbRegular.Checked = True
                ElseIf TypeOf p Is frmLoanWiz8Borrowers Then
                    TestSupport.AnswerDialogs(Of frmManageBorowers)(Sub(m) PickFirst(m.lvBorrowers, m.btnSelect),
                        Sub() DirectCast(p, frmLoanWiz8Borrowers).btnBorrower1Existing.PerformClick())
                ElseIf TypeOf p Is frmLoanWiz9Lender Then
                    TestSupport.AnswerDialogs(Of frmManageLenders)(Sub(m) PickFirst(m.lvLender, m.btnSelect),
                        Sub() DirectCast(p, frmLoanWiz9Lender).btnExisting.PerformClick())
                ElseIf TypeOf p Is frmLoanWizA1Custom Then
                    DirectCast(p, frmLoanWizA1Custom).txtCustom1.Text = "Q1"
                End If
                If p.btnNext.Visible Then p.btnNext.PerformClick() Else p.btnFinish.PerformClick()
                bBusy = False
            End Sub, Sub() Run("mnuNewLoan_Click"))

        ' Account, principal, dates, structure, term, maturity, interest, payment, borrowers,
        ' lender, prepayment penalty, custom fields.
        Assert.That(nvPages, Iz.EqualTo(12))
        Assert.That(Row("N1"), Iz.Not.Null)
        Assert.That(Cell("N1", 2), Iz.EqualTo(bwr.ToString))
        Assert.That(Cell("N1", 4), Iz.EqualTo(Money(1200)))
        ' 1200 * 0.01 * 1.01^12 / (1.01^12 - 1) = 106.62; 12 payments from 1 Feb end on 1 Jan.
        Assert.That(Cell("N1", 5), Iz.EqualTo(Money(106.62)))
        Assert.That(Cell("N1", 9), Iz.EqualTo(FormatDateTime(#1/1/2026#, DateFormat.ShortDate)))
        Dim ln As LoanObject = Saved("N1")
        Assert.That(ln("LenderID"), Iz.EqualTo(lnd.ObjectID))
        Assert.That(ln("Custom1"), Iz.EqualTo("Q1"))
        Assert.That(ln("NextPayment"), Iz.EqualTo(#2/1/2025#))
    End Sub

    Private Shared Sub PickFirst(ByVal lv As ListView, ByVal btnSelect As Button)
        lv.Items(0).Selected = True
        btnSelect.PerformClick()
    End Sub

    ''' <summary>
    ''' Loan > Payments > New Payment: the April payment's interest is 1 % of 1,009.81 = 10.10, so
    ''' 96.52 repays principal. The row shows the new balance and the loan unlocked again.
    ''' </summary>
    <Test>
    Public Sub NewPaymentLowersTheListedBalance()
        SelectLoan("A1")
        TestSupport.AnswerDialogs(Of frmPayments)(
            Sub(p)
                p.nmPayment.Value = 106.62D
                p.dtApplied.Value = #4/1/2025#
                p.dtReceived.Value = #4/1/2025#
                p.btnOK.PerformClick()
            End Sub, Sub() Run("mnuNewPayment_Click"))
        Assert.That(Cell("A1", 4), Iz.EqualTo(Money(913.29)))
        Assert.That(Cell("A1", 10), Iz.EqualTo(FormatDateTime(#5/1/2025#, DateFormat.ShortDate)))
        Assert.That(Cell("A1", 1), Iz.EqualTo("U"))
        Assert.That(pf.SortSubindexRecords(MLP2ObjectTypes.Payment, 1, Saved("A1").ObjectID).Length, Iz.EqualTo(3))
    End Sub

    ''' <summary>Manage Payments' Delete with no payment chosen does nothing, as Edit.</summary>
    <Test>
    Public Sub ManagePaymentsDeleteWithNothingChosenDeletesNothing()
        SelectLoan("A1")
        TestSupport.AnswerDialogs(Of frmManagePayments)(
            Sub(m)
                m.btnDelete.PerformClick()
                m.Close()
            End Sub, Sub() Run("mnuManagePayments_Click"))
        Assert.That(pf.SortSubindexRecords(MLP2ObjectTypes.Payment, 1, Saved("A1").ObjectID).Length, Iz.EqualTo(2))
        Assert.That(Cell("A1", 4), Iz.EqualTo(Money(1009.81)))
    End Sub

    ''' <summary>After a loan job (here Manage Rates) the row shows the loan unlocked again.</summary>
    <Test>
    Public Sub ManageRatesLeavesTheRowUnlocked()
        SelectLoan("A1")
        TestSupport.AnswerDialogs(Of frmManageRates)(Sub(m) m.Close(), Sub() Run("mnuManageRates_Click"))
        Assert.That(Cell("A1", 1), Iz.EqualTo("U"))
    End Sub

    ''' <summary>
    ''' A loan whose first payment falls on its interest start, as with the wizard's default dates
    ''' (all today), is listed with its principal as balance and its first payment due.
    ''' </summary>
    <Test>
    Public Sub LoanDueOnItsInterestStartListsItsBalance()
        Dim ln As Loan = ModelTests.SmallLoan("T1")
        ln("OpenDate") = Today : ln("FirstInterest") = Today : ln("FirstPayment") = Today : ln("MaturationDate") = Today.AddMonths(11)
        NewLoan(ln)
        Run("RefreshView", False)
        SelectLoan("T1")
        Run("mnuRecalculateLoan_Click")
        Assert.That(Cell("T1", 4), Iz.EqualTo(Money(1200)))
        Assert.That(Cell("T1", 11), Iz.EqualTo(Money(106.62)))
    End Sub

    ''' <summary>
    ''' Loan > Rates > Change Rate: 24 % from 1 Mar. The row shows today's rate at once, and the
    ''' payoff on 1 Apr charges March at the new rate: 1,009.81 * 24 % * 31 / 365 = 20.58.
    ''' </summary>
    <Test>
    Public Sub RateChangeIsListedAndCharged()
        SelectLoan("A1")
        TestSupport.AnswerDialogs(Of frmRate)(
            Sub(r)
                r.nmRate.Value = 24
                r.dtEffective.Value = #3/1/2025#
                r.btnOK.PerformClick()
            End Sub, Sub() Run("mnuNewRate_Click"))
        Assert.That(Cell("A1", 8), Iz.EqualTo(FormatNumber(24, Config.RatePrecision) & "%"))
        Assert.That(PayoffOn("A1", #4/1/2025#), Iz.EqualTo(Money(1030.39)))
    End Sub

    ''' <summary>
    ''' Loan > Payoff Calculator: a payoff charges interest by the day, 1,009.81 * 12 % * 31 / 365
    ''' = 10.29 for March.
    ''' </summary>
    <Test>
    Public Sub PayoffCalculatorQuotesTheBalanceWithInterestToTheDate()
        Assert.That(PayoffOn("A1", #4/1/2025#), Iz.EqualTo(Money(1020.1)))
    End Sub

    Private Function PayoffOn(ByVal svAccount As String, ByVal dtPayoff As Date) As String
        Dim svAmount As String = Nothing
        SelectLoan(svAccount)
        TestSupport.AnswerDialogs(Of frmPayoffCalculator)(
            Sub(p)
                p.dtPayoff.Value = dtPayoff
                p.btnCalculate.PerformClick()
                svAmount = p.lblPayoffAmount.Text
                p.Close()
            End Sub, Sub() Run("mnuPayoffCalculator_Click"))
        Return svAmount
    End Function

    ''' <summary>
    ''' Loan > Close Loan (unsatisfied, on a date) hides the loan from the open list; Re-open,
    ''' confirmed, brings it back with its balance.
    ''' </summary>
    <Test>
    Public Sub CloseAndReopenLoan()
        SelectLoan("B1")
        TestSupport.AnswerDialogs(Of frmCloseConfirm)(
            Sub(c)
                c.dtClosed.Value = #12/1/2025#
                c.btnUnsatisfied.PerformClick()
            End Sub, Sub() Run("mnuCloseLoan_Click"))
        Assert.That(Row("B1"), Iz.Null)
        Dim ln As LoanObject = pf.FindRecords(MLP2ObjectTypes.Loan, "AccountNumber", "B1")(0)
        Assert.That(ln("Closed"), Iz.EqualTo(CByte(LoanClosedStatuses.Unsatisfied)))
        Assert.That(ln("CloseDate"), Iz.EqualTo(#12/1/2025#))

        f.tbbShowClosed.Pushed = True
        Run("RefreshView", False)
        Assert.That(Cell("B1", 6), Iz.EqualTo("Closed"))
        SelectLoan("B1")
        SayingYes(Sub() Run("mnuCloseLoan_Click"))
        Assert.That(Saved("B1")("Closed"), Iz.EqualTo(CByte(LoanClosedStatuses.Open)))
        Assert.That(Cell("B1", 4), Iz.EqualTo(Money(2305.63)))
    End Sub

    ''' <summary>
    ''' Loan > Delete Loan, confirmed, removes the loan with its payments, rate and fees; the other
    ''' loan stays.
    ''' </summary>
    <Test>
    Public Sub DeleteLoanRemovesItAndItsRecords()
        Dim b As Loan = CType(Row("B1").Tag, Loan)
        Dim rt As Rate = b.NewRate
        rt("Rate") = 8
        rt("EffectiveDate") = #9/1/2025#
        pf.LoanObject(0, MLP2ObjectTypes.Rate, True) = rt
        SelectLoan("B1")
        SayingYes(Sub() Run("mnuDeleteLoan_Click"))
        Assert.That(f.lvLoans.Items.Count, Iz.EqualTo(1))
        Assert.That(Row("A1"), Iz.Not.Null)
        Assert.That(pf.SortRecords(MLP2ObjectTypes.Loan).Length, Iz.EqualTo(1))
        Assert.That(pf.SortSubindexRecords(MLP2ObjectTypes.Payment, 1, b.ObjectID).Length, Iz.EqualTo(0))
        Assert.That(pf.SortSubindexRecords(MLP2ObjectTypes.Rate, 1, b.ObjectID).Length, Iz.EqualTo(0))
    End Sub

    ''' <summary>
    ''' A wizard page holds Next back while its required input is empty: the account number, and a
    ''' principal of zero.
    ''' </summary>
    <Test>
    Public Sub WizardPageKeepsNextDisabledOnEmptyRequiredField()
        Dim p1 As New frmLoanWiz1Account With {.Loan = New Loan(0)}
        Assert.That(p1.btnNext.Enabled, Iz.False)
        p1.txtAccountNumber.Text = "Z"
        Assert.That(p1.btnNext.Enabled, Iz.True)
        p1.txtAccountNumber.Text = ""
        Assert.That(p1.btnNext.Enabled, Iz.False)
        Dim p2 As New frmLoanWiz2Principal With {.Loan = ModelTests.SmallLoan("Z")}
        Assert.That(p2.btnNext.Enabled, Iz.True)
        p2.nmPrincipal.Value = 0
        Assert.That(p2.btnNext.Enabled, Iz.False)
    End Sub

    ''' <summary>
    ''' The per-loan entries, Late Fee Settings among them, are offered only with one loan selected:
    ''' with none, that handler has no loan to work on.
    ''' </summary>
    <Test>
    Public Sub LoanMenuOffersPerLoanJobsOnlyForOneSelectedLoan()
        f.lvLoans.SelectedItems.Clear()
        Assert.That(f.mnu_ln_LateFeeSettings.Visible, Iz.False)
        Assert.That(f.mnuNewPayment.Visible, Iz.False)
        SelectLoan("A1")
        Assert.That(f.mnu_ln_LateFeeSettings.Visible, Iz.True)
        Assert.That(f.mnuNewPayment.Visible, Iz.True)
    End Sub

    ''' <summary>
    ''' Other Charges > One-Time Fee: a third party's 60.00 fee charged on 15 Mar is added to the
    ''' amount due the row shows.
    ''' </summary>
    <Test>
    Public Sub OneTimeFeeIsAddedToTheListedAmountDue()
        Dim tp As New ThirdParty(0, 0)
        tp("PayableTo") = "Tp"
        pf.LoanObject(0, MLP2ObjectTypes.ThirdParty, True) = tp
        Dim nvDue As Double = Saved("A1")("AmountDue")
        SelectLoan("A1")
        TestSupport.AnswerDialogs(Of frmAdditionalFee)(
            Sub(a)
                a.ThirdParty = tp
                a.nmAmount.Value = 60
                a.calDate.SetDate(#3/15/2025#)
                a.btnSave.PerformClick()
            End Sub, Sub() Run("mnuOneTimeFee_Click"))
        Assert.That(Cell("A1", 11), Iz.EqualTo(Money(nvDue + 60)))
    End Sub

    ''' <summary>The loan summary shows the loan's status as the list does, from its next due date.</summary>
    <Test>
    Public Sub LoanSummaryShowsTheLoansStatus()
        SelectLoan("A1")
        Dim svStatus As String = Nothing
        TestSupport.AnswerDialogs(Of frmSummaryLoan)(
            Sub(s)
                For Each li As ListViewItem In s.lv.Items
                    If li.Text = "Loan Status" Then svStatus = li.SubItems(1).Text
                Next
                s.Close()
            End Sub, Sub() Run("mnuLoanSummary_Click"))
        ' Next due 1 Apr 2025: every day from then on is late, so never Current.
        Assert.That(svStatus, Iz.EqualTo(Config.EnumToName(Loan.GetStatus(#4/1/2025#, Today, LoanTypes.Fixed_Term))))
    End Sub

    ''' <summary>
    ''' Sorting a money column by a click on its header orders the amounts by value, also when the
    ''' first cell the sort compares is blank or the "- - -" of a closed loan.
    ''' </summary>
    <Test>
    Public Sub SortingAMoneyColumnOrdersByValueWhateverCellComesFirst()
        For Each svFirst As String In {"", "- - -"}
            Dim cmp As New ListViewItemComparer(0, f)
            cmp.Compare(New ListViewItem(svFirst), New ListViewItem(Money(300)))
            Assert.That(cmp.Compare(New ListViewItem(Money(1250)), New ListViewItem(Money(300))), Iz.EqualTo(1), svFirst)
        Next
    End Sub

    ''' <summary>
    ''' Payoff Calculator > Insufficient Payment: the payment priced for 15 Mar is offered and
    ''' booked on 15 Mar, not on the loan's next due date (1 Apr).
    ''' </summary>
    <Test>
    Public Sub InsufficientPayoffPaymentIsBookedOnThePayoffDate()
        SelectLoan("A1")
        Dim dtShown As Date
        TestSupport.AnswerDialogs(Of frmPayoffCalculator)(
            Sub(p)
                p.dtPayoff.Value = #3/15/2025#
                p.btnCalculate.PerformClick()
                TestSupport.AnswerDialogs(Of frmPayments)(
                    Sub(m)
                        dtShown = m.dtApplied.Value
                        m.nmPayment.Value = 500
                        m.dtReceived.Value = #3/15/2025#
                        m.btnOK.PerformClick()
                    End Sub, Sub() p.btnInsufficient.PerformClick())
                If p.Visible Then p.Close()
            End Sub, Sub() Run("mnuPayoffCalculator_Click"))
        Assert.That(dtShown, Iz.EqualTo(#3/15/2025#))
        Dim aPaid = pf.SortSubindexRecords(MLP2ObjectTypes.Payment, 1, Saved("A1").ObjectID).Where(Function(p) p("Amount") = 500).ToArray
        Assert.That(aPaid.Length, Iz.EqualTo(1))
        Assert.That(CDate(aPaid(0)("DateApplied")), Iz.EqualTo(#3/15/2025#))
    End Sub

    ''' <summary>
    ''' Other Charges > Third Party Fee, prorated: 60.00 over seven payments is saved as seven
    ''' shares that add up to the total entered (six of 8.57 and one of 8.58).
    ''' </summary>
    <Test>
    Public Sub ProratedFeeSharesAddUpToTheTotalEntered()
        Dim tp As New ThirdParty(0, 0)
        tp("PayableTo") = "Tp"
        pf.LoanObject(0, MLP2ObjectTypes.ThirdParty, True) = tp
        SelectLoan("A1")
        TestSupport.AnswerDialogs(Of frmAdditionalFeeCreate)(
            Sub(a)
                a.ThirdParty = tp
                a.cmbDate.SelectedIndex = 0
                a.rbProrated.Checked = True
                a.nmPaymentCount.Value = 7
                a.nmAmount.Value = 60
                a.btnApply.PerformClick()
            End Sub, Sub() Run("mnuThirdPartyFee_Click"))
        Dim nvTotal As Double = 0
        Dim aFees() As LoanObject = pf.SortRecords(MLP2ObjectTypes.AdditionalFee)
        For Each fee As LoanObject In aFees
            nvTotal += fee("Amount")
        Next
        Assert.That(aFees.Length, Iz.EqualTo(7))
        Assert.That(nvTotal, Iz.EqualTo(60).Within(0.001))
    End Sub

    ''' <summary>
    ''' Late Fee Settings: a fixed fee of 150.00 opens for editing, and a percent fee can be
    ''' turned into a fixed fee above 100.
    ''' </summary>
    <Test>
    Public Sub LateFeeAboveOneHundredOpensAndCanBeEntered()
        Dim fee As New LateFee(0, 0)
        fee("EffectiveDate") = #3/1/2025#
        fee("Amount") = 150
        Using d As New frmLateFeeAmount
            d.LateFee = fee
            Assert.That(d.nmAmount.Value, Iz.EqualTo(150))
        End Using
        fee.IsPercent = True
        fee("Amount") = 5
        Using d As New frmLateFeeAmount
            d.LateFee = fee
            d.rbFixed.Checked = True
            d.nmAmount.Value = 250
            Assert.That(d.LateFee("Amount"), Iz.EqualTo(250))
        End Using
    End Sub

    ''' <summary>
    ''' Loan Template > Construction: its 24 payments mature on the last due date, also when they
    ''' come every two weeks, twice a month or every quarter.
    ''' </summary>
    <Test>
    Public Sub ConstructionLoanMaturesOnItsLastDueDate()
        For Each svFrequency As String In {"Biweekly", "Semimonthly", "Quarterly"}
            Using w As New frmLWiz2Construction With {.Portfolio = pf, .Loan = New Loan(0)}
                w.txtAccountNumber.Text = "C1"
                w.nmPrincipal.Value = 1000
                w.txtBorrower1.Tag = bwr
                w.txtLender.Tag = lnd
                w.cmbFrequency.SelectedItem = svFrequency
                GetType(frmLWiz2Construction).GetMethod("WriteData", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(w, Nothing)
                Assert.That(w.Loan("MaturationDate"), Iz.EqualTo(w.Loan.DueDate(24)), svFrequency)
            End Using
        Next
    End Sub

    ''' <summary>
    ''' The loan wizard's term page: 12 semimonthly payments from 5 Sep 2024 end with February's
    ''' second payment, on the 20th, and the loan matures then.
    ''' </summary>
    <Test>
    Public Sub LoanWizardMaturesASemimonthlyLoanOnItsLastDueDate()
        Dim ln As Loan = ModelTests.SmallLoan("S1")
        ln("FirstPayment") = #9/5/2024#
        Using p As New frmLoanWiz5Term With {.Loan = ln}
            p.nmPaymentCount.Value = 12
            p.cmbFrequency.SelectedItem = "Semimonthly"
            GetType(frmLoanWiz5Term).GetMethod("WriteData", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(p, Nothing)
        End Using
        Assert.That(ln.DueDate(12), Iz.EqualTo(#2/20/2025#))
        Assert.That(ln("MaturationDate"), Iz.EqualTo(#2/20/2025#))
    End Sub
End Class
