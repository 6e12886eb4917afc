' Renders loan report rows either onto a print Graphics surface or, when a StreamWriter is passed,
' as quoted CSV lines. DrawSnapshotRecord emits one row per loan and advances the shared nvCursor
' by the tallest cell it draws. DrawLoanYields computes day-weighted principal and interest
' figures per loan only when nvCurrentPage is 0, keeps them in the module-level yl array with z, x
' and y as paging state, and then prints them page by page through LoanYieldsHeader and
' LoanYieldsRecord. On each later call it resumes from the saved x and y; export mode writes every
' lender in a single call.
Imports System.Math

Partial Public Module Reporting

    ''' <summary>
    ''' Draws one loan as a table row at nvCursor, or appends it as one CSV line when ExportFile is
    ''' supplied; both branches resolve the borrower and lender names the same way so the printed
    ''' and exported text match.
    ''' </summary>
    Private Sub DrawSnapshotRecord(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal ln As MLP2.Loan, ByVal pfl As MLP2.Portfolio, Optional ByRef ExportFile As System.IO.StreamWriter = Nothing)
        Dim svState As String       ' Loan state
        Dim vHeight As Single
        Dim lo As MLP2.LoanObject
        Dim ls As MLP2.LoanStatuses
        Dim svLender, svBorrower As String ' Lender and borrower strings

        ' A missing ExportFile selects the on-screen or print layout; any writer switches to CSV
        ' output and leaves nvCursor untouched.
        If IsNothing(ExportFile) Then
            vHeight = 0
            lo = pfl.LoanObject(ln("Borrower1"), MLP2.MLP2ObjectTypes.Borrower, True)
            ' Company wins only when the company preference is set and a company name exists;
            ' otherwise a person name is built as last name plus first initial, e.g. "Smith J",
            ' and the company name is the final fallback.
            If MLP2.Config.CompanyPreference And Len(lo("Company")) > 0 Then
                svBorrower = lo("Company")
            ElseIf Len(lo("LastName")) > 0 Or Len(lo("FirstName")) > 0 Then
                svBorrower = lo("LastName") & " " & Mid(lo("FirstName"), 1, 1)
            Else
                svBorrower = lo("Company")
            End If

            lo = pfl.LoanObject(ln("LenderID"), MLP2.MLP2ObjectTypes.Lender, True)
            ' The lender falls back to PayableTo when no company name is stored.
            If Len(lo("Company")) > 0 Then
                svLender = lo("Company")
            Else
                svLender = lo("PayableTo")
            End If


            ' Any closed status other than Open replaces Balance, AmountDue and NextPayment with
            ' "- - -" placeholders, because those values are not shown for a closed loan.
            If ln("Closed") <> MLP2.LoanClosedStatuses.Open Then
                svState = "CLOSED"
                ' Each DrawString call places text at a fixed x with a fixed column width, and the
                ' row height becomes the tallest returned height, so wrapped text in one cell
                ' stretches the whole row.
                vHeight = Max(DrawString(ln("AccountNumber"), g, f, b, MarginTop, nvCursor, 110, ftLeft), vHeight)
                vHeight = Max(DrawString(svBorrower, g, f, b, 160, nvCursor, 110, ftLeft), vHeight)
                vHeight = Max(DrawString(svLender, g, f, b, 270, nvCursor, 110, ftLeft), vHeight)
                vHeight = Max(DrawString(FormatDateTime(ln("OpenDate"), vbShortDate), g, f, b, 380, nvCursor, 60, ftCenter), vHeight)
                vHeight = Max(DrawString(FormatDateTime(ln("MaturationDate"), vbShortDate), g, f, b, 440, nvCursor, 60, ftCenter), vHeight)
                vHeight = Max(DrawString("- - -", g, f, b, 500, nvCursor, 90, ftRight), vHeight)
                vHeight = Max(DrawString("- - -", g, f, b, 590, nvCursor, 90, ftRight), vHeight)
                vHeight = Max(DrawString("- - -", g, f, b, 680, nvCursor, 70, ftCenter), vHeight)
                vHeight = Max(DrawString(svState, g, f, b, 750, nvCursor, 50, ftCenter), vHeight)
            Else
                ' The loan's computed status is mapped to a short code that fits the 50-wide state
                ' column, e.g. Late_60_Days becomes "L60".
                ls = ln.Status
                Select Case ls
                    Case MLP2.LoanStatuses.Current : svState = "PAID"
                    Case MLP2.LoanStatuses.Due : svState = "DUE"
                    Case MLP2.LoanStatuses.Late_30_Days : svState = "L30"
                    Case MLP2.LoanStatuses.Late_60_Days : svState = "L60"
                    Case MLP2.LoanStatuses.Late_90_Days : svState = "L90"
                    Case MLP2.LoanStatuses.Late_120_Days : svState = "L120"
                    Case MLP2.LoanStatuses.Late_150_Days : svState = "L150"
                    Case MLP2.LoanStatuses.Late_180_Days : svState = "L180"
                    Case MLP2.LoanStatuses.Severely_Late : svState = "SVR"
                End Select
                vHeight = Max(DrawString(ln("AccountNumber"), g, f, b, MarginTop, nvCursor, 110, ftLeft), vHeight)
                vHeight = Max(DrawString(svBorrower, g, f, b, 160, nvCursor, 110, ftLeft), vHeight)
                vHeight = Max(DrawString(svLender, g, f, b, 270, nvCursor, 110, ftLeft), vHeight)
                vHeight = Max(DrawString(FormatDateTime(ln("OpenDate"), vbShortDate), g, f, b, 380, nvCursor, 60, ftCenter), vHeight)
                vHeight = Max(DrawString(FormatDateTime(ln("MaturationDate"), vbShortDate), g, f, b, 440, nvCursor, 60, ftCenter), vHeight)
                vHeight = Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(ln("Balance"), MLP2.Config.CurrencyPrecision), g, f, b, 500, nvCursor, 90, ftRight), vHeight)
                vHeight = Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(ln("AmountDue"), MLP2.Config.CurrencyPrecision), g, f, b, 590, nvCursor, 90, ftRight), vHeight)
                vHeight = Max(DrawString(FormatDateTime(ln("NextPayment"), vbShortDate), g, f, b, 680, nvCursor, 70, ftCenter), vHeight)
                vHeight = Max(DrawString(svState, g, f, b, 750, nvCursor, 50, ftCenter), vHeight)
            End If
            ' Ticks are drawn at every column start and at the right edge of 800, each vHeight
            ' tall, so they must come after all cells have been measured.
            DrawTick(g, MarginTop, nvCursor, vHeight)
            DrawTick(g, 160, nvCursor, vHeight)
            DrawTick(g, 270, nvCursor, vHeight)
            DrawTick(g, 380, nvCursor, vHeight)
            DrawTick(g, 440, nvCursor, vHeight)
            DrawTick(g, 500, nvCursor, vHeight)
            DrawTick(g, 590, nvCursor, vHeight)
            DrawTick(g, 680, nvCursor, vHeight)
            DrawTick(g, 750, nvCursor, vHeight)
            DrawTick(g, 800, nvCursor, vHeight)
            ' The cursor moves down by the row height before the separator is drawn, so the line
            ' sits under the row and the next record starts below it.
            nvCursor = nvCursor + vHeight
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
        Else
            Dim svCSVFile As String = ""

            ' Name resolution repeats the drawing branch exactly, so changes to either branch must
            ' be mirrored in the other.
            lo = pfl.LoanObject(ln("Borrower1"), MLP2.MLP2ObjectTypes.Borrower, True)
            If MLP2.Config.CompanyPreference And Len(lo("Company")) > 0 Then
                svBorrower = lo("Company")
            ElseIf Len(lo("LastName")) > 0 Or Len(lo("FirstName")) > 0 Then
                svBorrower = lo("LastName") & " " & Mid(lo("FirstName"), 1, 1)
            Else
                svBorrower = lo("Company")
            End If

            lo = pfl.LoanObject(ln("LenderID"), MLP2.MLP2ObjectTypes.Lender, True)
            If Len(lo("Company")) > 0 Then
                svLender = lo("Company")
            Else
                svLender = lo("PayableTo")
            End If


            If ln("Closed") <> MLP2.LoanClosedStatuses.Open Then
                svState = "CLOSED"

                ' Each field is wrapped in double quotes and text fields pass through csvCleanup,
                ' so commas and quotes inside names do not break columns; dates are written as
                ' formatted text without cleanup.
                svCSVFile = svCSVFile & Chr(34) & csvCleanup(ln("AccountNumber")) & Chr(34) & ","
                svCSVFile = svCSVFile & Chr(34) & csvCleanup(svBorrower) & Chr(34) & ","
                svCSVFile = svCSVFile & Chr(34) & csvCleanup(svLender) & Chr(34) & ","
                svCSVFile = svCSVFile & Chr(34) & FormatDateTime(ln("OpenDate"), vbShortDate) & Chr(34) & ","
                svCSVFile = svCSVFile & Chr(34) & FormatDateTime(ln("MaturationDate"), vbShortDate) & Chr(34) & ","
                ' Closed rows carry nine fields: placeholders stand where balance, amount due and
                ' next payment would be, and no custom or note fields follow.
                svCSVFile = svCSVFile & Chr(34) & "- - -" & Chr(34) & ","
                svCSVFile = svCSVFile & Chr(34) & "- - -" & Chr(34) & ","
                svCSVFile = svCSVFile & Chr(34) & "- - -" & Chr(34) & ","
                svCSVFile = svCSVFile & Chr(34) & svState & Chr(34)
            Else
                ls = ln.Status
                Select Case ls
                    Case MLP2.LoanStatuses.Current : svState = "PAID"
                    Case MLP2.LoanStatuses.Due : svState = "DUE"
                    Case MLP2.LoanStatuses.Late_30_Days : svState = "L30"
                    Case MLP2.LoanStatuses.Late_60_Days : svState = "L60"
                    Case MLP2.LoanStatuses.Late_90_Days : svState = "L90"
                    Case MLP2.LoanStatuses.Late_120_Days : svState = "L120"
                    Case MLP2.LoanStatuses.Late_150_Days : svState = "L150"
                    Case MLP2.LoanStatuses.Late_180_Days : svState = "L180"
                    Case MLP2.LoanStatuses.Severely_Late : svState = "SVR"
                End Select

                svCSVFile = svCSVFile & Chr(34) & csvCleanup(ln("AccountNumber")) & Chr(34) & ","
                svCSVFile = svCSVFile & Chr(34) & csvCleanup(svBorrower) & Chr(34) & ","
                svCSVFile = svCSVFile & Chr(34) & csvCleanup(svLender) & Chr(34) & ","
                svCSVFile = svCSVFile & Chr(34) & FormatDateTime(ln("OpenDate"), vbShortDate) & Chr(34) & ","
                svCSVFile = svCSVFile & Chr(34) & FormatDateTime(ln("MaturationDate"), vbShortDate) & Chr(34) & ","
                ' Amounts are written without the currency symbol, only rounded to the configured
                ' precision.
                svCSVFile = svCSVFile & Chr(34) & FormatNumber(ln("Balance"), MLP2.Config.CurrencyPrecision) & Chr(34) & ","
                svCSVFile = svCSVFile & Chr(34) & FormatNumber(ln("AmountDue"), MLP2.Config.CurrencyPrecision) & Chr(34) & ","
                svCSVFile = svCSVFile & Chr(34) & FormatDateTime(ln("NextPayment"), vbShortDate) & Chr(34) & ","
                svCSVFile = svCSVFile & Chr(34) & svState & Chr(34) & ","

                ' Open rows add the two custom fields after the state, giving eleven fields before
                ' any extended notes.
                svCSVFile = svCSVFile & Chr(34) & csvCleanup(ln("Custom1")) & Chr(34) & ","
                svCSVFile = svCSVFile & Chr(34) & csvCleanup(ln("Custom2")) & Chr(34)

                ' Extended notes are appended only when the portfolio header enables them and the
                ' loan has at least one note record; only the first record is used, adding ten
                ' more fields.
                If pfl.phHeader.ExtendedFields Then
                    Dim lon() As MLP2.LoanObject

                    lon = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.ExtendedLoanNotes, 1, ln.ObjectID)
                    If lon.Length > 0 Then
                        Dim eln As MLP2.ExtendedLoanNotes

                        eln = lon(0)
                        svCSVFile = svCSVFile & "," & Chr(34) & csvCleanup(eln("Note0")) & Chr(34) & ","
                        svCSVFile = svCSVFile & Chr(34) & csvCleanup(eln("Note1")) & Chr(34) & ","
                        svCSVFile = svCSVFile & Chr(34) & csvCleanup(eln("Note2")) & Chr(34) & ","
                        svCSVFile = svCSVFile & Chr(34) & csvCleanup(eln("Note3")) & Chr(34) & ","
                        svCSVFile = svCSVFile & Chr(34) & csvCleanup(eln("Note4")) & Chr(34) & ","
                        svCSVFile = svCSVFile & Chr(34) & csvCleanup(eln("Note5")) & Chr(34) & ","
                        svCSVFile = svCSVFile & Chr(34) & csvCleanup(eln("Note6")) & Chr(34) & ","
                        svCSVFile = svCSVFile & Chr(34) & csvCleanup(eln("Note7")) & Chr(34) & ","
                        svCSVFile = svCSVFile & Chr(34) & csvCleanup(eln("Note8")) & Chr(34) & ","
                        svCSVFile = svCSVFile & Chr(34) & csvCleanup(eln("Note9")) & Chr(34)
                    End If
                End If
            End If
            ' The finished line is written once, so a row is never half-written if building a
            ' field throws first.
            ExportFile.WriteLine(svCSVFile)
        End If
    End Sub

    ''' <summary>
    ''' Escapes embedded quotes by doubling them, as CSV requires inside a quoted field, e.g. Bob
    ''' "B" Ltd becomes Bob ""B"" Ltd; the caller adds the surrounding quotes.
    ''' </summary>
    Private Function csvCleanup(ByVal value As String) As String
        Return value.Replace(Chr(34), Chr(34) & Chr(34))
    End Function

    ''' <summary>Print average principal and interest yields for each lender's loans</summary>
    ''' <param name="g">Target Graphics structure.</param>
    ''' <param name="svTitle">Report heading</param>
    ''' <param name="pfl">Loan portfolio</param>
    ''' <returns>True iff printing has not completed.</returns>
    Public Function DrawLoanYields(ByVal g As Graphics, ByVal svTitle As String, ByVal pfl As MLP2.Portfolio, ByVal bClosed As Boolean, Optional ByRef ExportFile As System.IO.StreamWriter = Nothing) As Boolean
        ' Also writes the same rows as CSV when ExportFile is given; bClosed includes closed loans
        ' as well as open ones.
        Dim lnPayment() As MLP2.LoanObject  ' Payments
        Dim bRet As Boolean                 ' Return value

        Initialize("Verdana")

        ' Initialize the data file
        If nvCurrentPage = 0 Then
            Dim lnLenders() As MLP2.LoanObject          ' Lender list
            Dim lnLoans() As MLP2.LoanObject            ' Loan list
            Dim svIndex As String                       ' Payment date field
            lnLenders = pfl.SortRecords(MLP2.MLP2ObjectTypes.Lender)
            ' z is the index one past the last lender, and it holds the portfolio-wide total
            ' entry.
            z = UBound(lnLenders) + 1
            svIndex = "DateApplied"
            ' With n lenders this allocates n + 1 entries, indices 0 to n, the last being the
            ' portfolio total.
            ReDim yl(UBound(lnLenders) + 1)
            ' Fake a global summary at the end of the report
            yl(z) = New YieldLender
            yl(z).LenderName = "Portfolio Total"
            ReDim yl(z).yd(0)
            yl(z).yd(0) = New YieldData
            yl(z).yd(0).AccountNumber = "Portfolio Total"
            ' Enumerate the lender structure
            For a As Integer = 0 To UBound(lnLenders)
                yl(a) = New YieldLender
                yl(a).LenderName = lnLenders(a).ToString
                lnLoans = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Loan, 1, lnLenders(a).ObjectID)
                ' An empty yd array lets loans be appended one by one; a lender whose loans are
                ' all filtered out keeps zero detail rows.
                ReDim yl(a).yd(-1)
                For b As Integer = 0 To UBound(lnLoans)
                    If bClosed Or lnLoans(b)("Closed") = MLP2.LoanClosedStatuses.Open Then
                        Dim ln As Integer
                        ln = UBound(yl(a).yd) + 1
                        ReDim Preserve yl(a).yd(ln)
                        yl(a).yd(ln) = New YieldData
                        yl(a).yd(ln).bAnnual = (lnLoans(b)("InterestType") = MLP2.InterestTypes.Annual_Rate)
                        yl(a).yd(ln).AccountNumber = lnLoans(b)("AccountNumber")
                        ' FirstInterest, not the open date, starts the interest clock and is the
                        ' first interval's start.
                        yl(a).yd(ln).OpenDate = lnLoans(b)("FirstInterest")
                        ' Retrieve Borrower
                        Dim borr As MLP2.Borrower
                        borr = pfl.LoanObject(lnLoans(b)("Borrower1"), MLP2.MLP2ObjectTypes.Borrower, True)
                        ' Unlike the snapshot row, company preference is ignored here; the person
                        ' name is used whenever either name part exists.
                        If Len(borr("LastName")) > 0 Or Len(borr("FirstName")) > 0 Then
                            yl(a).yd(ln).BorrowerName = Trim(borr("LastName") & " " & Mid(borr("FirstName"), 1, 1))
                        Else
                            yl(a).yd(ln).BorrowerName = borr("Company")
                        End If

                        ' Run through the records applying account average balances
                        yl(a).yd(ln).LastDate = yl(a).yd(ln).OpenDate
                        lnPayment = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Payment, 1, lnLoans(b).ObjectID)
                        ' Each counted payment adds its interest plus repaid fees, and adds the
                        ' principal outstanding before the payment (balance after plus principal
                        ' paid) weighted by the days since the previous payment. Example: payments
                        ' 30 and 31 days apart leaving balances 900 and 800 after 100 principal
                        ' each give 1000 × 30 + 900 × 31 = 57,900 principal-days.
                        For c As Integer = 0 To UBound(lnPayment)
                            If PaymentCounts(lnPayment(c)) Then
                                Dim principal As Double, lPaymentInterest As Double, ldays As Double
                                principal = lnPayment(c)("Balance") + lnPayment(c)("Principal")
                                lPaymentInterest = lnPayment(c)("Interest") + lnPayment(c)("FeesRepaid")
                                ' The one-day floor keeps same-day payments, or a date earlier
                                ' than LastDate, from adding zero or negative weight.
                                ldays = Math.Max(DateDiff(DateInterval.Day, yl(a).yd(ln).LastDate, lnPayment(c)(svIndex)), 1)
                                yl(a).yd(ln).AverageInterest += lPaymentInterest
                                yl(a).yd(ln).AveragePrincipal += principal * ldays
                                yl(a).yd(ln).LastDate = lnPayment(c)(svIndex)

                            End If
                        Next
                        ' Both sums are divided by DaysElapsed, turning principal-days into an
                        ' average balance and total interest into interest per day.
                        yl(a).yd(ln).AveragePrincipal = yl(a).yd(ln).AveragePrincipal / yl(a).yd(ln).DaysElapsed
                        yl(a).yd(ln).AverageInterest = yl(a).yd(ln).AverageInterest / yl(a).yd(ln).DaysElapsed
                    End If
                Next
            Next

            ' Finally, summarize records by lender
            For a As Integer = 0 To UBound(lnLenders)
                Dim ln As Integer
                ln = UBound(yl(a).yd) + 1
                ReDim Preserve yl(a).yd(ln)
                yl(a).yd(ln) = New YieldData
                yl(a).yd(ln).AccountNumber = "Lender Total"

                For b As Integer = 0 To ln - 1
                    yl(a).yd(ln).AveragePrincipal += yl(a).yd(b).AveragePrincipal
                    yl(a).yd(ln).AverageInterest += yl(a).yd(b).AverageInterest
                Next

                ' Add to the global summary
                yl(z).yd(0).AveragePrincipal += yl(a).yd(ln).AveragePrincipal
                yl(z).yd(0).AverageInterest += yl(a).yd(ln).AverageInterest
            Next
            ' Paging starts at the first lender and its first row.
            x = 0
            y = 0
        End If

        ' x is the current lender index, y is the current account

        If IsNothing(ExportFile) Then
            ' Each print call draws one page and returns True while rows remain, so the caller
            ' keeps requesting pages.
            nvCurrentPage = nvCurrentPage + 1
            ReportHeader(g, svTitle, Nothing, Nothing, Nothing)
            ' Omit the portfolio total when there is only one lender
            If z = 1 Then z = 0
            For a As Integer = x To z
                ' A new lender starts only if its header and one row fit above the 100-unit bottom
                ' band; otherwise the page ends and the next call resumes at this lender.
                If nvCursor > nvPageSize.Height - 100 - 2 * g.MeasureString("W", fMedium).Height Then
                    x = a
                    y = 0
                    bRet = True
                    Exit For
                End If

                LoanYieldsHeader(g, fBMedium, Brushes.Black, yl(a).LenderName, ExportFile)

                ' Detail rows stop one short of the last entry, which is the bold total row drawn
                ' after the loop; the portfolio entry has only that row.
                For b As Integer = y To UBound(yl(a).yd) - 1
                    ' When a row will not fit, the lender and row index are saved; the header is
                    ' drawn again on the next page because the loop restarts at x.
                    If nvCursor > nvPageSize.Height - 100 - g.MeasureString("W", fMedium).Height Then
                        x = a
                        y = b
                        bRet = True
                        Return bRet
                    End If
                    LoanYieldsRecord(g, fMedium, Brushes.Black, yl(a).yd(b), ExportFile)
                Next
                ' Resetting y makes the next lender start from its first row.
                y = 0
                LoanYieldsRecord(g, fBMedium, Brushes.Black, yl(a).yd(UBound(yl(a).yd)), ExportFile)
            Next
        Else
            ' Omit the portfolio total when there is only one lender
            If z = 1 Then z = 0
            For a As Integer = 0 To z
                ' Export writes all lenders in one call with no page checks: a quoted label column
                ' before the lender name, then every row including the total.
                LoanYieldsHeader(g, fBMedium, Brushes.Black, Chr(34) & "Lender Name:" & Chr(34) & "," & yl(a).LenderName, ExportFile)
                For b As Integer = 0 To UBound(yl(a).yd)
                    LoanYieldsRecord(g, fMedium, Brushes.Black, yl(a).yd(b), ExportFile)
                Next
                ' A blank line separates lender blocks but does not follow the last one.
                If a < z Then ExportFile.WriteLine()
            Next
        End If

        ' False here means printing or export is complete.
        Return bRet
    End Function
End Module
