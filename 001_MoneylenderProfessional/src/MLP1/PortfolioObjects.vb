' Models lent money: a Loan holds its terms plus Payment and Rate records in two collections it
' owns, and rebuilds its balance, interest and late-fee totals from them. Loan.Read loads the
' terms, then the payments, then the rates, and finishes with ComputeBalance, so derived figures
' are not stored in the stream; Write emits the same fields in the same order. ComputeBalance
' sorts both collections and walks the payments in date order. It accrues interest between them
' through GetRate and hands each payment to ApplyPayment, which splits it among late fees,
' principal and interest. The schedule properties derive due dates from FirstPayment and the
' payment interval and look for a payment in each installment window.
Namespace MLP1

''' <summary>
''' The Friend fields are inputs; the private nv totals are outputs set only by ComputeBalance and
''' ApplyPayment, so the read-only totals are stale until ComputeBalance runs after any change to
''' terms, payments or rates.
''' </summary>
Friend Class Loan
  Inherits SubObject

  Friend AccountID As String = ""
  Friend OpenDate As Date
  Friend Principal As Decimal
  Friend LateFee As Decimal
  Friend FirstPayment As Date
  Friend PaymentInterval As DateInterval
  Friend PaymentIntervalCount As Integer
  Friend CompoundWithPayment As Boolean
  Friend CompoundInterval As DateInterval
  Friend CompoundIntervalCount As Integer
  Friend PaymentStyle As PaymentStyle
  Friend TermMonths As Integer
  Friend TermYears As Integer
  Friend SeparateLateFees As Boolean
  Friend RegularPayment As Decimal
  Friend Closed As Boolean
  Friend Payments As SyncCollection
  Friend Rates As SyncCollection

  ''' <summary>
  ''' nvUnassignedInterest is accrued interest not yet attributed to any payment; ApplyPayment
  ''' consumes it.
  ''' </summary>
  Private nvBalance, nvInterest, nvUnassignedInterest, nvPrincipalRepaid As Decimal
  Private nvLateFees, nvTotalLateFees, nvTotalPaid As Decimal

  ''' <summary>
  ''' Defaults describe a fixed-term monthly loan of 100 that compounds with each payment; both
  ''' collections get this loan as owner, and Read replaces them.
  ''' </summary>
  Friend Sub New()
    AccountID = ""
    OpenDate = DateAndTime.Today
    Principal = 100.0@
    LateFee = 0.0@
    RegularPayment = 0.0@
    SeparateLateFees = True
    Me.PaymentStyle = Moneylender_Professional.MLP1.PaymentStyle.FixedTerm
    FirstPayment = DateAndTime.Today
    PaymentInterval = DateInterval.Month
    PaymentIntervalCount = 1
    CompoundWithPayment = True
    CompoundInterval = DateInterval.Month
    CompoundIntervalCount = 1
    Rates = New SyncCollection(Me, TW_MLPClassTypes.Rate)
    Payments = New SyncCollection(Me, TW_MLPClassTypes.Payment)
  End Sub

  ''' <summary>
  ''' Totals are kept as Decimal but exposed as Single, so callers see a float rounding of the
  ''' stored amount.
  ''' </summary>
  Friend ReadOnly Property Balance() As Single
    Get
      Dim sngRet As Single

      sngRet = CSng(nvBalance)
      Return sngRet
    End Get
  End Property

  Friend ReadOnly Property Interest() As Single
    Get
      Dim sngRet As Single

      sngRet = CSng(nvInterest)
      Return sngRet
    End Get
  End Property

  Friend ReadOnly Property PrincipalRepaid() As Single
    Get
      Dim sngRet As Single

      sngRet = CSng(nvPrincipalRepaid)
      Return sngRet
    End Get
  End Property

  Friend ReadOnly Property TotalPaid() As Single
    Get
      Dim sngRet As Single

      sngRet = CSng(nvTotalPaid)
      Return sngRet
    End Get
  End Property

  Friend ReadOnly Property TotalLateFees() As Single
    Get
      Dim sngRet As Single

      sngRet = CSng(nvTotalLateFees)
      Return sngRet
    End Get
  End Property

  Friend ReadOnly Property LateFees() As Single
    Get
      Dim sngRet As Single

      sngRet = CSng(nvLateFees)
      Return sngRet
    End Get
  End Property

  ''' <summary>
  ''' Every branch rebuilds both collections, reads payments before rates, and then recomputes
  ''' totals; field order must match Write.
  ''' </summary>
  Friend Overrides Sub Read(ByVal br As System.IO.BinaryReader)
    Select Case PortfolioFile.VersionData
      ' This layout stores no Closed flag after TermYears, so loans from it load as open.
      Case TW_MLPFileVersions.WashburnBeta
        AccountID = br.ReadString
        OpenDate = CDate(br.ReadString)
        Principal = br.ReadDecimal
        FirstPayment = CDate(br.ReadString)
        PaymentInterval = CType(br.ReadInt32, DateInterval)
        PaymentIntervalCount = br.ReadInt32
        CompoundInterval = CType(br.ReadInt32, DateInterval)
        CompoundIntervalCount = br.ReadInt32
        CompoundWithPayment = br.ReadBoolean
        SeparateLateFees = br.ReadBoolean
        RegularPayment = br.ReadDecimal
        LateFee = br.ReadDecimal()
        Me.PaymentStyle = CType(br.ReadInt32, PaymentStyle)
        TermMonths = br.ReadInt32
        TermYears = br.ReadInt32
        'This data not present in PortfolioFileversion 1.0.0.1
        Closed = False
        ' End Delta 1.0.0.1
        Payments = New SyncCollection(Me, TW_MLPClassTypes.Payment)
        Rates = New SyncCollection(Me, TW_MLPClassTypes.Rate)
        Payments.Read(br)
        Rates.Read(br)
        ComputeBalance()

      ' This layout matches what Write produces, including the Closed flag after TermYears.
      Case TW_MLPFileVersions.Version1Release
        AccountID = br.ReadString
        OpenDate = CDate(br.ReadString)
        Principal = br.ReadDecimal
        FirstPayment = CDate(br.ReadString)
        PaymentInterval = CType(br.ReadInt32, DateInterval)
        PaymentIntervalCount = br.ReadInt32
        CompoundInterval = CType(br.ReadInt32, DateInterval)
        CompoundIntervalCount = br.ReadInt32
        CompoundWithPayment = br.ReadBoolean
        SeparateLateFees = br.ReadBoolean
        RegularPayment = br.ReadDecimal
        LateFee = br.ReadDecimal()
        Me.PaymentStyle = CType(br.ReadInt32, PaymentStyle)
        TermMonths = br.ReadInt32
        TermYears = br.ReadInt32
        'This data not present in PortfolioFileversion 1.0.0.1
        Closed = br.ReadBoolean()
        ' End Delta 1.0.0.1
        Payments = New SyncCollection(Me, TW_MLPClassTypes.Payment)
        Rates = New SyncCollection(Me, TW_MLPClassTypes.Rate)
        Payments.Read(br)
        Rates.Read(br)
        ComputeBalance()

      ' Any other version reads the layout without a Closed flag and leaves Closed at its current
      ' value.
      Case Else
        AccountID = br.ReadString
        OpenDate = CDate(br.ReadString)
        Principal = br.ReadDecimal
        FirstPayment = CDate(br.ReadString)
        PaymentInterval = CType(br.ReadInt32, DateInterval)
        PaymentIntervalCount = br.ReadInt32
        CompoundInterval = CType(br.ReadInt32, DateInterval)
        CompoundIntervalCount = br.ReadInt32
        CompoundWithPayment = br.ReadBoolean
        SeparateLateFees = br.ReadBoolean
        RegularPayment = br.ReadDecimal
        LateFee = br.ReadDecimal()
        Me.PaymentStyle = CType(br.ReadInt32, PaymentStyle)
        TermMonths = br.ReadInt32
        TermYears = br.ReadInt32
        Payments = New SyncCollection(Me, TW_MLPClassTypes.Payment)
        Rates = New SyncCollection(Me, TW_MLPClassTypes.Rate)
        Payments.Read(br)
        Rates.Read(br)
        ComputeBalance()
    End Select

  End Sub

  ''' <summary>
  ''' Dates go out as CStr text and are parsed back by CDate in Read.
  ''' </summary>
  Friend Overrides Sub Write(ByVal bw As System.IO.BinaryWriter)
    bw.Write(AccountID)
    bw.Write(CStr(OpenDate))
    bw.Write(Principal)
    bw.Write(CStr(FirstPayment))
    bw.Write(CInt(PaymentInterval))
    bw.Write(PaymentIntervalCount)
    bw.Write(CInt(CompoundInterval))
    bw.Write(CompoundIntervalCount)
    bw.Write(CompoundWithPayment)
    bw.Write(SeparateLateFees)
    bw.Write(RegularPayment)
    bw.Write(LateFee)
    bw.Write(CInt(Me.PaymentStyle))
    bw.Write(TermMonths)
    bw.Write(TermYears)
    bw.Write(Closed)
    Payments.Write(bw)
    Rates.Write(bw)
  End Sub

  ''' <summary>
  ''' Orders loans by AccountID ignoring case; equal IDs give Greater, so the result is never
  ''' equality.
  ''' </summary>
  Default Friend Overrides ReadOnly Property Compare(ByVal SecondValue As SubObject) As TWComparisonResult
    Get
      If UCase(CType(SecondValue, Loan).AccountID) < UCase(AccountID) Then
        Return TWComparisonResult.Less
      Else
        Return TWComparisonResult.Greater
      End If
    End Get
  End Property

  Friend Overrides ReadOnly Property MLPType() As TW_MLPClassTypes
    Get
      Return TW_MLPClassTypes.Loan
    End Get
  End Property

  ''' <summary>
  ''' Also rewrites Interest, Rate and Balance on each Payment. Interest builds up in nvInterest
  ''' apart from nvBalance, which only loses payments and gains folded-in late fees, until both are
  ''' combined at the end.
  ''' </summary>
  Friend Sub ComputeBalance()
    Dim pmt As Payment
    Dim intPayment As Integer
    Dim dtCompound As Date
    Dim dtStart As Date
    Dim DI As DateInterval
    Dim intCount As Integer
    Dim sngRate As Single
    Dim sngCompoundsPerYear, sngCompound, sngUnwithheldInterest As Single

    nvBalance = Me.Principal
    nvInterest = 0.0@
    nvUnassignedInterest = 0.0@
    nvPrincipalRepaid = 0.0@
    nvTotalPaid = 0.0@
    nvLateFees = 0.0@
    nvTotalLateFees = 0.0@
    ' With no regular payment, the excess-over-RegularPayment rule in ApplyPayment can't pay fees,
    ' so fees are folded into the balance; this permanently changes the field.
    If Me.RegularPayment <= 0 Then Me.SeparateLateFees = False

    ' Sorting is required: payments must be applied in date order, Rates(1) is taken as the
    ' earliest rate, and GetRate keeps the last rate it matches.
    Me.Payments.Sort()
    Me.Rates.Sort()


    If Me.Rates.Count < 1 Then
      'No rates to process
      For intPayment = 1 To Me.Payments.Count
        ' Without rates no interest accrues; payments, indexed from 1, only reduce the balance and
        ' add late fees.
        pmt = CType(Me.Payments(intPayment), Payment)
        ApplyPayment(pmt)
      Next

    ElseIf (Me.CompoundWithPayment = True) And (Me.PaymentStyle = Moneylender_Professional.MLP1.PaymentStyle.Variable) Then
      'compound with payment
      dtCompound = CType(Me.Rates(1), Rate).EffectiveDate
      ' Simple daily interest between consecutive payments, starting from the first rate's
      ' effective date; payments on or before that date accrue nothing.
      SyncLock Me.Payments.SyncRoot
        For Each pmt In Me.Payments
          pmt.Interest = (0.0@)
          dtStart = pmt.DateApplied
          If dtStart > dtCompound Then
            sngRate = (GetRate(dtStart) * DateDiff(DateInterval.Day, dtCompound, dtStart)) / 365 / 100
            sngUnwithheldInterest = CSng(Math.Round(CDbl(CSng(Me.nvBalance) * sngRate), MLP2.Config.CurrencyPrecision))

            sngRate = (GetRate(dtStart) * DateDiff(DateInterval.Day, dtCompound, dtStart)) / 365 / 100
            ' Charged on balance plus interest already accrued, at the rate in force on the
            ' payment date. Example: 1000 owing at 12% for 30 days gives 12*30/365/100 = 0.00986,
            ' about 9.86.
            sngUnwithheldInterest = CSng(nvBalance + nvInterest) * sngRate
            Me.nvInterest = CDec(CSng(Me.nvInterest) + sngUnwithheldInterest)
            Me.nvUnassignedInterest = CDec(CSng(Me.nvUnassignedInterest) + sngUnwithheldInterest)
            dtCompound = dtStart
          End If

          ApplyPayment(pmt)
        Next
      End SyncLock

    Else  'normal compounding

      'variables used for performing compounding
      If Me.CompoundWithPayment = True Then
        'compound with each payment due date
        DI = Me.PaymentInterval
        intCount = Me.PaymentIntervalCount
        ' Compounding follows the payment schedule: this start is one interval before
        ' FirstPayment, so the first period ends on it.
        dtCompound = DateAdd(DI, -intCount, Me.FirstPayment.Date)
      Else
        'compound with loan's regular compound date
        DI = Me.CompoundInterval
        intCount = Me.CompoundIntervalCount
        ' Otherwise periods start at the earliest rate's effective date and use the loan's own
        ' compound interval.
        dtCompound = CType(Me.Rates(1), Rate).EffectiveDate.Date
      End If
      ' Counts interval units in twelve years from today, divided by 12 and the interval count.
      ' Example: monthly with count 1 gives 144/12/1 = 12; daily gives about 4383/12 = 365.25.
      sngCompoundsPerYear = CSng(DateDiff(DI, Date.Today.Date, DateAdd(Microsoft.VisualBasic.DateInterval.Year, 12, Date.Today.Date)) / 12 / intCount)
      dtStart = DateAdd(DI, intCount, dtCompound.Date)

      'sequence through compounds
      SyncLock Me.Payments.SyncRoot
        'first apply any payments made before the first compound date
        ApplyPayments(#1/1/1900#, dtCompound.Date)

        'now, we have our compounding loop
        Do While dtStart <= Date.Today
          'apply any payments up to the compound date
          ApplyPayments(dtCompound.Date, dtStart.Date)

          ' Payments in the half-open period [start, end) are applied first, so a payment dated
          ' exactly on a compound date falls in the next period. Example: 1000 owing, no prior
          ' interest, 12% compounded monthly gives 0.01 and adds 10.
          sngRate = (GetRate(dtStart) / sngCompoundsPerYear) / 100
          sngCompound = CSng(nvBalance + Me.nvInterest) * sngRate
          Me.nvInterest = CDec(CSng(nvInterest) + sngCompound)
          Me.nvUnassignedInterest = CDec(CSng(Me.nvUnassignedInterest) + sngCompound)

          'advance dates
          dtCompound = dtStart
          ' Only periods ending on or before today compound; later payments, even future-dated
          ' ones, are applied after the loop with no further interest.
          dtStart = DateAdd(DI, intCount, dtCompound.Date)
        Loop

        'all future payments
        ApplyPayments(dtCompound.Date, #12/31/9999#)

      End SyncLock
    End If

    ' Accrued interest is cut, not rounded, to cents regardless of CurrencyPrecision, e.g. 9.8639
    ' becomes 9.86.
    nvInterest = Math.Floor(nvInterest * 100) / 100
    ' Separately tracked late fees are added only now, so unlike fees folded into nvBalance they
    ' never bore interest.
    nvBalance += nvLateFees + nvInterest

    'Now, calculate some totals
    nvPrincipalRepaid = Principal - nvBalance

    ' Closing zeroes the balance after PrincipalRepaid is taken, so that figure still reflects the
    ' open amount; it goes negative when interest and fees exceed payments.
    If Me.Closed Then nvBalance = 0.0@

  End Sub
  ''' <summary>
  ''' Returns the percentage of the last rate, in list order, whose effective day is on or before
  ''' the given day, or 0 if none; with Rates sorted this is the rate in force. Example: 10 from one
  ''' date and 12 from a later one give 12 on or after the later date.
  ''' </summary>
  Friend Function GetRate(ByVal dtCompound As Date) As Single
    Dim rt As Rate
    Dim sngRet As Single

    sngRet = 0
    SyncLock Me.Rates.SyncRoot
      For Each rt In Me.Rates
        If rt.EffectiveDate.Date <= dtCompound.Date Then
          sngRet = CSng(rt.Rate)
        End If
      Next
    End SyncLock

    Return sngRet
  End Function

  ''' <summary>
  ''' Callers chain ranges so each one starts where the previous ended, which applies each payment
  ''' once; comparisons use full timestamps.
  ''' </summary>
  Private Sub ApplyPayments(ByVal dtFirst As Date, ByVal dtLast As Date)
    Dim pmt As Payment

    SyncLock Me.Payments.SyncRoot
      For Each pmt In Me.Payments
        If (pmt.DateApplied >= dtFirst) And (pmt.DateApplied < dtLast) Then
          ApplyPayment(pmt)
        End If

      Next
    End SyncLock
  End Sub

  ''' <summary>
  ''' Interest is attributed to a payment only from interest already accrued and not claimed by an
  ''' earlier payment.
  ''' </summary>
  Private Sub ApplyPayment(ByVal pmt As Payment)
    Dim curPayment, curUnassignedInterest As Decimal
    Dim sngLateFeeRemainder As Decimal

    curPayment = pmt.Amount
    ' Unclaimed interest truncated to CurrencyPrecision places; with 2 places 9.8639 becomes 9.86.
    curUnassignedInterest = CType(Math.Floor(CDbl(Me.nvUnassignedInterest) * Math.Pow(CDbl(10), CDbl(MLP2.Config.CurrencyPrecision))) / Math.Pow(CDbl(10), CDbl(MLP2.Config.CurrencyPrecision)), Decimal)

    pmt.Interest = 0.0@

    'Apply any Late Fees
    If pmt.OnTime = False Then
      'apply any late fees
      If Me.SeparateLateFees Then
        'keep track of late fees separately
        Me.nvLateFees += Me.LateFee
      Else
        'just add the late fees to the balance
        Me.nvBalance += Me.LateFee
      End If
      Me.nvTotalLateFees += Me.LateFee
    End If
    ' TotalPaid counts the full amount, including any part that goes to late fees.
    Me.nvTotalPaid += pmt.Amount 'record total payments


    'First, if separate late fees and this payment amount was greater than the Regular Payment
    ' then we will first apply the excess portion to the late fees
    If Me.SeparateLateFees AndAlso (pmt.Amount > Me.RegularPayment) Then
      ' Only the excess over RegularPayment can pay separate fees. Example: regular 100, payment
      ' 130, fees 20 leaves 10, so 110 reaches the balance; with fees 50 the fees drop to 20 and
      ' 100 reaches the balance.
      sngLateFeeRemainder = CType(pmt.Amount - Me.RegularPayment, Decimal)

      If Me.nvLateFees > sngLateFeeRemainder Then
        'apply all of excess payment to late fees
        Me.nvLateFees -= sngLateFeeRemainder
        sngLateFeeRemainder = 0.0@

      Else
        'Completely expend outstanding late fees and apply the remainder to principal
        sngLateFeeRemainder -= Me.nvLateFees
        Me.nvLateFees = 0.0@
      End If

      'Adjust the amount of the payment that is applied to principal and interest
      curPayment = Me.RegularPayment + sngLateFeeRemainder
    End If

    'Apply payment to principal
    Me.nvBalance -= curPayment
    ' The interest share is the smaller of the amount reaching the balance and the truncated
    ' unclaimed interest; the rest shows as Payment.Principal.
    If curUnassignedInterest > curPayment Then
      pmt.Interest += curPayment
      nvUnassignedInterest -= curPayment
    Else
      pmt.Interest += curUnassignedInterest
      nvUnassignedInterest -= curUnassignedInterest
    End If

    pmt.Rate = CDec(GetRate(pmt.DateApplied))
    ' Snapshot of the balance so far plus all interest accrued so far, truncated to
    ' CurrencyPrecision; separately tracked late fees are not included.
    pmt.Balance = CType(CDbl(Me.nvBalance) + (Math.Floor(CDbl(Me.nvInterest) * Math.Pow(CDbl(10), CDbl(MLP2.Config.CurrencyPrecision))) / Math.Pow(CDbl(10), CDbl(MLP2.Config.CurrencyPrecision))), Decimal)
  End Sub

  ''' <summary>
  ''' Installments are numbered from 1: number n is FirstPayment moved by n-1 times the interval
  ''' count. Example: monthly, count 1, installment 3 is two months after FirstPayment.
  ''' </summary>
  Friend Function DueDate(ByVal PaymentNumber As Integer) As String
    Dim sngRet As String

    sngRet = FormatDateTime(DateAdd(Me.PaymentInterval, Me.PaymentIntervalCount * (PaymentNumber - 1), Me.FirstPayment), DateFormat.ShortDate)

    Return sngRet
  End Function


  ''' <summary>
  ''' Only fixed-term loans have a schedule; other styles give 0, so PastDue, PaymentMissing and
  ''' IsLate find nothing due. Example: 1 year, monthly count 1 gives 12; Month with count 3 gives
  ''' 4, with CInt rounding.
  ''' </summary>
  Friend ReadOnly Property PaymentCount() As Integer
    Get
      If Me.PaymentStyle = Moneylender_Professional.MLP1.PaymentStyle.FixedTerm Then
        Return CInt(DateDiff(Me.PaymentInterval, Me.FirstPayment.Date, DateAdd(Microsoft.VisualBasic.DateInterval.Year, Me.TermYears, DateAdd(Microsoft.VisualBasic.DateInterval.Month, Me.TermMonths, Me.FirstPayment.Date))) / Me.PaymentIntervalCount)
      Else
        Return 0
      End If
    End Get
  End Property

  ''' <summary>
  ''' True when any installment due on or before today has no payment from its due day up to the
  ''' next due date; there is no grace period, so an installment due today and unpaid counts.
  ''' </summary>
  Friend ReadOnly Property PastDue() As Boolean
    Get
      Dim boolRet As Boolean = False
      Dim dtDue As Date = Me.FirstPayment.Date

      Dim dtDueNext As Date
      Dim intP As Integer
      Dim pmt As Payment
      Dim pmtOnTime As Payment

      For intP = 1 To Me.PaymentCount
        dtDue = DateAdd(Me.PaymentInterval, Me.PaymentIntervalCount * (intP - 1), Me.FirstPayment.Date)

        If dtDue > Date.Today.Date Then Exit For
        'Allow a sufficient grace period for the [earliest] payment
        dtDueNext = DateAdd(Me.PaymentInterval, Me.PaymentIntervalCount, dtDue)

        pmtOnTime = Nothing
        For Each pmt In Me.Payments
          ' The lower bound compares days only, while the upper bound compares full timestamps.
          If pmt.DateApplied.Date >= dtDue And pmt.DateApplied < dtDueNext Then
            pmtOnTime = pmt
          End If
        Next
        If IsNothing(pmtOnTime) Then
          boolRet = True
        End If
      Next intP
      PastDue = boolRet
    End Get
  End Property

  ''' <summary>
  ''' Like PastDue, but an installment is checked only once ten days have passed since it fell due.
  ''' </summary>
  Friend ReadOnly Property PaymentMissing() As Boolean
    Get
      Dim boolRet As Boolean
      Dim intP As Integer
      Dim dtDue, dtDueNext As Date
      Dim pmt As Payment
      Dim pmtOnTime As Payment

      boolRet = False
      For intP = 1 To Me.PaymentCount
        dtDue = DateAdd(Me.PaymentInterval, Me.PaymentIntervalCount * (intP - 1), Me.FirstPayment.Date).Date

        'Allow a sufficient grace period for the [earliest] payment
        dtDueNext = DateAdd(Me.PaymentInterval, Me.PaymentIntervalCount, dtDue)

        'Allow a ten-day grace period
        If DateAdd(DateInterval.Day, 10, dtDue) <= Date.Today.Date Then
          pmtOnTime = Nothing
          For Each pmt In Me.Payments
            If pmt.DateApplied.Date >= dtDue And pmt.DateApplied < dtDueNext Then
              pmtOnTime = pmt
            End If
          Next
          If IsNothing(pmtOnTime) Then
            boolRet = True
          End If
        End If
      Next intP
      PaymentMissing = boolRet
    End Get
  End Property

  ''' <summary>
  ''' Looks only at the latest installment due on or before today, falling back to FirstPayment when
  ''' there is none. True when that installment has no payment in its window and at least ten days
  ''' have passed.
  ''' </summary>
  Friend ReadOnly Property IsLate() As Boolean
    Get
      Dim intP As Integer
      Dim dtDue As Date = Me.FirstPayment.Date
      Dim dtThisDue As Date

      Dim dtDueNext As Date
      Dim dtPastDue As Date

      Dim pmt As Payment
      Dim pmtOnTime As Payment

      For intP = 1 To Me.PaymentCount
        dtThisDue = DateAdd(Me.PaymentInterval, Me.PaymentIntervalCount * (intP - 1), Me.FirstPayment.Date)

        If dtThisDue > Date.Today.Date Then Exit For
        dtDue = dtThisDue
      Next intP

      dtPastDue = DateAdd(DateInterval.Day, 10, dtDue)
      dtDueNext = DateAdd(Me.PaymentInterval, Me.PaymentIntervalCount, dtDue)

      pmtOnTime = Nothing
      For Each pmt In Me.Payments
        If pmt.DateApplied.Date >= dtDue And pmt.DateApplied < dtDueNext Then
          pmtOnTime = pmt
        End If
      Next
      If IsNothing(pmtOnTime) And Date.Today.Date >= dtPastDue.Date Then
        IsLate = True
      Else
        IsLate = False
      End If
    End Get
  End Property
End Class

''' <summary>
''' A percentage that applies from its effective date until the next later Rate in the loan's sorted
''' list, as GetRate reads it.
''' </summary>
Friend Class Rate
  Inherits SubObject

  Friend EffectiveDate As Date
  Friend Rate As Decimal

  Friend Sub New()
    EffectiveDate = DateAndTime.Today
    Rate = 0.0@
  End Sub

  Friend Overrides Sub Read(ByVal br As System.IO.BinaryReader)
    Rate = br.ReadDecimal
    EffectiveDate = CDate(br.ReadString)
  End Sub

  Friend Overrides Sub Write(ByVal bw As System.IO.BinaryWriter)
    bw.Write(CDec(Rate))
    bw.Write(CStr(EffectiveDate))
  End Sub

  ''' <summary>
  ''' Sorts ascending by effective date, then by rate on the same date; another type or a full tie
  ''' gives Greater, never equality.
  ''' </summary>
  Default Friend Overrides ReadOnly Property Compare(ByVal SecondValue As SubObject) As TWComparisonResult
    Get
      Dim ocr As TWComparisonResult
      Dim Rate2 As Rate
      If SecondValue.GetType Is Me.GetType Then
        Rate2 = CType(SecondValue, Rate)
        If Rate2.EffectiveDate < Me.EffectiveDate Then
          ocr = TWComparisonResult.Less
        ElseIf Rate2.EffectiveDate = Me.EffectiveDate And Rate2.Rate < Me.Rate Then
          ocr = TWComparisonResult.Less
        Else
          ocr = TWComparisonResult.Greater
        End If
      Else
        ocr = TWComparisonResult.Greater
      End If
      Return ocr
    End Get
  End Property

  Friend Overrides ReadOnly Property MLPType() As TW_MLPClassTypes
    Get
      Return TW_MLPClassTypes.Rate
    End Get
  End Property
End Class

''' <summary>
''' Amount, Text, both dates and OnTime are stored; Interest, Balance and Rate are filled in by
''' Loan.ApplyPayment on each recompute, and Read zeroes Interest.
''' </summary>
Friend Class Payment
  Inherits SubObject

  Friend Amount As Decimal
  Friend Text As String = ""
  Friend DateApplied As Date
  Friend DateArrived As Date
  Friend OnTime As Boolean
  Friend Interest, Balance, Rate As Decimal

  ''' <summary>
  ''' The principal share is whatever the last ComputeBalance did not assign as interest.
  ''' </summary>
  Friend ReadOnly Property Principal() As Single
    Get
      Return CSng(Me.Amount - Interest)
    End Get
  End Property

  Friend Sub New()
    Amount = 0.0@
    DateApplied = DateAndTime.Today
    DateArrived = DateAndTime.Today
    Text = ""
    OnTime = True
  End Sub

  Friend Overrides Sub Read(ByVal br As System.IO.BinaryReader)
    Amount = br.ReadDecimal
    Text = br.ReadString
    DateApplied = CDate(br.ReadString)
    DateArrived = CDate(br.ReadString)
    OnTime = br.ReadBoolean
    Interest = 0.0@
  End Sub

  Friend Overrides Sub Write(ByVal bw As System.IO.BinaryWriter)
    bw.Write(Amount)
    bw.Write(Text)
    bw.Write(CStr(DateApplied))
    bw.Write(CStr(DateArrived))
    bw.Write(OnTime)
  End Sub

  ''' <summary>
  ''' Sorts by DateApplied, then by Amount on the same date, never returning equality; this order
  ''' sets the sequence in which ComputeBalance applies payments.
  ''' </summary>
  Default Friend Overrides ReadOnly Property Compare(ByVal SecondValue As SubObject) As TWComparisonResult
    Get
      Dim ocr As TWComparisonResult
      Dim pmt2 As Payment
      pmt2 = CType(SecondValue, Payment)
      If pmt2.DateApplied < Me.DateApplied Then
        ocr = TWComparisonResult.Less
      ElseIf pmt2.DateApplied = Me.DateApplied And pmt2.Amount < Me.Amount Then
        ocr = TWComparisonResult.Less
      Else
        ocr = TWComparisonResult.Greater
      End If
      Return ocr
    End Get
  End Property

  Friend Overrides ReadOnly Property MLPType() As TW_MLPClassTypes
    Get
      Return TW_MLPClassTypes.Payment
    End Get
  End Property
End Class

End Namespace
