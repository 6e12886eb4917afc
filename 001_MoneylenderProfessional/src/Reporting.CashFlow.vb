' Builds and prints a monthly cash-flow report for each lender, and holds a row helper that either
' draws a LenderTotal row or writes it as a CSV line. On its first call, DrawCashFlow sorts loan
' principal paid out, counted payments received and additional fees into month buckets for each
' lender, plus a final portfolio row. It keeps these in module-level state (lcf, x, y, z,
' nvCurrentPage) so that later calls can resume where the last page stopped. Each call draws one
' page: CashFlowHeader draws a lender's name and column headings, then CashFlowRecord draws one
' row per month and a bold total row. CashFlowHeader must run before any rows, because it leaves
' pTick as the gray dashed pen that rows use for their separators.
Imports System.Drawing.Printing
Imports Moneylender_Professional.MLP2

Partial Public Module Reporting



#Region "Headers and Cursors"

    ''' <summary>
    ''' Draws a LenderTotal as one table row when ExportFile is Nothing, and otherwise writes it as
    ''' one CSV line. The columns start at MarginTop, 250, 360, 470, 580 and 690 and end at 800, the
    ''' same grid the cash-flow header uses.
    ''' </summary>
    Private Sub AnalysisRecord(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal lt As LenderTotal, Optional ByRef ExportFile As IO.StreamWriter = Nothing)
        ' The row height is the tallest cell, so one label that wraps onto two lines makes the
        ' whole row two lines tall, and the ticks span that height.
        Dim HeaderHeight As Single
        If IsNothing(ExportFile) Then
            HeaderHeight = Math.Max(DrawString(lt.MonthString, g, f, b, MarginTop, nvCursor, 200, ftCenter), HeaderHeight)
            HeaderHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(lt.TotalPaid, Config.CurrencyPrecision), g, f, b, 250, nvCursor, 110, ftRight), HeaderHeight)
            HeaderHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(lt.Principal, Config.CurrencyPrecision), g, f, b, 360, nvCursor, 110, ftRight), HeaderHeight)
            HeaderHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(lt.Interest, Config.CurrencyPrecision), g, f, b, 470, nvCursor, 110, ftRight), HeaderHeight)
            HeaderHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(lt.LateFees, Config.CurrencyPrecision), g, f, b, 580, nvCursor, 110, ftRight), HeaderHeight)
            HeaderHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(lt.Fees, Config.CurrencyPrecision), g, f, b, 690, nvCursor, 110, ftRight), HeaderHeight)
            DrawTick(g, MarginTop, nvCursor, HeaderHeight)
            DrawTick(g, 250, nvCursor, HeaderHeight)
            DrawTick(g, 360, nvCursor, HeaderHeight)
            DrawTick(g, 470, nvCursor, HeaderHeight)
            DrawTick(g, 580, nvCursor, HeaderHeight)
            DrawTick(g, 690, nvCursor, HeaderHeight)
            DrawTick(g, 800, nvCursor, HeaderHeight)
            ' The cursor moves past the row before the separator is drawn, so the line sits under
            ' the row in whatever pen pTick currently holds.
            nvCursor = nvCursor + HeaderHeight
            g.DrawLine(pTick, CSng(MarginTop), nvCursor, 800, nvCursor)
        Else
            Dim Line As String
            Line = ""
            ' The month label is wrapped in double quotes so that any commas inside it stay in one
            ' field.
            Line = Line & Chr(34) & lt.MonthString & Chr(34) & ","
            ' Amounts are rounded to the configured precision and formatted with the invariant
            ' culture, so the decimal separator is always a period and never a comma that would
            ' split the field. The currency character and the grouping used on paper are left out.
            Line = Line & Math.Round(lt.TotalPaid, Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            Line = Line & Math.Round(lt.Principal, Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            Line = Line & Math.Round(lt.Interest, Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            Line = Line & Math.Round(lt.LateFees, Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            Line = Line & Math.Round(lt.Fees, Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)
            ExportFile.WriteLine(Line)
        End If
    End Sub

#End Region

#Region "Cash Flow"


    ''' <summary>
    ''' Draws one page per call and returns True when the page fills before every row is drawn, so
    ''' the caller must call again with the same arguments. When all rows fit, it ends without
    ''' setting a return value. Totals are built only while nvCurrentPage is 0, so that counter must
    ''' be reset before a new report.
    ''' </summary>
    Public Function DrawCashFlow(ByVal g As Graphics, ByVal svTitle As String, ByVal pfl As Portfolio, _
                             ByVal dtStart As Date, _
                             ByVal dtFinish As Date)
        Initialize("Verdana")
        ' DateDiff counts the month boundaries crossed. For example, a start of 15 Jan and a
        ' finish of 10 Mar give lngM = 2, so buckets 0 to 2 cover 15 Jan–14 Feb, 15 Feb–14 Mar and
        ' 15 Mar–14 Apr, and index 3 (lngM + 1) holds the total.
        Dim lngM As Integer = DateDiff(DateInterval.Month, dtStart, dtFinish)
        If nvCurrentPage = 0 Then
            Dim Lnd() As LoanObject = pfl.SortRecords(MLP2ObjectTypes.Lender)
            ' z is the lender count, which is also the index of the portfolio-total entry placed
            ' after the lenders.
            z = UBound(Lnd) + 1

            ' There is one entry per lender, plus a last entry for the portfolio total.
            ReDim lcf(0 To UBound(Lnd) + 1)
            lcf(UBound(lcf)) = New LenderCashFlow
            lcf(UBound(lcf)).LenderString = "Portfolio Total"
            ReDim lcf(UBound(lcf)).cft(0 To lngM + 1)
            For xx = 0 To UBound(lcf(UBound(lcf)).cft)
                lcf(UBound(lcf)).cft(xx) = New CashFlowTotal
            Next

            For n = 0 To UBound(Lnd)
                lcf(n) = New LenderCashFlow
                lcf(n).LenderString = Lnd(n).ToString
                ReDim lcf(n).cft(0 To lngM + 1)
                For xx = 0 To UBound(lcf(n).cft)
                    lcf(n).cft(xx) = New CashFlowTotal
                    ' Each month runs from its start up to but not including the next month's
                    ' start, so the label ends the day before.
                    lcf(n).cft(xx).MonthString = FormatDateTime(DateAdd(DateInterval.Month, xx, dtStart).Date, DateFormat.ShortDate) & " to " & FormatDateTime(DateAdd(DateInterval.Month, xx + 1, dtStart).Date.AddDays(-1), DateFormat.GeneralDate)
                Next


                ' Loans are found by subindex 1 matching the lender's ObjectID. Below, payments
                ' are found by subindex 1 and fees by subindex 2, each matching the loan's
                ' ObjectID.
                Dim obl As IEnumerator = pfl.SortSubindexRecords(MLP2ObjectTypes.Loan, 1, Lnd(n).ObjectID).GetEnumerator

                obl.Reset()
                Do While obl.MoveNext

                    Dim l As Loan = obl.Current

                    Dim Pyt() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.Payment, 1, l.ObjectID)
                    Dim LFees() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.AdditionalFee, 2, l.ObjectID)

                    ' Each bucket is the half-open range from d1 up to but not including d2, so an
                    ' item dated exactly on the next month's start goes into the next bucket and
                    ' never into both.
                    For xx = 0 To lngM
                        Dim d1, d2 As Date
                        d1 = DateAdd(DateInterval.Month, xx, dtStart).Date
                        d2 = DateAdd(DateInterval.Month, xx + 1, dtStart).Date
                        If l("OpenDate") >= d1 And l("OpenDate") < d2 Then
                            lcf(n).cft(xx).PaidOut += l("Principal")
                        End If
                        For yy = 0 To Pyt.GetUpperBound(0)
                            ' Only payments for which PaymentCounts is true add to Received, and
                            ' their date is read from the field named by svDateField.
                            If Pyt(yy)(svDateField).Date >= d1.Date And Pyt(yy)(svDateField).Date < d2.Date And PaymentCounts(Pyt(yy)) Then
                                lcf(n).cft(xx).Received += Pyt(yy)("Amount")
                            End If
                        Next
                        For yy = 0 To LFees.GetUpperBound(0)
                            If LFees(yy)("DateCharged").Date >= d1 And LFees(yy)("DateCharged").Date < d2 Then
                                lcf(n).cft(xx).Fees += LFees(yy)("Amount")
                            End If
                        Next


                    Next


                Loop


            Next
            ' Each lender's months are summed into its own total slot (lngM + 1) and are also
            ' added, month by month, into the portfolio entry.
            For xx = 0 To UBound(Lnd)
                For ms As Integer = 0 To lngM
                    lcf(xx).cft(lngM + 1).Fees += lcf(xx).cft(ms).Fees
                    lcf(xx).cft(lngM + 1).PaidOut += lcf(xx).cft(ms).PaidOut
                    lcf(xx).cft(lngM + 1).Received += lcf(xx).cft(ms).Received
                    lcf(UBound(lcf)).cft(ms).Fees += lcf(xx).cft(ms).Fees
                    lcf(UBound(lcf)).cft(ms).PaidOut += lcf(xx).cft(ms).PaidOut
                    lcf(UBound(lcf)).cft(ms).Received += lcf(xx).cft(ms).Received
                Next
                lcf(xx).cft(lngM + 1).MonthString = FormatDateTime(DateAdd(DateInterval.Month, 0, dtStart).Date, DateFormat.ShortDate) & " to " & FormatDateTime(DateAdd(DateInterval.Month, lngM + 1, dtStart).Date.AddDays(-1), DateFormat.ShortDate)
            Next
            lcf(UBound(lcf)).cft(lngM + 1).MonthString = FormatDateTime(DateAdd(DateInterval.Month, 0, dtStart).Date, DateFormat.ShortDate) & " to " & FormatDateTime(DateAdd(DateInterval.Month, lngM + 1, dtStart).Date.AddDays(-1), DateFormat.ShortDate)
            ' The portfolio's total slot is summed from its own months, which already include
            ' every lender.
            For xx = 0 To lngM
                ' Month labels are copied from the first lender.
                lcf(UBound(lcf)).cft(xx).MonthString = lcf(0).cft(xx).MonthString
                lcf(UBound(lcf)).cft(lngM + 1).Fees += lcf(UBound(lcf)).cft(xx).Fees
                lcf(UBound(lcf)).cft(lngM + 1).PaidOut += lcf(UBound(lcf)).cft(xx).PaidOut
                lcf(UBound(lcf)).cft(lngM + 1).Received += lcf(UBound(lcf)).cft(xx).Received
            Next

            ' x and y are the lender and month indexes to resume from, and a new report starts
            ' both at the first.
            x = 0 : y = 0
        End If
        nvCurrentPage += 1

        ReportHeader(g, svTitle, dtStart, dtFinish, Nothing)
        ' With a single lender, the portfolio entry at index 1 would repeat that lender's figures,
        ' so the loop stops at index 0 and skips it.
        If z = 1 Then z = 0
        For ln = x To z
            ' Before a lender's table starts, a larger bottom reserve (100 plus two line heights)
            ' is required so that a header is not left alone at the foot of the page. When it
            ' breaks here, the lender is redone from month 0 on the next page.
            If nvCursor > nvPageSize.Height - 100 - 2 * g.MeasureString("W", fMedium).Height Then
                x = ln : y = 0
                Return True
            End If
            CashFlowHeader(g, fMedium, Brushes.Black, lcf(ln).LenderString)
            For mn = y To lngM
                ' Mid-table, the page breaks when less than MarginTop plus one line height
                ' remains. The next call redraws this lender's header and continues from month mn.
                If nvCursor > nvPageSize.Height - MarginTop - g.MeasureString("W", fMedium).Height Then
                    x = ln : y = mn
                    Return True
                End If
                CashFlowRecord(g, fMedium, Brushes.Black, lcf(ln).cft(mn))

            Next
            ' The next lender starts from its first month.
            y = 0
            ' The total row is drawn in the bold font, with no page-fill check before it.
            CashFlowRecord(g, fBMedium, Brushes.Black, lcf(ln).cft(lngM + 1))


        Next

    End Function

    ''' <summary>
    ''' Leaves a 35-unit gap, then draws the lender name between two black lines, followed by a row
    ''' of two-line column headings whose x positions match CashFlowRecord.
    ''' </summary>
    Private Sub CashFlowHeader(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal ld As String)
        nvCursor = nvCursor + 35
        g.DrawLine(Pens.Black, CSng(MarginTop), nvCursor, 800, nvCursor)
        Dim nvSub As Single
        nvSub = DrawString(ld, g, f, b, 65, nvCursor, 720, ftLeft)
        g.DrawLine(Pens.Black, CSng(MarginTop), nvCursor + nvSub, 800, nvCursor + nvSub)

        Dim HeaderHeight As Single
        ' The leading line break drops "Date Span" onto the second line so it lines up with the
        ' other two-line headings.
        HeaderHeight = Math.Max(DrawString(vbCrLf & "Date Span", g, f, b, MarginTop, nvCursor + nvSub, 200, ftCenter), HeaderHeight)
        HeaderHeight = Math.Max(DrawString("Paid" & vbCrLf & "Out", g, f, b, 250, nvCursor + nvSub, 110, ftCenter), HeaderHeight)
        HeaderHeight = Math.Max(DrawString("Total" & vbCrLf & "Received", g, f, b, 360, nvCursor + nvSub, 110, ftCenter), HeaderHeight)
        HeaderHeight = Math.Max(DrawString("Other" & vbCrLf & "Fees", g, f, b, 470, nvCursor + nvSub, 110, ftCenter), HeaderHeight)
        HeaderHeight = Math.Max(DrawString("Net" & vbCrLf & "Received", g, f, b, 580, nvCursor + nvSub, 110, ftCenter), HeaderHeight)
        HeaderHeight = Math.Max(DrawString("Net" & vbCrLf & "Change", g, f, b, 690, nvCursor + nvSub, 110, ftCenter), HeaderHeight)
        ' The header frame is drawn with a solid black pen, and the previous pTick is disposed
        ' before it is replaced.
        If pTick IsNot Nothing Then pTick.Dispose()
        pTick = New Pen(Color.Black)
        pTick.DashStyle = Drawing2D.DashStyle.Solid
        ' The outer ticks span both the name band and the headings, while the inner ticks span
        ' only the headings.
        DrawTick(g, MarginTop, nvCursor, nvSub + HeaderHeight)
        DrawTick(g, 250, nvCursor + nvSub, HeaderHeight)
        DrawTick(g, 360, nvCursor + nvSub, HeaderHeight)
        DrawTick(g, 470, nvCursor + nvSub, HeaderHeight)
        DrawTick(g, 580, nvCursor + nvSub, HeaderHeight)
        DrawTick(g, 690, nvCursor + nvSub, HeaderHeight)
        DrawTick(g, 800, nvCursor, nvSub + HeaderHeight)
        g.DrawLine(pTick, CSng(MarginTop), nvCursor, 800, nvCursor)
        g.DrawLine(pTick, CSng(MarginTop), nvCursor + nvSub, 800, nvCursor + nvSub)
        g.DrawLine(pTick, CSng(MarginTop), nvCursor + nvSub + HeaderHeight, 800, nvCursor + nvSub + HeaderHeight)
        nvCursor = nvCursor + nvSub + HeaderHeight
        ' Leaves pTick as a gray dashed pen, which the row separators that follow are drawn with.
        pTick.Dispose()
        pTick = New Pen(Color.Gray)
        pTick.DashStyle = Drawing2D.DashStyle.Dash
    End Sub

    ''' <summary>
    ''' Draws one month or total row with paid out, received, fees, received minus fees, and
    ''' NetChange, each prefixed with the currency character and formatted to the configured
    ''' precision.
    ''' </summary>
    Private Sub CashFlowRecord(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal lt As CashFlowTotal)
        Dim HeaderHeight As Single
        HeaderHeight = Math.Max(DrawString(lt.MonthString, g, f, b, MarginTop, nvCursor, 200, ftCenter), HeaderHeight)
        HeaderHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(lt.PaidOut, Config.CurrencyPrecision), g, f, b, 250, nvCursor, 110, ftRight), HeaderHeight)
        HeaderHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(lt.Received, Config.CurrencyPrecision), g, f, b, 360, nvCursor, 110, ftRight), HeaderHeight)
        HeaderHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(lt.Fees, Config.CurrencyPrecision), g, f, b, 470, nvCursor, 110, ftRight), HeaderHeight)
        ' The Net Received column is computed here as Received minus Fees rather than read from a
        ' field of lt.
        HeaderHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(lt.Received - lt.Fees, Config.CurrencyPrecision), g, f, b, 580, nvCursor, 110, ftRight), HeaderHeight)
        HeaderHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(lt.NetChange, Config.CurrencyPrecision), g, f, b, 690, nvCursor, 110, ftRight), HeaderHeight)
        DrawTick(g, MarginTop, nvCursor, HeaderHeight)
        DrawTick(g, 250, nvCursor, HeaderHeight)
        DrawTick(g, 360, nvCursor, HeaderHeight)
        DrawTick(g, 470, nvCursor, HeaderHeight)
        DrawTick(g, 580, nvCursor, HeaderHeight)
        DrawTick(g, 690, nvCursor, HeaderHeight)
        DrawTick(g, 800, nvCursor, HeaderHeight)
        nvCursor = nvCursor + HeaderHeight
        g.DrawLine(pTick, CSng(MarginTop), nvCursor, 800, nvCursor)
    End Sub

#End Region

End Module
