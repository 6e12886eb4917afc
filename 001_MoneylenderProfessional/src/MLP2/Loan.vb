' Defines the loan record as a LoanObject holding references to a lender and up to four borrowers,
' balances, schedule dates, rates, fees, penalty settings and reporting codes. The constructor
' declares the fields and then writes defaults. DueDate derives any payment's due date from
' FirstPayment and PaymentFrequency, and Status grades lateness by passing NextPayment to the
' shared GetStatus. NewPayment, NewLateFee and NewRate return new child records that are prefilled
' from this loan and linked to it through LoanID. The GracePeriod property maps the stored value
' 255 to the configured grace period.
Namespace MLP2
Public Class Loan
    Inherits LoanObject


    Sub New(Optional ObjectID As Long = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.Loan
        InitializeFields()
        ' The defaults are written only after InitializeFields has declared the fields. Setting
        ' GracePeriod to 255 means the GracePeriod property falls back to Config.GracePeriod until
        ' a loan-specific value is stored.
        Me("GracePeriod") = 255
        Me("CompoundWithPayment") = True
        Me("SkipInt31") = False
        Me("PaymentFrequency") = PaymentSchedules.Monthly
    End Sub
    Public Overrides Sub InitializeFields()

        ' LenderID and Borrower1 to Borrower4 are Long values, which matches the Long object IDs
        ' that the constructors take.
        AddField("LenderID", MLP2BaseDataTypes.LongDataType)
        AddField("Borrower1", MLP2BaseDataTypes.LongDataType)
        AddField("Borrower2", MLP2BaseDataTypes.LongDataType)
        AddField("Borrower3", MLP2BaseDataTypes.LongDataType)
        AddField("Borrower4", MLP2BaseDataTypes.LongDataType)
        AddField("Closed", MLP2BaseDataTypes.ByteType)
        AddField("AccountNumber", MLP2BaseDataTypes.TextDataType, 50)
        AddField("LoanType", MLP2BaseDataTypes.ByteType)
        AddField("LoanStatus", MLP2BaseDataTypes.ByteType)
        AddField("OpenDate", MLP2BaseDataTypes.DateTimeDataType)
        AddField("CloseDate", MLP2BaseDataTypes.DateTimeDataType)
        AddField("Balance", MLP2BaseDataTypes.DoubleDataType)
        AddField("PrincipalRepaid", MLP2BaseDataTypes.DoubleDataType)
        AddField("InterestRepaid", MLP2BaseDataTypes.DoubleDataType)
        AddField("InterestAssessed", MLP2BaseDataTypes.DoubleDataType)
        AddField("LateFees", MLP2BaseDataTypes.DoubleDataType)
        AddField("ThirdPartyFees", MLP2BaseDataTypes.DoubleDataType)
        AddField("AllowCarryover", MLP2BaseDataTypes.BooleanType)
        AddField("ForceIntOnly", MLP2BaseDataTypes.ByteType)
        AddField("LateFeeFirst", MLP2BaseDataTypes.BooleanType)
        AddField("GracePeriod", MLP2BaseDataTypes.ByteType)
        AddField("SkipInt31", MLP2BaseDataTypes.BooleanType)
        AddField("Boolean6", MLP2BaseDataTypes.BooleanType)
        AddField("Boolean7", MLP2BaseDataTypes.BooleanType)
        AddField("Boolean8", MLP2BaseDataTypes.BooleanType)
        AddField("LateFeesAssessed", MLP2BaseDataTypes.DoubleDataType)
        AddField("TotalDue", MLP2BaseDataTypes.DoubleDataType)
        AddField("TodaysInterestAssessed", MLP2BaseDataTypes.DoubleDataType)
        AddField("PointsPaid", MLP2BaseDataTypes.DoubleDataType)
        AddField("ThirdPartyFeesAssessed", MLP2BaseDataTypes.DoubleDataType)
        AddField("InitialRate", MLP2BaseDataTypes.DoubleDataType)
        AddField("RegularPayment", MLP2BaseDataTypes.DoubleDataType)
        AddField("Principal", MLP2BaseDataTypes.DoubleDataType)
        AddField("SimpleInterest", MLP2BaseDataTypes.BooleanType)
        AddField("Balloon", MLP2BaseDataTypes.BooleanType)
        AddField("BalloonDate", MLP2BaseDataTypes.DateTimeDataType)
        AddField("BalloonAmount", MLP2BaseDataTypes.DoubleDataType)
        AddField("PaymentCount", MLP2BaseDataTypes.IntegerDataType)
        AddField("PaymentFrequency", MLP2BaseDataTypes.ByteType)
        AddField("CompoundFrequency", MLP2BaseDataTypes.ByteType)
        AddField("AmountDue", MLP2BaseDataTypes.DoubleDataType)
        AddField("AmountPastDue", MLP2BaseDataTypes.DoubleDataType)
        AddField("ChargeOffAmount", MLP2BaseDataTypes.DoubleDataType)
        AddField("ComputationDate", MLP2BaseDataTypes.DateTimeDataType)
        AddField("LateFee", MLP2BaseDataTypes.DoubleDataType)
        AddField("LateFeeIsPercent", MLP2BaseDataTypes.BooleanType)
        AddField("FirstPayment", MLP2BaseDataTypes.DateTimeDataType)
        AddField("NextPayment", MLP2BaseDataTypes.DateTimeDataType)
        AddField("NextPaymentNumber", MLP2BaseDataTypes.IntegerDataType)
        AddField("MostRecentPayment", MLP2BaseDataTypes.DateTimeDataType)
        AddField("MaturationDate", MLP2BaseDataTypes.DateTimeDataType)
        AddField("FirstInterest", MLP2BaseDataTypes.DateTimeDataType)
        AddField("CompoundWithPayment", MLP2BaseDataTypes.ByteType)
        AddField("SeparateLateFees", MLP2BaseDataTypes.BooleanType)
        AddField("CheckNumber", MLP2BaseDataTypes.TextDataType, 10)
        AddField("CheckIssueDate", MLP2BaseDataTypes.DateTimeDataType)
        AddField("Notes", MLP2BaseDataTypes.TextDataType, 200)
        AddField("Collateral", MLP2BaseDataTypes.TextDataType, 453)
        AddField("PenaltyPartEnabled", MLP2BaseDataTypes.BooleanType)
        AddField("PenaltyPartMethod", MLP2BaseDataTypes.ByteType)
        AddField("PenaltyPartPercent", MLP2BaseDataTypes.ByteType)
        AddField("PenaltyPartVariable", MLP2BaseDataTypes.DoubleDataType)
        AddField("PenaltyPartExpires", MLP2BaseDataTypes.DateTimeDataType)
        AddField("PenaltyFullEnabled", MLP2BaseDataTypes.BooleanType)
        AddField("PenaltyFullMethod", MLP2BaseDataTypes.ByteType)
        AddField("PenaltyFullPercent", MLP2BaseDataTypes.ByteType)
        AddField("PenaltyFullVariable", MLP2BaseDataTypes.DoubleDataType)
        AddField("PenaltyFullExpires", MLP2BaseDataTypes.DateTimeDataType)
        AddField("InterestType", MLP2BaseDataTypes.ByteType)
        AddField("Cycle", MLP2BaseDataTypes.TextDataType, 2)
        AddField("M2SecondaryAgencyCode", MLP2BaseDataTypes.TextDataType, 2)
        AddField("M2SecondaryAgencyAccount", MLP2BaseDataTypes.TextDataType, 18)
        AddField("M2MortgageID", MLP2BaseDataTypes.TextDataType, 18)
        AddField("M2IsDeferred", MLP2BaseDataTypes.BooleanType)
        AddField("M2DeferredDate", MLP2BaseDataTypes.DateTimeDataType)
        AddField("M2PortfolioType", MLP2BaseDataTypes.TextDataType, 1)
        AddField("M2AccountType", MLP2BaseDataTypes.TextDataType, 2)
        AddField("M2PaymentReceived", MLP2BaseDataTypes.DoubleDataType)
        AddField("M2OldAccountNumber", MLP2BaseDataTypes.TextDataType, 50)
        AddField("M2AccountStatusCode", MLP2BaseDataTypes.TextDataType, 2)
        AddField("M2PaymentRating", MLP2BaseDataTypes.TextDataType, 1)
        AddField("M2HistoryProfile", MLP2BaseDataTypes.TextDataType, 25)
        AddField("M2SpecialComment", MLP2BaseDataTypes.TextDataType, 2)
        AddField("M2ComplianceCondition", MLP2BaseDataTypes.TextDataType, 2)
        AddField("M2FirstDelinquency", MLP2BaseDataTypes.DateTimeDataType)
        AddField("M2ReportedValues", MLP2BaseDataTypes.TextDataType, 3)

        AddField("Custom1", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom2", MLP2BaseDataTypes.TextDataType, 50)
    End Sub

    Public Overrides ReadOnly Property ToString() As String
        Get
            Dim strOut As String
            ' The display text is the account number, then the currency character, then the
            ' balance formatted to the configured precision.
            strOut = Me("AccountNumber") & " - " & Config.CurrencyChar & FormatNumber(Me("Balance"), Config.CurrencyPrecision)
            Return strOut
        End Get
    End Property
    ''' <summary>
    ''' Payment 1 is due on FirstPayment, and each later payment moves forward by one period of the
    ''' loan's frequency. For example, with a Quarterly schedule and FirstPayment on 1 Jan, payment
    ''' 3 is (3-1)*3 = 6 months later, on 1 Jul. If the frequency matches no case, dtDueDate keeps
    ''' its default Date value.
    ''' </summary>
    Friend Function DueDate(PaymentNumber As Integer) As Date
        Dim dtDueDate As Date
        Select Case CType(Me("PaymentFrequency"), PaymentSchedules)
            Case PaymentSchedules.Anually
                dtDueDate = DateAdd(DateInterval.Year, PaymentNumber - 1, CDate(Me("FirstPayment")))
            Case PaymentSchedules.Bimonthly
                dtDueDate = DateAdd(DateInterval.Month, (PaymentNumber - 1) * 2, CDate(Me("FirstPayment")))
            Case PaymentSchedules.Biweekly
                dtDueDate = DateAdd(DateInterval.WeekOfYear, (PaymentNumber - 1) * 2, CDate(Me("FirstPayment")))
            Case PaymentSchedules.Daily
                dtDueDate = DateAdd(DateInterval.Day, PaymentNumber - 1, CDate(Me("FirstPayment")))
            Case PaymentSchedules.Monthly
                dtDueDate = DateAdd(DateInterval.Month, PaymentNumber - 1, CDate(Me("FirstPayment")))
            Case PaymentSchedules.Quarterly
                dtDueDate = DateAdd(DateInterval.Month, (PaymentNumber - 1) * 3, CDate(Me("FirstPayment")))
            Case PaymentSchedules.Semiannually
                dtDueDate = DateAdd(DateInterval.Month, (PaymentNumber - 1) * 6, CDate(Me("FirstPayment")))
            Case PaymentSchedules.Semimonthly
                ' Semimonthly pairs of payments share one month: odd-numbered payments fall on the
                ' month offset, and even-numbered ones fall 15 days later. For payment 4 with
                ' FirstPayment on 1 Jan, Int(3/2) = 1 month gives 1 Feb, and (3 Mod 2)*15 = 15
                ' days gives 16 Feb.
                dtDueDate = DateAdd(DateInterval.Day, ((PaymentNumber - 1) Mod 2) * 15, _
                                    DateAdd(DateInterval.Month, Int((PaymentNumber - 1) / 2), CDate(Me("FirstPayment"))))
            Case PaymentSchedules.Weekly
                dtDueDate = DateAdd(DateInterval.WeekOfYear, PaymentNumber - 1, CDate(Me("FirstPayment")))
        End Select
        ' Any time part is dropped, so the due dates returned can be compared with Today() as
        ' whole days.
        dtDueDate = dtDueDate.Date
        Return dtDueDate
    End Function

    Public ReadOnly Property Status() As LoanStatuses
        Get
            Dim LS As LoanStatuses
            ' Status is always measured against today and the next unpaid due date, so the same
            ' loan can report a different status on a later day.
            LS = GetStatus(Me("NextPayment"), Today(), CType(Me("LoanType"), LoanTypes))
            Return LS
        End Get
    End Property
    ''' <summary>
    ''' The whole days from the due date to the as-of date set the bucket, and each bucket is 30
    ''' days wide. For a due date of 1 Mar and an as-of date of 15 Apr, the gap is 45 days, which
    ''' gives Late_30_Days. A gap of 210 days or more gives Severely_Late.
    ''' </summary>
    Public Shared Function GetStatus(dtCurrentDueDate As Date, dtStatusAsOf As Date, LoanType As LoanTypes) As LoanStatuses
        Dim iDaysLate As Integer = DateDiff(DateInterval.Day, dtCurrentDueDate, dtStatusAsOf)
        ' A due date that is still in the future counts as Current, and Variable loans are Current
        ' whatever the date. A gap of 0 to 29 days gives Due.
        If iDaysLate < 0 Or LoanType = LoanTypes.Variable Then Return LoanStatuses.Current
        If iDaysLate < 30 Then Return LoanStatuses.Due
        If iDaysLate < 60 Then Return LoanStatuses.Late_30_Days
        If iDaysLate < 90 Then Return LoanStatuses.Late_60_Days
        If iDaysLate < 120 Then Return LoanStatuses.Late_90_Days
        If iDaysLate < 150 Then Return LoanStatuses.Late_120_Days
        If iDaysLate < 180 Then Return LoanStatuses.Late_150_Days
        If iDaysLate < 210 Then Return LoanStatuses.Late_180_Days
        Return LoanStatuses.Severely_Late
    End Function

    Public ReadOnly Property NewPayment() As Payment
        Get
            ' The payment is prefilled so that the current AmountDue is applied to the next due
            ' date and received today. The caller decides whether to keep or change these values.
            NewPayment = New Payment(0, 0)
            NewPayment.Item("LoanID") = Me.nvObjectID
            NewPayment.Item("Amount") = Me("AmountDue")
            NewPayment.Item("DateReceived") = Today()
            NewPayment.Item("DateApplied") = Me("NextPayment")
        End Get
    End Property
    Public ReadOnly Property NewLateFee() As LateFee
        Get
            ' The late fee copies the loan's fee amount and its IsPercent flag, so Amount may be a
            ' percentage rather than a currency amount. It takes effect on the next due date.
            NewLateFee = New LateFee(0, 0)
            NewLateFee.Item("LoanID") = Me.nvObjectID
            NewLateFee.Item("Amount") = Me("LateFee")
            NewLateFee.Item("EffectiveDate") = Me("NextPayment")
            NewLateFee.IsPercent = Me("LateFeeIsPercent")
        End Get
    End Property
    Public ReadOnly Property NewRate() As Rate
        Get
            NewRate = New Rate(0, 0)

            NewRate.Item("LoanID") = Me.nvObjectID
            ' The rate takes effect today, unless interest has not yet started, in which case it
            ' takes effect on FirstInterest. For example, with FirstInterest on 10 Jun and today
            ' on 1 Jun, the effective date is 10 Jun.
            If Today >= CDate(Me("FirstInterest")) Then
                NewRate.Item("EffectiveDate") = Today()
            Else
                NewRate.Item("EffectiveDate") = Me("FirstInterest")
            End If
            NewRate.Item("Rate") = Me("InitialRate")

        End Get
    End Property

    Public ReadOnly Property GracePeriod() As Byte
        Get
            Try
                ' The value 255 marks "use the default", as set in the constructor. Any exception
                ' while reading or comparing the field also returns Config.GracePeriod.
                If Me("GracePeriod") = 255 Then Return Config.GracePeriod _
                Else Return Me("GracePeriod")
            Catch ex As Exception
                Return Config.GracePeriod
            End Try
        End Get
    End Property
    Friend Overrides Function CompareWith(obj As Object) As Integer
        ' Loans are ordered by account number. The argument is indexed late-bound, so it must
        ' expose an AccountNumber field through its default indexer.
        If Me("AccountNumber") > obj("AccountNumber") Then
            Return 1
        ElseIf Me("AccountNumber") < obj("AccountNumber") Then
            Return -1
        Else
            Return 0
        End If
    End Function
End Class
End Namespace
