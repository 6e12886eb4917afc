Imports System.Reflection
Imports NUnit.Framework
Imports Moneylender_Professional
Imports Moneylender_Professional.MLP2

''' <summary>
''' Other Records (borrowers, lenders, third parties), QuickNotes and the Tools menu, each run
''' through the main window's own handler on a portfolio the window opened itself.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class RecordsAndToolsTests

    ''' <summary>
    ''' A portfolio file with lender "Len", borrower "Bo", loan A1 (payments 1 Feb and 1 Mar 2025)
    ''' and loan B1 (payment 1 Feb 2025); extra adds records before it is closed. The main window
    ''' starts and opens the file as File > Open does.
    ''' </summary>
    Private Shared Function StartOnPortfolio(Optional ByVal extra As Action(Of FilePortfolio, Lender) = Nothing) As frmMain
        ' NewPortfolioWithLender must fill lnd through its argument, since lnd is Nothing here and
        ' the loans below read its ObjectID.
        Dim lnd As Lender = Nothing
        Dim pf As FilePortfolio = ModelTests.NewPortfolioWithLender(lnd)
        ' The borrower is stored before the loans because each loan links to its ObjectID through
        ' Borrower1.
        Dim bwr As New Borrower(0, 0)
        bwr("FirstName") = "Bo"
        pf.LoanObject(0, MLP2ObjectTypes.Borrower, True) = bwr
        ' Both loans share the one lender and borrower. A1 gets payments on 1 Feb and 1 Mar, and
        ' B1 only on 1 Feb, so B1's next due date stays 1 Mar, which the Auto Generate test builds
        ' on.
        For Each svAccount As String In {"A1", "B1"}
            Dim ln As Loan = ModelTests.SmallLoan(svAccount)
            ln("LenderID") = lnd.ObjectID
            ln("Borrower1") = bwr.ObjectID
            pf.LoanObject(0, MLP2ObjectTypes.Loan, True) = ln
            ' 106.62 is the regular payment the calculator test shows for 1,200 at 12 % over 12
            ' payments.
            pf.LoanObject(0, MLP2ObjectTypes.Payment, True) = ModelTests.NewPayment(ln, 106.62, #2/1/2025#)
            If svAccount = "A1" Then pf.LoanObject(0, MLP2ObjectTypes.Payment, True) = ModelTests.NewPayment(ln, 106.62, #3/1/2025#)
            ' The balance is computed after each loan's payments are stored and before the file is
            ' closed, so the figures read back in the tests already include those payments.
            LoanCalculator.ComputeBalance(ln, pf, True)
        Next
        ' extra runs only after both loans and their payments exist, so it can look them up, as
        ' the QuickNote edit test does through SortRecords.
        If Not IsNothing(extra) Then extra(pf, lnd)
        ' The portfolio is closed so that the window reads everything back from the file itself
        ' rather than sharing this object.
        pf.Close()
        Dim f As New frmMain
        f.Show()
        ' Lets the messages queued by Show be handled before the portfolio is changed.
        Application.DoEvents()
        ' Passes its own two arguments, so Run keeps them instead of the click-handler defaults.
        Run(f, "ChangePortfolio", False, pf.FileName)
        Return f
    End Function

    ''' <summary>Calls one of the main window's handlers as its menu item does.</summary>
    Private Shared Sub Run(ByVal f As frmMain, ByVal svName As String, ParamArray args() As Object)
        ' With no arguments the named method is taken to be a click handler and gets the (sender,
        ' e) pair a menu item passes: no sender and empty event args.
        If args.Length = 0 Then args = New Object() {Nothing, EventArgs.Empty}
        ' NonPublic is included so private handlers are found as well. An unknown name makes
        ' GetMethod return Nothing, so Invoke fails with NullReferenceException, and an exception
        ' thrown inside the handler arrives wrapped in TargetInvocationException.
        GetType(frmMain).GetMethod(svName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(f, args)
    End Sub

    ''' <summary>
    ''' Every item is set, not only the match, so exactly the rows whose text equals svAccount end
    ''' up selected, and none if no row has it.
    ''' </summary>
    Private Shared Sub SelectLoan(ByVal f As frmMain, ByVal svAccount As String)
        For Each li As ListViewItem In f.lvLoans.Items
            li.Selected = (li.Text = svAccount)
        Next
    End Sub

    ''' <summary>
    ''' Reads from the window's own portfolio, pfl, because the FilePortfolio built in
    ''' StartOnPortfolio was closed and the window opened the file itself.
    ''' </summary>
    Private Shared Function Records(ByVal f As frmMain, ByVal ot As MLP2ObjectTypes) As LoanObject()
        Return f.pfl.SortRecords(ot)
    End Function

    Private Shared Function LoanByAccount(ByVal f As frmMain, ByVal svAccount As String) As LoanObject
        ' Array.Find returns Nothing when no loan has the account number, so callers fail on their
        ' next member access.
        Return Array.Find(Records(f, MLP2ObjectTypes.Loan), Function(o) o("AccountNumber") = svAccount)
    End Function

    Private Shared Function ItemTexts(ByVal lv As ListView) As String()
        ' Takes only the first column of each row.
        Return lv.Items.Cast(Of ListViewItem).Select(Function(li) li.Text).ToArray
    End Function

    ''' <summary>
    ''' Answers each page of a wizard as a user would: fill types into the page, then Next, or
    ''' Finish where Next is off. Returns the number of pages shown.
    ''' </summary>
    Private Shared Function RunWizard(ByVal fill As Action(Of frmWizard), ByVal work As Action) As Integer
        ' fill sees every page of the wizard, including pages it does not recognise, so it must
        ' leave those alone; the page is then advanced either way.
        Return TestSupport.AnswerDialogs(Of frmWizard)(
            Sub(w)
                fill(w)
                ' Where Next is disabled the page is taken to be the last one, so Finish closes
                ' the wizard.
                If w.EnableNext = ButtonEnableStates.Enabled Then w.btnNext.PerformClick() Else w.btnFinish.PerformClick()
            End Sub, work)
    End Function

    ''' <summary>Answers the next message boxes with the given button.</summary>
    Private Shared Sub AnswerMessages(ByVal dr As DialogResult, ByVal work As Action)
        ' Only message boxes are answered, by setting DialogResult, which closes a modal form; any
        ' other form that opens during work is left for other handlers.
        TestSupport.AnswerDialogs(Of Form)(Sub(m) If m.GetType.Name = "MessageBoxForm" Then m.DialogResult = dr, work)
    End Sub

    <Test>
    Public Sub NewBorrowerIsSavedFromItsWizardAndListedByManageBorrowers()
        Dim f As frmMain = StartOnPortfolio()
        Try
            ' RunWizard's count is checked against the pages expected without Metro2.
            Dim nvPages As Integer = RunWizard(
                Sub(w)
                    If TypeOf w Is frmBwrWiz1Name Then
                        DirectCast(w, frmBwrWiz1Name).txtFirstName.Text = "Al"
                        DirectCast(w, frmBwrWiz1Name).txtLastName.Text = "Zed"
                    ElseIf TypeOf w Is frmBwrWiz2MailAddr Then
                        DirectCast(w, frmBwrWiz2MailAddr).txtMailingCity.Text = "Cy"
                    ElseIf TypeOf w Is frmBwr3PhysAddr Then
                        ' Only the mailing city is typed; copying it onto the physical page is
                        ' what makes PhysicalCity "Cy" in the assertion below.
                        DirectCast(w, frmBwr3PhysAddr).btnCopyMailing.PerformClick()
                    End If
                End Sub, Sub() Run(f, "mnuNewBorrower_Click"))
            ' Name, mailing, physical, contact, other, employer and custom pages (no Metro2).
            Assert.That(nvPages, Iz.EqualTo(7))
            ' Looked up by last name because Bo, from the start portfolio, is also a borrower; a
            ' missing record makes the next line fail.
            Dim bwr As LoanObject = Array.Find(Records(f, MLP2ObjectTypes.Borrower), Function(o) o("LastName") = "Zed")
            Assert.That(bwr("FirstName"), Iz.EqualTo("Al"))
            Assert.That(bwr("PhysicalCity"), Iz.EqualTo("Cy"))
            Dim asListed() As String = Nothing
            TestSupport.AnswerDialogs(Of frmManageBorowers)(
                Sub(m)
                    ' The list is read before Done is clicked, while the dialog still holds it.
                    asListed = ItemTexts(m.lvBorrowers)
                    m.btnDone.PerformClick()
                End Sub, Sub() Run(f, "mnuFindBorrower_Click"))
            ' The borrower list shows names as last, first.
            Assert.That(asListed, Does.Contain("Zed, Al"))
        Finally
            f.Close()
        End Try
    End Sub

    <Test>
    Public Sub NewLenderIsSavedFromItsWizardWithMetro2IdsAndListedByManageLenders()
        Dim f As frmMain = StartOnPortfolio()
        ' Metro2 is switched on before the wizard so that its Metro2 IDs page appears. It is a
        ' global setting, so the Finally block turns it off again for the other tests.
        Config.Metro2Enabled = True
        Try
            Dim nvPages As Integer = RunWizard(
                Sub(w)
                    If TypeOf w Is frmLenderWiz1ComapnyInfo Then
                        DirectCast(w, frmLenderWiz1ComapnyInfo).txtCompany.Text = "Lx"
                    ElseIf TypeOf w Is frmLenderWiz3PhysAddr Then
                        DirectCast(w, frmLenderWiz3PhysAddr).txtCity.Text = "Pc"
                    ElseIf TypeOf w Is frmLenderWiz6Metro2IDs Then
                        DirectCast(w, frmLenderWiz6Metro2IDs).txtM2IDNumber.Text = "ID9"
                    End If
                End Sub, Sub() Run(f, "mnuNewLender_Click"))
            ' Company, mailing, physical, custom and, with Metro2 on, the Metro2 IDs page.
            Assert.That(nvPages, Iz.EqualTo(5))
            Dim lnd As LoanObject = Array.Find(Records(f, MLP2ObjectTypes.Lender), Function(o) o("Company") = "Lx")
            Assert.That(lnd("PhysicalCity"), Iz.EqualTo("Pc"))
            Assert.That(lnd("M2IDNumber"), Iz.EqualTo("ID9"))
            Dim asListed() As String = Nothing
            TestSupport.AnswerDialogs(Of frmManageLenders)(
                Sub(m)
                    asListed = ItemTexts(m.lvLender)
                    m.btnDone.PerformClick()
                End Sub, Sub() Run(f, "mnuFindLender_Click"))
            ' Len comes from the start portfolio and Lx from the wizard; EquivalentTo ignores the
            ' order of the list.
            Assert.That(asListed, Iz.EquivalentTo({"Len", "Lx"}))
        Finally
            Config.Metro2Enabled = False
            f.Close()
        End Try
    End Sub

    <Test>
    Public Sub NewThirdPartyIsSavedFromItsWizardAndFoundByManageThirdParties()
        Dim f As frmMain = StartOnPortfolio()
        Try
            Dim nvPages As Integer = RunWizard(
                Sub(w)
                    If TypeOf w Is frmThirdPartyWiz1Name Then
                        DirectCast(w, frmThirdPartyWiz1Name).txtPayableTo.Text = "Tp"
                    ElseIf TypeOf w Is frmThirdPartyWiz3PhysAddr Then
                        DirectCast(w, frmThirdPartyWiz3PhysAddr).txtCity.Text = "Tc"
                    End If
                End Sub, Sub() Run(f, "mnuThirdPartyNew_Click"))
            Assert.That(nvPages, Iz.EqualTo(5))
            ' The start portfolio holds no third parties, so Single proves the wizard saved
            ' exactly one.
            Dim tp As LoanObject = Records(f, MLP2ObjectTypes.ThirdParty).Single
            Assert.That(tp("PayableTo"), Iz.EqualTo("Tp"))
            Assert.That(tp("PhysicalCity"), Iz.EqualTo("Tc"))
            Dim asFound() As String = Nothing
            TestSupport.AnswerDialogs(Of frmManageThirdParties)(
                Sub(m)
                    ' The search narrows the list before it is read, and the test expects only the
                    ' new record to remain.
                    m.txtSearch.Text = "Tp"
                    m.btnSearch.PerformClick()
                    asFound = ItemTexts(m.lv)
                    m.btnDone.PerformClick()
                End Sub, Sub() Run(f, "mnuManageThirdParties_Click"))
            Assert.That(asFound, Iz.EqualTo({"Tp"}))
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>The lender's first page needs a payee or a company before Next or Finish.</summary>
    <Test>
    Public Sub LenderCompanyPageKeepsNextOffWhileNameFieldsAreEmpty()
        ' The page is tested on its own with a blank lender, outside any wizard run.
        Using w As New frmLenderWiz1ComapnyInfo With {.Lender = New Lender(0, 0)}
            w.Show()
            Assert.That(w.btnNext.Enabled Or w.btnFinish.Enabled, Iz.False)
            ' A phone number alone is not enough to enable Next.
            w.txtServicePhone.Text = "555"
            Assert.That(w.btnNext.Enabled, Iz.False)
            ' A company name alone enables both Next and Finish.
            w.txtCompany.Text = "Lx"
            Assert.That(w.btnNext.Enabled And w.btnFinish.Enabled, Iz.True)
            ' Clearing the name turns Next off again, so the check runs on every change, not only
            ' the first.
            w.txtCompany.Text = ""
            Assert.That(w.btnNext.Enabled, Iz.False)
        End Using
    End Sub

    ''' <summary>
    ''' A new QuickNote on a letterhead template is saved to the loan and listed; the scheduled
    ''' notice then pops it up once its time has come.
    ''' </summary>
    <Test>
    Public Sub QuickNoteIsSavedListedAndPoppedUpWhenDue()
        ' The letterhead QuickNote template is added through extra, so the note editor has a
        ' template to offer; it is the only template, which lets SelectedIndex 0 pick it.
        Dim f As frmMain = StartOnPortfolio(
            Sub(pf, lnd)
                Dim tmp As New Template(0, 0)
                tmp("Title") = "Qn"
                tmp("VoucherType") = VoucherTypes.QuickNote_Letterhead
                pf.LoanObject(0, MLP2ObjectTypes.Template, True) = tmp
            End Sub)
        Try
            ' A1 is selected so that the new note belongs to it, which the LoanID assertion
            ' checks.
            SelectLoan(f, "A1")
            Dim asListed() As String = Nothing
            ' Both dialogs are answered while the menu handler runs. The inner handler fills in
            ' and saves the note editor; the outer one records the QuickNotes list and closes it.
            TestSupport.AnswerDialogs(Of frmQuickNotes)(
                Sub(q)
                    asListed = ItemTexts(q.lv)
                    q.btnClose.PerformClick()
                End Sub,
                Sub() TestSupport.AnswerDialogs(Of frmQuickNote)(
                    Sub(n)
                        n.cmbTemplate.SelectedIndex = 0
                        n.txtShortDesc.Text = "Nt"
                        n.txtField1.Text = "hi"
                        n.btnSave.PerformClick()
                    End Sub, Sub() Run(f, "mnuNewNotice_Click")))
            Dim qn As LoanObject = Records(f, MLP2ObjectTypes.QuickNote).Single
            Assert.That(qn("LoanID"), Iz.EqualTo(LoanByAccount(f, "A1").ObjectID))
            ' The list shows each note as its ToString, and the test expects that text to end with
            ' the short description.
            Assert.That(asListed, Iz.EqualTo({qn.ToString}))
            Assert.That(asListed(0), Does.EndWith(" - Nt"))

            ' The last notice time is moved an hour back before the timer handler is called
            ' directly, rather than waiting for the real timer.
            Config.LastNoticeTime = Now.AddHours(-1)
            Run(f, "tmrSchedule_Tick")
            ' Single fails if the tick opened no notice or more than one.
            Dim fn As frmQuickNotice = Application.OpenForms.OfType(Of frmQuickNotice).Single
            Assert.That(fn.lnkDesc.Text, Does.StartWith("QuickNote: Nt"))
            Assert.That(fn.txt1.Text, Iz.EqualTo("hi"))
            ' The notice is closed here because it is not owned by the main window's Try block.
            fn.Close()
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>Editing the note from the scheduled notice saves it, as Manage Records' own edit does.</summary>
    <Test>
    Public Sub QuickNoteEditedFromTheNoticeIsSaved()
        ' Here the note is created directly with NoteDate a minute ago, so it is already due when
        ' the tick runs, on the first loan in sort order.
        Dim f As frmMain = StartOnPortfolio(
            Sub(pf, lnd)
                Dim tmp As New Template(0, 0)
                tmp("VoucherType") = VoucherTypes.QuickNote_Letterhead
                pf.LoanObject(0, MLP2ObjectTypes.Template, True) = tmp
                Dim qn As New QuickNote
                qn("LoanID") = pf.SortRecords(MLP2ObjectTypes.Loan)(0).ObjectID
                qn("TemplateID") = tmp.ObjectID
                qn("NoteDate") = Now.AddMinutes(-1)
                pf.LoanObject(0, MLP2ObjectTypes.QuickNote, True) = qn
            End Sub)
        Try
            Config.LastNoticeTime = Now.AddHours(-1)
            Run(f, "tmrSchedule_Tick")
            Dim fn As frmQuickNotice = Application.OpenForms.OfType(Of frmQuickNotice).Single
            TestSupport.AnswerDialogs(Of frmQuickNote)(
                Sub(n)
                    n.txtField1.Text = "ed"
                    n.btnSave.PerformClick()
                End Sub, Sub() GetType(frmQuickNotice).GetMethod("lnkDesc_LinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(fn, {Nothing, Nothing}))
            ' Single also proves that the edit replaced the note's field rather than adding a
            ' second note.
            Assert.That(Records(f, MLP2ObjectTypes.QuickNote).Single()("Field1"), Iz.EqualTo("ed"))
        Finally
            f.Close()
        End Try
    End Sub

    <Test>
    Public Sub PaymentCalculatorShowsTheRegularPaymentAndTotals()
        Dim f As frmMain = StartOnPortfolio()
        Try
            Dim asShown() As String = Nothing
            TestSupport.AnswerDialogs(Of frmCalculator)(
                Sub(c)
                    c.nmPrincipal.Value = 1200
                    c.nmRate.Value = 12
                    c.nmPayments.Value = 12
                    ' The labels are read straight after the inputs are set, so the calculator
                    ' must recompute on each value change rather than on a button.
                    asShown = {c.lblPayment.Text, c.lblInterestPmt.Text, c.lblTotal.Text, c.lblInterest.Text}
                    c.btnDone.PerformClick()
                End Sub, Sub() Run(f, "mnuPaymentCalculator_Click"))
            ' Worked numbers: the first month's interest is 1,200 × 12 % / 12 = 12.00, the total
            ' is 12 × 106.62 = 1,279.44, and the interest is 1,279.44 − 1,200 = 79.44.
            Assert.That(asShown, Iz.EqualTo({"$106.62", "$12.00", "$1,279.44", "$79.44"}))
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Payment Calculator > Create Loan: 24 monthly payments from 1 Apr 2026 end on 1 Mar 2028,
    ''' the maturity Loan > New Loan offers for them.
    ''' </summary>
    <Test>
    Public Sub PaymentCalculatorCreateLoanOffersTheMaturityOfItsPayments()
        Dim f As frmMain = StartOnPortfolio()
        Try
            Dim dtOffered As Date
            TestSupport.AnswerDialogs(Of frmWizard)(
                Sub(w)
                    ' Each page gets what it needs to allow Next; the rate and open-end choice sit
                    ' on separate pages, so separate Ifs are used rather than one chain.
                    If TypeOf w Is frmLoanWiz1Account Then DirectCast(w, frmLoanWiz1Account).txtAccountNumber.Text = "C1"
                    If TypeOf w Is frmLoanWiz4Type Then DirectCast(w, frmLoanWiz4Type).rbFixedTerm.Checked = True
                    If TypeOf w Is frmLoanWiz3Dates Then
                        With DirectCast(w, frmLoanWiz3Dates)
                            ' The first payment on 1 Apr 2026 plus 23 more monthly payments ends
                            ' on 1 Mar 2028, the expected maturity.
                            .dtOpen.Value = #3/1/2026# : .dtInterest.Value = #3/1/2026# : .dtPayment.Value = #4/1/2026#
                        End With
                    End If
                    If TypeOf w Is frmLoanWiz5bMaturation Then
                        dtOffered = DirectCast(w, frmLoanWiz5bMaturation).dtMature.Value.Date
                        ' Cancelling at the maturity page ends the wizard without saving loan C1,
                        ' after the offered date has been captured.
                        w.DialogResult = DialogResult.Cancel
                    Else
                        w.btnNext.PerformClick()
                    End If
                End Sub,
                Sub() TestSupport.AnswerDialogs(Of frmCalculator)(
                    Sub(c)
                        c.nmPrincipal.Value = 1200
                        ' Only principal and count are set; the rate is left at the calculator's
                        ' default, since maturity depends only on the count and dates.
                        c.nmPayments.Value = 24
                        c.btnCreateLoan.PerformClick()
                    End Sub, Sub() Run(f, "mnuPaymentCalculator_Click")))
            Assert.That(dtOffered, Iz.EqualTo(#3/1/2028#))
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Per diem interest on 1,200 at 12 % is 0.39 (rounded as a payment); 31 days to the first
    ''' payment make 12.09, which New Payment records as an interest-only payment.
    ''' </summary>
    <Test>
    Public Sub InterestToolTotalsPerDiemInterestAndRecordsItAsAPayment()
        Dim f As frmMain = StartOnPortfolio()
        Try
            SelectLoan(f, "B1")
            Dim asShown() As String = Nothing
            Dim bClicked As Boolean = False
            TestSupport.AnswerDialogs(Of frmPayments)(
                Sub(p) p.btnOK.PerformClick(),
                Sub() TestSupport.AnswerDialogs(Of frmInterest)(
                    Sub(i)
                        ' The interest form may be shown to this handler again after its payment
                        ' button returns, so the guard makes it read and click only once.
                        If bClicked Then Exit Sub
                        bClicked = True
                        asShown = {i.lblPerDiem.Text, i.lblDays.Text, i.lblInt.Text}
                        ' The payment button opens New Payment, which the outer handler confirms
                        ' with OK.
                        i.btnPayment.PerformClick()
                    End Sub, Sub() Run(f, "mnuInterestTool_Click")))
            Assert.That(asShown, Iz.EqualTo({"Per Diem Interest: $0.39", "Days: 31.00", "Total Interest: $12.09"}))
            Dim ln As LoanObject = LoanByAccount(f, "B1")
            ' Payments of B1, taken by subindex 1 (the loan) in stored order; the last one is
            ' expected to be the payment the tool just recorded.
            Dim pmt As LoanObject = f.pfl.SortSubindexRecords(MLP2ObjectTypes.Payment, 1, ln.ObjectID).Last
            Assert.That(pmt("Amount"), Iz.EqualTo(12.09).Within(0.005))
            ' The payment type is stored in the PrincipalOnly field and must be the strict
            ' interest-only type.
            Assert.That(CType(pmt("PrincipalOnly"), PaymentTypes), Iz.EqualTo(PaymentTypes.Interest_Strict))
            Assert.That(CDate(pmt("DateApplied")).Date, Iz.EqualTo(#2/1/2025#))
        Finally
            f.Close()
        End Try
    End Sub

    <Test>
    Public Sub LenderOverrideMovesEveryLoanToThePickedLender()
        ' The new lender is made outside the lambda so that the test can still compare against its
        ' ObjectID once the window has opened.
        Dim lndNew As New Lender(0, 0)
        Dim f As frmMain = StartOnPortfolio(
            Sub(pf, lnd)
                lndNew("Company") = "Lx"
                pf.LoanObject(0, MLP2ObjectTypes.Lender, True) = lndNew
            End Sub)
        Try
            ' OK answers whatever message the override shows after the lender is picked.
            AnswerMessages(DialogResult.OK,
                Sub() TestSupport.AnswerDialogs(Of frmManageLenders)(
                    Sub(m)
                        ' Single fails if the list lacks Lx or shows it twice.
                        m.lvLender.Items.Cast(Of ListViewItem).Single(Function(li) li.Text = "Lx").Selected = True
                        m.btnSelect.PerformClick()
                    End Sub, Sub() Run(f, "mnuLenderOverride_Click")))
            Assert.That(Records(f, MLP2ObjectTypes.Loan).Select(Function(o) CLng(o("LenderID"))), Iz.All.EqualTo(lndNew.ObjectID))
            ' The fourth column of the loan list shows each loan's lender, so the list must be
            ' refreshed after the override.
            Assert.That(f.lvLoans.Items.Cast(Of ListViewItem).Select(Function(li) li.SubItems(3).Text), Iz.All.EqualTo("Lx"))
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Two payments from B1's next due date (1 Mar 2025) at the regular payment: the balance
    ''' follows the amortization, 1,105.38 -> 1,009.81 -> 913.29.
    ''' </summary>
    <Test>
    Public Sub AutoGeneratePaymentHistoryAddsRegularPaymentsOnTheDueDates()
        Dim f As frmMain = StartOnPortfolio()
        Try
            SelectLoan(f, "B1")
            TestSupport.AnswerDialogs(Of frmToolCreatePaymentHistory)(
                Sub(t)
                    ' Count mode with 2 asks for two payments, starting from B1's next due date.
                    t.rbCount.Checked = True
                    t.nmPmtCount.Value = 2
                    t.btnGo.PerformClick()
                End Sub, Sub() Run(f, "mnuToolsAutoGenerate_Click"))
            Dim ln As LoanObject = LoanByAccount(f, "B1")
            Dim aPmts() As LoanObject = f.pfl.SortSubindexRecords(MLP2ObjectTypes.Payment, 1, ln.ObjectID)
            Assert.That(aPmts.Select(Function(o) CDate(o("DateApplied"))), Iz.EqualTo({#2/1/2025#, #3/1/2025#, #4/1/2025#}))
            Assert.That(aPmts(2)("Amount"), Iz.EqualTo(106.62).Within(0.005))
            ' Worked numbers at 1 % a month: 1,105.38 + 11.05 − 106.62 = 1,009.81, then 1,009.81 +
            ' 10.10 − 106.62 = 913.29.
            Assert.That(ln("Balance"), Iz.EqualTo(913.29).Within(0.005))
            Assert.That(ln("NextPayment"), Iz.EqualTo(#5/1/2025#))
        Finally
            f.Close()
        End Try
    End Sub

    <Test>
    Public Sub RemoveAllPaymentsDeletesThemAndRecalculatesEveryLoan()
        Dim f As frmMain = StartOnPortfolio()
        Try
            ' Yes answers the confirmation that the removal needs.
            AnswerMessages(DialogResult.Yes, Sub() Run(f, "mnuRemovePayments_Click"))
            Assert.That(Records(f, MLP2ObjectTypes.Payment), Iz.Empty)
            For Each svAccount As String In {"A1", "B1"}
                ' With no payments left, each loan falls back to its 1,200 principal.
                Assert.That(LoanByAccount(f, svAccount)("Balance"), Iz.EqualTo(1200).Within(0.005))
            Next
            ' The fifth column of the first row shows the balance, formatted as currency, so the
            ' list must also be redrawn.
            Assert.That(f.lvLoans.Items(0).SubItems(4).Text, Iz.EqualTo("$1,200.00"))
        Finally
            f.Close()
        End Try
    End Sub

    <Test>
    Public Sub FixGracePeriodResetsEveryLoanTo255()
        Dim f As frmMain = StartOnPortfolio()
        Try
            ' No dialog is answered, so this handler is expected to act without asking.
            Run(f, "mnuFixGracePeriod_Click")
            Assert.That(Records(f, MLP2ObjectTypes.Loan).Select(Function(o) CInt(o("GracePeriod"))), Iz.EqualTo({255, 255}))
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>Records whose value was picked on the left take the value picked on the right.</summary>
    <Test>
    Public Sub CustomFieldAggregatorMergesPickedValuesIntoOne()
        Dim f As frmMain = StartOnPortfolio(
            Sub(pf, lnd)
                ' Each borrower's Custom1 equals its first name, so the first name can key the
                ' dictionary below and show which values changed.
                For Each svValue As String In {"x1", "y1", "z1"}
                    Dim bwr As New Borrower(0, 0)
                    bwr("FirstName") = svValue
                    bwr("Custom1") = svValue
                    pf.LoanObject(0, MLP2ObjectTypes.Borrower, True) = bwr
                Next
            End Sub)
        Try
            TestSupport.AnswerDialogs(Of frmCustomAggregator)(
                Sub(c)
                    c.cmbType.SelectedItem = "Borrower"
                    c.cmbField.SelectedIndex = 0
                    c.ListBox1.SelectedItem = "x1"
                    c.ListBox2.SelectedItem = "y1"
                    ' ListBox has no PerformClick, so its protected OnClick is invoked to raise
                    ' Click, which is where the merge happens; the dialog is then cancelled.
                    GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c.ListBox2, {EventArgs.Empty})
                    c.DialogResult = DialogResult.Cancel
                End Sub, Sub() Run(f, "mnuCustomFieldAggregator_Click"))
            ' Bo from the start portfolio is included too; its first name is distinct, so
            ' ToDictionary does not meet a duplicate key.
            Dim asValues = Records(f, MLP2ObjectTypes.Borrower).ToDictionary(Function(o) CStr(o("FirstName")), Function(o) CStr(o("Custom1")))
            ' x1 was picked on the left and takes y1, y1 keeps its own value, and z1, not picked,
            ' is untouched.
            Assert.That(asValues("x1"), Iz.EqualTo("y1"))
            Assert.That(asValues("y1"), Iz.EqualTo("y1"))
            Assert.That(asValues("z1"), Iz.EqualTo("z1"))
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Only a loan with a lender share pointing at a lender that is gone is listed, also when the
    ''' lender was deleted (as Manage Lenders' Delete does) after the tool had looked it up.
    ''' </summary>
    <Test>
    Public Sub ShowBrokenMultilenderListsOnlyLoansWithAMissingLender()
        Dim f As frmMain = StartOnPortfolio(
            Sub(pf, lnd)
                Dim aLoans() As LoanObject = pf.SortRecords(MLP2ObjectTypes.Loan)
                For Each ln As LoanObject In aLoans
                    Dim la As New LenderAssociation2(0, 0)
                    la("LoanID") = ln.ObjectID
                    ' A1's share names lender 999, which the test expects the tool to report
                    ' missing; B1's share names the real lender.
                    la("LenderID") = If(ln("AccountNumber") = "A1", 999, lnd.ObjectID)
                    la("PercentInterest") = 100
                    pf.LoanObject(0, MLP2ObjectTypes.LenderAssociation2, True) = la
                Next
            End Sub)
        Try
            ' Before the tool runs, both loans are listed.
            Assert.That(f.lvLoans.Items.Count, Iz.EqualTo(2))
            Run(f, "mnuToolShowBrokenMultilender_Click")
            ' The tool replaces the loan list with only the broken loans.
            Assert.That(ItemTexts(f.lvLoans), Iz.EqualTo({"A1"}))
            ' The portfolio's only lender, Len, is deleted straight from the window's portfolio,
            ' so B1's share breaks as well.
            f.pfl.DeleteObject(f.pfl.SortRecords(MLP2ObjectTypes.Lender)(0).ObjectID, MLP2ObjectTypes.Lender)
            Run(f, "mnuToolShowBrokenMultilender_Click")
            Assert.That(ItemTexts(f.lvLoans), Iz.EqualTo({"A1", "B1"}))
        Finally
            f.Close()
        End Try
    End Sub

    <Test>
    Public Sub AdvancedOptionsShowAndHideTheAdvancedTools()
        Dim f As frmMain = StartOnPortfolio()
        Try
            ' The advanced tools start disabled.
            Assert.That(f.mnuRemovePayments.Enabled Or f.mnuFixGracePeriod.Enabled, Iz.False)
            Run(f, "mnuToolsAdvancedOptions_Click")
            Assert.That(f.mnuToolsAdvancedOptions.Checked, Iz.True)
            Assert.That(f.mnuRemovePayments.Enabled And f.mnuFixGracePeriod.Enabled And f.mnuToolShowBrokenMultilender.Enabled, Iz.True)
            ' A second click turns them off again, so the menu works as a toggle.
            Run(f, "mnuToolsAdvancedOptions_Click")
            Assert.That(f.mnuRemovePayments.Enabled Or f.mnuFixGracePeriod.Enabled, Iz.False)
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A lender's share with Auto on is priced from the balance of the last due date on or before
    ''' its start: half of loan A1 from 15 Dec 2025 costs half the balance after the 1 Dec payment.
    ''' </summary>
    <Test>
    Public Sub LenderSharePriceFollowsTheBalanceAtItsStart()
        ' This test builds its portfolio without the main window. The lender share is never
        ' stored; it is only handed to the dialog.
        Dim lnd As Lender = Nothing
        Dim pf As FilePortfolio = ModelTests.NewPortfolioWithLender(lnd)
        Dim ln As Loan = ModelTests.SmallLoan("A1")
        pf.LoanObject(0, MLP2ObjectTypes.Loan, True) = ln
        Dim la As New LenderAssociation2(0, 0)
        la("LoanID") = ln.ObjectID
        la("LenderID") = lnd.ObjectID
        la("PercentInterest") = 50
        la("AssociatedDate") = #1/1/2025#
        la("DissociatedDate") = #1/1/2026#
        ' Row 0 of the result holds due dates and row 1 the balance after each one, matched by
        ' column.
        Dim amt()() As Object = LoanCalculator.Amortize(New ComputePackage(pf, ln), False)
        ' Column 11 is checked to be the 1 Dec 2025 due date, the last one on or before the
        ' share's 15 Dec start.
        Assert.That(amt(0)(11), Iz.EqualTo(#12/1/2025#))
        Using d As New frmLenderAssociation With {.Portfolio = pf, .Loan = ln, .LenderAssociation2 = la}
            d.dtBegins.Value = #12/15/2025#
            ' Math.Round on a Decimal with no digits gives a whole number, with midpoints rounded
            ' to even, so the price is expected in whole units.
            Assert.That(d.nmPaid.Value, Iz.EqualTo(Math.Round(CDec(0.5 * amt(1)(11)))))
        End Using
        ' The portfolio is closed here because no window owns it.
        pf.Close()
    End Sub
End Class
