' Draws a paginated loan-detail report onto a Graphics surface: DrawLoanDetail writes the report
' and loan headers, then one row per qualifying payment, and a totals footer once every payment
' has been placed. Each row helper writes its cells with DrawString, keeps the tallest cell
' height, draws ticks at the same x positions its header uses, then advances the shared nvCursor
' and rules a line beneath. Module state carries across calls: nvCurrentPage, nvCurrentRecord,
' nvCursor, the running nvTotals and the pTick pen, which PaymentHeader must swap before payment
' rows are drawn. The fee-record helpers use the same pattern with their own six-column layout.
Imports Moneylender_Professional.MLP2

Partial Public Module Reporting

    ''' <summary>
    ''' Writes one fee-record row in six columns whose left edges are MarginTop, 210, 350, 430, 540
    ''' and 660, closed by a tick at 800.
    ''' </summary>
    Private Sub DrawTPPayment(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal tpf As FeeRecord)
        Dim h As Single = 0
        ' DrawString returns the height its cell used, so the running maximum becomes the row
        ' height and one wrapped cell pushes the whole row down.
        h = Math.Max(DrawString(tpf.Tp, g, f, b, MarginTop, nvCursor, 150 + 10, ftLeft), h)
        h = Math.Max(DrawString(tpf.AccountNumber, g, f, b, 200 + 10, nvCursor, 130 + 10, ftLeft), h)
        h = Math.Max(DrawString(tpf.DateString, g, f, b, 340 + 10, nvCursor, 70 + 10, ftCenter), h)
        h = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(tpf.Amount, Config.CurrencyPrecision), g, f, b, 420 + 10, nvCursor, 100 + 10, ftRight), h)
        h = Math.Max(DrawString(tpf.Ln, g, f, b, 530 + 10, nvCursor, 110 + 10, ftLeft), h)
        h = Math.Max(DrawString(tpf.Split, g, f, b, 650 + 10, nvCursor, 130 + 10, ftLeft), h)

        ' Ticks are drawn after the text because their height depends on the final h.
        DrawTick(g, MarginTop, nvCursor, h)
        DrawTick(g, 200 + 10, nvCursor, h)
        DrawTick(g, 340 + 10, nvCursor, h)
        DrawTick(g, 420 + 10, nvCursor, h)
        DrawTick(g, 530 + 10, nvCursor, h)
        DrawTick(g, 650 + 10, nvCursor, h)
        DrawTick(g, 800, nvCursor, h)
        ' Moving the shared cursor down before ruling places the separator under the row, where
        ' the next row will start.
        nvCursor += h
        g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
    End Sub

    ''' <summary>
    ''' Only nvTotals(0) is read, shown under the amount column; this parameter hides the
    ''' module-level nvTotals inside the method.
    ''' </summary>
    Private Sub TPPaymentFooter(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal nvTotals() As Double)
        Dim h As Single = 0
        h = Math.Max(DrawString("Total", g, f, b, MarginTop, nvCursor, 150 + 10, ftLeft), h)
        h = Math.Max(DrawString("- - -", g, f, b, 200 + 10, nvCursor, 130 + 10, ftCenter), h)
        h = Math.Max(DrawString("- - -", g, f, bBlue, 340 + 10, nvCursor, 70 + 10, ftCenter), h)
        h = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(nvTotals(0), Config.CurrencyPrecision), g, f, b, 420 + 10, nvCursor, 100 + 10, ftRight), h)
        h = Math.Max(DrawString("- - -", g, f, b, 530 + 10, nvCursor, 110 + 10, ftCenter), h)
        h = Math.Max(DrawString("- - -", g, f, b, 650 + 10, nvCursor, 130 + 10, ftCenter), h)

        DrawTick(g, MarginTop, nvCursor, h)
        DrawTick(g, 200 + 10, nvCursor, h)
        DrawTick(g, 340 + 10, nvCursor, h)
        DrawTick(g, 420 + 10, nvCursor, h)
        DrawTick(g, 530 + 10, nvCursor, h)
        DrawTick(g, 650 + 10, nvCursor, h)
        DrawTick(g, 800, nvCursor, h)
        nvCursor += h
        g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
    End Sub


    ''' <summary>
    ''' Returns True when the page filled before every payment was placed; the caller then supplies
    ''' a new page and calls again, and drawing resumes at nvCurrentRecord. Returns False once the
    ''' footer has been drawn.
    ''' </summary>
    Public Function DrawLoanDetail(ByVal g As Graphics, ByVal svTitle As String, ByVal ln As Loan, ByVal bwr As Borrower, ByVal pmts() As LoanObject, ByVal nvRegPmt As Double, ByVal dtStart As Date, ByVal dtFinish As Date) As Boolean
        Dim moveOn As Boolean = False
        Initialize("Verdana")

        ' Totals are reset only before the first page, so sums keep accumulating across the pages
        ' of one report.
        If nvCurrentPage = 0 Then ' first page!
            ReDim nvTotals(2)
            nvTotals.Initialize()
        End If
        nvCurrentPage += 1
        ReportHeader(g, svTitle, dtStart, dtFinish, Nothing)
        ' The loan header appears only while no record has been carried over from an earlier page.
        If (nvCurrentRecord < 1) Then LoanHeader(g, fMedium, Brushes.Black, ln, bwr, nvRegPmt, dtStart, dtFinish, Nothing)
        PaymentHeader(g, fMedium, Brushes.Black)
        For nv = nvCurrentRecord To UBound(pmts)
            ' A page is full when not even one more line of fMedium fits above the bottom margin;
            ' with a height of 1100, MarginTop of 50 and a line of 14, the break comes once
            ' nvCursor exceeds 1036.
            If (nvCursor > nvPageSize.Height - MarginTop - g.MeasureString("W", fMedium).Height) Then
                moveOn = True
                ' The index of the payment that did not fit is stored so the next call starts with
                ' it instead of skipping it.
                nvCurrentRecord = nv
                Return moveOn
            Else
                Dim pmt As Payment = pmts(nv)
                ' Only payments applied within the start and finish dates, both inclusive and
                ' compared by date alone, and accepted by PaymentCounts are drawn and therefore
                ' totalled.
                If (pmt("DateApplied").Date >= dtStart.Date And pmt("DateApplied").Date <= dtFinish.Date And PaymentCounts(pmt)) Then DrawPayment(g, fMedium, Brushes.Black, pmt, ln)
            End If
        Next
        ' Reached only when the loop finishes, so the footer appears on the last page alone.
        PaymentFooter(g, fBMedium, Brushes.Black, nvTotals)

        Return moveOn
    End Function

    ''' <summary>
    ''' Draws the two-line bold column titles between a top rule and an underline, using the nine
    ''' column edges that DrawPayment and PaymentFooter repeat.
    ''' </summary>
    Private Sub PaymentHeader(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush)
        Dim fB As New Font(f, FontStyle.Bold)
        Dim h As Single = 0
        Using pTop As New Pen(Color.Black)
            g.DrawLine(pTop, MarginTop, nvCursor, 800, nvCursor)
        End Using
        h = Math.Max(DrawString("Date" & vbCrLf & "Applied", g, fB, b, MarginTop, nvCursor, 100 + 0, ftCenter), h)
        h = Math.Max(DrawString("Date" & vbCrLf & "Received", g, fB, b, 150, nvCursor, 100, ftCenter), h)
        h = Math.Max(DrawString("Pmt" & vbCrLf & "Stat", g, fB, b, 250, nvCursor, MarginTop, ftCenter), h)
        h = Math.Max(DrawString("Payment" & vbCrLf & "Amount", g, fB, b, 300, nvCursor, 100 + 8.75, ftCenter), h)
        h = Math.Max(DrawString(vbCrLf & "Principal", g, fB, b, 300 + 100 + 8.75, nvCursor, 100 + 8.75, ftCenter), h)
        h = Math.Max(DrawString(vbCrLf & "Interest", g, fB, b, 300 + 108.75 + 108.75, nvCursor, 100 + 8.75, ftCenter), h)
        h = Math.Max(DrawString("Loan" & vbCrLf & "Balance", g, fB, b, 300 + 217.5 + 108.75, nvCursor, 100 + 8.75, ftCenter), h)
        h = Math.Max(DrawString("Annual" & vbCrLf & "Rate", g, fB, b, 735, nvCursor, 65, ftCenter), h)
        fB.Dispose()

        ' A solid black pen is used for the header underline only.
        If pTick IsNot Nothing Then pTick.Dispose()
        pTick = New Pen(Color.Black)
        pTick.DashStyle = Drawing2D.DashStyle.Solid

        DrawTick(g, MarginTop, nvCursor, h)
        DrawTick(g, 150, nvCursor, h)
        DrawTick(g, 250, nvCursor, h)
        DrawTick(g, 300, nvCursor, h)
        DrawTick(g, 300 + 108.75, nvCursor, h)
        DrawTick(g, 300 + 217.5, nvCursor, h)
        DrawTick(g, 300 + 326.25, nvCursor, h)
        DrawTick(g, 735, nvCursor, h)
        DrawTick(g, 800, nvCursor, h)
        nvCursor += h
        g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)

        ' Leaves pTick as a gray dashed pen, which the payment rows and footer then use for their
        ' separators.
        pTick.Dispose()
        pTick = New Pen(Color.Gray)
        pTick.DashStyle = Drawing2D.DashStyle.Dash
    End Sub

    ''' <summary>
    ''' Writes one payment row and adds its amount, principal and interest to nvTotals, so totals
    ''' cover only payments actually drawn.
    ''' </summary>
    Private Sub DrawPayment(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal pmt As Payment, ByVal ln As Loan)
        Dim h As Single = 0
        h = Math.Max(DrawString(FormatDateTime(CDate(pmt("DateApplied")), DateFormat.ShortDate), g, f, b, MarginTop, nvCursor, 100, ftLeft), h)
        h = Math.Max(DrawString(FormatDateTime(CDate(pmt("DateReceived")), DateFormat.ShortDate), g, f, b, 150, nvCursor, 100, ftLeft), h)
        ' The status cell reads the payment type: principal-only payments show PNPL, the regular
        ' and interest types show lateness, and any other type leaves the cell empty.
        If (pmt("PrincipalOnly") = PaymentTypes.Principal_Payment) Then
            h = Math.Max(DrawString("PNPL", g, f, bBlue, 250, nvCursor, MarginTop, ftCenter), h)
        ElseIf (pmt("PrincipalOnly") = PaymentTypes.Regular_Payment Or pmt("PrincipalOnly") = PaymentTypes.Interest_Only_Payment Or pmt("PrincipalOnly") = PaymentTypes.Interest_Strict) Then
            ' Days from DateApplied to DateReceived; a payment received on or before its applied
            ' date gives zero or less and counts as OK.
            Dim diff As Long = DateDiff(DateInterval.Day, CDate(pmt("DateApplied")), CDate(pmt("DateReceived")))
            If (diff < ln.GracePeriod + 1) Then
                h = Math.Max(DrawString("OK", g, f, bGreen, 250, nvCursor, MarginTop, ftCenter), h)
            ElseIf (diff >= ln.GracePeriod + 1 And diff <= 30) Then
                h = Math.Max(DrawString("LATE", g, f, bOrange, 250, nvCursor, MarginTop, ftCenter), h)
            ElseIf (diff >= 30 And diff <= 59) Then
                h = Math.Max(DrawString("30", g, f, bOrange, 250, nvCursor, MarginTop, ftCenter), h)
            ElseIf (diff >= 60 And diff <= 89) Then
                h = Math.Max(DrawString("60", g, f, bOrange, 250, nvCursor, MarginTop, ftCenter), h)
            ElseIf (diff >= 90 And diff <= 119) Then
                h = Math.Max(DrawString("90", g, f, bRed, 250, nvCursor, MarginTop, ftCenter), h)
            ElseIf (diff >= 120 And diff <= 149) Then
                h = Math.Max(DrawString("120", g, f, bDarkRed, 250, nvCursor, MarginTop, ftCenter), h)
            ElseIf (diff >= 150 And diff <= 179) Then
                h = Math.Max(DrawString("150", g, f, bDarkRed, 250, nvCursor, MarginTop, ftCenter), h)
            ElseIf (diff > 179) Then
                h = Math.Max(DrawString("180+", g, f, bDarkRed, 250, nvCursor, MarginTop, ftCenter), h)
            Else
                h = Math.Max(DrawString("ERR", g, f, b, 250, nvCursor, MarginTop, ftCenter), h)
            End If
        End If
        ' Money cells are right-aligned in 108.75-wide columns, prefixed with Config.CurrencyChar
        ' and rounded to Config.CurrencyPrecision; the rate uses Config.RatePrecision.
        h = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(pmt("Amount"), Config.CurrencyPrecision), g, f, b, 300, nvCursor, 100 + 8.75, ftRight), h)
        h = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(pmt("Principal"), Config.CurrencyPrecision), g, f, b, 300 + 100 + 8.75, nvCursor, 100 + 8.75, ftRight), h)
        h = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(pmt("Interest"), Config.CurrencyPrecision), g, f, b, 300 + 108.75 + 108.75, nvCursor, 100 + 8.75, ftRight), h)
        h = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(pmt("Balance"), Config.CurrencyPrecision), g, f, b, 300 + 217.5 + 108.75, nvCursor, 100 + 8.75, ftRight), h)
        h = Math.Max(DrawString(FormatNumber(pmt("Rate"), Config.RatePrecision) & "%", g, f, b, 735, nvCursor, 65, ftRight), h)

        DrawTick(g, MarginTop, nvCursor, h)
        DrawTick(g, 150, nvCursor, h)
        DrawTick(g, 250, nvCursor, h)
        DrawTick(g, 300, nvCursor, h)
        DrawTick(g, 300 + 108.75, nvCursor, h)
        DrawTick(g, 300 + 217.5, nvCursor, h)
        DrawTick(g, 300 + 326.25, nvCursor, h)
        DrawTick(g, 735, nvCursor, h)
        DrawTick(g, 800, nvCursor, h)
        nvCursor += h
        g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)

        ' The accumulation happens after drawing, so a row that would break the page is never
        ' counted twice.
        nvTotals(0) += pmt("Amount")
        nvTotals(1) += pmt("Principal")
        nvTotals(2) += pmt("Interest")
    End Sub

    ''' <summary>
    ''' Writes the totals row with the dashed pTick left by PaymentHeader; only the amount,
    ''' principal and interest columns hold figures, the rest show dashes.
    ''' </summary>
    Private Sub PaymentFooter(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal nvTotals() As Double)
        Dim h As Single = 0
        h = Math.Max(DrawString("Totals", g, f, b, MarginTop, nvCursor, 100, ftLeft), h)
        h = Math.Max(DrawString("- -", g, f, b, 150, nvCursor, 100, ftLeft), h)
        h = Math.Max(DrawString("- -", g, f, bBlue, 250, nvCursor, MarginTop, ftCenter), h)
        ' These boxes are 87.5 wide instead of 108.75, so the totals end right of each column
        ' start at 387.5, 496.25 and 605.
        h = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(nvTotals(0), Config.CurrencyPrecision), g, f, b, 300, nvCursor, 87.5, ftRight), h)
        h = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(nvTotals(1), Config.CurrencyPrecision), g, f, b, 300 + 100 + 8.75, nvCursor, 98.75 - 11.25, ftRight), h)
        h = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(nvTotals(2), Config.CurrencyPrecision), g, f, b, 300 + 108.75 + 108.75, nvCursor, 98.75 - 11.25, ftRight), h)
        h = Math.Max(DrawString("- -", g, f, b, 300 + 217.5 + 108.75, nvCursor, 98.75 - 11.25, ftRight), h)
        h = Math.Max(DrawString("- -", g, f, b, 735, nvCursor, 65, ftRight), h)

        DrawTick(g, MarginTop, nvCursor, h)
        DrawTick(g, 150, nvCursor, h)
        DrawTick(g, 250, nvCursor, h)
        DrawTick(g, 300, nvCursor, h)
        DrawTick(g, 300 + 108.75, nvCursor, h)
        DrawTick(g, 300 + 217.5, nvCursor, h)
        DrawTick(g, 300 + 326.25, nvCursor, h)
        DrawTick(g, 735, nvCursor, h)
        DrawTick(g, 800, nvCursor, h)
        nvCursor += h
        g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
    End Sub


End Module
