Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports Moneylender_Professional.MLP2

Partial Public Module Reporting

    ' Page Setup

    ' Loan Detail Report Variables

    ' Payment Note Line Variables


    ''' <summary>
    ''' Draws one payment row with a rate column at 605–670 and the description at 670–800. nvLH
    ''' ends up as the height of the tallest wrapped cell, and every tick and the cursor step use
    ''' it. This adds to nvTotals, so that array must already have been allocated by ReDim.
    ''' </summary>
    Private Sub DrawPaymentNote(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush,
                                ByVal pmt As Payment, ByVal ln As Loan)
        '  This routine draws a single line of the payment note, and increments the
        ' class variable nvCursor by the height of one line of the field that had
        ' the most lines in the text due to wrapping.
        Dim nvLH As Single = 0

        'Print Date Applied
        nvLH = Math.Max(DrawString(FormatDateTime(pmt.Item("DateApplied"), DateFormat.ShortDate), g, f, b, MarginTop, nvCursor, 65, ftLeft), nvLH)
        'Print Date Received
        nvLH = Math.Max(DrawString(FormatDateTime(pmt.Item("DateReceived"), DateFormat.ShortDate), g, f, b, 115, nvCursor, 65, ftLeft), nvLH)
        'Print Payment Status
        If pmt.Item("PrincipalOnly") = PaymentTypes.Principal_Payment Then
            ' Principal-only payments are not checked for lateness. Payment types other than the
            ' four named here leave this column empty.
            nvLH = Math.Max(DrawString("PNPL", g, f, bBlue, 180, nvCursor, 35, ftCenter), nvLH)
        ElseIf pmt.Item("PrincipalOnly") = PaymentTypes.Regular_Payment _
        Or pmt.Item("PrincipalOnly") = PaymentTypes.Interest_Only_Payment _
        Or pmt.Item("PrincipalOnly") = PaymentTypes.Interest_Strict Then
            ' Number of days from DateApplied to DateReceived. It is negative when the payment was
            ' received before the applied date, which falls into OK.
            Dim nvPayTaken As Long
            nvPayTaken = DateDiff(DateInterval.Day, pmt.Item("DateApplied"), pmt.Item("DateReceived"))
            ' The branches are tested in order and the first match wins. With GracePeriod = 5: 0–5
            ' days gives OK, 6–30 gives LATE, 31–59 gives 30, 60–89 gives 60, and so on up to
            ' 180+.
            If nvPayTaken < ln.GracePeriod + 1 Then
                nvLH = Math.Max(DrawString("OK", g, f, bGreen, 180, nvCursor, 35, ftCenter), nvLH)
            ElseIf nvPayTaken >= ln.GracePeriod + 1 AndAlso nvPayTaken <= 30 Then
                nvLH = Math.Max(DrawString("LATE", g, f, bOrange, 180, nvCursor, 35, ftCenter), nvLH)
            ElseIf nvPayTaken >= 30 AndAlso nvPayTaken <= 59 Then
                ' Thirty days or fewer are caught by the branches above, so this bucket shows
                ' 31–59 days.
                nvLH = Math.Max(DrawString(30, g, f, bOrange, 180, nvCursor, 35, ftCenter), nvLH)
            ElseIf nvPayTaken >= 60 AndAlso nvPayTaken <= 89 Then
                nvLH = Math.Max(DrawString(60, g, f, bOrange, 180, nvCursor, 35, ftCenter), nvLH)
            ElseIf nvPayTaken >= 90 AndAlso nvPayTaken <= 119 Then
                ' From 90 days the colour changes to red, and from 120 days to dark red.
                nvLH = Math.Max(DrawString(90, g, f, bRed, 180, nvCursor, 35, ftCenter), nvLH)
            ElseIf nvPayTaken >= 120 AndAlso nvPayTaken <= 149 Then
                nvLH = Math.Max(DrawString(120, g, f, bDarkRed, 180, nvCursor, 35, ftCenter), nvLH)
            ElseIf nvPayTaken >= 150 AndAlso nvPayTaken <= 179 Then
                nvLH = Math.Max(DrawString(150, g, f, bDarkRed, 180, nvCursor, 35, ftCenter), nvLH)
            ElseIf nvPayTaken > 179 Then
                nvLH = Math.Max(DrawString("180+", g, f, bDarkRed, 180, nvCursor, 35, ftCenter), nvLH)
            Else
                nvLH = Math.Max(DrawString("ERR", g, f, b, 180, nvCursor, 35, ftCenter), nvLH)
            End If
        End If
        'Print Amount
        nvLH = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(pmt.Item("Amount"), Config.CurrencyPrecision), g, f, b, 215, nvCursor, 97.5, ftRight), nvLH)
        'Print Principal
        nvLH = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(pmt.Item("Principal"), Config.CurrencyPrecision), g, f, b, 312.5, nvCursor, 97.5, ftRight), nvLH)
        'Print Interest
        nvLH = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(pmt.Item("Interest"), Config.CurrencyPrecision), g, f, b, 410, nvCursor, 97.5, ftRight), nvLH)
        'Print Balance
        nvLH = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(pmt.Item("Balance"), Config.CurrencyPrecision), g, f, b, 507.5, nvCursor, 97.5, ftRight), nvLH)
        'Print Note Rate
        nvLH = Math.Max(DrawString(FormatNumber(pmt.Item("Rate"), Config.RatePrecision) & "%", g, f, b, 605, nvCursor, 65, ftRight), nvLH)
        'Print Description
        nvLH = Math.Max(DrawString(pmt.Item("Description"), g, f, b, 670, nvCursor, 130, ftLeft), nvLH)

        'Draw verticals
        DrawTick(g, MarginTop, nvCursor, nvLH) 'Draw left page margin
        DrawTick(g, 115, nvCursor, nvLH) 'Draw Between DateApplied and DateReceived
        DrawTick(g, 180, nvCursor, nvLH) 'Draw Between DateReceived and Pmt Stat
        DrawTick(g, 215, nvCursor, nvLH) 'Draw Between PmtStat and Amount
        DrawTick(g, 312.5, nvCursor, nvLH) 'Between Amount and Principal
        DrawTick(g, 410, nvCursor, nvLH) 'Between Principal and Interest
        DrawTick(g, 507.5, nvCursor, nvLH) 'Between Interest and Balance
        DrawTick(g, 605, nvCursor, nvLH) 'Between Balance and Note Rate
        DrawTick(g, 670, nvCursor, nvLH) 'Between Note Rate and Description
        DrawTick(g, 800, nvCursor, nvLH) 'Draw Right Page Margin

        'Redraw solid line to hide gaps in long verticals
        nvCursor += nvLH 'Move cursor down by the height of the payment record (nvLH)
        ' The cursor has already moved past the row, so this line becomes the row's bottom border.
        g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)

        'Totals
        nvTotals(0) += pmt.Item("Amount")       'Payment Total
        nvTotals(1) += pmt.Item("Principal")    'Principal Total
        nvTotals(2) += pmt.Item("Interest")     'Interest Total

    End Sub

    ''' <summary>
    ''' Works from the nvTotals passed in, which hides the module field of the same name. The cursor
    ''' advances by the footer height, just as it does for a row.
    ''' </summary>
    Private Sub PaymentNoteFooter(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal nvTotals() As Double)
        '  This routine uses the totals array to print the totals for the financial fields.
        Dim nvLH As Single = 0

        'Print Footer Text
        nvLH = Math.Max(DrawString("Totals", g, f, b, MarginTop, nvCursor, 65, ftLeft), nvLH)
        ' Placeholders hold the column layout for fields that have no total.
        nvLH = Math.Max(DrawString("- -", g, f, b, 115, nvCursor, 65, ftCenter), nvLH)
        nvLH = Math.Max(DrawString("- -", g, f, bBlue, 180, nvCursor, 35, ftCenter), nvLH)
        'Print Payment Total
        nvLH = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(nvTotals(0), Config.CurrencyPrecision), g, f, b, 215, nvCursor, 97.5, ftRight), nvLH)
        'Print Principal Total
        nvLH = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(nvTotals(1), Config.CurrencyPrecision), g, f, b, 312.5, nvCursor, 97.5, ftRight), nvLH)
        'Print Interest Total
        nvLH = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(nvTotals(2), Config.CurrencyPrecision), g, f, b, 410, nvCursor, 97.5, ftRight), nvLH)
        'Print Balance - Null with Current Balance printed at top
        nvLH = Math.Max(DrawString("- -", g, f, b, 507.5, nvCursor, 97.5, ftCenter), nvLH)
        'Print Note Rate Null
        nvLH = Math.Max(DrawString("- -", g, f, b, 605, nvCursor, 65, ftCenter), nvLH)
        'Print Description Null
        nvLH = Math.Max(DrawString("- -", g, f, b, 670, nvCursor, 130, ftCenter), nvLH)

        'Draw verticals
        DrawTick(g, MarginTop, nvCursor, nvLH) 'Draw left page margin
        DrawTick(g, 115, nvCursor, nvLH) 'Draw Between DateApplied and DateReceived
        DrawTick(g, 180, nvCursor, nvLH) 'Draw Between DateReceived and Pmt Stat
        DrawTick(g, 215, nvCursor, nvLH) 'Draw Between PmtStat and Amount
        DrawTick(g, 312.5, nvCursor, nvLH) 'Between Amount and Principal
        DrawTick(g, 410, nvCursor, nvLH) 'Between Principal and Interest
        DrawTick(g, 507.5, nvCursor, nvLH) 'Between Interest and Balance
        DrawTick(g, 605, nvCursor, nvLH) 'Between Balance and Note Rate
        DrawTick(g, 670, nvCursor, nvLH) 'Between Note Rate and Description
        DrawTick(g, 800, nvCursor, nvLH) 'Draw Right Page Margin

        'Redraw solid line to hide gaps in long verticals
        nvCursor += nvLH 'Move cursor down by the height of the payment record (nvLH)
        g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)

    End Sub


    ''' <summary>
    ''' Prints one page per call and returns True while payments remain. The cursor, page number,
    ''' next record index and totals are module variables that carry over from one call to the next.
    ''' </summary>
    Public Function DrawLoanDetailNoRates(ByVal g As Graphics, ByVal svTitle As String, ByVal ln As Loan, ByVal bwr As Borrower, ByVal pmts() As LoanObject, ByVal nvRegPmt As Double, ByVal dtStart As Date, ByVal dtFinish As Date) As Boolean

        Dim blnMorePages As Boolean = False
        Initialize("Verdana")
        'Initialize totals
        If nvCurrentPage = 0 Then
            ' ReDim gives three elements, 0 to 2, for amount, principal and interest. It runs only
            ' before the first page, so totals keep adding up across pages.
            ReDim nvTotals(2)
            nvTotals.Initialize()
        End If
        'Increment page number
        nvCurrentPage += 1

        'Print Header
        ReportHeader(g, svTitle, dtStart, dtFinish, Nothing)

        'Print Loan Header
        If nvCurrentRecord < 1 Then LoanHeader(g, fMedium, Brushes.Black, ln, bwr, nvRegPmt, dtStart, dtFinish, Nothing)

        'Print PmtHeader
        PaymentHeaderNoRates(g, fBSmall, Brushes.Black)

        'Print Each Payment
        For iCounter As Integer = nvCurrentRecord To UBound(pmts)
            'Catch page overflow
            If nvCursor > nvPageSize.Height - MarginTop - g.MeasureString("W", fMedium).Height Then
                ' The payment at iCounter is not drawn on this page. Saving its index makes the
                ' next call start with it, so no row is skipped or printed twice.
                blnMorePages = True
                nvCurrentRecord = iCounter
                Return blnMorePages
            End If
            ' Only payments dated within dtStart to dtFinish that PaymentCounts accepts are drawn
            ' and totalled. With And rather than AndAlso, PaymentCounts runs for every payment,
            ' even those outside the date range.
            Dim pmt As Payment = pmts(iCounter)
            If pmt.Item("DateApplied").Date >= dtStart.Date _
            And pmt.Item("DateApplied").Date <= dtFinish.Date _
            And PaymentCounts(pmt) Then
                DrawPaymentNoRates(g, fSmall, Brushes.Black, pmt, ln)
            End If
        Next
        ' This is reached only when the loop finishes, so the footer prints on the last page
        ' alone, with totals gathered over all pages.
        PaymentNoRatesFooter(g, fBSmall, Brushes.Black, nvTotals)
        Return blnMorePages

    End Function

    ''' <summary>
    ''' Draws the column headers and sets pTick, so it must run before any row or footer on each
    ''' page. MarginTop also serves as the left edge x = 50, so changing it moves the whole table
    ''' sideways. Columns are laid end to end, for example 215 + 97.5 = 312.5, and the same x values
    ''' must be kept in the row and footer routines.
    ''' </summary>
    Private Sub PaymentHeaderNoRates(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush)

        '50            115           180           215       312.5          410        507.5          605         800  Vertical Position Guides

        'Create Bold Font
        Dim fO As New Font(f, FontStyle.Bold)
        'Set up loop variables
        Dim nvLH As Single = 0
        'Print Header
        g.DrawLine(Pens.Black, MarginTop, nvCursor, 800, nvCursor)

        'Print Column Headers
        nvLH = Math.Max(DrawString("Date" & vbCrLf & "Applied", g, fO, b, MarginTop, nvCursor, 65, ftCenter), nvLH)
        nvLH = Math.Max(DrawString("Date" & vbCrLf & "Received", g, fO, b, 115, nvCursor, 65, ftCenter), nvLH)
        nvLH = Math.Max(DrawString("Pmt" & vbCrLf & "Stat", g, fO, b, 180, nvCursor, 35, ftCenter), nvLH)
        nvLH = Math.Max(DrawString("Payment" & vbCrLf & "Amount", g, fO, b, 215, nvCursor, 97.5, ftCenter), nvLH)
        ' The leading line break puts one-word headings on the same lower line as the two-line
        ' headings beside them.
        nvLH = Math.Max(DrawString(vbCrLf & "Principal", g, fO, b, 312.5, nvCursor, 97.5, ftCenter), nvLH)
        nvLH = Math.Max(DrawString(vbCrLf & "Interest", g, fO, b, 410, nvCursor, 97.5, ftCenter), nvLH)
        nvLH = Math.Max(DrawString("Loan" & vbCrLf & "Balance", g, fO, b, 507.5, nvCursor, 97.5, ftCenter), nvLH)
        nvLH = Math.Max(DrawString(vbCrLf & "Description", g, fO, b, 605, nvCursor, 195, ftCenter), nvLH)
        fO.Dispose()

        'Prepare pen for ticks
        If pTick IsNot Nothing Then pTick.Dispose()
        pTick = New Pen(Color.Black)
        ' A solid pen for the header borders.
        pTick.DashStyle = Drawing2D.DashStyle.Solid
        'Draw verticals
        DrawTick(g, MarginTop, nvCursor, nvLH) 'Draw left page margin
        DrawTick(g, 115, nvCursor, nvLH) 'Draw Between DateApplied and DateReceived
        DrawTick(g, 180, nvCursor, nvLH) 'Draw Between DateReceived and Pmt Stat
        DrawTick(g, 215, nvCursor, nvLH) 'Draw Between PmtStat and Amount
        DrawTick(g, 312.5, nvCursor, nvLH) 'Between Amount and Principal
        DrawTick(g, 410, nvCursor, nvLH) 'Between Principal and Interest
        DrawTick(g, 507.5, nvCursor, nvLH) 'Between Interest and Balance
        DrawTick(g, 605, nvCursor, nvLH) 'Between Balance and Description
        DrawTick(g, 800, nvCursor, nvLH) 'Draw Right Page Margin

        'Redraw solid line to hide gaps in long verticals
        nvCursor += nvLH 'Move cursor down by the height of the payment record (nvLH)
        g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)

        'Prepare gray dashed pen for lines between records
        pTick.Dispose()
        pTick = New Pen(Color.Gray)
        ' Rows and the footer pick up this gray dashed pen as their bottom border.
        pTick.DashStyle = Drawing2D.DashStyle.Dash

    End Sub
    ''' <summary>
    ''' Same as DrawPaymentNote but without the rate column. The description runs from 605 to 800
    ''' (195 wide) to match PaymentHeaderNoRates.
    ''' </summary>
    Private Sub DrawPaymentNoRates(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal pmt As Payment, ByVal ln As Loan)
        '  This routine draws a single line of the payment note, and increments the
        ' class variable nvCursor by the height of one line of the field that had
        ' the most lines in the text due to wrapping.
        Dim nvLH As Single = 0

        'Print Date Applied
        nvLH = Math.Max(DrawString(FormatDateTime(pmt.Item("DateApplied"), DateFormat.ShortDate), g, f, b, MarginTop, nvCursor, 65, ftLeft), nvLH)
        'Print Date Received
        nvLH = Math.Max(DrawString(FormatDateTime(pmt.Item("DateReceived"), DateFormat.ShortDate), g, f, b, 115, nvCursor, 65, ftLeft), nvLH)
        'Print Payment Status
        If pmt.Item("PrincipalOnly") = PaymentTypes.Principal_Payment Then
            nvLH = Math.Max(DrawString("PNPL", g, f, bBlue, 180, nvCursor, 35, ftCenter), nvLH)
        ElseIf pmt.Item("PrincipalOnly") = PaymentTypes.Regular_Payment _
        Or pmt.Item("PrincipalOnly") = PaymentTypes.Interest_Only_Payment _
        Or pmt.Item("PrincipalOnly") = PaymentTypes.Interest_Strict Then
            Dim nvPayTaken As Long
            ' Same day count and lateness buckets as DrawPaymentNote: a negative count shows OK,
            ' and the branch order decides each status.
            nvPayTaken = DateDiff(DateInterval.Day, pmt.Item("DateApplied"), pmt.Item("DateReceived"))
            If nvPayTaken < ln.GracePeriod + 1 Then
                nvLH = Math.Max(DrawString("OK", g, f, bGreen, 180, nvCursor, 35, ftCenter), nvLH)
            ElseIf nvPayTaken >= ln.GracePeriod + 1 AndAlso nvPayTaken <= 30 Then
                nvLH = Math.Max(DrawString("LATE", g, f, bOrange, 180, nvCursor, 35, ftCenter), nvLH)
            ElseIf nvPayTaken >= 30 AndAlso nvPayTaken <= 59 Then
                nvLH = Math.Max(DrawString(30, g, f, bOrange, 180, nvCursor, 35, ftCenter), nvLH)
            ElseIf nvPayTaken >= 60 AndAlso nvPayTaken <= 89 Then
                nvLH = Math.Max(DrawString(60, g, f, bOrange, 180, nvCursor, 35, ftCenter), nvLH)
            ElseIf nvPayTaken >= 90 AndAlso nvPayTaken <= 119 Then
                nvLH = Math.Max(DrawString(90, g, f, bRed, 180, nvCursor, 35, ftCenter), nvLH)
            ElseIf nvPayTaken >= 120 AndAlso nvPayTaken <= 149 Then
                nvLH = Math.Max(DrawString(120, g, f, bDarkRed, 180, nvCursor, 35, ftCenter), nvLH)
            ElseIf nvPayTaken >= 150 AndAlso nvPayTaken <= 179 Then
                nvLH = Math.Max(DrawString(150, g, f, bDarkRed, 180, nvCursor, 35, ftCenter), nvLH)
            ElseIf nvPayTaken > 179 Then
                nvLH = Math.Max(DrawString("180+", g, f, bDarkRed, 180, nvCursor, 35, ftCenter), nvLH)
            Else
                nvLH = Math.Max(DrawString("ERR", g, f, b, 180, nvCursor, 35, ftCenter), nvLH)
            End If
        End If
        'Print Amount
        nvLH = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(pmt.Item("Amount"), Config.CurrencyPrecision), g, f, b, 215, nvCursor, 97.5, ftRight), nvLH)
        'Print Principal
        nvLH = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(pmt.Item("Principal"), Config.CurrencyPrecision), g, f, b, 312.5, nvCursor, 97.5, ftRight), nvLH)
        'Print Interest
        nvLH = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(pmt.Item("Interest"), Config.CurrencyPrecision), g, f, b, 410, nvCursor, 97.5, ftRight), nvLH)
        'Print Balance
        nvLH = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(pmt.Item("Balance"), Config.CurrencyPrecision), g, f, b, 507.5, nvCursor, 97.5, ftRight), nvLH)
        'Print Description
        nvLH = Math.Max(DrawString(pmt.Item("Description"), g, f, b, 605, nvCursor, 195, ftLeft), nvLH)

        'Draw verticals
        DrawTick(g, MarginTop, nvCursor, nvLH) 'Draw left page margin
        DrawTick(g, 115, nvCursor, nvLH) 'Draw Between DateApplied and DateReceived
        DrawTick(g, 180, nvCursor, nvLH) 'Draw Between DateReceived and Pmt Stat
        DrawTick(g, 215, nvCursor, nvLH) 'Draw Between PmtStat and Amount
        DrawTick(g, 312.5, nvCursor, nvLH) 'Between Amount and Principal
        DrawTick(g, 410, nvCursor, nvLH) 'Between Principal and Interest
        DrawTick(g, 507.5, nvCursor, nvLH) 'Between Interest and Balance
        DrawTick(g, 605, nvCursor, nvLH) 'Between Balance and Description
        DrawTick(g, 800, nvCursor, nvLH) 'Draw Right Page Margin

        'Redraw solid line to hide gaps in long verticals
        nvCursor += nvLH 'Move cursor down by the height of the payment record (nvLH)
        ' This sits at the new cursor position, so it borders the bottom of the row just drawn.
        g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)

        'Totals
        nvTotals(0) += pmt.Item("Amount")       'Payment Total
        nvTotals(1) += pmt.Item("Principal")    'Principal Total
        nvTotals(2) += pmt.Item("Interest")     'Interest Total

    End Sub
    ''' <summary>
    ''' The footer for the layout without rates. Its x values must match PaymentHeaderNoRates, with
    ''' the description placeholder spanning 605–800.
    ''' </summary>
    Private Sub PaymentNoRatesFooter(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal nvTotals() As Double)
        '  This routine uses the totals array to print the totals for the financial fields.
        Dim nvLH As Single = 0

        'Print Footer Text
        nvLH = Math.Max(DrawString("Totals", g, f, b, MarginTop, nvCursor, 65, ftLeft), nvLH)
        nvLH = Math.Max(DrawString("- -", g, f, b, 115, nvCursor, 65, ftCenter), nvLH)
        nvLH = Math.Max(DrawString("- -", g, f, bBlue, 180, nvCursor, 35, ftCenter), nvLH)
        'Print Payment Total
        nvLH = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(nvTotals(0), Config.CurrencyPrecision), g, f, b, 215, nvCursor, 97.5, ftRight), nvLH)
        'Print Principal Total
        nvLH = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(nvTotals(1), Config.CurrencyPrecision), g, f, b, 312.5, nvCursor, 97.5, ftRight), nvLH)
        'Print Interest Total
        nvLH = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(nvTotals(2), Config.CurrencyPrecision), g, f, b, 410, nvCursor, 97.5, ftRight), nvLH)
        'Print Balance - Null with Current Balance printed at top
        nvLH = Math.Max(DrawString("- -", g, f, b, 507.5, nvCursor, 97.5, ftCenter), nvLH)
        'Print Description Null
        nvLH = Math.Max(DrawString("- -", g, f, b, 605, nvCursor, 195, ftCenter), nvLH)

        'Draw verticals
        DrawTick(g, MarginTop, nvCursor, nvLH) 'Draw left page margin
        DrawTick(g, 115, nvCursor, nvLH) 'Draw Between DateApplied and DateReceived
        DrawTick(g, 180, nvCursor, nvLH) 'Draw Between DateReceived and Pmt Stat
        DrawTick(g, 215, nvCursor, nvLH) 'Draw Between PmtStat and Amount
        DrawTick(g, 312.5, nvCursor, nvLH) 'Between Amount and Principal
        DrawTick(g, 410, nvCursor, nvLH) 'Between Principal and Interest
        DrawTick(g, 507.5, nvCursor, nvLH) 'Between Interest and Balance
        DrawTick(g, 605, nvCursor, nvLH) 'Between Balance and Description
        DrawTick(g, 800, nvCursor, nvLH) 'Draw Right Page Margin

        'Redraw solid line to hide gaps in long verticals
        nvCursor += nvLH 'Move cursor down by the height of the payment record (nvLH)
        g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)

    End Sub

End Module
