' Builds a per-lender report of principal disbursed, payments and remaining credit on each loan
' over a date range, either drawn page by page onto a Graphics surface or written as CSV lines to
' a StreamWriter. On its first call DrawSOLDisbursalsPayments fills the module-level lds array
' once: one LenderData per lender, holding a LenderTotal per loan plus a trailing lender-total
' slot, and then a final Portfolio Total entry. Later calls reuse that array and resume from the
' saved x (lender) and y (row) positions, returning True whenever a page filled up before
' everything was printed. The two private routines draw a six-column credit-limit header and row
' using the shared nvCursor and pTick, or emit the matching CSV lines.
Option Explicit On

Imports System.Drawing.Drawing2D
Imports Moneylender_Professional.MLP2


Partial Public Module Reporting

    ''' <summary>
    ''' Draws the lender name and six centred column headings, then advances nvCursor past them;
    ''' with an export file it instead writes one quoted CSV heading line and leaves nvCursor alone.
    ''' </summary>
    Private Sub SOLDisbursedHeader(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal ld As String, Optional ByRef ExportFile As IO.StreamWriter = Nothing)
        If IsNothing(ExportFile) Then
            Dim h1 As Single, h2 As Single
            ' Leaves a 20-unit gap above each lender block before the name is drawn at x 65.
            nvCursor += 20
            h1 = DrawString(ld, g, fBLarge, b, 65, nvCursor, 720, ftLeft)
            With ftCenter
                ' h2 starts at 0 and keeps the tallest heading; the vbCrLf prefix pushes
                ' single-word headings down a line so all six fill the same two-line band.
                h2 = Math.Max(DrawString(vbCrLf & "Account No.", g, f, b, colLeft(colWidthsSOLAvailCredit, 1), nvCursor + h1, colWidthsSOLAvailCredit(1), ftCenter), h2)
                h2 = Math.Max(DrawString(vbCrLf & "Borrower", g, f, b, colLeft(colWidthsSOLAvailCredit, 2), nvCursor + h1, colWidthsSOLAvailCredit(2), ftCenter), h2)
                h2 = Math.Max(DrawString("Date" & vbCrLf & "Opened", g, f, b, colLeft(colWidthsSOLAvailCredit, 3), nvCursor + h1, colWidthsSOLAvailCredit(3), ftCenter), h2)
                h2 = Math.Max(DrawString("Credit" & vbCrLf & "Limit", g, f, b, colLeft(colWidthsSOLAvailCredit, 4), nvCursor + h1, colWidthsSOLAvailCredit(4), ftCenter), h2)
                h2 = Math.Max(DrawString("Principal" & vbCrLf & "Disbursed", g, f, b, colLeft(colWidthsSOLAvailCredit, 5), nvCursor + h1, colWidthsSOLAvailCredit(5), ftCenter), h2)
                h2 = Math.Max(DrawString("Available" & vbCrLf & "Credit", g, f, b, colLeft(colWidthsSOLAvailCredit, 6), nvCursor + h1, colWidthsSOLAvailCredit(6), ftCenter), h2)
            End With

            ' The previous pen is disposed before a solid black one replaces it for the header
            ' frame.
            If pTick IsNot Nothing Then pTick.Dispose()
            pTick = New Pen(Color.Black)
            pTick.DashStyle = Drawing2D.DashStyle.Solid

            ' Seven edges bound six columns: the first edge spans both name and headings (h1 +
            ' h2), the rest only the heading band, so the lender name reads as one unbroken cell.
            DrawTick(g, colLeft(colWidthsSOLAvailCredit, 1), nvCursor, h1 + h2)
            DrawTick(g, colLeft(colWidthsSOLAvailCredit, 2), nvCursor + h1, h2)
            DrawTick(g, colLeft(colWidthsSOLAvailCredit, 3), nvCursor + h1, h2)
            DrawTick(g, colLeft(colWidthsSOLAvailCredit, 4), nvCursor + h1, h2)
            DrawTick(g, colLeft(colWidthsSOLAvailCredit, 5), nvCursor + h1, h2)
            DrawTick(g, colLeft(colWidthsSOLAvailCredit, 6), nvCursor + h1, h2)
            DrawTick(g, colLeft(colWidthsSOLAvailCredit, 7), nvCursor + h1, h2)

            ' Three rules out to x 800: above the name, between name and headings, and below the
            ' headings.
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
            g.DrawLine(pTick, MarginTop, nvCursor + h1, 800, nvCursor + h1)
            g.DrawLine(pTick, MarginTop, nvCursor + h1 + h2, 800, nvCursor + h1 + h2)

            nvCursor = nvCursor + h1 + h2
            ' pTick is left as a grey dashed pen, so row separators drawn after this header (as in
            ' SOLDisbursedRecord) come out lighter than the header frame and find a pen already
            ' set.
            pTick.Dispose()
            pTick = New Pen(Color.Gray)
            pTick.DashStyle = Drawing2D.DashStyle.Dash
        Else
            ' Heading order matches the field order written by SOLDisbursedRecord.
            Dim l As String = ""
            l += """Account No."","
            l += """Borrower"","
            l += """Date Opened"","
            l += """Credit Limit"","
            l += """Principal Disbursed"","
            l += """Available Credit"""
            ExportFile.WriteLine(l)
        End If

    End Sub

    ''' <summary>
    ''' Writes one loan or total row: the account number (kept in MonthString), borrower, open date
    ''' and three currency amounts, each placed in the column laid out by SOLDisbursedHeader.
    ''' </summary>
    Private Sub SOLDisbursedRecord(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal lt As LenderTotal, Optional ByRef ExportFile As IO.StreamWriter = Nothing)
        ' h starts at 0 and ends as the tallest cell, which sets the row height for the ticks and
        ' the cursor advance.
        Dim h As Single
        If IsNothing(ExportFile) Then
            With lt
                h = Math.Max(DrawString(.MonthString, g, f, b, colLeft(colWidthsSOLAvailCredit, 1), nvCursor, colWidthsSOLAvailCredit(1), ftLeft), h)
                h = Math.Max(DrawString(.BorrowerName, g, f, b, colLeft(colWidthsSOLAvailCredit, 2), nvCursor, colWidthsSOLAvailCredit(2), ftLeft), h)
                ' An unset open date equals Nothing (Date's default value) and prints blank, as
                ' happens on total rows, which never get a date.
                h = Math.Max(DrawString(IIf(.LoanOpenDate = Nothing, "", .LoanOpenDate.ToShortDateString), g, f, b, colLeft(colWidthsSOLAvailCredit, 3), nvCursor, colWidthsSOLAvailCredit(3), ftLeft), h)
                ' Amounts are right-aligned with the configured currency symbol and digit count.
                h = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(.CreditLimit, Config.CurrencyPrecision), g, f, b, colLeft(colWidthsSOLAvailCredit, 4), nvCursor, colWidthsSOLAvailCredit(4), ftRight), h)
                h = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(.PrincipalDisbursed, Config.CurrencyPrecision), g, f, b, colLeft(colWidthsSOLAvailCredit, 5), nvCursor, colWidthsSOLAvailCredit(5), ftRight), h)
                h = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(.AvailableCredit, Config.CurrencyPrecision), g, f, b, colLeft(colWidthsSOLAvailCredit, 6), nvCursor, colWidthsSOLAvailCredit(6), ftRight), h)
            End With

            DrawTick(g, colLeft(colWidthsSOLAvailCredit, 1), nvCursor, h)
            DrawTick(g, colLeft(colWidthsSOLAvailCredit, 2), nvCursor, h)
            DrawTick(g, colLeft(colWidthsSOLAvailCredit, 3), nvCursor, h)
            DrawTick(g, colLeft(colWidthsSOLAvailCredit, 4), nvCursor, h)
            DrawTick(g, colLeft(colWidthsSOLAvailCredit, 5), nvCursor, h)
            DrawTick(g, colLeft(colWidthsSOLAvailCredit, 6), nvCursor, h)
            DrawTick(g, colLeft(colWidthsSOLAvailCredit, 7), nvCursor, h)
            nvCursor += h
            ' The separator uses whatever pen the header left in pTick.
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
        Else
            Dim l As String = ""
            With lt
                ' Text fields are quoted with embedded quotes doubled, so a name containing a
                ' comma or quote stays one CSV field.
                l += """" & Replace(.MonthString, """", """""") & """"
                l += ",""" & Replace(.BorrowerName, """", """""") & """"
                l &= ",""" + IIf(.LoanOpenDate = Nothing, "", .LoanOpenDate.ToShortDateString) + """"
                ' Amounts are rounded to the currency precision and formatted with the invariant
                ' culture, so the separator is always a period with no symbol or grouping; with
                ' precision 2, 1234.567 becomes 1234.57.
                l += "," & Math.Round(.CreditLimit, Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)
                l += "," & Math.Round(.PrincipalDisbursed, Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)
                l += "," & Math.Round(.AvailableCredit, Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)
            End With
            ExportFile.WriteLine(l)
        End If

    End Sub

    'Draws the Principal Disbursed and Payments report
    ''' <summary>
    ''' Draws the Principal Payments and Disbursements report
    ''' </summary>
    Public Function DrawSOLDisbursalsPayments(g As Graphics, svTitle As String, pfl As Portfolio, FirstDate As Date, LastDate As Date, IncludeClosed As Boolean, SortAccount As Boolean, Optional ByRef ExportFile As IO.StreamWriter = Nothing) As Boolean
        ' Stays False unless a page break is hit, telling the caller no further page is needed.
        Dim MoreToCome As Boolean
        Dim svBalanceField As String

        Initialize("Verdana")

        ' Data is built only on the first call; later pages reuse the module-level lds array and
        ' the x/y resume points.
        If nvCurrentPage = 0 Then
            ' Payment dates come from DateApplied under the accrual method and from DateReceived
            ' otherwise, for both the period filter and the balance cut-off.
            svBalanceField = IIf(Config.AccrualMethod, "DateApplied", "DateReceived")

            'Setup the data
            Dim lds() As LoanObject = pfl.SortRecords(MLP2ObjectTypes.Lender)
            ' z is the lender count and also the index of the Portfolio Total slot appended below.
            ' Inside this block the local lds shadows the module field, hence the Reporting.
            ' qualifier; after End If, lds means the module array again.
            z = UBound(lds) + 1
            ReDim Reporting.lds(UBound(lds) + 1)

            'Setup Portfolio Total 
            Reporting.lds(UBound(Reporting.lds)) = New LenderData
            Reporting.lds(UBound(Reporting.lds)).LenderName = "Portfolio Total"
            ReDim Reporting.lds(UBound(Reporting.lds)).lt(0)
            Reporting.lds(UBound(Reporting.lds)).lt(0) = New LenderTotal
            Reporting.lds(UBound(Reporting.lds)).lt(0).MonthString = "Portfolio Total"

            For i = 0 To UBound(lds)

                'Setup the Lender
                Reporting.lds(i) = New LenderData
                Reporting.lds(i).LenderName = lds(i).ToString

                'Set up the details
                Dim alt() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.Loan, 1, lds(i).ObjectID)
                ' One slot per loan plus a final lender-total slot; every slot is created, so
                ' skipped loans remain zero-valued entries that add nothing to the totals.
                ReDim Reporting.lds(i).lt(UBound(alt) + 1)
                For j = 0 To UBound(Reporting.lds(i).lt)
                    Reporting.lds(i).lt(j) = New LenderTotal
                Next
                For j = 0 To UBound(alt)
                    Dim ln As Loan = CType(alt(j), Loan)
                    Dim closed_ok As Boolean = (ln("Closed") = LoanClosedStatuses.Open)
                    ' Open loans are always included; closed ones only when IncludeClosed is set.
                    Reporting.lds(i).lt(j).Include = (closed_ok Or IncludeClosed)
                    If Reporting.lds(i).lt(j).Include Then

                        Reporting.lds(i).lt(j).MonthString = ln("AccountNumber")
                        Reporting.lds(i).lt(j).LoanOpenDate = ln("OpenDate")

                        ' TryParse leaves the limit at 0 when Custom2 is blank or not numeric.
                        Double.TryParse(ln("Custom2"), Reporting.lds(i).lt(j).CreditLimit) 'credit limit entered in custom 2 field
                        ' Counts the original principal plus every positive disbursal regardless
                        ' of the report dates; it drives available credit, not the period columns.
                        Dim AccumulatedTotal As Double = ln("Principal")
                        Reporting.lds(i).lt(j).PrincipalDisbursed = 0
                        Reporting.lds(i).lt(j).Balance = ln("Principal") 'original loan principal

                        ' The original principal counts as disbursed in the period only when the
                        ' first interest date falls inside the range, both ends included.
                        If (ln("FirstInterest") >= FirstDate) AndAlso (ln("FirstInterest") <= LastDate) Then
                            Reporting.lds(i).lt(j).PrincipalDisbursed += ln("Principal")
                        End If

                        Dim brw As Borrower = CType(pfl.LoanObject(ln("Borrower1"), MLP2ObjectTypes.Borrower, True), Borrower)
                        ' And does not short-circuit, so brw("Company") is read even when the
                        ' preference is off.
                        If Config.CompanyPreference And Len(brw("Company")) > 0 Then
                            Reporting.lds(i).lt(j).BorrowerName = brw("Company")
                        Else
                            'Original borrower - last name and first initial. Not guaranteeing uniqueness
                            If Len(brw("LastName")) > 0 Or Len(brw("FirstName")) > 0 Then
                                ' Last name, a space and the first initial; Trim removes the stray
                                ' space when either part is empty.
                                Reporting.lds(i).lt(j).BorrowerName = Trim(CStr(brw("LastName") & " " & Mid(CStr(brw("FirstName")), 1, 1)))
                            Else
                                Reporting.lds(i).lt(j).BorrowerName = brw("Company")
                            End If
                        End If

                        Dim subs() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.Payment, 1, ln.ObjectID)
                        For k = 0 To UBound(subs)
                            ' Only positive disbursals raise the all-time total; negative
                            ' adjustments leave it unchanged.
                            If subs(k)("PrincipalOnly") = PaymentTypes.Principal_Disbursal_Or_Adjustment Then
                                'Positive - Negative Principal Only AKA Debtor
                                If subs(k)("Amount") > 0 Then
                                    AccumulatedTotal += subs(k)("Amount")
                                End If
                            End If
                            ' Both ends count, as for the opening principal above.
                            If (subs(k).Item(svBalanceField).Date >= FirstDate.Date) AndAlso (subs(k).Item(svBalanceField) <= LastDate) Then
                                Select Case CType(subs(k)("PrincipalOnly"), PaymentTypes)
                                    ' Regular, principal and interest-only payments feed the
                                    ' payment columns, with fees combining repaid fees and
                                    ' third-party amounts.
                                    Case PaymentTypes.Principal_Payment, PaymentTypes.Regular_Payment, PaymentTypes.Interest_Strict
                                        Reporting.lds(i).lt(j).Fees += subs(k)("FeesRepaid")
                                        Reporting.lds(i).lt(j).Principal += subs(k)("Principal")
                                        Reporting.lds(i).lt(j).TotalPaid += subs(k)("Amount")
                                        Reporting.lds(i).lt(j).Interest += subs(k)("Interest")
                                        Reporting.lds(i).lt(j).Fees += subs(k)("ThirdParty")
                                    Case PaymentTypes.Principal_Disbursal_Or_Adjustment
                                        If subs(k)("Amount") > 0 Then
                                            Reporting.lds(i).lt(j).PrincipalDisbursed += subs(k)("Amount")
                                        End If
                                End Select
                            End If
                            ' Balance ends as that of the last payment in sort order dated on or
                            ' before LastDate; with no such payment it keeps the original
                            ' principal.
                            If (subs(k).Item(svBalanceField) <= LastDate) Then
                                Reporting.lds(i).lt(j).Balance = subs(k)("Balance")
                            End If


                        Next
                        ' Limit minus all-time disbursals, floored at 0: a 10,000 limit with 6,000
                        ' principal and 3,000 later disbursed gives 1,000, while 5,000 disbursed
                        ' gives 0 rather than -1,000.
                        Reporting.lds(i).lt(j).AvailableCredit = Math.Max(Reporting.lds(i).lt(j).CreditLimit - AccumulatedTotal, 0)
                    End If
                Next
            Next

            'Accumulate
            Dim tp As Integer = UBound(Reporting.lds)
            ' Runs over real lenders only (the local lds), so the Portfolio Total slot is filled
            ' but never summed into itself.
            For i = 0 To UBound(lds)
                ' a is the lender-total slot; slots 0 to a-1 are loans, with excluded ones adding
                ' zeros.
                Dim a As Integer = UBound(Reporting.lds(i).lt)
                Reporting.lds(i).lt(a).MonthString = "Lender Total"
                For j = 0 To a - 1
                    Reporting.lds(i).lt(a).CreditLimit += Reporting.lds(i).lt(j).CreditLimit
                    Reporting.lds(i).lt(a).PrincipalDisbursed += Reporting.lds(i).lt(j).PrincipalDisbursed
                    Reporting.lds(i).lt(a).AvailableCredit += Reporting.lds(i).lt(j).AvailableCredit
                    Reporting.lds(i).lt(a).Fees += Reporting.lds(i).lt(j).Fees
                    Reporting.lds(i).lt(a).Principal += Reporting.lds(i).lt(j).Principal
                    Reporting.lds(i).lt(a).TotalPaid += Reporting.lds(i).lt(j).TotalPaid
                    Reporting.lds(i).lt(a).Interest += Reporting.lds(i).lt(j).Interest
                    Reporting.lds(i).lt(a).Balance += Reporting.lds(i).lt(j).Balance
                Next

                'Total
                Reporting.lds(tp).lt(0).CreditLimit += Reporting.lds(i).lt(a).CreditLimit       'CreditLimit
                Reporting.lds(tp).lt(0).PrincipalDisbursed += Reporting.lds(i).lt(a).PrincipalDisbursed 'PrincipalDisbursed
                Reporting.lds(tp).lt(0).AvailableCredit += Reporting.lds(i).lt(a).AvailableCredit        'AvailableCredit
                Reporting.lds(tp).lt(0).Fees += Reporting.lds(i).lt(a).Fees               'Fees
                Reporting.lds(tp).lt(0).Principal += Reporting.lds(i).lt(a).Principal    'Principal
                Reporting.lds(tp).lt(0).TotalPaid += Reporting.lds(i).lt(a).TotalPaid    'TotalPayments
                Reporting.lds(tp).lt(0).Interest += Reporting.lds(i).lt(a).Interest      'Interest
                Reporting.lds(tp).lt(0).Balance += Reporting.lds(i).lt(a).Balance        'Balance
            Next

            ' Unless sorting by account, each lender's loan rows are reordered by borrower name;
            ' the loop stops before the Portfolio Total entry, which has only its total slot.
            If SortAccount = False Then
                'Sort the details
                For i = 0 To Reporting.lds.GetUpperBound(0) - 1
                    Dim svNames(Reporting.lds(i).lt.GetUpperBound(0)) As String
                    For j = 0 To svNames.GetUpperBound(0) - 1
                        svNames(j) = Reporting.lds(i).lt(j).BorrowerName
                    Next
                    ' Array.Sort reorders lt by these keys. The last slot, which the print loops
                    ' treat as the total, is left out of the sort, so the total stays there.
                    svNames(svNames.GetUpperBound(0)) = "¦"

                    ' Excluded loans have no borrower name, so their Nothing keys sort ahead of
                    ' named ones; they still stay unprinted.
                    Array.Sort(svNames, Reporting.lds(i).lt, 0, svNames.GetUpperBound(0))
                Next
            End If

            'Position Items
            x = 0
            ' x is the lender index and y the row within it where the next page resumes; the first
            ' page starts at the top.
            y = 0
        End If

        nvCurrentPage += 1
        svSOLBalanceField = "Accumulated" & vbCrLf & "Total"
        'Begin Printing
        ReportHeader(g, svTitle, FirstDate, LastDate, ExportFile)

        'Column details
        If IsNothing(ExportFile) Then
            With g
                ' With one lender the Portfolio Total at index 1 would repeat that lender's total,
                ' so z drops to 0; otherwise j runs through index z, the Portfolio Total.
                If z = 1 Then z = 0
                For j = x To z
                    ' A new lender section needs room for two medium lines above the 100-unit
                    ' bottom margin; otherwise the page ends and the section restarts at its first
                    ' row next time.
                    If nvCursor > (nvPageSize.Height - 100) - 2 * (g.MeasureString("W", fMedium)).Height Then
                        x = j
                        y = 0
                        MoreToCome = True
                        Exit For
                    End If

                    SOLDisbursalsPaymentsHeader(g, fBSmall, Brushes.Black, lds(j).LenderName, ExportFile)
                    ' Slots up to UBound - 1 are loans and the last is the total, printed after
                    ' the loop; for the Portfolio Total entry this range is empty, so only its
                    ' total row prints.
                    For k = y To UBound(lds(j).lt) - 1
                        ' Mid-section only one line of room is required; x and y save the spot,
                        ' and the next page draws this lender's header again before resuming at
                        ' row k.
                        If nvCursor > (nvPageSize.Height - 100) - (g.MeasureString("W", fMedium)).Height Then
                            x = j
                            y = k
                            MoreToCome = True
                            GoTo AddNo
                        End If

                        ' Excluded loans are skipped here but keep their place in the array.
                        If lds(j).lt(k).Include Then SOLDisbursalsPayments(g, fTiny, Brushes.Black, lds(j).lt(k), ExportFile)
                    Next
                    ' Later lenders start from their first row.
                    y = 0
                    'Lender Total
                    SOLDisbursalsPayments(g, fBTiny, Brushes.Black, lds(j).lt(UBound(lds(j).lt)), ExportFile)
                Next
            End With
        Else
            With g
                ' Export writes every section in one pass with no page checks, so MoreToCome stays
                ' False and no further pages are requested.
                If z = 1 Then z = 0
                For j = x To z
                    SOLDisbursalsPaymentsHeader(g, fBSmall, Brushes.Black, lds(j).LenderName, ExportFile)
                    For k = y To UBound(lds(j).lt) - 1
                        If lds(j).lt(k).Include Then SOLDisbursalsPayments(g, fTiny, Brushes.Black, lds(j).lt(k), ExportFile)
                    Next
                    'Lender Total
                    SOLDisbursalsPayments(g, fBTiny, Brushes.Black, lds(j).lt(UBound(lds(j).lt)), ExportFile)
                Next
            End With
        End If

' Both the normal end and a mid-section page break arrive here.
AddNo:
        Return MoreToCome
    End Function

End Module
