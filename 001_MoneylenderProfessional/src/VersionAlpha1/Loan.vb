' Describes a loan record on top of LoanObject, with the same pattern as other records: the
' constructor sets ID and type, then InitializeFields registers the typed fields, which are read
' back through the default indexer. DueDate derives the scheduled date of any payment number from
' FirstPayment and PaymentFrequency, while Status grades lateness from NextPayment against today.
' NewPayment and NewRate build child records pre-filled from this loan's ID and current terms.
' ToString and CompareWith both key on AccountNumber.
Namespace VersionAlpha1
Public Class Loan
    Inherits LoanObject

    Public Sub New(Optional ObjectID As Int64 = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.Loan
        InitializeFields()
    End Sub

    Public Overrides Sub InitializeFields()
        ' The lender and up to four borrower links are Long fields rather than object references;
        ' nothing in this class looks up or checks the records they point to.
        AddField("LenderID", MLP2BaseDataTypes.LongDataType)
        AddField("Borrower1", MLP2BaseDataTypes.LongDataType)
        AddField("Borrower2", MLP2BaseDataTypes.LongDataType)
        AddField("Borrower3", MLP2BaseDataTypes.LongDataType)
        AddField("Borrower4", MLP2BaseDataTypes.LongDataType)
        AddField("Closed", MLP2BaseDataTypes.BooleanType)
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
        AddField("TodaysBalance", MLP2BaseDataTypes.DoubleDataType) ' This is both a temp and a real value in the same field
        AddField("TodaysPrincipalRepaid", MLP2BaseDataTypes.DoubleDataType) ' This is both a temp and a real value in the same field
        AddField("TodaysInterestRepaid", MLP2BaseDataTypes.DoubleDataType) ' This is both a temp and a real value in the same field
        AddField("TodaysInterestAssessed", MLP2BaseDataTypes.DoubleDataType) ' This is both a temp and a real value in the same field
        AddField("TodaysLateFees", MLP2BaseDataTypes.DoubleDataType) ' This is both a temp and a real value in the same field
        AddField("TodaysThirdPartyFees", MLP2BaseDataTypes.DoubleDataType) ' This is both a temp and a real value in the same field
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
        AddField("Collateral", MLP2BaseDataTypes.TextDataType, 500)
        'Special fields for exports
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

    Public Overrides ReadOnly Property ToString As String
        Get
            ' Joins the account number, the configured currency character and the balance rounded
            ' to CurrencyPrecision in the regional number format; with "$" and precision 2,
            ' account A100 holding 1234.5 shows as "A100 - $1,234.50".
            Return Me("AccountNumber") & " - " & MLP2.Config.CurrencyChar & FormatNumber(Me("Balance"), MLP2.Config.CurrencyPrecision)
        End Get
    End Property

    ''' <summary>
    ''' Payment number 1 falls on FirstPayment itself, and each later number adds PaymentNumber - 1
    ''' periods of the loan's frequency, so the date is computed directly without stepping through
    ''' earlier payments.
    ''' </summary>
    Friend Function DueDate(PaymentNumber As Integer) As Date
        Dim DD As Date

        Select Case CType(Me("PaymentFrequency"), MLP2.PaymentSchedules)
            Case MLP2.PaymentSchedules.Anually
                DD = DateAdd(DateInterval.Year, PaymentNumber - 1, CDate(Me("FirstPayment")))
            Case MLP2.PaymentSchedules.Bimonthly
                DD = DateAdd(DateInterval.Month, (PaymentNumber - 1) * 2, CDate(Me("FirstPayment")))
            Case MLP2.PaymentSchedules.Biweekly
                ' The WeekOfYear interval adds whole weeks of 7 days, so biweekly payment 3 lands
                ' 28 days after the first.
                DD = DateAdd(DateInterval.WeekOfYear, (PaymentNumber - 1) * 2, CDate(Me("FirstPayment")))
            Case MLP2.PaymentSchedules.Daily
                DD = DateAdd(DateInterval.Day, PaymentNumber - 1, CDate(Me("FirstPayment")))
            Case MLP2.PaymentSchedules.Monthly
                ' DateAdd by months clamps to the last day of a shorter month, so a first payment
                ' on January 31 gives payment 2 on the last day of February.
                DD = DateAdd(DateInterval.Month, PaymentNumber - 1, CDate(Me("FirstPayment")))
            Case MLP2.PaymentSchedules.Quarterly
                DD = DateAdd(DateInterval.Month, (PaymentNumber - 1) * 3, CDate(Me("FirstPayment")))
            Case MLP2.PaymentSchedules.Semiannually
                DD = DateAdd(DateInterval.Month, (PaymentNumber - 1) * 6, CDate(Me("FirstPayment")))
            Case MLP2.PaymentSchedules.Semimonthly
                ' Each pair of payments shares a month: Int((n - 1) / 2) picks the month offset
                ' and an odd offset adds 15 days. From January 5, payments 1 to 4 fall on January
                ' 5, January 20, February 5 and February 20.
                DD = DateAdd(DateInterval.Day, ((PaymentNumber - 1) Mod 2) * 15, DateAdd(DateInterval.Month, Int((PaymentNumber - 1) / 2), CDate(Me("FirstPayment"))))
            Case MLP2.PaymentSchedules.Weekly
                DD = DateAdd(DateInterval.WeekOfYear, PaymentNumber - 1, CDate(Me("FirstPayment")))
        End Select
        ' When PaymentFrequency matches none of the listed schedules, DD keeps its default Date
        ' value. Taking .Date drops any time of day carried in FirstPayment.
        Return DD.Date
    End Function

    Public ReadOnly Property Status As LoanStatuses
        Get
            ' DateDiff counts days from NextPayment to today, so the value is negative while the
            ' next payment is still ahead and grows as it becomes overdue. A payment due today
            ' gives 0 (Due); one due 45 days ago gives Late_30_Days; 210 days or more gives
            ' Severely_Late.
            Select Case CInt(DateDiff(DateInterval.Day, CDate(Me("NextPayment")), Today))
                Case Is < 0
                    Return LoanStatuses.Paid
                Case Is < 30
                    Return LoanStatuses.Due
                Case Is < 60
                    Return LoanStatuses.Late_30_Days
                Case Is < 90
                    Return LoanStatuses.Late_60_Days
                Case Is < 120
                    Return LoanStatuses.Late_90_Days
                Case Is < 150
                    Return LoanStatuses.Late_120_Days
                Case Is < 180
                    Return LoanStatuses.Late_150_Days
                Case Is < 210
                    Return LoanStatuses.Late_180_Days
                Case Else
                    Return LoanStatuses.Severely_Late
            End Select
        End Get
    End Property

    Public ReadOnly Property NewPayment() As Payment
        Get
            ' Each read of the property builds a fresh Payment for the regular amount, marked as
            ' received today and applied to the loan's NextPayment date.
            Dim p As New Payment()
            p("LoanID") = nvObjectID
            p("Amount") = Me("RegularPayment")
            p("DateReceived") = Today
            p("DateApplied") = Me("NextPayment")
            Return p
        End Get
    End Property

    Public ReadOnly Property NewRate() As Rate
        Get
            ' Each read builds a fresh Rate tied to this loan, effective today and starting from
            ' InitialRate.
            Dim r As New Rate()
            r("LoanID") = nvObjectID
            r("EffectiveDate") = Today
            r("Rate") = Me("InitialRate")
            Return r
        End Get
    End Property

    Friend Overrides Function CompareWith(obj As Object) As Integer
        ' obj is indexed late-bound, so it must expose a default property that accepts
        ' "AccountNumber", such as another Loan. String values compare as text rather than
        ' numbers, so "A100" against "A20" gives -1.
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
