' Lays out the rows of several printed reports on a Graphics surface and, as an alternative,
' writes the same rows to a CSV StreamWriter. Each drawing routine measures every cell with
' DrawString, uses the tallest cell as the row height, draws vertical ticks and a bottom rule,
' then advances the shared vertical cursor nvCursor. Header routines switch the shared pen pTick
' to solid black for their own lines and leave it as a gray dashed pen, so row rules drawn
' afterwards are dashed. DrawLoanControl builds its record collection on the first page and then
' resumes from a stored index on each later call, so it must be called once per page.
Partial Public Module Reporting


    ''' <summary>
    ''' Measures how tall the text wraps at width w (truncated to an integer for the measurement),
    ''' draws it into a rectangle of exactly that height and returns the height. Callers keep the
    ''' largest returned height across a row's cells as the row height; for example, cells measuring
    ''' 14 and 28 give a row 28 high.
    ''' </summary>
    Private Function DrawString(s As String, g As Graphics, f As Font, b As Brush, x As Single, y As Single, w As Single, align As StringFormat) As Single
        Dim r As RectangleF
        r = New RectangleF
        r.X = x
        r.Y = y
        r.Width = w
        r.Height = g.MeasureString(s, f, CInt(w), align).Height
        g.DrawString(s, f, b, r, align)
        Return r.Height
    End Function

    ''' <summary>
    ''' Draws a vertical line from top down by height with whatever style pTick currently has: solid
    ''' black inside a header routine, gray dashed after one.
    ''' </summary>
    Private Sub DrawTick(g As Graphics, x As Single, top As Single, height As Single)
        g.DrawLine(pTick, x, top, x, top + height)
    End Sub

    ''' <summary>
    ''' The "PrincipalOnly" field is converted to a byte and then to a payment type. The three
    ''' adjustment types return False and every other type returns True. A value that cannot convert
    ''' to a byte makes CByte throw.
    ''' </summary>
    Public Function PaymentCounts(pmt As MLP2.Payment) As Boolean
        Dim pt As MLP2.PaymentTypes = CType(CByte(pmt("PrincipalOnly")), MLP2.PaymentTypes)
        Select Case pt
            Case MLP2.PaymentTypes.Amount_Due_Adjustment, MLP2.PaymentTypes.Interest_Adjustment, MLP2.PaymentTypes.Principal_Disbursal_Or_Adjustment
                Return False
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Returns the left offset of column colNum as the sum of all widths before it. Column 0 gives
    ''' 0, and widths {100, 80, 80} with colNum 2 give 180. A colNum larger than the array length
    ''' indexes past its end.
    ''' </summary>
    Private Function colLeft(colWidths() As Integer, colNum As Integer) As Integer
        Dim total As Integer = 0
        For i As Integer = 0 To colNum - 1
            total += colWidths(i)
        Next
        Return total
    End Function

