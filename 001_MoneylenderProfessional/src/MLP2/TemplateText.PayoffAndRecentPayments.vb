' Builds template text from the payment array pmts, the compute package pkg and the Config
' settings. It produces a sum of last calendar year's payment amounts, payoff dates paired with
' payoff amounts, and per-field listings of payments. Results with several entries are joined with
' CRLF, one entry per line, so a date list and its matching amount list line up row for row.
' Payment listings walk pmts from the highest index downward, taking one, two, five or all
' entries, and each listing reads a single named field. Payoff amounts come from running
' LoanCalculator.ComputeBalance on a copy of pkg whose payoff dates are filled in first.
Namespace MLP2
Partial Public Module TemplateText

    ''' <summary>
    ''' Sums the Amount of each payment whose chosen date falls in the previous calendar year,
    ''' inclusive at both ends. With no payments the loop is skipped and a formatted zero is
    ''' returned.
    ''' </summary>
    Private Function ComputeTotalLastYear() As String
        Dim sReturnValue As String
        ' The total is kept as a Double, so it carries binary rounding until FormatNumber rounds
        ' it for display.
        Dim curValue As Double = 0

        Dim DateField As String
        ' AccrualMethod decides which payment date assigns a payment to a year: DateApplied under
        ' accrual, DateReceived otherwise.
        If Config.AccrualMethod Then
            DateField = "DateApplied"
        Else
            DateField = "DateReceived"
        End If

        ' Year(Today) - 1 is evaluated before the concatenation because & binds looser than -, so
        ' if today is in year Y the string names January 1 of Y - 1. Day and month are both 1, so
        ' the field order cannot be misread.
        Dim dtLastYearBegin As Date = CDate("1/1/" & Year(Today) - 1)
        Dim dtLastYearEnd As Date
        ' The end date is written month-first or day-first to match Config.USDates, because CDate
        ' parses by the current culture and must read it as December 31 either way.
        If Config.USDates Then
            dtLastYearEnd = CDate("12/31/" & Year(Today) - 1)
        Else
            dtLastYearEnd = CDate("31/12/" & Year(Today) - 1)
        End If
        For L = 0 To UBound(pmts)
            ' Comparing .Date drops the time of day, so a payment made late on December 31 still
            ' falls inside the midnight end bound.
            If pmts(L)(DateField).Date >= dtLastYearBegin And pmts(L)(DateField).Date <= dtLastYearEnd Then
                curValue += pmts(L)("Amount")
            End If
        Next

        ' With a total of 1234.5 and a precision of 2, FormatNumber gives 1,234.50 under comma
        ' grouping, and CurrencyChar is put in front.
        sReturnValue = Config.CurrencyChar & FormatNumber(curValue, Config.CurrencyPrecision)
        Return sReturnValue
    End Function
    ''' <summary>
    ''' Lists the ten days after today, Today + 1 through Today + 10, in the current culture's short
    ''' date format. These match the amounts from ComputePayoffTenDaysAmounts row for row.
    ''' </summary>
    Private Function ComputePayoffTenDaysDate() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = 1 To 10
            ' A CRLF goes before every entry except the first, so the result has no leading or
            ' trailing line break.
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= FormatDateTime(DateAdd(DateInterval.Day, L, Today), DateFormat.ShortDate)
        Next
        Return sReturnValue
    End Function
    ''' <summary>
    ''' Gets a payoff amount for each of the ten days after today and returns the amounts one per
    ''' line.
    ''' </summary>
    Private Function ComputePayoffTenDaysAmounts() As String
        Dim sReturnValue As String
        Dim pkgMe As ComputePackage

        ' The payoff settings are written to the result of pkg.Copy, not to pkg. bPayoff,
        ' PayoffCount and every used dtPayoff slot are set before ComputeBalance is called.
        pkgMe = pkg.Copy
        pkgMe.bPayoff = True
        pkgMe.PayoffCount = 10
        For L = 0 To 9
            ' Slot L holds Today + L + 1, so dtPayoff(0) is tomorrow and dtPayoff(9) is ten days
            ' out, the same dates ComputePayoffTenDaysDate prints.
            pkgMe.dtPayoff(L) = DateAdd(DateInterval.Day, L + 1, Today)
        Next
        LoanCalculator.ComputeBalance(pkgMe, False)

        sReturnValue = ""
        For L = 0 To 9
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            ' nvPayoff(L) is read after ComputeBalance and printed as the payoff for dtPayoff(L),
            ' so each amount sits on the same line as its date.
            sReturnValue &= Config.CurrencyChar & FormatNumber(pkgMe.nvPayoff(L), Config.CurrencyPrecision)
        Next

        Return sReturnValue

    End Function
    ''' <summary>
    ''' Despite the name, the two dates are one and two weeks ahead: L * 7 gives offsets of 7 and 14
    ''' days.
    ''' </summary>
    Private Function ComputePayoffTwoDaysDate() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = 1 To 2
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= FormatDateTime(DateAdd(DateInterval.Day, L * 7, Today), DateFormat.ShortDate)
        Next
        Return sReturnValue
    End Function
    ''' <summary>
    ''' Follows the same flow as ComputePayoffTenDaysAmounts, with two payoff slots instead of ten.
    ''' </summary>
    Private Function ComputePayoffTwoDaysAmounts() As String
        Dim sReturnValue As String
        Dim pkgMe As ComputePackage

        pkgMe = pkg.Copy
        pkgMe.bPayoff = True
        pkgMe.PayoffCount = 2
        For L = 0 To 1
            ' (L + 1) * 7 gives 7 for L = 0 and 14 for L = 1, matching the dates from
            ' ComputePayoffTwoDaysDate.
            pkgMe.dtPayoff(L) = DateAdd(DateInterval.Day, (L + 1) * 7, Today)
        Next

        LoanCalculator.ComputeBalance(pkgMe, False)

        sReturnValue = ""
        For L = 0 To 1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= Config.CurrencyChar & FormatNumber(pkgMe.nvPayoff(L), Config.CurrencyPrecision)
        Next
        Return sReturnValue
    End Function
    ''' <summary>
    ''' Reads the field from the element at the highest index of pmts. When pmts is empty, UBound is
    ''' -1 and the assignment is skipped. The function then returns Nothing rather than an empty
    ''' string, as do the other single-payment functions below.
    ''' </summary>
    Private Function ComputeRecentPayment1DateApplied() As String
        Dim sReturnValue As String
        If UBound(pmts) >= 0 Then sReturnValue = FormatDateTime(CDate(pmts(UBound(pmts))("DateApplied")), DateFormat.ShortDate)
        Return sReturnValue
    End Function
    Private Function ComputeRecentPayment1DateReceived() As String
        Dim sReturnValue As String
        If UBound(pmts) >= 0 Then sReturnValue = FormatDateTime(CDate(pmts(UBound(pmts))("DateReceived")), DateFormat.ShortDate)
        Return sReturnValue
    End Function
    Private Function ComputeRecentPayment1Amount() As String
        Dim sReturnValue As String

        If UBound(pmts) >= 0 Then sReturnValue = Config.CurrencyChar & FormatNumber(pmts(UBound(pmts))("Amount"), Config.CurrencyPrecision)
        Return sReturnValue
    End Function
    Private Function ComputeRecentPayment1Principal() As String
        Dim sReturnValue As String
        If UBound(pmts) >= 0 Then sReturnValue = Config.CurrencyChar & FormatNumber(pmts(UBound(pmts))("Principal"), Config.CurrencyPrecision)
        Return sReturnValue
    End Function
    Private Function ComputeRecentPayment1Interest() As String
        Dim sReturnValue As String
        If UBound(pmts) >= 0 Then sReturnValue = Config.CurrencyChar & FormatNumber(pmts(UBound(pmts))("Interest"), Config.CurrencyPrecision)
        Return sReturnValue
    End Function
    Private Function ComputeRecentPayment1LateFees() As String
        Dim sReturnValue As String
        ' The late fee figure comes from the FeesRepaid field.
        If UBound(pmts) >= 0 Then sReturnValue = Config.CurrencyChar & FormatNumber(pmts(UBound(pmts))("FeesRepaid"), Config.CurrencyPrecision)
        Return sReturnValue
    End Function
    Private Function ComputeRecentPayment1OtherFees() As String
        Dim sReturnValue As String
        ' The other-fees figure comes from the ThirdParty field.
        If UBound(pmts) >= 0 Then sReturnValue = Config.CurrencyChar & FormatNumber(pmts(UBound(pmts))("ThirdParty"), Config.CurrencyPrecision)
        Return sReturnValue
    End Function
    ''' <summary>
    ''' Lists up to two entries, starting at the highest index and going down. Math.Max keeps the
    ''' lower bound at 0, so with one payment (UBound 0) only index 0 is listed. With no payments
    ''' the loop runs from -1 down to 0 with Step -1, never executes, and returns an empty string.
    ''' </summary>
    Private Function ComputeRecentPayment2DateApplied() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To Math.Max(0, UBound(pmts) - 1) Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= FormatDateTime(CDate(pmts(L)("DateApplied")), DateFormat.ShortDate)
        Next
        Return sReturnValue
    End Function
    Private Function ComputeRecentPayment2DateReceived() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To Math.Max(0, UBound(pmts) - 1) Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= FormatDateTime(CDate(pmts(L)("DateReceived")), DateFormat.ShortDate)
        Next
        Return sReturnValue
    End Function
    ''' <summary>
    ''' Amounts appear in the same top-down order as the two-entry date lists, so the lines pair up.
    ''' </summary>
    Private Function ComputeRecentPayment2Amount() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To Math.Max(0, UBound(pmts) - 1) Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= Config.CurrencyChar & FormatNumber(pmts(L)("Amount"), Config.CurrencyPrecision)
        Next
        Return sReturnValue
    End Function
    Private Function ComputeRecentPayment2Principal() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To Math.Max(0, UBound(pmts) - 1) Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= Config.CurrencyChar & FormatNumber(pmts(L)("Principal"), Config.CurrencyPrecision)
        Next
        Return sReturnValue
    End Function
    Private Function ComputeRecentPayment2Interest() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To Math.Max(0, UBound(pmts) - 1) Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= Config.CurrencyChar & FormatNumber(pmts(L)("Interest"), Config.CurrencyPrecision)
        Next
        Return sReturnValue
    End Function
    Private Function ComputeRecentPayment2LateFees() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To Math.Max(0, UBound(pmts) - 1) Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= Config.CurrencyChar & FormatNumber(pmts(L)("FeesRepaid"), Config.CurrencyPrecision)
        Next
        Return sReturnValue
    End Function
    Private Function ComputeRecentPayment2OtherFees() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To Math.Max(0, UBound(pmts) - 1) Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= Config.CurrencyChar & FormatNumber(pmts(L)("ThirdParty"), Config.CurrencyPrecision)
        Next
        Return sReturnValue
    End Function
    ''' <summary>
    ''' Uses the same walk as the two-entry lists but goes down to UBound - 4. With eight payments
    ''' (UBound 7), indexes 7, 6, 5, 4 and 3 are listed; with three payments, indexes 2, 1 and 0 are
    ''' listed.
    ''' </summary>
    Private Function ComputeRecentPayment5DateApplied() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To Math.Max(0, UBound(pmts) - 4) Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= FormatDateTime(CDate(pmts(L)("DateApplied")), DateFormat.ShortDate)
        Next
        Return sReturnValue
    End Function
    Private Function ComputeRecentPayment5DateReceived() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To Math.Max(0, UBound(pmts) - 4) Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= FormatDateTime(CDate(pmts(L)("DateReceived")), DateFormat.ShortDate)
        Next
        Return sReturnValue
    End Function
    Private Function ComputeRecentPayment5Amount() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To Math.Max(0, UBound(pmts) - 4) Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= Config.CurrencyChar & FormatNumber(pmts(L)("Amount"), Config.CurrencyPrecision)
        Next
        Return sReturnValue
    End Function
    Private Function ComputeRecentPayment5Principal() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To Math.Max(0, UBound(pmts) - 4) Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= Config.CurrencyChar & FormatNumber(pmts(L)("Principal"), Config.CurrencyPrecision)
        Next
        Return sReturnValue
    End Function
    Private Function ComputeRecentPayment5Interest() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To Math.Max(0, UBound(pmts) - 4) Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= Config.CurrencyChar & FormatNumber(pmts(L)("Interest"), Config.CurrencyPrecision)
        Next
        Return sReturnValue
    End Function
    ''' <summary>
    ''' FeesRepaid supplies the late fees here, as in the one- and two-entry versions.
    ''' </summary>
    Private Function ComputeRecentPayment5LateFees() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To Math.Max(0, UBound(pmts) - 4) Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= Config.CurrencyChar & FormatNumber(pmts(L)("FeesRepaid"), Config.CurrencyPrecision)
        Next
        Return sReturnValue
    End Function
    Private Function ComputeRecentPayment5OtherFees() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To Math.Max(0, UBound(pmts) - 4) Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= Config.CurrencyChar & FormatNumber(pmts(L)("ThirdParty"), Config.CurrencyPrecision)
        Next
        Return sReturnValue
    End Function
    ''' <summary>
    ''' Lists every payment from the highest index down to 0, one per line. An empty pmts gives an
    ''' empty string.
    ''' </summary>
    Private Function ComputeRecentPaymentAllDateApplied() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To 0 Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= FormatDateTime(CDate(pmts(L)("DateApplied")), DateFormat.ShortDate)
        Next
        Return sReturnValue
    End Function
    Private Function ComputeRecentPaymentAllDateReceived() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To 0 Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= FormatDateTime(CDate(pmts(L)("DateReceived")), DateFormat.ShortDate)
        Next
        Return sReturnValue
    End Function
    Private Function ComputeRecentPaymentAllAmount() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To 0 Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= Config.CurrencyChar & FormatNumber(pmts(L)("Amount"), Config.CurrencyPrecision)
        Next
        Return sReturnValue
    End Function
    Private Function ComputeRecentPaymentAllPrincipal() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To 0 Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= Config.CurrencyChar & FormatNumber(pmts(L)("Principal"), Config.CurrencyPrecision)
        Next
        Return sReturnValue
    End Function
    Private Function ComputeRecentPaymentAllInterest() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To 0 Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= Config.CurrencyChar & FormatNumber(pmts(L)("Interest"), Config.CurrencyPrecision)
        Next
        Return sReturnValue
    End Function

    ''' <summary>
    ''' Reads FeesRepaid for every payment, in the same order as the other full listings.
    ''' </summary>
    Private Function ComputeRecentPaymentAllLateFees() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To 0 Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= Config.CurrencyChar & FormatNumber(pmts(L)("FeesRepaid"), Config.CurrencyPrecision)
        Next
        Return sReturnValue
    End Function
    ''' <summary>
    ''' Reads ThirdParty for every payment, so its lines pair with the matching full date and amount
    ''' listings.
    ''' </summary>
    Private Function ComputeRecentPaymentAllOtherFees() As String
        Dim sReturnValue As String

        sReturnValue = ""
        For L = UBound(pmts) To 0 Step -1
            If Len(sReturnValue) > 0 Then sReturnValue &= vbCrLf
            sReturnValue &= Config.CurrencyChar & FormatNumber(pmts(L)("ThirdParty"), Config.CurrencyPrecision)
        Next
        Return sReturnValue
    End Function

End Module
End Namespace
