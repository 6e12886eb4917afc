' Builds two paged lender reports: loan totals accumulated over a date range, and the credit still
' available on each loan. On the first call (nvCurrentPage = 0) each function fills the
' module-level lds array with one LenderData per lender, each holding a LenderTotal row per loan
' plus a trailing lender-total row, and appends a final "Portfolio Total" entry. Every call then
' draws rows until the page fills and stores the resume position in the shared x and y. It returns
' True so the caller can call again for the next page. When an ExportFile is passed, all rows are
' written in one call with no paging.
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.IO
Imports Moneylender_Professional.MLP2

Partial Public Module Reporting


    ''' <summary>
    ''' Returns True when the page filled before every lender was drawn; the caller must call again
    ''' with the same arguments, because x, y, z and lds persist between calls and are rebuilt only
    ''' when nvCurrentPage is 0.
    ''' </summary>
    Public Function DrawSOLAccumulated(ByVal g As Graphics, ByVal svTitle As String, ByVal pfl As MLP2.Portfolio, ByVal dtStart As Date, ByVal dtFinish As Date, ByVal IncludeClosed As Boolean, ByVal SortAccount As Boolean, Optional ByRef ExportFile As StreamWriter = Nothing) As Boolean

        Dim rv As Boolean
        Initialize("Verdana")

        ' Data is gathered once, on the first page; later calls only resume drawing from the saved
        ' x and y.
        If nvCurrentPage = 0 Then

            Dim lns() As LoanObject = pfl.SortRecords(MLP2ObjectTypes.Lender)

            '' add a row in the first pass for the Portfolio total 

            z = UBound(lns) + 1

            ' One slot per lender plus one at the end for the portfolio total, so UBound(lds)
            ' always indexes the portfolio row and z holds that same index.
            ReDim lds(UBound(lns) + 1)

            lds(UBound(lds)) = New LenderData
            lds(UBound(lds)).LenderName = "Portfolio Total"
            ReDim lds(UBound(lds)).lt(0)

            lds(UBound(lds)).lt(0) = New LenderTotal

            lds(UBound(lds)).lt(0).MonthString = "Portfolio Total"


            '' now interate through the other lenders
            For x As Integer = 0 To UBound(lns)


                lds(x) = New LenderData
                lds(x).LenderName = lns(x).ToString

                Dim lnLoans() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.Loan, 1, lns(x).ObjectID)

                ' One row per loan plus a final row for the lender total; a lender whose loans
                ' come back as an empty array gets only the total row.
                ReDim lds(x).lt(UBound(lnLoans) + 1)

                '' preset records

                For ln = 0 To UBound(lds(x).lt)
                    lds(x).lt(ln) = New LenderTotal
                Next

                For lnz = 0 To UBound(lnLoans)

                    Dim ln As Loan = lnLoans(lnz)
                    ' A loan is reported only if it opened on or before the finish date and it is
                    ' still open, closed after the start date, or IncludeClosed is set.
                    Dim dtLoanCur_Past As Boolean = ln("OpenDate") <= dtFinish.Date

                    Dim dtLoanOpenYear As Boolean = (ln("Closed") = LoanClosedStatuses.Open) Or (ln("CloseDate") > dtStart.Date)

                    dtLoanOpenYear = dtLoanOpenYear Or IncludeClosed

                    lds(x).lt(lnz).Include = dtLoanCur_Past And dtLoanOpenYear


                    If lds(x).lt(lnz).Include Then

                        '' deal with loans opened before dtStart

                        Dim prs() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.Payment, 1, ln.ObjectID)

                        lds(x).lt(lnz).MonthString = ln("AccountNumber")

                        lds(x).lt(lnz).LoanOpenDate = ln("OpenDate")

                        Dim bo As Borrower = pfl.LoanObject(ln("Borrower1"), MLP2ObjectTypes.Borrower, True)

                        ' With the company preference on and a company name present, that name is
                        ' used; otherwise last name plus first initial, e.g. "Doe" and "Ann" give
                        ' "Doe A", and Trim drops the space when the last name is empty.
                        If MLP2.Config.CompanyPreference And Len(bo("Company")) > 0 Then
                            lds(x).lt(lnz).BorrowerName = bo("Company")
                        ElseIf Len(bo("LastName")) > 0 Or Len(bo("FirstName")) > 0 Then
                            lds(x).lt(lnz).BorrowerName = Trim(bo("LastName") & " " & Mid(bo("FirstName"), 1, 1))
                        Else
                            lds(x).lt(lnz).BorrowerName = bo("Company")
                        End If

                        ' Starts at the first payment date, so a loan with no payments up to
                        ' dtFinish is aged from the date its first payment was due.
                        Dim dtPaidDate As Date = ln("FirstPayment")

                        For pl = 0 To UBound(prs)
                            ' Payments dated after dtFinish are ignored both for the totals and
                            ' for the last-paid date.
                            If prs(pl)(svDateField).Date <= dtFinish.Date Then

                                ' Ends as the DateApplied of the last payment visited, in the
                                ' order SortSubindexRecords returns, that falls on or before
                                ' dtFinish; it feeds the status calculation.
                                dtPaidDate = prs(pl)("DateApplied").Date

                                ' Only payments inside [dtStart, dtFinish] that PaymentCounts
                                ' accepts are added, so earlier payments still move dtPaidDate but
                                ' not the sums.
                                If prs(pl)(svDateField).Date >= dtStart.Date And PaymentCounts(prs(pl)) Then

                                    lds(x).lt(lnz).LateFees += prs(pl)("FeesRepaid")
                                    lds(x).lt(lnz).Principal += prs(pl)("Principal")
                                    lds(x).lt(lnz).TotalPaid += prs(pl)("Amount")
                                    lds(x).lt(lnz).Interest += prs(pl)("Interest")
                                    lds(x).lt(lnz).Fees += prs(pl)("ThirdParty")

                                End If
                            End If

                        Next

                        ' The balance is computed as of dtFinish, not today.
                        Dim c As New ComputePackage(pfl, ln)

                        c.GetBalanceAtDate = dtFinish
                        LoanCalculator.ComputeBalance(c, False)

                        lds(x).lt(lnz).Balance = c.BalanceAtDate


                        '' now pair down status to the one normally (but not necessarily) reported on the 
                        '' year-end report

                        Dim dtPastCloseDate As Boolean = ln("Closed") <> LoanClosedStatuses.Open And CDate(ln("CloseDate")).Date <= dtFinish.Date

                        ' A loan closed by the finish date reports as CLOSED with zero balance, so
                        ' its leftover balance does not reach the lender or portfolio totals.
                        If dtPastCloseDate Then

                            lds(x).lt(lnz).Status = "CLOSED"
                            lds(x).lt(lnz).Balance = 0

                        Else

                            Dim lnStatus As LoanStatuses
                            ' Ages the loan from its last paid date to dtFinish; a status not
                            ' listed below leaves Status unset.
                            lnStatus = Loan.GetStatus(dtPaidDate, dtFinish.Date, ln("LoanType"))

                            Select Case lnStatus

                                Case LoanStatuses.Current : lds(x).lt(lnz).Status = "PAID"
                                Case LoanStatuses.Due : lds(x).lt(lnz).Status = "DUE"
                                Case LoanStatuses.Late_30_Days : lds(x).lt(lnz).Status = "L30"
                                Case LoanStatuses.Late_60_Days : lds(x).lt(lnz).Status = "L60"
                                Case LoanStatuses.Late_90_Days : lds(x).lt(lnz).Status = "L90"
                                Case LoanStatuses.Late_120_Days : lds(x).lt(lnz).Status = "L120"
                                Case LoanStatuses.Late_150_Days : lds(x).lt(lnz).Status = "L150"
                                Case LoanStatuses.Late_180_Days : lds(x).lt(lnz).Status = "L180"
                                Case LoanStatuses.Severely_Late : lds(x).lt(lnz).Status = "SVR"

                            End Select

                        End If

                    Else

                        ' Skipped rows are zeroed so the roll-up below adds nothing for them, and
                        ' drawing filters them out by this status text.
                        lds(x).lt(lnz).Status = "SKIPPED"
                        lds(x).lt(lnz).Fees = 0
                        lds(x).lt(lnz).Interest = 0
                        lds(x).lt(lnz).LateFees = 0
                        lds(x).lt(lnz).Principal = 0
                        lds(x).lt(lnz).TotalPaid = 0
                        lds(x).lt(lnz).Balance = 0

                    End If

                Next

            Next

            '' loop 1b

            Dim lsl As Integer = UBound(lds)

            For q = 0 To UBound(lns)

                ' The last row of each lender holds its total, summed from every loan row before
                ' it, then added into the single portfolio row.
                Dim lnlnx As Integer = UBound(lds(q).lt)

                lds(q).lt(lnlnx).MonthString = "Lender Total"

                For i = 0 To lnlnx - 1

                    lds(q).lt(lnlnx).Fees += lds(q).lt(i).Fees
                    lds(q).lt(lnlnx).Interest += lds(q).lt(i).Interest
                    lds(q).lt(lnlnx).LateFees += lds(q).lt(i).LateFees
                    lds(q).lt(lnlnx).Principal += lds(q).lt(i).Principal
                    lds(q).lt(lnlnx).TotalPaid += lds(q).lt(i).TotalPaid
                    lds(q).lt(lnlnx).Balance += lds(q).lt(i).Balance

                Next

                ' now add it to the portfolio total (last row in loans array)

                lds(lsl).lt(0).Fees += lds(q).lt(lnlnx).Fees
                lds(lsl).lt(0).Interest += lds(q).lt(lnlnx).Interest
                lds(lsl).lt(0).LateFees += lds(q).lt(lnlnx).LateFees
                lds(lsl).lt(0).Principal += lds(q).lt(lnlnx).Principal
                lds(lsl).lt(0).TotalPaid += lds(q).lt(lnlnx).TotalPaid
                lds(lsl).lt(0).Balance += lds(q).lt(lnlnx).Balance

            Next

            If Not SortAccount Then

                ' Stops one short so the portfolio entry, which has only one row, is never sorted.
                For u = 0 To lds.GetUpperBound(0) - 1

                    Dim lst(lds(u).lt.GetUpperBound(0)) As String
                    For v = 0 To lst.GetUpperBound(0) - 1
                        lst(v) = lds(u).lt(v).BorrowerName
                    Next
                    ' The lender total is read back from the last index of lt, so the sort
                    ' below leaves that row in place.
                    lst(lst.GetUpperBound(0)) = "¦"
                    ' Sorts the loan rows in step with their borrower-name keys over the first
                    ' UBound entries only; with three loans lt has four entries, indices 0 to 2
                    ' are sorted and index 3 stays the total.
                    Array.Sort(lst, lds(u).lt, 0, lst.GetUpperBound(0))

                Next
            End If

            ' Drawing starts at the first lender and first row; these module fields are the resume
            ' point for later pages.
            x = 0
            y = 0

        End If

        ' Incremented on every call, so the next call skips the data build.
        nvCurrentPage += 1

        svSOLBalanceField = "Accumulated" & vbCrLf & "Total"

        ReportHeader(g, svTitle, dtStart, dtFinish, ExportFile)

        If IsNothing(ExportFile) Then

            ' With a single lender, z is 1 and the portfolio total would repeat that lender's
            ' total, so z drops to 0 and only the lender is drawn.
            If z = 1 Then z = 0
            For lx As Integer = x To z

                ' Before starting a lender, room for two lines is required (header and a row);
                ' otherwise the lender is saved with y = 0 and drawing resumes at its header on
                ' the next page.
                If nvCursor > (nvPageSize.Height - 100) - (2 * g.MeasureString("W", fMedium).Height) Then
                    x = lx
                    y = 0
                    rv = True
                    Exit For ' quit outer for
                End If

                ' Drawn again when a lender resumes mid-list, so a continued lender gets its
                ' header on the new page.
                SOLHeader(g, fBSmall, Brushes.Black, lds(lx).LenderName, ExportFile)

                For ly As Integer = y To UBound(lds(lx).lt) - 1

                    ' Room for one more line is required; otherwise the exact row is saved and the
                    ' function returns True at once, skipping this lender's total row until the
                    ' page that finishes its loans.
                    If nvCursor > (nvPageSize.Height - 100) - g.MeasureString("W", fMedium).Height Then
                        x = lx
                        y = ly
                        rv = True
                        GoTo exit_sub

                    ElseIf (dtFinish.Date >= lds(lx).lt(ly).LoanOpenDate.Date Or lds(lx).lt(ly).TotalPaid > 0) AndAlso lds(lx).lt(ly).Status <> "SKIPPED" Then

                        ' The row prints if the loan opened by dtFinish or has payments in range,
                        ' and it was not skipped.
                        SOLRecord(g, fTiny, Brushes.Black, lds(lx).lt(ly), ExportFile)

                    End If

                Next

                ' Later lenders start from their first row; only a resumed lender starts mid-list.
                y = 0 ' reset 

                ' The total row is drawn in the bold font after the loan rows.
                SOLRecord(g, fBTiny, Brushes.Black, lds(lx).lt(UBound(lds(lx).lt)), ExportFile)

            Next
        Else

            ' The export path writes every remaining lender and row in one pass with no page
            ' checks, using the same filters as the drawn path.
            If z = 1 Then z = 0

            For lx As Integer = x To z

                SOLHeader(g, fBSmall, Brushes.Black, lds(lx).LenderName, ExportFile)

                For ly As Integer = y To UBound(lds(lx).lt) - 1

                    If (dtFinish.Date >= lds(lx).lt(ly).LoanOpenDate.Date Or lds(lx).lt(ly).TotalPaid > 0) AndAlso lds(lx).lt(ly).Status <> "SKIPPED" Then

                        SOLRecord(g, fTiny, Brushes.Black, lds(lx).lt(ly), ExportFile)

                    End If

                Next

                SOLRecord(g, fBTiny, Brushes.Black, lds(lx).lt(UBound(lds(lx).lt)), ExportFile)

            Next

        End If

exit_sub:

        Return rv

    End Function

    ''' <summary>
    ''' Builds and draws the available-credit report, using the same lds layout, paging and return
    ''' rules as DrawSOLAccumulated but with no date range.
    ''' </summary>
    Public Function DrawSOLAvailableCredit(ByVal g As Graphics, ByVal svTitle As String, ByVal pfl As MLP2.Portfolio, ByVal IncludeClosed As Boolean, ByVal SortAccount As Boolean, Optional ByRef ExportFile As StreamWriter = Nothing) As Boolean

        Dim rv As Boolean
        Initialize("Verdana")

        If nvCurrentPage = 0 Then

            Dim lns() As LoanObject = pfl.SortRecords(MLP2ObjectTypes.Lender)

            '' add a row in the first pass for the Portfolio total 

            z = UBound(lns) + 1

            ReDim lds(UBound(lns) + 1)

            lds(UBound(lds)) = New LenderData
            lds(UBound(lds)).LenderName = "Portfolio Total"
            ReDim lds(UBound(lds)).lt(0)

            lds(UBound(lds)).lt(0) = New LenderTotal

            lds(UBound(lds)).lt(0).MonthString = "Portfolio Total"

            '' now interate through the other lenders
            For x As Integer = 0 To UBound(lns)


                lds(x) = New LenderData
                lds(x).LenderName = lns(x).ToString

                Dim lnLoans() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.Loan, 1, lns(x).ObjectID)

                ReDim lds(x).lt(UBound(lnLoans) + 1)

                '' preset records

                For ln = 0 To UBound(lds(x).lt)
                    lds(x).lt(ln) = New LenderTotal
                Next

                For lnz = 0 To UBound(lnLoans)

                    Dim ln As Loan = lnLoans(lnz)
                    Dim dtLoanOpen As Boolean = ln("Closed") = LoanClosedStatuses.Open

                    ' Only open loans are included unless IncludeClosed is set; excluded rows keep
                    ' the values of a freshly constructed LenderTotal.
                    lds(x).lt(lnz).Include = dtLoanOpen Or IncludeClosed


                    If lds(x).lt(lnz).Include Then

                        lds(x).lt(lnz).MonthString = ln("AccountNumber")

                        lds(x).lt(lnz).LoanOpenDate = ln("OpenDate")

                        ' The credit limit is read from the loan's Custom2 text; if it does not
                        ' parse, TryParse sets CreditLimit to 0.
                        Double.TryParse(ln("Custom2"), lds(x).lt(lnz).CreditLimit)

                        ' Disbursed principal starts at the loan's original principal, and
                        ' additional draws are added below.
                        lds(x).lt(lnz).PrincipalDisbursed = ln("Principal")

                        Dim bo As Borrower = pfl.LoanObject(ln("Borrower1"), MLP2ObjectTypes.Borrower, True)

                        If MLP2.Config.CompanyPreference And Len(bo("Company")) > 0 Then
                            lds(x).lt(lnz).BorrowerName = bo("Company")
                        ElseIf Len(bo("LastName")) > 0 Or Len(bo("FirstName")) > 0 Then
                            lds(x).lt(lnz).BorrowerName = Trim(bo("LastName") & " " & Mid(bo("FirstName"), 1, 1))
                        Else
                            lds(x).lt(lnz).BorrowerName = bo("Company")
                        End If


                        '' search payment table for additional LOC draws

                        Dim prs() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.Payment, 1, ln.ObjectID)

                        For pr = 0 To UBound(prs)

                            ' Only positive principal disbursal or adjustment payments count as
                            ' draws, and payments on any date are included.
                            If prs(pr)("PrincipalOnly") = PaymentTypes.Principal_Disbursal_Or_Adjustment AndAlso prs(pr)("Amount") > 0 Then

                                lds(x).lt(lnz).PrincipalDisbursed += prs(pr)("Amount")

                            End If

                        Next

                        ' For example, a 10000 limit with 4000 original principal and a 2500 draw
                        ' leaves 3500; a loan drawn past its limit shows a negative amount.
                        lds(x).lt(lnz).AvailableCredit = lds(x).lt(lnz).CreditLimit - lds(x).lt(lnz).PrincipalDisbursed

                    End If

                Next

            Next

            '' loop 1b

            Dim lsl As Integer = UBound(lds)

            For q = 0 To UBound(lns)

                Dim lnlnx As Integer = UBound(lds(q).lt)

                lds(q).lt(lnlnx).MonthString = "Lender Total"

                ' Lender totals sum the limit, the disbursed principal and the available credit
                ' across the loan rows, then add into the portfolio row.
                For i = 0 To lnlnx - 1

                    lds(q).lt(lnlnx).CreditLimit += lds(q).lt(i).CreditLimit
                    lds(q).lt(lnlnx).PrincipalDisbursed += lds(q).lt(i).PrincipalDisbursed
                    lds(q).lt(lnlnx).AvailableCredit += lds(q).lt(i).AvailableCredit

                Next

                ' now add it to the portfolio total (last row in loans array)

                lds(lsl).lt(0).CreditLimit += lds(q).lt(lnlnx).CreditLimit
                lds(lsl).lt(0).PrincipalDisbursed += lds(q).lt(lnlnx).PrincipalDisbursed
                lds(lsl).lt(0).AvailableCredit += lds(q).lt(lnlnx).AvailableCredit

            Next

            ' Sorting by borrower name works the same way as in the accumulated report: the
            ' lender-total row stays last and the portfolio entry is left alone.
            If Not SortAccount Then

                For u = 0 To lds.GetUpperBound(0) - 1

                    Dim lst(lds(u).lt.GetUpperBound(0)) As String
                    For v = 0 To lst.GetUpperBound(0) - 1
                        lst(v) = lds(u).lt(v).BorrowerName
                    Next
                    lst(lst.GetUpperBound(0)) = "¦"
                    Array.Sort(lst, lds(u).lt, 0, lst.GetUpperBound(0))

                Next
            End If

            x = 0
            y = 0

        End If

        nvCurrentPage += 1

        svSOLBalanceField = "Accumulated" & vbCrLf & "Total"

        ' Passes no dates, because this report covers the current state and not a period.
        ReportHeader(g, svTitle, Nothing, Nothing, ExportFile)

        If IsNothing(ExportFile) Then

            ' As above, a lone lender's total already equals the portfolio total, so the portfolio
            ' entry is not drawn.
            If z = 1 Then z = 0
            For lx As Integer = x To z

                ' The same two-line room check before each lender header, saving y = 0 so the next
                ' page restarts this lender.
                If nvCursor > (nvPageSize.Height - 100) - (2 * g.MeasureString("W", fMedium).Height) Then
                    x = lx
                    y = 0
                    rv = True
                    Exit For ' quit outer for
                End If

                SOLDisbursedHeader(g, fBSmall, Brushes.Black, lds(lx).LenderName, ExportFile)

                For ly As Integer = y To UBound(lds(lx).lt) - 1

                    ' Saves the current row and ends the page when one more line will not fit.
                    If nvCursor > (nvPageSize.Height - 100) - g.MeasureString("W", fMedium).Height Then
                        x = lx
                        y = ly
                        rv = True
                        GoTo exit_sub

                    ElseIf lds(lx).lt(ly).Include Then

                        ' Here the printed rows are chosen by the Include flag alone, with no date
                        ' test.
                        SOLDisbursedRecord(g, fTiny, Brushes.Black, lds(lx).lt(ly), ExportFile)

                    End If

                Next

                ' Later lenders start from their first row; only a resumed lender starts mid-list.
                y = 0 ' reset 

                ' The lender-total row is drawn in the bold font after the loan rows.
                SOLDisbursedRecord(g, fBTiny, Brushes.Black, lds(lx).lt(UBound(lds(lx).lt)), ExportFile)

            Next
        Else

            ' The export path writes every lender and row in one pass with no page checks.
            If z = 1 Then z = 0

            For lx As Integer = x To z

                SOLDisbursedHeader(g, fBSmall, Brushes.Black, lds(lx).LenderName, ExportFile)

                For ly As Integer = y To UBound(lds(lx).lt) - 1

                    If lds(lx).lt(ly).Include Then

                        SOLDisbursedRecord(g, fTiny, Brushes.Black, lds(lx).lt(ly), ExportFile)

                    End If

                Next

                SOLDisbursedRecord(g, fBTiny, Brushes.Black, lds(lx).lt(UBound(lds(lx).lt)), ExportFile)

            Next

        End If

exit_sub:

        ' True means more rows remain for another page; False means the report finished on this
        ' page or in the export.
        Return rv

    End Function


End Module