#Region "Custom Drawing Object Classes"

    Private Class FeeRecord

        Public Ln, Tp As String
        Public svDateCharged As String

        Public Amount As Double
        Public AccountNumber, Split As String

        ''' <summary>
        ''' Stores the charged date as short-date text. Anything IsDate rejects, including Nothing,
        ''' is stored as the "- - -" placeholder, so DateString never returns an unformatted value.
        ''' </summary>
        Public WriteOnly Property DateCharged As Object
            Set(value As Object)
                If IsDate(value) Then
                    svDateCharged = FormatDateTime(CDate(value), DateFormat.ShortDate)
                Else
                    svDateCharged = "- - -"
                End If
            End Set
        End Property

        Public ReadOnly Property DateString As String
            Get
                Return svDateCharged
            End Get
        End Property

    End Class

    ''' <summary>
    ''' One ledger line. The sign of Amount decides the column: negative amounts go under Debits,
    ''' positive ones under Credits, and zero shows placeholders in both. Ordering comes from
    ''' CompareTo.
    ''' </summary>
    Private Class LedgerRecord
        Implements IComparable

        Public RecordDate As Date
        Public Amount As Decimal
        Public Balance As Decimal
        Public Description As String

        Public Sub New(dt As Date, nm As Decimal, bal As Decimal, desc As String)
            RecordDate = dt
            Amount = nm
            Balance = bal
            Description = desc
        End Sub

        ''' <summary>
        ''' The single-word captions start with a line break so their text lines up with the
        ''' two-line "Principal Outstanding" caption. Any column beyond index 4 gets an empty
        ''' caption.
        ''' </summary>
        Public Shared Sub DrawHeader(g As Graphics, f As Font, b As Brush)
            Dim fb As New Font(f, FontStyle.Bold)
            ' The old pen is disposed before being replaced, because pTick is shared module state
            ' and each header routine rebuilds it.
            If pTick IsNot Nothing Then pTick.Dispose()
            pTick = New Pen(Color.Black) : pTick.DashStyle = Drawing2D.DashStyle.Solid

            ' Columns start at MarginTop, which serves as the left edge of every table in this
            ' module. Each colX is that edge plus the widths of the earlier columns.
            Dim colX As Single = MarginTop
            Dim rm As Single = 0.0F
            For i As Integer = 0 To nvColWidths.Length - 1
                Dim s As String = ""
                Select Case i
                    Case 0
                        s = vbCrLf & "Date"
                    Case 1
                        s = vbCrLf & "Debits"
                    Case 2
                        s = vbCrLf & "Credits"
                    Case 3
                        s = "Principal" & vbCrLf & "Outstanding"
                    Case 4
                        s = vbCrLf & "Description"
                End Select
                rm = Math.Max(DrawString(s, g, fb, b, colX, nvCursor, Convert.ToSingle(nvColWidths(i)), ftCenter), rm)
                colX += Convert.ToSingle(nvColWidths(i))
            Next
            fb.Dispose()

            pTick.Dispose()
            pTick = New Pen(Color.Black) : pTick.DashStyle = Drawing2D.DashStyle.Solid
            colX = MarginTop
            ' The top rule runs from the left edge to x = 800, the right edge used by all tables
            ' here.
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
            For i As Integer = 0 To nvColWidths.Length - 1
                DrawTick(g, colX, nvCursor, rm)
                colX += Convert.ToSingle(nvColWidths(i))
            Next
            ' After the loop colX sits at the right edge of the last column, so this tick closes
            ' the table on the right.
            DrawTick(g, colX, nvCursor, rm)
            nvCursor += rm
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
            pTick.Dispose()
            ' Leaves pTick gray and dashed, so the rows drawn after the header get dashed
            ' separators.
            pTick = New Pen(Color.Gray) : pTick.DashStyle = Drawing2D.DashStyle.Dash
        End Sub

        ''' <summary>
        ''' The column order must match Write: date, debit, credit, balance, description.
        ''' </summary>
        Public Shared Sub WriteHeader(sw As IO.StreamWriter)
            Dim line As String = ""
            line &= """Date"","
            line &= """Debit"","
            line &= """Credit"","
            line &= """Principal Outstanding"","
            line &= """Description"""
            sw.WriteLine(line)
        End Sub

        ''' <summary>
        ''' fmt carries over between iterations. When a cell has no value (a credit in the Debits
        ''' column, for instance) s stays empty and whatever alignment was set last is used, which
        ''' has no visible effect.
        ''' </summary>
        Public Sub Draw(g As Graphics, f As Font, b As Brush)
            Dim colX As Single = MarginTop
            Dim rm As Single = 0.0F
            Dim fmt As StringFormat = Nothing
            For i As Integer = 0 To nvColWidths.Length - 1
                Dim s As String = ""
                Select Case i
                    Case 0
                        s = RecordDate.ToShortDateString()
                        fmt = ftLeft
                    Case 1
                        If Amount < 0 Then
                            ' A debit is shown as a positive magnitude. For example, Amount -25
                            ' prints the currency character followed by 25 in Debits and leaves
                            ' Credits empty.
                            s = MLP2.Config.CurrencyChar & FormatNumber(-1 * Amount, MLP2.Config.CurrencyPrecision)
                            fmt = ftRight
                        ElseIf Amount = 0 Then
                            s = "- - -"
                            fmt = ftCenter
                        End If
                    Case 2
                        If Amount > 0 Then
                            s = MLP2.Config.CurrencyChar & FormatNumber(Amount, MLP2.Config.CurrencyPrecision)
                            fmt = ftRight
                        ElseIf Amount = 0 Then
                            s = "- - -"
                            fmt = ftCenter
                        End If
                    Case 3
                        s = MLP2.Config.CurrencyChar & FormatNumber(Balance, MLP2.Config.CurrencyPrecision)
                        fmt = ftRight
                    Case 4
                        s = Description
                        fmt = ftLeft
                End Select
                rm = Math.Max(DrawString(s, g, f, b, colX, nvCursor, Convert.ToSingle(nvColWidths(i)), fmt), rm)
                colX += Convert.ToSingle(nvColWidths(i))
            Next

            colX = MarginTop
            For i As Integer = 0 To nvColWidths.Length - 1
                DrawTick(g, colX, nvCursor, rm)
                colX += Convert.ToSingle(nvColWidths(i))
            Next
            DrawTick(g, colX, nvCursor, rm)
            nvCursor += rm
            ' The bottom rule uses the pen that the last header left behind, normally gray dashed.
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
        End Sub

        ''' <summary>
        ''' Draws a totals row in the ledger layout, with total disbursed under Debits and total
        ''' paid under Credits. The balance and description cells get placeholders.
        ''' </summary>
        Public Shared Sub DrawSummation(totalDisbursed As Double, totalPaid As Double, g As Graphics, f As Font, b As Brush)
            Dim colX As Single = MarginTop
            Dim rm As Single = 0.0F
            Dim fmt As StringFormat = Nothing
            For i As Integer = 0 To nvColWidths.Length - 1
                Dim s As String = ""
                Select Case i
                    Case 0
                        s = "Totals"
                        fmt = ftLeft
                    Case 1
                        s = MLP2.Config.CurrencyChar & FormatNumber(totalDisbursed, MLP2.Config.CurrencyPrecision)
                        fmt = ftRight
                    Case 2
                        s = MLP2.Config.CurrencyChar & FormatNumber(totalPaid, MLP2.Config.CurrencyPrecision)
                        fmt = ftRight
                    Case 3
                        s = "- - -"
                        fmt = ftCenter
                    Case 4
                        s = "- - -"
                        fmt = ftLeft
                End Select
                rm = Math.Max(DrawString(s, g, f, b, colX, nvCursor, Convert.ToSingle(nvColWidths(i)), fmt), rm)
                colX += Convert.ToSingle(nvColWidths(i))
            Next

            colX = MarginTop
            For i As Integer = 0 To nvColWidths.Length - 1
                DrawTick(g, colX, nvCursor, rm)
                colX += Convert.ToSingle(nvColWidths(i))
            Next
            DrawTick(g, colX, nvCursor, rm)
            nvCursor += rm
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
        End Sub

        ''' <summary>
        ''' Unlike Draw, the debit keeps its minus sign. Amount -25 gives a row of the date, -25, an
        ''' empty credit, the balance and the description. Numbers use the invariant culture so the
        ''' decimal separator is always a dot. The date uses the current culture's short format.
        ''' </summary>
        Public Sub Write(sw As IO.StreamWriter)
            Dim line As String = ""
            line &= """" & RecordDate.ToShortDateString() & ""","
            If Amount < 0 Then
                line &= Amount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            Else
                line &= ","
            End If
            If Amount > 0 Then
                line &= Amount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            Else
                line &= ","
            End If
            line &= Balance.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            ' Embedded quotes are doubled and the field is wrapped in quotes, so commas or quotes
            ' inside a description do not break the CSV row.
            line &= """" & Replace(Description, """", """""") & """"
            sw.WriteLine(line)
        End Sub

        ''' <summary>
        ''' Sorts by date, then by Amount in descending order. On the same day a credit of 100 comes
        ''' before a debit of -50: Amount.CompareTo gives 1, and negating it gives -1. Passing an
        ''' object of another type makes CType throw.
        ''' </summary>
        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            Dim other As LedgerRecord = CType(obj, LedgerRecord)
            Dim result As Integer = RecordDate.CompareTo(other.RecordDate)
            If result = 0 Then
                result = Amount.CompareTo(other.Amount) * -1
            End If
            Return result
        End Function

    End Class

