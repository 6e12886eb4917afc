' Draws two paginated reports onto a Graphics page: a ledger of accounting records, and an accrual
' summary that groups open loans by lender and adds per-lender and portfolio totals. Both public
' functions draw one page per call and return True while more content remains. They resume from
' module-level state: nvCurrentPage, nvCurrentRecord and nvCursor, plus lds, x, y and z for the
' accrual report. Every row is laid out the same way: each cell is drawn through DrawString, the
' tallest returned height sets the row height, column ticks of that height are drawn, then
' nvCursor advances and a rule is drawn with the shared pTick pen.
Imports System.Drawing.Drawing2D

Partial Public Module Reporting

    ''' <summary>
    ''' Draws one ledger page. Records resume from nvCurrentRecord, which is never reset here, so
    ''' the caller must set it before the first page. Returns True only when the page filled before
    ''' the array ran out.
    ''' </summary>
    Public Function DrawCompleteAccounting(g As Graphics, svTitle As String, rpt() As MLP2.AccountingReport, dtStart As Date, dtFinish As Date) As Boolean
        Dim bv As Boolean = False
        Initialize("Verdana")
        nvCurrentPage += 1

        ReportHeader(g, svTitle, dtStart, dtFinish, Nothing)
        nvCursor += 10
        DrawCompleteAccountingHeader(g, fBMedium, Brushes.Black)
        Do
            ' Running out of records leaves bv False, which marks this page as the last one.
            If nvCurrentRecord > UBound(rpt) Then Exit Do
            ' Fit test reserves two medium-font lines plus MarginTop. For example, with a line
            ' height of 15, a cursor at 1000, MarginTop 50 and a page height of 1100: 30 + 1000 +
            ' 50 = 1080, which is not more than 1100, so the record is still drawn.
            If g.MeasureString("W", fMedium).Height * 2 + nvCursor + MarginTop > nvPageSize.Height Then
                bv = True
                Exit Do
            End If

            DrawCompleteAccountingRecord(g, fMedium, Brushes.Black, rpt(nvCurrentRecord))
            nvCurrentRecord += 1
        Loop

        Return bv
    End Function

    ''' <summary>
    ''' Column edges are MarginTop, 250, 350, 460, 570, 690 and 800. Record rows reuse the same x
    ''' positions and widths, so a change here must be matched in DrawCompleteAccountingRecord.
    ''' </summary>
    Private Sub DrawCompleteAccountingHeader(g As Graphics, f As Font, b As Brush)
        Dim vpMax As Single = 0
        Using pFrame As New Pen(Color.Black)
            ' Top border uses its own short-lived pen, separate from the shared pTick.
            g.DrawLine(pFrame, MarginTop, nvCursor, 800, nvCursor)
        End Using
        vpMax = Math.Max(DrawString("Description", g, f, b, MarginTop, nvCursor, 200, ftCenter), vpMax)
        vpMax = Math.Max(DrawString("Date", g, f, b, 250, nvCursor, 100, ftCenter), vpMax)
        vpMax = Math.Max(DrawString("Charges", g, f, b, 350, nvCursor, 110, ftCenter), vpMax)
        vpMax = Math.Max(DrawString("Credits", g, f, b, 460, nvCursor, 110, ftCenter), vpMax)
        vpMax = Math.Max(DrawString("Balance", g, f, b, 570, nvCursor, 120, ftCenter), vpMax)
        vpMax = Math.Max(DrawString("Amount Due", g, f, b, 690, nvCursor, 110, ftCenter), vpMax)

        ' pTick is swapped to a solid black pen so the header's bottom rule is solid.
        If pTick IsNot Nothing Then pTick.Dispose()
        pTick = New Pen(Color.Black)
        pTick.DashStyle = DashStyle.Solid
        DrawTick(g, MarginTop, nvCursor, vpMax)
        DrawTick(g, 250, nvCursor, vpMax)
        DrawTick(g, 350, nvCursor, vpMax)
        DrawTick(g, 460, nvCursor, vpMax)
        DrawTick(g, 570, nvCursor, vpMax)
        DrawTick(g, 690, nvCursor, vpMax)
        DrawTick(g, 800, nvCursor, vpMax)

        nvCursor += vpMax
        g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
        ' The shared pen is left gray and dashed for the record rows that follow this header.
        pTick.Dispose()
        pTick = New Pen(Color.Gray)
        pTick.DashStyle = DashStyle.Dash
    End Sub

    ''' <summary>
    ''' Text cells are left-aligned and money cells right-aligned. The row rule uses whatever pTick
    ''' the preceding header left, which is gray and dashed.
    ''' </summary>
    Private Sub DrawCompleteAccountingRecord(g As Graphics, f As Font, b As Brush, rcd As MLP2.AccountingReport)
        Dim vpMax As Single = 0
        vpMax = Math.Max(DrawString(rcd.Description, g, f, b, MarginTop, nvCursor, 200, ftLeft), vpMax)
        vpMax = Math.Max(DrawString(rcd.DateString, g, f, b, 250, nvCursor, 100, ftCenter), vpMax)
        vpMax = Math.Max(DrawString(rcd.ChargeAmount, g, f, b, 350, nvCursor, 110, ftRight), vpMax)
        vpMax = Math.Max(DrawString(rcd.PayAmount, g, f, b, 460, nvCursor, 110, ftRight), vpMax)
        vpMax = Math.Max(DrawString(rcd.BalanceString, g, f, b, 570, nvCursor, 120, ftRight), vpMax)
        vpMax = Math.Max(DrawString(rcd.DueString, g, f, b, 690, nvCursor, 110, ftCenter), vpMax)

        DrawTick(g, MarginTop, nvCursor, vpMax)
        DrawTick(g, 250, nvCursor, vpMax)
        DrawTick(g, 350, nvCursor, vpMax)
        DrawTick(g, 460, nvCursor, vpMax)
        DrawTick(g, 570, nvCursor, vpMax)
        DrawTick(g, 690, nvCursor, vpMax)
        DrawTick(g, 800, nvCursor, vpMax)

        nvCursor += vpMax
        g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
    End Sub

    ''' <summary>
    ''' Builds all report data only on the first page (nvCurrentPage = 0); later calls just draw
    ''' from lds. Returns True when the page filled and another call is needed.
    ''' </summary>
    Public Function DrawAccrual(g As Graphics, svTitle As String, pfl As MLP2.Portfolio) As Boolean
        Dim bv As Boolean
        Initialize("Verdana")

        Dim vz As Integer

        If nvCurrentPage = 0 Then
            Dim ldr() As MLP2.LoanObject = pfl.SortRecords(MLP2.MLP2ObjectTypes.Lender)
            ' z equals the lender count, which is also the index of the extra "Portfolio Total"
            ' entry appended at the end of lds.
            z = UBound(ldr) + 1
            ReDim lds(UBound(ldr) + 1)
            lds(UBound(lds)) = New LenderData
            lds(UBound(lds)).LenderName = "Portfolio Total"
            ReDim lds(UBound(lds)).lt(0)
            lds(UBound(lds)).lt(0) = New LenderTotal
            lds(UBound(lds)).lt(0).MonthString = "Portfolio Total"

            For vz = 0 To UBound(ldr)
                lds(vz) = New LenderData
                lds(vz).LenderName = ldr(vz).ToString
                Dim vl() As MLP2.LoanObject = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Loan, 1, ldr(vz).ObjectID)
                ' An empty array makes UBound + 1 equal to 0, so the first appended loan lands at
                ' index 0.
                ReDim lds(vz).lt(-1)
                For u = 0 To UBound(vl)
                    Dim vr As MLP2.Loan = vl(u)
                    ' Only open loans get a row; closed loans contribute nothing to any total.
                    If vr("Closed") = MLP2.LoanClosedStatuses.Open Then
                        Dim vx As Integer = UBound(lds(vz).lt) + 1
                        ReDim Preserve lds(vz).lt(vx)
                        lds(vz).lt(vx) = New LenderTotal
                        Dim vs() As MLP2.LoanObject =
                                pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.AdditionalFee,
                                                        1, vr.ObjectID)
                        lds(vz).lt(vx).MonthString = vr("AccountNumber")
                        Dim d As MLP2.Borrower

                        ' Name is "Last F", so "Smith" and "John" give "Smith J". The company is
                        ' used only when both name parts are empty.
                        d = pfl.LoanObject(vr("Borrower1"), MLP2.MLP2ObjectTypes.Borrower, True)
                        If Len(d("LastName")) > 0 Or Len(d("FirstName")) > 0 Then
                            lds(vz).lt(vx).BorrowerName = Trim(d("LastName") & " " & Mid(d("FirstName"), 1, 1))
                        Else
                            lds(vz).lt(vx).BorrowerName = d("Company")
                        End If

                        If vr("Closed") <> MLP2.LoanClosedStatuses.Open Then
                            lds(vz).lt(vx).Status = "CLOSED"
                        Else
                            ' Statuses not listed here leave Status at its default.
                            Select Case vr.Status
                                Case MLP2.LoanStatuses.Current
                                    lds(vz).lt(vx).Status = "PAID"
                                Case MLP2.LoanStatuses.Due
                                    lds(vz).lt(vx).Status = "DUE"
                                Case MLP2.LoanStatuses.Late_30_Days
                                    lds(vz).lt(vx).Status = "L30"
                                Case MLP2.LoanStatuses.Late_60_Days
                                    lds(vz).lt(vx).Status = "L60"
                                Case MLP2.LoanStatuses.Late_90_Days
                                    lds(vz).lt(vx).Status = "L90"
                                Case MLP2.LoanStatuses.Late_120_Days
                                    lds(vz).lt(vx).Status = "L120"
                                Case MLP2.LoanStatuses.Late_150_Days
                                    lds(vz).lt(vx).Status = "L150"
                                Case MLP2.LoanStatuses.Late_180_Days
                                    lds(vz).lt(vx).Status = "L180"
                                Case MLP2.LoanStatuses.Severely_Late
                                    lds(vz).lt(vx).Status = "SVR"
                            End Select
                        End If

                        lds(vz).lt(vx).Balance = vr("Balance")
                        lds(vz).lt(vx).LateFees = vr("LateFeesAssessed")
                        ' The LenderTotal is new, so += here simply stores the loan's value.
                        ' TotalPaid holds AmountDue, which appears under the "Amount Due" heading.
                        lds(vz).lt(vx).Principal += vr("Principal")
                        lds(vz).lt(vx).TotalPaid += vr("AmountDue")
                        lds(vz).lt(vx).Interest += vr("InterestAssessed")
                        lds(vz).lt(vx).Fees += vr("ThirdPartyFeesAssessed")
                        ' The later of next payment and computation date appears in the "Loan
                        ' Date" column.
                        lds(vz).lt(vx).DataDate = MLP2.Config.MaxDate(vr("NextPayment"), vr("ComputationDate"))
                    End If
                Next
            Next

            ' Appends a "Lender Total" row summing that lender's loan rows and adds the same sums
            ' into the portfolio entry. For example, balances of 1000 and 2500 give a lender total
            ' of 3500. A lender with no open loans still gets a zero total row.
            For vz = 0 To UBound(ldr)
                Dim vx As Integer = UBound(lds(vz).lt) + 1
                ReDim Preserve lds(vz).lt(vx)
                lds(vz).lt(vx) = New LenderTotal

                For n = 0 To vx - 1
                    lds(vz).lt(vx).Fees += lds(vz).lt(n).Fees
                    lds(vz).lt(vx).Interest += lds(vz).lt(n).Interest
                    lds(vz).lt(vx).LateFees += lds(vz).lt(n).LateFees
                    lds(vz).lt(vx).Principal += lds(vz).lt(n).Principal
                    lds(vz).lt(vx).TotalPaid += lds(vz).lt(n).TotalPaid
                    lds(vz).lt(vx).Balance += lds(vz).lt(n).Balance

                    lds(UBound(lds)).lt(0).Fees += lds(vz).lt(n).Fees
                    lds(UBound(lds)).lt(0).Interest += lds(vz).lt(n).Interest
                    lds(UBound(lds)).lt(0).LateFees += lds(vz).lt(n).LateFees
                    lds(UBound(lds)).lt(0).Principal += lds(vz).lt(n).Principal
                    lds(UBound(lds)).lt(0).TotalPaid += lds(vz).lt(n).TotalPaid
                    lds(UBound(lds)).lt(0).Balance += lds(vz).lt(n).Balance
                Next

                lds(vz).lt(vx).MonthString = "Lender Total"
            Next

            ' Drawing starts at the first lender, first row.
            x = 0 : y = 0

        End If

        nvCurrentPage += 1
        ReportHeader(g, svTitle, Nothing, Nothing, Nothing)
        ' With exactly one lender, z drops to 0. The loop then draws only that lender, and the
        ' portfolio section, which would repeat the same figures, is skipped.
        If z = 1 Then z = 0
        ' Resumes at lender x, row y, as stored when the previous page broke.
        For vz = x To z
            ' A new lender section needs 100 units plus two lines of space. Otherwise it is
            ' deferred whole to the next page, starting at row 0.
            If nvCursor > nvPageSize.Height - 100 - 2 * g.MeasureString("W", fMedium).Height Then
                x = vz : y = 0
                bv = True
                Exit For
            Else
                AccrualHeader(g, fBSmall, Brushes.Black, lds(vz).LenderName)
                ' The last element is the total row, drawn afterwards in bold. For the portfolio
                ' entry lt has one element, so this loop does nothing and only the bold total
                ' appears.
                For u = y To UBound(lds(vz).lt) - 1
                    ' A mid-lender break stores row u. On the next page the lender header is
                    ' redrawn at 192, then rows resume from u.
                    If nvCursor > nvPageSize.Height - 100 - g.MeasureString("W", fMedium).Height Then
                        x = vz : y = u
                        bv = True
                        Exit For
                    Else
                        AccrualRecord(g, fTiny, Brushes.Black, lds(vz).lt(u))
                    End If
                Next
                ' Passes the inner break outward without drawing the total, which waits for the
                ' lender's remaining rows.
                If bv Then Exit For
                ' Resets y so the next lender starts at its first row.
                y = 0
                AccrualRecord(g, fBTiny, Brushes.Black, lds(vz).lt(UBound(lds(vz).lt)))
            End If
        Next vz

        Return bv
    End Function

    ''' <summary>
    ''' Adds a 20-unit gap, draws the lender name in large bold, then two-line captions beneath it.
    ''' The outer ticks at MarginTop and 800 span both name and captions; the inner ticks span only
    ''' the captions.
    ''' </summary>
    Private Sub AccrualHeader(g As Graphics, f As Font, b As Brush, ld As String)
        nvCursor += 20
        Dim vp As Single = DrawString(ld, g, fBLarge, b, 65, nvCursor, 720, ftLeft)
        Dim vpMax As Single = 0
        ' A leading line break pushes one-word captions to the second line, level with the
        ' two-line captions beside them.
        vpMax = Math.Max(DrawString(vbCrLf & "Account No.", g, f, b, MarginTop, nvCursor + vp, 110, ftCenter), vpMax)
        vpMax = Math.Max(DrawString(vbCrLf & "Borrower", g, f, b, 160, nvCursor + vp, 100, ftCenter), vpMax)
        vpMax = Math.Max(DrawString("Amount" & vbCrLf & "Due", g, f, b, 260, nvCursor + vp, 90, ftCenter), vpMax)
        vpMax = Math.Max(DrawString("Total" & vbCrLf & "Principal", g, f, b, 350, nvCursor + vp, 90, ftCenter), vpMax)
        vpMax = Math.Max(DrawString("Interest" & vbCrLf & "Assessed", g, f, b, 440, nvCursor + vp, 90, ftCenter), vpMax)
        vpMax = Math.Max(DrawString("Late Fees" & vbCrLf & "Assessed", g, f, b, 530, nvCursor + vp, 60, ftCenter), vpMax)
        vpMax = Math.Max(DrawString("Other Fees" & vbCrLf & "Assessed", g, f, b, 590, nvCursor + vp, 70, ftCenter), vpMax)
        vpMax = Math.Max(DrawString("Current" & vbCrLf & "Balance", g, f, b, 660, nvCursor + vp, 90, ftCenter), vpMax)
        vpMax = Math.Max(DrawString("Loan" & vbCrLf & "Date", g, f, b, 750, nvCursor + vp, 50, ftCenter), vpMax)

        ' Header lines are drawn solid black; the pen is then left gray and dashed for
        ' AccrualRecord rows.
        If pTick IsNot Nothing Then pTick.Dispose()
        pTick = New Pen(Color.Black)
        pTick.DashStyle = DashStyle.Solid
        DrawTick(g, MarginTop, nvCursor, vp + vpMax)
        DrawTick(g, 160, nvCursor + vp, vpMax)
        DrawTick(g, 260, nvCursor + vp, vpMax)
        DrawTick(g, 350, nvCursor + vp, vpMax)
        DrawTick(g, 440, nvCursor + vp, vpMax)
        DrawTick(g, 530, nvCursor + vp, vpMax)
        DrawTick(g, 590, nvCursor + vp, vpMax)
        DrawTick(g, 660, nvCursor + vp, vpMax)
        DrawTick(g, 750, nvCursor + vp, vpMax)
        DrawTick(g, 800, nvCursor, vp + vpMax)
        g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
        g.DrawLine(pTick, MarginTop, nvCursor + vp, 800, nvCursor + vp)
        g.DrawLine(pTick, MarginTop, nvCursor + vp + vpMax, 800, nvCursor + vp + vpMax)

        nvCursor += vp + vpMax
        pTick.Dispose()
        pTick = New Pen(Color.Gray)
        pTick.DashStyle = DashStyle.Dash
    End Sub

    Private Sub AccrualRecord(g As Graphics, f As Font, b As Brush, lt As LenderTotal)
        ' Money cells get the currency character and the configured precision. For example, with
        ' precision 2, 1234.5 is shown as 1234.50 after the character, with digit grouping
        ' following regional settings.
        Dim vpMax As Single : vpMax = Math.Max(DrawString(lt.MonthString, g, f, b, MarginTop, nvCursor, 110, ftLeft), vpMax)
        vpMax = Math.Max(DrawString(lt.BorrowerName, g, f, b, 160, nvCursor, 100, ftLeft), vpMax)
        vpMax = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.TotalPaid, MLP2.Config.CurrencyPrecision), g, f, b, 260, nvCursor, 90, ftRight), vpMax)
        vpMax = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.Principal, MLP2.Config.CurrencyPrecision), g, f, b, 350, nvCursor, 90, ftRight), vpMax)
        vpMax = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.Interest, MLP2.Config.CurrencyPrecision), g, f, b, 440, nvCursor, 90, ftRight), vpMax)
        vpMax = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.LateFees, MLP2.Config.CurrencyPrecision), g, f, b, 530, nvCursor, 60, ftRight), vpMax)
        vpMax = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.Fees, MLP2.Config.CurrencyPrecision), g, f, b, 590, nvCursor, 70, ftRight), vpMax)

        vpMax = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.Balance, MLP2.Config.CurrencyPrecision), g, f, b, 660, nvCursor, 90, ftRight), vpMax)
        ' Total rows never set DataDate and keep its default year, so their date cell stays blank.
        If lt.DataDate.Year > 1900 Then vpMax = Math.Max(DrawString(lt.DataDate.ToShortDateString, g, f, b, 750, nvCursor, 50, ftCenter), vpMax)

        DrawTick(g, MarginTop, nvCursor, vpMax)
        DrawTick(g, 160, nvCursor, vpMax)
        DrawTick(g, 260, nvCursor, vpMax)
        DrawTick(g, 350, nvCursor, vpMax)
        DrawTick(g, 440, nvCursor, vpMax)
        DrawTick(g, 530, nvCursor, vpMax)
        DrawTick(g, 590, nvCursor, vpMax)
        DrawTick(g, 660, nvCursor, vpMax)
        DrawTick(g, 750, nvCursor, vpMax)
        DrawTick(g, 800, nvCursor, vpMax)
        ' The rule under each row uses the pen the last header left, so rows are divided by gray
        ' dashes.
        nvCursor += vpMax
        g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
    End Sub
End Module
