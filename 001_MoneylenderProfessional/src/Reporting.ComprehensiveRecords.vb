' Turns loan-portfolio data into report structures. ToCollection flattens a control report bundle
' into one ordered Collection of ControlRecord rows, each section carrying All-Time, YTD and MTD
' values. The rows run as headers, detail rows and subtotals, then the Accounts Added, Additions
' and Subtractions totals, then a Net Portfolio Balance section built from working copies of those
' totals. ComprehensiveRecordSet.Populate loads a loan and its borrowers, lender, rates, payments,
' lender associations and fees from a Portfolio. It then calls SetCompPays, which reads the
' Payments and Fees that Populate just filled and spreads each payment's third-party amount across
' the fees in order.
Partial Public Module Reporting

    Partial Public Class ControlReportBundle


        ''' <summary>
        ''' Rows are appended in display order, and every total is computed in all three period
        ''' columns. Rows with an empty title are the subtotal lines of the section above them.
        ''' </summary>
        Public Function ToCollection() As Microsoft.VisualBasic.Collection
            Dim ret As New Microsoft.VisualBasic.Collection

            ret.Add(New ControlRecord("Accounts Added", True))

            ' Initial Advance is what was paid out minus disbursements, so TotalPaid 10,000 and
            ' Disbursements 1,500 give 8,500. It is listed before both of its inputs.
            Dim InitialAdvance As New ControlRecord("Initial Advance", False, False, False)
            InitialAdvance.AllTime = TotalPaid.AllTime - Disbursements.AllTime
            InitialAdvance.YTDVal = TotalPaid.YTDVal - Disbursements.YTDVal
            InitialAdvance.MTDVal = TotalPaid.MTDVal - Disbursements.MTDVal

            ret.Add(New ControlRecord("Paid Out"))
            ret.Add(InitialAdvance)
            ret.Add(Disbursements)
            ret.Add(TotalPaid)

            ret.Add(New ControlRecord("Origination Fees"))
            ' The subtotal sums the origination fee rows in each column. If OriginationFees is
            ' empty, the loop is skipped and the subtotal keeps its constructed values.
            Dim OriginationFeeTotal As New ControlRecord("", False, True, False)
            For y As Integer = 0 To OriginationFees.Length - 1
                ret.Add(OriginationFees(y))
                OriginationFeeTotal.AllTime += OriginationFees(y).AllTime
                OriginationFeeTotal.YTDVal += OriginationFees(y).YTDVal
                OriginationFeeTotal.MTDVal += OriginationFees(y).MTDVal
            Next
            ret.Add(OriginationFeeTotal)

            ' Accounts Added equals origination fees plus total paid out, so fees of 300 and
            ' TotalPaid 10,000 give 10,300.
            Dim AccountsAdded As New ControlRecord("Accounts Added", True, True, False)
            AccountsAdded.AllTime = OriginationFeeTotal.AllTime + TotalPaid.AllTime
            AccountsAdded.YTDVal = OriginationFeeTotal.YTDVal + TotalPaid.YTDVal
            AccountsAdded.MTDVal = OriginationFeeTotal.MTDVal + TotalPaid.MTDVal

            ret.Add(AccountsAdded)

            ret.Add(New ControlRecord("Additions", True))

            ' This total collects the fee-group, interest, special-charge and subsequent-advance
            ' subtotals, so it is added to the collection only after all four sections.
            Dim Additions As New ControlRecord("Additions", True, True, False)

            ' FeeGroups and Fees are parallel: Fees(x) holds the rows under group x, so Fees needs
            ' at least as many entries as FeeGroups. A group with an empty name is shown under a
            ' generic heading.
            For x As Integer = 0 To FeeGroups.Length - 1
                Dim fgName As String = FeeGroups(x)
                If fgName.Length = 0 Then fgName = "Miscellaneous Fees"
                ret.Add(New ControlRecord(fgName, True, True, True))
                Dim FeeTotal As New ControlRecord("", False, True, False)
                For y As Integer = 0 To Fees(x).Length - 1
                    ' The empty title is replaced on the stored array element itself, so the new
                    ' title stays in the bundle after this call returns.
                    If Fees(x)(y).Title.Length = 0 Then Fees(x)(y).Title = "Miscellaneous"
                    ret.Add(Fees(x)(y))
                    FeeTotal.AllTime += Fees(x)(y).AllTime
                    FeeTotal.YTDVal += Fees(x)(y).YTDVal
                    FeeTotal.MTDVal += Fees(x)(y).MTDVal
                Next
                ret.Add(FeeTotal)
                Additions.AllTime += FeeTotal.AllTime
                Additions.YTDVal += FeeTotal.YTDVal
                Additions.MTDVal += FeeTotal.MTDVal
            Next

            ret.Add(New ControlRecord("Interest"))
            Dim InterestTotal As New ControlRecord("", False, True, False)
            ret.Add(RegularInterest)
            ret.Add(DefaultInterest)
            ' The interest subtotal is regular interest plus default interest, computed per
            ' column.
            InterestTotal.AllTime = RegularInterest.AllTime + DefaultInterest.AllTime
            InterestTotal.YTDVal = RegularInterest.YTDVal + DefaultInterest.YTDVal
            InterestTotal.MTDVal = RegularInterest.MTDVal + DefaultInterest.MTDVal
            ret.Add(InterestTotal)
            Additions.AllTime += InterestTotal.AllTime
            Additions.YTDVal += InterestTotal.YTDVal
            Additions.MTDVal += InterestTotal.MTDVal

            ret.Add(New ControlRecord("Special Charges"))
            Dim SpecialChargesTotal As New ControlRecord("", False, True, False)
            ret.Add(LateFees)
            ret.Add(PrepaymentPenalties)
            ret.Add(AdjustedInterest)
            ' Late fees, prepayment penalties and adjusted interest make up the special charges
            ' subtotal.
            SpecialChargesTotal.AllTime = LateFees.AllTime + PrepaymentPenalties.AllTime + AdjustedInterest.AllTime
            SpecialChargesTotal.YTDVal = LateFees.YTDVal + PrepaymentPenalties.YTDVal + AdjustedInterest.YTDVal
            SpecialChargesTotal.MTDVal = LateFees.MTDVal + PrepaymentPenalties.MTDVal + AdjustedInterest.MTDVal
            ret.Add(SpecialChargesTotal)
            Additions.AllTime += SpecialChargesTotal.AllTime
            Additions.YTDVal += SpecialChargesTotal.YTDVal
            Additions.MTDVal += SpecialChargesTotal.MTDVal

            ret.Add(New ControlRecord("Subsequent Advances"))
            ret.Add(SubsequentAdvances)
            ' The single Subsequent Advances row still gets its own subtotal line, so this section
            ' has the same shape as the others.
            Dim SubTotal As New ControlRecord("", False, True, False)
            SubTotal.AllTime = SubsequentAdvances.AllTime
            SubTotal.YTDVal = SubsequentAdvances.YTDVal
            SubTotal.MTDVal = SubsequentAdvances.MTDVal
            ret.Add(SubTotal)
            Additions.AllTime += SubTotal.AllTime
            Additions.YTDVal += SubTotal.YTDVal
            Additions.MTDVal += SubTotal.MTDVal

            ret.Add(Additions)

            ret.Add(New ControlRecord("Subtractions", True))

            ' Subtractions accumulates the payment, end-of-loan and other-credit subtotals. It
            ' stays positive here and is negated only in its working copy further down.
            Dim Subtractions As New ControlRecord("Subtractions", True, True, False)

            ret.Add(New ControlRecord("Payments"))
            Dim PaymentTotal As New ControlRecord("", False, True, False)
            For y As Integer = 0 To Payments.Length - 1
                ' Payment rows with an empty title are renamed in the stored array, as the fee
                ' rows are.
                If Payments(y).Title = "" Then Payments(y).Title = "Regular Payments"
                ret.Add(Payments(y))
                PaymentTotal.AllTime += Payments(y).AllTime
                PaymentTotal.YTDVal += Payments(y).YTDVal
                PaymentTotal.MTDVal += Payments(y).MTDVal
            Next
            ret.Add(PaymentTotal)
            Subtractions.AllTime += PaymentTotal.AllTime
            Subtractions.YTDVal += PaymentTotal.YTDVal
            Subtractions.MTDVal += PaymentTotal.MTDVal

            ret.Add(New ControlRecord("End of Loan Payments"))

            ret.Add(Settlement)
            ret.Add(Refinance)
            Dim SettlementTotal As New ControlRecord("", False, True, False)
            ' The end-of-loan subtotal is settlement plus refinance.
            SettlementTotal.AllTime = Settlement.AllTime + Refinance.AllTime
            SettlementTotal.YTDVal = Settlement.YTDVal + Refinance.YTDVal
            SettlementTotal.MTDVal = Settlement.MTDVal + Refinance.MTDVal
            ret.Add(SettlementTotal)
            Subtractions.AllTime += SettlementTotal.AllTime
            Subtractions.YTDVal += SettlementTotal.YTDVal
            Subtractions.MTDVal += SettlementTotal.MTDVal

            ret.Add(New ControlRecord("Other Credits"))
            Dim OtherCredits As New ControlRecord("", False, True, False)
            ret.Add(CreditInterest)
            ret.Add(CreditPrincipal)
            ret.Add(SettlementCredit)
            ret.Add(WriteOff)
            ' Other credits is the sum of credited interest, credited principal, settlement credit
            ' and write-off.
            OtherCredits.AllTime = CreditInterest.AllTime + CreditPrincipal.AllTime + SettlementCredit.AllTime + WriteOff.AllTime
            OtherCredits.YTDVal = CreditInterest.YTDVal + CreditPrincipal.YTDVal + SettlementCredit.YTDVal + WriteOff.YTDVal
            OtherCredits.MTDVal = CreditInterest.MTDVal + CreditPrincipal.MTDVal + SettlementCredit.MTDVal + WriteOff.MTDVal
            ret.Add(OtherCredits)
            Subtractions.AllTime += OtherCredits.AllTime
            Subtractions.YTDVal += OtherCredits.YTDVal
            Subtractions.MTDVal += OtherCredits.MTDVal

            ret.Add(Subtractions)

            ret.Add(New ControlRecord("Net Portfolio Balance", True))

            'Accounts Added + Additions + (negative) Subtractions
            Dim WorkAccountsAdded As ControlRecord = AccountsAdded.Clone
            ' Working copies are used so that the style changes and the sign flip below apply only
            ' to the Net Portfolio Balance section, not to the totals already listed.
            Dim WorkAdditions As ControlRecord = Additions.Clone
            Dim WorkSubtractions As ControlRecord = Subtractions.Clone
            WorkAccountsAdded.SpaceBefore = False
            WorkAdditions.SpaceBefore = False
            WorkSubtractions.SpaceBefore = False
            WorkAccountsAdded.Bold = False
            WorkAdditions.Bold = False
            WorkSubtractions.Bold = False
            ' Subtractions is negated so the net balance is a plain sum. For example, Accounts
            ' Added 10,000 plus Additions 1,200 plus Subtractions −3,000 gives 8,200.
            WorkSubtractions.AllTime *= -1
            WorkSubtractions.YTDVal *= -1
            WorkSubtractions.MTDVal *= -1
            Dim NPB As New ControlRecord("", False, True, False)
            NPB.AllTime = WorkAccountsAdded.AllTime + WorkAdditions.AllTime + WorkSubtractions.AllTime
            NPB.YTDVal = WorkAccountsAdded.YTDVal + WorkAdditions.YTDVal + WorkSubtractions.YTDVal
            NPB.MTDVal = WorkAccountsAdded.MTDVal + WorkAdditions.MTDVal + WorkSubtractions.MTDVal

            ' The beginning balance is the all-time net minus the activity in the period. With a
            ' net of 8,200 all time and 2,000 year to date, the YTD beginning balance is 6,200;
            ' the All-Time column starts at 0.
            Dim NPBBase As New ControlRecord("Beginning Balance", False, False, False)
            NPBBase.AllTime = 0
            NPBBase.YTDVal = NPB.AllTime - NPB.YTDVal
            NPBBase.MTDVal = NPB.AllTime - NPB.MTDVal

            ' This must run after the beginning balance is computed, because that step reads the
            ' period values of NPB. Each column's closing row then shows the current balance, so
            ' 6,200 + 2,000 = 8,200 ties out in the YTD column.
            NPB.MTDVal = NPB.AllTime
            NPB.YTDVal = NPB.AllTime

            ret.Add(NPBBase)
            ret.Add(WorkAccountsAdded)
            ret.Add(WorkAdditions)
            ret.Add(WorkSubtractions)
            ret.Add(NPB)

            Return ret
        End Function
    End Class

