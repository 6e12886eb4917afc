' Builds two reports page by page: loans closed within a date range, and borrowers grouped by
' lender. Each report is either drawn onto a Graphics page or written as CSV lines to a
' StreamWriter. Each public Draw function is called once per page. On the first call
' (nvCurrentPage = 0) it gathers and groups the data into module-level lists; on every call it
' resumes from the saved group index x and row index y, and returns True while rows remain. A
' header routine draws a lender's title and column band, then a record routine draws one row and
' moves nvCursor down by the tallest cell. When a StreamWriter is supplied, the same routines
' write CSV instead and the whole report is written in one call.
Imports System.IO
Imports TextWriterTraceListener = System.Diagnostics.TextWriterTraceListener
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Reflection
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Partial Public Module Reporting

    ''' <summary>
    ''' Draws or exports one row of the closed-loans report. Rows reuse LoanCreatedRecord fields:
    ''' DateFunded carries the close date, LoanType the satisfied status and OpeningBalance the
    ''' charge-off amount.
    ''' </summary>
    Private Sub LoansCreatedRecord(g As Graphics, f As Font, b As Brush, loanCreated As LoanCreatedRecord, Optional ByRef ExportFile As StreamWriter = Nothing)
        If IsNothing(ExportFile) Then
            ' s keeps the tallest height returned by the cell draws, so every cell in the row
            ' shares one row height and the tick marks span the full row.
            Dim s As Single = 0
            s = Max(DrawString(loanCreated.AccountNumber, g, f, b, MarginTop, nvCursor, 150, ftLeft), s)                            'acct no
            s = Max(DrawString(loanCreated.BorrowerName, g, f, b, 200, nvCursor, 250, ftLeft), s)                                  'borrower name
            s = Max(DrawString(loanCreated.DateFunded, g, f, b, 450, nvCursor, 100, ftCenter), s)                                  'date funded
            s = Max(DrawString(loanCreated.LoanType, g, f, b, 550, nvCursor, 100, ftCenter), s)                                     'Loan type
            s = Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(loanCreated.OpeningBalance, MLP2.Config.CurrencyPrecision), g, f, b, 640, nvCursor, 150, ftRight), s)

            ' Column ticks are drawn after the cells because their length depends on the final row
            ' height s.
            DrawTick(g, MarginTop, nvCursor, s)
            DrawTick(g, 200, nvCursor, s)
            DrawTick(g, 450, nvCursor, s)
            DrawTick(g, 550, nvCursor, s)
            DrawTick(g, 650, nvCursor, s)
            DrawTick(g, 800, nvCursor, s)

            ' The cursor moves down before the separator is drawn, so the gray dashed rule left in
            ' pTick by LoansClosedHeader lands under the row, not through it.
            nvCursor += s

            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
        Else
            Dim s As String = ""
            ' Text fields are quoted with embedded quotes doubled for CSV, so a name such as Ann
            ' "Jo" Lee is written as "Ann ""Jo"" Lee".
            s &= """" & Replace(loanCreated.AccountNumber, """", """""") & """"
            s &= ",""" & Replace(loanCreated.BorrowerName, """", """""") & """"
            s &= "," & loanCreated.DateFunded
            s &= ",""" & loanCreated.LoanType & """"
            ' The amount is rounded to the configured precision and formatted with the invariant
            ' culture. For example, 1234.567 at precision 2 becomes 1234.57 with a period
            ' separator, whatever the machine's regional settings.
            s &= "," & Round(loanCreated.OpeningBalance, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)

            ExportFile.WriteLine(s)

        End If
    End Sub

    ''' <summary>
    ''' Returns True when another page is needed; the caller keeps calling with the same arguments
    ''' until it returns False. State carried between calls lives in nvCurrentPage, createdLoans, x,
    ''' y and z.
    ''' </summary>
    Public Function DrawLoansClosed(g As Graphics, svTitle As String, _
                                    pfl As MLP2.Portfolio, _
                                    dtStart As Date, _
                                    dtFinish As Date, _
                                    Optional ByRef ExportFile As StreamWriter = Nothing) As Boolean

        Initialize("Verdana")
        Dim nvMorePages As Boolean

        ' Data is built only on the first page; later pages reuse createdLoans and the saved x and
        ' y positions.
        If nvCurrentPage = 0 Then

            createdLoans = New List(Of List(Of LoanCreatedRecord))
            ' Dropping the time part makes the range cover whole days. With a start of 9 AM, a
            ' loan closed earlier that day truncates to midnight and would otherwise fail the
            ' closeDate >= dtStart test.
            dtStart = dtStart.Date
            dtFinish = dtFinish.Date

            Dim portfolioTotal As New LoanCreatedRecord
            portfolioTotal.AccountNumber = "TOTAL"
            portfolioTotal.BorrowerName = "- - -"
            portfolioTotal.LenderName = "PORTFOLIO"
            portfolioTotal.DateFunded = "- - -"
            portfolioTotal.LoanType = "- - -"
            portfolioTotal.OpeningBalance = 0

            ' Each lender gets one group: its qualifying closed loans followed by a TOTAL row
            ' whose charge-off sum is added up as rows are collected.
            Dim lenders() As MLP2.LoanObject = pfl.SortRecords(MLP2.MLP2ObjectTypes.Lender)

            For Each ld As MLP2.Lender In lenders
                Dim lenderTotal As New LoanCreatedRecord
                lenderTotal.AccountNumber = "TOTAL"
                lenderTotal.BorrowerName = "- - -"
                lenderTotal.LenderName = ld.ToString
                lenderTotal.DateFunded = "- - -"
                lenderTotal.LoanType = "- - -"
                lenderTotal.OpeningBalance = 0

                Dim loans As New List(Of LoanCreatedRecord)
                Dim found As Boolean = False

                Dim la() As MLP2.LoanObject = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Loan, 1, ld.ObjectID)
                For Each ln As MLP2.Loan In la
                    ' Only loans whose status is not Open and whose close date falls inside the
                    ' range are listed. Satisfied is shown as Satisfied and every other closed
                    ' status as Unsatisfied.
                    If ln("Closed") <> MLP2.LoanClosedStatuses.Open Then
                        Dim closeDate As Date = CDate(ln("CloseDate")).Date
                        If closeDate >= dtStart And closeDate <= dtFinish Then
                            found = True
                            Dim rec As New LoanCreatedRecord
                            rec.AccountNumber = ln("AccountNumber")
                            Try
                                ' If the primary borrower lookup throws, the row is kept with
                                ' MISSING as the name instead of stopping the report.
                                rec.BorrowerName = pfl.LoanObject(ln("Borrower1"), MLP2.MLP2ObjectTypes.Borrower, True).ToString
                            Catch ex As Exception
                                rec.BorrowerName = "MISSING"
                            End Try
                            rec.LenderName = ld.ToString
                            rec.DateFunded = closeDate.ToShortDateString
                            rec.LoanType = IIf(ln("Closed") = MLP2.LoanClosedStatuses.Satisfied, "Satisfied", "Unsatisfied")
                            rec.OpeningBalance = ln("ChargeOffAmount")
                            loans.Add(rec)
                            lenderTotal.OpeningBalance += rec.OpeningBalance
                        End If
                    End If
                Next

                ' The total row is always appended, but the group is kept only when found is True,
                ' so lenders with no closed loans in range get no section.
                loans.Add(lenderTotal)
                If found Then
                    portfolioTotal.OpeningBalance += lenderTotal.OpeningBalance
                    createdLoans.Add(loans)
                End If
            Next

            ' A portfolio TOTAL group is added only when more than one lender section exists; with
            ' a single lender it would just repeat that lender's total.
            If createdLoans.Count > 1 Then
                Dim totals As New List(Of LoanCreatedRecord)
                totals.Add(portfolioTotal)
                createdLoans.Add(totals)
            End If

            ' z is the last group index; x and y are the group and row to resume from, both
            ' starting at zero.
            z = createdLoans.Count - 1
            x = 0
            y = 0
        End If

        nvCurrentPage += 1
        ReportHeader(g, svTitle, dtStart, CStr(dtFinish), ExportFile)

        nvMorePages = False
        ' With no groups, a message is shown and the function returns False, so only the report
        ' header is output.
        If createdLoans.Count < 1 Then
            MessageBox.Show("No loans were closed within the specified date range.")
            nvMorePages = False
        ElseIf IsNothing(ExportFile) Then
            For i As Int32 = x To z

                ' Before a lender section starts, about two text lines of room above the bottom
                ' margin are required; otherwise the whole section moves to the next page.
                ' Example: a page height of 1100 and a 15-unit line give a limit of 1100 - 100 -
                ' 30 = 970.
                If nvCursor > (nvPageSize.Height - 100) - (2 * g.MeasureString("W", fMedium).Height) Then
                    x = i
                    y = 0
                    nvMorePages = True
                    Exit For
                End If

                Dim lenderLoans As List(Of LoanCreatedRecord) = createdLoans(i)
                ' Item 0 supplies the lender name. Because the loop resumes at group x, the header
                ' is redrawn when a section continues on a new page.
                LoansClosedHeader(g, fBMedium, Brushes.Black, lenderLoans(0).LenderName, ExportFile)

                ' Count - 2 stops before the last item, the total row, which is drawn afterwards
                ' in bold.
                For j As Int32 = y To lenderLoans.Count - 2

                    ' Inside a section only one line of room is needed. When it runs out, the
                    ' current group and row are saved so the next call resumes at exactly that row
                    ' under a repeated header.
                    If nvCursor > (nvPageSize.Height - 100) - (g.MeasureString("W", fMedium).Height) Then
                        x = i
                        y = j
                        nvMorePages = True
                        Return nvMorePages
                    End If

                    LoansCreatedRecord(g, fMedium, Brushes.Black, lenderLoans(j), ExportFile)

                Next

                LoansCreatedRecord(g, fBMedium, Brushes.Black, lenderLoans(lenderLoans.Count - 1), ExportFile)

                ' Later sections start from their first row; only the section that was split
                ' resumes part-way.
                y = 0

            Next
        Else
            ' Export writes every group in one pass with no page checks, so nvMorePages stays
            ' False.
            For i As Int32 = x To z
                Dim lenderLoans As List(Of LoanCreatedRecord) = createdLoans(i)
                LoansClosedHeader(g, fBSmall, Brushes.Black, lenderLoans(0).LenderName, ExportFile)
                For j As Int32 = y To lenderLoans.Count - 2
                    LoansCreatedRecord(g, fTiny, Brushes.Black, lenderLoans(j), ExportFile)
                Next
                LoansCreatedRecord(g, fBTiny, Brushes.Black, lenderLoans(lenderLoans.Count - 1), ExportFile)
            Next
        End If

        Return nvMorePages

    End Function

    ''' <summary>
    ''' Draws a lender heading band and a column heading band. When exporting, it writes a blank
    ''' line, the quoted lender name and a CSV column line instead.
    ''' </summary>
    Private Sub LoansClosedHeader(g As Graphics, f As Font, b As Brush, lenderName As String, Optional ByRef ExportFile As StreamWriter = Nothing)
        If IsNothing(ExportFile) Then
            nvCursor += 20
            ' s is the height of the lender-name band and l the height of the column-heading band.
            ' Outer ticks span both bands, while inner ticks span only the column band.
            Dim s As Single = DrawString(lenderName, g, fBLarge, b, 65, nvCursor, 720, ftLeft)
            Dim l As Single = 0
            l = Max(DrawString("Account No.", g, f, b, MarginTop, nvCursor + s, 150, ftCenter), l)
            l = Max(DrawString("Borrower", g, f, b, 200, nvCursor + s, 250, ftCenter), l)
            l = Max(DrawString("Date Closed", g, f, b, 450, nvCursor + s, 100, ftCenter), l)
            l = Max(DrawString("Satisfied", g, f, b, 550, nvCursor + s, 100, ftCenter), l)
            l = Max(DrawString("Charge Off", g, f, b, 650, nvCursor + s, 150, ftCenter), l)

            ' The shared pen is switched to solid black for the heading grid. At the end it is
            ' switched to gray dashed, which the record routines then use for their row
            ' separators.
            If pTick IsNot Nothing Then pTick.Dispose()
            pTick = New Pen(Color.Black) : pTick.DashStyle = Drawing2D.DashStyle.Solid

            DrawTick(g, MarginTop, nvCursor, s + l)
            DrawTick(g, 200, nvCursor + s, l)
            DrawTick(g, 450, nvCursor + s, l)
            DrawTick(g, 550, nvCursor + s, l)
            DrawTick(g, 650, nvCursor + s, l)
            DrawTick(g, 800, nvCursor, s + l)

            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
            g.DrawLine(pTick, MarginTop, nvCursor + s, 800, nvCursor + s)
            g.DrawLine(pTick, MarginTop, nvCursor + s + l, 800, nvCursor + s + l)

            nvCursor += (s + l)

            pTick.Dispose()
            pTick = New Pen(Color.Gray) : pTick.DashStyle = Drawing2D.DashStyle.Dash
        Else
            Dim s As String = ""
            s &= """Account No."","
            s &= """Borrower"","
            s &= """Date Closed"","
            s &= """Satisfied"","
            s &= """Charge Off"""
            ' The blank line separates lender sections in the CSV output.
            ExportFile.WriteLine()
            ExportFile.WriteLine("""" & Replace(lenderName, """", """""") & """")
            ExportFile.WriteLine(s)
        End If
    End Sub


    ''' <summary>
    ''' Appends a borrower to the lender's array by growing it one slot. An array created with ReDim
    ''' (-1) has UBound -1, so the first call puts the borrower at index 0.
    ''' </summary>
    Private Sub AddBorrowerToList(bwr As MLP2.Borrower, nvLender As Int32)
        Dim n As Int32 = UBound(LendersBorrowers(nvLender))
        ReDim Preserve LendersBorrowers(nvLender)(n + 1)
        LendersBorrowers(nvLender)(n + 1) = bwr
    End Sub

    Public Function DrawBorrowerList(g As Graphics, svTitle As String, _
                                     pfl As MLP2.Portfolio, _
                                     IncludeClosed As Boolean, _
                                     SortAccount As Boolean, _
                                     Optional ByRef ExportFile As StreamWriter = Nothing) As Boolean

        Dim nvMorePages As Boolean
        Initialize("Verdana")

        ' The first page builds LendersBorrowers, one borrower array per lender in LenderList,
        ' with z as the last lender index.
        If nvCurrentPage = 0 Then

            LenderList = pfl.SortRecords(MLP2.MLP2ObjectTypes.Lender)
            z = UBound(LenderList)
            ReDim LendersBorrowers(z)

            For i As Int32 = 0 To z
                Dim la() As MLP2.LoanObject = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Loan, 1, LenderList(i).ObjectID)
                ' Starting each lender's array empty lets AddBorrowerToList grow it from zero. A
                ' lender with no borrowers keeps UBound -1, so its row loop never runs.
                ReDim LendersBorrowers(i)(-1)

                For j As Int32 = 0 To UBound(la)
                    ' Open loans are always included; closed loans only when IncludeClosed is set.
                    ' Each included loan adds its primary borrower and any of borrowers 2 to 4
                    ' whose ID is above zero, so a borrower on two loans appears twice, once per
                    ' account.
                    If IncludeClosed Or la(j)("Closed") = MLP2.LoanClosedStatuses.Open Then
                        Dim nb As MLP2.Borrower = pfl.LoanObject(la(j)("Borrower1"), MLP2.MLP2ObjectTypes.Borrower, True)
                        ' The loan's account number is written into the borrower's
                        ' EmployerCountryCode field so BorrowerListRecord can print it as the
                        ' account column. The export leaves that field out of the regular columns
                        ' for the same reason.
                        nb("EmployerCountryCode") = la(j)("AccountNumber")
                        AddBorrowerToList(nb, i)

                        'then borrowers 2-4
                        If la(j)("Borrower2") > 0 Then
                            Dim nb2 As MLP2.Borrower = pfl.LoanObject(la(j)("Borrower2"), MLP2.MLP2ObjectTypes.Borrower, True)
                            nb2("EmployerCountryCode") = la(j)("AccountNumber")
                            AddBorrowerToList(nb2, i)
                        End If
                        If la(j)("Borrower3") > 0 Then
                            Dim nb3 As MLP2.Borrower = pfl.LoanObject(la(j)("Borrower3"), MLP2.MLP2ObjectTypes.Borrower, True)
                            nb3("EmployerCountryCode") = la(j)("AccountNumber")
                            AddBorrowerToList(nb3, i)
                        End If
                        If la(j)("Borrower4") > 0 Then
                            Dim nb4 As MLP2.Borrower = pfl.LoanObject(la(j)("Borrower4"), MLP2.MLP2ObjectTypes.Borrower, True)
                            nb4("EmployerCountryCode") = la(j)("AccountNumber")
                            AddBorrowerToList(nb4, i)
                        End If
                    End If
                Next
            Next

            ' Without SortAccount, each lender's borrowers are reordered by formatted name using a
            ' parallel key array. With SortAccount, they keep the order in which the loans were
            ' returned.
            If Not SortAccount Then
                For i As Int32 = 0 To UBound(LenderList)
                    Dim ld(UBound(LendersBorrowers(i))) As String
                    For j As Int32 = 0 To ld.GetUpperBound(0)
                        ld(j) = LendersBorrowers(i)(j).FormattedName(True)
                    Next
                    ' Array.Sort with two arrays sorts the names and moves the borrower at the
                    ' same index along with each name.
                    Array.Sort(ld, LendersBorrowers(i))
                Next
            End If

            x = 0
            y = 0
        End If

        nvCurrentPage += 1
        ReportHeader(g, svTitle, Nothing, Nothing, ExportFile)

        ' Paging follows the same x, y resume scheme as DrawLoansClosed, but there is no total
        ' row, so every borrower up to UBound is drawn.
        If IsNothing(ExportFile) Then
            For i As Int32 = x To z

                If nvCursor > (nvPageSize.Height - 100) - (2 * g.MeasureString("W", fMedium).Height) Then
                    x = i
                    y = 0
                    nvMorePages = True
                    Exit For
                End If

                BorrowerListHeader(g, fBSmall, Brushes.Black, LenderList(i).ToString, ExportFile)

                For j As Int32 = y To UBound(LendersBorrowers(i))

                    If nvCursor > (nvPageSize.Height - 100) - (g.MeasureString("W", fMedium).Height) Then
                        x = i
                        y = j
                        nvMorePages = True
                        Return nvMorePages
                    End If

                    BorrowerListRecord(g, fTiny, Brushes.Black, i, j, ExportFile)

                Next

                y = 0

            Next
        Else
            For i As Int32 = x To z
                BorrowerListHeader(g, fBSmall, Brushes.Black, LenderList(i).ToString, ExportFile)
                For j As Int32 = y To UBound(LendersBorrowers(i))
                    BorrowerListRecord(g, fTiny, Brushes.Black, i, j, ExportFile)
                Next
            Next
        End If

        Return nvMorePages

    End Function

    ''' <summary>
    ''' The printed header shows six fixed columns, while the export header lists the Borrower
    ''' type's own fields.
    ''' </summary>
    Private Sub BorrowerListHeader(g As Graphics, f As Font, b As Brush, ld As String, Optional ByRef ExportFile As StreamWriter = Nothing)
        If IsNothing(ExportFile) Then
            nvCursor += 20
            Dim s As Single = DrawString(ld, g, fBLarge, b, 65, nvCursor, 720, ftLeft)
            Dim l As Single = 0
            l = Max(DrawString("Account No.", g, f, b, MarginTop, nvCursor + s, 90, ftCenter), l)
            l = Max(DrawString("Borrower", g, f, b, 140, nvCursor + s, 120, ftCenter), l)
            l = Max(DrawString("Tax ID", g, f, b, 260, nvCursor + s, 85, ftCenter), l)
            l = Max(DrawString("Email", g, f, b, 345, nvCursor + s, 120, ftCenter), l)
            l = Max(DrawString("Phone", g, f, b, 465, nvCursor + s, 85, ftCenter), l)
            l = Max(DrawString("Address", g, f, b, 550, nvCursor + s, 250, ftCenter), l)

            If pTick IsNot Nothing Then pTick.Dispose()
            pTick = New Pen(Color.Black) : pTick.DashStyle = Drawing2D.DashStyle.Solid

            DrawTick(g, MarginTop, nvCursor, s + l)
            DrawTick(g, 140, nvCursor + s, l)
            DrawTick(g, 260, nvCursor + s, l)
            DrawTick(g, 345, nvCursor + s, l)
            DrawTick(g, 465, nvCursor + s, l)
            DrawTick(g, 550, nvCursor + s, l)
            DrawTick(g, 800, nvCursor, s + l)

            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
            g.DrawLine(pTick, MarginTop, nvCursor + s, 800, nvCursor + s)
            g.DrawLine(pTick, MarginTop, nvCursor + s + l, 800, nvCursor + s + l)

            nvCursor += (s + l)

            pTick.Dispose()
            pTick = New Pen(Color.Gray) : pTick.DashStyle = Drawing2D.DashStyle.Dash
        Else
            Dim s As String = ""
            s &= """Account No."""
            ' A blank Borrower is created only to read the field list. EmployerCountryCode and
            ' image fields are left out, matching the filter in BorrowerListRecord so header and
            ' data columns line up.
            Dim x As New MLP2.Borrower(0, 0)
            For i As Int32 = 1 To x.FieldCount
                If x.Field(i).Name <> "EmployerCountryCode" And Not x.Field(i).Type = MLP2.MLP2BaseDataTypes.ImageType And Not x.Field(i).Type = MLP2.MLP2BaseDataTypes.GrayscaleImageType Then s &= ",""" & x.Field(i).Name & """"
            Next
            ExportFile.WriteLine(s)
        End If
    End Sub

    Private Sub BorrowerListRecord(g As Graphics, f As Font, b As Brush, nvLender As Int32, nvBorrower As Int32, Optional ByRef ExportFile As StreamWriter = Nothing)
        Dim ld As MLP2.Lender = LenderList(nvLender)
        Dim bw As MLP2.Borrower = LendersBorrowers(nvLender)(nvBorrower)

        ' The two mailing lines are joined and trimmed before the city, state and postal code are
        ' added, so an empty second line leaves no trailing space.
        Dim addr As String = (bw("MailingAddress") & " " & bw("MailingAddress2")).Trim & _
            ", " & bw("MailingCity") & ", " & bw("MailingState") & " " & bw("MailingPostalCode")
        addr = addr.Trim
        ' The first non-empty number among the day, evening and other phones is shown.
        Dim slno As String = bw("DayPhone")
        If slno.Length < 1 Then slno = bw("EveningPhone")
        If slno.Length < 1 Then slno = bw("OtherPhone")

        If IsNothing(ExportFile) Then

            Dim s As Single = 0
            s = Max(DrawString(CStr(bw("EmployerCountryCode")), g, f, b, MarginTop, nvCursor, 90, ftLeft), s) 'Account Number
            s = Max(DrawString(bw.FormattedName(True), g, f, b, 140, nvCursor, 120, ftLeft), s) 'Borrower Name
            s = Max(DrawString(CStr(bw("SSN")), g, f, b, 260, nvCursor, 85, ftLeft), s) 'Tax ID
            s = Max(DrawString(CStr(bw("EmailAddress")), g, f, b, 345, nvCursor, 120, ftLeft), s) 'EmailAddress
            s = Max(DrawString(slno, g, f, b, 465, nvCursor, 85, ftLeft), s) 'Phone (one of)
            s = Max(DrawString(addr, g, f, b, 550, nvCursor, 250, ftLeft), s) 'Address

            DrawTick(g, MarginTop, nvCursor, s)
            DrawTick(g, 140, nvCursor, s)
            DrawTick(g, 260, nvCursor, s)
            DrawTick(g, 345, nvCursor, s)
            DrawTick(g, 465, nvCursor, s)
            DrawTick(g, 550, nvCursor, s)
            DrawTick(g, 800, nvCursor, s)

            nvCursor += s

            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)

        Else

            Dim s As String = ""
            ' The account number comes first, then every non-image field in field-index order,
            ' each quoted with embedded quotes doubled.
            s &= """" & bw("EmployerCountryCode").ToString.Replace("""", """""") & """"
            For i As Int32 = 1 To bw.FieldCount
                If bw.Field(i).Name <> "EmployerCountryCode" And bw.Field(i).Type <> MLP2.MLP2BaseDataTypes.ImageType And bw.Field(i).Type <> MLP2.MLP2BaseDataTypes.GrayscaleImageType Then s &= ",""" & bw(i).ToString.Replace("""", """""") & """"
            Next

            ExportFile.WriteLine(s)

        End If
    End Sub


End Module
