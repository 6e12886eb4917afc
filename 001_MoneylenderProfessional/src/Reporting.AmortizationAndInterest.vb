' Draws two paged reports onto a Graphics surface: a loan's amortization schedule, and interest
' earned per lender, loan by loan, that can also go to a CSV-style file. The report functions keep
' module-level state between calls: nvCurrentPage, nvCursor, nvTotals, the cached schedule amtz,
' the lender data li and the resume indexes x, y and z. On the first call, with nvCurrentPage
' still 0, a function builds its data. Each call then fills one page and returns True when rows
' are left, so the caller must call again with a fresh page until False comes back. Header
' routines set the pen pTick that the row routines later use for separators.
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.IO
Imports ML = Moneylender_Professional.MLP2

Partial Public Module Reporting

#Region "API - Amortizations"
    ''' <summary>
    ''' Draws one page of the schedule and returns True if the page filled before the last row.
    ''' Totals are drawn only on the call that reaches the end, and only when bTotal is set.
    ''' </summary>
    Public Function DrawAmortization(ByVal g As System.Drawing.Graphics, ByVal svTitle As String, ByVal pfl As ML.Portfolio, ByVal ln As ML.Loan, Optional bTotal As Boolean = False) As Boolean
        DrawAmortization = False
        Initialize("Verdana")

        ' The first page computes the schedule once and clears the totals. Later pages reuse amtz
        ' and keep adding to nvTotals, so the totals cover every page.
        If nvCurrentPage = 0 Then
            ReDim nvTotals(4)
            amtz = ML.LoanCalculator.Amortize(New ML.ComputePackage(pfl, ln), False)
            ' Drawing starts at index 1, so entry 0 of each schedule column is never drawn.
            x = 1
        End If

        ' The header sits at the top of every page; the loan's open and maturity dates fill its
        ' date fields.
        nvCurrentPage += 1
        ReportHeader(g, svTitle, ln.Item("OpenDate"), CStr(ln.Item("MaturationDate")), Nothing)

        AmortizeHeader(g, fBMedium, Brushes.Black)
        Dim row As Object()
        For n As Integer = x To UBound(amtz(0))
            ' A row is drawn only if one medium line still fits above a 100-unit bottom band.
            ' Otherwise x keeps this row so the next call resumes exactly here.
            If nvCursor > nvPageSize.Height - 100 - g.MeasureString("W", fMedium).Height Then
                x = n
                DrawAmortization = True
                Exit Function
            End If
            ' Picks five of the schedule's columns. AmortizationRecord places row(2) under Amount
            ' Due, row(4) under Principal, row(3) under Interest and row(1) under Loan Balance.
            ReDim row(4)
            row(0) = amtz(0)(n)
            row(1) = amtz(1)(n)
            row(2) = amtz(2)(n)
            row(3) = amtz(5)(n)
            row(4) = amtz(6)(n)
            AmortizationRecord(g, fMedium, Brushes.Black, row)
            ' All four money columns are summed, but AmortizationTotals prints only indexes 2, 4
            ' and 3.
            nvTotals(1) += row(1)
            nvTotals(2) += row(2)
            nvTotals(3) += row(3)
            nvTotals(4) += row(4)
        Next

        If bTotal Then AmortizationTotals(g, fBMedium, Brushes.Black)
    End Function
    ''' <summary>
    ''' Draws the column header row with solid black borders, then leaves a gray dashed pen for the
    ''' row separators. hTab is 0 here, so there is no title band above the headings.
    ''' </summary>
    Private Sub AmortizeHeader(ByVal g As System.Drawing.Graphics, ByVal f As System.Drawing.Font, ByVal b As System.Drawing.Brush)
        Dim hTab As Single = 0
        Dim nxRow As Single

        ' A single-word heading starts with an empty line, so it lines up with the two-line
        ' headings. nxRow keeps the tallest cell as the row height.
        nxRow = Math.Max(DrawString("" & ControlChars.NewLine & "Due Date", g, f, b, MarginTop, nvCursor + hTab, 150, ftCenter), nxRow)
        nxRow = Math.Max(DrawString("Amount" & ControlChars.NewLine & "Due", g, f, b, 200, nvCursor + hTab, 150, ftCenter), nxRow)
        nxRow = Math.Max(DrawString("" & ControlChars.NewLine & "Principal", g, f, b, 350, nvCursor + hTab, 150, ftCenter), nxRow)
        nxRow = Math.Max(DrawString("" & ControlChars.NewLine & "Interest", g, f, b, 500, nvCursor + hTab, 150, ftCenter), nxRow)
        nxRow = Math.Max(DrawString("Loan" & ControlChars.NewLine & "Balance", g, f, b, 650, nvCursor + hTab, 150, ftCenter), nxRow)

        If pTick IsNot Nothing Then pTick.Dispose()
        pTick = New System.Drawing.Pen(Color.Black) : pTick.DashStyle = Drawing2D.DashStyle.Solid
        ' The outer ticks at the left margin and at 800 start at nvCursor and span hTab plus the
        ' row height. The inner ticks start below the title band.
        DrawTick(g, MarginTop, nvCursor, hTab + nxRow)
        DrawTick(g, 200, nvCursor + hTab, nxRow)
        DrawTick(g, 350, nvCursor + hTab, nxRow)
        DrawTick(g, 500, nvCursor + hTab, nxRow)
        DrawTick(g, 650, nvCursor + hTab, nxRow)
        DrawTick(g, 800, nvCursor, hTab + nxRow)
        g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
        g.DrawLine(pTick, MarginTop, nvCursor + hTab, 800, nvCursor + hTab)
        g.DrawLine(pTick, MarginTop, nvCursor + hTab + nxRow, 800, nvCursor + hTab + nxRow)
        nvCursor += hTab + nxRow

        ' AmortizationRecord and AmortizationTotals draw their bottom lines with this dashed gray
        ' pen, so this header must run first on each page.
        pTick.Dispose()
        pTick = New System.Drawing.Pen(Color.Gray) : pTick.DashStyle = Drawing2D.DashStyle.Dash
    End Sub
    ''' <summary>
    ''' Draws one schedule row in five 150-wide cells. The tallest cell sets the row height, and
    ''' nvCursor moves down by that height.
    ''' </summary>
    Private Sub AmortizationRecord(ByVal g As System.Drawing.Graphics, ByVal f As System.Drawing.Font, ByVal b As System.Drawing.Brush, ByVal rc() As Object)
        Dim ht As Single

        ' rc(0) must convert to a date. The money cells are right-aligned with the configured
        ' currency symbol and precision.
        ht = Math.Max(DrawString(FormatDateTime(CDate(rc(0)), DateFormat.ShortDate), g, f, b, MarginTop, nvCursor, 150, ftCenter), ht)
        ht = Math.Max(DrawString(ML.Config.CurrencyChar & FormatNumber(rc(2), ML.Config.CurrencyPrecision), g, f, b, 200, nvCursor, 150, ftRight), ht)
        ht = Math.Max(DrawString(ML.Config.CurrencyChar & FormatNumber(rc(4), ML.Config.CurrencyPrecision), g, f, b, 350, nvCursor, 150, ftRight), ht)
        ht = Math.Max(DrawString(ML.Config.CurrencyChar & FormatNumber(rc(3), ML.Config.CurrencyPrecision), g, f, b, 500, nvCursor, 150, ftRight), ht)
        ht = Math.Max(DrawString(ML.Config.CurrencyChar & FormatNumber(rc(1), ML.Config.CurrencyPrecision), g, f, b, 650, nvCursor, 150, ftRight), ht)

        DrawTick(g, MarginTop, nvCursor, ht)
        DrawTick(g, 200, nvCursor, ht)
        DrawTick(g, 350, nvCursor, ht)
        DrawTick(g, 500, nvCursor, ht)
        DrawTick(g, 650, nvCursor, ht)
        DrawTick(g, 800, nvCursor, ht)
        nvCursor += ht

        ' The separator is drawn after the cursor moves, so it falls under the row just drawn.
        g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
    End Sub
    ''' <summary>
    ''' Draws the totals row under the same columns as AmortizationRecord, using the sums collected
    ''' in nvTotals.
    ''' </summary>
    Private Sub AmortizationTotals(ByVal g As System.Drawing.Graphics, ByVal f As System.Drawing.Font, ByVal b As System.Drawing.Brush)
        Dim ht As Single

        ht = Math.Max(DrawString("Total", g, f, b, MarginTop, nvCursor, 150, ftCenter), ht)
        ht = Math.Max(DrawString(ML.Config.CurrencyChar & FormatNumber(nvTotals(2), ML.Config.CurrencyPrecision), g, f, b, 200, nvCursor, 150, ftRight), ht)
        ht = Math.Max(DrawString(ML.Config.CurrencyChar & FormatNumber(nvTotals(4), ML.Config.CurrencyPrecision), g, f, b, 350, nvCursor, 150, ftRight), ht)
        ht = Math.Max(DrawString(ML.Config.CurrencyChar & FormatNumber(nvTotals(3), ML.Config.CurrencyPrecision), g, f, b, 500, nvCursor, 150, ftRight), ht)
        ' The balance column shows a placeholder instead of a sum.
        ht = Math.Max(DrawString("- - -", g, f, b, 650, nvCursor, 150, ftCenter), ht)

        DrawTick(g, MarginTop, nvCursor, ht)
        DrawTick(g, 200, nvCursor, ht)
        DrawTick(g, 350, nvCursor, ht)
        DrawTick(g, 500, nvCursor, ht)
        DrawTick(g, 650, nvCursor, ht)
        DrawTick(g, 800, nvCursor, ht)
        nvCursor += ht

        g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
    End Sub
