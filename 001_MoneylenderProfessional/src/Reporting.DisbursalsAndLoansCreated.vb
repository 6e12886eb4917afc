' Renders two table reports, either onto a page through GDI+ or as CSV lines when a StreamWriter
' is passed: a disbursals and payments table built from LenderTotal rows, and a loans-created
' listing grouped by lender. Each DrawLoansCreated routine is called once per page. On the first
' call (nvCurrentPage = 0) it collects matching loans into createdLoans, one list per lender
' ending in a lender total row, plus a separate portfolio total group when two or more lenders
' qualify. Paging state lives in shared module fields: nvCursor is the vertical draw position, x
' and y mark the group and record to resume at, and z is the last group index. The header routines
' leave pTick as the gray dashed pen that later row rulings use.
Partial Public Module Reporting

    ''' <summary>
    ''' Draws a title band and column labels for the ten-column disbursals and payments table, then
    ''' moves nvCursor below them. With an export file it writes the CSV header line instead.
    ''' </summary>
    Private Sub SOLDisbursalsPaymentsHeader(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, _
                                                    ByVal ld As String, Optional ByRef ExportFile As System.IO.StreamWriter = Nothing)
        If IsNothing(ExportFile) Then
            Dim heightHeader, heightAddress, heightTail As Single

            nvCursor = nvCursor + 20

            'Headers
            heightHeader = DrawString(ld, g, fBLarge, b, 65, nvCursor, 720, ftLeft)
            ' Each label is drawn under the title band, and heightAddress keeps the tallest label
            ' cell. Single-word labels are prefixed with a line break, so their text lands on the
            ' second line beside the two-line labels.
            heightAddress = Math.Max(DrawString(vbCrLf & "Account No.", g, f, b, _
                                                colLeft(colWidthsSOLDisbursalsPayments, 1), nvCursor + heightHeader, colWidthsSOLDisbursalsPayments(1), ftCenter), _
                                  heightAddress)
            heightAddress = Math.Max(DrawString(vbCrLf & "Borrower", g, f, b, _
                                                colLeft(colWidthsSOLDisbursalsPayments, 2), nvCursor + heightHeader, colWidthsSOLDisbursalsPayments(2), ftCenter), _
                                  heightAddress)
            heightAddress = Math.Max(DrawString("Credit" & vbCrLf & "Limit", g, f, b, _
                                                colLeft(colWidthsSOLDisbursalsPayments, 3), nvCursor + heightHeader, colWidthsSOLDisbursalsPayments(3), ftCenter), _
                                  heightAddress)
            heightAddress = Math.Max(DrawString("Available" & vbCrLf & "Credit", g, f, b, _
                                                colLeft(colWidthsSOLDisbursalsPayments, 4), nvCursor + heightHeader, colWidthsSOLDisbursalsPayments(4), ftCenter), _
                                  heightAddress)
            heightAddress = Math.Max(DrawString(vbCrLf & "Disbursals", g, f, b, _
                                                colLeft(colWidthsSOLDisbursalsPayments, 5), nvCursor + heightHeader, colWidthsSOLDisbursalsPayments(5), ftCenter), _
                                  heightAddress)
            heightAddress = Math.Max(DrawString("Total" & vbCrLf & "Payments", g, f, b, _
                                                colLeft(colWidthsSOLDisbursalsPayments, 6), nvCursor + heightHeader, colWidthsSOLDisbursalsPayments(6), ftCenter), _
                                  heightAddress)
            heightAddress = Math.Max(DrawString("Principal" & vbCrLf & "Paid", g, f, b, _
                                                colLeft(colWidthsSOLDisbursalsPayments, 7), nvCursor + heightHeader, colWidthsSOLDisbursalsPayments(7), ftCenter), _
                                  heightAddress)
            heightAddress = Math.Max(DrawString("Interest" & vbCrLf & "Paid", g, f, b, _
                                                colLeft(colWidthsSOLDisbursalsPayments, 8), nvCursor + heightHeader, colWidthsSOLDisbursalsPayments(8), ftCenter), _
                                  heightAddress)
            heightAddress = Math.Max(DrawString("Fees and" & vbCrLf & "Charges", g, f, b, _
                                                colLeft(colWidthsSOLDisbursalsPayments, 9), nvCursor + heightHeader, colWidthsSOLDisbursalsPayments(9), ftCenter), _
                                  heightAddress)
            heightAddress = Math.Max(DrawString("Last" & vbCrLf & "Balance", g, f, b, _
                                                colLeft(colWidthsSOLDisbursalsPayments, 10), nvCursor + heightHeader, colWidthsSOLDisbursalsPayments(10), ftCenter), _
                                  heightAddress)


            ' The header is ruled with a solid black pen. Any pen left from an earlier call is
            ' disposed before it is replaced.
            If pTick IsNot Nothing Then pTick.Dispose()
            pTick = New Pen(Color.Black)
            pTick.DashStyle = Drawing2D.DashStyle.Solid

            ' The outer ticks at boundaries 1 and 11 span both the title and label bands. The
            ' inner boundaries span only the label band, so the title reads as one merged cell.
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 1), nvCursor, heightHeader + heightAddress)
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 2), nvCursor + heightHeader, heightAddress)
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 3), nvCursor + heightHeader, heightAddress)
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 4), nvCursor + heightHeader, heightAddress)
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 5), nvCursor + heightHeader, heightAddress)
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 6), nvCursor + heightHeader, heightAddress)
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 7), nvCursor + heightHeader, heightAddress)
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 8), nvCursor + heightHeader, heightAddress)
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 9), nvCursor + heightHeader, heightAddress)
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 10), nvCursor + heightHeader, heightAddress)
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 11), nvCursor, heightHeader + heightAddress)

            ' Three horizontal rules run from x = MarginTop to 800: above the title, between the
            ' title and the labels, and below the labels.
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
            g.DrawLine(pTick, MarginTop, nvCursor + heightHeader, 800, nvCursor + heightHeader)
            g.DrawLine(pTick, MarginTop, nvCursor + heightHeader + heightAddress, 800, nvCursor + heightHeader + heightAddress)


            nvCursor = nvCursor + heightHeader + heightAddress
            pTick.Dispose()
            ' Switching to a gray dashed pen leaves pTick ready for the row rule drawn by
            ' SOLDisbursalsPayments, which does not create its own pen.
            pTick = New Pen(Color.Gray) : pTick.DashStyle = Drawing2D.DashStyle.Dash
        Else
            ' Every header is quoted and followed by a comma, so the line ends with a comma after
            ' "Last Balance".
            Dim q As String = ""
            q += """" & "Account No." & """" & ","
            q += """" & "Borrower" & """" & ","
            q += """" & "Credit Limit" & """" & ","
            q += """" & "Available Credit" & """" & ","
            q += """" & "Disbursals" & """" & ","
            q += """" & "Total Payments" & """" & ","
            q += """" & "Principal Paid" & """" & ","
            q += """" & "Interest Paid" & """" & ","
            q += """" & "Fees and Charges" & """" & ","
            q += """" & "Last Balance" & """" & ","
            ExportFile.WriteLine(q)
        End If
    End Sub
    ''' <summary>
    ''' Draws one row for a LenderTotal across the same ten columns, or writes it as one CSV line
    ''' when an export file is given. The first column carries lt.MonthString.
    ''' </summary>
    Private Sub SOLDisbursalsPayments(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, _
                                 ByVal lt As LenderTotal, Optional ByRef ExportFile As System.IO.StreamWriter = Nothing)
        If IsNothing(ExportFile) Then
            Dim height As Single = 0, remaining As Integer, q As Integer = 0

            ' Row height is the tallest cell, so a borrower name that wraps makes every tick and
            ' the bottom rule extend to match. Text columns are left-aligned, and money columns
            ' are right-aligned with the configured currency symbol and precision.
            height = Math.Max(DrawString(lt.MonthString, g, f, b, colLeft(colWidthsSOLDisbursalsPayments, 1), nvCursor, colWidthsSOLDisbursalsPayments(1), ftLeft), height)
            height = Math.Max(DrawString(lt.BorrowerName, g, f, b, colLeft(colWidthsSOLDisbursalsPayments, 2), nvCursor, colWidthsSOLDisbursalsPayments(2), ftLeft), height)
            height = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.CreditLimit, MLP2.Config.CurrencyPrecision), g, f, b, colLeft(colWidthsSOLDisbursalsPayments, 3), nvCursor, colWidthsSOLDisbursalsPayments(3), ftRight), height)
            height = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.AvailableCredit, MLP2.Config.CurrencyPrecision), g, f, b, colLeft(colWidthsSOLDisbursalsPayments, 4), nvCursor, colWidthsSOLDisbursalsPayments(4), ftRight), height)
            height = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.PrincipalDisbursed, MLP2.Config.CurrencyPrecision), g, f, b, colLeft(colWidthsSOLDisbursalsPayments, 5), nvCursor, colWidthsSOLDisbursalsPayments(5), ftRight), height)
            height = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.TotalPaid, MLP2.Config.CurrencyPrecision), g, f, b, colLeft(colWidthsSOLDisbursalsPayments, 6), nvCursor, colWidthsSOLDisbursalsPayments(6), ftRight), height)
            height = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.Principal, MLP2.Config.CurrencyPrecision), g, f, b, colLeft(colWidthsSOLDisbursalsPayments, 7), nvCursor, colWidthsSOLDisbursalsPayments(7), ftRight), height)
            height = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.Interest, MLP2.Config.CurrencyPrecision), g, f, b, colLeft(colWidthsSOLDisbursalsPayments, 8), nvCursor, colWidthsSOLDisbursalsPayments(8), ftRight), height)
            height = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.Fees, MLP2.Config.CurrencyPrecision), g, f, b, colLeft(colWidthsSOLDisbursalsPayments, 9), nvCursor, colWidthsSOLDisbursalsPayments(9), ftRight), height)
            height = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.Balance, MLP2.Config.CurrencyPrecision), g, f, b, colLeft(colWidthsSOLDisbursalsPayments, 10), nvCursor, colWidthsSOLDisbursalsPayments(10), ftRight), height)

            ' Eleven ticks mark the left edge of each of the ten columns plus the right edge of
            ' the last one.
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 1), nvCursor, height)
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 2), nvCursor, height)
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 3), nvCursor, height)
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 4), nvCursor, height)
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 5), nvCursor, height)
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 6), nvCursor, height)
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 7), nvCursor, height)
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 8), nvCursor, height)
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 9), nvCursor, height)
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 10), nvCursor, height)
            DrawTick(g, colLeft(colWidthsSOLDisbursalsPayments, 11), nvCursor, height)

            'String tidy-up
            nvCursor = nvCursor + height

            ' The bottom rule uses pTick as SOLDisbursalsPaymentsHeader left it, so that header
            ' must run first on the page.
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)

        Else
            Dim sText As String = ""

            ' Exporting the lender totals
            sText += """" & lt.MonthString & """"
            ' Embedded double quotes in the borrower name are doubled, as CSV requires inside a
            ' quoted field.
            sText += ",""" & Replace(lt.BorrowerName, """", """""") & """"
            ' Amounts are rounded to the configured precision and printed with the invariant
            ' culture. The decimal separator is therefore a period and never a comma that would
            ' split the field. Math.Round rounds midpoints to even by default, so with precision 2
            ' a value of 0.125 is written as 0.12 and 1234.5678 as 1234.57.
            sText += "," & Math.Round(lt.CreditLimit, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)
            sText += "," & Math.Round(lt.AvailableCredit, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)
            sText += "," & Math.Round(lt.PrincipalDisbursed, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)
            sText += "," & Math.Round(lt.TotalPaid, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)
            sText += "," & Math.Round(lt.Principal, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)
            sText += "," & Math.Round(lt.Interest, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)
            sText += "," & Math.Round(lt.Fees, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)
            sText += "," & Math.Round(lt.Balance, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)
            ExportFile.WriteLine(sText)
        End If
    End Sub


    ''' <summary>
    ''' Draws one page of the loans-created report for loans whose FirstInterest date falls in the
    ''' inclusive range dtStart to dtFinish. It returns True when another page is needed and False
    ''' when the report is finished. With an export file it writes every group in a single call.
    ''' </summary>
    Public Function DrawLoansCreated(ByVal g As Graphics, ByVal svTitle As String, ByVal pfl As MLP2.Portfolio, _
                                     ByVal dtStart As Date, ByVal dtFinish As Date, _
                                     Optional ByRef ExportFile As System.IO.StreamWriter = Nothing) As Boolean

        Initialize("Verdana")

        ' The data set is built only when nvCurrentPage is 0. Later calls reuse createdLoans and
        ' resume from x and y, so a new report needs nvCurrentPage back at 0.
        If nvCurrentPage = 0 Then
            createdLoans = New List(Of List(Of LoanCreatedRecord))

            ' Time parts are dropped, so a loan dated on dtFinish is included whatever time of day
            ' dtFinish carried.
            dtStart = dtStart.Date
            dtFinish = dtFinish.Date

            ' Adding the total row
            Dim totalLoan As New LoanCreatedRecord
            ' The portfolio total row accumulates each included lender's total in its
            ' OpeningBalance.
            totalLoan.AccountNumber = "TOTAL"
            totalLoan.BorrowerName = "- - -"
            totalLoan.LenderName = "PORTFOLIO"
            totalLoan.DateFunded = "- - -"
            totalLoan.LoanType = "- - -"
            totalLoan.OpeningBalance = 0

            ' Lenders come in SortRecords order. Each lender's loans are read through subindex 1,
            ' keyed by the lender's ObjectID.
            For Each lender As MLP2.Lender In pfl.SortRecords(MLP2.MLP2ObjectTypes.Lender)
                Dim lenderLoan As New LoanCreatedRecord
                lenderLoan.AccountNumber = "TOTAL"
                lenderLoan.BorrowerName = "- - -"
                lenderLoan.LenderName = lender.ToString
                lenderLoan.DateFunded = "- - -"
                lenderLoan.LoanType = "- - -"
                lenderLoan.OpeningBalance = 0

                Dim lenderLoans As New List(Of LoanCreatedRecord)

                ' validLoan records whether any loan fell in range. A lender with none is left out
                ' of createdLoans, although its zero total row is still built.
                Dim validLoan As Boolean = False

                For Each l As MLP2.Loan In pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Loan, _
                                                                   1, _
                                                                   lender.ObjectID)
                    ' Comparisons are on whole dates, so a loan whose FirstInterest falls on
                    ' either endpoint is included.
                    Dim firstInt As Date = CDate(l("FirstInterest")).Date
                    If firstInt >= dtStart = True And firstInt <= dtFinish = True Then
                        validLoan = True
                        Dim cl As New LoanCreatedRecord
                        cl.AccountNumber = l("AccountNumber")
                        ' A borrower that cannot be resolved is shown as MISSING, so one bad
                        ' reference does not abort the whole report.
                        Try
                            cl.BorrowerName = pfl.LoanObject(l("Borrower1"), MLP2.MLP2ObjectTypes.Borrower, True).ToString
                        Catch ex As Exception
                            cl.BorrowerName = "MISSING"
                        End Try
                        cl.LenderName = lender.ToString
                        cl.DateFunded = firstInt.ToShortDateString
                        ' LoanType is converted to a byte, then to the LoanTypes enum, then to its
                        ' display name.
                        cl.LoanType = MLP2.Config.EnumToName(CType(CByte(l("LoanType")), MLP2.LoanTypes))
                        ' The lender total sums the Principal of each included loan. For example,
                        ' loans of 1000 and 2500 give a lender total of 3500.
                        cl.OpeningBalance = l("Principal")
                        lenderLoans.Add(cl)
                        lenderLoan.OpeningBalance += cl.OpeningBalance
                    End If
                Next

                ' The lender total is always the last entry. The drawing loops rely on this: they
                ' draw entries 0 to Count - 2 as ordinary records and the final one in bold.
                lenderLoans.Add(lenderLoan)

                If validLoan Then
                    totalLoan.OpeningBalance += lenderLoan.OpeningBalance
                    createdLoans.Add(lenderLoans)
                End If
            Next

            ' A portfolio total group is added only when at least two lenders had loans. This
            ' group holds just the total row, so its record loop runs from 0 to -1 and draws
            ' nothing. Only the bold total appears, under a header reading PORTFOLIO.
            If createdLoans.Count > 1 Then
                Dim totalLenderList As New List(Of LoanCreatedRecord)
                totalLenderList.Add(totalLoan)
                createdLoans.Add(totalLenderList)
            End If

            ' z is the last group index. x and y start at the first group and its first record.
            z = createdLoans.Count - 1
            x = 0 : y = 0
        End If

        nvCurrentPage = nvCurrentPage + 1

        ' The report header is drawn or written on every page, before any groups.
        ReportHeader(g, svTitle, dtStart, dtFinish, ExportFile)

        DrawLoansCreated = False

        ' Drawing the portfolio
        If createdLoans.Count < 1 Then
            ' With no lender in range there is nothing to draw, so the user is told and False ends
            ' paging.
            MessageBox.Show("No loans were created within the specified date range.")
            DrawLoansCreated = False
        Else
            If IsNothing(ExportFile) Then
                ' Printing resumes from group x. y is nonzero only for a group split across pages,
                ' and it is reset once that group completes.
                For i As Integer = x To z
                    ' A new group needs room for two text lines above a 100-unit bottom margin,
                    ' using the height of "W" in fMedium as the line height. For example, with a
                    ' page height of 1100 and a line height of 15, a group moves to a new page
                    ' once nvCursor passes 970, while a record breaks only past 985.
                    If nvCursor > nvPageSize.Height - 100 - 2 * g.MeasureString("W", fMedium).Height Then
                        ' Resuming at this group with y = 0 draws it from its header on the next
                        ' page.
                        x = i
                        y = 0
                        Return True ' Next page required
                    End If
                    Dim lenderLoans = createdLoans(i)
                    LoansCreatedHeader(g, fBMedium, Brushes.Black, lenderLoans(0).LenderName, ExportFile)
                    For j = y To lenderLoans.Count - 2
                        If nvCursor > nvPageSize.Height - 100 - g.MeasureString("W", fMedium).Height Then
                            ' Saving both indexes lets the next page redraw this lender's header
                            ' and continue at record j.
                            x = i : y = j
                            Return True ' Next page required
                        End If
                        LoansCreatedRecord(g, fMedium, Brushes.Black, lenderLoans(j), ExportFile)
                    Next
                    ' The bold total row has no space check of its own, so it follows the last
                    ' record even near the page bottom.
                    LoansCreatedRecord(g, fBMedium, Brushes.Black, lenderLoans(lenderLoans.Count - 1), ExportFile)
                    y = 0
                Next
            Else
                ' Export runs through every group in one pass with no page checks, so one call
                ' produces the whole file.
                For i As Integer = x To z
                    Dim lenderLoans = createdLoans(i)
                    LoansCreatedHeader(g, fBSmall, Brushes.Black, lenderLoans(0).LenderName, ExportFile)
                    For j = y To lenderLoans.Count - 2
                        LoansCreatedRecord(g, fTiny, Brushes.Black, lenderLoans(j), ExportFile)
                    Next
                    LoansCreatedRecord(g, fBTiny, Brushes.Black, lenderLoans(lenderLoans.Count - 1), ExportFile)
                Next
            End If
        End If

    End Function
    ''' <summary>
    ''' Produces the same report as DrawLoansCreated and shares createdLoans and the paging fields
    ''' with it. The difference is that loans are selected and dated by OpenDate instead of
    ''' FirstInterest.
    ''' </summary>
    Public Function DrawLoansCreated2(ByVal g As Graphics, ByVal svTitle As String, ByVal pfl As MLP2.Portfolio, _
                                     ByVal dtStart As Date, ByVal dtFinish As Date, _
                                     Optional ByRef ExportFile As System.IO.StreamWriter = Nothing) As Boolean

        Initialize("Verdana")

        If nvCurrentPage = 0 Then
            createdLoans = New List(Of List(Of LoanCreatedRecord))

            dtStart = dtStart.Date
            dtFinish = dtFinish.Date

            ' Adding the total row
            Dim totalLoan As New LoanCreatedRecord
            totalLoan.AccountNumber = "TOTAL"
            totalLoan.BorrowerName = "- - -"
            totalLoan.LenderName = "PORTFOLIO"
            totalLoan.DateFunded = "- - -"
            totalLoan.LoanType = "- - -"
            totalLoan.OpeningBalance = 0

            For Each lender As MLP2.Lender In pfl.SortRecords(MLP2.MLP2ObjectTypes.Lender)
                Dim lenderLoan As New LoanCreatedRecord
                lenderLoan.AccountNumber = "TOTAL"
                lenderLoan.BorrowerName = "- - -"
                lenderLoan.LenderName = lender.ToString
                lenderLoan.DateFunded = "- - -"
                lenderLoan.LoanType = "- - -"
                lenderLoan.OpeningBalance = 0

                Dim lenderLoans As New List(Of LoanCreatedRecord)

                Dim validLoan As Boolean = False

                For Each l As MLP2.Loan In pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Loan, _
                                                                   1, _
                                                                   lender.ObjectID)
                    ' OpenDate is the selection key here, and DateFunded below shows this date.
                    Dim firstInt As Date = CDate(l("OpenDate")).Date
                    If firstInt >= dtStart = True And firstInt <= dtFinish = True Then
                        validLoan = True
                        Dim cl As New LoanCreatedRecord
                        cl.AccountNumber = l("AccountNumber")
                        Try
                            cl.BorrowerName = pfl.LoanObject(l("Borrower1"), MLP2.MLP2ObjectTypes.Borrower, True).ToString
                        Catch ex As Exception
                            cl.BorrowerName = "MISSING"
                        End Try
                        cl.LenderName = lender.ToString
                        cl.DateFunded = firstInt.ToShortDateString
                        cl.LoanType = MLP2.Config.EnumToName(CType(CByte(l("LoanType")), MLP2.LoanTypes))
                        cl.OpeningBalance = l("Principal")
                        lenderLoans.Add(cl)
                        lenderLoan.OpeningBalance += cl.OpeningBalance
                    End If
                Next

                lenderLoans.Add(lenderLoan)

                If validLoan Then
                    totalLoan.OpeningBalance += lenderLoan.OpeningBalance
                    createdLoans.Add(lenderLoans)
                End If
            Next

            If createdLoans.Count > 1 Then
                Dim totalLenderList As New List(Of LoanCreatedRecord)
                totalLenderList.Add(totalLoan)
                createdLoans.Add(totalLenderList)
            End If

            z = createdLoans.Count - 1
            x = 0 : y = 0
        End If

        nvCurrentPage = nvCurrentPage + 1

        ReportHeader(g, svTitle, dtStart, dtFinish, ExportFile)

        DrawLoansCreated2 = False

        ' Drawing the portfolio
        If createdLoans.Count < 1 Then
            MessageBox.Show("No loans were created within the specified date range.")
            DrawLoansCreated2 = False
        Else
            If IsNothing(ExportFile) Then
                For i As Integer = x To z
                    If nvCursor > nvPageSize.Height - 100 - 2 * g.MeasureString("W", fMedium).Height Then
                        x = i
                        y = 0
                        Return True ' Next page required
                    End If
                    Dim lenderLoans = createdLoans(i)
                    LoansCreatedHeader(g, fBMedium, Brushes.Black, lenderLoans(0).LenderName, ExportFile)
                    For j = y To lenderLoans.Count - 2
                        If nvCursor > nvPageSize.Height - 100 - g.MeasureString("W", fMedium).Height Then
                            x = i : y = j
                            Return True ' Next page required
                        End If
                        LoansCreatedRecord(g, fMedium, Brushes.Black, lenderLoans(j), ExportFile)
                    Next
                    LoansCreatedRecord(g, fBMedium, Brushes.Black, lenderLoans(lenderLoans.Count - 1), ExportFile)
                    y = 0
                Next
            Else
                For i As Integer = x To z
                    Dim lenderLoans = createdLoans(i)
                    LoansCreatedHeader(g, fBSmall, Brushes.Black, lenderLoans(0).LenderName, ExportFile)
                    For j = y To lenderLoans.Count - 2
                        LoansCreatedRecord(g, fTiny, Brushes.Black, lenderLoans(j), ExportFile)
                    Next
                    LoansCreatedRecord(g, fBTiny, Brushes.Black, lenderLoans(lenderLoans.Count - 1), ExportFile)
                Next
            End If
        End If

    End Function

    ''' <summary>
    ''' Draws the lender name band and five fixed-position column labels for the loans-created
    ''' table. For export it writes a blank line, the quoted lender name and the column header line
    ''' instead.
    ''' </summary>
    Private Sub LoansCreatedHeader(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal lenderName As String, _
                                   Optional ByRef ExportFile As System.IO.StreamWriter = Nothing)
        If IsNothing(ExportFile) Then
            Dim heightHeader, heightAddress, heightTail As Single

            nvCursor = nvCursor + 20

            'Headers
            heightHeader = DrawString(lenderName, g, fBLarge, b, 65, nvCursor, 720, ftLeft)
            ' Columns sit at fixed x positions. Account No. starts at MarginTop with width 150,
            ' the other boundaries are at 200, 450, 550 and 650, and the table ends at 800.
            ' heightAddress keeps the tallest label.
            heightAddress = Math.Max(DrawString("Account No.", g, f, b, MarginTop, nvCursor + heightHeader, 150, ftCenter), heightAddress)

            heightAddress = Math.Max(DrawString("Borrower", g, f, b, 200, nvCursor + heightHeader, 250, ftCenter), heightAddress)
            heightAddress = Math.Max(DrawString("Date Funded", g, f, b, 450, nvCursor + heightHeader, 100, ftCenter), heightAddress)
            heightAddress = Math.Max(DrawString("Loan Type", g, f, b, 550, nvCursor + heightHeader, 100, ftCenter), heightAddress)
            heightAddress = Math.Max(DrawString("Opening Balance", g, f, b, 650, nvCursor + heightHeader, 150, ftCenter), heightAddress)

            ' As in SOLDisbursalsPaymentsHeader, the header is ruled in solid black, and the left
            ' and right ticks span both the name and label bands.
            If pTick IsNot Nothing Then pTick.Dispose()
            pTick = New Pen(Color.Black)
            pTick.DashStyle = Drawing2D.DashStyle.Solid
            DrawTick(g, MarginTop, nvCursor, heightHeader + heightAddress)

            DrawTick(g, 200, nvCursor + heightHeader, heightAddress)
            DrawTick(g, 450, nvCursor + heightHeader, heightAddress)
            DrawTick(g, 550, nvCursor + heightHeader, heightAddress)
            DrawTick(g, 650, nvCursor + heightHeader, heightAddress)

            DrawTick(g, 800, nvCursor, heightHeader + heightAddress)

            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
            g.DrawLine(pTick, MarginTop, nvCursor + heightHeader, 800, nvCursor + heightHeader)
            g.DrawLine(pTick, MarginTop, nvCursor + heightHeader + heightAddress, 800, nvCursor + heightHeader + heightAddress)


            nvCursor = nvCursor + heightHeader + heightAddress
            pTick.Dispose()
            ' pTick is left as a gray dashed pen for whatever is drawn after the header.
            pTick = New Pen(Color.Gray) : pTick.DashStyle = Drawing2D.DashStyle.Dash

        Else
            ' Unlike the disbursals header, this line has no comma after the last column.
            Dim q As String = ""
            q += """" & "Account No." & """" & ","
            q += """" & "Borrower" & """" & ","
            q += """" & "Date Funded" & """" & ","
            q += """" & "Loan Type" & """" & ","
            q += """" & "Opening Balance" & """"
            ' Write the lender name and the column headers
            ExportFile.WriteLine()
            ExportFile.WriteLine("""" & lenderName & """")
            ExportFile.WriteLine(q)
        End If

    End Sub

End Module
