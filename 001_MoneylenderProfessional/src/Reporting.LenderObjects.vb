' Builds the row objects behind several printed and CSV-exported portfolio reports, and
' accumulates the figures they show. ArrearsTotal and ControlRecord each draw one row onto a
' Graphics surface and write the same row as a CSV line. Draw on ArrearsTotal reads and advances
' the shared vertical cursor nvCursor, so rows stack down the page in call order.
' ControlReportBundle holds a fixed set of ControlRecord rows plus growable lists for payments,
' origination fees and grouped fees. It adds each transaction amount into all-time, year-to-date
' and month-to-date columns according to its date relative to the target date. The remaining
' private classes are plain holders for interest, payment-due, investment and yield figures, with
' a few derived properties.
Partial Public Module Reporting
    Partial Public Class ArrearsTotal

        ''' <summary>
        ''' Each column is drawn at a fixed x position at the current cursor, keeping the tallest
        ''' returned height so the row height fits the tallest cell. Vertical ticks are then drawn
        ''' at every column edge, and the cursor moves down by that height. A rule is drawn under
        ''' the row. When Bold is set, a bold copy of the font is made and disposed at the end; the
        ''' caller's font is left alone.
        ''' </summary>
        Public Sub Draw(ByVal g As System.Drawing.Graphics, ByVal f As System.Drawing.Font, ByVal b As System.Drawing.Brush)
            Dim maxheight As Single
            ' Rebinding f here lets every DrawString call below use the bold copy without further
            ' checks.
            If Bold Then f = New Font(f, FontStyle.Bold)
            maxheight = Math.Max( _
                DrawString(Account, g, f, b, MarginTop, nvCursor, 100, ftLeft), _
            maxheight)
            maxheight = Math.Max( _
                DrawString(Borrower, g, f, b, 150, nvCursor, 110, ftLeft), _
            maxheight)
            maxheight = Math.Max( _
                DrawString(Status, g, f, b, 260, nvCursor, MarginTop, ftRight), _
            maxheight)
            maxheight = Math.Max( _
                DrawString(Config.CurrencyChar & FormatNumber(Balance, Config.CurrencyPrecision), _
                    g, f, b, 310, nvCursor, 90, ftRight), _
            maxheight)
            maxheight = Math.Max( _
                DrawString(Config.CurrencyChar & FormatNumber(OtherFees, Config.CurrencyPrecision), _
                    g, f, b, 400, nvCursor, 80, ftRight), _
            maxheight)
            maxheight = Math.Max( _
                DrawString(Config.CurrencyChar & FormatNumber(LateFees, Config.CurrencyPrecision), _
                    g, f, b, 480, nvCursor, 80, ftRight), _
            maxheight)

            maxheight = Math.Max( _
                DrawString(Config.CurrencyChar & FormatNumber(Interest, Config.CurrencyPrecision), _
                    g, f, b, 560, nvCursor, 80, ftRight), _
            maxheight)

            maxheight = Math.Max( _
                DrawString(Config.CurrencyChar & FormatNumber(Principal, Config.CurrencyPrecision), _
                    g, f, b, 640, nvCursor, 80, ftRight), _
            maxheight)

            maxheight = Math.Max( _
                DrawString(Config.CurrencyChar & FormatNumber(TotalDue, Config.CurrencyPrecision), _
                    g, f, b, 720, nvCursor, 80, ftRight), _
            maxheight)
            ' Ticks are drawn after the cells so their length can use the final maxheight; ten
            ' ticks mark both outer edges and the eight inner borders.
            DrawTick(g, MarginTop, nvCursor, maxheight)
            DrawTick(g, 150, nvCursor, maxheight)
            DrawTick(g, 260, nvCursor, maxheight)
            DrawTick(g, 310, nvCursor, maxheight)
            DrawTick(g, 400, nvCursor, maxheight)
            DrawTick(g, 480, nvCursor, maxheight)
            DrawTick(g, 560, nvCursor, maxheight)
            DrawTick(g, 640, nvCursor, maxheight)
            DrawTick(g, 720, nvCursor, maxheight)
            DrawTick(g, 800, nvCursor, maxheight)
            ' Advancing the cursor before the underline puts the rule at the bottom of this row,
            ' which is also the top of the next row.
            nvCursor += maxheight
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
            ' Only the bold copy made above is disposed, because f points to the caller's font
            ' when Bold is False.
            If Bold Then f.Dispose()
        End Sub

        ''' <summary>
        ''' Adds one account's amounts into this running total and marks the total for bold drawing.
        ''' Principal is not stored; it is worked out from the summed TotalDue and charges. Example:
        ''' adding rows with TotalDue 500 and 300 gives TotalDue 800.
        ''' </summary>
        Public Sub Add(ByVal att As ArrearsTotal)
            Balance += att.Balance
            OtherFees += att.OtherFees
            LateFees += att.LateFees
            Interest += att.Interest
            TotalDue += att.TotalDue
            Bold = True
        End Sub

        ''' <summary>
        ''' Writes one CSV line with quoted Account, Borrower and Status followed by the six amounts
        ''' in column order. Any double quotes inside Borrower are doubled so the quoted field stays
        ''' intact.
        ''' </summary>
        Public Sub Write(ByVal sw As System.IO.StreamWriter)
            ' Amounts are written without thousands separators and with a point before the
            ' decimals, so no amount splits into two CSV fields.
            sw.WriteLine("""" & Account & """,""" & Replace(Borrower, """", """""") & """,""" & Status & """," & Balance.ToString("F" & Config.CurrencyPrecision, System.Globalization.CultureInfo.InvariantCulture) & "," & OtherFees.ToString("F" & Config.CurrencyPrecision, System.Globalization.CultureInfo.InvariantCulture) & "," & LateFees.ToString("F" & Config.CurrencyPrecision, System.Globalization.CultureInfo.InvariantCulture) & "," & Interest.ToString("F" & Config.CurrencyPrecision, System.Globalization.CultureInfo.InvariantCulture) & "," & Principal.ToString("F" & Config.CurrencyPrecision, System.Globalization.CultureInfo.InvariantCulture) & "," & TotalDue.ToString("F" & Config.CurrencyPrecision, System.Globalization.CultureInfo.InvariantCulture))
        End Sub

        ''' <summary>
        ''' Principal is whatever TotalDue leaves after the charges. Example: TotalDue 1000,
        ''' OtherFees 50, LateFees 25, Interest 100 gives 825.
        ''' </summary>
        Public ReadOnly Property Principal() As Double
            Get
                Return TotalDue - OtherFees - LateFees - Interest
            End Get
        End Property
    End Class

#Region "Interest for Lender (Investor Loans)"

    ''' <summary>
    ''' One account's interest figures for a lender-level interest analysis; it holds data only.
    ''' </summary>
    Private Class InterestAnalysisRecord
        Public Borrower As String
        Public AccountNo As String
        Public TotalInterest As Double
        Public EarnedInterest As Double
        Public UnearnedInterest As Double
        Public InterestMTD As Double
        Public InterestYTD As Double
        Public Amortizable As Boolean
    End Class

    ''' <summary>
    ''' Groups the interest records of one lender under that lender's name.
    ''' </summary>
    Private Class LenderInterest
        Public LenderName As String
        Public intRecs() As InterestAnalysisRecord
    End Class

#End Region

#Region "Tax Report"

    ''' <summary>
    ''' One scheduled payment. It can be sorted by due date, and then by account number.
    ''' </summary>
    Private Class PaymentDue
        Implements IComparable

        Public Borrower As String
        Public AccountNo As String
        Public DueDate As Date
        Public Amount As Double

        ''' <summary>
        ''' Earlier due dates sort first, and equal dates fall back to the account number string.
        ''' The argument must be a non-null PaymentDue: the implicit conversion fails for other
        ''' types, and a Nothing argument fails when its DueDate is read.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            Dim pdue As PaymentDue = obj
            If DueDate > pdue.DueDate Then
                Return 1
            ElseIf DueDate < pdue.DueDate Then
                Return -1
            Else
                Return AccountNo.CompareTo(pdue.AccountNo)
            End If
        End Function
    End Class

    ''' <summary>
    ''' One lender's due payments. The ArrayList is untyped, and PaymentDue items in it can be
    ''' ordered with CompareTo.
    ''' </summary>
    Private Class LenderPaymentDue
        Public LenderName As String
        Public Payments As ArrayList
    End Class