End Module

''' <summary>
''' Holds one loan together with its related records. Borrowers has four fixed slots that match the
''' loan's Borrower1 to Borrower4 fields.
''' </summary>
Public Class ComprehensiveRecordSet
    Public Loan As MLP2.Loan
    Public Borrowers(3) As MLP2.Borrower
    Public Lender As MLP2.Lender
    Public Rates() As MLP2.LoanObject
    Public Payments() As MLP2.LoanObject
    Public Fees() As ComprehensiveFees
    Public RegPmts() As MLP2.LoanObject
    Public Lenders() As ComprehensiveLenderAssociation
    Public ComprehensivePayments() As ComprehensivePayment

    ''' <summary>
    ''' Populates this object with a comprehensive set of information about a Loan
    ''' </summary>
    ''' <param name="ln">The specified Loan to base this information on</param>
    ''' <param name="pfl">The Portfolio containing the loan</param>
    Public Sub Populate(ByVal ln As MLP2.Loan, ByVal pfl As MLP2.Portfolio)
        'Stores the Loan object with all of the properties set inside of it
        Loan = ln

        'Stores the Borrowers object
        'Dont know which borrower is which though
        If ln("Borrower1") > 0 Then Borrowers(0) = DirectCast(pfl.LoanObject(CLng(ln("Borrower1")), MLP2.MLP2ObjectTypes.Borrower, True), MLP2.Borrower)
        ' A slot is filled only when its borrower ID is above zero, so any of the four entries can
        ' be Nothing.
        If ln("Borrower2") > 0 Then Borrowers(1) = DirectCast(pfl.LoanObject(CLng(ln("Borrower2")), MLP2.MLP2ObjectTypes.Borrower, True), MLP2.Borrower)
        If ln("Borrower3") > 0 Then Borrowers(2) = DirectCast(pfl.LoanObject(CLng(ln("Borrower3")), MLP2.MLP2ObjectTypes.Borrower, True), MLP2.Borrower)
        If ln("Borrower4") > 0 Then Borrowers(3) = DirectCast(pfl.LoanObject(CLng(ln("Borrower4")), MLP2.MLP2ObjectTypes.Borrower, True), MLP2.Borrower)

        'Get the lender
        Lender = DirectCast(pfl.LoanObject(CLng(ln("LenderID")), MLP2.MLP2ObjectTypes.Lender, True), MLP2.Lender)

        'Get the loan's rates, payments, regular payments and lenders
        Rates = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Rate, 1, ln.ObjectID)
        Payments = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Payment, 1, ln.ObjectID)
        RegPmts = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.RegularPayment, 1, ln.ObjectID)
        Dim RawLenders() As MLP2.LoanObject = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.LenderAssociation, 1, ln.ObjectID)

        'Populate the complete lenders array
        ReDim Lenders(UBound(RawLenders))
        ' Each lender association is wrapped with the Lender found by its own LenderID. An empty
        ' lookup result gives UBound −1, which leaves Lenders empty and skips the loop.
        For i As Integer = 0 To UBound(RawLenders)
            Lenders(i) = New ComprehensiveLenderAssociation
            Lenders(i).LenderAssociation2 = DirectCast(RawLenders(i), MLP2.LenderAssociation2)
            Lenders(i).Lender = DirectCast(pfl.LoanObject(CLng(RawLenders(i)("LenderID")), MLP2.MLP2ObjectTypes.Lender, True), MLP2.Lender)
        Next

        'Get the loan's fees
        Dim RawFees() As MLP2.LoanObject = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.AdditionalFee, 2, ln.ObjectID)

        'Populate the complete fees array
        ReDim Fees(UBound(RawFees))
        ' Each fee is paired with its third party. SetCompPays consumes fees in exactly this array
        ' order.
        For i As Integer = 0 To UBound(RawFees)
            Fees(i) = New ComprehensiveFees
            Fees(i).Fee = DirectCast(RawFees(i), MLP2.AdditionalFee)
            Fees(i).ThirdParty = DirectCast(pfl.LoanObject(CLng(RawFees(i)("ThirdPartyID")), MLP2.MLP2ObjectTypes.ThirdParty, True), MLP2.ThirdParty)
        Next

        'Populate the complete payments array
        SetCompPays()
    End Sub
    ''' <summary>
    ''' Looks up the loan by its ID in the portfolio and delegates to the other overload.
    ''' </summary>
    Public Sub Populate(ByVal LoanID As Long, ByVal pfl As MLP2.Portfolio)
        Populate(DirectCast(pfl.LoanObject(LoanID, MLP2.MLP2ObjectTypes.Loan, True), MLP2.Loan), pfl)
    End Sub

    ''' <summary>
    ''' Applies each payment's ThirdParty amount to the fees in order. For fees of 100 and 50: a
    ''' payment of 60 records 60 against fee 0. A following payment of 70 records the remaining 40
    ''' of fee 0, then 30 against fee 1.
    ''' </summary>
    Private Sub SetCompPays()
        ReDim ComprehensivePayments(UBound(Payments))
        ' Both values carry over from one payment to the next. CurrentFee is the first fee not yet
        ' fully covered, and FeeIndex is the amount already applied to it.
        Dim FeeIndex As Double = 0
        Dim CurrentFee As Integer = 0

        For i As Integer = 0 To UBound(Payments)
            ComprehensivePayments(i) = New ComprehensivePayment
            ComprehensivePayments(i).Payment = DirectCast(Payments(i), MLP2.Payment)

            Dim ThirdPartyVal As Double = CDbl(Payments(i)("ThirdParty"))
            If ThirdPartyVal > 0 Then

                ' Once every fee is covered, CurrentFee is past UBound(Fees) and this loop does
                ' not run for later payments.
                For x As Integer = CurrentFee To UBound(Fees)
                    ' The rounding keeps floating-point residue from making a fee look just short
                    ' of covered, so the comparison below can succeed.
                    Dim PossiblePayment As Double = CDbl(Math.Round(Fees(x).Fee("Amount") - FeeIndex, MLP2.Config.CurrencyPrecision))
                    If ThirdPartyVal >= PossiblePayment Then
                        ' The three arrays grow together, so the same index in each describes one
                        ' portion of a fee.
                        Dim NewIndex As Integer = UBound(ComprehensivePayments(i).FeeAmounts) + 1
                        ReDim Preserve ComprehensivePayments(i).FeeAmounts(NewIndex)
                        ReDim Preserve ComprehensivePayments(i).FeeDates(NewIndex)
                        ReDim Preserve ComprehensivePayments(i).FeeParties(NewIndex)
                        ComprehensivePayments(i).FeeAmounts(NewIndex) = CDbl(PossiblePayment)
                        ComprehensivePayments(i).FeeDates(NewIndex) = CDate(Fees(x).Fee("DateCharged"))
                        ComprehensivePayments(i).FeeParties(NewIndex) = Fees(x).ThirdParty.ToString

                        ThirdPartyVal = Math.Round(ThirdPartyVal - PossiblePayment, MLP2.Config.CurrencyPrecision)

                        CurrentFee = x + 1
                        FeeIndex = 0
                    Else
                        ' The payment covers only part of this fee. Its whole remaining amount is
                        ' recorded, added to FeeIndex, and the same fee stays current for the next
                        ' payment.
                        FeeIndex = Math.Round(FeeIndex + ThirdPartyVal, MLP2.Config.CurrencyPrecision)
                        CurrentFee = x

                        Dim NewIndex As Integer = UBound(ComprehensivePayments(i).FeeAmounts) + 1
                        ReDim Preserve ComprehensivePayments(i).FeeAmounts(NewIndex)
                        ReDim Preserve ComprehensivePayments(i).FeeDates(NewIndex)
                        ReDim Preserve ComprehensivePayments(i).FeeParties(NewIndex)
                        ComprehensivePayments(i).FeeAmounts(NewIndex) = CDbl(ThirdPartyVal)
                        ComprehensivePayments(i).FeeDates(NewIndex) = CDate(Fees(x).Fee("DateCharged"))
                        ComprehensivePayments(i).FeeParties(NewIndex) = Fees(x).ThirdParty.ToString

                        ThirdPartyVal = 0
                    End If

                    ' Stops once this payment's third-party amount is used up.
                    If ThirdPartyVal <= 0 Then Exit For
                Next
            End If
        Next
    End Sub
End Class

''' <summary>
''' Pairs an additional fee with its third party.
''' </summary>
Public Class ComprehensiveFees
    Public Fee As MLP2.AdditionalFee
    Public ThirdParty As MLP2.ThirdParty
End Class

''' <summary>
''' Pairs a lender association with its lender.
''' </summary>
Public Class ComprehensiveLenderAssociation
    Public LenderAssociation2 As MLP2.LenderAssociation2
    Public Lender As MLP2.Lender
End Class

''' <summary>
''' The arrays start empty with an upper bound of −1, so the first append in SetCompPays computes
''' index 0.
''' </summary>
Public Class ComprehensivePayment
    Public Payment As MLP2.Payment
    Public FeeAmounts(-1) As Double
    Public FeeDates(-1) As Date
    Public FeeParties(-1) As String
End Class
