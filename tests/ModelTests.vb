Imports System.IO
Imports NUnit.Framework
Imports Moneylender_Professional
Imports Moneylender_Professional.MLP2

''' <summary>
''' The model the jobs rest on: the loan calculator, with the portfolios and loans the other tests
''' build on.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ModelTests

    ''' <summary>A 1,200 loan at 12 % a year, 12 monthly payments, opened 1 Jan 2025.</summary>
    Public Shared Function SmallLoan(ByVal svAccount As String) As Loan
        Dim ln As New Loan(0)
        ln("AccountNumber") = svAccount
        ln("LoanType") = LoanTypes.Fixed_Term
        ln("Principal") = 1200
        ln("InitialRate") = 12
        ln("InterestType") = InterestTypes.Annual_Rate
        ln("PaymentCount") = 12
        ln("PaymentFrequency") = PaymentSchedules.Monthly
        ln("CompoundFrequency") = PaymentSchedules.Monthly
        ln("OpenDate") = #1/1/2025#
        ln("FirstInterest") = #1/1/2025#
        ln("FirstPayment") = #2/1/2025#
        ln("MaturationDate") = #1/1/2026#
        ln("RegularPayment") = 106.62
        Return ln
    End Function

    Public Shared Function NewPayment(ByVal ln As Loan, ByVal nvAmount As Double, ByVal dtApplied As Date) As Payment
        Dim pmt As Payment = ln.NewPayment
        pmt("Amount") = nvAmount
        pmt("DateApplied") = dtApplied
        pmt("DateReceived") = dtApplied
        pmt("PrincipalOnly") = PaymentTypes.Regular_Payment
        Return pmt
    End Function

    ''' <summary>A new portfolio file in a fresh folder, open.</summary>
    Public Shared Function NewPortfolio() As FilePortfolio
        Dim pf As New FilePortfolio
        pf.FileName = Path.Combine(TestSupport.NewFolder(), "Test.mlp")
        Assert.That(pf.Open(), Iz.True)
        Return pf
    End Function

    ''' <summary>
    ''' A new portfolio with one lender, joined to a main window as the program joins them: the
    ''' calculator saves through LoanCalculator.MainWindow.
    ''' </summary>
    Public Shared Function NewPortfolioWithLender(ByRef lnd As Lender) As FilePortfolio
        Dim pf As FilePortfolio = NewPortfolio()
        lnd = New Lender(0, 0)
        lnd("Company") = "Len"
        pf.LoanObject(0, MLP2ObjectTypes.Lender, True) = lnd
        LoanCalculator.MainWindow = New frmMain With {.pfl = pf}
        Return pf
    End Function

    <Test>
    Public Sub RegularPaymentFollowsTheAnnuityFormula()
        ' 1200 * 0.01 * 1.01^12 / (1.01^12 - 1) = 106.6185 -> 106.62
        Assert.That(LoanCalculator.ComputeRegularPayment(12, 1200, 12, PaymentSchedules.Monthly, PaymentSchedules.Monthly, InterestTypes.Annual_Rate), Iz.EqualTo(106.62))
        ' Without interest the principal is split evenly.
        Assert.That(LoanCalculator.ComputeRegularPayment(0, 1200, 12, PaymentSchedules.Monthly, PaymentSchedules.Monthly, InterestTypes.Annual_Rate), Iz.EqualTo(100))
    End Sub

    <Test>
    Public Sub BalanceDropsByThePrincipalPartOfAPayment()
        Dim lnd As Lender = Nothing
        Dim pf As FilePortfolio = NewPortfolioWithLender(lnd)
        Dim ln As Loan = SmallLoan("B1")
        ln("LenderID") = lnd.ObjectID
        pf.LoanObject(0, MLP2ObjectTypes.Loan, True) = ln
        pf.LoanObject(0, MLP2ObjectTypes.Payment, True) = NewPayment(ln, 106.62, #2/1/2025#)
        LoanCalculator.ComputeBalance(ln, pf, True)
        ' January's interest is 1200 * 12% / 12 = 12.00; the rest, 94.62, repays principal.
        Dim pmt As LoanObject = pf.SortSubindexRecords(MLP2ObjectTypes.Payment, 1, ln.ObjectID)(0)
        Assert.That(pmt("Interest"), Iz.EqualTo(12).Within(0.005))
        Assert.That(pmt("Principal"), Iz.EqualTo(94.62).Within(0.005))
        Dim lnSaved As LoanObject = pf.LoanObject(ln.ObjectID, MLP2ObjectTypes.Loan, False)
        Assert.That(lnSaved("Balance"), Iz.EqualTo(1105.38).Within(0.005))
        Assert.That(lnSaved("NextPayment"), Iz.EqualTo(#3/1/2025#))
        pf.Close()
    End Sub

    <Test>
    Public Sub AmortizationRepaysThePrincipalOverTheTerm()
        Dim lnd As Lender = Nothing
        Dim pf As FilePortfolio = NewPortfolioWithLender(lnd)
        Dim ln As Loan = SmallLoan("C1")
        ln("LenderID") = lnd.ObjectID
        pf.LoanObject(0, MLP2ObjectTypes.Loan, True) = ln
        Dim recs() As LoanCalculator.AmortizationOutputRecord = LoanCalculator.AmortizeToRecords(New ComputePackage(pf, ln))
        ' The opening row, then 12 payments; each month's interest is 1% of the balance before it.
        Assert.That(recs.Length, Iz.EqualTo(13))
        Assert.That(recs(2).PaymentDate, Iz.EqualTo(#3/1/2025#))
        Assert.That(recs(2).InterestThisPayment, Iz.EqualTo(11.05).Within(0.005))
        Assert.That(recs(2).PrincipalThisPayment, Iz.EqualTo(95.57).Within(0.005))
        Assert.That(recs(12).ResultingBalance, Iz.EqualTo(0).Within(0.005))
        pf.Close()
    End Sub

    <Test>
    Public Sub FlexibleLoanCountsAPaymentBeforeFirstInterestOnce()
        Dim lnd As Lender = Nothing
        Dim pf As FilePortfolio = NewPortfolioWithLender(lnd)
        Dim ln As Loan = SmallLoan("F1")
        ln("LenderID") = lnd.ObjectID
        ln("LoanType") = LoanTypes.FlexiblePayment
        ln("FirstInterest") = #1/15/2025#
        pf.LoanObject(0, MLP2ObjectTypes.Loan, True) = ln
        pf.LoanObject(0, MLP2ObjectTypes.Payment, True) = NewPayment(ln, 100, #1/10/2025#)
        LoanCalculator.ComputeBalance(ln, pf, True)
        ' No interest has accrued by 10 Jan, so the 100 repays principal, once.
        Dim lnSaved As LoanObject = pf.LoanObject(ln.ObjectID, MLP2ObjectTypes.Loan, False)
        Assert.That(lnSaved("PrincipalRepaid"), Iz.EqualTo(100).Within(0.005))
        pf.Close()
    End Sub

    <Test>
    Public Sub MissedPaymentDrawsALateFeeWhenInterestCompoundsQuarterly()
        Dim lnd As Lender = Nothing
        Dim pf As FilePortfolio = NewPortfolioWithLender(lnd)
        Dim ln As Loan = SmallLoan("Q1")
        ln("LenderID") = lnd.ObjectID
        ln("CompoundWithPayment") = False
        ln("CompoundFrequency") = PaymentSchedules.Quarterly
        ln("LateFee") = 10
        pf.LoanObject(0, MLP2ObjectTypes.Loan, True) = ln
        LoanCalculator.ComputeBalance(ln, pf, True)
        ' Nothing was paid, so each monthly due date before maturity (1 Feb to 1 Dec) draws 10.
        Dim lnSaved As LoanObject = pf.LoanObject(ln.ObjectID, MLP2ObjectTypes.Loan, False)
        Assert.That(lnSaved("LateFeesAssessed"), Iz.EqualTo(110).Within(0.005))
        pf.Close()
    End Sub

    ''' <summary>
    ''' A 500 principal payment on 15 Feb, with 10 % charged on payments above those due: 106.62 +
    ''' 500 paid against 213.24 due leaves 393.38 of excess, so 39.34 is charged, also when payoff
    ''' figures are asked for, whose penalties are only previewed.
    ''' </summary>
    <Test>
    Public Sub PayoffPreviewLeavesALaterPrepaymentPenaltyWhole()
        Dim lnd As Lender = Nothing
        Dim pf As FilePortfolio = NewPortfolioWithLender(lnd)
        Dim ln As Loan = SmallLoan("P1")
        ln("LenderID") = lnd.ObjectID
        For Each svKind As String In {"Part", "Full"}
            ln("Penalty" & svKind & "Enabled") = True
            ln("Penalty" & svKind & "Method") = PrepaymentPenaltyTypes.Percent_of_Excess_Payments
            ln("Penalty" & svKind & "Variable") = 10
            ln("Penalty" & svKind & "Expires") = #1/1/2030#
        Next
        pf.LoanObject(0, MLP2ObjectTypes.Loan, True) = ln
        pf.LoanObject(0, MLP2ObjectTypes.Payment, True) = NewPayment(ln, 106.62, #2/1/2025#)
        Dim pmt As Payment = NewPayment(ln, 500, #2/15/2025#)
        pmt("PrincipalOnly") = PaymentTypes.Principal_Payment
        pf.LoanObject(0, MLP2ObjectTypes.Payment, True) = pmt
        Dim pkg As New ComputePackage(pf, ln)
        pkg.bPayoff = True
        pkg.PayoffCount = 1
        pkg.dtPayoff(0) = #12/1/2025#
        LoanCalculator.ComputeBalance(pkg, False)
        Dim svCharges = pkg.arRpt.Where(Function(r) r.Description = "Prepayment/Payoff Charge").Select(Function(r) r.ChargeDate.ToString("MM/dd") & " " & r.Amount.ToString("0.00"))
        Assert.That(svCharges, Iz.EqualTo({"02/15 39.34"}))
        pf.Close()
    End Sub

    ''' <summary>
    ''' The 1,200 loan from 1 Jan, paid from 1 Feb on the 1st and 16th and compounded twice a month
    ''' on its own schedule: the first row takes January's two half-months, 2 x 6.00, each later
    ''' row one half-month, 0.5 % of the balance before it (1,158.82, then 1,111.43).
    ''' </summary>
    <Test>
    Public Sub SemimonthlyCompoundingOnItsOwnScheduleTakesOneHalfMonthARow()
        Dim lnd As Lender = Nothing
        Dim pf As FilePortfolio = NewPortfolioWithLender(lnd)
        Dim ln As Loan = SmallLoan("S1")
        ln("LenderID") = lnd.ObjectID
        ln("PaymentCount") = 24
        ln("PaymentFrequency") = PaymentSchedules.Semimonthly
        ln("CompoundFrequency") = PaymentSchedules.Semimonthly
        ln("CompoundWithPayment") = False
        ln("MaturationDate") = #1/16/2026#
        ln("RegularPayment") = 53.18
        pf.LoanObject(0, MLP2ObjectTypes.Loan, True) = ln
        Dim recs() As LoanCalculator.AmortizationOutputRecord = LoanCalculator.AmortizeToRecords(New ComputePackage(pf, ln))
        Assert.That(recs.Select(Function(r) r.PaymentDate).Take(4), Iz.EqualTo({#1/1/2025#, #2/1/2025#, #2/16/2025#, #3/1/2025#}))
        Assert.That(recs.Select(Function(r) r.InterestThisPayment).Skip(1).Take(3), Iz.EqualTo({12, 5.79, 5.56}).Within(0.005))
        pf.Close()
    End Sub

    ''' <summary>
    ''' The loan compounded quarterly, with its regular payment raised to 110 from 1 April: as of 15
    ''' March the dues of 1 February and 1 March are 106.62 each, so 213.24 plus the 110 of 1 April
    ''' is due.
    ''' </summary>
    <Test>
    Public Sub QuarterlyCompoundingDuesThePaymentInEffectOnEachDueDate()
        Dim lnd As Lender = Nothing
        Dim pf As FilePortfolio = NewPortfolioWithLender(lnd)
        Dim ln As Loan = SmallLoan("Q1")
        ln("LenderID") = lnd.ObjectID
        ln("CompoundWithPayment") = False
        ln("CompoundFrequency") = PaymentSchedules.Quarterly
        pf.LoanObject(0, MLP2ObjectTypes.Loan, True) = ln
        Dim rp As New RegularPayment(0, 0)
        rp("LoanID") = ln.ObjectID : rp("EffectiveDate") = #4/1/2025# : rp("Amount") = 110
        pf.LoanObject(0, MLP2ObjectTypes.RegularPayment, True) = rp
        Dim pkg As New ComputePackage(pf, ln) With {.OverrideDate = #3/15/2025#}
        LoanCalculator.ComputeBalance(pkg, False)
        Assert.That(pkg.ln("AmountDue"), Iz.EqualTo(323.24).Within(0.005))
        pf.Close()
    End Sub
End Class
