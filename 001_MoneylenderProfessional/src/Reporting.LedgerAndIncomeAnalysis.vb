' Builds two paged reports: a principal balance ledger for one loan, and an income analysis per
' lender over a date range. Each report is either drawn onto a Graphics page or written as
' comma-separated text to an export stream. Both functions do their gathering only when
' nvCurrentPage is 0 and keep the results in module-level arrays (legrecs, lds) and position
' counters (nvCurrentRecord, x, y, z), so later calls only resume drawing where the previous page
' stopped. When printing, a True result means the page filled before the data ran out and the
' caller should request another page. The export path writes everything in one call and leaves the
' page counter untouched.
Option Explicit On

Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Module Reporting
#Region "Member Constants"
#End Region

#Region "Member Variables/Objects"

    'PBL
    'IA
#End Region

#Region "Principal Balance Ledger"
    ''' <summary>
    ''' Ledger amounts are positive when they reduce principal and negative when they add to it, and
    ''' each row's balance is the running total of those amounts subtracted from zero. Rows are
    ''' built once, then printed across as many calls as the page height requires.
    ''' </summary>
    Public Function DrawPrincipalBalanceLedger(ByVal g As Graphics, ByVal svTitle As String, ByVal ln As MLP2.Loan, ByVal pmts As MLP2.LoanObject(), Optional ByRef ExportFile As System.IO.StreamWriter = Nothing) As Boolean
        Dim reportIncomplete As Boolean = False

        Initialize("Verdana")

        If nvCurrentPage = 0 Then
            'Calculate some variables
            nvTotalDisbursed = 0 : nvTotalRepaid = 0 'In case of refresh
            ' The chosen field also becomes each row's RecordDate, so under the accrual method
            ' rows are dated and ordered by when payments were applied rather than received.
            Dim svSortField As String = "DateReceived"
            'PBL
            If MLP2.Config.AccrualMethod Then svSortField = "DateApplied"
            ' The opening row carries minus Principal, so subtracting it in the balance loop below
            ' lifts the balance from 0 to Principal; the balance passed here is overwritten there
            ' anyway.
            Dim lrs As LedgerRecord() = {New LedgerRecord(CDate(ln("FirstInterest")), -1 * ln("Principal"), ln("Principal"), "Original Loan Amount")}
            nvTotalDisbursed += ln("Principal")
            legrecs = {}
            Dim lr As LedgerRecord
            For k As Integer = 0 To pmts.Length - 1
                'Payments
                lr = Nothing
                ' A payment whose principal part is zero produces no row, but its Amount still
                ' appears in the description of rows that are produced.
                If pmts(k)("PrincipalOnly") = MLP2.PaymentTypes.Regular_Payment And pmts(k)("Principal") <> 0 Then
                    nvTotalRepaid += pmts(k)("Principal")
                    lr = New LedgerRecord(pmts(k).Item(svSortField), pmts(k)("Principal"), 0, "Payment of " & MLP2.Config.CurrencyChar & FormatNumber(pmts(k)("Amount"), MLP2.Config.CurrencyPrecision) & IIf(pmts(k)("Description").Length > 0, " (" & pmts(k)("Description") & ")", ""))
                End If
                'Principal-only Payments
                If pmts(k)("PrincipalOnly") = MLP2.PaymentTypes.Principal_Payment And pmts(k)("Principal") <> 0 Then
                    nvTotalRepaid += pmts(k)("Principal")
                    lr = New LedgerRecord(pmts(k).Item(svSortField), pmts(k)("Principal"), 0, "Principal Payment of " & MLP2.Config.CurrencyChar & FormatNumber(pmts(k)("Amount"), MLP2.Config.CurrencyPrecision) & IIf(pmts(k)("Description").Length > 0, " (" & pmts(k)("Description") & ")", ""))
                End If
                'Principal Disbursals or Adjustments
                If pmts(k)("PrincipalOnly") = MLP2.PaymentTypes.Principal_Disbursal_Or_Adjustment And pmts(k)("Amount") <> 0 Then
                    ' The stored Amount is negated, so a positive Amount (money lent out) becomes
                    ' a negative ledger amount that raises the balance. For example, Amount 500
                    ' gives amt -500, which adds 500 to nvTotalDisbursed, while Amount -200 gives
                    ' amt 200, counted as repaid.
                    Dim amt As Double = -1 * pmts(k)("Amount")
                    If amt > 0 Then
                        nvTotalRepaid += amt
                    Else
                        nvTotalDisbursed -= amt
                    End If
                    Dim svDescription As String = IIf(amt > 0, "Principal Adjustment", "Principal Disbursed")
                    lr = New LedgerRecord(pmts(k).Item(svSortField), CDec(amt), 0, svDescription & IIf(pmts(k)("Description").Length > 0, " (" & pmts(k)("Description") & ")", ""))
                End If
                'Add new LedgerRecord if defined
                If Not IsNothing(lr) Then
                    ' Grows the array by one slot and fills the new last slot; lrs always starts
                    ' with the opening row, so it is never empty.
                    ReDim Preserve lrs(lrs.Length)
                    lrs(lrs.Length - 1) = lr
                End If
            Next
            ' Ordering comes from LedgerRecord's own comparison. The month-filling loop below only
            ' moves forward, so it needs the rows in ascending date order.
            Array.Sort(lrs)
            Dim dtFirstDate As Date = ln("FirstInterest")
            ' The counter starts on the 1st of the first-interest month, so no beginning-balance
            ' row is made for that month itself.
            Dim dtCounter As Date = New Date(dtFirstDate.Year, dtFirstDate.Month, 1)
            Dim dtSearch As Date = dtCounter
            Dim dcBalance As Decimal = 0
            For k As Integer = 0 To lrs.Length - 1
                'First we have to go through and add balances for any 1st of the months without activity but before lastdate
                dtSearch = New Date(lrs(k).RecordDate.Year, lrs(k).RecordDate.Month, 1)
                ' Example: first interest 15 Jan, next row dated 10 Mar. The counter sits at 1
                ' Jan, the search date is 1 Mar, and rows for 1 Feb and 1 Mar are added carrying
                ' the balance as it stood before the March row. Rows in a month already reached
                ' add no filler.
                If dtSearch > dtCounter Then
                    While dtCounter < dtSearch
                        dtCounter = dtCounter.AddMonths(1)
                        AddLedgerRecord(New LedgerRecord(dtCounter, 0, dcBalance, MonthName(dtCounter.Month) & " " & dtCounter.Year & " Beginning Balance"))
                    End While
                End If
                ' Running balance: each row's amount is subtracted and the result stored on the
                ' row before it is appended.
                dcBalance -= lrs(k).Amount
                lrs(k).Balance = dcBalance
                AddLedgerRecord(lrs(k))
            Next
            'Initial column widths; if we have room to put more columns in... we can add that logic here
            ReDim nvColWidths(5) 'description could probably use more room, but it should wrap properly in the even of many lines
            nvColWidths(0) = 80 : nvColWidths(1) = 100 : nvColWidths(2) = 100 : nvColWidths(3) = 130 : nvColWidths(4) = 340
        End If
        ' A Nothing export stream means print preview or printing: draw one page and report
        ' whether more remain.
        If IsNothing(ExportFile) Then
            nvCurrentPage += 1
            ReportHeader(g, svTitle)
            ' The column header is drawn only on the page that starts at the first row.
            If nvCurrentRecord < 1 Then LedgerRecord.DrawHeader(g, fMedium, Brushes.Black)
            For k As Integer = nvCurrentRecord To UBound(legrecs)
                ' Stops when one more line of fMedium would cross the bottom margin, saving the
                ' row index so the next call starts there.
                If nvCursor > nvPageSize.Height - Reporting.MarginTop - g.MeasureString("W", Reporting.fMedium).Height Then
                    reportIncomplete = True
                    nvCurrentRecord = k
                    ' Jumping to the return skips the summation, so totals appear only on the page
                    ' that finishes the rows.
                    GoTo lblDrawPrincipalBalanceLedger
                End If
                legrecs(k).Draw(g, Reporting.fMedium, Brushes.Black)
            Next
            LedgerRecord.DrawSummation(nvTotalDisbursed, nvTotalRepaid, g, Reporting.fBMedium, Brushes.Black)
        Else
            ReportHeader(g, svTitle, , , ExportFile)
            LedgerRecord.WriteHeader(ExportFile)
            ' Export writes every row from index 0, regardless of where printing had reached.
            For k As Integer = 0 To UBound(legrecs)
                legrecs(k).Write(ExportFile)
            Next
        End If
lblDrawPrincipalBalanceLedger:
        Return reportIncomplete
    End Function

    ''' <summary>
    ''' Appends to the module-level legrecs, which the ledger function empties on its first page so
    ''' that a refresh does not duplicate rows.
    ''' </summary>
    Private Sub AddLedgerRecord(ByVal lr As LedgerRecord)
        ReDim Preserve legrecs(legrecs.Length)
        legrecs(legrecs.Length - 1) = lr
    End Sub
#End Region

#Region "Income Analysis"
    ''' <summary>
    ''' Sums counted payments into monthly buckets per lender, adds a total row for each lender, and
    ''' builds a final "Portfolio Total" section from all lenders. It then prints or exports one
    ''' section per lender.
    ''' </summary>
    Public Function DrawIncomeAnalysis(ByVal g As Graphics, ByVal svTitle As String, ByVal pfl As MLP2.Portfolio, ByVal dtStart As Date, ByVal dtFinish As Date, Optional ByRef ExportFile As System.IO.StreamWriter = Nothing) As Boolean
        Initialize("Verdana")
        ' DateDiff counts month boundaries crossed, so 31 Jan to 1 Feb gives 1. That makes
        ' nvMonths + 1 buckets (indexes 0 to nvMonths), with index nvMonths + 1 reserved for the
        ' totals row.
        Dim nvMonths As Integer = DateDiff(DateInterval.Month, dtStart, dtFinish)
        If nvCurrentPage = 0 Then
            Dim ll As MLP2.LoanObject() = pfl.SortRecords(MLP2.MLP2ObjectTypes.Lender)
            'Create Income Analysis lenders array
            z = UBound(ll) + 1
            ReDim lds(UBound(ll) + 1)
            lds(UBound(lds)) = New LenderData
            lds(UBound(lds)).LenderName = "Portfolio Total"
            ReDim lds(UBound(lds)).lt(nvMonths + 1)
            For j As Integer = 0 To UBound(lds(UBound(lds)).lt)
                lds(UBound(lds)).lt(j) = New LenderTotal
            Next
            For k As Integer = 0 To UBound(ll)
                lds(k) = New LenderData
                lds(k).LenderName = ll(k).ToString
                ReDim lds(k).lt(nvMonths + 1)
                For l As Integer = 0 To UBound(lds(k).lt)
                    lds(k).lt(l) = New LenderTotal
                Next
                ' Loans are found by matching their subindex to the lender's ObjectID, and
                ' payments by matching the loan's ObjectID.
                For Each ln As MLP2.Loan In pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Loan, 1, ll(k).ObjectID)
                    Dim pmts As MLP2.LoanObject() = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Payment, 1, ln.ObjectID), rfs As MLP2.LoanObject() = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.LateFee, 1, ln.ObjectID)
                    For m As Integer = 0 To nvMonths
                        ' Bucket m runs from dtStart plus m months up to, but not including,
                        ' dtStart plus m + 1 months or the day after dtFinish, whichever is
                        ' earlier. The label ends on the day before. Times are
                        ' dropped, so the general format prints only the date.
                        Dim dtbegin As Date = DateAdd(DateInterval.Month, m, dtStart).Date, dtend As Date = DateAdd(DateInterval.Month, m + 1, dtStart).Date
                        ' Example: start 1 Jan, finish 31 Mar, so nvMonths is 2. The buckets are 1
                        ' Jan to before 1 Feb, 1 Feb to before 1 Mar, and 1 Mar to before 1 Apr.
                        ' The cap is 1 Apr (31 Mar plus one day), so the last bucket is unchanged
                        ' and labelled 3/1 to 3/31.
                        If dtend > dtFinish.Date.AddDays(1) Then dtend = dtFinish.Date.AddDays(1)
                        lds(k).lt(m).MonthString = FormatDateTime(dtbegin, DateFormat.ShortDate) & " to " & FormatDateTime(DateAdd(DateInterval.Day, -1, dtend), DateFormat.GeneralDate)
                        For n As Integer = 0 To pmts.GetUpperBound(0)
                            ' svDateField picks which payment date places it in a bucket, and
                            ' PaymentCounts decides whether the payment is included at all. Late
                            ' fees come from FeesRepaid and other fees from ThirdParty.
                            If pmts(n)(svDateField).Date >= dtbegin And pmts(n)(svDateField).Date < dtend And PaymentCounts(pmts(n)) Then
                                lds(k).lt(m).LateFees += pmts(n)("FeesRepaid")
                                lds(k).lt(m).Principal += pmts(n)("Principal")
                                lds(k).lt(m).TotalPaid += pmts(n)("Amount")
                                lds(k).lt(m).Interest += pmts(n)("Interest")
                                lds(k).lt(m).Fees += pmts(n)("ThirdParty")
                            End If
                        Next
                    Next
                Next
            Next
            'Loop through abve to add all of each lenders' data
            'Loop through lenders
            For k As Integer = 0 To UBound(ll)
                'Loop through months
                For m As Integer = 0 To nvMonths
                    ' Rolls each month into this lender's totals slot.
                    lds(k).lt(nvMonths + 1).Fees += lds(k).lt(m).Fees
                    lds(k).lt(nvMonths + 1).Interest += lds(k).lt(m).Interest
                    lds(k).lt(nvMonths + 1).LateFees += lds(k).lt(m).LateFees
                    lds(k).lt(nvMonths + 1).Principal += lds(k).lt(m).Principal
                    lds(k).lt(nvMonths + 1).TotalPaid += lds(k).lt(m).TotalPaid

                    ' Also rolls the same month into the portfolio section's matching month, so
                    ' portfolio months hold the sum across all lenders.
                    lds(UBound(lds)).lt(m).Fees += lds(k).lt(m).Fees
                    lds(UBound(lds)).lt(m).Interest += lds(k).lt(m).Interest
                    lds(UBound(lds)).lt(m).LateFees += lds(k).lt(m).LateFees
                    lds(UBound(lds)).lt(m).Principal += lds(k).lt(m).Principal
                    lds(UBound(lds)).lt(m).TotalPaid += lds(k).lt(m).TotalPaid
                Next
                ' The total label runs from dtStart to dtFinish.
                lds(k).lt(nvMonths + 1).MonthString = FormatDateTime(DateAdd(DateInterval.Month, 0, dtStart).Date, DateFormat.ShortDate) & " to " & FormatDateTime(dtFinish.Date, DateFormat.ShortDate)
            Next
            lds(UBound(lds)).lt(nvMonths + 1).MonthString = FormatDateTime(DateAdd(DateInterval.Month, 0, dtStart).Date, DateFormat.ShortDate) & " to " & FormatDateTime(dtFinish.Date, DateFormat.ShortDate)
            For k As Integer = 0 To nvMonths
                ' Every lender shares the same bucket bounds, so the portfolio month labels are
                ' copied from the first lender. The portfolio totals slot is then summed from its
                ' own months.
                lds(UBound(lds)).lt(k).MonthString = lds(0).lt(k).MonthString
                lds(UBound(lds)).lt(nvMonths + 1).Fees += lds(UBound(lds)).lt(k).Fees
                lds(UBound(lds)).lt(nvMonths + 1).Interest += lds(UBound(lds)).lt(k).Interest
                lds(UBound(lds)).lt(nvMonths + 1).LateFees += lds(UBound(lds)).lt(k).LateFees
                lds(UBound(lds)).lt(nvMonths + 1).Principal += lds(UBound(lds)).lt(k).Principal
                lds(UBound(lds)).lt(nvMonths + 1).TotalPaid += lds(UBound(lds)).lt(k).TotalPaid
            Next

            'counters for our location in the data
            x = 0 : y = 0
        End If
        If IsNothing(ExportFile) Then
            nvCurrentPage += 1
            ReportHeader(g, svTitle, dtStart, dtFinish)
            Dim bReportIncomplete As Boolean = False
            ' With a single lender the portfolio section would repeat it, so z drops to 0 and only
            ' that lender prints. The change persists for later pages.
            If z = 1 Then z = 0
            For m As Integer = x To z
                ' Uses a larger reserve than the per-row check, so a section header is not
                ' stranded at the page bottom. Breaking here resumes the next page at the start of
                ' section m.
                If nvCursor > nvPageSize.Height - 100 - 2 * g.MeasureString("W", fMedium).Height Then
                    x = m : y = 0 : bReportIncomplete = True
                    Exit For
                End If
                AnalysisHeader(g, fMedium, Brushes.Black, lds(m).LenderName)
                For n As Integer = y To nvMonths
                    ' Breaking mid-section saves both indexes. The next call draws the header for
                    ' lender m again and continues from month n.
                    If nvCursor > nvPageSize.Height - Reporting.MarginTop - g.MeasureString("W", Reporting.fMedium).Height Then
                        x = m : y = n : bReportIncomplete = True
                        Return bReportIncomplete
                    End If
                    AnalysisRecord(g, fMedium, Brushes.Black, lds(m).lt(n))
                Next : y = 0
                ' The totals row is drawn after the last month without its own page check.
                AnalysisRecord(g, fBMedium, Brushes.Black, lds(m).lt(nvMonths + 1))

            Next
            Return bReportIncomplete
        Else
            If z = 1 Then z = 0
            For m As Integer = x To z
                AnalysisHeader(g, fMedium, Brushes.Black, lds(m).LenderName, ExportFile)
                For n As Integer = y To nvMonths
                    AnalysisRecord(g, fMedium, Brushes.Black, lds(m).lt(n), ExportFile)
                Next : y = 0
                AnalysisRecord(g, fBMedium, Brushes.Black, lds(m).lt(nvMonths + 1), ExportFile)
                ' A blank line separates sections in the export, but none follows the last.
                If m < z Then ExportFile.WriteLine()
            Next
        End If
    End Function
    ''' <summary>
    ''' Draws a lender's section header: the name band, then a row of column headings boxed by solid
    ''' lines. It advances nvCursor past both and leaves pTick as a gray dashed pen for whatever
    ''' draws next.
    ''' </summary>
    Private Sub AnalysisHeader(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal ld As String, Optional ByRef ExportFile As System.IO.StreamWriter = Nothing)
        If IsNothing(ExportFile) Then
            nvCursor += 20 : Dim cursorOffset As Single, lineOffset As Single = 0
            ' DrawString's return is used as the height consumed, so the headings start below the
            ' name band.
            cursorOffset = DrawString(ld, g, fBLarge, b, 65, nvCursor, 720, ftLeft)
            ' A leading line break drops single-word headings to the second line, bottom-aligning
            ' them with the two-line headings. lineOffset keeps the tallest heading.
            lineOffset = Math.Max(DrawString(ControlChars.CrLf & "Date Span", g, f, b, Reporting.MarginTop, nvCursor + cursorOffset, 200, ftCenter), lineOffset)
            lineOffset = Math.Max(DrawString("Total" & ControlChars.CrLf & "Received", g, f, b, 250, nvCursor + cursorOffset, 110, ftCenter), lineOffset)
            lineOffset = Math.Max(DrawString(ControlChars.CrLf & "Principal", g, f, b, 360, nvCursor + cursorOffset, 110, ftCenter), lineOffset)
            lineOffset = Math.Max(DrawString(ControlChars.CrLf & "Interest", g, f, b, 470, nvCursor + cursorOffset, 110, ftCenter), lineOffset)
            lineOffset = Math.Max(DrawString("Late" & ControlChars.CrLf & "Fees", g, f, b, 580, nvCursor + cursorOffset, 110, ftCenter), lineOffset)
            lineOffset = Math.Max(DrawString("Other" & ControlChars.CrLf & "Fees", g, f, b, 690, nvCursor + cursorOffset, 110, ftCenter), lineOffset)

            'Drawing a border to show each column
            If pTick IsNot Nothing Then pTick.Dispose()
            pTick = New Pen(Color.Black)
            pTick.DashStyle = Drawing2D.DashStyle.Solid
            'Vertical lines
            DrawTick(g, MarginTop, nvCursor, cursorOffset + lineOffset)
            DrawTick(g, 250, nvCursor + cursorOffset, lineOffset)
            DrawTick(g, 360, nvCursor + cursorOffset, lineOffset)
            DrawTick(g, 470, nvCursor + cursorOffset, lineOffset)
            DrawTick(g, 580, nvCursor + cursorOffset, lineOffset)
            DrawTick(g, 690, nvCursor + cursorOffset, lineOffset)
            DrawTick(g, 800, nvCursor, cursorOffset + lineOffset)
            'Horizontal lines
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
            g.DrawLine(pTick, MarginTop, nvCursor + cursorOffset, 800, nvCursor + cursorOffset)
            g.DrawLine(pTick, MarginTop, nvCursor + cursorOffset + lineOffset, 800, nvCursor + cursorOffset + lineOffset)
            'Set nvCursor to current position and change cursor tick style
            nvCursor += cursorOffset + lineOffset
            ' Switches pTick to a gray dashed pen after the solid header box is finished.
            pTick.Dispose()
            pTick = New Pen(Color.Gray)
            pTick.DashStyle = Drawing2D.DashStyle.Dash
        Else
            ' The export writes the lender name on its own line, followed by a quoted CSV header
            ' row.
            ExportFile.WriteLine(ld)
            Dim Line As String = ""
            Line &= Chr(34) & "Date Span" & Chr(34) & ","
            Line &= Chr(34) & "Total Received" & Chr(34) & ","
            Line &= Chr(34) & "Principal" & Chr(34) & ","
            Line &= Chr(34) & "Interest" & Chr(34) & ","
            Line &= Chr(34) & "Late Fees" & Chr(34) & ","
            Line &= Chr(34) & "Other Fees" & Chr(34)
            ExportFile.WriteLine(Line)
        End If
    End Sub
#End Region

End Module