#End Region

#Region "Lender Income Strategy, Fees, Payables"

    ''' <summary>
    ''' One lender's share of a loan's amounts, split into interest, principal, fees and balance,
    ''' with a discount ratio.
    ''' </summary>
    Private Class LenderShare
        Public ID As Long
        Public Amount As Double
        Public Interest As Double
        Public Principal As Double
        Public LateFees As Double
        Public Fees As Double
        Public TotalPaid As Double
        Public Balance As Double
        Public DiscountRatio As Double
    End Class

    ''' <summary>
    ''' Investment and profit figures for one loan, held from one lender's point of view. Stored
    ''' amounts are filled in by the caller, and outstanding and profit values are derived from them
    ''' on each read.
    ''' </summary>
    Private Class LoanInvestmentInformation
        ''' <summary>
        ''' Starts every amount at zero, the loan as open and non-amortizing. DayCount is not set
        ''' here and stays at its default of 0.
        ''' </summary>
        Public Sub New(ByVal AccountNo As String, ByVal Borrower As String)
            AccountNumber = AccountNo
            BorrowerName = Borrower
            CanAmortize = False
            IsClosed = MLP2.LoanClosedStatuses.Open
            InvestmentAmount = 0
            PrincipalAmount = 0
            InvestmentReceived = 0
            InterestAndFees = 0
            DiscountReceived = 0
            TotalPaymentsRemaining = 0
        End Sub

        Public AccountNumber As String
        Public BorrowerName As String
        Public CanAmortize As Boolean
        Public DayCount As Integer
        Public IsClosed As MLP2.LoanClosedStatuses
        Public PrincipalAmount As Double
        Public InvestmentAmount As Double
        Public InvestmentReceived As Double
        Public DiscountReceived As Double
        Public InterestAndFees As Double
        Public TotalPaymentsRemaining As Double

        Public Overridable ReadOnly Property InvestmentOutstanding() As Double
            Get
                Return InvestmentAmount - InvestmentReceived
            End Get
        End Property

        ''' <summary>
        ''' Discount still to be earned is the gap between the principal and the amount invested,
        ''' less what has been received. Example: PrincipalAmount 10000, InvestmentAmount 9000,
        ''' DiscountReceived 400 gives 600.
        ''' </summary>
        Public Overridable ReadOnly Property DiscountOutstanding() As Double
            Get
                If IsClosed = MLP2.LoanClosedStatuses.Satisfied Then      '  Loan closed, so no more profit remaining
                    Return 0
                Else                                                      ' Recalculate the discount to date
                    Return PrincipalAmount - InvestmentAmount - DiscountReceived
                End If
            End Get
        End Property

        ''' <summary>
        ''' Profit already received combines interest and fees with discount received. It is not
        ''' overridable, so the total class below also reports it from the base fields.
        ''' </summary>
        Public ReadOnly Property ProfitReceived() As Double
            Get
                Return InterestAndFees + DiscountReceived
            End Get
        End Property

        ''' <summary>
        ''' Remaining profit is counted only for an open, amortizing loan. It is scheduled payments
        ''' left minus investment still outstanding. Example: 5000 remaining and 4000 outstanding
        ''' gives 1000; any other loan gives 0.
        ''' </summary>
        Public Overridable ReadOnly Property ProfitRemaining() As Double
            Get
                If CanAmortize And IsClosed = MLP2.LoanClosedStatuses.Open Then
                    Return TotalPaymentsRemaining - InvestmentOutstanding
                Else
                    Return 0
                End If
            End Get

        End Property

        ''' <summary>
        ''' True only when investment, principal, interest and fees, and remaining payments are all
        ''' zero or negative. Received investment and received discount are not checked.
        ''' </summary>
        Public ReadOnly Property IsZero() As Boolean
            Get
                Return InvestmentAmount <= 0 And PrincipalAmount <= 0 And InterestAndFees <= 0 And TotalPaymentsRemaining <= 0
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A totals row that reuses the investment layout. Its three overridden properties return
    ''' tallies that the caller accumulates, instead of deriving them from the base fields.
    ''' </summary>
    Private Class LoanInvestmentTotal
        Inherits LoanInvestmentInformation

        Public ProfitTally As Double = 0
        Public DiscountTally As Double
        Public InvestmentOutstandingTally As Double

        ''' <summary>
        ''' CanAmortize and Open are set so the row looks like an active amortizing loan.
        ''' ProfitRemaining is overridden anyway, so that flag does not affect the total.
        ''' </summary>
        Public Sub New(ByVal AccountNo As String, ByVal Borrower As String)
            MyBase.New(AccountNo, Borrower)
            CanAmortize = True
            IsClosed = MLP2.LoanClosedStatuses.Open
        End Sub

        Public Overrides ReadOnly Property ProfitRemaining() As Double
            Get
                Return ProfitTally
            End Get
        End Property

        Public Overrides ReadOnly Property DiscountOutstanding() As Double
            Get
                Return DiscountTally
            End Get
        End Property

        Public Overrides ReadOnly Property InvestmentOutstanding() As Double
            Get
                Return InvestmentOutstandingTally
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Holds one lender's name and its list of loan investment records.
    ''' </summary>
    Private Class LenderInvestments
        Public LenderName As String
        Public Investments() As LoanInvestmentInformation
    End Class

