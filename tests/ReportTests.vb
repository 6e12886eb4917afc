Imports System.IO
Imports System.Drawing.Printing
Imports System.Reflection
Imports NUnit.Framework
Imports Moneylender_Professional
Imports Moneylender_Professional.MLP2

''' <summary>
''' Reports, their CSV exports, statements and tax forms, run from the main window's menus on a
''' small portfolio whose figures are worked out in the comments.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ReportTests

    Private Const BF As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>
    ''' Lenders "Len" and "L2", borrowers Bo, Ann and Do, Cy, third party TP. Loan A1 (Len): 1,200
    ''' at 12 % from 1 Jan 2025, paid 106.62 on 1 Feb and 1 Mar, rate 6 % from 1 Mar, regular
    ''' payment 110 from 1 Apr, fees of 25 on 15 Feb and 15 May. Loan A2 (L2, half held by Len):
    ''' 2,400 at 12 %, paid 213.24 on 1 Feb. nvYears moves every date; nvExtra adds loans X1..Xn
    ''' with one payment each (X1: 360 payments of 12.34, paid 60 times) to fill several pages.
    ''' </summary>
    Public Shared Function Portfolio(ByRef ln1 As Loan, ByRef ln2 As Loan, Optional ByVal nvExtra As Integer = 0, Optional ByVal nvYears As Integer = 0) As FilePortfolio
        Dim Y As Func(Of Date, Date) = Function(d) d.AddYears(nvYears)
        Dim lnd As Lender = Nothing
        Dim pf As FilePortfolio = ModelTests.NewPortfolioWithLender(lnd)
        Dim lnd2 As New Lender(0, 0)
        lnd2("Company") = "L2"
        pf.LoanObject(0, MLP2ObjectTypes.Lender, True) = lnd2
        Dim bw1 As New Borrower(0, 0), bw2 As New Borrower(0, 0)
        bw1("FirstName") = "Ann" : bw1("LastName") = "Bo"
        bw2("FirstName") = "Cy" : bw2("LastName") = "Do"
        pf.LoanObject(0, MLP2ObjectTypes.Borrower, True) = bw1
        pf.LoanObject(0, MLP2ObjectTypes.Borrower, True) = bw2
        Dim tp As New ThirdParty(0, 0)
        tp("Company") = "TP"
        pf.LoanObject(0, MLP2ObjectTypes.ThirdParty, True) = tp
        Dim NewLoan As Func(Of String, Long, Long, Loan) =
            Function(svAccount, nvLender, nvBorrower)
                Dim ln As Loan = ModelTests.SmallLoan(svAccount)
                For Each svField As String In {"OpenDate", "FirstInterest", "FirstPayment", "MaturationDate"}
                    ln(svField) = Y(ln(svField))
                Next
                ln("LenderID") = nvLender : ln("Borrower1") = nvBorrower
                Return ln
            End Function

        ln1 = NewLoan("A1", lnd.ObjectID, bw1.ObjectID)
        pf.LoanObject(0, MLP2ObjectTypes.Loan, True) = ln1
        pf.LoanObject(0, MLP2ObjectTypes.Payment, True) = ModelTests.NewPayment(ln1, 106.62, Y(#2/1/2025#))
        pf.LoanObject(0, MLP2ObjectTypes.Payment, True) = ModelTests.NewPayment(ln1, 106.62, Y(#3/1/2025#))
        Dim rt As Rate = ln1.NewRate
        rt("EffectiveDate") = Y(#3/1/2025#) : rt("Rate") = 6
        pf.LoanObject(0, MLP2ObjectTypes.Rate, True) = rt
        Dim rp As New RegularPayment(0, 0)
        rp("LoanID") = ln1.ObjectID : rp("EffectiveDate") = Y(#4/1/2025#) : rp("Amount") = 110
        pf.LoanObject(0, MLP2ObjectTypes.RegularPayment, True) = rp
        For Each dtFee As Date In {#2/15/2025#, #5/15/2025#}
            Dim af As New AdditionalFee(0, 0)
            af("LoanID") = ln1.ObjectID : af("ThirdPartyID") = tp.ObjectID : af("Amount") = 25 : af("DateCharged") = Y(dtFee)
            pf.LoanObject(0, MLP2ObjectTypes.AdditionalFee, True) = af
        Next

        ln2 = NewLoan("A2", lnd2.ObjectID, bw2.ObjectID)
        ln2("Principal") = 2400 : ln2("RegularPayment") = 213.24
        pf.LoanObject(0, MLP2ObjectTypes.Loan, True) = ln2
        pf.LoanObject(0, MLP2ObjectTypes.Payment, True) = ModelTests.NewPayment(ln2, 213.24, Y(#2/1/2025#))
        Dim la As New LenderAssociation2(0, 0)
        la("LoanID") = ln2.ObjectID : la("LenderID") = lnd.ObjectID : la("PercentInterest") = 50
        la("AssociatedDate") = Y(#1/1/2025#) : la("DissociatedDate") = Y(#1/1/2030#) : la("PricePaid") = 1200 : la("DiscountRatio") = 1
        pf.LoanObject(0, MLP2ObjectTypes.LenderAssociation2, True) = la
        ln1 = pf.CalculateLoan(ln1.ObjectID)
        ln2 = pf.CalculateLoan(ln2.ObjectID)

        For i As Integer = 1 To nvExtra
            Dim lx As Loan = NewLoan("X" & i, If(i Mod 2 = 0, lnd.ObjectID, lnd2.ObjectID), bw1.ObjectID)
            If i = 1 Then lx("PaymentCount") = 360 : lx("MaturationDate") = Y(#1/1/2055#) : lx("RegularPayment") = 12.34
            pf.LoanObject(0, MLP2ObjectTypes.Loan, True) = lx
            For n As Integer = 1 To If(i = 1, 60, 1)
                pf.LoanObject(0, MLP2ObjectTypes.Payment, True) = ModelTests.NewPayment(lx, lx("RegularPayment"), Y(#1/1/2025#).AddMonths(n))
            Next
            pf.CalculateLoan(lx.ObjectID)
        Next
        Return pf
    End Function

    ''' <summary>The main window on the portfolio, with loan ln selected in the list.</summary>
    Public Shared Function MainWindowOn(ByVal pf As FilePortfolio, ByVal ln As Loan) As frmMain
        Dim f As New frmMain
        f.Show()
        f.pfl = pf
        GetType(frmMain).GetMethod("RefreshView", BF).Invoke(f, {False})
        For Each it As ListViewItem In f.lvLoans.Items
            it.Selected = (CType(it.Tag, Loan).ObjectID = ln.ObjectID)
        Next
        Return f
    End Function

    ''' <summary>
    ''' Every page the document prints, each drawn on a letter-size bitmap at 100 dpi as a printer
    ''' draws it (this machine has no printer, so the preview controller can't run).
    ''' </summary>
    Public Shared Function Pages(ByVal pd As PrintDocument) As List(Of Bitmap)
        Dim aPages As New List(Of Bitmap)
        Dim pg As PrintPageEventArgs
        Dim ea As New PrintEventArgs
        GetType(PrintDocument).GetMethod("OnBeginPrint", BF).Invoke(pd, {ea})
        If ea.Cancel Then Return aPages
        Do
            Dim bmp As New Bitmap(850, 1100)
            bmp.SetResolution(100, 100)
            aPages.Add(bmp)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                pg = New PrintPageEventArgs(g, New Rectangle(0, 0, 850, 1100), New Rectangle(0, 0, 850, 1100), Nothing)
                GetType(PrintDocument).GetMethod("OnPrintPage", BF).Invoke(pd, {pg})
            End Using
        Loop While pg.HasMorePages AndAlso Not pg.Cancel AndAlso aPages.Count < 100
        GetType(PrintDocument).GetMethod("OnEndPrint", BF).Invoke(pd, {New PrintEventArgs})
        Return aPages
    End Function

    ''' <summary>
    ''' Runs work answering its message boxes with OK and its file dialogs with svSaveAs; returns
    ''' the messages' texts.
    ''' </summary>
    Public Shared Function Answering(ByVal svSaveAs As String, ByVal work As Action) As List(Of String)
        Dim svTexts As New List(Of String)
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     If f.GetType.Name = "MessageBoxForm" AndAlso f.Visible Then
                                         svTexts.Add(CStr(f.GetType.GetField("msgbox_text", BF).GetValue(f)))
                                         f.DialogResult = DialogResult.OK
                                         Exit For
                                     ElseIf f.GetType.Name = "DialogForm" AndAlso f.Visible Then
                                         Dim dlg As Object = f.GetType.GetField("owner", BF).GetValue(f)
                                         CType(GetType(FileDialog).GetField("fileNameComboBox", BF).GetValue(dlg), ComboBox).Text = svSaveAs
                                         CType(GetType(FileDialog).GetField("openSaveButton", BF).GetValue(dlg), Button).PerformClick()
                                         Exit For
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Try
            work()
        Finally
            tmr.Stop()
        End Try
        Return svTexts
    End Function

    ''' <summary>
    ''' The report's CSV as its Export button writes it, for loan ln (or the portfolio) from
    ''' dtFirst to dtLast (dtFirst alone is the target date of the arrears report); with bPreview
    ''' after its pages are drawn as the Preview tab draws them.
    ''' </summary>
    Public Shared Function ExportCsv(ByVal pf As FilePortfolio, ByVal ln As Loan, ByVal rt As ReportTypes, ByVal dtFirst As Date, ByVal dtLast As Date, Optional ByVal bPreview As Boolean = False) As String()
        Dim svCsv As String = Path.Combine(TestSupport.NewFolder(), "r.csv")
        Dim r As New frmReport With {.ReportType = rt, .Portfolio = pf, .Text = "T"}
        If ln IsNot Nothing Then r.ReportObject = ln
        r.Show()
        r.FirstDate = dtFirst : r.LastDate = dtLast
        If bPreview Then GetType(frmReport).GetMethod("SetupForm", BF).Invoke(r, Nothing) : Pages(r.pdReport)
        Dim svMsgs As List(Of String) = Answering(svCsv, Sub() r.btnExport.PerformClick())
        r.Close()
        Assert.That(svMsgs, Iz.EqualTo({"Export Successful!"}))
        Return File.ReadAllLines(svCsv)
    End Function

    Private Shared ReadOnly svReportMenus() As String = {"mnuReportLoanDetail", "mnuPaymentDetailNotes", "mnuPaymentDetailNoRate",
        "mnuExtendedPaymentDetail", "mnuReportLoanStatus", "mnuAmortizationSchedule", "mnuAmortizationScheduleTotals",
        "mnuReportPrincipalBalanceLedger", "mnuLoanTPFeeReport", "mnuCompleteAccountingReport", "mnuIncomeAnalysis", "mnuCashFlow",
        "mnuSOL_Principal", "mnuSOL_Accumulated", "mnuReportLoanCreation", "mnuReportCreationDateCreated", "mnuReportLoanClosure",
        "mnuReceivablesReport", "mnuAgingReport", "mnuArrearsReport", "mnuReceipts", "mnuPortfolioSnapshot", "mnuLoanYields",
        "mnuReportLoanTotals", "mnuCollectionsReport", "mnuComplexIncomeAnalysis", "mnuComplexCashFlow", "mnuComplexSOL",
        "mnuReportComplexLoanTotals", "mnuInvestmentAnalysis", "mnuInterestEarned", "mnuPaymentsDueReport", "mnuControlReport",
        "mnuReportBorrowerList", "mnuDisbursalsAndAvailableCredit", "mnuDisbursalsAndPayments"}

    ''' <summary>
    ''' Opens each report of the Reports menu from the main window (loan ln selected) over 2025,
    ''' draws all its pages as Print does and, where offered, exports it. One line a report: its
    ''' pages and CSV lines, its messages, or its error. With svOut the pages are saved as PNG.
    ''' </summary>
    Public Shared Function RunReports(ByVal pf As FilePortfolio, ByVal ln As Loan, Optional ByVal svOut As String = Nothing) As List(Of String)
        Dim f As frmMain = MainWindowOn(pf, ln)
        Dim svCsv As String = Path.Combine(TestSupport.NewFolder(), "r.csv")
        Dim svResults As New List(Of String)
        For Each svMenu As String In svReportMenus
            Dim svResult As String = Nothing
            Dim bBusy As Boolean = False
            Dim svMsgs As List(Of String) = Answering(svCsv, Sub() TestSupport.AnswerDialogs(Of frmReport)(
                Sub(r)
                    If bBusy Then Exit Sub
                    bBusy = True
                    Try
                        If r.ReportType = ReportTypes.Arrears OrElse r.ReportType = ReportTypes.LoanControlReport Then
                            r.FirstDate = #6/30/2025#
                        ElseIf r.ReportType = ReportTypes.InterestEarned Then
                            r.FirstDate = #1/1/2025# : r.LastDate = #12/31/2026#
                        ElseIf Not r.rbOpenMaturity.Checked Then
                            r.rbCustom.Checked = True
                            r.FirstDate = #1/1/2025# : r.LastDate = #12/31/2025#
                        End If
                        GetType(frmReport).GetMethod("SetupForm", BF).Invoke(r, Nothing)
                        Dim aPages As List(Of Bitmap) = Pages(r.pdReport)
                        For i As Integer = 0 To aPages.Count - 1
                            If svOut IsNot Nothing Then aPages(i).Save(Path.Combine(svOut, svMenu & "_" & i & ".png"), Imaging.ImageFormat.Png)
                        Next
                        svResult = svMenu & ": " & aPages.Count & " pages"
                        If r.btnExport.Visible Then
                            File.Delete(svCsv)
                            r.btnExport.PerformClick()
                            svResult &= ", " & File.ReadAllLines(svCsv).Length & " CSV lines"
                        End If
                    Catch ex As Exception
                        svResult = svMenu & " FAILED: " & If(ex.InnerException, ex).ToString
                    End Try
                    r.DialogResult = DialogResult.Cancel
                End Sub, Sub() GetType(frmMain).GetMethod(svMenu & "_Click", BF).Invoke(f, {Nothing, EventArgs.Empty})))
            svResults.Add(svResult & If(svMsgs.Count > 0, " MSG: " & String.Join(" | ", svMsgs), ""))
        Next
        f.Close()
        Return svResults
    End Function

    ''' <summary>
    ''' Every report of the menu draws all its pages (several for the longer ones on 72 loans) and
    ''' exports, without an error.
    ''' </summary>
    <Test>
    Public Sub EveryReportOfTheMenuDrawsAllItsPagesAndExports()
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2, 70)
        Dim svResults As List(Of String) = RunReports(pf, pf.SortRecords(MLP2ObjectTypes.Loan).First(Function(l) l("AccountNumber") = "X1"))
        Assert.That(svResults.Where(Function(s) s.Contains("FAILED") OrElse Not s.Contains(" pages")), Iz.Empty)
        ' The page counts depend on the fonts; more than one page is what the long reports must reach.
        Assert.That(svResults, Has.Some.Match("^mnuAmortizationSchedule: ([2-9]|\d\d+) pages"))
        Assert.That(svResults, Has.Some.Match("^mnuPaymentsDueReport: ([2-9]|\d\d+) pages, 803 CSV lines"))
        Assert.That(svResults.Where(Function(s) s.Contains("CSV lines")).Count, Iz.EqualTo(20))
    End Sub

    ''' <summary>
    ''' Payment detail (extended, exported after the preview): A1's two payments, numbered 1 and 2
    ''' as in the preview, the first fee paid from the second payment: 106.62 - 11.05 interest - 25
    ''' fee = 70.57 principal, balance 1,105.38 - 70.57 = 1,034.81; amounts written without
    ''' grouping so each is one cell.
    ''' </summary>
    <Test>
    Public Sub PaymentDetailListsEachPaymentsSplitAndTotals()
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2)
        Dim svCsv() As String = ExportCsv(pf, ln1, ReportTypes.ExtendedPaymentDetail, #1/1/2025#, #12/31/2025#, True)
        Assert.That(svCsv, Has.Member("""Current Balance"",1034.81"))
        ' The regular payment in force at the report's end: 110 from 1 Apr.
        Assert.That(svCsv, Has.Member("""Regular Payment"",110.00"))
        Assert.That(svCsv.Where(Function(s) s.Contains("""OK""")).Select(Function(s) s.Substring(s.IndexOf("""OK""") + 5)),
                    Iz.EqualTo({"106.62,0,0,0,94.62,12,1105.38,""""", "106.62,25,0,0,70.57,11.05,1034.81,"""""}))
        Assert.That(svCsv, Has.Member(",""Totals"",,,213.24,25,0,0,165.19,23.05,,"))
        Assert.That(svCsv.Where(Function(s) s.Contains("""OK""")).Select(Function(s) Split(s, ",")(0)), Iz.EqualTo({"1", "2"}))
    End Sub

    ''' <summary>
    ''' Amortization with totals: A1's schedule after its rate change (6 % from March) and its
    ''' regular payment change (110 from April): 2 x 106.62 + 9 x 110 + a last 40.57 = 1,243.81,
    ''' of which 1,200 principal and 43.81 interest, on one page of 12 rows.
    ''' </summary>
    <Test>
    Public Sub AmortizationScheduleTotalsTheScheduledPayments()
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2)
        Dim r As New frmReport With {.ReportType = ReportTypes.AmortizationScheduleTotals, .Portfolio = pf, .ReportObject = ln1, .Text = "T"}
        r.Show()
        Assert.That(r.FirstDate, Iz.EqualTo(#1/1/2025#))
        GetType(frmReport).GetMethod("SetupForm", BF).Invoke(r, Nothing)
        Assert.That(Pages(r.pdReport).Count, Iz.EqualTo(1))
        r.Close()
        Dim amtz() As Object = GetType(Reporting).GetField("amtz", BF).GetValue(Nothing)
        Assert.That(CDate(amtz(0)(2)), Iz.EqualTo(#3/1/2025#))
        ' March: 1,105.38 x 6 % / 12 = 5.53 interest, 101.09 principal.
        Assert.That(amtz(5)(2), Iz.EqualTo(5.53).Within(0.005))
        Assert.That(amtz(6)(2), Iz.EqualTo(101.09).Within(0.005))
        Dim nvTotals() As Double = GetType(Reporting).GetField("nvTotals", BF).GetValue(Nothing)
        Assert.That(nvTotals(2), Iz.EqualTo(1243.81).Within(0.005))
        Assert.That(nvTotals(3), Iz.EqualTo(43.81).Within(0.005))
        Assert.That(nvTotals(4), Iz.EqualTo(1200).Within(0.005))
    End Sub

    ''' <summary>
    ''' Summary of loans for 2025, one section a lender: what each loan received and its split,
    ''' A1's other fees (the 25 fee paid in March), and the portfolio total of both.
    ''' </summary>
    <Test>
    Public Sub SummaryOfLoansSumsEachLoansPaymentsByLender()
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2)
        Dim svCsv() As String = ExportCsv(pf, Nothing, ReportTypes.SummaryOfLoans, #1/1/2025#, #12/31/2025#)
        Assert.That(svCsv, Has.Member("""A2"",""Do C"",213.24,189.24,24,0,0,2210.76,""SVR"""))
        Assert.That(svCsv, Has.Member("""A1"",""Bo A"",213.24,165.19,23.05,0,25,1034.81,""SVR"""))
        Assert.That(svCsv, Has.Member("""Portfolio Total"","""",426.48,354.43,47.05,0,25,3245.57,"""""))
    End Sub

    ''' <summary>
    ''' Income analysis by month and gross receipts for 2025: February brings 106.62 (A1) and
    ''' 213.24 (A2), March 106.62 with A1's 25 fee; the receipts total all three, 426.48.
    ''' </summary>
    <Test>
    Public Sub IncomeAnalysisAndReceiptsSumThePaymentsOfThePeriod()
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2)
        Dim svCsv() As String = ExportCsv(pf, Nothing, ReportTypes.IncomeAnalysis, #1/1/2025#, #12/31/2025#)
        Assert.That(svCsv, Has.Member("""02/01/2025 to 02/28/2025"",319.86,283.86,36,0,0"))
        Assert.That(svCsv, Has.Member("""03/01/2025 to 03/31/2025"",106.62,70.57,11.05,0,25"))
        Assert.That(svCsv.Last, Iz.EqualTo("""01/01/2025 to 12/31/2025"",426.48,354.43,47.05,0,25"))
        svCsv = ExportCsv(pf, Nothing, ReportTypes.Receipts, #1/1/2025#, #12/31/2025#)
        Assert.That(svCsv.Where(Function(s) s.StartsWith("""02/01/2025""")).Count, Iz.EqualTo(2))
        Assert.That(svCsv.Last, Iz.EqualTo("""Total Receipts"",426.48,,,"))
    End Sub

    ''' <summary>
    ''' Arrears on 30 June 2025: A2 last paid for February, so it is 121 days behind its 1 March
    ''' due date and owes five payments of 213.24 (March to the next due date, 1 July). A1 owes
    ''' 490.00 then, also as a flexible-payment loan.
    ''' </summary>
    <TestCase(LoanTypes.Fixed_Term), TestCase(LoanTypes.FlexiblePayment)>
    Public Sub ArrearsShowsHowFarEachLoanIsBehind(ByVal ltType As LoanTypes)
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2)
        ln1("LoanType") = ltType
        pf.LoanObject(ln1.ObjectID, MLP2ObjectTypes.Loan, True) = ln1
        Dim svCsv() As String = ExportCsv(pf, Nothing, ReportTypes.Arrears, #6/30/2025#, #6/30/2025#)
        Assert.That(svCsv, Has.Member("""Target Date"",""06/30/2025"""))
        Assert.That(svCsv, Has.Member("""A2"",""Do, Cy"",""121 days"",2210.76,0.00,0.00,112.78,953.42,1066.20"))
        ' A1: 90 days behind its 1 April due date; its unpaid May fee shows as other fees.
        Assert.That(svCsv.First(Function(s) s.StartsWith("""A1""")), Does.StartWith("""A1"",""Bo, Ann"",""90 days"",1034.81,25.00,").And.EndWith(",490.00"))
    End Sub

    ''' <summary>
    ''' Len holds half of L2's loan A2: the multi-lender income gives each lender its share of
    ''' A2's February payment (106.62 = 94.62 principal + 12 interest) and totals the portfolio
    ''' by month; the investment analysis shows Len's 1,200 bought and 94.62 recovered; payments
    ''' due list both lenders.
    ''' </summary>
    <Test>
    Public Sub MultiLenderReportsSplitALoanBetweenItsLenders()
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2)
        Dim svCsv() As String = ExportCsv(pf, Nothing, ReportTypes.ComplexIncomeAnalysis, #1/1/2025#, #12/31/2025#)
        Dim nvLen As Integer = Array.IndexOf(svCsv, "Len")
        Assert.That(Array.IndexOf(svCsv, """02/01/2025 to 02/28/2025"",106.62,94.62,12,0,0"), Iz.LessThan(nvLen).And.GreaterThan(0))
        Assert.That(Array.IndexOf(svCsv, """02/01/2025 to 02/28/2025"",213.24,189.24,24,0,0", nvLen), Iz.GreaterThan(nvLen))
        Assert.That(svCsv, Has.Member("""02/01/2025 to 02/28/2025"",319.86,283.86,36,0,0"))
        Assert.That(svCsv.Last, Iz.EqualTo("""Portfolio Total"",426.48,354.43,47.05,0,25"))
        svCsv = ExportCsv(pf, Nothing, ReportTypes.InvestmentAnalysis, #1/1/2025#, #12/31/2025#)
        Assert.That(svCsv, Has.Some.StartsWith("""A2"",""Do, C"",1200,94.62,1105.38,12,"))
        svCsv = ExportCsv(pf, Nothing, ReportTypes.PaymentDue, #1/1/2025#, #12/31/2025#)
        Assert.That(svCsv, Has.Member("""Do, Cy"",""A2"",""12/01/2025"",213.24"))
        Assert.That(svCsv, Has.Member("""Bo, Ann"",""A1"",""12/01/2025"",110"))
    End Sub

    Private Shared Function NewTemplate(ByVal pf As FilePortfolio, ByVal svTitle As String, ByVal vt As VoucherTypes, ByVal svText As String) As Template
        Dim tmp As New Template(0, 0)
        tmp("Title") = svTitle : tmp("VoucherType") = vt : tmp("PaperType") = PaperTypes.Letter
        tmp("PageWidth") = 850 : tmp("PageHeight") = 1100
        pf.LoanObject(0, MLP2ObjectTypes.Template, True) = tmp
        Dim tb As New TemplateTextBox(0)
        tb("TemplateID") = tmp.ObjectID : tb("Left") = 50 : tb("Top") = 50 : tb("Width") = 700 : tb("Height") = 200
        tb("Text") = svText
        pf.LoanObject(0, MLP2ObjectTypes.TemplateTextBox, True) = tb
        Return tmp
    End Function

    ''' <summary>
    ''' Servicing > Print Statements for the selected loan A1: the statement's tags hold A1's
    ''' figures and its question is asked; a payment voucher from February to April prints one
    ''' page a due date, the last at April's 6 % rate and 110 payment.
    ''' </summary>
    <Test>
    Public Sub StatementFillsItsTagsFromTheSelectedLoan()
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2)
        Const svTags As String = "<LoanAccountNumber>|<LoanBalance>|<Borrower1FormattedName>|<LenderCompany>|<LoanCurrentRate>|<LoanRegularPayment>"
        NewTemplate(pf, "Stm", VoucherTypes.Individual_Loans, svTags & " <AskQuestion>Q1</AskQuestion>")
        NewTemplate(pf, "Vch", VoucherTypes.Individual_Payments, svTags)
        Dim f As frmMain = MainWindowOn(pf, ln1)
        For Each svTitle As String In {"Stm", "Vch"}
            Dim bBusy As Boolean = False
            Dim nvPages, nvAsked As Integer
            Dim svFilled As String = Nothing
            TestSupport.AnswerDialogs(Of frmPrintTemplate)(
                Sub(p)
                    If bBusy Then Exit Sub
                    bBusy = True
                    For Each o As Object In p.cmbTemplates.Items
                        If o("Title") = svTitle Then p.cmbTemplates.SelectedItem = o
                    Next
                    p.cmbRecipients.SelectedIndex = 0
                    p.dtStart.Value = #2/1/2025# : p.dtEnd.Value = #4/1/2025#
                    nvAsked = TestSupport.AnswerDialogs(Of frmAnswerQuestion)(
                        Sub(q)
                            q.txtAnswer.Text = "42"
                            q.DialogResult = DialogResult.OK
                        End Sub,
                        Sub()
                            Assert.That(GetType(frmPrintTemplate).GetMethod("InitializePage", BF).Invoke(p, Nothing), Iz.True)
                            nvPages = Pages(TemplateText.Doc).Count
                        End Sub)
                    svFilled = TemplateText.ReplaceTags(svTags)
                    p.DialogResult = DialogResult.Cancel
                End Sub, Sub() GetType(frmMain).GetMethod("mnuPrinting_Click", BF).Invoke(f, {Nothing, EventArgs.Empty}))
            If svTitle = "Stm" Then
                Assert.That(nvPages, Iz.EqualTo(1))
                Assert.That(nvAsked, Iz.EqualTo(1))
                Assert.That(svFilled, Iz.EqualTo("A1|$1,034.81|Ann Bo|Len|6.000%|$110.00"))
            Else
                Assert.That(nvPages, Iz.EqualTo(3))
                Assert.That(svFilled, Iz.EqualTo("A1|$1,034.81|Ann Bo|Len|6.000%|$110.00"))
            End If
        Next
        f.Close()
    End Sub

    ''' <summary>
    ''' Servicing > Historical Statement for A1 on 30 June 2025: the statement is figured as of
    ''' that date, when A1 owed 490.00 (see the arrears test), not as of today; also when A1 is a
    ''' flexible-payment loan, or a variable loan, whose balance on 15 February leaves out the
    ''' payment of 1 March.
    ''' </summary>
    <TestCase(LoanTypes.Fixed_Term, "2025-06-30", "<LoanAmountDue>", "$490.00"), TestCase(LoanTypes.FlexiblePayment, "2025-06-30", "<LoanAmountDue>", "$490.00"),
     TestCase(LoanTypes.Variable, "2025-02-15", "<LoanBalance>", "$1,105.61")>
    Public Sub HistoricalStatementIsFiguredAsOfItsDate(ByVal ltType As LoanTypes, ByVal svDate As String, ByVal svTag As String, ByVal svOwed As String)
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2)
        ln1("LoanType") = ltType
        pf.LoanObject(ln1.ObjectID, MLP2ObjectTypes.Loan, True) = ln1
        NewTemplate(pf, "Stm", VoucherTypes.Individual_Loans, svTag)
        Dim f As frmMain = MainWindowOn(pf, ln1)
        Dim nvPages As Integer
        Dim svFilled As String = Nothing
        TestSupport.AnswerDialogs(Of frmHistoricalTemplate)(
            Sub(h)
                h.cmbTemplate.SelectedIndex = 0
                h.dtTarget.Value = Date.Parse(svDate, Globalization.CultureInfo.InvariantCulture)
                Assert.That(GetType(frmHistoricalTemplate).GetMethod("InitializePage", BF).Invoke(h, Nothing), Iz.True)
                nvPages = Pages(TemplateText.Doc).Count
                svFilled = TemplateText.ReplaceTags(svTag)
                h.DialogResult = DialogResult.Cancel
            End Sub, Sub() GetType(frmMain).GetMethod("mnuHistoricalStatement_Click", BF).Invoke(f, {Nothing, EventArgs.Empty}))
        f.Close()
        Assert.That(nvPages, Iz.EqualTo(1))
        Assert.That(svFilled, Iz.EqualTo(svOwed))
    End Sub

    ''' <summary>
    ''' The 2017 tax forms of the same portfolio moved to 2017: the 1098 gives each lender the
    ''' interest it received from each borrower (A1: 12.00 + 11.05 to Len; A2: 24.00 split
    ''' 12.00/12.00 between L2 and Len), and the 1099-MISC each lender's income from all loans.
    ''' </summary>
    <Test>
    Public Sub TaxFormsGiveEachLenderItsInterestForTheYear()
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2, 0, -8)
        Dim f As frmMain = MainWindowOn(pf, ln1)
        Dim svRows As New List(Of String)
        Dim nvPages As Integer
        TestSupport.AnswerDialogs(Of frmReport1098)(
            Sub(t)
                ' The form pumps messages while it loads; it is answered once its first list is built.
                If Not CBool(t.GetType.GetField("bLoaded", BF).GetValue(t)) OrElse t.lvLenders.Cursor Is Cursors.WaitCursor Then Exit Sub
                t.cmbYear.SelectedItem = "2017"
                For Each it As ListViewItem In t.lvLenders.Items
                    svRows.Add(it.SubItems(1).Text & " " & it.SubItems(2).Text & " " & it.SubItems(5).Text)
                    it.Checked = True
                Next
                t.GetType.GetProperty("doc", BF).SetValue(t, New PrintDocument)
                nvPages = Pages(t.GetType.GetProperty("doc", BF).GetValue(t)).Count
                t.DialogResult = DialogResult.Cancel
            End Sub, Sub() GetType(frmMain).GetMethod("mnuPrint1098Forms_Click", BF).Invoke(f, {Nothing, EventArgs.Empty}))
        Assert.That(svRows, Iz.EquivalentTo({"A1 Len $23.05", "A2 L2 $12.00", "A2 Len $12.00"}))
        Assert.That(nvPages, Iz.EqualTo(2))
        svRows.Clear()
        TestSupport.AnswerDialogs(Of frmReport1099Misc)(
            Sub(t)
                If Not CBool(t.GetType.GetField("bLoaded", BF).GetValue(t)) OrElse t.Cursor Is Cursors.WaitCursor Then Exit Sub
                t.cmbYear.SelectedItem = "2017"
                For Each it As ListViewItem In t.lvLenders.Items
                    svRows.Add(it.Text & " " & it.SubItems(2).Text)
                Next
                t.DialogResult = DialogResult.Cancel
            End Sub, Sub() GetType(frmMain).GetMethod("mnuOther1099Misc_Click", BF).Invoke(f, {Nothing, EventArgs.Empty}))
        f.Close()
        Assert.That(svRows, Iz.EquivalentTo({"Len $35.05", "L2 $12.00"}))
    End Sub

    ''' <summary>
    ''' Portfolio > Manage Templates: a new template, then in its layout a text box drawn on the
    ''' page (50,50 to 400,100 at 100 %) with a special value inserted; the box is saved with the
    ''' template and prints the loan's figure.
    ''' </summary>
    <Test>
    Public Sub TemplateDesignerPlacesATextBoxWithASpecialValue()
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2)
        Dim f As frmMain = MainWindowOn(pf, ln1)
        Dim T As Type = GetType(frmTemplateDesigner)
        TestSupport.AnswerDialogs(Of frmManageTemplates)(
            Sub(m)
                TestSupport.AnswerDialogs(Of frmTemplateEditor)(
                    Sub(e)
                        e.txtTitle.Text = "Dz" : e.nmWidth.Value = 8.5D : e.nmHeight.Value = 11D
                        e.cmbVoucherType.SelectedIndex = VoucherTypes.Individual_Loans
                        e.btnOK.PerformClick()
                    End Sub, Sub() m.btnNew.PerformClick())
                m.lvTemplates.Items(0).Selected = True
                TestSupport.AnswerDialogs(Of frmTemplateDesigner)(
                    Sub(d)
                        d.tbTemplate.Buttons(1).Pushed = True
                        TestSupport.AnswerDialogs(Of frmEditTempObjText)(
                            Sub(o)
                                o.txtText.Text = "Bal " : o.txtText.SelectionStart = 4
                                TestSupport.AnswerDialogs(Of frmSpecialValue)(
                                    Sub(sv)
                                        sv.lvValues.Items.Cast(Of ListViewItem).First(Function(it) it.Text = "<LoanBalance>").Selected = True
                                        sv.DialogResult = DialogResult.OK
                                    End Sub, Sub() o.btnSpecialValue.PerformClick())
                                o.btnOK.PerformClick()
                            End Sub,
                            Sub()
                                T.GetMethod("pnlPage_MouseEnter", BF).Invoke(d, {d.pnlPage, EventArgs.Empty})
                                T.GetMethod("pnlPage_MouseDown", BF).Invoke(d, {d.pnlPage, New MouseEventArgs(MouseButtons.Left, 1, 50, 50, 0)})
                                T.GetMethod("pnlPage_MouseUp", BF).Invoke(d, {d.pnlPage, New MouseEventArgs(MouseButtons.Left, 1, 400, 100, 0)})
                            End Sub)
                        d.DialogResult = DialogResult.OK
                    End Sub, Sub() m.btnEditLayout.PerformClick())
                m.DialogResult = DialogResult.OK
            End Sub, Sub() GetType(frmMain).GetMethod("mnuManageTemplates_Click", BF).Invoke(f, {Nothing, EventArgs.Empty}))
        Dim tmp As Template = pf.SortRecords(MLP2ObjectTypes.Template).Single
        Dim aBoxes() As LoanObject = pf.SortSubindexRecords(MLP2ObjectTypes.TemplateTextBox, 1, tmp.ObjectID)
        Assert.That(aBoxes.Length, Iz.EqualTo(1))
        Assert.That({aBoxes(0)("Text"), aBoxes(0)("Left"), aBoxes(0)("Top"), aBoxes(0)("Width"), aBoxes(0)("Height")},
                    Iz.EqualTo({"Bal <LoanBalance>", 50, 50, 350, 50}))
        TemplateText.ResetRecords()
        TemplateText.AddRecord(New PrintRecord(pf, ln1))
        Assert.That(TemplateText.InitializePrinting(tmp, aBoxes), Iz.True)
        Assert.That(Pages(TemplateText.Doc).Count, Iz.EqualTo(1))
        Assert.That(TemplateText.ReplaceTags(aBoxes(0)("Text")), Iz.EqualTo("Bal $1,034.81"))
        f.Close()
    End Sub

    ''' <summary>
    ''' Portfolio > Manage Templates > Import Templates first lists the default templates shipped
    ''' beside mlp.exe (sizes in inches); the checked statement comes in with its boxes and prints
    ''' loan A1's figures.
    ''' </summary>
    <Test>
    Public Sub ImportTemplatesBringsInTheShippedDefaults()
        ' The test host is not mlp.exe, so the setting points at a copy of the shipped file.
        Config.DefaultTemplateFile = Path.Combine(TestSupport.NewFolder(), "Templates.mlp")
        File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "Templates.mlp"), Config.DefaultTemplateFile)
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2)
        Dim f As frmMain = MainWindowOn(pf, ln1)
        Dim asListed() As String = Nothing
        TestSupport.AnswerDialogs(Of frmManageTemplates)(
            Sub(m)
                TestSupport.AnswerDialogs(Of frmExternalTemplates)(
                    Sub(x)
                        asListed = x.lvTemplates.Items.Cast(Of ListViewItem).Select(Function(it) it.Text & " " & it.SubItems(1).Text).ToArray
                        x.lvTemplates.Items(0).Checked = True
                        x.btnImport.PerformClick()
                    End Sub, Sub() m.btnImport.PerformClick())
                m.DialogResult = DialogResult.OK
            End Sub, Sub() GetType(frmMain).GetMethod("mnuManageTemplates_Click", BF).Invoke(f, {Nothing, EventArgs.Empty}))
        ' The demo shortens the titles to three letters.
        Assert.That(asListed, Iz.EqualTo({"Loa 8.50"" x 11.00""", "Pay 8.50"" x 3.50""", "Qui 8.50"" x 11.00"""}))
        Dim tmp As Template = pf.SortRecords(MLP2ObjectTypes.Template).Single
        Dim aBoxes() As LoanObject = pf.SortSubindexRecords(MLP2ObjectTypes.TemplateTextBox, 1, tmp.ObjectID)
        Assert.That(aBoxes.Length, Iz.EqualTo(3))
        TemplateText.ResetRecords()
        TemplateText.AddRecord(New PrintRecord(pf, ln1))
        Assert.That(TemplateText.InitializePrinting(tmp, aBoxes), Iz.True)
        Assert.That(Pages(TemplateText.Doc).Count, Iz.EqualTo(1))
        Dim svLoanBox As String = aBoxes.Select(Function(b) CStr(b("Text"))).Single(Function(t) t.Contains("<LoanBalance>"))
        Assert.That(TemplateText.ReplaceTags(svLoanBox), Does.Contain("Account: A1").And.Contain("Balance: $1,034.81"))
        f.Close()
    End Sub

    ''' <summary>
    ''' Portfolio > Manage Templates: a template's image box (100,100 to 300,200; the designer's own
    ''' image tool is hidden, so it comes with the template) is edited in its layout to hold a
    ''' picture browsed for, red on its left half and blue on its right; the picture is kept in
    ''' the portfolio file and, opened again, prints stretched over its box.
    ''' </summary>
    <Test>
    Public Sub TemplateImageBoxTakesAPictureThatIsSavedAndPrinted()
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2)
        Dim svBmp As String = Path.Combine(TestSupport.NewFolder(), "rb.bmp")
        Using bmp As New Bitmap(60, 30)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.Blue)
                g.FillRectangle(Brushes.Red, 0, 0, 30, 30)
            End Using
            bmp.Save(svBmp, Imaging.ImageFormat.Bmp)
        End Using
        Dim tmp As Template = NewTemplate(pf, "Pic", VoucherTypes.Individual_Loans, "")
        Dim ti As New TemplateImage(0)
        ti("TemplateID") = tmp.ObjectID : ti("Left") = 100 : ti("Top") = 100 : ti("Width") = 200 : ti("Height") = 100
        pf.LoanObject(0, MLP2ObjectTypes.TemplateImage, True) = ti
        Dim f As frmMain = MainWindowOn(pf, ln1)
        Dim clrShown As Color
        TestSupport.AnswerDialogs(Of frmManageTemplates)(
            Sub(m)
                m.lvTemplates.Items(0).Selected = True
                TestSupport.AnswerDialogs(Of frmTemplateDesigner)(
                    Sub(d)
                        d.lvItems.Items.Cast(Of ListViewItem).First(Function(it) TypeOf it.Tag Is TemplateImage).Selected = True
                        TestSupport.AnswerDialogs(Of frmEditTempObjImage)(
                            Sub(o)
                                Answering(svBmp, Sub() o.btnImage.PerformClick())
                                clrShown = CType(o.pbImage.Image, Bitmap).GetPixel(10, 10)
                                o.btnOK.PerformClick()
                            End Sub,
                            Sub() GetType(frmTemplateDesigner).GetMethod("EditSelected", BF).Invoke(d, {d.lvItems, EventArgs.Empty}))
                        d.DialogResult = DialogResult.OK
                    End Sub, Sub() m.btnEditLayout.PerformClick())
                m.DialogResult = DialogResult.OK
            End Sub, Sub() GetType(frmMain).GetMethod("mnuManageTemplates_Click", BF).Invoke(f, {Nothing, EventArgs.Empty}))
        f.Close()
        Assert.That(clrShown.ToArgb, Iz.EqualTo(Color.Red.ToArgb))

        Dim pf2 As New FilePortfolio With {.FileName = pf.FileName}
        Assert.That(pf2.Open(), Iz.True)
        Dim aImages() As LoanObject = pf2.SortSubindexRecords(MLP2ObjectTypes.TemplateImage, 1, tmp.ObjectID)
        Assert.That(aImages.Length, Iz.EqualTo(1))
        Dim ln As Loan = pf2.SortRecords(MLP2ObjectTypes.Loan)(0)
        Dim f2 As frmMain = MainWindowOn(pf2, ln)
        TemplateText.MainWindow = f2
        TemplateText.ResetRecords()
        TemplateText.AddRecord(New PrintRecord(pf2, ln))
        Assert.That(TemplateText.InitializePrinting(pf2.SortRecords(MLP2ObjectTypes.Template)(0), aImages), Iz.True)
        Dim page As Bitmap = Pages(TemplateText.Doc).Single
        f2.Close()
        Assert.That({page.GetPixel(150, 150).ToArgb, page.GetPixel(250, 150).ToArgb, page.GetPixel(350, 150).ToArgb},
                    Iz.EqualTo({Color.Red.ToArgb, Color.Blue.ToArgb, Color.White.ToArgb}))
    End Sub

    ''' <summary>
    ''' Multi-lender summary of loans from April 2025, when nothing is paid: both loans still owe
    ''' what their last payments left (A1 1,034.81; A2 2,210.76, half of it Len's), so the portfolio
    ''' total balance is 3,245.57 with nothing received.
    ''' </summary>
    <Test>
    Public Sub ComplexSummaryOfLoansKeepsTheBalanceOfLoansNotPaidInThePeriod()
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2)
        Dim r As New frmReport With {.ReportType = ReportTypes.ComplexSummaryOfLoans, .Portfolio = pf, .Text = "T"}
        r.Show()
        r.FirstDate = #4/1/2025# : r.LastDate = #12/31/2025#
        GetType(frmReport).GetMethod("SetupForm", BF).Invoke(r, Nothing)
        Pages(r.pdReport)
        r.Close()
        Dim lds As Object = GetType(Reporting).GetField("lds", BF).GetValue(Nothing)
        Assert.That(lds(UBound(lds)).lt(0).Balance, Iz.EqualTo(3245.57).Within(0.005))
        Assert.That(lds(UBound(lds)).lt(0).TotalPaid, Iz.EqualTo(0))
    End Sub

    ''' <summary>
    ''' Collections from 1 April 2025 at 9:00, a time of day as a date picker keeps it, to 30 April:
    ''' A1, next due on 1 April, is listed.
    ''' </summary>
    <Test>
    Public Sub CollectionsListLoansDueOnTheFirstDayWhateverItsTime()
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2)
        Dim r As New frmReport With {.ReportType = ReportTypes.CollectionsReport, .Portfolio = pf, .Text = "T"}
        r.Show()
        r.FirstDate = #4/1/2025 9:00:00 AM# : r.LastDate = #4/30/2025#
        GetType(frmReport).GetMethod("SetupForm", BF).Invoke(r, Nothing)
        Pages(r.pdReport)
        r.Close()
        Dim lns() As LoanObject = GetType(Reporting).GetField("lnsCollections", BF).GetValue(Nothing)
        Assert.That(lns.Select(Function(l) CStr(l("AccountNumber"))), Iz.EqualTo({"A1"}))
    End Sub

    ''' <summary>
    ''' Income analysis from 15 January to 10 February 2025: its second month is cut at 10
    ''' February, so only the payments of 1 February count (319.86) and A1's payment of 1 March
    ''' stays out; the total row spans the period asked for.
    ''' </summary>
    <Test>
    Public Sub IncomeAnalysisEndsWithTheLastDayOfThePeriod()
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2)
        Dim svCsv() As String = ExportCsv(pf, Nothing, ReportTypes.IncomeAnalysis, #1/15/2025#, #2/10/2025#)
        Assert.That(svCsv.Last, Iz.EqualTo("""01/15/2025 to 02/10/2025"",319.86,283.86,36,0,0"))
    End Sub

    ''' <summary>
    ''' Payment detail exported where the decimal separator is a comma (de-DE, day-first dates):
    ''' each amount stays one field, written with a point, as in
    ''' PaymentDetailListsEachPaymentsSplitAndTotals.
    ''' </summary>
    <Test>
    Public Sub PaymentDetailExportKeepsEachAmountOneFieldUnderADecimalComma()
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2)
        Dim ciOld As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim bUSDates As Boolean = Config.USDates
        Dim svCsv() As String
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Config.USDates = False
        Try
            svCsv = ExportCsv(pf, ln1, ReportTypes.ExtendedPaymentDetail, #1/1/2025#, #12/31/2025#)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = ciOld
            Config.USDates = bUSDates
        End Try
        Assert.That(svCsv, Has.Member("""Current Balance"",1034.81"))
        Assert.That(svCsv.Where(Function(s) s.Contains("""OK""")).Select(Function(s) s.Substring(s.IndexOf("""OK""") + 5)),
                    Iz.EqualTo({"106.62,0,0,0,94.62,12,1105.38,""""", "106.62,25,0,0,70.57,11.05,1034.81,"""""}))
        Assert.That(svCsv, Has.Member(",""Totals"",,,213.24,25,0,0,165.19,23.05,,"))
    End Sub

    ''' <summary>
    ''' Summary of loans accumulated, sorted by borrower: each lender's rows end with its
    ''' Lender Total, after its loan (L2: A2; Len: A1).
    ''' </summary>
    <Test>
    Public Sub SummaryOfLoansSortedByBorrowerEndsEachLenderWithItsTotal()
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2)
        Dim svCsv As String = Path.Combine(TestSupport.NewFolder(), "r.csv")
        Dim sw As New StreamWriter(svCsv)
        Reporting.ResetPage()
        Reporting.DrawSOLAccumulated(Nothing, "T", pf, #1/1/2025#, #12/31/2025#, False, False, sw)
        sw.Close()
        Dim svRows() As String = File.ReadAllLines(svCsv).Where(Function(s) s.StartsWith("""A1""") OrElse s.StartsWith("""A2""") OrElse s.StartsWith("""Lender Total""")).ToArray
        Assert.That(svRows.Select(Function(s) Split(s, ",")(0)), Iz.EqualTo({"""A2""", """Lender Total""", """A1""", """Lender Total"""}))
    End Sub

    ''' <summary>
    ''' The 2017 1098 with 20.00 of points paid on A2, held half by Len: the points are split as
    ''' the interest is, 10.00 to L2 and 10.00 to Len (A2 rows 12.00 + 10.00 each), not counted
    ''' twice.
    ''' </summary>
    <Test>
    Public Sub TaxForm1098SplitsThePointsAsTheInterest()
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2, 0, -8)
        ln2("PointsPaid") = 20
        pf.LoanObject(ln2.ObjectID, MLP2ObjectTypes.Loan, True) = ln2
        Dim f As frmMain = MainWindowOn(pf, ln1)
        Dim svRows As New List(Of String)
        TestSupport.AnswerDialogs(Of frmReport1098)(
            Sub(t)
                ' The form pumps messages while it loads; it is answered once its first list is built.
                If Not CBool(t.GetType.GetField("bLoaded", BF).GetValue(t)) OrElse t.lvLenders.Cursor Is Cursors.WaitCursor Then Exit Sub
                t.cmbYear.SelectedItem = "2017"
                For Each it As ListViewItem In t.lvLenders.Items
                    svRows.Add(it.SubItems(1).Text & " " & it.SubItems(2).Text & " " & it.SubItems(5).Text)
                Next
                t.DialogResult = DialogResult.Cancel
            End Sub, Sub() GetType(frmMain).GetMethod("mnuPrint1098Forms_Click", BF).Invoke(f, {Nothing, EventArgs.Empty}))
        f.Close()
        Assert.That(svRows, Iz.EquivalentTo({"A1 Len $23.05", "A2 L2 $22.00", "A2 Len $22.00"}))
    End Sub

    ''' <summary>
    ''' Cash flow for 2025 with a lender that has no loans sorted first: that lender's rows and the
    ''' portfolio total's rows still show each month's date span, and the total row spans the year.
    ''' </summary>
    <Test>
    Public Sub CashFlowLabelsTheMonthsOfALenderWithoutLoans()
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2)
        Dim lnd As New Lender(0, 0)
        lnd("Company") = "AA"
        pf.LoanObject(0, MLP2ObjectTypes.Lender, True) = lnd
        Dim r As New frmReport With {.ReportType = ReportTypes.CashFlow, .Portfolio = pf, .Text = "T"}
        r.Show()
        r.FirstDate = #1/1/2025# : r.LastDate = #12/31/2025#
        GetType(frmReport).GetMethod("SetupForm", BF).Invoke(r, Nothing)
        Pages(r.pdReport)
        r.Close()
        Dim lcf As Object = GetType(Reporting).GetField("lcf", BF).GetValue(Nothing)
        Assert.That(lcf(0).LenderString, Iz.EqualTo("AA"))
        Assert.That(lcf(0).cft(1).MonthString, Does.StartWith(FormatDateTime(#2/1/2025#, DateFormat.ShortDate) & " to "))
        Assert.That(lcf(UBound(lcf)).cft(1).MonthString, Iz.EqualTo(lcf(0).cft(1).MonthString))
        Assert.That(lcf(0).cft(12).MonthString, Does.EndWith(" to " & FormatDateTime(#12/31/2025#, DateFormat.ShortDate)))
    End Sub

    ''' <summary>
    ''' Principal payments and disbursements for February 2025 count the payments of 1 February,
    ''' the first day (A1 106.62 and A2 213.24).
    ''' </summary>
    <Test>
    Public Sub DisbursalsAndPaymentsCountThePaymentsOfTheFirstDay()
        Dim ln1 As Loan = Nothing, ln2 As Loan = Nothing
        Dim pf As FilePortfolio = Portfolio(ln1, ln2)
        Dim r As New frmReport With {.ReportType = ReportTypes.SummaryOfLoansDusbursalSOL, .Portfolio = pf, .Text = "T"}
        r.Show()
        r.FirstDate = #2/1/2025# : r.LastDate = #2/28/2025#
        GetType(frmReport).GetMethod("SetupForm", BF).Invoke(r, Nothing)
        Pages(r.pdReport)
        r.Close()
        Dim lds As Object = GetType(Reporting).GetField("lds", BF).GetValue(Nothing)
        Assert.That(lds(UBound(lds)).lt(0).TotalPaid, Iz.EqualTo(319.86).Within(0.005))
    End Sub
End Class
