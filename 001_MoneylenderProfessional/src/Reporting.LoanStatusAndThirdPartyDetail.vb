' Renders the loan status table and the third-party fee table of a printed report, plus a totals
' footer that can instead be written as a CSV line. The drawing routines share module state.
' nvCursor is the vertical position that each row advances, pTick switches between a solid pen for
' header ticks and a dashed gray pen for row rules, and nvCurrentPage and nvCurrentRecord carry
' pagination between calls. The public Draw functions run once per page: when the page fills, they
' return True and store the index to resume from, so the caller calls again for the next page.
' DetermineStatus must run before DrawStatus for each row because it fills nvPaymentTally, which
' DrawStatus prints.
Imports System.Drawing.Drawing2D
Imports Moneylender_Professional.MLP2

Partial Public Module Reporting

    ''' <summary>
    ''' Draws the totals row under an extended payment table when ExportFile is Nothing, and
    ''' otherwise writes the same totals as one CSV line. Both paths emit nvTotals slots in the
    ''' order 0, 4, 5, 3, 1, 2, so the slot-to-column mapping must stay identical in both branches.
    ''' </summary>
    Private Sub ExtendedPaymentFooter(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal nvTotals() As Double, Optional ByRef ExportFile As System.IO.StreamWriter = Nothing)
        Dim nvBubbleHeight As Single

        If IsNothing(ExportFile) Then
            nvBubbleHeight = 0

            ' Each DrawString returns the height it used, and keeping the maximum makes the row as
            ' tall as its tallest cell, so the ticks and the rule below line up.
            nvBubbleHeight = Math.Max(DrawString("Totals", g, f, b, MarginTop, nvCursor, 140, ftLeft), nvBubbleHeight)
            nvBubbleHeight = Math.Max(DrawString("- -", g, f, bBlue, 190, nvCursor, 30, ftCenter), nvBubbleHeight)
            nvBubbleHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(nvTotals(0), Config.CurrencyPrecision), g, f, b, 220, nvCursor, 75, ftRight), nvBubbleHeight)
            nvBubbleHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(nvTotals(4), Config.CurrencyPrecision), g, f, b, 295, nvCursor, 70, ftRight), nvBubbleHeight)
            nvBubbleHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(nvTotals(5), Config.CurrencyPrecision), g, f, b, 365, nvCursor, 60, ftRight), nvBubbleHeight)
            nvBubbleHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(nvTotals(3), Config.CurrencyPrecision), g, f, b, 425, nvCursor, 60, ftRight), nvBubbleHeight)
            nvBubbleHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(nvTotals(1), Config.CurrencyPrecision), g, f, b, 485, nvCursor, 75, ftRight), nvBubbleHeight)
            nvBubbleHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(nvTotals(2), Config.CurrencyPrecision), g, f, b, 560, nvCursor, 70, ftRight), nvBubbleHeight)
            nvBubbleHeight = Math.Max(DrawString("- -", g, f, b, 630, nvCursor, 75, ftCenter), nvBubbleHeight)
            nvBubbleHeight = Math.Max(DrawString("- -", g, f, b, 705, nvCursor, 95, ftCenter), nvBubbleHeight)

            ' Column separators sit at the same x positions as the cells above and span the full
            ' row height.
            DrawTick(g, MarginTop, nvCursor, nvBubbleHeight)
            DrawTick(g, 190, nvCursor, nvBubbleHeight)
            DrawTick(g, 220, nvCursor, nvBubbleHeight)
            DrawTick(g, 295, nvCursor, nvBubbleHeight)
            DrawTick(g, 365, nvCursor, nvBubbleHeight)
            DrawTick(g, 425, nvCursor, nvBubbleHeight)
            DrawTick(g, 485, nvCursor, nvBubbleHeight)
            DrawTick(g, 560, nvCursor, nvBubbleHeight)
            DrawTick(g, 630, nvCursor, nvBubbleHeight)
            DrawTick(g, 705, nvCursor, nvBubbleHeight)
            DrawTick(g, 800, nvCursor, nvBubbleHeight)

            ' The cursor advances past the row before the rule is drawn, so the rule sits under
            ' the tallest cell.
            nvCursor += nvBubbleHeight

            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
        Else
            Dim ExportLine As String = ""

            ' The leading empty field and the three after "Totals" align the values with the
            ' columns of the data rows. The trailing ",," pads the two columns that show "- -" on
            ' paper.
            ExportLine = ExportLine + ",""Totals"",,,"
            ' The invariant culture keeps the decimal separator a period, so numbers cannot add
            ' commas that would split CSV fields. Rounding uses the same precision as the printed
            ' amounts.
            ExportLine = ExportLine & Math.Round(nvTotals(0), Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            ExportLine = ExportLine & Math.Round(nvTotals(4), Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            ExportLine = ExportLine & Math.Round(nvTotals(5), Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            ExportLine = ExportLine & Math.Round(nvTotals(3), Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            ExportLine = ExportLine & Math.Round(nvTotals(1), Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            ExportLine = ExportLine & Math.Round(nvTotals(2), Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ",,"
            ExportFile.WriteLine(ExportLine)
        End If
    End Sub

    ''' <summary>
    ''' Returns a short status code for one payment. It is "PNPL" when PrincipalOnly converts to 1.
    ''' For regular, interest-only and strict-interest payments it is a lateness bucket from the
    ''' days between DateApplied and DateReceived. The grace period comes from the loan here, unlike
    ''' DetermineStatus, which reads Config.GracePeriod.
    ''' </summary>
    Private Function StatusString(ByVal pmt As MLP2.Payment, ByVal ln As MLP2.Loan) As String
        Dim nvOverDue As Long
        Dim svStatus As String

        If CByte(pmt("PrincipalOnly")) = 1 Then
            svStatus = "PNPL"
        Else
            If pmt("PrincipalOnly") = MLP2.PaymentTypes.Regular_Payment Or pmt("PrincipalOnly") = MLP2.PaymentTypes.Interest_Only_Payment Or pmt("PrincipalOnly") = MLP2.PaymentTypes.Interest_Strict Then
                ' Days late are measured from the date the payment was applied to the date it was
                ' received. An early receipt gives a negative count, which falls into "OK".
                nvOverDue = DateDiff(DateInterval.Day, CDate(pmt("DateApplied")), CDate(pmt("DateReceived")))
                ' Buckets are tested in order and the first match wins. With a grace period of 5,
                ' a delay of 3 gives "OK" and 6 gives "LATE". Exactly 30 also gives "LATE",
                ' because that branch includes 30 before the "30" branch is reached.
                If nvOverDue < ln.GracePeriod + 1 Then
                    svStatus = "OK"
                ElseIf nvOverDue >= ln.GracePeriod + 1 And nvOverDue <= 30 Then
                    svStatus = "LATE"
                ElseIf nvOverDue >= 30 And nvOverDue <= 59 Then
                    svStatus = "30"
                ElseIf nvOverDue >= 60 And nvOverDue <= 89 Then
                    svStatus = "60"
                ElseIf nvOverDue >= 90 And nvOverDue <= 119 Then
                    svStatus = "90"
                ElseIf nvOverDue >= 120 And nvOverDue <= 149 Then
                    svStatus = "120"
                ElseIf nvOverDue >= 150 And nvOverDue <= 179 Then
                    svStatus = "150"
                ElseIf nvOverDue > 179 Then
                    svStatus = "180+"
                Else
                    svStatus = ""
                End If
            End If
        End If

        Return svStatus
    End Function

    ''' <summary>
    ''' Draws one page of the per-installment status table for due dates between dtStart and
    ''' dtFinish. It returns True when the page fills, leaving nvCurrentRecord at the first undrawn
    ''' installment so the next call resumes there. It returns False once every installment has been
    ''' considered.
    ''' </summary>
    Public Function DrawLoanStatus(ByVal g As Graphics, ByVal svTitle As String, ByVal ln As Loan, ByVal bwr As Borrower, ByVal pmts() As LoanObject, ByVal nvRegPmt As Double, ByVal dtStart As Date, ByVal dtFinish As Date) As Boolean
        Dim i As Integer
        Dim dtDueDate As Date
        Dim dtNextDue As Date

        Dim nvStop As Boolean = False

        Initialize("Verdana")
        nvCurrentPage += 1
        ReportHeader(g, svTitle, dtStart, dtFinish, Nothing)
        ' The loan header appears only on the first page, when no record has been drawn yet.
        If nvCurrentRecord < 1 Then
            LoanHeader(g, fMedium, Brushes.Black, ln, bwr, nvRegPmt, dtStart, dtFinish, Nothing)
        End If

        StatusHeader(g, fMedium, Brushes.Black)

        ' svDateField is module state read outside this function. Flexible-payment loans are keyed
        ' on the date money arrived, other loans on the date it was applied.
        If ln("LoanType") = LoanTypes.FlexiblePayment Then
            svDateField = "DateReceived"
        Else
            svDateField = "DateApplied"
        End If

        ' Index 0 is the row for the open date, and the loop runs one past PaymentCount, so the
        ' installment after the last is also checked.
        For i = nvCurrentRecord To ln("PaymentCount") + 1
            If i > 0 Then
                dtDueDate = MLP2.LoanCalculator.DueDate(i, ln)
                ' The next due date bounds the window in which received payments are tallied for
                ' this installment.
                dtNextDue = MLP2.LoanCalculator.DueDate(i + 1, ln)
            Else
                dtDueDate = CDate(ln("OpenDate"))
                dtNextDue = MLP2.LoanCalculator.DueDate(i + 1, ln)
            End If

            ' Only installments whose due date falls in the report range produce a row. The rest
            ' are skipped without using page space.
            If dtDueDate.Date >= dtStart.Date And dtDueDate.Date <= dtFinish.Date Then
                ' Drawing stops when less than one line height remains above the bottom margin.
                ' The current index is saved undrawn, so it starts the next page.
                If nvCursor > nvPageSize.Height - MarginTop - g.MeasureString("W", fMedium).Height Then
                    nvStop = True
                    nvCurrentRecord = i
                    Exit For
                End If

                ' DetermineStatus is evaluated as an argument before DrawStatus runs, so
                ' nvPaymentTally already holds this installment's payments when the row prints.
                DrawStatus(g, fMedium, Brushes.Black, i, dtDueDate, DetermineStatus(dtDueDate, dtNextDue, pmts))
            End If
        Next

        Return nvStop
    End Function

    ''' <summary>
    ''' Draws the header band of the status table and leaves pTick as a gray dashed pen for the row
    ''' rules that DrawStatus draws.
    ''' </summary>
    Private Sub StatusHeader(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush)
        Dim fBold As New Font(f, FontStyle.Bold)
        Dim tpHeight As Single = 0

        Using pLine As New Pen(Color.Black)
            g.DrawLine(pLine, 75, nvCursor, 775, nvCursor)
        End Using

        tpHeight = Math.Max(DrawString("Pmt" & vbCrLf & "#", g, fBold, b, 75, nvCursor, MarginTop, ftCenter), tpHeight)
        tpHeight = Math.Max(DrawString("Payment" & vbCrLf & "Due Date", g, fBold, b, 125, nvCursor, 150, ftCenter), tpHeight)
        tpHeight = Math.Max(DrawString("Amount Paid" & vbCrLf & "This Period", g, fBold, b, 275, nvCursor, 150, ftCenter), tpHeight)
        tpHeight = Math.Max(DrawString("Loan" & vbCrLf & "Status", g, fBold, b, 425, nvCursor, 350, ftCenter), tpHeight)

        ' The shared pen is disposed before it is replaced. Header ticks use solid black, and
        ' later rows use the dashed gray pen set at the end.
        If pTick IsNot Nothing Then pTick.Dispose()
        pTick = New Pen(Color.Black)
        pTick.DashStyle = DashStyle.Solid

        DrawTick(g, 75, nvCursor, tpHeight)
        DrawTick(g, 125, nvCursor, tpHeight)
        DrawTick(g, 275, nvCursor, tpHeight)
        DrawTick(g, 425, nvCursor, tpHeight)
        DrawTick(g, 775, nvCursor, tpHeight)

        nvCursor += tpHeight

        g.DrawLine(pTick, 75, nvCursor, 775, nvCursor)

        pTick.Dispose()
        pTick = New Pen(Color.Gray)
        pTick.DashStyle = DashStyle.Dash
        fBold.Dispose()
    End Sub

    ''' <summary>
    ''' Draws one status row at nvCursor: the installment number, the due date, the amount tallied
    ''' by the preceding DetermineStatus call, and a colored status label.
    ''' </summary>
    Private Sub DrawStatus(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal nvNo As Integer, ByVal dtDue As Date, ByVal st As LoanStatuses)
        Dim tpHeight As Single = 0

        tpHeight = Math.Max(DrawString(CStr(nvNo), g, f, b, 75, nvCursor, MarginTop, ftCenter), tpHeight)
        ' Row 0 is the prepaid entry at the loan's open date. It prints "Prepaid" instead of a
        ' date and shows as on time whatever st was passed.
        If nvNo = 0 Then
            tpHeight = Math.Max(DrawString("Prepaid", g, f, b, 125, nvCursor, 150, ftLeft), tpHeight)
            st = LoanStatuses.Current
        Else
            tpHeight = Math.Max(DrawString(FormatDateTime(dtDue, DateFormat.ShortDate), g, f, b, 125, nvCursor, 150, ftLeft), tpHeight)
        End If
        tpHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(nvPaymentTally, Config.CurrencyPrecision), g, f, b, 275, nvCursor, 150, ftRight), tpHeight)
        ' Colors escalate with lateness: green, yellow, orange, red, then dark red from 120 days
        ' on. Future installments are blue.
        Select Case st
            Case LoanStatuses.Current
                tpHeight = Math.Max(DrawString("On Time", g, f, bGreen, 425, nvCursor, 350, ftLeft), tpHeight)
            Case LoanStatuses.Due
                tpHeight = Math.Max(DrawString("< 30 Days Late", g, f, bYellow, 425, nvCursor, 350, ftLeft), tpHeight)
            Case LoanStatuses.Late_30_Days
                tpHeight = Math.Max(DrawString("30 Days Late", g, f, bOrange, 425, nvCursor, 350, ftLeft), tpHeight)
            Case LoanStatuses.Late_60_Days
                tpHeight = Math.Max(DrawString("60 Days Late", g, f, bOrange, 425, nvCursor, 350, ftLeft), tpHeight)
            Case LoanStatuses.Late_90_Days
                tpHeight = Math.Max(DrawString("90 Days Late", g, f, bRed, 425, nvCursor, 350, ftLeft), tpHeight)
            Case LoanStatuses.Late_120_Days
                tpHeight = Math.Max(DrawString("120 Days Late", g, f, bDarkRed, 425, nvCursor, 350, ftLeft), tpHeight)
            Case LoanStatuses.Late_150_Days
                tpHeight = Math.Max(DrawString("150 Days Late", g, f, bDarkRed, 425, nvCursor, 350, ftLeft), tpHeight)
            Case LoanStatuses.Late_180_Days
                tpHeight = Math.Max(DrawString("180 Days Late", g, f, bDarkRed, 425, nvCursor, 350, ftLeft), tpHeight)
            Case LoanStatuses.Severely_Late
                tpHeight = Math.Max(DrawString("Severely Late", g, f, bDarkRed, 425, nvCursor, 350, ftLeft), tpHeight)
            Case LoanStatuses.FuturePayment
                tpHeight = Math.Max(DrawString("Future Date", g, f, bBlue, 425, nvCursor, 350, ftLeft), tpHeight)
        End Select
        DrawTick(g, 75, nvCursor, tpHeight)
        DrawTick(g, 125, nvCursor, tpHeight)
        DrawTick(g, 275, nvCursor, tpHeight)
        DrawTick(g, 425, nvCursor, tpHeight)
        DrawTick(g, 775, nvCursor, tpHeight)

        nvCursor += tpHeight

        g.DrawLine(pTick, 75, nvCursor, 775, nvCursor)
    End Sub

    ''' <summary>
    ''' Classifies one installment by comparing its due date with when payment arrived. As a side
    ''' effect it sets nvPaymentTally to the sum of counted payments received from dtDue up to, but
    ''' not including, dtPeriodEnd.
    ''' </summary>
    Private Function DetermineStatus(ByVal dtDue As Date, ByVal dtPeriodEnd As Date, ByVal pmts() As LoanObject) As LoanStatuses
        Dim i As Integer
        Dim nvOverDue As Long
        Dim svStatus As LoanStatuses
        Dim nvDecided As Boolean = False

        nvPaymentTally = 0
        For i = 0 To UBound(pmts)
            ' Only payments that PaymentCounts accepts affect either the status or the tally.
            If PaymentCounts(pmts(i)) Then
                ' A payment applied to this exact due date decides the status. If several match,
                ' the last one in the array wins, because each overwrites svStatus.
                If pmts(i)("DateApplied").Date = dtDue.Date Then
                    nvOverDue = DateDiff(DateInterval.Day, dtDue, CDate(pmts(i)("DateReceived")))
                    ' With a grace period of 5, a payment received 45 days after the due date
                    ' falls in 30 to 59 and gives Late_30_Days. One received 5 days after gives
                    ' Current.
                    If nvOverDue <= Config.GracePeriod Then
                        svStatus = LoanStatuses.Current
                    ElseIf nvOverDue >= Config.GracePeriod + 1 And nvOverDue <= 29 Then
                        svStatus = LoanStatuses.Due
                    ElseIf nvOverDue >= 30 And nvOverDue <= 59 Then
                        svStatus = LoanStatuses.Late_30_Days
                    ElseIf nvOverDue >= 60 And nvOverDue <= 89 Then
                        svStatus = LoanStatuses.Late_60_Days
                    ElseIf nvOverDue >= 90 And nvOverDue <= 119 Then
                        svStatus = LoanStatuses.Late_90_Days
                    ElseIf nvOverDue >= 120 And nvOverDue <= 149 Then
                        svStatus = LoanStatuses.Late_120_Days
                    ElseIf nvOverDue >= 150 And nvOverDue <= 179 Then
                        svStatus = LoanStatuses.Late_150_Days
                    ElseIf nvOverDue > 179 Then
                        svStatus = LoanStatuses.Late_180_Days
                    Else
                        svStatus = LoanStatuses.Severely_Late
                    End If

                    nvDecided = True
                End If
                ' The tally goes by receipt date, whatever due date the payment was applied to. A
                ' payment can therefore add to the amount without deciding the status.
                If pmts(i)("DateReceived").Date >= dtDue.Date And pmts(i)("DateReceived").Date < dtPeriodEnd.Date Then
                    nvPaymentTally += pmts(i)("Amount")
                End If
            End If
        Next

        ' When no payment was applied to the due date, a due date after today is a future payment.
        ' Otherwise lateness is measured from the due date to today with the same buckets.
        If Not nvDecided Then
            If dtDue > Today Then
                svStatus = LoanStatuses.FuturePayment
            Else
                nvOverDue = DateDiff(DateInterval.Day, dtDue, Today)
                If nvOverDue <= Config.GracePeriod Then
                    svStatus = LoanStatuses.Current
                ElseIf nvOverDue >= Config.GracePeriod + 1 And nvOverDue <= 29 Then
                    svStatus = LoanStatuses.Due
                ElseIf nvOverDue >= 30 And nvOverDue <= 59 Then
                    svStatus = LoanStatuses.Late_30_Days
                ElseIf nvOverDue >= 60 And nvOverDue <= 89 Then
                    svStatus = LoanStatuses.Late_60_Days
                ElseIf nvOverDue >= 90 And nvOverDue <= 119 Then
                    svStatus = LoanStatuses.Late_90_Days
                ElseIf nvOverDue >= 120 And nvOverDue <= 149 Then
                    svStatus = LoanStatuses.Late_120_Days
                ElseIf nvOverDue >= 150 And nvOverDue <= 179 Then
                    svStatus = LoanStatuses.Late_150_Days
                ElseIf nvOverDue > 179 Then
                    svStatus = LoanStatuses.Late_180_Days
                Else
                    svStatus = LoanStatuses.Severely_Late
                End If
            End If
        End If

        Return svStatus
    End Function

    ''' <summary>
    ''' Draws one page of the third-party fee table for the loan. On the first call, when
    ''' nvCurrentPage is below 1, it builds the module-level frs list once. Later calls only page
    ''' through that list, returning True with nvCurrentRecord set when the page fills.
    ''' </summary>
    Public Function DrawLoanTPDetail(ByVal g As Graphics, ByVal svTitle As String, ByVal ln As Loan, ByVal pfl As Portfolio, ByVal nvRegPmt As Double, ByVal dtStart As Date, ByVal dtFinish As Date) As Boolean
        Dim i As Integer
        Dim nvStop As Boolean = False

        Initialize("Verdana")
        If nvCurrentPage < 1 Then
            ' nvTotals is reset to one slot, which will hold the grand total of in-range fees. frs
            ' is reset to an empty array, so UBound returns -1.
            ReDim nvTotals(0)
            nvTotals(0) = 0
            ReDim frs(-1)

            ' Fees are sorted by third party and then by date. The grouping below relies on this
            ' order, treating a rising ThirdPartyID as the start of a new group.
            Dim pls() As LoanObject = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.AdditionalFee, 2, ln.ObjectID, "ThirdPartyID|DateCharged")
            Dim nvTP As Long = -1
            Dim svTPName As String = ""
            Dim nvSubTotal As Double

            For i = 0 To UBound(pls)
                If nvTP < pls(i)("ThirdPartyID") Then
                    ' nvTP starts at -1, so no subtotal row comes before the first group. Each
                    ' later group change appends a "Total" row for the previous party, even if
                    ' none of its fees fell in the date range.
                    If nvTP > 0 Then
                        Dim iUbound = UBound(frs) + 1
                        ReDim Preserve frs(iUbound)
                        frs(iUbound) = New FeeRecord
                        frs(iUbound).AccountNumber = "Total"
                        frs(iUbound).Amount = nvSubTotal
                        frs(iUbound).DateCharged = "- - -"
                        frs(iUbound).Ln = ln("AccountNumber")
                        frs(iUbound).Split = ""
                        frs(iUbound).Tp = svTPName
                    End If
                    nvSubTotal = 0
                    nvTP = pls(i)("ThirdPartyID")
                    svTPName = pfl.LoanObject(nvTP, MLP2.MLP2ObjectTypes.ThirdParty, True).ToString
                End If

                ' Only fees charged within the range become rows and count toward the subtotal and
                ' the grand total. Out-of-range fees still mark group boundaries.
                If pls(i)("DateCharged") >= dtStart And pls(i)("DateCharged") <= dtFinish Then
                    Dim iUbound = UBound(frs) + 1
                    ReDim Preserve frs(iUbound)
                    frs(iUbound) = New FeeRecord
                    frs(iUbound).AccountNumber = pls(i)("AccountNumber")
                    frs(iUbound).Amount = pls(i)("Amount")
                    frs(iUbound).DateCharged = pls(i)("DateCharged")
                    frs(iUbound).Ln = ln("AccountNumber")
                    frs(iUbound).Split = pls(i)("SplitDescription")
                    frs(iUbound).Tp = svTPName

                    nvSubTotal += pls(i)("Amount")
                    nvTotals(0) += pls(i)("Amount")
                End If
            Next

            ' The last group's subtotal is appended only when frs already holds at least one row,
            ' so with no rows at all the table stays empty.
            Dim UB = UBound(frs) + 1

            If UB > 0 Then
                ReDim Preserve frs(UB)
                frs(UB) = New FeeRecord
                frs(UB).AccountNumber = "Total"
                frs(UB).Amount = nvSubTotal
                frs(UB).DateCharged = "- - -"
                frs(UB).Ln = ln("AccountNumber")
                frs(UB).Split = ""
                frs(UB).Tp = svTPName
            End If
        End If

        nvCurrentPage += 1
        ReportHeader(g, svTitle, dtStart, dtFinish, Nothing)
        ' Borrower1 is looked up to print the loan header, which appears only on the first page.
        If nvCurrentRecord < 1 Then
            LoanHeader(g, fMedium, Brushes.Black, ln, pfl.LoanObject(ln("Borrower1"), MLP2.MLP2ObjectTypes.Borrower, True), nvRegPmt, dtStart, dtFinish, Nothing)
        End If

        TPPaymentHeader(g, fMedium, Brushes.Black)

        For i = nvCurrentRecord To UBound(frs)
            ' Returns early when the page is full, so the footer is drawn only on the page that
            ' finishes the list.
            If nvCursor > nvPageSize.Height - MarginTop - g.MeasureString("W", fMedium).Height Then
                nvStop = True
                nvCurrentRecord = i
                Return nvStop
            End If

            DrawTPPayment(g, fMedium, Brushes.Black, frs(i))
        Next

        ' The footer receives nvTotals, whose single slot is the grand total computed on the first
        ' call.
        TPPaymentFooter(g, fBMedium, Brushes.Black, nvTotals)

        Return nvStop
    End Function

    ''' <summary>
    ''' Draws the six-column header band of the third-party fee table. Like StatusHeader, it leaves
    ''' pTick as a gray dashed pen for the rows drawn afterwards.
    ''' </summary>
    Private Sub TPPaymentHeader(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush)
        Dim fBold As New Font(f, FontStyle.Bold)
        Dim tpHeight As Single = 0

        Using pLine As New Pen(Color.Black)
            g.DrawLine(pLine, MarginTop, nvCursor, 800, nvCursor)
        End Using

        tpHeight = Math.Max(DrawString("Third" & vbCrLf & "Party", g, fBold, b, MarginTop, nvCursor, 160, ftCenter), tpHeight)
        tpHeight = Math.Max(DrawString("Account" & vbCrLf & "Number", g, fBold, b, 210, nvCursor, 140, ftCenter), tpHeight)
        tpHeight = Math.Max(DrawString("Date" & vbCrLf & "Charged", g, fBold, b, 350, nvCursor, 80, ftCenter), tpHeight)
        tpHeight = Math.Max(DrawString("Fee" & vbCrLf & "Amount", g, fBold, b, 430, nvCursor, 110, ftCenter), tpHeight)
        tpHeight = Math.Max(DrawString("Loan" & vbCrLf & "Number", g, fBold, b, 540, nvCursor, 120, ftCenter), tpHeight)
        tpHeight = Math.Max(DrawString("Split" & vbCrLf & "Detail", g, fBold, b, 660, nvCursor, 140, ftCenter), tpHeight)

        If pTick IsNot Nothing Then pTick.Dispose()
        pTick = New Pen(Color.Black)
        pTick.DashStyle = DashStyle.Solid

        DrawTick(g, MarginTop, nvCursor, tpHeight)
        DrawTick(g, 210, nvCursor, tpHeight)
        DrawTick(g, 350, nvCursor, tpHeight)
        DrawTick(g, 430, nvCursor, tpHeight)
        DrawTick(g, 540, nvCursor, tpHeight)
        DrawTick(g, 660, nvCursor, tpHeight)
        DrawTick(g, 800, nvCursor, tpHeight)

        nvCursor += tpHeight

        g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)

        pTick.Dispose()
        pTick = New Pen(Color.Gray)
        pTick.DashStyle = DashStyle.Dash
        fBold.Dispose()
    End Sub

End Module
