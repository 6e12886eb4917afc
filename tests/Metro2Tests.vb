Imports System.IO
Imports System.Reflection
Imports NUnit.Framework
Imports Moneylender_Professional
Imports Moneylender_Professional.MLP2

''' <summary>
''' Metro 2: the report file (header, base and J1 segments, trailer) and Portfolio > Create Metro2
''' Report refusing when the portfolio has Metro2 off.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class Metro2Tests

    ''' <summary>
    ''' A portfolio whose lender and borrower Doe carry Metro 2 data, with Doe's loans A1, B2 and C3.
    ''' </summary>
    Private Shared Function ReportPortfolio() As FilePortfolio
        Dim lnd As Lender = Nothing
        Dim pf As FilePortfolio = ModelTests.NewPortfolioWithLender(lnd)
        lnd("M2IDNumber") = "ID1" : lnd("M2CycleCode") = "C1" : lnd("EquifaxID") = "EQ1" : lnd("ServicePhone") = "555"
        pf.LoanObject(lnd.ObjectID, MLP2ObjectTypes.Lender, True) = lnd
        Dim bw As New Borrower(0, 0)
        bw("LastName") = "Doe" : bw("FirstName") = "Jo" : bw("SSN") = "123" : bw("DOB") = #5/6/1980# : bw("DayPhone") = "777"
        bw("MailingAddress") = "1 A" : bw("MailingCity") = "Nyc" : bw("MailingPostalCode") = "100"
        bw("M2ECOACode") = "1" : bw("M2CountryCode") = "US" : bw("M2StateCode") = "NY" : bw("M2AddressIndicator") = "Y" : bw("M2ResidenceCode") = "O"
        pf.LoanObject(0, MLP2ObjectTypes.Borrower, True) = bw
        ' A1 is current, B2 is 45 days late, C3 has no Metro 2 account type and is not reported.
        For Each svAcct As String In {"A1", "B2", "C3"}
            Dim ln As Loan = ModelTests.SmallLoan(svAcct)
            ln("LenderID") = lnd.ObjectID : ln("Borrower1") = bw.ObjectID
            ln("M2PortfolioType") = "I" : ln("M2AccountType") = If(svAcct = "C3", "", "01") : ln("M2SpecialComment") = "AC"
            ln("Balance") = 1105.38 : ln("M2FirstDelinquency") = #3/3/2025#
            ln("NextPayment") = Today.AddDays(If(svAcct = "B2", -45, 10))
            pf.LoanObject(0, MLP2ObjectTypes.Loan, True) = ln
        Next
        Return pf
    End Function

    <Test>
    Public Sub ReportHoldsHeaderOneBaseSegmentPerReportedLoanAndTrailer()
        Dim pf As FilePortfolio = ReportPortfolio()
        Dim svFile As String = Path.Combine(TestSupport.NewFolder(), "m2.txt")
        Metro2.WriteReport(pf, svFile)
        pf.Close()

        Dim svRec() As String = File.ReadAllLines(svFile)
        Assert.That(svRec.Length, Iz.EqualTo(4))
        Assert.That(Array.ConvertAll(svRec, Function(s) s.Length), Iz.All.EqualTo(426))
        Dim F = Function(nvRec As Integer, nvPos As Integer, nvLen As Integer) Mid(svRec(nvRec), nvPos, nvLen).TrimEnd
        Assert.That(F(0, 1, 12), Iz.EqualTo("0426HEADERC1"))
        Assert.That(F(0, 23, 10), Iz.EqualTo("EQ1"))
        Assert.That(F(0, 80, 40), Iz.EqualTo("LEN"))
        Assert.That(F(0, 216, 10), Iz.EqualTo("0000000555"))
        For i As Integer = 1 To 2
            Assert.That(F(i, 1, 5), Iz.EqualTo("04261"))
            Assert.That(F(i, 21, 20), Iz.EqualTo("ID1"))
            Assert.That(F(i, 43, 30), Iz.EqualTo({"A1", "B2"}(i - 1)))
            Assert.That(F(i, 73, 11), Iz.EqualTo("I0101012025"))          ' portfolio type, account type, date opened
            Assert.That(F(i, 93, 22), Iz.EqualTo("000001200012M000000106")) ' original amount, terms, monthly payment
            Assert.That(F(i, 151, 2), Iz.EqualTo("AC"))
            Assert.That(F(i, 155, 9), Iz.EqualTo("000001105"))
            Assert.That(F(i, 231, 26), Iz.EqualTo("1DOE"))
            Assert.That(F(i, 298, 32), Iz.EqualTo("000000123" & "05061980" & "0000000777" & "1  US"))
            Assert.That(F(i, 330, 3), Iz.EqualTo("1 A"))
            Assert.That(F(i, 394, 33), Iz.EqualTo("NYC" & Space(17) & "NY100" & Space(6) & "YO"))
        Next
        ' Status 11 (current) has no first-delinquency date; 71 (30-59 days late) has the stored one.
        Assert.That(F(1, 124, 2) & F(1, 190, 8), Iz.EqualTo("1100000000"))
        Assert.That(F(2, 124, 2) & F(2, 190, 8), Iz.EqualTo("7103032025"))
        Assert.That(F(3, 1, 20), Iz.EqualTo("0426TRAILER000000002"))
        Assert.That(F(3, 84, 9) & F(3, 147, 9), Iz.EqualTo("000000001000000001"))    ' status 11 and 71 counts
        Assert.That(F(3, 336, 9) & F(3, 372, 9) & F(3, 399, 9), Iz.EqualTo("000000002000000002000000002"))
    End Sub

    ''' <summary>
    ''' A1's second borrower: left out while the portfolio's "Include secondary borrowers in credit
    ''' report" is off; with it on, in a J1 segment (100 characters) after A1's base segment, the
    ''' record descriptor word giving the longer length and the trailer counting the J1 segment, its
    ''' SSN and its date of birth (in J1 segments and in all segments).
    ''' </summary>
    <Test>
    Public Sub SecondaryBorrowerGoesInAJ1SegmentWhenThePortfolioReportsThem()
        Dim pf As FilePortfolio = ReportPortfolio()
        Dim bw2 As New Borrower(0, 0)
        bw2("LastName") = "Roe" : bw2("FirstName") = "Al" : bw2("SSN") = "456" : bw2("DOB") = #1/2/1985# : bw2("M2ECOACode") = "2"
        pf.LoanObject(0, MLP2ObjectTypes.Borrower, True) = bw2
        Dim ln As Loan = pf.SortRecords(MLP2ObjectTypes.Loan).First(Function(l) l("AccountNumber") = "A1")
        ln("Borrower2") = bw2.ObjectID
        pf.LoanObject(ln.ObjectID, MLP2ObjectTypes.Loan, True) = ln
        Dim svFile As String = Path.Combine(TestSupport.NewFolder(), "m2.txt")
        Metro2.WriteReport(pf, svFile)
        Assert.That(File.ReadAllLines(svFile), Has.All.Length.EqualTo(426))
        pf.phHeader.ReportSecondaryBorrowers = True
        Metro2.WriteReport(pf, svFile)
        pf.Close()

        Dim svRec() As String = File.ReadAllLines(svFile)
        Assert.That(Array.ConvertAll(svRec, Function(s) Left(s, 5)), Iz.EqualTo({"0426H", "05261", "04261", "0426T"}))
        Assert.That(Mid(svRec(1), 427), Iz.EqualTo("J1 ROE" & Space(22) & "AL" & Space(39) & "000000456" & "01021985" & "0000000000" & "2" & Space(3)))
        ' J1 segments, then SSNs in all segments and in J1 segments, then dates of birth likewise.
        Assert.That(Mid(svRec(3), 39, 9) & Mid(svRec(3), 327, 9) & Mid(svRec(3), 345, 9) & Mid(svRec(3), 363, 9) & Mid(svRec(3), 381, 9),
                    Iz.EqualTo("000000001" & "000000003" & "000000001" & "000000003" & "000000001"))
    End Sub

    <Test>
    Public Sub CreateMetro2ReportRefusesWhenMetro2IsOff()
        Dim pf As FilePortfolio = ModelTests.NewPortfolio()
        Dim f As New frmMain With {.pfl = pf}
        Assert.That(Config.Metro2Enabled, Iz.False)
        Dim colShown As New List(Of String)
        TestSupport.AnswerDialogs(Of Form)(
            Sub(dlg)
                colShown.Add(dlg.GetType.Name & ":" & dlg.Text)
                dlg.DialogResult = If(dlg.GetType.Name = "MessageBoxForm", DialogResult.OK, DialogResult.Cancel)
            End Sub,
            Sub() GetType(frmMain).GetMethod("mnuCreateMetro2_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {Nothing, EventArgs.Empty}))
        ' Only the message, no file dialog.
        Assert.That(colShown, Iz.EqualTo({"MessageBoxForm:Create Metro2 Report"}))
        pf.Close()
    End Sub

    ''' <summary>
    ''' The consumer transaction type follows the borrower's changes: name then SSN is 8, and a
    ''' second name change keeps it 8; only an address change then makes it A. Address then SSN is
    ''' 9, and a name change then makes it A.
    ''' </summary>
    <Test>
    Public Sub TransactionTypeCombinesNameAddressAndSSNChanges()
        Dim bw As New Borrower(0, 0)
        bw.NoteChange("N"c) : bw.NoteChange("S"c) : bw.NoteChange("N"c)
        Assert.That(bw("M2ConsumerTransactionType"), Iz.EqualTo("8"))
        bw.NoteChange("A"c)
        Assert.That(bw("M2ConsumerTransactionType"), Iz.EqualTo("A"))
        Dim bw2 As New Borrower(0, 0)
        bw2.NoteChange("A"c) : bw2.NoteChange("S"c) : bw2.NoteChange("N"c)
        Assert.That(bw2("M2ConsumerTransactionType"), Iz.EqualTo("A"))
    End Sub
End Class
