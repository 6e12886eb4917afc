' Builds and renders two monthly lender reports from a portfolio: an income analysis (balance,
' paid, fees, interest, late fees, principal) and a cash flow (paid out, received, fees). On the
' first call of a print job, while the page counter is zero, each function walks every loan. It
' splits the loan's in-range payments into lender shares and adds them to per-lender month
' buckets, then rolls those into a per-lender total slot and a portfolio total row. The built
' rows, the lender count z and the resume position x/y are module-level state, so later calls skip
' the build and continue drawing where the previous page stopped. Both functions return True while
' more pages remain, and the income analysis can instead write all rows to an export stream.
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Math
Imports System.Runtime.CompilerServices

Partial Public Module Reporting

#Region "Page margins"
    'Page margins
#End Region

#Region "Printing specific"

#End Region

#Region "Loan fields"
    ' Payment specific
#End Region

#Region "Complex Income Analysis variables"
#End Region

#Region "Complex Cash Flow variables"
#End Region

#Region "Excel file exports"
    ''' <summary>
    ''' Draws one page of the income analysis, or, when ExportFile is given, writes the whole table
    ''' to it; returns True when a page break cut the output and another call is needed to continue
    ''' from x and y.
    ''' </summary>
    Public Function DrawComplexIncomeAnalysis(ByVal g As Graphics, ByVal svTitle As String, ByVal pfl As MLP2.Portfolio, ByVal dtStart As Date, ByVal dtFinish As Date, Optional ByRef ExportFile As StreamWriter = Nothing) As Boolean
        Dim morePages As Boolean = False
        Initialize("Verdana")

        'determine number of months
        Dim ctMonths As Integer = DateDiff(DateInterval.Month, dtStart, dtFinish)

        ' Rows are built only while the page counter is zero, so the first page call does all the
        ' aggregation and every later call reuses lds and z.
        If nvCurrentPage = 0 Then
            Dim LoanLenders() As MLP2.LoanObject = pfl.SortRecords(MLP2.MLP2ObjectTypes.Lender)
            ' z is the lender count and also the index of the portfolio-total row, so lds and
            ' plenderIds have z+1 entries and plenderIds(z) is never given a lender ID.
            z = UBound(LoanLenders) + 1
            ReDim lds(z)
            Dim plenderIds(z) As Long

            lds(z) = New LenderData
            lds(z).LenderName = "Portfolio Total"
            ' Each row holds ctMonths+1 month buckets (indexes 0 to ctMonths) plus one total slot
            ' at ctMonths+1.
            ReDim lds(z).lt(ctMonths + 1)
            For i As Integer = 0 To UBound(lds(z).lt)
                lds(z).lt(i) = New LenderTotal
            Next
            ' The portfolio row's month labels are left blank here and are copied from the lender
            ' rows during the roll-up below.
            lds(z).lt(ctMonths + 1).MonthString = "Portfolio Total"

            For i As Integer = 0 To z - 1
                lds(i) = New LenderData
                lds(i).LenderName = LoanLenders(i).ToString
                plenderIds(i) = LoanLenders(i).ObjectID
                ReDim lds(i).lt(ctMonths + 1)

                ' Buckets start at dtStart and step by calendar months; e.g. dtStart 15 Jan and
                ' dtFinish 10 Mar give ctMonths = 2, because DateDiff counts month boundaries, so
                ' the buckets are 15 Jan–14 Feb, 15 Feb–14 Mar and 15 Mar–14 Apr, the last running
                ' past dtFinish.
                For ict As Integer = 0 To ctMonths
                    Dim lenderDtStart As Date = DateAdd(DateInterval.Month, ict, dtStart).Date
                    Dim lenderDtFinish As Date = DateAdd(DateInterval.Month, ict + 1, dtStart).Date
                    lds(i).lt(ict) = New LenderTotal
                    ' .Date strips the time of day, so both bounds fall at midnight and the
                    ' general-format end date prints as a date only.
                    lds(i).lt(ict).MonthString = FormatDateTime(lenderDtStart, DateFormat.ShortDate) & " to " & FormatDateTime(DateAdd(DateInterval.Day, -1, lenderDtFinish), DateFormat.GeneralDate)
                Next
                lds(i).lt(ctMonths + 1) = New LenderTotal
                lds(i).lt(ctMonths + 1).MonthString = "Lender Total"
            Next

            ' Each loan's lender associations and payments are fetched once and then tested
            ' against every bucket; the start bound is inclusive and the finish bound exclusive,
            ' so a payment lands in at most one bucket.
            Dim TotLoans() As MLP2.LoanObject = pfl.SortRecords(MLP2.MLP2ObjectTypes.Loan)
            For iTotLoans As Integer = 0 To UBound(TotLoans)
                'collect loan lenders and payments
                Dim LoanLenders1() As MLP2.LoanObject = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.LenderAssociation2, 1, TotLoans(iTotLoans).ObjectID)
                Dim Payments() As MLP2.LoanObject = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Payment, 1, TotLoans(iTotLoans).ObjectID)
                ' Only payments inside the bucket that PaymentCounts accepts are split;
                ' ConvertToShares gets the loan's lender associations and its LenderID, and each
                ' resulting share's fields are added to its lender's bucket.
                For ict As Integer = 0 To ctMonths
                    Dim lenderDtStart As Date = DateAdd(DateInterval.Month, ict, dtStart).Date
                    Dim lenderDtFinish As Date = DateAdd(DateInterval.Month, ict + 1, dtStart).Date
                    'PAYMENT LOOP
                    For i As Integer = 0 To UBound(Payments)
                        'Payment within the lender date ranges?
                        If Payments(i)(svDateField) >= lenderDtStart And Payments(i)(svDateField) < lenderDtFinish And PaymentCounts(Payments(i)) Then
                            'convert to shares, is already only payment-relevant fields
                            Dim lndp() As LenderShare = ConvertToShares(LoanLenders1, Payments(i), TotLoans(iTotLoans)("LenderID"))
                            For il As Integer = 0 To UBound(lndp)
                                ' Array.IndexOf maps the share's lender ID back to a row index,
                                ' relying on plenderIds holding lenders in the same order as lds.
                                Dim iILI As Integer = Array.IndexOf(plenderIds, lndp(il).ID)
                                'Increment totals
                                lds(iILI).lt(ict).Balance += lndp(il).Balance
                                lds(iILI).lt(ict).TotalPaid += lndp(il).Amount

                                'Increment totals
                                lds(iILI).lt(ict).Fees += lndp(il).Fees
                                lds(iILI).lt(ict).Interest += lndp(il).Interest
                                lds(iILI).lt(ict).LateFees += lndp(il).LateFees
                                lds(iILI).lt(ict).Principal += lndp(il).Principal

                            Next
                        End If
                    Next

                Next
            Next
            ' Roll-up: each lender's monthly buckets are summed into its total slot, and each
            ' bucket and total slot is also added into the portfolio row z, so the portfolio total
            ' slot equals the sum of all lender total slots.
            For i As Integer = 0 To z - 1
                For ict As Integer = 0 To ctMonths
                    lds(i).lt(ctMonths + 1).Balance += lds(i).lt(ict).Balance
                    lds(i).lt(ctMonths + 1).Fees += lds(i).lt(ict).Fees
                    lds(i).lt(ctMonths + 1).Interest += lds(i).lt(ict).Interest
                    lds(i).lt(ctMonths + 1).LateFees += lds(i).lt(ict).LateFees
                    lds(i).lt(ctMonths + 1).Principal += lds(i).lt(ict).Principal
                    lds(i).lt(ctMonths + 1).TotalPaid += lds(i).lt(ict).TotalPaid

                    ' Month labels reach the portfolio row only here; with no lenders (z = 0) this
                    ' loop does not run and the portfolio month rows keep empty labels.
                    lds(z).lt(ict).MonthString = lds(i).lt(ict).MonthString
                    lds(z).lt(ict).Balance += lds(i).lt(ict).Balance
                    lds(z).lt(ict).Fees += lds(i).lt(ict).Fees
                    lds(z).lt(ict).Interest += lds(i).lt(ict).Interest
                    lds(z).lt(ict).LateFees += lds(i).lt(ict).LateFees
                    lds(z).lt(ict).Principal += lds(i).lt(ict).Principal
                    lds(z).lt(ict).TotalPaid += lds(i).lt(ict).TotalPaid
                Next
                lds(z).lt(ctMonths + 1).Balance += lds(i).lt(ctMonths + 1).Balance
                lds(z).lt(ctMonths + 1).Fees += lds(i).lt(ctMonths + 1).Fees
                lds(z).lt(ctMonths + 1).Interest += lds(i).lt(ctMonths + 1).Interest
                lds(z).lt(ctMonths + 1).LateFees += lds(i).lt(ctMonths + 1).LateFees
                lds(z).lt(ctMonths + 1).Principal += lds(i).lt(ctMonths + 1).Principal
                lds(z).lt(ctMonths + 1).TotalPaid += lds(i).lt(ctMonths + 1).TotalPaid
            Next
            ' x is the lender index and y the month index where drawing resumes; both start at
            ' zero after a build.
            x = 0
            y = 0
        End If

        ' Print path: counts the page, draws the header, then lays out rows until the cursor nears
        ' the page bottom.
        If IsNothing(ExportFile) Then
            nvCurrentPage += 1
            ReportHeader(g, svTitle, dtStart, dtFinish, Nothing)

            ' With exactly one lender, z is lowered to 0 so only lender row 0 is drawn and the
            ' portfolio row is skipped; the change persists for later pages of the same job
            ' because the build block no longer runs.
            If z = 1 Then 'don't display the invidual lender
                z = 0 + 0
            End If
            For i As Integer = x To z 'lender
                ' Before starting a lender block the code needs room for a header and a few lines
                ' (100 units plus two text heights); otherwise it saves x = i, y = 0 and leaves
                ' the loop so the function returns True.
                If nvCursor > nvPageSize.Height - 100 - 2 * g.MeasureString("W", fMedium).Height Then
                    x = i
                    y = 0
                    morePages = True
                    Exit For
                End If
                AnalysisHeader(g, fMedium, Brushes.Black, lds(i).LenderName, Nothing)

                For j As Integer = y To ctMonths 'month
                    ' Mid-block break: saving y = j makes the next call restart at this same
                    ' month, and because AnalysisHeader runs again for lender x, the lender
                    ' heading repeats at the top of the new page.
                    If nvCursor > nvPageSize.Height - MarginTop - g.MeasureString("W", fMedium).Height Then
                        x = i
                        y = j
                        morePages = True
                        Return morePages
                    End If
                    AnalysisRecord(g, fMedium, Brushes.Black, lds(i).lt(j), Nothing)
                Next
                ' y is reset so the next lender starts at its first month; the bold record is the
                ' lender's total slot.
                y = 0
                AnalysisRecord(g, fBMedium, Brushes.Black, lds(i).lt(ctMonths + 1), Nothing)
            Next

        Else
            ' Export path writes every remaining lender from x and y with no page header or break
            ' checks, and does not advance the page counter.
            If z = 1 Then 'don't display the invidual lender
                z = 0 + 0
            End If
            For i As Integer = x To z 'lender
                AnalysisHeader(g, fMedium, Brushes.Black, lds(i).LenderName, ExportFile)

                For j As Integer = y To ctMonths 'month
                    AnalysisRecord(g, fMedium, Brushes.Black, lds(i).lt(j), ExportFile)
                Next
                y = 0
                AnalysisRecord(g, fBMedium, Brushes.Black, lds(i).lt(ctMonths + 1), ExportFile)
                ' A blank line separates lender blocks in the export, but none follows the last
                ' one.
                If i < z Then
                    ExportFile.WriteLine()
                End If
            Next
        End If
        Return morePages
    End Function

#End Region
#Region "Excel file exports"
    ''' <summary>
    ''' Draws one page of the cash flow report, print only, with the same build-once and
    ''' resume-by-x/y pattern as the income analysis but with PaidOut, Received and Fees columns.
    ''' </summary>
    Public Function DrawComplexCashFlow(ByVal g As Graphics, ByVal svTitle As String, ByVal pfl As MLP2.Portfolio, ByVal dtStart As Date, ByVal dtFinish As Date) As Boolean
        Dim morePages As Boolean = False
        Initialize("Verdana")

        'determine number of months
        Dim ctMonths As Integer = DateDiff(DateInterval.Month, dtStart, dtFinish)

        ' The cash flow rows go into lcf but share z, x and y with the income analysis, so
        ' interleaving calls of the two reports would mix their resume positions.
        If nvCurrentPage = 0 Then
            Dim LoanLenders() As MLP2.LoanObject = pfl.SortRecords(MLP2.MLP2ObjectTypes.Lender)
            z = UBound(LoanLenders) + 1
            ReDim lcf(z)
            Dim plenderIds(z) As Long

            lcf(z) = New LenderCashFlow
            lcf(z).LenderString = "Portfolio Total"

            ReDim lcf(z).cft(ctMonths + 1)
            For i As Integer = 0 To UBound(lcf(z).cft)
                lcf(z).cft(i) = New CashFlowTotal
            Next
            lcf(z).cft(ctMonths + 1).MonthString = "Portfolio Total"

            For i As Integer = 0 To z - 1
                lcf(i) = New LenderCashFlow
                lcf(i).LenderString = LoanLenders(i).ToString
                plenderIds(i) = LoanLenders(i).ObjectID

                ReDim lcf(i).cft(ctMonths + 1)
                For ict As Integer = 0 To ctMonths
                    Dim lenderDtStart As Date = DateAdd(DateInterval.Month, ict, dtStart).Date
                    Dim lenderDtFinish As Date = DateAdd(DateInterval.Month, ict + 1, dtStart).Date
                    lcf(i).cft(ict) = New CashFlowTotal
                    lcf(i).cft(ict).MonthString = FormatDateTime(lenderDtStart, DateFormat.ShortDate) & " to " & FormatDateTime(DateAdd(DateInterval.Day, -1, lenderDtFinish), DateFormat.GeneralDate)
                Next
                lcf(i).cft(ctMonths + 1) = New CashFlowTotal
                lcf(i).cft(ctMonths + 1).MonthString = "Lender Total"
            Next

            Dim TotLoans() As MLP2.LoanObject = pfl.SortRecords(MLP2.MLP2ObjectTypes.Loan)
            For iTotLoans As Integer = 0 To UBound(TotLoans)
                'collect loan lenders and payments
                Dim LoanLenders1() As MLP2.LoanObject = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.LenderAssociation2, 1, TotLoans(iTotLoans).ObjectID)
                Dim Payments() As MLP2.LoanObject = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Payment, 1, TotLoans(iTotLoans).ObjectID)

                For ict As Integer = 0 To ctMonths
                    Dim lenderDtStart As Date = DateAdd(DateInterval.Month, ict, dtStart).Date
                    Dim lenderDtFinish As Date = DateAdd(DateInterval.Month, ict + 1, dtStart).Date
                    'LOAN FIRST INTEREST LOOP for 'paid out' cash
                    'this section only handles the 'paid out cash'.
                    'should convert to shares based on interest lenders and balances

                    If TotLoans(iTotLoans)("FirstInterest") >= lenderDtStart And TotLoans(iTotLoans)("FirstInterest") < lenderDtFinish Then
                        ' A loan's principal counts as cash paid out in the month holding its
                        ' FirstInterest date, split across lenders by ConvertAmountToShares as of
                        ' that date.
                        Dim llf() As LenderShare = ConvertAmountToShares(LoanLenders1, TotLoans(iTotLoans)("Principal"), TotLoans(iTotLoans)("LenderID"), TotLoans(iTotLoans)("FirstInterest"))
                        For illi As Integer = 0 To UBound(llf)
                            Dim iILI As Integer = Array.IndexOf(plenderIds, llf(illi).ID)
                            'Increment totals
                            'paid out cash
                            lcf(iILI).cft(ict).PaidOut += llf(illi).Amount
                        Next
                    End If

                    'LOAN PAYMENT LOOP
                    'should be converted to shares based on balance outstanding amount.
                    'this section deals with the received cash.  includes the fees.
                    For i As Integer = 0 To UBound(Payments)
                        'Payment within the lender date ranges?

                        If Payments(i)(svDateField) >= lenderDtStart And Payments(i)(svDateField) < lenderDtFinish Then
                            'convert to shares, is already only payment-relevant fields
                            Dim lndp() As LenderShare = ConvertToShares(LoanLenders1, Payments(i), TotLoans(iTotLoans)("LenderID"))
                            For il As Integer = 0 To UBound(lndp)
                                Dim iILI As Integer = Array.IndexOf(plenderIds, lndp(il).ID)
                                ' No PaymentCounts filter applies here; negative shares are
                                ' refunds and go to PaidOut, while zero or positive shares add
                                ' their amount to Received and their fees to Fees, so fees on
                                ' refund shares are not counted.
                                If lndp(il).Amount < 0 Then
                                    'Increment totals
                                    'just add the refunds...
                                    'paid out
                                    lcf(iILI).cft(ict).PaidOut += lndp(il).Amount
                                Else
                                    'Increment totals
                                    'recieved
                                    lcf(iILI).cft(ict).Received += lndp(il).Amount

                                    'fees
                                    lcf(iILI).cft(ict).Fees += lndp(il).Fees
                                End If
                            Next
                        End If
                    Next
                Next

            Next
            ' Same roll-up as the income analysis, over the three cash flow fields only.
            For i As Integer = 0 To z - 1
                For ict As Integer = 0 To ctMonths

                    lcf(i).cft(ctMonths + 1).Fees += lcf(i).cft(ict).Fees
                    lcf(i).cft(ctMonths + 1).PaidOut += lcf(i).cft(ict).PaidOut
                    lcf(i).cft(ctMonths + 1).Received += lcf(i).cft(ict).Received

                    lcf(z).cft(ict).MonthString = lcf(i).cft(ict).MonthString
                    lcf(z).cft(ict).Fees += lcf(i).cft(ict).Fees
                    lcf(z).cft(ict).PaidOut += lcf(i).cft(ict).PaidOut
                    lcf(z).cft(ict).Received += lcf(i).cft(ict).Received
                Next

                lcf(z).cft(ctMonths + 1).Fees += lcf(i).cft(ctMonths + 1).Fees
                lcf(z).cft(ctMonths + 1).PaidOut += lcf(i).cft(ctMonths + 1).PaidOut
                lcf(z).cft(ctMonths + 1).Received += lcf(i).cft(ctMonths + 1).Received
            Next
            x = 0
            y = 0
        End If

        nvCurrentPage += 1
        ReportHeader(g, svTitle, dtStart, dtFinish, Nothing)

        ' Same single-lender rule and the same page-break thresholds as the income analysis print
        ' path.
        If z = 1 Then 'don't display the invidual lender
            z = 0 + 0
        End If
        For i As Integer = x To z 'lender
            If nvCursor > nvPageSize.Height - 100 - 2 * g.MeasureString("W", fMedium).Height Then
                x = i
                y = 0
                morePages = True
                Exit For
            End If
            CashFlowHeader(g, fMedium, Brushes.Black, lcf(i).LenderString)

            For j As Integer = y To ctMonths 'month
                If nvCursor > nvPageSize.Height - MarginTop - g.MeasureString("W", fMedium).Height Then
                    x = i
                    y = j
                    morePages = True
                    Return morePages
                End If
                CashFlowRecord(g, fMedium, Brushes.Black, lcf(i).cft(j))
            Next
            y = 0
            ' Bold total record; for row z it is the slot labelled "Portfolio Total".
            CashFlowRecord(g, fBMedium, Brushes.Black, lcf(i).cft(ctMonths + 1))
        Next

        ' morePages stays False only when every lender block up to z finished on this page.
        Return morePages
    End Function

#End Region
End Module
