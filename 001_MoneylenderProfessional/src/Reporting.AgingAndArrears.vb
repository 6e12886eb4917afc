' Draws aging, arrears and per-loan collection reports onto a Graphics surface, and can also write
' the arrears report to a text stream. DrawAging and DrawArrears build their per-lender totals
' from the Portfolio only on the first call of a report (nvCurrentPage = 0) and keep them in
' module-level arrays. On later calls they pick up drawing from the saved position, and they
' return True whenever the page fills. Every drawing routine moves the shared vertical position
' nvCursor down by the height of each row it draws. Row borders use the shared pen pTick, which
' the header routines switch between black solid and gray dashed before the rows that follow use
' it.
Imports System.Drawing.Printing
Imports System.IO

Imports Moneylender_Professional.MLP2

Partial Public Module Reporting

    '===========================================================================================
    ' Sub           : CollectionsRecord()
    ' Dependencies  : 9/2/2013
    '===========================================================================================
    Private Sub CollectionsRecord(g As Graphics, f As Font, fb As Font, b As Brush,
                                  ln As Loan, bwr As Borrower, rpmts As LoanObject())

        ' Draws one loan's collection card as a two-column grid. The left cell starts at MarginTop
        ' and the right cell at MarginTop + 425, each 375 wide, so the right edge is at MarginTop
        ' + 800. Each row is as tall as the larger of the two heights DrawString returns. nvCursor
        ' moves down by that amount, so the next thing drawn starts below the card.
        Dim svLabel As String
        ' Not initialised, so it starts at the Visual Basic default of 0 and the first Math.Max
        ' simply takes the account-number height.
        Dim nvHeight As Single
        Dim nvTickHeight As Single

        '-------------------------------------------------------------------------------------
        ' Add account number and borrower
        '-------------------------------------------------------------------------------------
        svLabel = ln("AccountNumber")

        nvHeight = Math.Max(DrawString(svLabel, g, fb, b, MarginTop,
                                         nvCursor, 375, ftCenter), nvHeight)

        nvHeight = Math.Max(DrawString(bwr.FormattedName(False), g, fb, b, MarginTop + 375 + 50,
                                         nvCursor, 375, ftCenter), nvHeight)

        ' Draw left and right
        If pTick IsNot Nothing Then pTick.Dispose()
        ' The header row is boxed with a solid black pen. The pen is replaced rather than changed
        ' because this routine and AgingHeader both leave it gray and dashed.
        pTick = New Pen(Color.Black)
        pTick.DashStyle = Drawing2D.DashStyle.Solid

        ' Ticks mark the left edge, the start of the right column and the right edge. There is
        ' none between the columns, so the 50-unit gap stays inside the left cell.
        DrawTick(g, MarginTop, nvCursor, nvHeight)
        DrawTick(g, MarginTop + 375 + 50, nvCursor, nvHeight)
        DrawTick(g, MarginTop + 375 + 50 + 375, nvCursor, nvHeight)

        ' Both the top and bottom borders are placed from the row's starting y, so they must be
        ' drawn before nvCursor moves.
        g.DrawLine(pTick, MarginTop, nvCursor, MarginTop + 375 + 50 + 375, nvCursor)
        g.DrawLine(pTick, MarginTop, nvCursor + nvHeight, MarginTop + 375 + 50 + 375, nvCursor + nvHeight)

        ' Accumulate the height and reset the rectagle
        nvCursor += nvHeight

        '-------------------------------------------------------------------------------------
        ' Add the next scheduled payment
        '------------------------------------------------------------------------------------
        If pTick IsNot Nothing Then pTick.Dispose()
        ' Data rows are separated by gray dashed lines, and this pen stays in pTick after the
        ' routine returns.
        pTick = New Pen(Color.Gray)
        pTick.DashStyle = Drawing2D.DashStyle.Dash
        ' Reset for each row; otherwise a tall header row would set the height of every row after
        ' it.
        nvHeight = 0

        ' NextPayment goes through CDate, so the stored value must convert to a date or this row
        ' throws before it is drawn.
        nvHeight = Math.Max(DrawString("(DATE) " & FormatDateTime(CDate(ln("NextPayment")), Microsoft.VisualBasic.DateFormat.LongDate), g, f, b, MarginTop + 0,
                                      nvCursor, 375, ftLeft), nvHeight)
        nvHeight = Math.Max(DrawString("(DAYPH) " & bwr("DayPhone"), g, f, b, MarginTop + 375 + 50,
                                      nvCursor, 375, ftLeft), nvHeight)

        ' Draw left and right
        DrawTick(g, MarginTop, nvCursor, nvHeight)
        DrawTick(g, MarginTop + 375 + 50, nvCursor, nvHeight)
        DrawTick(g, MarginTop + 375 + 50 + 375, nvCursor, nvHeight)

        nvCursor += nvHeight

        ' Data rows get only a bottom border, drawn after nvCursor has moved; the previous row's
        ' bottom line serves as this row's top.
        g.DrawLine(pTick, MarginTop, nvCursor, MarginTop + 375 + 50 + 375, nvCursor)

        '-------------------------------------------------------------------------------------
        ' Add the payment schedule
        '------------------------------------------------------------------------------------
        nvHeight = 0

        ' PaymentFrequency is narrowed with CByte and cast to PaymentSchedules so
        ' Config.EnumToName can name it; a value above 255 makes CByte overflow.
        nvHeight = Math.Max(DrawString("(SCH) " & Config.EnumToName(CType(CByte(ln("PaymentFrequency")), PaymentSchedules)), g, f, b, MarginTop,
                                      nvCursor, 375, ftLeft), nvHeight)

        nvHeight = Math.Max(DrawString("(EVEPH) " & bwr("EveningPhone"), g, f, b, MarginTop + 375 + 50,
                                       nvCursor, 375, ftLeft), nvHeight)


        ' Draw left and right
        DrawTick(g, MarginTop, nvCursor, nvHeight)
        DrawTick(g, MarginTop + 375 + 50, nvCursor, nvHeight)
        DrawTick(g, MarginTop + 375 + 50 + 375, nvCursor, nvHeight)

        nvCursor += nvHeight

        g.DrawLine(pTick, MarginTop, nvCursor, MarginTop + 375 + 50 + 375, nvCursor)

        '-------------------------------------------------------------------------------------
        ' Add the pending payment
        '------------------------------------------------------------------------------------
        nvHeight = 0

        nvHeight = Math.Max(DrawString("(DUE) " & Config.CurrencyChar & FormatNumber(ln("AmountDue"), Config.CurrencyPrecision), g, f, b, MarginTop,
                                            nvCursor, 375, ftLeft), nvHeight)

        nvHeight = Math.Max(DrawString("(ADDR) " & bwr("PhysicalAddress"), g, f, b, MarginTop + 375 + 50,
                                            nvCursor, 375, ftLeft), nvHeight)

        ' Draw left and right
        DrawTick(g, MarginTop, nvCursor, nvHeight)
        DrawTick(g, MarginTop + 375 + 50, nvCursor, nvHeight)
        DrawTick(g, MarginTop + 375 + 50 + 375, nvCursor, nvHeight)

        nvCursor += nvHeight

        g.DrawLine(pTick, MarginTop, nvCursor, MarginTop + 375 + 50 + 375, nvCursor)

        '-------------------------------------------------------------------------------------
        ' Add the late fees
        '------------------------------------------------------------------------------------
        nvHeight = 0

        nvHeight = Math.Max(DrawString("(LF) " & Config.CurrencyChar & FormatNumber(ln("LateFees"), Config.CurrencyPrecision), g, f, b, MarginTop,
                                            nvCursor, 375, ftLeft), nvHeight)

        nvHeight = Math.Max(DrawString("(ADDR) " & bwr("PhysicalAddress2"), g, f, b, MarginTop + 375 + 50,
                                            nvCursor, 375, ftLeft), nvHeight)

        ' Draw left and right
        DrawTick(g, MarginTop, nvCursor, nvHeight)
        DrawTick(g, MarginTop + 375 + 50, nvCursor, nvHeight)
        DrawTick(g, MarginTop + 375 + 50 + 375, nvCursor, nvHeight)

        nvCursor += nvHeight

        g.DrawLine(pTick, MarginTop, nvCursor, MarginTop + 375 + 50 + 375, nvCursor)

        '-------------------------------------------------------------------------------------
        ' Add the amount past due
        '------------------------------------------------------------------------------------
        nvHeight = 0

        nvHeight = Math.Max(DrawString("(PAST) " & Config.CurrencyChar & FormatNumber(ln("AmountPastDue"), Config.CurrencyPrecision), g, f, b, MarginTop,
                                            nvCursor, 375, ftLeft), nvHeight)

        ' City, state and postal code share one cell, joined as "City, ST Code".
        nvHeight = Math.Max(DrawString("(CSZ) " & bwr("PhysicalCity") & ", " & bwr("PhysicalState") & " " & bwr("PhysicalPostalCode"), g, f, b, MarginTop + 375 + 50,
                                            nvCursor, 375, ftLeft), nvHeight)

        ' Draw left and right
        DrawTick(g, MarginTop, nvCursor, nvHeight)
        DrawTick(g, MarginTop + 375 + 50, nvCursor, nvHeight)
        DrawTick(g, MarginTop + 375 + 50 + 375, nvCursor, nvHeight)

        nvCursor += nvHeight

        g.DrawLine(pTick, MarginTop, nvCursor, MarginTop + 375 + 50 + 375, nvCursor)

        '-------------------------------------------------------------------------------------
        ' Add other fees due
        '------------------------------------------------------------------------------------
        nvHeight = 0

        nvHeight = Math.Max(DrawString("(OTHR) " & Config.CurrencyChar & FormatNumber(ln("ThirdPartyFees"), Config.CurrencyPrecision), g, f, b, MarginTop,
                                            nvCursor, 375, ftLeft), nvHeight)

        nvHeight = Math.Max(DrawString("(EML) " & bwr("EmailAddress"), g, f, b, MarginTop + 375 + 50,
                                            nvCursor, 375, ftLeft), nvHeight)

        ' Draw left and right
        DrawTick(g, MarginTop, nvCursor, nvHeight)
        DrawTick(g, MarginTop + 375 + 50, nvCursor, nvHeight)
        DrawTick(g, MarginTop + 375 + 50 + 375, nvCursor, nvHeight)

        nvCursor += nvHeight

        g.DrawLine(pTick, MarginTop, nvCursor, MarginTop + 375 + 50 + 375, nvCursor)

        '-------------------------------------------------------------------------------------
        ' Add the regular payment
        '------------------------------------------------------------------------------------

        Dim dbRP As Double
        ' The amount shown is what LoanCalculator.GetRegularPayment returns for the next payment
        ' date, the stored RegularPayment and the passed records rpmts, not the stored
        ' RegularPayment field itself.
        dbRP = LoanCalculator.GetRegularPayment(CDate(ln("NextPayment")), CDbl(ln("RegularPayment")), rpmts)

        Dim svRP As String
        svRP = Config.CurrencyChar & FormatNumber(dbRP, Config.CurrencyPrecision)

        nvHeight = 0

        nvHeight = Math.Max(DrawString("(RPMT) " & svRP, g, f, b, MarginTop,
                                      nvCursor, 375, ftLeft), nvHeight)

        nvHeight = Math.Max(DrawString("(SSN) " & bwr("SSN"), g, f, b, MarginTop + 375 + 50,
                                      nvCursor, 375, ftLeft), nvHeight)

        ' Draw left and right
        DrawTick(g, MarginTop, nvCursor, nvHeight)
        DrawTick(g, MarginTop + 375 + 50, nvCursor, nvHeight)
        DrawTick(g, MarginTop + 375 + 50 + 375, nvCursor, nvHeight)

        nvCursor += nvHeight

        g.DrawLine(pTick, MarginTop, nvCursor, MarginTop + 375 + 50 + 375, nvCursor)

        '-------------------------------------------------------------------------------------
        ' Allow space at the bottom to make notes
        '------------------------------------------------------------------------------------
        nvTickHeight = 20

        ' The notes area is two fixed 20-unit rows with outer ticks only, leaving a blank box. The
        ' label goes through g.DrawString directly, so its height does not feed the row height.
        g.DrawString("Notes:", f, b, MarginTop, nvCursor)

        DrawTick(g, MarginTop, nvCursor, nvTickHeight)
        DrawTick(g, MarginTop + 375 + 50 + 375, nvCursor, nvTickHeight)

        nvCursor += nvTickHeight

        g.DrawLine(pTick, MarginTop, nvCursor, MarginTop + 375 + 50 + 375, nvCursor)


        DrawTick(g, MarginTop, nvCursor, nvTickHeight)
        DrawTick(g, MarginTop + 375 + 50 + 375, nvCursor, nvTickHeight)

        nvCursor += nvTickHeight

        g.DrawLine(pTick, MarginTop, nvCursor, MarginTop + 375 + 50 + 375, nvCursor)

        ' One line of the font's height, measured on "W", is left as spacing before whatever is
        ' drawn next.
        nvCursor += g.MeasureString("W", f).Height

    End Sub

    '-------------------------------------------------------------------------------------
    ' Draw aging
    '-------------------------------------------------------------------------------------
    Public Function DrawAging(g As Graphics,
                        svTitle As String,
                        pfl As Portfolio) As Object

        ' Builds an aging table per lender on the first call, then draws it across as many calls
        ' as pages are needed. Returns True when a page fills with entries still to draw. When the
        ' loop completes, the function falls off the end and returns Nothing, the default for
        ' Object.
        Initialize("Verdana")

        '------------------------------------------------------------------------------------
        ' Set the value of objects we need to not overwrite
        '-----------------------------------------------------------------------------------
        Dim lb As LoanObject()

        ' Totals are built only when nvCurrentPage is 0. Later calls reuse alr and resume from x,
        ' so nvCurrentPage must be 0 when a new report starts or the previous totals are drawn
        ' again.
        If nvCurrentPage = 0 Then

            lb = pfl.SortRecords(MLP2ObjectTypes.Lender)
            ' z ends as the index of the portfolio total, one past the last lender. Example: three
            ' lenders give UBound(lb) = 2, alr indices 0 to 3, and z = 3.
            z = UBound(lb) + 1

            ' Create a lender array
            ReDim alr(UBound(lb) + 1)
            ' The extra last slot holds the portfolio-wide total, which is filled by adding each
            ' lender's buckets once that lender's loans are summed.
            alr(UBound(alr)) = New AgingLender
            alr(UBound(alr)).Label = "Portfolio Total"
            alr(UBound(alr)).Totals(0) = New AgingTotal
            alr(UBound(alr)).Totals(1) = New AgingTotal
            alr(UBound(alr)).Totals(0).Label = "Amount Due"
            alr(UBound(alr)).Totals(1).Label = "Balance Due"

            For e = 0 To UBound(lb)

                ' create a new record
                alr(e) = New AgingLender
                alr(e).Label = lb(e).ToString
                ' Totals(0) sums each loan's AmountDue and Totals(1) sums its Balance, so every
                ' lender gets two rows with the same bucket columns.
                alr(e).Totals(0) = New AgingTotal
                alr(e).Totals(1) = New AgingTotal
                alr(e).Totals(0).Label = "Amount Due"
                alr(e).Totals(1).Label = "Balance Due"

                ' compute the record
                Dim oEnum As IEnumerator
                ' Only the loans returned for this lender's ObjectID are summed into its record.
                oEnum = pfl.SortSubindexRecords(MLP2ObjectTypes.Loan, 1, lb(e).ObjectID).GetEnumerator
                oEnum.Reset()

                While oEnum.MoveNext

                    With CType(oEnum.Current, Loan)

                        ' Each loan lands in exactly one bucket by status: Current goes to Paid,
                        ' Due goes to Due, and the three late statuses go to 30, 60 and 90 days.
                        ' Every other status goes to 120+. Example: a Late_60_Days loan with
                        ' AmountDue 200 and Balance 1500 adds 200 to Totals(0).Amount60 and 1500
                        ' to Totals(1).Amount60.
                        Select Case .Status

                            Case LoanStatuses.Current
                                alr(e).Totals(0).AmountPaid += (.Item("AmountDue"))
                                alr(e).Totals(1).AmountPaid += (.Item("Balance"))

                            Case LoanStatuses.Due
                                alr(e).Totals(0).AmountDue += (.Item("AmountDue"))
                                alr(e).Totals(1).AmountDue += (.Item("Balance"))

                            Case LoanStatuses.Late_30_Days
                                alr(e).Totals(0).Amount30 += (.Item("AmountDue"))
                                alr(e).Totals(1).Amount30 += (.Item("Balance"))

                            Case LoanStatuses.Late_60_Days
                                alr(e).Totals(0).Amount60 += (.Item("AmountDue"))
                                alr(e).Totals(1).Amount60 += (.Item("Balance"))

                            Case LoanStatuses.Late_90_Days
                                alr(e).Totals(0).Amount90 += (.Item("AmountDue"))
                                alr(e).Totals(1).Amount90 += (.Item("Balance"))

                            Case Else
                                alr(e).Totals(0).Amount120 += (.Item("AmountDue"))
                                alr(e).Totals(1).Amount120 += (.Item("Balance"))

                        End Select

                    End With

                End While

                ' Add totals
                alr(UBound(alr)).Totals(0).AmountPaid += alr(e).Totals(0).AmountPaid
                ' The portfolio entry is updated after each lender, so when the loop ends it holds
                ' the sum of all lenders in both rows.
                alr(UBound(alr)).Totals(0).AmountDue += alr(e).Totals(0).AmountDue
                alr(UBound(alr)).Totals(0).Amount30 += alr(e).Totals(0).Amount30
                alr(UBound(alr)).Totals(0).Amount60 += alr(e).Totals(0).Amount60
                alr(UBound(alr)).Totals(0).Amount90 += alr(e).Totals(0).Amount90
                alr(UBound(alr)).Totals(0).Amount120 += alr(e).Totals(0).Amount120

                alr(UBound(alr)).Totals(1).AmountPaid += alr(e).Totals(1).AmountPaid
                alr(UBound(alr)).Totals(1).AmountDue += alr(e).Totals(1).AmountDue
                alr(UBound(alr)).Totals(1).Amount30 += alr(e).Totals(1).Amount30
                alr(UBound(alr)).Totals(1).Amount60 += alr(e).Totals(1).Amount60
                alr(UBound(alr)).Totals(1).Amount90 += alr(e).Totals(1).Amount90
                alr(UBound(alr)).Totals(1).Amount120 += alr(e).Totals(1).Amount120


            Next e

            ' Drawing starts from the first entry.
            x = 0
            y = 0

        End If

        ' Counted only here, on the drawing path; a non-zero value is what stops the totals being
        ' rebuilt on the next call.
        nvCurrentPage = nvCurrentPage + 1

        ReportHeader(g, svTitle, Nothing, Nothing, Nothing)

        ' With one lender, the portfolio total would repeat that lender's figures, so only entry 0
        ' is drawn. Example: one lender gives alr(0) and alr(1), so z = 1; it becomes 0, and the
        ' loop draws alr(0) alone.
        If z = 1 Then z = 0

        ' x is the entry to start from: 0 on the first page, or the entry that did not fit when
        ' the previous page filled.
        For c = x To z
            Const rMargin As Integer = 100
            Const nLineBuffer As Integer = 5

            ' A lender block starts only if five lines plus the 100-unit bottom margin still fit.
            ' Example: with a page height of 1100 and a line height of 15, a block starts only
            ' while nvCursor is at most 925.
            If nvCursor > nvPageSize.Height - rMargin - nLineBuffer * g.MeasureString("W", fMedium).Height Then
                ' The current lender is saved so it is drawn whole at the top of the next page.
                ' Returning here leaves alr, x and z in place for that call.
                x = c
                y = 0

                Return True
            End If

            ' Each lender gets a header, then its AmountDue row and its Balance row. AgingRecord
            ' relies on the gray dashed pen that AgingHeader leaves in pTick.
            AgingHeader(g, fMedium, Brushes.Black, alr(c).Label)

            AgingRecord(g, fMedium, Brushes.Black, alr(c).Totals(0))
            AgingRecord(g, fMedium, Brushes.Black, alr(c).Totals(1))
        Next c

    End Function

    ''' <summary>
    ''' Draws one lender's heading band: a 35-unit gap, the lender label across 720 units, then
    ''' bucket captions at fixed x positions 140 to 690, each 110 wide. It ends by setting pTick to
    ''' gray dashed for the value rows that follow.
    ''' </summary>
    Private Sub AgingHeader(g As Graphics, f As Font, b As Brush, ld As String)

        Dim nvHeight As Single

        nvCursor += 35
        Using pLine As New Pen(Color.Black, 1)
            g.DrawLine(pLine, MarginTop, nvCursor, MarginTop + 375 + 50 + 375, nvCursor)
        End Using

        nvHeight = DrawString(ld, g, f, b, MarginTop + 15, nvCursor, 720, ftLeft)

        Using pLine As New Pen(Color.Black, 1)
            g.DrawLine(pLine, MarginTop, nvCursor + nvHeight, MarginTop + 375 + 50 + 375, nvCursor + nvHeight)
        End Using

        Dim nvCellHeight As Single = 0

        ' capture the starting point
        nvCellHeight = Math.Max(DrawString("Paid", g, f, b, 140, nvCursor + nvHeight, 110, ftCenter), nvCellHeight)
        nvCellHeight = Math.Max(DrawString("Due", g, f, b, 250, nvCursor + nvHeight, 110, ftCenter), nvCellHeight)
        nvCellHeight = Math.Max(DrawString("30 Days", g, f, b, 360, nvCursor + nvHeight, 110, ftCenter), nvCellHeight)
        nvCellHeight = Math.Max(DrawString("60 Days", g, f, b, 470, nvCursor + nvHeight, 110, ftCenter), nvCellHeight)
        nvCellHeight = Math.Max(DrawString("90 Days", g, f, b, 580, nvCursor + nvHeight, 110, ftCenter), nvCellHeight)
        nvCellHeight = Math.Max(DrawString("120+ Days", g, f, b, 690, nvCursor + nvHeight, 110, ftCenter), nvCellHeight)

        ' Draw left and right
        If pTick IsNot Nothing Then pTick.Dispose()
        pTick = New Pen(Color.Black)
        pTick.DashStyle = Drawing2D.DashStyle.Solid

        ' The outer ticks span both the label and caption rows, while the inner ticks span only
        ' the captions, so the lender label reads as one merged cell.
        DrawTick(g, MarginTop, nvCursor, nvHeight + nvCellHeight)
        DrawTick(g, 140, nvCursor + nvHeight, nvCellHeight)
        DrawTick(g, 250, nvCursor + nvHeight, nvCellHeight)
        DrawTick(g, 360, nvCursor + nvHeight, nvCellHeight)
        DrawTick(g, 470, nvCursor + nvHeight, nvCellHeight)
        DrawTick(g, 580, nvCursor + nvHeight, nvCellHeight)
        DrawTick(g, 690, nvCursor + nvHeight, nvCellHeight)

        DrawTick(g, MarginTop + 375 + 50 + 375, nvCursor, nvHeight + nvCellHeight)

        g.DrawLine(pTick, MarginTop, nvCursor, MarginTop + 375 + 50 + 375, nvCursor)
        g.DrawLine(pTick, MarginTop, nvCursor + nvHeight, MarginTop + 375 + 50 + 375, nvCursor + nvHeight)
        g.DrawLine(pTick, MarginTop, nvCursor + nvHeight + nvCellHeight, MarginTop + 375 + 50 + 375, nvCursor + nvHeight + nvCellHeight)

        ' Accumulate the height and reset the rectagle
        nvCursor += nvHeight + nvCellHeight

        If pTick IsNot Nothing Then pTick.Dispose()
        pTick = New Pen(Color.Gray)
        pTick.DashStyle = Drawing2D.DashStyle.Dash
    End Sub

    '-------------------------------------------------------------------------------------
    ' Draw aging record
    '-------------------------------------------------------------------------------------
    Private Sub AgingRecord(g As Graphics, f As Font, b As Brush,
                            lt As AgingTotal)

        ' Draws one bucket row. The label is right-aligned in a 90-wide cell at MarginTop, and six
        ' values follow, each right-aligned in a 110-wide cell from MarginTop + 90. The value
        ' cells are offsets from MarginTop, while the ticks and AgingHeader's captions use fixed x
        ' positions. The two grids coincide when MarginTop is 50: MarginTop + 90 = 140, MarginTop
        ' + 200 = 250, and so on.
        Dim nvHeight As Single = 0

        ' capture the starting point
        nvHeight = Math.Max(DrawString(lt.Label, g, f, b, MarginTop + 0, nvCursor, 90, ftRight), nvHeight)

        nvHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(lt.AmountPaid, Config.CurrencyPrecision), g, f, b, MarginTop + 90, nvCursor, 110, ftRight), nvHeight)
        nvHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(lt.AmountDue, Config.CurrencyPrecision), g, f, b, MarginTop + 200, nvCursor, 110, ftRight), nvHeight)
        nvHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(lt.Amount30, Config.CurrencyPrecision), g, f, b, MarginTop + 310, nvCursor, 110, ftRight), nvHeight)
        nvHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(lt.Amount60, Config.CurrencyPrecision), g, f, b, MarginTop + 420, nvCursor, 110, ftRight), nvHeight)
        nvHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(lt.Amount90, Config.CurrencyPrecision), g, f, b, MarginTop + 530, nvCursor, 110, ftRight), nvHeight)
        nvHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(lt.Amount120, Config.CurrencyPrecision), g, f, b, MarginTop + 640, nvCursor, 110, ftRight), nvHeight)

        ' Draw left and right
        DrawTick(g, MarginTop, nvCursor, nvHeight)
        DrawTick(g, 140, nvCursor, nvHeight)
        DrawTick(g, 250, nvCursor, nvHeight)
        DrawTick(g, 360, nvCursor, nvHeight)
        DrawTick(g, 470, nvCursor, nvHeight)
        DrawTick(g, 580, nvCursor, nvHeight)
        DrawTick(g, 690, nvCursor, nvHeight)
        DrawTick(g, MarginTop + 375 + 50 + 375, nvCursor, nvHeight)

        ' Accumulate the height and reset the rectagle
        nvCursor += nvHeight

        ' Drawn with whatever pen pTick currently holds, which is the gray dashed pen that
        ' AgingHeader sets.
        g.DrawLine(pTick, MarginTop, nvCursor, MarginTop + 375 + 50 + 375, nvCursor)

    End Sub

    '===========================================================================================
    ' Sub           : DrawArrears()
    '===========================================================================================
    Public Function DrawArrears(g As Graphics,
                        svTitle As String, ByVal dtTarget As Date,
                        pfl As Portfolio, Optional sw As System.IO.StreamWriter = Nothing) As Object

        ' Computes arrears as of dtTarget for each lender's loans on the first call. It then draws
        ' them page by page on g, returning True when a page fills, or writes them all to sw when
        ' a stream is given. As in DrawAging, the last array entry holds the portfolio and z is
        ' its index.
        Initialize("Verdana")

        '------------------------------------------------------------------------------------
        ' Set the value of objects we need to not overwrite
        '-----------------------------------------------------------------------------------

        If nvCurrentPage = 0 Then

            Dim lb As LoanObject()
            lb = pfl.SortRecords(MLP2ObjectTypes.Lender)
            z = UBound(lb) + 1

            ' Create a lender array
            ReDim arr(z)
            ' The Portfolio entry collects one summary total from each lender after that lender is
            ' finished.
            arr(z) = New ArrearsLender("Portfolio")

            For e = 0 To UBound(lb)

                ' compute the record
                Dim oEnum As IEnumerator

                oEnum = pfl.SortSubindexRecords(MLP2ObjectTypes.Loan, 1, lb(e).ObjectID).GetEnumerator

                oEnum.Reset()
                Dim ln As New Collection

                ' create a new record
                arr(e) = New ArrearsLender(lb(e).ToString)

                Do While oEnum.MoveNext

                    With CType(oEnum.Current, Loan)

                        ' if the loan opened before the arrears date and is still open
                        ' or was closed after the arrears date,
                        ' create a computation package and compute
                        If .Item("OpenDate") < dtTarget And
                        (.Item("Closed") = LoanClosedStatuses.Open Or
                         .Item("CloseDate") > dtTarget) Then

                            ' Only loans open on dtTarget are computed: opened strictly before it,
                            ' and either still open or closed strictly after it. A loan opened or
                            ' closed on dtTarget itself is left out.
                            Dim cp As New ComputePackage(pfl, CType(oEnum.Current, Loan))
                            ' ArrearsDate is set before ComputeBalance runs. If cp.ArrearsTotal is
                            ' still Nothing afterwards, the loan adds no row.
                            cp.ArrearsDate = dtTarget
                            LoanCalculator.ComputeBalance(cp, False)

                            If Not IsNothing(cp.ArrearsTotal) Then

                                arr(e).Totals.Add(cp.ArrearsTotal)
                            End If

                            ' Lets the Windows Forms message loop run between loans so the
                            ' interface keeps responding during a long computation.
                            System.Windows.Forms.Application.DoEvents()

                        End If

                    End With

                Loop

                ' Finish runs before the last item is read. Collection indexing is 1-based, so
                ' Item(Count) is the final entry of this lender's Totals after Finish, and that
                ' entry is what the portfolio receives.
                arr(e).Finish()
                arr(z).Totals.Add(arr(e).Totals.Item(arr(e).Totals.Count))

            Next e

            ' The portfolio entry is finished over the per-lender entries it has just received.
            arr(z).Finish()

            x = 0
            ' y starts at 1 because Totals is a 1-based Collection.
            y = 1

        End If

        '------------------------------------------------------------------------------------
        ' print to screen
        '------------------------------------------------------------------------------------

        If IsNothing(sw) Then

            ' The page count moves only on the screen path; the file path leaves nvCurrentPage at
            ' 0.
            nvCurrentPage = nvCurrentPage + 1

            ReportHeader(g, svTitle, dtTarget, Nothing, Nothing)

            ' As in DrawAging, a lone lender's duplicate portfolio entry is skipped, but only when
            ' drawing; the file path still writes both entries.
            If z = 1 Then z = 0

            For c = x To z

                ' A lender block needs room for five lines above the bottom margin before its
                ' heading is drawn.
                If nvCursor > nvPageSize.Height - 100 - 5 * g.MeasureString("W", fMedium).Height Then
                    x = c
                    y = 1
                    ' Resuming at this lender with y = 1 draws it from its heading on the next
                    ' page.
                    Return True
                End If

                arr(c).Draw(g, fMedium, Brushes.Black)

                ' d walks the 1-based Totals. After a page break, y holds the row to continue
                ' from, and arr(c).Draw has already drawn the lender heading again above it.
                For d = y To arr(c).Totals.Count

                    ' Each total row needs only one line of room, so one lender's rows can split
                    ' across pages.
                    If nvCursor > nvPageSize.Height - 100 - 1 * g.MeasureString("W", fMedium).Height Then
                        x = c
                        y = d
                        Return True
                    End If
                    CType(arr(c).Totals(d), ArrearsTotal).Draw(g, fSmall, Brushes.Black)
                Next d

                ' Every following lender starts from its first row.
                y = 1

            Next c

        Else

            '------------------------------------------------------------------------------------
            ' Print to file
            '------------------------------------------------------------------------------------

            ReportHeader(Nothing, svTitle, dtTarget, Nothing, sw)

            ' Every entry from x to z is written with no page checks; x is 0 once the totals have
            ' just been built.
            For c = x To z
                arr(c).Write(sw)
            Next c

        End If

        ' If we get here we must now be finished with the print job

    End Function


End Module
