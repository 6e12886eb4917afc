' Draws one page of a summary-of-loans report grouped by lender, and returns True when another
' page is needed. The first call, while nvCurrentPage is zero, builds the whole report in the
' module-level lds array. Each lender gets a row per loan plus a closing lender-total row, and a
' last "Portfolio Total" entry sits at index z. Rows come from each loan's payments up to
' dtfinish, split among lenders by ConvertLTToShares. Later calls only draw, resuming from the
' lender index x and row index y saved when the previous page filled up.
Imports Moneylender_Professional.MLP2

Partial Public Module Reporting

    Public Function DrawComplexSOL(ByVal g As Graphics, ByVal svTitle As String, ByVal pfl As Portfolio, ByVal dtStart As Date, ByVal dtfinish As Date) As Boolean
        '-- initialize variables
        Dim i, j As Integer

        ' False means no further page is needed; only the page-break exits below return True.
        DrawComplexSOL = False
        Initialize("Verdana")
        '-- If we are on our first page, let's initialize our variables
        If nvCurrentPage = 0 Then
            ' Set when any satisfied loan is found; the footnote after the last lender depends on
            ' it.
            bSatisfiedNote = False
            Dim lr As LoanObject() = pfl.SortRecords(MLP2.MLP2ObjectTypes.Lender)
            Dim alid() As Long

            '-- initialize our lenderdata list
            z = UBound(lr) + 1
            ' Lenders fill slots 0 to z-1 in the order SortRecords returns them, and the portfolio
            ' total takes slot z. alid keeps each lender's ObjectID at the same index, so a lender
            ' ID can be mapped back to its lds slot.
            ReDim lds(z)
            ReDim alid(z)

            '-- add the portfolio total
            lds(z) = New LenderData
            lds(z).LenderName = "Portfolio Total"
            ' The portfolio entry has exactly one row. The drawing loop prints rows only up to
            ' UBound-1 and then the last row in bold, so this row shows as a total only.
            ReDim lds(z).lt(0)
            lds(z).lt(0) = New LenderTotal
            lds(z).lt(0).MonthString = "Portfolio Total"
            lds(z).lt(0).BorrowerName = "- - -"
            lds(z).lt(0).Status = "-"

            '-- add our lenders and borrowers
            For i = 0 To z - 1
                lds(i) = New LenderData
                lds(i).LenderName = lr(i).ToString
                alid(i) = lr(i).ObjectID
                ' An empty array (UBound is -1), so the first appended row lands at index 0.
                ReDim lds(i).lt(-1)
            Next i

            '-- cycle through our loans and add them into the lender data
            Dim lo As LoanObject() = pfl.SortRecords(MLP2.MLP2ObjectTypes.Loan)
            Dim aLend, ao As LoanObject()
            Dim oBorrower As Borrower
            Dim svBorrowerName As String
            Dim svMonthString As String
            Dim svStatus As String
            Dim lt As LenderTotal
            Dim adjLt() As LenderShare
            Dim lid As Long
            Dim j3 As Long
            Dim j4()() As Long
            Dim k As Integer

            '-- initialize variables
            ReDim j4(UBound(lds))
            For k = 0 To UBound(j4)
                ReDim j4(k)(-1)
            Next k

            '-- cycle through our loans
            For i = 0 To UBound(lo)
                '-- get our list of lenders and payments
                aLend = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.LenderAssociation2, 1, CLng(lo(i).ObjectID))
                ao = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Payment, 1, lo(i).ObjectID)
                '-- get our borrower name
                oBorrower = pfl.LoanObject(CLng(lo(i)("Borrower1")), MLP2.MLP2ObjectTypes.Borrower, True)
                ' With both names the result is "Last, First"; with only one it is that name,
                ' trimmed; with neither it falls back to Company.
                If Len(oBorrower("FirstName")) > 0 AndAlso Len(oBorrower("LastName")) > 0 Then
                    svBorrowerName = oBorrower("LastName") & ", " & oBorrower("FirstName")
                ElseIf Len(oBorrower("FirstName")) Or Len(oBorrower("LastName")) Then
                    svBorrowerName = Trim(oBorrower("LastName") & " " & oBorrower("FirstName"))
                Else
                    svBorrowerName = oBorrower("Company")
                End If
                '-- build our month string
                svMonthString = lo(i)("AccountNumber")
                ' The asterisk in "CS*" points to the footnote drawn after the last lender.
                If lo(i)("Closed") = LoanClosedStatuses.Satisfied Then
                    svStatus = "CS*"
                    bSatisfiedNote = True
                ElseIf lo(i)("Closed") = LoanClosedStatuses.Unsatisfied Then
                    svStatus = "CU"
                Else
                    Select Case CType(lo(i), Loan).Status
                        Case MLP2.LoanStatuses.Current
                            svStatus = "PAID"
                        Case MLP2.LoanStatuses.Due
                            svStatus = "DUE"
                        Case MLP2.LoanStatuses.Late_30_Days
                            svStatus = "L30"
                        Case MLP2.LoanStatuses.Late_60_Days
                            svStatus = "L60"
                        Case MLP2.LoanStatuses.Late_90_Days
                            svStatus = "L90"
                        Case MLP2.LoanStatuses.Late_120_Days
                            svStatus = "L120"
                        Case MLP2.LoanStatuses.Late_150_Days
                            svStatus = "L150"
                        Case MLP2.LoanStatuses.Late_180_Days
                            svStatus = "L180"
                        Case MLP2.LoanStatuses.Severely_Late
                            svStatus = "SVR"
                    End Select
                End If

                '-- cycle through our payments to build our lenderdata objects
                For j = 0 To UBound(ao)
                    ' A fresh LenderTotal per payment holds only that payment's figures before
                    ' they are split among the lenders.
                    lt = New LenderTotal
                    lt.BorrowerName = svBorrowerName
                    lt.MonthString = svMonthString
                    lt.Status = svStatus
                    ' Payments after dtfinish, or not counted by PaymentCounts, are ignored.
                    ' Earlier payments still set the balance, but only those on or after dtStart
                    ' add to the period sums.
                    If ao(j)(svDateField).Date <= dtfinish And PaymentCounts(ao(j)) Then

                        If lt.Balance > 0# Then
                            lt.Balance = Math.Min(lt.Balance, ao(j)("Balance"))
                        Else
                            lt.Balance = ao(j)("Balance")
                        End If
                        '-- add in the data for this payment
                        If ao(j)(svDateField).Date >= dtStart Then
                            lt.Fees += ao(j)("ThirdParty")
                            lt.Interest += ao(j)("Interest")
                            lt.Principal += ao(j)("Principal")
                            lt.TotalPaid += ao(j)("Amount")
                            lt.LateFees += ao(j)("FeesRepaid")
                        End If

                        '-- stop keeping track of our total balance once the loan is closed
                        If lo(i)("Closed") <> LoanClosedStatuses.Open Then lt.Balance = 0.0#

                        '-- adjust our total for multiple lenders
                        adjLt = ConvertLTToShares(aLend, lt, lo(i)("LenderID"), ao(j)(svDateField))

                        '-- add our adjusted list of lender-data into the main list of lenderdata
                        For k = 0 To UBound(adjLt)
                            ' Finds the lender's lds slot and this loan's row within it; j3 is -1
                            ' when the loan has no row yet.
                            lid = Array.IndexOf(alid, adjLt(k).ID)
                            j3 = Array.IndexOf(j4(lid), lo(i).ObjectID)
                            ' A loan with no row yet is left out when its share has no balance and
                            ' the payment predates dtStart, so loans already finished before the
                            ' period don't appear. A later qualifying payment can still add the
                            ' row.
                            If j3 < 0 AndAlso adjLt(k).Balance <= 0.0# AndAlso ao(j)(svDateField).Date < dtStart Then Continue For
                            If j3 < 0 Then
                                j3 = UBound(lds(lid).lt) + 1
                                ReDim Preserve lds(lid).lt(j3)
                                lds(lid).lt(j3) = New LenderTotal
                                lds(lid).lt(j3).BorrowerName = lt.BorrowerName
                                lds(lid).lt(j3).MonthString = lt.MonthString
                                lds(lid).lt(j3).Status = lt.Status
                                ReDim Preserve j4(lid)(j3)
                                j4(lid)(j3) = lo(i).ObjectID
                            End If

                            ' Balance is overwritten rather than summed, so the row keeps the
                            ' balance of the last payment processed for this loan.
                            lds(lid).lt(j3).Balance = adjLt(k).Balance
                            lds(lid).lt(j3).Fees += adjLt(k).Fees
                            ' With a discount ratio, the share's principal is split to the cent,
                            ' with the discount rounded down and the principal rounded up. For
                            ' example, principal 100 with ratio 0.75 gives DiscountRate +=
                            ' Floor(2500)/100 = 25.00 and Principal += Ceiling(7500)/100 = 75.00.
                            If adjLt(k).DiscountRatio > 0.0 Then
                                lds(lid).lt(j3).DiscountRate += Math.Floor(adjLt(k).Principal * (1.0 - adjLt(k).DiscountRatio) * 100) / 100
                                lds(lid).lt(j3).Principal += Math.Ceiling(adjLt(k).Principal * adjLt(k).DiscountRatio * 100) / 100
                            Else
                                lds(lid).lt(j3).DiscountRate += 0.0#
                                lds(lid).lt(j3).Principal += adjLt(k).Principal
                            End If
                            lds(lid).lt(j3).Interest += adjLt(k).Interest
                            lds(lid).lt(j3).LateFees += adjLt(k).LateFees
                            lds(lid).lt(j3).TotalPaid += adjLt(k).Amount
                        Next k
                    End If
                Next j
            Next i

            Dim j3a As Integer
            Dim n As Integer
            '-- adjust our portfolio total
            For j = 0 To z - 1
                ' The lender-total row is appended after the loan rows, so it is always the last
                ' element. A lender with no loans gets an all-zero total at index 0.
                j3a = UBound(lds(j).lt)
                ReDim Preserve lds(j).lt(j3a + 1)
                lds(j).lt(j3a + 1) = New LenderTotal
                lds(j).lt(j3a + 1).MonthString = "Lender Total"
                lds(j).lt(j3a + 1).BorrowerName = "- - -"
                lds(j).lt(j3a + 1).Status = "-"
                For n = 0 To j3a
                    lds(j).lt(j3a + 1).Balance += lds(j).lt(n).Balance
                    lds(j).lt(j3a + 1).Fees += lds(j).lt(n).Fees
                    lds(j).lt(j3a + 1).Interest += lds(j).lt(n).Interest
                    lds(j).lt(j3a + 1).LateFees += lds(j).lt(n).LateFees
                    lds(j).lt(j3a + 1).Principal += lds(j).lt(n).Principal
                    lds(j).lt(j3a + 1).TotalPaid += lds(j).lt(n).TotalPaid
                    lds(j).lt(j3a + 1).DiscountRate += lds(j).lt(n).DiscountRate
                Next n
                ' Each lender total is also added into the single portfolio row.
                lds(z).lt(0).Balance += lds(j).lt(j3a + 1).Balance
                lds(z).lt(0).Fees += lds(j).lt(j3a + 1).Fees
                lds(z).lt(0).Interest += lds(j).lt(j3a + 1).Interest
                lds(z).lt(0).LateFees += lds(j).lt(j3a + 1).LateFees
                lds(z).lt(0).Principal += lds(j).lt(j3a + 1).Principal
                lds(z).lt(0).TotalPaid += lds(j).lt(j3a + 1).TotalPaid
                lds(z).lt(0).DiscountRate += lds(j).lt(j3a + 1).DiscountRate
            Next j
            ' Drawing starts at the first lender and its first row.
            x = 0
            y = 0
        End If

        '-- add in the TOP header
        nvCurrentPage += 1
        ' The header is drawn on every page, before any lender data.
        ReportHeader(g, svTitle, dtStart, dtfinish, Nothing)

        ' With a single lender the portfolio total would only repeat that lender's total, so z is
        ' lowered to end the loop before it. z stays 0 on later pages.
        If z = 1 Then
            z = 0
        End If
        '-- now, let's cycle through our list of LenderData
        For i = x To z
            '-- make sure we have enough room on the page for the next line
            If nvCursor > nvPageSize.Height - 100 - (2 * g.MeasureString("W", fMedium).Height) Then
                x = i
                y = 0
                DrawComplexSOL = True
                Exit Function
            End If

            '-- draw our LenderName Header
            CSOLHeader(g, fMedium, Brushes.Black, lds(i).LenderName)

            '-- draw our borrower info
            For j = y To UBound(lds(i).lt) - 1
                '-- check for a pagebreak
                If nvCursor > nvPageSize.Height - MarginTop - (g.MeasureString("W", fSmall).Height) Then
                    ' The next page resumes at this row of the same lender, and the lender header
                    ' is drawn again there.
                    x = i
                    y = j
                    DrawComplexSOL = True
                    Exit Function
                End If

                CSOLRecord(g, fTiny, Brushes.Black, lds(i).lt(j))
            Next j
            ' Every following lender starts from its first row.
            y = 0

            '-- draw our total
            CSOLRecord(g, fBTiny, Brushes.Black, lds(i).lt(UBound(lds(i).lt)))
        Next i

        ' The footnote is drawn only once the last lender is done, because earlier pages exit
        ' before reaching here.
        If bSatisfiedNote = True Then
            g.DrawString("*Satisfied loans are not adjusted on this report and may show higher discount earned than the 1099-MISC and Investment Analysis reports.  Use the discount earned from the Investment Analysis or 1099-MISC for tax reporting and other accounting functions.", _
                fTiny, Brushes.Black, New RectangleF(MarginTop, nvCursor, 750, 100))
        End If
    End Function

End Module
