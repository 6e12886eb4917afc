' Builds the lender investment analysis and either paints it a page at a time onto a Graphics
' surface or writes it as quoted comma-separated text to a StreamWriter. On the first call, when
' nvCurrentPage is 0, DrawInvestmentAnalysis fills the module-level LenderInvestmentSummary array
' with one entry per lender and loan. It adds one total per lender and a final portfolio-total
' entry. Later calls only render from that array. The module-level x (lender index) and y (loan
' index) hold the resume point between printed pages. InvestmentHeader draws or writes each
' lender's heading before its rows.
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

Partial Public Module Reporting

    'Page and Cursor Controls

    'Page Fonts

    'Text Formats

    Public Function DrawInvestmentAnalysis(ByVal g As Graphics, ByVal svTitle As String, ByVal pfl As MLP2.Portfolio, ByVal IgnoreClosedForTotal As Boolean, Optional ByRef ExportFile As System.IO.StreamWriter = Nothing) As Boolean

        ' False tells the caller no further page is needed; the paging code returns True early
        ' whenever it stops mid-report.
        DrawInvestmentAnalysis = False

        ' Runs on every call, so each page is set up for Verdana before any measuring or drawing.
        Initialize("Verdana")

        ' The summary is computed only for the first page; later pages reuse
        ' LenderInvestmentSummary, z, x and y as left by the previous call.
        If nvCurrentPage = 0 Then

            'This code locks in the contents of LenderInvestmentSummary based on the portfolio's lenders and loans
            Dim flLenders() As MLP2.LoanObject = pfl.SortRecords(MLP2.MLP2ObjectTypes.Lender)
            ' z is the lender count and stays set across pages; the print loops later use it as
            ' the index of the portfolio-total entry.
            z = UBound(flLenders) + 1

            ' ReDim gives z + 1 entries: indices 0 to z - 1 hold the lenders in sorted order, and
            ' index z is reserved for the portfolio total.
            ReDim LenderInvestmentSummary(z)
            ' Holds each lender's ObjectID at the same index as its summary entry, so
            ' Array.IndexOf on a LenderID gives that lender's slot.
            Dim slLenders(z) As Int64
            Dim flLoans() As MLP2.LoanObject = pfl.SortRecords(MLP2.MLP2ObjectTypes.Loan)

            For i As Integer = 0 To z - 1
                LenderInvestmentSummary(i) = New LenderInvestments
                LenderInvestmentSummary(i).LenderName = flLenders(i).ToString
                ' One slot per loan plus one extra at index flLoans.Length, which later holds this
                ' lender's total row.
                ReDim LenderInvestmentSummary(i).Investments(flLoans.Length)
                slLenders(i) = flLenders(i).ObjectID
            Next

            ' Loan index i matches the Investments slot index for every lender.
            For i As Integer = 0 To flLoans.Length - 1

                Dim slAssociations() As MLP2.LoanObject = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.LenderAssociation2, 1, flLoans(i).ObjectID)
                Dim slPayments() As MLP2.LoanObject = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Payment, 1, flLoans(i).ObjectID)
                Dim borrower1 As MLP2.LoanObject = pfl.LoanObject(flLoans(i)("Borrower1"), MLP2.MLP2ObjectTypes.Borrower, True)
                Dim asAccountNumber As String = flLoans(i)("AccountNumber")
                Dim asBorrowerName As String
                ' With both names, e.g. "Smith" and "Anne", this gives "Smith, A"; with only one
                ' name it is used alone after trimming; with neither, the borrower's Company is
                ' used.
                If Len(borrower1("FirstName")) > 0 And Len(borrower1("LastName")) > 0 Then
                    asBorrowerName = borrower1("LastName") & ", " & CStr(borrower1("FirstName")).Substring(0, 1)
                ElseIf Len(borrower1("FirstName")) > 0 Or Len(borrower1("LastName")) > 0 Then
                    asBorrowerName = Trim(borrower1("LastName") & " " & borrower1("FirstName"))
                Else
                    asBorrowerName = borrower1("Company")
                End If
                Dim nvDayCount As Integer
                ' Open loans count days from FirstInterest to MostRecentPayment; any other status
                ' ends at the date Config.MinDate picks from CloseDate and MaturationDate.
                If flLoans(i)("Closed") = MLP2.LoanClosedStatuses.Open Then
                    nvDayCount = DateDiff(DateInterval.Day, CDate(flLoans(i)("FirstInterest")).Date, CDate(flLoans(i)("MostRecentPayment")).Date)
                Else
                    nvDayCount = DateDiff(DateInterval.Day, CDate(flLoans(i)("FirstInterest")).Date, MLP2.Config.MinDate(CDate(flLoans(i)("CloseDate")), CDate(flLoans(i)("MaturationDate"))))
                End If

                ' Every lender gets a row for every loan, even with no stake in it; such rows are
                ' later skipped by the IsZero check when rendered.
                For j As Integer = 0 To LenderInvestmentSummary.Length - 2
                    LenderInvestmentSummary(j).Investments(i) = New LoanInvestmentInformation(asAccountNumber, asBorrowerName)
                    LenderInvestmentSummary(j).Investments(i).DayCount = nvDayCount
                Next

                ' Several associations for the same lender on one loan add up in the same slot.
                For j As Integer = 0 To slAssociations.Length - 1

                    Dim siLenderID As Int64 = slAssociations(j)("LenderID")
                    Dim iOffset As Integer = Array.IndexOf(slLenders, siLenderID)

                    LenderInvestmentSummary(iOffset).Investments(i).InvestmentAmount += slAssociations(j)("PricePaid")
                    ' Face principal is the price paid divided by the discount, capped at 1:
                    ' paying 900 at DiscountPercent 0.9 gives 1000, while a discount above 1
                    ' leaves principal equal to the price paid.
                    LenderInvestmentSummary(iOffset).Investments(i).PrincipalAmount += slAssociations(j)("PricePaid") / Math.Min(CType(slAssociations(j), MLP2.LenderAssociation2).DiscountPercent, 1)

                Next

                'Determine whether to compute the remaining payments
                Dim CanAmortize As Boolean = False
                ' Only Fixed_Term and FlexiblePayment loans get a projected remaining-payment
                ' figure.
                Select Case CType(flLoans(i)("LoanType"), MLP2.LoanTypes)
                    Case MLP2.LoanTypes.Fixed_Term, MLP2.LoanTypes.FlexiblePayment
                        CanAmortize = True
                End Select

                ' Closed loans are not amortized, so their TotalPaymentsRemaining stays at its
                ' initial value.
                If CanAmortize And (flLoans(i)("Closed") = MLP2.LoanClosedStatuses.Open) Then

                    Dim Ledger() As Object = MLP2.LoanCalculator.Amortize(New MLP2.ComputePackage(pfl, flLoans(i)), False)
                    ' A ledger with fewer than 9 columns is treated as unusable, and the loan is
                    ' then marked as not amortizable for every lender.
                    If Ledger.Length < 9 Then
                        CanAmortize = False
                    Else
                        ' NextPaymentNumber is 1-based while the ledger rows are 0-based, so only
                        ' the rows not yet paid are summed; Ledger(0) supplies each row's date.
                        For j As Integer = flLoans(i)("NextPaymentNumber") - 1 To Ledger(0).Length - 1
                            For k As Integer = 0 To slAssociations.Length - 1
                                ' A lender shares in a scheduled row only if that row's date falls
                                ' inside its association window, with both ends inclusive.
                                If CDate(slAssociations(k)("AssociatedDate")) <= CDate(Ledger(0)(j)) And CDate(slAssociations(k)("DissociatedDate")) >= CDate(Ledger(0)(j)) Then
                                    Dim siLenderID As Int64 = slAssociations(k)("LenderID")
                                    Dim iOffset As Integer = Array.IndexOf(slLenders, siLenderID)
                                    ' Each lender takes PercentInterest percent of ledger column
                                    ' 2: a 500 entry at 25 percent adds 125.
                                    Dim sumIntPayments = Ledger(2)(j) * slAssociations(k)("PercentInterest") / 100
                                    LenderInvestmentSummary(iOffset).Investments(i).TotalPaymentsRemaining += sumIntPayments
                                End If
                            Next
                        Next
                    End If
                End If

                ' Set after amortization, so a loan demoted by a short ledger shows CanAmortize
                ' False for all lenders.
                For j As Integer = 0 To LenderInvestmentSummary.Length - 2
                    LenderInvestmentSummary(j).Investments(i).CanAmortize = CanAmortize
                    LenderInvestmentSummary(j).Investments(i).IsClosed = flLoans(i)("Closed")
                Next

                For j As Integer = 0 To slPayments.Length - 1

                    ' Only payments that PaymentCounts accepts feed the collected figures.
                    If PaymentCounts(slPayments(j)) Then

                        For k As Integer = 0 To slAssociations.Length - 1

                            Dim loa As MLP2.LenderAssociation2 = slAssociations(k)

                            ' The payment is credited only to lenders whose association window
                            ' includes DateApplied, so a share that changed hands splits payments
                            ' by date.
                            If CDate(loa("AssociatedDate")) <= CDate(slPayments(j)("DateApplied")) And CDate(loa("DissociatedDate")) >= CDate(slPayments(j)("DateApplied")) Then

                                Dim siLenderID As Int64 = slAssociations(k)("LenderID")
                                Dim iOffset As Integer = Array.IndexOf(slLenders, siLenderID)

                                With LenderInvestmentSummary(iOffset).Investments(i)

                                    Dim discountPercent As Double = CType(slAssociations(k), MLP2.LenderAssociation2).DiscountPercent
                                    ' Example: principal 1000, amount 1200, third party 0, 50
                                    ' percent share and discount 0.9 give principal 500 and total
                                    ' 600; InvestmentReceived rises 450, DiscountReceived 50 and
                                    ' InterestAndFees 100.
                                    Dim principal As Double = (slPayments(j)("Principal") * slAssociations(k)("PercentInterest")) / 100
                                    Dim totalAmount As Double = (slPayments(j)("Amount") - slPayments(j)("ThirdParty")) * slAssociations(k)("PercentInterest") / 100
                                    Dim discountAmount As Double = principal * (1 - discountPercent)
                                    ' Unlike the principal figure above, this discount is not
                                    ' capped at 1.
                                    .InvestmentReceived += (principal * discountPercent)
                                    .DiscountReceived += discountAmount
                                    .InterestAndFees += (totalAmount - principal)

                                End With
                            End If
                        Next
                    End If
                Next

                'Account for Discounted Principal for Satisfied Loans
                If flLoans(i)("Closed") = MLP2.LoanClosedStatuses.Satisfied Then

                    ' For a satisfied loan, any investment still outstanding is reclassified as
                    ' recovered: first out of interest and fees, then out of discount.
                    For k As Integer = 0 To slAssociations.Length - 1

                        Dim siLenderID As Int64 = slAssociations(k)("LenderID")
                        Dim iOffset As Integer = Array.IndexOf(slLenders, siLenderID)

                        With LenderInvestmentSummary(iOffset).Investments(i)

                            ' Captured once, so the reallocations below do not change the amount
                            ' being covered.
                            Dim sumDisc As Double = .InvestmentOutstanding

                            ' Example: outstanding 300, interest 100 and discount 50 move 100 and
                            ' then 50 into InvestmentReceived, zeroing both, and leave 150
                            ' uncovered.
                            If sumDisc > .InterestAndFees Then

                                .InvestmentReceived += .InterestAndFees
                                sumDisc = sumDisc - .InterestAndFees
                                .InterestAndFees = 0

                                ' Once interest is used up, the remainder is drawn from
                                ' DiscountReceived, only as far as that balance goes.
                                If sumDisc > 0 Then
                                    If sumDisc > .DiscountReceived Then
                                        sumDisc = sumDisc - .DiscountReceived
                                        .InvestmentReceived += .DiscountReceived
                                        .DiscountReceived = 0
                                    Else
                                        .DiscountReceived = .DiscountReceived - sumDisc
                                        .InvestmentReceived += sumDisc
                                        sumDisc = 0
                                    End If
                                End If

                            ElseIf sumDisc > 0 Then
                                ' Interest alone covers the outstanding amount, so only that much
                                ' is moved and the rest stays as profit.
                                .InvestmentReceived += sumDisc
                                .InterestAndFees -= sumDisc
                            End If

                        End With

                    Next

                End If

            Next

            'Add a total to each lender and collect the portfolio total in the last position
            Dim iLast As Integer = LenderInvestmentSummary.Length - 1
            ' Also the index of each lender's reserved total slot.
            Dim iLoanCount As Integer = flLoans.Length

            LenderInvestmentSummary(iLast) = New LenderInvestments
            ' The portfolio entry holds a single element, so the render loops draw no detail rows
            ' for it, only its total.
            ReDim LenderInvestmentSummary(iLast).Investments(0)
            Dim pfTotal As New LoanInvestmentTotal("Portfolio Total", "(Open Loans)")

            For j As Integer = 0 To iLast - 1

                Dim tlLoaninfo As New LoanInvestmentTotal("Lender Total", "(Open Loans)")

                For i As Integer = 0 To iLoanCount - 1

                    ' Only loans whose IsClosed value is 0 count toward the totals, matching the
                    ' "(Open Loans)" label.
                    If LenderInvestmentSummary(j).Investments(i).IsClosed = 0 Then
                        tlLoaninfo.InvestmentAmount += LenderInvestmentSummary(j).Investments(i).InvestmentAmount
                        tlLoaninfo.InvestmentOutstandingTally += LenderInvestmentSummary(j).Investments(i).InvestmentOutstanding
                        tlLoaninfo.InterestAndFees += LenderInvestmentSummary(j).Investments(i).InterestAndFees
                        tlLoaninfo.DiscountReceived += LenderInvestmentSummary(j).Investments(i).DiscountReceived
                        tlLoaninfo.InvestmentReceived += LenderInvestmentSummary(j).Investments(i).InvestmentReceived
                        tlLoaninfo.DiscountTally += LenderInvestmentSummary(j).Investments(i).DiscountOutstanding
                        tlLoaninfo.ProfitTally += LenderInvestmentSummary(j).Investments(i).ProfitRemaining
                    End If

                Next

                ' Placed in the extra slot reserved when Investments was sized to flLoans.Length +
                ' 1.
                LenderInvestmentSummary(j).Investments(iLoanCount) = tlLoaninfo
                pfTotal.InvestmentAmount += tlLoaninfo.InvestmentAmount
                pfTotal.DiscountReceived += tlLoaninfo.DiscountReceived
                pfTotal.DiscountTally += tlLoaninfo.DiscountTally
                pfTotal.InterestAndFees += tlLoaninfo.InterestAndFees
                pfTotal.InvestmentOutstandingTally += tlLoaninfo.InvestmentOutstandingTally
                pfTotal.InvestmentReceived += tlLoaninfo.InvestmentReceived
                pfTotal.ProfitTally += tlLoaninfo.ProfitTally

            Next

            ' The portfolio total is the sum of the lender totals, not a fresh pass over the
            ' loans.
            LenderInvestmentSummary(iLast).Investments(0) = pfTotal
            ' Rendering starts at the first lender and first loan.
            x = 0
            y = 0

        End If

        ' Without an export file the report is paginated; with one, everything is written in a
        ' single call.
        If IsNothing(ExportFile) Then

            'Pagehead
            nvCurrentPage += 1
            ReportHeader(g, svTitle, Nothing, Nothing, Nothing)

            ' With a single lender the portfolio total would repeat that lender's total, so the
            ' loop stops before it; otherwise index z, the portfolio entry, is included.
            If z = 1 Then z = 0

            For i As Integer = x To z

                ' Before starting a lender, a page break is taken unless there is room for its
                ' heading; the page restarts at that lender's first loan.
                If nvCursor > nvPageSize.Height - 100 - 2 * g.MeasureString("W", fMedium).Height Then
                    'Page eject, resume at this lender
                    x = i
                    y = 0
                    Return True
                End If

                InvestmentHeader(g, fMedium, Brushes.Black, LenderInvestmentSummary(i).LenderName)

                ' The upper bound excludes the last slot, which is the total row drawn after the
                ' loop.
                For j As Integer = y To LenderInvestmentSummary(i).Investments.Length - 2

                    If Not LenderInvestmentSummary(i).Investments(j).IsZero Then

                        ' Mid-lender breaks save both indices; the next page redraws this lender's
                        ' heading before resuming at loan j.
                        If nvCursor > nvPageSize.Height - MarginTop - g.MeasureString("W", fSmall).Height Then
                            'Page eject, resume at this investment
                            x = i
                            y = j
                            Return True
                        End If

                        Dim Brush As Brush = Brushes.Black
                        ' Satisfied loans print in blue, unsatisfied ones in red and all others in
                        ' black.
                        If LenderInvestmentSummary(i).Investments(j).IsClosed = MLP2.LoanClosedStatuses.Satisfied Then
                            Brush = Brushes.Blue
                        ElseIf LenderInvestmentSummary(i).Investments(j).IsClosed = MLP2.LoanClosedStatuses.Unsatisfied Then
                            Brush = Brushes.Red
                        End If

                        InvestmentRecord(g, fTiny, Brush, LenderInvestmentSummary(i).Investments(j))
                    End If

                Next

                ' Reset so the next lender starts at its first loan instead of the resume point.
                y = 0

                ' Reaching this point for every entry means the report is complete, and the
                ' function returns False.
                InvestmentRecord(g, fBTiny, Brushes.Black, LenderInvestmentSummary(i).Investments(LenderInvestmentSummary(i).Investments.Length - 1))

            Next
        Else
            ' Same single-lender rule as the printed path.
            If z = 1 Then z = 0

            For i As Integer = x To z

                InvestmentHeader(g, fMedium, Brushes.Black, LenderInvestmentSummary(i).LenderName, ExportFile)

                For j As Integer = y To LenderInvestmentSummary(i).Investments.Length - 2

                    If Not LenderInvestmentSummary(i).Investments(j).IsZero Then

                        Dim Brush As Brush = Brushes.Black
                        InvestmentRecord(g, fTiny, Brush, LenderInvestmentSummary(i).Investments(j), ExportFile)
                    End If

                Next

                y = 0

                InvestmentRecord(g, fBTiny, Brushes.Black, LenderInvestmentSummary(i).Investments(LenderInvestmentSummary(i).Investments.Length - 1), ExportFile)
                ' A blank line separates lender blocks, with none after the last.
                If i < z Then ExportFile.WriteLine()

            Next
        End If
    End Function

    ''' <summary>
    ''' Printing advances nvCursor past the lender name and a two-line column heading; exporting
    ''' writes a quoted name line and a column header line.
    ''' </summary>
    Private Sub InvestmentHeader(ByVal g As Graphics, ByVal f As Drawing.Font, ByVal b As Brush, ByVal LenderName As String, Optional ByRef ExportFile As System.IO.StreamWriter = Nothing)
        If IsNothing(ExportFile) Then

            nvCursor += 20

            ' sa is the height of the name block and sb the tallest column heading, and together
            ' they set the lengths of the rule lines.
            Dim sa As Single = DrawString(LenderName, g, fBLarge, b, 65, nvCursor, 720, ftLeft)
            Dim sb As Single

            ' Each heading starts with a line break or is two words split by one, so the heading
            ' cells share the same line structure.
            sb = Math.Max(DrawString(vbCrLf & "Account No.", g, f, b, MarginTop, nvCursor + sa, 90, ftCenter), sb)
            sb = Math.Max(DrawString(vbCrLf & "Borrower", g, f, b, 140, nvCursor + sa, 90, ftCenter), sb)
            sb = Math.Max(DrawString("Initial" & vbCrLf & "Investment", g, f, b, 230, nvCursor + sa, 86, ftCenter), sb)
            sb = Math.Max(DrawString("Investment" & vbCrLf & "Recovered", g, f, b, 316, nvCursor + sa, 86, ftCenter), sb)
            sb = Math.Max(DrawString("Investment" & vbCrLf & "Outstanding", g, f, b, 402, nvCursor + sa, 86, ftCenter), sb)
            sb = Math.Max(DrawString("Profit" & vbCrLf & "Collected", g, f, b, 488, nvCursor + sa, 86, ftCenter), sb)
            sb = Math.Max(DrawString("Profit" & vbCrLf & "Remaining", g, f, b, 574, nvCursor + sa, 86, ftCenter), sb)
            sb = Math.Max(DrawString("Discount" & vbCrLf & "Collected", g, f, b, 660, nvCursor + sa, 70, ftCenter), sb)
            sb = Math.Max(DrawString("Discount" & vbCrLf & "Remaining", g, f, b, 730, nvCursor + sa, 70, ftCenter), sb)

            ' The module-level pen is disposed before being replaced, so only one pen is held at a
            ' time.
            If pTick IsNot Nothing Then pTick.Dispose()
            pTick = New Pen(Color.Black)
            pTick.DashStyle = DashStyle.Solid

            'Vertical Bars
            DrawTick(g, MarginTop, nvCursor, sa + sb)
            ' The inner column dividers span only the heading row, while the outer ticks at
            ' MarginTop and 800 also span the name.
            DrawTick(g, 140, nvCursor + sa, sb)
            DrawTick(g, 230, nvCursor + sa, sb)
            DrawTick(g, 316, nvCursor + sa, sb)
            DrawTick(g, 402, nvCursor + sa, sb)
            DrawTick(g, 488, nvCursor + sa, sb)
            DrawTick(g, 574, nvCursor + sa, sb)
            DrawTick(g, 660, nvCursor + sa, sb)
            DrawTick(g, 730, nvCursor + sa, sb)
            DrawTick(g, 800, nvCursor, sa + sb)

            'Horizontal Bars
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
            g.DrawLine(pTick, MarginTop, nvCursor + sa, 800, nvCursor + sa)
            ' Three horizontal rules: above the name, between the name and the headings, and below
            ' the headings.
            g.DrawLine(pTick, MarginTop, nvCursor + sa + sb, 800, nvCursor + sa + sb)

            ' Advances the cursor so the next output starts below the heading block.
            nvCursor += sa + sb

            ' Leaves pTick as a gray dashed pen for any later drawing with it.
            pTick.Dispose()
            pTick = New Pen(Color.Gray)
            pTick.DashStyle = DashStyle.Dash

        Else
            'Export Version
            'Heading
            ExportFile.WriteLine("""" & LenderName & """")

            ' Each heading is quoted and followed by a comma except the last.
            Dim line As String = ""

            line &= """Account Number"","
            line &= """Borrower"","
            line &= """Initial Investment"","
            line &= """Investment Recovered"","
            line &= """Investment Outstanding"","
            line &= """Profit Collected"","
            line &= """Profit Remaining"","
            line &= """Discount Collected"","
            line &= """Discount Remaining"","
            ' The export header has a Days column that the printed heading does not.
            line &= """Days"""

            ExportFile.WriteLine(line)

        End If

    End Sub

End Module
