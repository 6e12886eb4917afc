' Prints a loan's payment history one page at a time with GDI+, and holds header writers that can
' instead emit quoted comma-separated lines to a StreamWriter. All layout state lives in module
' fields: nvCursor is the vertical pen position, and each DrawString result is added to it to move
' down the page. nvCurrentPage and nvCurrentRecord let DrawLoanDetailNotes resume on the next page
' where the last one stopped. ResetPage must run before the first page of a job, because it zeroes
' both counters and is the only code shown that sets nvPageSize. Initialize then runs at the start
' of every page to rebuild fonts, formats and brushes.
Imports BelreRo.TWActivity
Imports TWData.TWData
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.IO
Imports System.Drawing.Printing
Imports Moneylender_Professional.MLP2
Imports Moneylender_Professional.MLP.Account

Partial Public Module Reporting
#Region "Constants and static variables"
    ''' <summary>
    ''' Serves as the top margin and also as the left x offset of every column, so Width - 100
    ''' leaves 50 units on each side.
    ''' </summary>
    Private Const MarginTop As Single = 50
    Private Const MicroSize As Single = 5
    Private Const TinySize As Single = 6
    Private Const SmallSize As Single = 7
    Private Const MediumSize As Single = 8.5
    Private Const LargeSize As Single = 12
    Private bMore As Boolean
    ''' <summary>
    ''' Reset to MarginTop by Initialize on each page; every drawing step reads it as the top of the
    ''' next item and advances it.
    ''' </summary>
    Private nvCursor As Single

    ''' <summary>
    ''' These are recreated on each Initialize call, and the previous set is disposed first so
    ''' repeated pages do not pile up GDI handles.
    ''' </summary>
    Private fMicro, fTiny, fSmall, fMedium, fLarge, fBMicro, fBTiny, fBSmall, fBMedium, fBLarge As Font
    Private ftLeft, ftCenter, ftRight As StringFormat
    Private pTick As Pen
    Private nvPageSize As SizeF
    ''' <summary>
    ''' nvCurrentRecord is the index of the first payment still to be printed on the next page.
    ''' nvCurrentPage is 0 before the first page and 1-based once a page is drawn.
    ''' </summary>
    Private nvCurrentRecord, nvCurrentPage As Integer
    Private bGreen, bYellow, bOrange, bRed, bDarkRed, bBlue As Brush
    Private nvPaymentTally As Double
    ''' <summary>
    ''' Running totals handed to PaymentNoteFooter. They are allocated only on the first page so
    ''' they carry across page breaks.
    ''' </summary>
    Private nvTotals() As Double
    ''' <summary>
    ''' Holds the name of the payment date column chosen by Config.AccrualMethod in Initialize.
    ''' </summary>
    Private svDateField As String
    Private nvCurrentPaymentNum As Integer

    Private frs() As FeeRecord
    Private nvTotalDisbursed, nvTotalRepaid As Double

    Private legrecs() As LedgerRecord
    Private nvColWidths() As Decimal

    Private lds() As LenderData
    Private x, y, z As Integer

    Private lcf() As LenderCashFlow
    Private createdLoans As List(Of List(Of LoanCreatedRecord))
    Private LenderList() As LoanObject
    Private LendersBorrowers()() As Borrower
    Private Const CollectionsHeight As Integer = 11
    Private lnsCollections() As LoanObject
    Private bwrsCollections() As LoanObject
    Private nvCollection As Integer
    Private alr() As AgingLender
    Private arr() As ArrearsLender
    Private amtz() As Object
    Private li() As LenderInterest
    Private lpd() As LenderPaymentDue
    Private colLenderData As Collection
    Private bSatisfiedNote As Boolean
    Private LenderInvestmentSummary() As LenderInvestments
    Private lns() As LoanObject
    Private yl() As YieldLender
    Private colControl As Collection

    ''' <summary>
    ''' A two-line column caption; the embedded line break makes it print on two rows.
    ''' </summary>
    Private svSOLBalanceField As Object = "Lowest" & vbCrLf & "Balance"

    ''' <summary>
    ''' The widths add up to 50+120+170+100+120+120+120 = 800, which is the printable width between
    ''' the 50-unit margins of an 850-wide page.
    ''' </summary>
    Private colWidthsSOLAvailCredit() As Integer = {50, 120, 170, 100, 120, 120, 120}
    ''' <summary>
    ''' The widths also total 800: 50+95+95 plus eight columns of 70 (560).
    ''' </summary>
    Private colWidthsSOLDisbursalsPayments() As Integer = {50, 95, 95, 70, 70, 70, 70, 70, 70, 70, 70}

    ''' <summary>
    ''' Builds the ten fonts (five sizes, regular and bold) in the given family, the three alignment
    ''' formats and the status brushes. Call it before drawing, because every helper reads these
    ''' fields.
    ''' </summary>
    Private Sub Initialize(ByVal svFamilyName As String)
        bMore = False
        nvCursor = MarginTop
        ' fMicro acts as a first-call check: all ten fonts are always assigned together, so if it
        ' is Nothing none exist yet.
        If fMicro IsNot Nothing Then
            For Each fOld As Font In New Font() {fMicro, fTiny, fSmall, fMedium, fLarge, fBMicro, fBTiny, fBSmall, fBMedium, fBLarge}
                If fOld IsNot Nothing Then fOld.Dispose()
            Next
        End If
        If ftLeft IsNot Nothing Then ftLeft.Dispose()
        If ftCenter IsNot Nothing Then ftCenter.Dispose()
        If ftRight IsNot Nothing Then ftRight.Dispose()
        fMicro = New Font(svFamilyName, MicroSize, FontStyle.Regular, GraphicsUnit.Point)
        fTiny = New Font(svFamilyName, TinySize, FontStyle.Regular, GraphicsUnit.Point)
        fSmall = New Font(svFamilyName, SmallSize, FontStyle.Regular, GraphicsUnit.Point)
        fMedium = New Font(svFamilyName, MediumSize, FontStyle.Regular, GraphicsUnit.Point)
        fLarge = New Font(svFamilyName, LargeSize, FontStyle.Regular, GraphicsUnit.Point)
        fBMicro = New Font(svFamilyName, MicroSize, FontStyle.Bold, GraphicsUnit.Point)
        fBTiny = New Font(svFamilyName, TinySize, FontStyle.Bold, GraphicsUnit.Point)
        fBSmall = New Font(svFamilyName, SmallSize, FontStyle.Bold, GraphicsUnit.Point)
        fBMedium = New Font(svFamilyName, MediumSize, FontStyle.Bold, GraphicsUnit.Point)
        fBLarge = New Font(svFamilyName, LargeSize, FontStyle.Bold, GraphicsUnit.Point)

        ftLeft = New StringFormat()
        ftCenter = New StringFormat()
        ftRight = New StringFormat()
        ftLeft.Alignment = StringAlignment.Near
        ftRight.Alignment = StringAlignment.Far
        ftCenter.Alignment = StringAlignment.Center
        ftLeft.LineAlignment = StringAlignment.Near
        ' Far line alignment bottom-aligns right-aligned text in its layout box, while centered
        ' text is centered vertically.
        ftRight.LineAlignment = StringAlignment.Far
        ftCenter.LineAlignment = StringAlignment.Center

        ' In monochrome mode every status colour maps to black, so colour-coded output still
        ' prints legibly. These are shared stock brushes from Brushes, so they are never disposed
        ' here.
        If Config.ColorPrinting Then
            bGreen = Brushes.DarkGreen
            bBlue = Brushes.DarkBlue
            bYellow = Brushes.Gold
            bOrange = Brushes.Orange
            bRed = Brushes.Red
            bDarkRed = Brushes.DarkRed
        Else
            bGreen = Brushes.Black
            bBlue = Brushes.Black
            bYellow = Brushes.Black
            bOrange = Brushes.Black
            bRed = Brushes.Black
            bDarkRed = Brushes.Black
        End If

        If Config.AccrualMethod Then
            svDateField = "DateApplied"
        Else
            svDateField = "DateReceived"
        End If
    End Sub

    ''' <summary>
    ''' 850 x 1100 is a letter page (8.5 x 11 in) in the default hundredths-of-an-inch printer
    ''' units. Call this before each new print job, or the page counter and record index carry over
    ''' from the previous report.
    ''' </summary>
    Public Sub ResetPage()
        nvCurrentRecord = 0
        nvCurrentPage = 0
        nvPageSize = New SizeF(850, 1100)
    End Sub

    ''' <summary>
    ''' On page 1 this draws a large centered title plus a small subtitle; later pages get one small
    ''' line that includes the page number. With a StreamWriter it draws nothing and writes quoted
    ''' "key","value" rows followed by a blank line.
    ''' </summary>
    Private Sub ReportHeader(ByVal g As Graphics, ByVal svTitle As String, Optional ByVal dtStart As Object = Nothing, Optional ByVal dtFinish As String = Nothing, Optional ByVal exportFile As StreamWriter = Nothing)
        If IsNothing(exportFile) Then
            If nvCurrentPage = 1 Then
                nvCursor += DrawString(svTitle, g, fLarge, Brushes.Black, MarginTop, nvCursor, nvPageSize.Width - 100, ftCenter)
                ' The subtitle depends on the dates given: no dates shows only the print date, a
                ' start alone reads as "through" that date, and both show the range.
                If IsNothing(dtStart) And IsNothing(dtFinish) Then
                    nvCursor += DrawString("Printed " & FormatDateTime(Today, DateFormat.ShortDate), g, fSmall, Brushes.Black, MarginTop, nvCursor, nvPageSize.Width - 100, ftCenter)
                ElseIf IsNothing(dtFinish) Then
                    nvCursor += DrawString("For All Transactions Through " & FormatDateTime(CDate(dtStart), DateFormat.ShortDate), g, fSmall, Brushes.Black, MarginTop, nvCursor, nvPageSize.Width - 100, ftCenter)
                Else
                    nvCursor += DrawString("From " & FormatDateTime(CDate(dtStart), DateFormat.ShortDate) & " to " & _
                    FormatDateTime(CDate(dtFinish), DateFormat.ShortDate) & " - Printed " & FormatDateTime(Today, DateFormat.ShortDate), _
                    g, fSmall, Brushes.Black, MarginTop, nvCursor, nvPageSize.Width - 100, ftCenter)
                End If
            Else
                ' On continuation pages, giving both dates shows only the page and print date, not
                ' the range. For example, page 3 reads "Title (Page 3 - Printed <today>)".
                If IsNothing(dtStart) And IsNothing(dtFinish) Then
                    nvCursor += DrawString(svTitle & " (Page " & CStr(nvCurrentPage) & " - Printed " & _
                    FormatDateTime(Today, DateFormat.ShortDate) & ")", g, fSmall, Brushes.Black, MarginTop, nvCursor, _
                    nvPageSize.Width - 100, ftCenter)
                ElseIf IsNothing(dtFinish) Then
                    nvCursor += DrawString(svTitle & " (Page " & CStr(nvCurrentPage) & " - For All Transactions Through " & _
                    FormatDateTime(CDate(dtStart), DateFormat.ShortDate) & ")", g, fSmall, Brushes.Black, MarginTop, nvCursor, _
                    nvPageSize.Width - 100, ftCenter)
                Else
                    nvCursor += DrawString(svTitle & " (Page " & CStr(nvCurrentPage) & " - Printed " & _
                    FormatDateTime(Today, DateFormat.ShortDate) & ")", g, fSmall, Brushes.Black, MarginTop, nvCursor, _
                    nvPageSize.Width - 100, ftCenter)
                End If
            End If
        Else
            exportFile.WriteLine("""Report"",""" & svTitle & """")
            exportFile.WriteLine("""Report Date"",""" & FormatDateTime(Today, DateFormat.ShortDate) & """")
            ' A start date with no finish is exported as a single target date; with both, it
            ' becomes the Beginning and Ending rows.
            If Not IsNothing(dtStart) And IsNothing(dtFinish) Then
                exportFile.WriteLine("""Target Date"",""" & FormatDateTime(CDate(dtStart), DateFormat.ShortDate) & """")
            ElseIf Not IsNothing(dtStart) Then
                exportFile.WriteLine("""Beginning"",""" & FormatDateTime(CDate(dtStart), DateFormat.ShortDate) & """")
            End If
            If Not IsNothing(dtFinish) Then exportFile.WriteLine("""Ending"",""" & FormatDateTime(CDate(dtFinish), DateFormat.ShortDate) & """")
            exportFile.WriteLine()
        End If
    End Sub

    ''' <summary>
    ''' Lays out two columns from the same starting height. The left column, at x=75, holds account
    ''' and balance facts. The right column, at x=425, holds the report dates, the borrower picture
    ''' and the name at x=475. With ExportFile set, the same facts are written as quoted rows
    ''' instead.
    ''' </summary>
    Private Sub LoanHeader(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal ln As Loan, ByVal bwr As Borrower, ByVal nvRegPmt As Double, ByVal dtStart As DateTime, ByVal dtFinish As DateTime, Optional ByVal ExportFile As StreamWriter = Nothing)
        Dim nvColTop0, nvColTop1 As Single
        Dim svStatus As String

        ' Output client information.
        If IsNothing(ExportFile) Then
            ' The top is saved so the right column can start at the same height as the left one.
            nvColTop0 = nvCursor
            ' Account
            nvColTop1 = 0
            nvCursor += DrawString("Account: " & ln("AccountNumber"), g, f, b, MarginTop + 25, nvCursor, 350, ftLeft)
            nvCursor += DrawString("Opened: " & FormatDateTime(CDate(ln("OpenDate")), DateFormat.ShortDate), g, f, b, MarginTop + 25, nvCursor, 350, ftLeft)
            ' Closed loans show dashes instead of amounts and skip the balance lines entirely.
            If ln("Closed") <> LoanClosedStatuses.Open Then
                nvCursor += DrawString("Status: Closed", g, f, b, MarginTop + 25, nvCursor, 350, ftLeft)
                nvCursor += DrawString("Amount Due: - - -", g, f, b, MarginTop + 25, nvCursor, 350, ftLeft)
                nvCursor += DrawString("Regular Payment: - - -", g, f, b, MarginTop + 25, nvCursor, 350, ftLeft)
            Else
                Select Case ln.Status
                    Case LoanStatuses.Current
                        svStatus = "Current"
                    Case LoanStatuses.Due
                        svStatus = "Due"
                    Case LoanStatuses.Late_30_Days
                        svStatus = "30 Days Late"
                    Case LoanStatuses.Late_60_Days
                        svStatus = "60 Days Late"
                    Case LoanStatuses.Late_90_Days
                        svStatus = "90 Days Late"
                    Case LoanStatuses.Late_120_Days
                        svStatus = "120 Days Late"
                    Case LoanStatuses.Late_150_Days
                        svStatus = "150 Days Late"
                    Case LoanStatuses.Late_180_Days
                        svStatus = "180 Days Late"
                    Case LoanStatuses.Severely_Late
                        svStatus = "Severely Late"
                End Select
                nvCursor += DrawString("Status: " & svStatus, g, fSmall, b, MarginTop + 25, nvCursor, 350, ftLeft)
                nvCursor += DrawString("Amount Due: " & Config.CurrencyChar & FormatNumber(ln("AmountDue"), Config.CurrencyPrecision), g, fSmall, b, MarginTop + 25, nvCursor, 350, ftLeft)
                nvCursor += DrawString("Regular Payment: " & Config.CurrencyChar & FormatNumber(nvRegPmt, Config.CurrencyPrecision), g, fSmall, b, MarginTop + 25, nvCursor, 350, ftLeft)
                nvCursor += DrawString("Opening Balance: " & Config.CurrencyChar & FormatNumber(ln("Principal"), Config.CurrencyPrecision), g, fSmall, b, MarginTop + 25, nvCursor, 350, ftLeft)
                nvCursor += DrawString("Current Balance: " & Config.CurrencyChar & FormatNumber(ln("Balance"), Config.CurrencyPrecision), g, fSmall, b, MarginTop + 25, nvCursor, 350, ftLeft)
            End If
            ' The bottom of the left column is recorded, then the cursor rewinds to draw the right
            ' column.
            nvColTop1 = nvCursor
            nvCursor = nvColTop0

            nvCursor += DrawString("Report Date: " & FormatDateTime(Today, DateFormat.ShortDate), g, f, b, MarginTop + 375, nvCursor, 350, ftLeft)
            nvCursor += DrawString("Beginning: " & FormatDateTime(dtStart, DateFormat.ShortDate), g, f, b, MarginTop + 375, nvCursor, 350, ftLeft)
            nvCursor += DrawString("Ending: " & FormatDateTime(dtFinish, DateFormat.ShortDate), g, f, b, MarginTop + 375, nvCursor, 350, ftLeft)
            ' The picture is 40 x 40 (MarginTop - 10) and does not advance the cursor; the name
            ' lines beside it start 50 units further right.
            g.DrawImage(CType(bwr("Picture"), Image), MarginTop + 375, nvCursor, MarginTop - 10, MarginTop - 10)

            ' svStatus is reused here to hold the display name. "Smith" and "Ann" give "Smith,
            ' Ann"; with only a first name, no comma is added.
            svStatus = ""
            If Len(bwr("LastName")) > 0 Then svStatus = bwr("LastName")
            If Len(bwr("FirstName")) > 0 Then
                If Len(svStatus) > 0 Then svStatus &= ", "
                svStatus += bwr("FirstName")
            End If
            nvCursor += DrawString(svStatus, g, f, b, MarginTop + 425, nvCursor, 310, ftLeft)
            nvCursor += DrawString(bwr("Company"), g, f, b, MarginTop + 425, nvCursor, 310, ftLeft)
            If Config.ShowBorrowerSSN Then nvCursor += DrawString(bwr("SSN"), g, f, b, MarginTop + 425, nvCursor, 310, ftLeft)

            ' The cursor continues below whichever column ended lower, so following content never
            ' overlaps either one.
            nvCursor = Math.Max(nvCursor, nvColTop1)
        Else
            ExportFile.WriteLine("""Account"",""" & ln("AccountNumber") & """")
            ExportFile.WriteLine("""Opened"",""" & FormatDateTime(CDate(ln("OpenDate")), DateFormat.ShortDate) & """")
            If ln("Closed") <> LoanClosedStatuses.Open Then
                ExportFile.WriteLine("""Status"",""Closed""")
                ExportFile.WriteLine("""Amount Due"",")
                ExportFile.WriteLine("""Regular Payment"",")
            Else
                Select Case ln.Status
                    Case LoanStatuses.Current
                        svStatus = "Current"
                    Case LoanStatuses.Due
                        svStatus = "Due"
                    Case LoanStatuses.Late_30_Days
                        svStatus = "30 Days Late"
                    Case LoanStatuses.Late_60_Days
                        svStatus = "60 Days Late"
                    Case LoanStatuses.Late_90_Days
                        svStatus = "90 Days Late"
                    Case LoanStatuses.Late_120_Days
                        svStatus = "120 Days Late"
                    Case LoanStatuses.Late_150_Days
                        svStatus = "150 Days Late"
                    Case LoanStatuses.Late_180_Days
                        svStatus = "180 Days Late"
                    Case LoanStatuses.Severely_Late
                        svStatus = "Severely Late"
                End Select
                ExportFile.WriteLine("""Status"",""" & svStatus & """")
                ' Numbers are exported with invariant culture and no currency symbol or grouping.
                ' For example, a precision of 2 turns 1234.5 into "1234.50", which keeps the value
                ' parseable as one field.
                ExportFile.WriteLine("""Amount Due""," & CDbl(ln("AmountDue")).ToString("F" & Config.CurrencyPrecision, System.Globalization.CultureInfo.InvariantCulture))
                ExportFile.WriteLine("""Regular Payment""," & nvRegPmt.ToString("F" & Config.CurrencyPrecision, System.Globalization.CultureInfo.InvariantCulture))
                ExportFile.WriteLine("""Current Balance""," & CDbl(ln("Balance")).ToString("F" & Config.CurrencyPrecision, System.Globalization.CultureInfo.InvariantCulture))
            End If
            ExportFile.WriteLine("""Report Date"",""" & FormatDateTime(Today, DateFormat.ShortDate) & """")
            ExportFile.WriteLine("""Beginning"",""" & FormatDateTime(dtStart, DateFormat.ShortDate) & """")
            ExportFile.WriteLine("""Ending"",""" & FormatDateTime(dtFinish, DateFormat.ShortDate) & """")
            svStatus = ""
            If Len(bwr("LastName")) > 0 Then svStatus = bwr("LastName")
            If Len(bwr("FirstName")) > 0 Then
                If Len(svStatus) > 0 Then svStatus &= ", "
                svStatus += bwr("FirstName")
            End If
            ' Embedded quotes are doubled so the name stays a single quoted field: Ann "Jo" is
            ' written as Ann ""Jo"".
            ExportFile.WriteLine("""Borrower"",""" & Replace(svStatus, """", """""") & """")
            ExportFile.WriteLine("""Company"",""" & Replace(bwr("Company"), """", """""") & """")
            ExportFile.WriteLine()
        End If
    End Sub

    ''' <summary>
    ''' Writes a single line at x=75 using the lender's ToString text.
    ''' </summary>
    Private Sub LenderHeader(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal ld As Lender)
        nvCursor += DrawString("Lender: " & ld.ToString, g, f, b, 75, nvCursor, 350, ftLeft)
    End Sub

#End Region

#Region " Specific Reports "
#Region "Detail Report (Loan History)"

    ''' <summary>
    ''' Each call draws one page and returns True when payments remain, so the caller keeps calling
    ''' until it gets False. Progress between calls is kept in nvCurrentRecord and nvCurrentPage.
    ''' </summary>
    Public Function DrawLoanDetailNotes(ByVal g As Graphics, ByVal svTitle As String, ByVal ln As Loan, ByVal bwr As Borrower, _
    ByVal pmts() As LoanObject, ByVal nvRegPmt As Double, ByVal dtStart As Date, ByVal dtFinish As Date) As Boolean
        ' DESCRIPTION: This procedure writes a page of the report for the specified record.

        ' RETURN: True or False, indicating whether or not more records can be added to that page.

        ' INPUTS:
        '       g               The canvas
        '       svTitle         The title of the report
        '       ln              Specifies the loan record to draw
        '       nvRegPmt        Double; the calculated regular payment amount.
        Dim nvMaxCursor As Single, nvPaymentSize As Single
        Dim i, n As Integer
        Dim bnMorePayments As Boolean = False

        ' Initialize variables.
        Initialize("Verdana")

        ' Increment the page counter.
        If nvCurrentPage = 0 Then
            ' Three total slots (indices 0 to 2) are created only when starting a fresh report, so
            ' sums keep accumulating across later pages.
            ReDim nvTotals(2)
            nvTotals.Initialize()
        End If
        ' The page number is incremented before the header so ReportHeader sees 1 on the first
        ' page.
        nvCurrentPage += 1
        ReportHeader(g, svTitle, dtStart, dtFinish)

        ' Output report header.
        If nvCurrentRecord < 1 Then
            LoanHeader(g, fMedium, Brushes.Black, ln, bwr, nvRegPmt, dtStart, dtFinish)
        End If

        ' Output payment notes
        PaymentHeaderNote(g, fBSmall, Brushes.Black)
        With pmts
            ' Printing resumes at the first record not yet printed. An empty array (UBound -1)
            ' skips the loop and goes straight to the footer.
            For i = nvCurrentRecord To UBound(pmts)
                ' First check the page to see whether or not there is room to add another record.
                nvPaymentSize = g.MeasureString("W", fMedium).Height
                nvMaxCursor = nvPageSize.Height - MarginTop
                ' When the page is full, the index is saved and the function returns before the
                ' footer, so totals print only on the final page.
                If nvCursor > (nvMaxCursor - nvPaymentSize) Then
                    bnMorePayments = True
                    nvCurrentRecord = i
                    Return bnMorePayments
                End If

                ' Write the payment information.
                Dim pmt As Payment = pmts(i)
                ' Draw the payment if it falls within the report period and counts.
                If pmt("DateApplied").Date >= dtStart.Date And pmt("DateApplied").Date <= dtFinish.Date And PaymentCounts(pmt) Then DrawPaymentNote(g, fSmall, Brushes.Black, pmt, ln)
                ' If the loop ends without bnMorePayments being true then it's already false.
            Next 'i
            PaymentNoteFooter(g, fBSmall, Brushes.Black, nvTotals)
        End With

        Return bnMorePayments
    End Function

#Region " Payment Header "
    ''' <summary>
    ''' Draws the column caption band for the payment table: nine columns from x=50 to 800. The
    ''' widths 65+65+35+97.5*4+65+130 add up to 750, which matches the ruled line length.
    ''' </summary>
    Private Sub PaymentHeaderNote(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush)
        Dim nvMaxHgt As Single = 0
        Dim fIB As New Font(f, FontStyle.Bold)

        ' Print the top line.
        g.DrawLine(Pens.Black, MarginTop, nvCursor, 750 + MarginTop, nvCursor)
        ' Each caption's drawn height is kept in a running maximum, so the band is as tall as its
        ' tallest caption.
        nvMaxHgt = Math.Max(DrawString("Date" & vbCrLf & "Applied", g, fIB, b, MarginTop, nvCursor, 65, ftCenter), nvMaxHgt)
        nvMaxHgt = Math.Max(DrawString("Date" & vbCrLf & "Received", g, fIB, b, MarginTop + 65, nvCursor, 65, ftCenter), nvMaxHgt)
        nvMaxHgt = Math.Max(DrawString("Pmt" & vbCrLf & "Stat", g, fIB, b, MarginTop + 130, nvCursor, 35, ftCenter), nvMaxHgt)
        nvMaxHgt = Math.Max(DrawString("Payment" & vbCrLf & "Amount", g, fIB, b, MarginTop + 165, nvCursor, 97.5, ftCenter), nvMaxHgt)
        ' A leading line break puts one-word captions on the second row, level with the lower half
        ' of the two-line captions.
        nvMaxHgt = Math.Max(DrawString(vbCrLf & "Principal", g, fIB, b, MarginTop + 262.5, nvCursor, 97.5, ftCenter), nvMaxHgt)
        nvMaxHgt = Math.Max(DrawString(vbCrLf & "Interest", g, fIB, b, MarginTop + 360, nvCursor, 97.5, ftCenter), nvMaxHgt)
        nvMaxHgt = Math.Max(DrawString("Loan" & vbCrLf & "Balance", g, fIB, b, MarginTop + 457.5, nvCursor, 97.5, ftCenter), nvMaxHgt)
        nvMaxHgt = Math.Max(DrawString("Annual" & vbCrLf & "Rate", g, fIB, b, MarginTop + 555, nvCursor, 65, ftCenter), nvMaxHgt)
        nvMaxHgt = Math.Max(DrawString(vbCrLf & "Description", g, fIB, b, MarginTop + 620, nvCursor, 130, ftCenter), nvMaxHgt)

        ' A solid black pen is used for the header ticks and bottom rule. Afterwards pTick is left
        ' as a gray dashed pen for any later drawing that uses it.
        If pTick IsNot Nothing Then pTick.Dispose()
        pTick = New Pen(Color.Black)
        pTick.DashStyle = Drawing2D.DashStyle.Solid
        ' Ten ticks mark the boundaries of the nine columns, including both outer edges.
        DrawTick(g, MarginTop, nvCursor, nvMaxHgt)
        DrawTick(g, MarginTop + 65, nvCursor, nvMaxHgt)
        DrawTick(g, MarginTop + 130, nvCursor, nvMaxHgt)
        DrawTick(g, MarginTop + 165, nvCursor, nvMaxHgt)
        DrawTick(g, MarginTop + 262.5, nvCursor, nvMaxHgt)
        DrawTick(g, MarginTop + 360, nvCursor, nvMaxHgt)
        DrawTick(g, MarginTop + 457.5, nvCursor, nvMaxHgt)
        DrawTick(g, MarginTop + 555, nvCursor, nvMaxHgt)
        DrawTick(g, MarginTop + 620, nvCursor, nvMaxHgt)
        DrawTick(g, MarginTop + 750, nvCursor, nvMaxHgt)
        ' The cursor moves past the caption band so the bottom rule and the first payment row sit
        ' beneath it.
        nvCursor += nvMaxHgt

        'Print the bottom line of the header
        g.DrawLine(pTick, MarginTop, nvCursor, 750 + MarginTop, nvCursor)
        pTick.Dispose()
        pTick = New Pen(Color.Gray)
        pTick.DashStyle = Drawing2D.DashStyle.Dash
        fIB.Dispose()
    End Sub


#End Region
#End Region
#End Region
End Module
