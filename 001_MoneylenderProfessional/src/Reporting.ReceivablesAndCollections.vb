' Draws two paged print reports for a portfolio: a receivables report grouped by lender, and a
' collections list of open loans whose next payment falls in a date range. Each Draw function is
' called once per page. On the first call (nvCurrentPage = 0) it builds its rows into module-level
' arrays, and later calls resume from saved indices (x and y, or nvCollection). A True return asks
' the caller for another page, and reaching the end returns the Boolean default, False. The shared
' nvCursor holds the vertical position and every routine advances it. Each header routine leaves
' pTick as a dashed gray pen, which the row rules drawn after it use.
Imports Moneylender_Professional.MLP2
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Partial Public Module Reporting

    ''' <summary>
    ''' Builds the data only on the first page, then prints lender blocks from the saved lender
    ''' index x and row index y until the page fills. The list argument bSuppressList prints just
    ''' each block's header and total row.
    ''' </summary>
    Public Function DrawReceivables(ByVal g As Graphics, _
        ByVal svTitle As String, ByVal pfl As Portfolio, ByVal dtStart As Date, ByVal dtFinish As Date, ByVal bSuppressList As Boolean) As Boolean
        Initialize("Verdana")
        ' lds ends up with one entry per lender plus a final "Portfolio Total" entry, whose lt
        ' array holds a single total row.
        If nvCurrentPage = 0 Then
            'Sort each portfolio
            Dim lns() As LoanObject = pfl.SortRecords(MLP2ObjectTypes.Lender)

            ' z is the index of the portfolio-total entry, because it sits one past the last
            ' lender. With 3 lenders z = 3.
            z = UBound(lns) + 1
            ReDim lds(UBound(lns) + 1)
            lds(UBound(lds)) = New LenderData
            lds(UBound(lds)).LenderName = "Portfolio Total"
            ReDim lds(UBound(lds)).lt(0)
            lds(UBound(lds)).lt(0) = New LenderTotal
            lds(UBound(lds)).lt(0).MonthString = "Portfolio Total"

            For i As Integer = 0 To UBound(lns)
                lds(i) = New LenderData
                lds(i).LenderName = lns(i).ToString
                Dim lnsSubs() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.Loan, 1, lns(i).ObjectID)
                ' Each lender gets one row per loan plus a trailing slot for its total. A lender
                ' with no loans (an empty array) gets only the total slot.
                ReDim lds(i).lt(UBound(lnsSubs) + 1)
                For x As Integer = 0 To UBound(lds(i).lt)
                    lds(i).lt(x) = New LenderTotal
                Next
                For Ln As Integer = 0 To UBound(lnsSubs)
                    Dim lnTemp As Loan = lnsSubs(Ln)
                    If lnTemp("Closed") = LoanClosedStatuses.Open Then
                        lds(i).lt(Ln).MonthString = lnTemp("AccountNumber")
                        Dim bwr As Borrower = pfl.LoanObject(lnTemp("Borrower1"), MLP2ObjectTypes.Borrower, True)
                        ' The company name wins only when CompanyPreference is set and the name is
                        ' non-empty. Otherwise the name is the last name plus the first initial,
                        ' e.g. "Smith J". The company is the fallback when both name parts are
                        ' empty.
                        If Config.CompanyPreference And Len(bwr("Company")) > 0 Then
                            lds(i).lt(Ln).BorrowerName = bwr("Company")
                        ElseIf Len(bwr("LastName")) > 0 Or Len(bwr("FirstName")) > 0 Then
                            lds(i).lt(Ln).BorrowerName = Trim(bwr("LastName") & " " & Mid(bwr("FirstName"), 1, 1))
                        Else
                            lds(i).lt(Ln).BorrowerName = bwr("Company")
                        End If


                        lds(i).lt(Ln).Balance = lnTemp("Balance")
                        ' The loan's AmountDue is stored in TotalPaid, and ReceivablesRecord
                        ' prints that field under "Payments Due".
                        lds(i).lt(Ln).TotalPaid = lnTemp("AmountDue")
                        Dim lnsInst() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.RegularPayment, 1, lnTemp.ObjectID)
                        ' Starts from the loan's own RegularPayment. Each scheduled payment dated
                        ' today or earlier then overwrites it, so the last qualifying one in
                        ' sorted order wins.
                        Dim nActivePayment As Double = lnTemp("RegularPayment")
                        For q As Integer = 0 To UBound(lnsInst)
                            If lnsInst(q)("EffectiveDate").Date <= Today Then
                                nActivePayment = lnsInst(q)("Amount")
                            End If
                        Next q
                        ' The whole product is the divisor, e.g. a payment of 300 with a modifier
                        ' of 0.5 gives 300 / (0.5 * 12) = 50. The result is kept in Principal and
                        ' printed as "Est. Monthly Receivable".
                        nActivePayment /= LoanCalculator.GetPeriodicModifier(lnTemp, True) * 12

                        lds(i).lt(Ln).Principal = nActivePayment
                    Else
                        ' Closed loans keep the values of a fresh LenderTotal and are skipped when
                        ' printing, but they still feed the sums below.
                        lds(i).lt(Ln).MonthString = "CLOSED"
                    End If

                Next
            Next
            ' Adds every loan row into the lender's last slot and into the single portfolio row,
            ' so the portfolio row totals all lenders.
            For i As Integer = 0 To UBound(lns)
                For Ln As Integer = 0 To UBound(lds(i).lt) - 1
                    lds(i).lt(UBound(lds(i).lt)).Fees += lds(i).lt(Ln).Fees
                    lds(i).lt(UBound(lds(i).lt)).Interest += lds(i).lt(Ln).Interest
                    lds(i).lt(UBound(lds(i).lt)).LateFees += lds(i).lt(Ln).LateFees
                    lds(i).lt(UBound(lds(i).lt)).Principal += lds(i).lt(Ln).Principal
                    lds(i).lt(UBound(lds(i).lt)).TotalPaid += lds(i).lt(Ln).TotalPaid
                    lds(i).lt(UBound(lds(i).lt)).Balance += lds(i).lt(Ln).Balance

                    lds(UBound(lds)).lt(0).Fees += lds(i).lt(Ln).Fees
                    lds(UBound(lds)).lt(0).Interest += lds(i).lt(Ln).Interest
                    lds(UBound(lds)).lt(0).LateFees += lds(i).lt(Ln).LateFees
                    lds(UBound(lds)).lt(0).Principal += lds(i).lt(Ln).Principal
                    lds(UBound(lds)).lt(0).TotalPaid += lds(i).lt(Ln).TotalPaid
                    lds(UBound(lds)).lt(0).Balance += lds(i).lt(Ln).Balance
                Next
                lds(i).lt(UBound(lds(i).lt)).MonthString = "Lender Total"
            Next
            ' x and y are the resume position. They are module-level so that later page calls
            ' continue where the previous page stopped.
            x = 0
            y = 0
        End If
        nvCurrentPage += 1
        ReportHeader(g, svTitle, dtStart, dtFinish, Nothing)
        ' With exactly one lender the portfolio total would repeat that lender's total, so z drops
        ' to 0 and only lender 0 is printed.
        If z = 1 Then z = 0
        For i As Integer = x To z
            ' Starting a lender needs room for at least two more lines, so the header is not left
            ' alone at the page bottom. The next page restarts this lender from its first row.
            If nvCursor > nvPageSize.Height - 2 * MarginTop - 2 * g.MeasureString("W", fMedium).Height Then
                x = i
                y = 0
                Return True
            End If

            ReceivablesHeader(g, fBMedium, Brushes.Black, lds(i).LenderName)
            If Not bSuppressList Then
                ' Resumes at row y. The header was just redrawn, so a continued lender repeats its
                ' column headings. The upper bound excludes the total slot, so the single-row
                ' portfolio entry prints only its total.
                For q As Integer = y To UBound(lds(i).lt) - 1
                    If nvCursor > nvPageSize.Height - 2 * MarginTop - g.MeasureString("W", fMedium).Height Then
                        x = i
                        y = q
                        Return True
                    End If
                    If lds(i).lt(q).MonthString <> "CLOSED" Then ReceivablesRecord(g, fSmall, Brushes.Black, lds(i).lt(q))
                Next
            End If
            ' Clears y so the next lender starts at its first row.
            y = 0
            ReceivablesRecord(g, fBSmall, Brushes.Black, lds(i).lt(UBound(lds(i).lt)))
        Next

    End Function
    ''' <summary>
    ''' Draws the lender name in bold large type, then five two-line column headings. nvCursor ends
    ''' below the tallest heading.
    ''' </summary>
    Private Sub ReceivablesHeader(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal ld As String)
        Dim nHeight, y As Single
        nvCursor += 20
        nHeight = DrawString(ld, g, fBLarge, b, MarginTop + 15, nvCursor, 45 * 16, ftLeft)
        ' The leading line break puts one-line headings on the second line, level with the
        ' two-line headings beside them. y keeps the tallest heading height.
        y = Math.Max(DrawString(vbCrLf & "Account No.", g, f, b, MarginTop, nvCursor + nHeight, 150, ftCenter), y)
        y = Math.Max(DrawString(vbCrLf & "Borrower", g, f, b, 12.5 * 16, nvCursor + nHeight, 150, ftCenter), y)
        y = Math.Max(DrawString("Outstanding" & vbCrLf & "Principal", g, f, b, 350, nvCursor + nHeight, 150, ftCenter), y)
        y = Math.Max(DrawString("Payments" & vbCrLf & "Due", g, f, b, 500, nvCursor + nHeight, 150, ftCenter), y)
        y = Math.Max(DrawString("Est. Monthly" & vbCrLf & "Receivable", g, f, b, 650, nvCursor + nHeight, 150, ftCenter), y)

        If pTick IsNot Nothing Then pTick.Dispose()
        pTick = New System.Drawing.Pen(System.Drawing.Color.Black)
        pTick.DashStyle = DashStyle.Solid
        ' The outer ticks span the name and headings together, while the inner column ticks span
        ' only the headings.
        DrawTick(g, MarginTop, nvCursor, nHeight + y)
        DrawTick(g, 12.5 * 16, nvCursor + nHeight, y)
        DrawTick(g, 350, nvCursor + nHeight, y)
        DrawTick(g, 500, nvCursor + nHeight, y)
        DrawTick(g, 650, nvCursor + nHeight, y)
        DrawTick(g, 50 * 16, nvCursor, nHeight + y)
        g.DrawLine(pTick, MarginTop, nvCursor, 50 * 16, nvCursor)
        g.DrawLine(pTick, MarginTop, nvCursor + nHeight, 50 * 16, nvCursor + nHeight)
        g.DrawLine(pTick, MarginTop, nvCursor + nHeight + y, 50 * 16, nvCursor + nHeight + y)

        nvCursor += nHeight + y
        ' Swaps to a dashed gray pen, which ReceivablesRecord uses for the rule under each row.
        pTick.Dispose()
        pTick = New System.Drawing.Pen(System.Drawing.Color.Gray)
        pTick.DashStyle = DashStyle.Dash
    End Sub
    ''' <summary>
    ''' Prints one row at the same x positions as ReceivablesHeader (200, 350, 500, 650, right edge
    ''' 800). The row height is the tallest cell, and the row ends with a dashed rule.
    ''' </summary>
    Private Sub ReceivablesRecord(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal lt As LenderTotal)

        Dim nHeight As Single
        nHeight = Math.Max(DrawString(lt.MonthString, g, f, b, MarginTop, nvCursor, 150, ftLeft), nHeight)
        nHeight = Math.Max(DrawString(lt.BorrowerName, g, f, b, 12.5 * 16, nvCursor, 150, ftLeft), nHeight)
        nHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(lt.Balance, Config.CurrencyPrecision), g, f, b, 350, nvCursor, 150, ftRight), nHeight)
        nHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(lt.TotalPaid, Config.CurrencyPrecision), g, f, b, 500, nvCursor, 150, ftRight), nHeight)
        nHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(lt.Principal, Config.CurrencyPrecision), g, f, b, 650, nvCursor, 150, ftRight), nHeight)

        DrawTick(g, MarginTop, nvCursor, nHeight)
        DrawTick(g, 12.5 * 16, nvCursor, nHeight)
        DrawTick(g, 350, nvCursor, nHeight)
        DrawTick(g, 500, nvCursor, nHeight)
        DrawTick(g, 650, nvCursor, nHeight)
        DrawTick(g, 50 * 16, nvCursor, nHeight)

        nvCursor += nHeight
        g.DrawLine(pTick, MarginTop, nvCursor, 50 * 16, nvCursor)

    End Sub

    ''' <summary>
    ''' Lists open loans whose next payment date lies between dtStart and dtFinish. Each page
    ''' resumes at index nvCollection, and True means more loans remain.
    ''' </summary>
    Public Function DrawCollections(ByVal g As Graphics, _
       ByVal svTitle As String, ByVal pfl As Portfolio, ByVal dtStart As Date, ByVal dtFinish As Date) As Boolean
        Initialize("Verdana")
        If nvCurrentPage = 0 Then
            'Sort each portfolio
            Dim lns() As LoanObject = pfl.SortRecords(MLP2ObjectTypes.Loan)

            ' Resets to an empty array so that the filter below can grow it one loan at a time.
            ReDim lnsCollections(-1)

            For i As Integer = 0 To UBound(lns)
                Dim dtNext As Date = lns(i)("NextPayment").Date
                ' The dates are compared with time parts dropped, so payments on dtStart or
                ' dtFinish themselves are included.
                If lns(i)("Closed") = LoanClosedStatuses.Open And dtNext >= dtStart.Date And dtNext <= dtFinish.Date Then
                    Dim ii As Integer = UBound(lnsCollections) + 1
                    ReDim Preserve lnsCollections(ii)
                    lnsCollections(ii) = lns(i)
                End If
            Next

            ' bwrsCollections is kept parallel to lnsCollections by index, so entry i is the first
            ' borrower of loan i.
            ReDim Preserve bwrsCollections(UBound(lnsCollections))
            For i As Integer = 0 To UBound(lnsCollections)
                bwrsCollections(i) = pfl.LoanObject(lnsCollections(i)("Borrower1"), MLP2ObjectTypes.Borrower, True)
            Next

            nvCollection = 0
        End If
        nvCurrentPage += 1
        ReportHeader(g, svTitle, dtStart, dtFinish, Nothing)
        CollectionsHeader(g, fMedium, fBMedium, Brushes.Black)


        For i As Integer = nvCollection To UBound(lnsCollections)
            ' Each record needs space for about 11 lines. If less remains, the index is saved and
            ' the loan moves whole to the next page.
            If nvCursor > nvPageSize.Height - 2 * MarginTop - 11 * g.MeasureString("W", fMedium).Height Then
                nvCollection = i
                Return True
            End If
            ' Each loan's regular-payment schedule records are fetched here as the record is
            ' drawn.
            CollectionsRecord(g, fMedium, fBMedium, Brushes.Black, lnsCollections(i), bwrsCollections(i), pfl.SortSubindexRecords(MLP2ObjectTypes.RegularPayment, 1, lnsCollections(i).ObjectID))
        Next
    End Function
    ''' <summary>
    ''' Draws the two-column heading and a legend in which each row names the codes used in the left
    ''' and right record columns, e.g. "(DATE)" beside "(DAYPH)".
    ''' </summary>
    Private Sub CollectionsHeader(ByVal g As Graphics, ByVal f As Font, ByVal fb As Font, ByVal b As Brush)
        Dim nHeight As Single
        nvCursor += 20
        ' Both columns are 376 wide. The left one starts at MarginTop and the right one at 425,
        ' and 800 is the right edge.
        nHeight = Math.Max(DrawString("Account Number", g, fb, b, MarginTop, nvCursor, 47 * 8, ftCenter), nHeight)
        nHeight = Math.Max(DrawString("Borrower's Name", g, fb, b, 53.125 * 8, nvCursor, 47 * 8, ftCenter), nHeight)

        If pTick IsNot Nothing Then pTick.Dispose()
        pTick = New System.Drawing.Pen(System.Drawing.Color.Black)
        pTick.DashStyle = DashStyle.Solid
        DrawTick(g, MarginTop, nvCursor, nHeight)
        DrawTick(g, 53.125 * 8, nvCursor, nHeight)
        DrawTick(g, 50 * 16, nvCursor, nHeight)
        g.DrawLine(pTick, MarginTop, nvCursor, 50 * 16, nvCursor)
        g.DrawLine(pTick, MarginTop, nvCursor + nHeight, 50 * 16, nvCursor + nHeight)
        nvCursor += nHeight
        pTick.Dispose()
        pTick = New System.Drawing.Pen(System.Drawing.Color.Gray)
        pTick.DashStyle = DashStyle.Dash
        ' nHeight is reset before each legend row so that every row takes its own height, not the
        ' tallest one so far.
        nHeight = 0
        nHeight = Math.Max(DrawString("(DATE) Payment Due Date", g, f, b, MarginTop, nvCursor, 47 * 8, ftLeft), nHeight)
        nHeight = Math.Max(DrawString("(DAYPH) Daytime Phone Number", g, f, b, 53.125 * 8, nvCursor, 47 * 8, ftLeft), nHeight)
        DrawTick(g, MarginTop, nvCursor, nHeight)
        DrawTick(g, 53.125 * 8, nvCursor, nHeight)
        DrawTick(g, 50 * 16, nvCursor, nHeight)
        nvCursor += nHeight
        g.DrawLine(pTick, MarginTop, nvCursor, 50 * 16, nvCursor)
        nHeight = 0
        nHeight = Math.Max(DrawString("(SCH) Payment Schedule", g, f, b, MarginTop, nvCursor, 47 * 8, ftLeft), nHeight)
        nHeight = Math.Max(DrawString("(EVEPH) Evening Phone Number", g, f, b, 53.125 * 8, nvCursor, 47 * 8, ftLeft), nHeight)
        DrawTick(g, MarginTop, nvCursor, nHeight)
        DrawTick(g, 53.125 * 8, nvCursor, nHeight)
        DrawTick(g, 50 * 16, nvCursor, nHeight)
        nvCursor += nHeight
        g.DrawLine(pTick, MarginTop, nvCursor, 50 * 16, nvCursor)

        nHeight = 0
        nHeight = Math.Max(DrawString("(DUE) Amount Currently Due", g, f, b, MarginTop, nvCursor, 47 * 8, ftLeft), nHeight)
        nHeight = Math.Max(DrawString("(ADDR) Address Line 1", g, f, b, 53.125 * 8, nvCursor, 47 * 8, ftLeft), nHeight)
        DrawTick(g, MarginTop, nvCursor, nHeight)
        DrawTick(g, 53.125 * 8, nvCursor, nHeight)
        DrawTick(g, 50 * 16, nvCursor, nHeight)
        nvCursor += nHeight
        g.DrawLine(pTick, MarginTop, nvCursor, 50 * 16, nvCursor)

        nHeight = 0
        nHeight = Math.Max(DrawString("(LF) Late Fees Now Owed", g, f, b, MarginTop, nvCursor, 47 * 8, ftLeft), nHeight)
        nHeight = Math.Max(DrawString("(ADDR) Address Line 2", g, f, b, 53.125 * 8, nvCursor, 47 * 8, ftLeft), nHeight)
        DrawTick(g, MarginTop, nvCursor, nHeight)
        DrawTick(g, 53.125 * 8, nvCursor, nHeight)
        DrawTick(g, 50 * 16, nvCursor, nHeight)
        nvCursor += nHeight
        g.DrawLine(pTick, MarginTop, nvCursor, 50 * 16, nvCursor)

        nHeight = 0
        nHeight = Math.Max(DrawString("(PAST) Amount Past Due", g, f, b, MarginTop, nvCursor, 47 * 8, ftLeft), nHeight)
        nHeight = Math.Max(DrawString("(CST) City, State, Zip", g, f, b, 53.125 * 8, nvCursor, 47 * 8, ftLeft), nHeight)
        DrawTick(g, MarginTop, nvCursor, nHeight)
        DrawTick(g, 53.125 * 8, nvCursor, nHeight)
        DrawTick(g, 50 * 16, nvCursor, nHeight)
        nvCursor += nHeight
        g.DrawLine(pTick, MarginTop, nvCursor, 50 * 16, nvCursor)

        nHeight = 0
        nHeight = Math.Max(DrawString("(OTHR) Other Charges Due", g, f, b, MarginTop, nvCursor, 47 * 8, ftLeft), nHeight)
        nHeight = Math.Max(DrawString("(EML) Email Address", g, f, b, 53.125 * 8, nvCursor, 47 * 8, ftLeft), nHeight)
        DrawTick(g, MarginTop, nvCursor, nHeight)
        DrawTick(g, 53.125 * 8, nvCursor, nHeight)
        DrawTick(g, 50 * 16, nvCursor, nHeight)
        nvCursor += nHeight
        g.DrawLine(pTick, MarginTop, nvCursor, 50 * 16, nvCursor)

        nHeight = 0
        nHeight = Math.Max(DrawString("(RPMT) Regular Payment", g, f, b, MarginTop, nvCursor, 47 * 8, ftLeft), nHeight)
        ' An empty right cell still gets measured and ticked, so the last row keeps the same boxed
        ' layout as the rows above it.
        nHeight = Math.Max(DrawString("", g, f, b, 53.125 * 8, nvCursor, 47 * 8, ftLeft), nHeight)
        DrawTick(g, MarginTop, nvCursor, nHeight)
        DrawTick(g, 53.125 * 8, nvCursor, nHeight)
        DrawTick(g, 50 * 16, nvCursor, nHeight)
        nvCursor += nHeight
        g.DrawLine(pTick, MarginTop, nvCursor, 50 * 16, nvCursor)
        ' Leaves one blank line between the legend and the first record.
        nvCursor += g.MeasureString("W", f).Height
    End Sub

End Module