#End Region

#Region "Loan Control Support Objects and Methods"

    ''' <summary>
    ''' Called once per printed page; a True result means another call is needed. The record
    ''' collection is built only while nvCurrentPage is 0, so the caller must reset that counter
    ''' before a new run. After that, x remembers the 1-based Collection index where the next page
    ''' starts.
    ''' </summary>
    Public Function DrawLoanControl(g As Graphics, svTitle As String, pfl As MLP2.Portfolio, dtTarget As Date, dtYTDStart As Date, Optional ByRef ExportFile As IO.StreamWriter = Nothing) As Boolean
        Initialize("Verdana")
        Dim morePages As Boolean
        Dim pageBottom As Single

        If nvCurrentPage = 0 Then
            Dim reportBundle As New ControlReportBundle(dtTarget, dtYTDStart, pfl.phHeader)
            Dim loans() As MLP2.LoanObject = pfl.SortRecords(MLP2.MLP2ObjectTypes.Loan)
            For i As Integer = 0 To loans.Length - 1
                ' Each loan's balance computation is given the shared bundle so it can accumulate
                ' report records. The collection is read from the bundle only after every loan has
                ' been processed.
                MLP2.LoanCalculator.ComputeBalance(New MLP2.ComputePackage(pfl, CType(loans(i), MLP2.Loan)) With {.bundle = reportBundle}, False)
            Next
            colControl = reportBundle.ToCollection()
            x = 1
        End If

        morePages = False
        ' The bottom limit mirrors the top margin, keeping equal space above and below the
        ' content.
        pageBottom = nvPageSize.Height - MarginTop

        If IsNothing(ExportFile) Then
            nvCurrentPage += 1
            ReportHeader(g, svTitle, dtTarget, Nothing, Nothing)
            For i As Integer = x To colControl.Count
                Dim rec As ControlRecord = CType(colControl(i), ControlRecord)
                ' The record's height is checked before it is drawn, so a record is never split
                ' across pages. A record that would cross pageBottom becomes the first one on the
                ' next page.
                If nvCursor + rec.GetHeight(g, fMedium) > pageBottom Then
                    x = i
                    morePages = True
                    Exit For
                End If
                nvCursor += rec.Draw(g, fMedium, nvCursor)
            Next
        Else
            ' Export ignores pagination. It writes every record in one pass and does not advance
            ' nvCurrentPage.
            ReportHeader(Nothing, svTitle, dtTarget, Nothing, ExportFile)
            For i As Integer = 1 To colControl.Count
                CType(colControl(i), ControlRecord).Write(ExportFile)
            Next
        End If

        Return morePages
    End Function

    Private Class LoanCreatedRecord
        Public AccountNumber, BorrowerName, LenderName As String
        Public OpeningBalance As Double
        Public DateFunded, LoanType As String
    End Class