#End Region

#Region "Yield"

    ''' <summary>
    ''' Holds one lender's name and that lender's yield rows.
    ''' </summary>
    Private Class YieldLender
        Public LenderName As String
        Public yd() As YieldData
    End Class

    ''' <summary>
    ''' Averaged principal and interest for one account over a date span, used to work out a yield
    ''' percentage.
    ''' </summary>
    Private Class YieldData
        Public BorrowerName As String
        Public AccountNumber As String
        Public OpenDate As Date
        Public LastDate As Date
        Public AveragePrincipal As Double
        Public AverageInterest As Double
        Public bAnnual As Boolean

        ''' <summary>
        ''' The day count is held at 1 or more, so an end date equal to or before the open date
        ''' still gives a positive span.
        ''' </summary>
        Public ReadOnly Property DaysElapsed() As Integer
            Get
                Return Math.Max(DateDiff(DateInterval.Day, OpenDate, LastDate), 1)
            End Get
        End Property

        ''' <summary>
        ''' Converts the day span to years by multiplying it by Config.InterestModifier.
        ''' </summary>
        Public ReadOnly Property YearsElapsed() As Double
            Get
                Return DaysElapsed * Config.InterestModifier
            End Get
        End Property

        ''' <summary>
        ''' Yield is interest divided by principal, times 100, then divided by
        ''' Config.InterestModifier. Example: AverageInterest 50 and AveragePrincipal 1000 give 5
        ''' before that division. A principal of zero or less returns 0 instead of dividing.
        ''' </summary>
        Public ReadOnly Property Yield() As Double
            Get
                If AveragePrincipal > 0 Then
                    Return AverageInterest / AveragePrincipal * 100 / Config.InterestModifier
                Else
                    Return 0
                End If
            End Get
        End Property

    End Class

#End Region

    ''' <summary>
    ''' One line of the control report. It shows a title with MTD, YTD and all-time amounts, or a
    ''' heading or section banner, and the flags decide spacing, weight and which rules are drawn.
    ''' </summary>
    Public Class ControlRecord
        Public Title As String
        Public MTDVal As Double
        Public YTDVal As Double
        Public AllTime As Double
        Public SpaceBefore As Boolean
        Public Bold As Boolean
        Public NoNumbers As Boolean
        Public CenterLabel As Boolean

        ''' <summary>
        ''' Every constructor calls Init first, so fields not set by its arguments start at empty or
        ''' False.
        ''' </summary>
        Public Sub New()
            Init()
        End Sub

        Public Sub New(ByVal ttl As String, ByVal spacebe4 As Boolean, ByVal bolds As Boolean, ByVal nonums As Boolean)
            Init()
            Title = ttl
            SpaceBefore = spacebe4
            Bold = bolds
            NoNumbers = nonums
        End Sub

        ''' <summary>
        ''' A centred label is always given a blank line before it, because SpaceBefore copies the
        ''' same flag.
        ''' </summary>
        Public Sub New(ByVal ttl As String, ByVal cntr As Boolean)
            Init()
            Title = ttl
            CenterLabel = cntr
            SpaceBefore = cntr
        End Sub

        ''' <summary>
        ''' Title-only form: a bold heading, a blank line before it, and the column names drawn
        ''' where the amounts would go.
        ''' </summary>
        Public Sub New(ByVal ttl As String)
            Init()
            Title = ttl
            SpaceBefore = True
            NoNumbers = True
            Bold = True
        End Sub

        Private Sub Init()
            Title = ""
            MTDVal = 0
            YTDVal = 0
            AllTime = 0
            SpaceBefore = False
            Bold = False
            NoNumbers = False
            CenterLabel = False
        End Sub

        ''' <summary>
        ''' Writes an optional blank line, then either the title with the column names or the title
        ''' with three amounts. Amounts use invariant culture, so the decimal mark is always a
        ''' point.
        ''' </summary>
        Public Sub Write(ByVal sr As System.IO.StreamWriter)
            If SpaceBefore Then sr.WriteLine()
            If NoNumbers Then
                sr.WriteLine("""" & Title & """, ""MTD"", ""YTD"", ""All Time""")
            Else
                sr.WriteLine("""" & Title & """," & MTDVal.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & YTDVal.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & AllTime.ToString(System.Globalization.CultureInfo.InvariantCulture))
            End If
        End Sub

        ''' <summary>
        ''' Draws the row at top and returns the height it used, including any blank line before it,
        ''' so the caller can move down by the return value. A centred label is drawn 1.2 times
        ''' larger in bold between two full-width rules. Other rows place the title on the left and
        ''' three right-aligned columns at 320, 480 and 640.
        ''' </summary>
        Public Function Draw(ByVal g As System.Drawing.Graphics, ByVal f As System.Drawing.Font, ByVal top As Single) As Single
            Dim SizeOfLine As Single
            Dim maxheight As Single = 0
            Dim stf As StringFormat
            Dim baseFont As System.Drawing.Font = f
            If CenterLabel Then
                f = New Font(f.FontFamily, CType(f.Size * 1.2, Single), FontStyle.Bold)
            ElseIf Bold Then
                f = New Font(f, FontStyle.Bold)
            End If
            ' "Wg" holds both a tall letter and a descender, so its height gives one full text
            ' line for the chosen font.
            SizeOfLine = g.MeasureString("Wg", f).Height
            ' The blank line is made by shifting this row down by one line; the same amount is
            ' added to the returned height at the end.
            If SpaceBefore Then top += SizeOfLine
            stf = New StringFormat
            With stf
                .Alignment = StringAlignment.Near
                .LineAlignment = StringAlignment.Near
            End With
            Dim stf2 As New StringFormat
            With stf2
                .Alignment = StringAlignment.Far
                .LineAlignment = StringAlignment.Near
            End With
            Dim stf3 As New StringFormat
            With stf3
                .Alignment = StringAlignment.Center
                .LineAlignment = StringAlignment.Near
            End With
            If CenterLabel Then
                maxheight = Math.Max(DrawString(Title, g, f, Brushes.Black, MarginTop, top, 750, stf3), maxheight)
                g.DrawLine(Pens.Black, MarginTop, top, 800, top)
                g.DrawLine(Pens.Black, MarginTop, top + maxheight, 800, top + maxheight)
            Else
                maxheight = Math.Max(DrawString(Title, g, f, Brushes.Black, MarginTop, top, 270, stf), maxheight)
                If Not NoNumbers Then
                    maxheight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(MTDVal, Config.CurrencyPrecision), g, f, Brushes.Black, 320, top, 160, stf2), maxheight)
                    maxheight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(YTDVal, Config.CurrencyPrecision), g, f, Brushes.Black, 480, top, 160, stf2), maxheight)
                    maxheight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(AllTime, Config.CurrencyPrecision), g, f, Brushes.Black, 640, top, 160, stf2), maxheight)
                Else
                    maxheight = Math.Max(DrawString("MTD", g, f, Brushes.Black, 320, top, 160, stf2), maxheight)
                    maxheight = Math.Max(DrawString("YTD", g, f, Brushes.Black, 480, top, 160, stf2), maxheight)
                    maxheight = Math.Max(DrawString("All Time", g, f, Brushes.Black, 640, top, 160, stf2), maxheight)
                End If
                ' An empty bold title marks a subtotal, such as TotalPaid, and gets a thin rule
                ' over the amount columns.
                If Title = "" And Bold Then
                    g.DrawLine(Pens.Black, 320, top, 800, top)
                ElseIf Title <> "" And Bold And Not NoNumbers Then
                    Using thickPen As New Pen(Color.Black, 3)
                        g.DrawLine(thickPen, 320, top, 800, top)
                    End Using
                    g.DrawLine(Pens.White, 320, top, 800, top)
                Else
                    ' Plain rows get a light grey separator across the full width, except rows
                    ' that already start with a blank line.
                    If Not SpaceBefore Then
                        g.DrawLine(Pens.LightGray, MarginTop, top, 800, top)
                    End If
                End If
            End If

            If SpaceBefore Then maxheight += SizeOfLine
            ' Only a font created above is disposed; the caller's font is checked by reference and
            ' left alone.
            If f IsNot baseFont Then f.Dispose()
            Return maxheight
        End Function

        ''' <summary>
        ''' Returns one or two line heights, measured with the font as passed, for laying out rows
        ''' before drawing them.
        ''' </summary>
        Public Function GetHeight(ByVal g As System.Drawing.Graphics, ByVal f As Font) As Single
            Dim singleline As Single = g.MeasureString("Wg", f).Height
            If SpaceBefore Then
                Return singleline * 2
            Else
                Return singleline
            End If
        End Function

        ''' <summary>
        ''' Copies every field into a new record. CenterLabel is set after the four-argument
        ''' constructor because that constructor does not take it.
        ''' </summary>
        Public Function Clone() As Reporting.ControlRecord
            Dim crResult As New ControlRecord(Title, SpaceBefore, Bold, NoNumbers)
            crResult.AllTime = AllTime : crResult.YTDVal = YTDVal : crResult.MTDVal = MTDVal
            crResult.CenterLabel = CenterLabel
            Return crResult
        End Function

    End Class

    Partial Public Class ControlReportBundle
        ''' <summary>
        ''' Fixed rows of the control report. TotalPaid has an empty bold title, so it draws as a
        ''' subtotal rule with amounts.
        ''' </summary>
        Public OpeningBalance As New ControlRecord("Opening Balance", True, True, False)
        Public RegularInterest As New ControlRecord("Normal Interest", False, False, False)
        Public DefaultInterest As New ControlRecord("Default Interest", False, False, False)
        Public AdjustedInterest As New ControlRecord("Interest Adjustments", False, False, False)
        Public LateFees As New ControlRecord("Late Fees", False, False, False)
        Public PrepaymentPenalties As New ControlRecord("Prepayment Penalties", False, False, False)
        Public TotalPaid As New ControlRecord("", False, True, False)
        Public Disbursements As New ControlRecord("Disbursements", False, False, False)
        Public SubsequentAdvances As New ControlRecord("Subsequent Advances", False, False, False)
        Public Settlement As New ControlRecord("Settlement", False, False, False)
        Public SettlementCredit As New ControlRecord("Settlement Credit", False, False, False)
        Public WriteOff As New ControlRecord("Charge Off", False, False, False)
        Public Refinance As New ControlRecord("Refinance", False, False, False)
        Public CreditInterest As New ControlRecord("Interest Credited", False, False, False)
        Public CreditPrincipal As New ControlRecord("Principal Credited", False, False, False)
        ''' <summary>
        ''' Lists that start empty and grow as new titles or fee groups appear. FeeGroups and Fees
        ''' are parallel: Fees(i) holds the rows for the group named FeeGroups(i).
        ''' </summary>
        Public FeeGroups(-1) As String
        Public Fees(-1)() As ControlRecord
        Public Payments(-1) As ControlRecord
        Public OriginationFees(-1) As ControlRecord
        Public PmtMasterField As String
        Public PmtItemizeField As String
        Public PmtOrigVal As String
        Public PmtSettlVal As String
        Public PmtRefiVal As String
        Public FeeGroupField As String
        Public FeeItemizeField As String
        Public RateField As String
        Public RateDefaultMarker As String
        Public LoanDisbursementField As String

        Private dtYear As Date
        Private dtMonth As Date
        Private dtTarget As Date

        ''' <summary>
        ''' Sets up the date bounds and the field names to read from the portfolio header. Each
        ''' header field name is prefixed with "Custom".
        ''' </summary>
        Public Sub New(ByVal TargetDate As Date, ByVal ytdStart As Date, ByVal head As PortfolioHeader)
            dtYear = ytdStart
            ' The month-to-date window starts on the first day of the target month.
            dtMonth = New Date(TargetDate.Year, TargetDate.Month, 1)
            ' The upper bound is midnight after the target day, used with a strict less-than.
            ' Example: a target of the 15th at 14:00 gives a bound of the 16th at 00:00, so every
            ' transaction on the 15th counts.
            dtTarget = TargetDate.Date.AddDays(1)
            PmtMasterField = "Custom" & head.OriginationField
            PmtItemizeField = "Custom" & head.PaymentDetail
            PmtOrigVal = head.OriginationValue
            PmtSettlVal = head.SettlementValue
            PmtRefiVal = head.Refinance
            FeeGroupField = "Custom" & head.FeeGroup
            FeeItemizeField = "Custom" & head.FeeDetail
            RateField = "Custom" & head.DefaultField
            RateDefaultMarker = head.DefaultValue
            LoanDisbursementField = "Custom" & head.DisbursementField
        End Sub

        ''' <summary>
        ''' Each flag is 1 or 0, so the amount goes only into the windows its date falls in.
        ''' Example: with ytdStart on 1 January and a target in March, 100 dated in February adds
        ''' 100 to AllTime and YTD and 0 to MTD.
        ''' </summary>
        Public Sub AddRecord(ByVal Amount As Double, ByVal TransDate As Date, ByRef record As ControlRecord)
            record.AllTime += (IsIncluded(TransDate) * Amount)
            record.YTDVal += (IsYTD(TransDate) * Amount)
            record.MTDVal += (IsMTD(TransDate) * Amount)
        End Sub

        ''' <summary>
        ''' Adds the amount to the first row whose title equals Value, or appends a new row with
        ''' that title. HostArray must be ByRef, because ReDim Preserve makes a new array that the
        ''' caller would otherwise never see. A transaction after the target date still creates its
        ''' row, with zero amounts.
        ''' </summary>
        Public Sub AddListRecord(ByVal Amount As Double, ByVal TransDate As Date, ByVal Value As String, ByRef HostArray() As ControlRecord)
            Dim flag As Boolean = False
            Dim index As Integer
            For index = 0 To HostArray.Length - 1
                If HostArray(index).Title = Value Then
                    flag = True
                    HostArray(index).AllTime += (IsIncluded(TransDate) * Amount)
                    HostArray(index).YTDVal += (IsYTD(TransDate) * Amount)
                    HostArray(index).MTDVal += (IsMTD(TransDate) * Amount)
                    Exit For
                End If
            Next
            If Not flag Then
                Dim original As Integer = HostArray.Length
                ' Grows the array by one; the new last slot is at the old length.
                ReDim Preserve HostArray(original)
                HostArray(original) = New ControlRecord(Value, False, False, False)
                HostArray(original).AllTime += (IsIncluded(TransDate) * Amount)
                HostArray(original).YTDVal += (IsYTD(TransDate) * Amount)
                HostArray(original).MTDVal += (IsMTD(TransDate) * Amount)
            End If
        End Sub

        ''' <summary>
        ''' Finds the group's index, or appends the group name and an empty row list to both
        ''' parallel arrays so their indices stay aligned. The fee is then filed by title within
        ''' that group.
        ''' </summary>
        Public Sub AddFee(ByVal amount As Double, ByVal transdate As Date, ByVal value As String, ByVal group As String)
            Dim Group_Index As Integer = Array.IndexOf(FeeGroups, group)
            If Group_Index < 0 Then
                Group_Index = FeeGroups.Length
                ReDim Preserve FeeGroups(Group_Index)
                FeeGroups(Group_Index) = group
                ReDim Preserve Fees(Group_Index)
                Fees(Group_Index) = New ControlRecord() {}
            End If
            ' Passing the jagged array's element ByRef lets AddListRecord replace that group's row
            ' list in place when it grows.
            AddListRecord(amount, transdate, value, Fees(Group_Index))
        End Sub

        ''' <summary>
        ''' Returns 1 or 0 as a Double so callers can multiply it into an amount.
        ''' </summary>
        Private Function IsMTD(ByVal dt As Date) As Double
            If dt < dtTarget And dt >= dtMonth Then Return 1 Else Return 0
        End Function

        Private Function IsYTD(ByVal dt As Date) As Double
            If dt < dtTarget And dt >= dtYear Then Return 1 Else Return 0
        End Function

        Private Function IsIncluded(ByVal dt As Date) As Double
            If dt < dtTarget Then Return 1 Else Return 0
        End Function

    End Class

End Module