#End Region

#Region "API - Lender Interest by Loan"

    ''' <summary>
    ''' Builds per-loan interest figures on the first call, then either draws one page, returning
    ''' True while lenders or loans remain, or writes everything at once to exportFile.
    ''' </summary>
    Public Function DrawInterestAnalysis(ByVal g As System.Drawing.Graphics, ByVal svTitle As String, ByVal pfl As ML.Portfolio, _
        ByVal dtFirst As DateTime, ByVal dtLast As DateTime, ByVal dtTarget As DateTime, Optional ByRef exportFile As StreamWriter = Nothing) As Boolean
        Dim n As Integer, m As Integer, ln As ML.ComputePackage, lenders() As ML.LoanObject
        DrawInterestAnalysis = False
        Initialize("Verdana")

        If nvCurrentPage = 0 Then
            dtFirst = dtFirst.Date
            ' The range becomes half-open [dtFirst, dtLast + 1 day), so the checks below can use <
            ' dtLast and still include cycles on the last day.
            dtLast = dtLast.Date.AddDays(1)
            lenders = pfl.SortRecords(ML.MLP2ObjectTypes.Lender)
            ' li gets one section per lender, at 0..z-1. Index z holds a single Portfolio Total
            ' record.
            z = lenders.Length

            ReDim li(z)
            li(z) = New LenderInterest
            li(z).LenderName = "Portfolio Total"
            ReDim li(z).intRecs(0)
            li(z).intRecs(0) = New InterestAnalysisRecord
            li(z).intRecs(0).Borrower = "Portfolio Total"
            li(z).intRecs(0).AccountNo = "- - -"
            li(z).intRecs(0).EarnedInterest = 0
            li(z).intRecs(0).InterestMTD = 0
            li(z).intRecs(0).InterestYTD = 0
            li(z).intRecs(0).TotalInterest = 0
            li(z).intRecs(0).UnearnedInterest = 0
            For m = 0 To UBound(lenders)
                li(m) = New LenderInterest
                li(m).LenderName = lenders(m).ToString
                ' Each lender gets one record per loan, plus a last slot (intz) for the Lender
                ' Total row.
                Dim loans() As ML.LoanObject = pfl.SortSubindexRecords(ML.MLP2ObjectTypes.Loan, 1, lenders(m).ObjectID)
                Dim intz As Integer = loans.Length
                ReDim li(m).intRecs(intz)
                li(m).intRecs(intz) = New InterestAnalysisRecord
                li(m).intRecs(intz).AccountNo = "- - -"
                li(m).intRecs(intz).Borrower = "Lender Total"
                li(m).intRecs(intz).EarnedInterest = 0
                li(m).intRecs(intz).UnearnedInterest = 0
                li(m).intRecs(intz).TotalInterest = 0
                li(m).intRecs(intz).InterestYTD = 0
                li(m).intRecs(intz).InterestMTD = 0
                For n = 0 To UBound(loans)
                    ln = New ML.ComputePackage(pfl, loans(n))
                    ' Open loans are worked out from their schedule. Any other status takes the
                    ' interest already repaid as both earned and total interest.
                    If loans(n).Item("Closed") = ML.LoanClosedStatuses.Open Then
                        Dim amtz() As Object
                        Dim dtCycle As DateTime, dtFuture As DateTime

                        amtz = ML.LoanCalculator.Amortize(ln, False)
                        li(m).intRecs(n) = New InterestAnalysisRecord
                        li(m).intRecs(n).AccountNo = CStr(ln.ln("AccountNumber"))
                        li(m).intRecs(n).Borrower = pfl.LoanObject(ln.ln("Borrower1"), ML.MLP2ObjectTypes.Borrower, True).ToString

                        ' A loan whose schedule has no entries stays in the list, marked not
                        ' amortizable and with every figure zero.
                        If Not IsNothing(amtz) And amtz.Length > 0 Then
                            li(m).intRecs(n).Amortizable = True
                            li(m).intRecs(n).TotalInterest = 0
                            li(m).intRecs(n).InterestMTD = 0
                            li(m).intRecs(n).InterestYTD = 0
                            li(m).intRecs(n).EarnedInterest = 0
                            dtFuture = CDate(dtTarget.Date)

                            ' Sorts each cycle's interest, amtz(5), into buckets by its due date,
                            ' amtz(0). Example: entries of 10.00 on Jan 15, Feb 15 and Mar 15, a
                            ' range covering the year and a target of Feb 20. Total is 30, Earned
                            ' and YTD are 20, MTD is 10 (Feb 15 is 5 days back, in the same month)
                            ' and Unearned is 10.
                            For jx As Integer = 0 To amtz(3).Length - 1
                                dtCycle = CDate(amtz(0)(jx).Date)
                                ' A positive delta means the cycle falls before the target date.
                                ' MTD counts only cycles 0 to 31 days back in the target's month.
                                Dim intDeltaDays As Integer = CInt(dtFuture.Subtract(dtCycle).TotalDays)

                                'Interest MTD
                                If dtCycle.Month = dtFuture.Month And intDeltaDays <= 31 And intDeltaDays >= 0 And dtCycle >= dtFirst And dtCycle < dtLast Then
                                    li(m).intRecs(n).InterestMTD += amtz(5)(jx)
                                End If

                                'Earned Interest
                                If dtCycle <= dtFuture And dtCycle >= dtFirst And dtCycle < dtLast Then
                                    li(m).intRecs(n).EarnedInterest += amtz(5)(jx)
                                End If

                                'Interest YTD
                                If dtCycle.Year = dtFuture.Year And dtCycle <= dtFuture And dtCycle >= dtFirst And dtCycle < dtLast Then
                                    li(m).intRecs(n).InterestYTD += amtz(5)(jx)
                                End If

                                'Total Interest  
                                If dtCycle >= dtFirst And dtCycle < dtLast Then
                                    li(m).intRecs(n).TotalInterest += amtz(5)(jx)
                                End If

                            Next
                            ' Unearned is found from the unrounded sums, and then every figure is
                            ' rounded to the currency precision.
                            li(m).intRecs(n).UnearnedInterest = (li(m).intRecs(n).TotalInterest - li(m).intRecs(n).EarnedInterest)
                            li(m).intRecs(n).EarnedInterest = Math.Round(li(m).intRecs(n).EarnedInterest, ML.Config.CurrencyPrecision)
                            li(m).intRecs(n).InterestMTD = Math.Round(li(m).intRecs(n).InterestMTD, ML.Config.CurrencyPrecision)
                            li(m).intRecs(n).InterestYTD = Math.Round(li(m).intRecs(n).InterestYTD, ML.Config.CurrencyPrecision)
                            li(m).intRecs(n).TotalInterest = Math.Round(li(m).intRecs(n).TotalInterest, ML.Config.CurrencyPrecision)
                            li(m).intRecs(n).UnearnedInterest = Math.Round(li(m).intRecs(n).UnearnedInterest, ML.Config.CurrencyPrecision)
                            ' Only open loans with a schedule add into the lender total. The
                            ' lender total is marked amortizable once any of its loans is.
                            li(m).intRecs(intz).Amortizable = True
                            li(m).intRecs(intz).EarnedInterest += li(m).intRecs(n).EarnedInterest
                            li(m).intRecs(intz).InterestMTD += li(m).intRecs(n).InterestMTD
                            li(m).intRecs(intz).InterestYTD += li(m).intRecs(n).InterestYTD
                            li(m).intRecs(intz).TotalInterest += li(m).intRecs(n).TotalInterest
                            li(m).intRecs(intz).UnearnedInterest += li(m).intRecs(n).UnearnedInterest

                        Else
                            li(m).intRecs(n).Amortizable = False
                            li(m).intRecs(n).EarnedInterest = 0
                            li(m).intRecs(n).InterestMTD = 0
                            li(m).intRecs(n).InterestYTD = 0
                            li(m).intRecs(n).TotalInterest = 0
                            li(m).intRecs(n).UnearnedInterest = 0
                        End If

                    Else
                        ' A closed loan's record is filled but never added into the lender total.
                        li(m).intRecs(n) = New InterestAnalysisRecord
                        li(m).intRecs(n).AccountNo = CStr(ln.ln("AccountNumber"))
                        li(m).intRecs(n).Borrower = pfl.LoanObject(ln.ln("Borrower1"), ML.MLP2ObjectTypes.Borrower, True).ToString
                        li(m).intRecs(n).EarnedInterest = CDbl(ln.ln("InterestRepaid"))
                        li(m).intRecs(n).InterestMTD = 0
                        li(m).intRecs(n).InterestYTD = 0
                        li(m).intRecs(n).TotalInterest = CDbl(ln.ln("InterestRepaid"))
                        li(m).intRecs(n).UnearnedInterest = 0

                    End If
                Next
                ' The portfolio record sums each lender's total row as soon as that lender's loans
                ' are done.
                li(z).intRecs(0).Amortizable = True
                li(z).intRecs(0).EarnedInterest += li(m).intRecs(intz).EarnedInterest
                li(z).intRecs(0).UnearnedInterest += li(m).intRecs(intz).UnearnedInterest
                li(z).intRecs(0).TotalInterest += li(m).intRecs(intz).TotalInterest
                li(z).intRecs(0).InterestYTD += li(m).intRecs(intz).InterestYTD
                li(z).intRecs(0).InterestMTD += li(m).intRecs(intz).InterestMTD
            Next
            ' Restores the inclusive end date so the report header shows the date the caller gave.
            dtLast = dtLast.AddDays(-1)

            ' x (lender) and y (record within lender) are where drawing resumes on the next page.
            x = 0 : y = 0
        End If

        If IsNothing(exportFile) Then
            nvCurrentPage += 1
            ReportHeader(g, svTitle, dtFirst, CStr(dtLast), Nothing)
            ' With one lender, z is set to 0 so only li(0) is drawn. This skips a portfolio
            ' section that would repeat that lender's total. The export branch still writes it.
            If z = 1 Then z = 0
            For m = x To z
                ' Before a lender section starts, two medium lines must still fit. Otherwise the
                ' whole section moves to the next page.
                If nvCursor > nvPageSize.Height - 100 - 2 * g.MeasureString("W", fMedium).Height Then x = m : y = 0 : DrawInterestAnalysis = True : Exit Function
                InterestHeader(g, fBSmall, Brushes.Black, li(m).LenderName, exportFile)
                For n = y To UBound(li(m).intRecs) - 1
                    ' A page break inside a section saves m and n. The next call redraws that
                    ' lender's header and then continues at record n.
                    If nvCursor > nvPageSize.Height - 100 - g.MeasureString("W", fMedium).Height Then x = m : y = n : DrawInterestAnalysis = True : Exit Function
                    InterestRecord(g, fSmall, Brushes.Black, li(m).intRecs(n), exportFile)
                Next
                ' Later lenders start from their first record. The bold total row is drawn only
                ' after all of a lender's loan rows are done.
                y = 0
                InterestRecord(g, fBSmall, Brushes.Black, li(m).intRecs(UBound(li(m).intRecs)), exportFile)
            Next
        Else
            ' Export writes every section with no paging and no Graphics, and nvCurrentPage is
            ' left unchanged.
            ReportHeader(Nothing, svTitle, dtFirst, CStr(dtLast), exportFile)
            For m = 0 To z
                InterestHeader(g, fBSmall, Brushes.Black, li(m).LenderName, exportFile)
                For n = 0 To UBound(li(m).intRecs) - 1
                    InterestRecord(g, fSmall, Brushes.Black, li(m).intRecs(n), exportFile)
                Next
                InterestRecord(g, fBSmall, Brushes.Black, li(m).intRecs(UBound(li(m).intRecs)), exportFile)
            Next
        End If
    End Function
    ''' <summary>
    ''' Starts a lender section: a title band with the lender name, then seven column headings, or
    ''' three plain lines when exporting.
    ''' </summary>
    Private Sub InterestHeader(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal ld As String, Optional ByRef exportFile As StreamWriter = Nothing)
        Dim hTab, ht As Single

        If IsNothing(exportFile) Then
            ' Adds a 20-unit gap before each lender section. hTab is the height of the bold name
            ' line, which sets the title band.
            nvCursor += 20

            hTab = DrawString(ld, g, fBLarge, b, 65, nvCursor, 720, ftLeft)
            ht = Math.Max(DrawString("" & ControlChars.NewLine & "Borrower", g, f, b, MarginTop, nvCursor + hTab, 130, ftCenter), ht)
            ht = Math.Max(DrawString("" & ControlChars.NewLine & "Acct.", g, f, b, 180, nvCursor + hTab, 110, ftCenter), ht)
            ht = Math.Max(DrawString("Total" & ControlChars.NewLine & "Interest", g, f, b, 290, nvCursor + hTab, 102, ftCenter), ht)
            ht = Math.Max(DrawString("Earned" & ControlChars.NewLine & "Interest", g, f, b, 392, nvCursor + hTab, 102, ftCenter), ht)
            ht = Math.Max(DrawString("Unearned" & ControlChars.NewLine & "Interest", g, f, b, 494, nvCursor + hTab, 102, ftCenter), ht)
            ht = Math.Max(DrawString("" & ControlChars.NewLine & "Interest MTD", g, f, b, 596, nvCursor + hTab, 102, ftCenter), ht)
            ht = Math.Max(DrawString("" & ControlChars.NewLine & "Interest YTD", g, f, b, 698, nvCursor + hTab, 102, ftCenter), ht)

            ' This header also swaps pTick to solid black for its borders, then back to dashed
            ' gray for the rows.
            If pTick IsNot Nothing Then pTick.Dispose()
            pTick = New System.Drawing.Pen(Color.Black) : pTick.DashStyle = Drawing2D.DashStyle.Solid
            DrawTick(g, MarginTop, nvCursor, hTab + ht)
            DrawTick(g, 180, nvCursor + hTab, ht)
            DrawTick(g, 290, nvCursor + hTab, ht)
            DrawTick(g, 392, nvCursor + hTab, ht)
            DrawTick(g, 494, nvCursor + hTab, ht)
            DrawTick(g, 596, nvCursor + hTab, ht)
            DrawTick(g, 698, nvCursor + hTab, ht)
            DrawTick(g, 800, nvCursor, hTab + ht)
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
            g.DrawLine(pTick, MarginTop, nvCursor + hTab, 800, nvCursor + hTab)
            g.DrawLine(pTick, MarginTop, nvCursor + hTab + ht, 800, nvCursor + hTab + ht)
            nvCursor += (hTab + ht)

            pTick.Dispose()
            pTick = New System.Drawing.Pen(Color.Gray) : pTick.DashStyle = Drawing2D.DashStyle.Dash
        Else
            ' The export writes a blank line, the lender name, and then a header row of quoted
            ' column names.
            exportFile.WriteLine()
            exportFile.WriteLine(ld)
            exportFile.WriteLine("""Borrower"",""Acct"",""TotalInt"",""Earned"",""Unearned"",""MTD"",""YTD""")
        End If
    End Sub
#End Region

End Module