#End Region

#Region "Lender Listing Support Objects and Methods"

    Private Class LenderData
        Public LenderName As String
        Public lt() As LenderTotal
    End Class

    Private Class LenderTotal
        Public MonthString As String
        Public BorrowerName As String
        Public Interest As Double
        Public Principal As Double
        Public LateFees As Double
        Public Fees As Double
        Public TotalPaid As Double
        Public Balance As Double
        Public Status As String
        Public DataDate As Date
        Public DiscountRate As Double
        Public LoanOpenDate As Date
        Public Include As Boolean
        Public CreditLimit As Double
        Public PrincipalDisbursed As Double
        Public AvailableCredit As Double
    End Class

    Private Class LenderCashFlow
        Public LenderString As String
        Public cft() As CashFlowTotal
    End Class

    Private Class CashFlowTotal
        Public MonthString As String
        Public PaidOut As Double
        Public Received As Double
        Public Fees As Double

        Public ReadOnly Property NetChange As Double
            Get
                ' Received money raises the net figure, while money paid out and fees lower it.
                ' PaidOut 1000, Received 300 and Fees 20 give -(1000 - 300 + 20) = -720.
                Return -1 * (PaidOut - Received + Fees)
            End Get
        End Property
    End Class

    Private Class AgingLender
        Public Label As String
        ''' <summary>
        ''' Totals(1) declares a two-element array, indices 0 and 1.
        ''' </summary>
        Public Totals(1) As AgingTotal
    End Class

    Private Class AgingTotal

        Public Label As String
        Public AmountPaid As Double
        Public AmountDue As Double
        Public Amount30 As Double
        Public Amount60 As Double
        Public Amount90 As Double
        Public Amount120 As Double
        Public Total As Double

    End Class

#End Region


#Region "Loan Yields Support"

    ''' <summary>
    ''' In drawing mode this draws a title row followed by column captions. The outer ticks span
    ''' both rows, while the inner ticks span only the captions. The column edges (180, 320, 380,
    ''' 560, 720, 800) must match those used in LoanYieldsRecord. In export mode the title is
    ''' written as an unquoted line, followed by a CSV header.
    ''' </summary>
    Private Sub LoanYieldsHeader(g As Graphics, f As Font, b As Brush, ld As String, Optional ByRef ExportFile As IO.StreamWriter = Nothing)
        Dim lh As Single, rm As Single
        If IsNothing(ExportFile) Then
            ' Adds 20 units of space above each group header.
            nvCursor += 20.0F
            lh = DrawString(ld, g, fBLarge, b, 65, nvCursor, 720, ftLeft)
            rm = Math.Max(DrawString("Account" & vbCrLf & "Number", g, f, b, MarginTop, nvCursor + lh, 130, ftCenter), rm)
            rm = Math.Max(DrawString(vbCrLf & "Borrower", g, f, b, 180, nvCursor + lh, 140, ftCenter), rm)
            rm = Math.Max(DrawString("No." & vbCrLf & "Days", g, f, b, 320, nvCursor + lh, 60, ftCenter), rm)
            rm = Math.Max(DrawString("Average Daily" & vbCrLf & "Balance", g, f, b, 380, nvCursor + lh, 180, ftCenter), rm)
            rm = Math.Max(DrawString("Average Daily" & vbCrLf & "Interest", g, f, b, 560, nvCursor + lh, 160, ftCenter), rm)
            rm = Math.Max(DrawString("Actual" & vbCrLf & "Yield", g, f, b, 720, nvCursor + lh, 80, ftCenter), rm)

            If pTick IsNot Nothing Then pTick.Dispose()
            pTick = New Pen(Color.Black) : pTick.DashStyle = Drawing2D.DashStyle.Solid
            DrawTick(g, MarginTop, nvCursor, lh + rm)
            DrawTick(g, 180, nvCursor + lh, rm)
            DrawTick(g, 320, nvCursor + lh, rm)
            DrawTick(g, 380, nvCursor + lh, rm)
            DrawTick(g, 560, nvCursor + lh, rm)
            DrawTick(g, 720, nvCursor + lh, rm)
            DrawTick(g, 800, nvCursor, lh + rm)

            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
            g.DrawLine(pTick, MarginTop, nvCursor + lh, 800, nvCursor + lh)
            g.DrawLine(pTick, MarginTop, nvCursor + lh + rm, 800, nvCursor + lh + rm)

            nvCursor += lh + rm
            pTick.Dispose()
            ' Leaves pTick gray and dashed for the record rows that follow.
            pTick = New Pen(Color.Gray) : pTick.DashStyle = Drawing2D.DashStyle.Dash
        Else
            ExportFile.WriteLine(ld)
            Dim line As String = ""
            line &= """Account Number"","
            line &= """Borrower"","
            line &= """No. Days"","
            line &= """Avg Daily Bal"","
            line &= """Avg Daily Int"","
            line &= """Yield"""
            ExportFile.WriteLine(line)
        End If
    End Sub

    ''' <summary>
    ''' A row takes one of three layouts. Rows with more than one elapsed day show all figures. Rows
    ''' labelled "Lender Total" or "Portfolio Total" show figures but no day count. Anything else,
    ''' including a loan with exactly one elapsed day, prints "Loan has no payments".
    ''' </summary>
    Private Sub LoanYieldsRecord(g As Graphics, f As Font, b As Brush, yd As YieldData, Optional ByRef ExportFile As IO.StreamWriter = Nothing)
        Dim rm As Single = 0.0F
        If IsNothing(ExportFile) Then
            rm = Math.Max(DrawString(yd.AccountNumber, g, f, b, MarginTop, nvCursor, 130, ftLeft), rm)
            rm = Math.Max(DrawString(yd.BorrowerName, g, f, b, 180, nvCursor, 140, ftLeft), rm)
            If yd.DaysElapsed > 1 Then
                rm = Math.Max(DrawString(CStr(yd.DaysElapsed), g, f, b, 320, nvCursor, 60, ftRight), rm)
                ' On screen the averages are fixed at 2 decimals, while the export below rounds
                ' them to the configured currency precision.
                rm = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(yd.AveragePrincipal, 2), g, f, b, 380, nvCursor, 180, ftRight), rm)
                rm = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(yd.AverageInterest, 2), g, f, b, 560, nvCursor, 160, ftRight), rm)
                rm = Math.Max(DrawString(FormatNumber(yd.Yield, MLP2.Config.RatePrecision) & "%", g, f, b, 720, nvCursor, 80, ftRight), rm)
            ElseIf yd.AccountNumber = "Lender Total" Or yd.AccountNumber = "Portfolio Total" Then
                rm = Math.Max(DrawString(" - - ", g, f, b, 320, nvCursor, 60, ftCenter), rm)
                rm = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(yd.AveragePrincipal, 2), g, f, b, 380, nvCursor, 180, ftRight), rm)
                rm = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(yd.AverageInterest, 2), g, f, b, 560, nvCursor, 160, ftRight), rm)
                rm = Math.Max(DrawString(FormatNumber(yd.Yield, MLP2.Config.RatePrecision) & "%", g, f, b, 720, nvCursor, 80, ftRight), rm)
            Else
                rm = Math.Max(DrawString(" - - ", g, f, b, 320, nvCursor, 60, ftCenter), rm)
                rm = Math.Max(DrawString("     Loan has no payments", g, f, b, 380, nvCursor, 420, ftLeft), rm)
            End If

            DrawTick(g, MarginTop, nvCursor, rm)
            DrawTick(g, 180, nvCursor, rm)
            DrawTick(g, 320, nvCursor, rm)
            DrawTick(g, 380, nvCursor, rm)
            DrawTick(g, 560, nvCursor, rm)
            DrawTick(g, 720, nvCursor, rm)
            DrawTick(g, 800, nvCursor, rm)

            nvCursor += rm
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
        Else
            Dim line As String = ""
            line &= """" & Replace(yd.AccountNumber, """", """""") & ""","
            line &= """" & Replace(yd.BorrowerName, """", """""") & ""","
            If yd.DaysElapsed > 1 Then
                line &= CStr(yd.DaysElapsed) & ","
                line &= Math.Round(yd.AveragePrincipal, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                line &= Math.Round(yd.AverageInterest, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                line &= Math.Round(yd.Yield, MLP2.Config.RatePrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)
            ElseIf yd.AccountNumber = "Lender Total" Or yd.AccountNumber = "Portfolio Total" Then
                line &= "n/a,"
                line &= Math.Round(yd.AveragePrincipal, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                line &= Math.Round(yd.AverageInterest, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                line &= Math.Round(yd.Yield, MLP2.Config.RatePrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)
            Else
                ' Still produces six fields, matching the header: account, borrower, n/a, the
                ' message and two empty fields.
                line &= "n/a,"
                line &= "Loan has no payments,"
                line &= ","
            End If
            ExportFile.WriteLine(line)
        End If
    End Sub

    ''' <summary>
    ''' A group of arrears rows under one label. Rows are added to Totals, then Finish appends a
    ''' total row, and Write exports the label, a header and every row.
    ''' </summary>
    Public Class ArrearsLender
        Public Label As String
        Public Totals As Collection

        Sub New(lbl As String)
            Label = lbl
            Totals = New Collection
        End Sub

        ''' <summary>
        ''' Passes every row already in Totals to the new row's Add and then appends it. Finish must
        ''' run only once per group, because a second call would include the earlier total row in
        ''' the new sum.
        ''' </summary>
        Sub Finish()
            Dim t As New ArrearsTotal

            t.Account = Label
            t.Borrower = "Total"

            For Each at As ArrearsTotal In Totals
                t.Add(at)
            Next

            Totals.Add(t)

        End Sub

        ''' <summary>
        ''' Draws only the group's label and column captions, then leaves pTick gray and dashed for
        ''' the rows that follow. It does not draw the rows.
        ''' </summary>
        Sub Draw(g As Graphics, f As Font, b As Brush)

            ' Adds 35 units of space before each group so that consecutive groups are visibly
            ' separated.
            nvCursor += 35.0
            Dim lh As Single = DrawString(Label, g, f, b, 65.0, nvCursor, 720.0, ftLeft)

            Dim rh As Single, rm As Single
            rh = DrawString("Account", g, f, b, MarginTop, nvCursor + lh, 100, ftCenter) : rm = Math.Max(rh, rm)
            rh = DrawString("Borrower", g, f, b, 150, nvCursor + lh, 110, ftCenter) : rm = Math.Max(rh, rm)
            rh = DrawString("Behind", g, f, b, 260, nvCursor + lh, MarginTop, ftCenter) : rm = Math.Max(rh, rm)
            rh = DrawString("Balance", g, f, b, 310, nvCursor + lh, 90, ftCenter) : rm = Math.Max(rh, rm)
            rh = DrawString("Misc Fees", g, f, b, 400, nvCursor + lh, 80, ftCenter) : rm = Math.Max(rh, rm)
            rh = DrawString("Late Fees", g, f, b, 480, nvCursor + lh, 80, ftCenter) : rm = Math.Max(rh, rm)
            rh = DrawString("Interest", g, f, b, 560, nvCursor + lh, 80, ftCenter) : rm = Math.Max(rh, rm)
            rh = DrawString("Principal", g, f, b, 640, nvCursor + lh, 80, ftCenter) : rm = Math.Max(rh, rm)
            rh = DrawString("Total Due", g, f, b, 720, nvCursor + lh, 80, ftCenter) : rm = Math.Max(rh, rm)


            If pTick IsNot Nothing Then pTick.Dispose()
            pTick = New Pen(Color.Black) : pTick.DashStyle = Drawing2D.DashStyle.Solid
            DrawTick(g, MarginTop, nvCursor, lh + rm)
            DrawTick(g, 150, nvCursor + lh, rm)
            DrawTick(g, 260, nvCursor + lh, rm)
            DrawTick(g, 310, nvCursor + lh, rm)
            DrawTick(g, 400, nvCursor + lh, rm)
            DrawTick(g, 480, nvCursor + lh, rm)
            DrawTick(g, 560, nvCursor + lh, rm)
            DrawTick(g, 640, nvCursor + lh, rm)
            DrawTick(g, 720, nvCursor + lh, rm)
            DrawTick(g, 800, nvCursor, lh + rm)


            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
            g.DrawLine(pTick, MarginTop, nvCursor + lh, 800, nvCursor + lh)
            g.DrawLine(pTick, MarginTop, nvCursor + lh + rm, 800, nvCursor + lh + rm)

            nvCursor = nvCursor + lh + rm
            pTick.Dispose()
            pTick = New Pen(Color.Gray) : pTick.DashStyle = Drawing2D.DashStyle.Dash

        End Sub

        Sub Write(sw As IO.StreamWriter)
            sw.WriteLine()
            sw.WriteLine("""" & Label.Replace("""", """""") & """")
            ' The exported header says "Other Fees" where the drawn caption says "Misc Fees". The
            ' export column lines up with the OtherFees field.
            sw.WriteLine("""Account"",""Borrower"",""Behind"",""Balance"",""Other Fees"",""Late Fees"",""Interest"",""Principal"",""Total Due""")
            For Each t As ArrearsTotal In Totals
                t.Write(sw)
            Next
        End Sub

    End Class

    Partial Public Class ArrearsTotal
        Public Account As String
        Public Borrower As String
        Public Status As String
        Public Balance As Double
        Public OtherFees As Double
        Public LateFees As Double
        Public Interest As Double
        Public TotalDue As Double

        Private Bold As Boolean = False


    End Class

#End Region

End Module
