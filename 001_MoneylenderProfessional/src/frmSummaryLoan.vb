' Fills the list view lv with label/value rows that summarize one loan, borrower or lender object,
' and sets the window caption to match. Assigning the LoanObject property does all the work: it
' clears the list, branches on the object's type, and adds one row per field through AddItem.
' BString picks between two texts from a flag to build the yes/no style rows. For a loan, the
' caller must fill the public name fields before assigning the property, because that branch shows
' those fields rather than reading names from the object.
Imports Moneylender_Professional.MLP2

Public Class frmSummaryLoan

    ''' <summary>
    ''' Display names shown only in the loan summary. They are read at the moment LoanObject is
    ''' assigned, so changing them later has no effect until the property is assigned again.
    ''' Borrowers and lenders take every row from the object itself.
    ''' </summary>
    Public lender As String, bwr1 As String, bwr2 As String, bwr3 As String, bwr4 As String

    ''' <summary>
    ''' Write-only: the form keeps no reference to the object, and each assignment rebuilds the
    ''' whole list from the values it has at that moment.
    ''' </summary>
    Public WriteOnly Property LoanObject() As LoanObject
        Set(ByVal lo As LoanObject)
            ' Clearing first means a second assignment replaces the rows instead of appending to
            ' them.
            lv.Items.Clear()
            ' There is no Case Else, so any other object type leaves the list empty and the
            ' caption as it was.
            Select Case lo.objectType
                Case MLP2ObjectTypes.Loan

                    Text = "Loan Summary"
                    'Identifying information
                    AddItem("Account Number", CStr(lo("AccountNumber")))
                    AddItem("Borrower1", bwr1)
                    AddItem("Borrower2", bwr2)
                    AddItem("Borrower3", bwr3)
                    AddItem("Borrower4", bwr4)
                    AddItem("Lender", lender)
                    ' Only the Satisfied and Unsatisfied statuses count as closed; any other value
                    ' is shown as Open. In that case CloseDate is never read, so an open loan
                    ' needs no valid close date.
                    If lo("Closed") = LoanClosedStatuses.Satisfied Then
                        AddItem("Open/Closed", "Closed (Satisfactorily)")
                        ' CDate throws if the stored value cannot be converted to a date, which
                        ' aborts the rest of the summary.
                        AddItem("Close Date", FormatDateTime(CDate(lo("CloseDate")), DateFormat.ShortDate))
                    ElseIf lo("Closed") = LoanClosedStatuses.Unsatisfied Then
                        AddItem("Open/Closed", "Closed (Unsatisfactorily)")
                        AddItem("Close Date", FormatDateTime(CDate(lo("CloseDate")), DateFormat.ShortDate))
                    Else
                        AddItem("Open/Closed", "Open")
                    End If
                    ' The value is narrowed with CByte before the cast to the enum, so a stored
                    ' value outside 0 to 255 raises an overflow error instead of showing a name.
                    AddItem("Loan Type", EnumToName(CType(CByte(lo("LoanType")), LoanTypes)))
                    ' Status is read through a cast to Loan rather than through the indexer, so lo
                    ' must really be a Loan instance here, or an InvalidCastException is raised.
                    AddItem("Loan Status", EnumToName(CType(lo, Loan).Status))
                    AddItem("Open Date", FormatDateTime(CDate(lo("OpenDate")), DateFormat.ShortDate))
                    AddItem("Maturation Date", FormatDateTime(CDate(lo("MaturationDate")), DateFormat.ShortDate))
                    'Actual Transactions - any loan balances and transactions
                    'applied to them
                    AddItem("Balance", CurrencyChar & FormatNumber(lo("Balance"), CurrencyPrecision))
                    ' Money rows all follow one pattern: CurrencyChar prefixed to the number,
                    ' formatted to CurrencyPrecision decimal places.
                    AddItem("Principal Repaid", CurrencyChar & FormatNumber(lo("PrincipalRepaid"), CurrencyPrecision))
                    AddItem("Interest Repaid", CurrencyChar & FormatNumber(lo("InterestRepaid"), CurrencyPrecision))
                    AddItem("Interest Assessed", CurrencyChar & FormatNumber(lo("InterestAssessed"), CurrencyPrecision))
                    ' Derived row, not a stored field: assessed minus repaid, with the subtraction
                    ' done before formatting. For example, 120.50 assessed and 80.25 repaid show
                    ' as 40.25. The result is not clamped, so it goes negative if more interest
                    ' was repaid than assessed.
                    AddItem("Interest Outstanding", CurrencyChar & FormatNumber(lo("InterestAssessed") - lo("InterestRepaid"), CurrencyPrecision))
                    AddItem("Late Fees Assessed", CurrencyChar & FormatNumber(lo("LateFees"), CurrencyPrecision))
                    AddItem("Third Party Fees", CurrencyChar & FormatNumber(lo("ThirdPartyFees"), CurrencyPrecision))
                    'Loan Characteristics - Operational
                    AddItem("Payment Carryover", BString(CBool(lo("AllowCarryover")), "Payments carry over", "Payments do not carry over"))
                    AddItem("Interest Only", BString(CBool(lo("ForceIntOnly")), "Loan is initially calculated in interest only mode", "Loan is not initially calculated in interest only mode"))
                    AddItem("Total Due", CurrencyChar & FormatNumber(lo("TotalDue"), CurrencyPrecision))
                    ' The rate uses RatePrecision and gets no currency or percent sign, unlike the
                    ' late fee row below.
                    AddItem("Interest Rate", FormatNumber(lo("InitialRate"), RatePrecision) & " at beginning of loan")
                    AddItem("Regular Payment", CurrencyChar & FormatNumber(lo("RegularPayment"), CurrencyPrecision) & " at beginning of loan")
                    AddItem("Principal", CurrencyChar & FormatNumber(lo("Principal"), CurrencyPrecision))
                    AddItem("Simple Interest", BString(CBool(lo("SimpleInterest")), "Simple Interest - based only on principal balance", "Regular Interest - based on entire account balance"))
                    AddItem("Payment Count", CStr(lo("PaymentCount")))
                    AddItem("PaymentFrequency", EnumToName(CType(CByte(lo("PaymentFrequency")), PaymentSchedules)))
                    AddItem("InterestFrequency", EnumToName(CType(CByte(lo("CompoundFrequency")), PaymentSchedules)))
                    AddItem("Amount Due", CurrencyChar & FormatNumber(lo("AmountDue"), CurrencyPrecision))
                    AddItem("Amount Past Due", CurrencyChar & FormatNumber(lo("AmountPastDue"), CurrencyPrecision))
                    AddItem("Charge Off Amount", CurrencyChar & FormatNumber(lo("ChargeOffAmount"), CurrencyPrecision))
                    AddItem("Computation Date", FormatDateTime(CDate(lo("ComputationDate")), DateFormat.ShortDate) & " (last time loan was computed)")
                    ' LateFeeIsPercent decides both the number format and the trailing note. With
                    ' the flag set and a precision of 2, a fee of 5 shows as "5.00% (percent of
                    ' regular payment)". With it cleared, it shows as CurrencyChar & "5.00 (fixed
                    ' fee amount)".
                    AddItem("Late Fee", BString(CBool(lo("LateFeeIsPercent")), FormatNumber(lo("LateFee"), RatePrecision) & "%", CurrencyChar & FormatNumber(lo("LateFee"), CurrencyPrecision)) & " (" & BString(CBool(lo("LateFeeIsPercent")), "percent of regular payment", "fixed fee amount") & ")")
                    'Important Dates - cannot be changed
                    AddItem("First Payment", FormatDateTime(CDate(lo("FirstPayment")), DateFormat.ShortDate))
                    AddItem("Next Payment", FormatDateTime(CDate(lo("NextPayment")), DateFormat.ShortDate))
                    AddItem("Next Payment Number", CStr(lo("NextPaymentNumber")))
                    AddItem("Most Recent Payment", FormatDateTime(CDate(lo("MostRecentPayment")), DateFormat.ShortDate))
                    AddItem("First Interest", FormatDateTime(CDate(lo("FirstInterest")), DateFormat.ShortDate))
                    AddItem("Compound With Payment", BString(CBool(lo("CompoundWithPayment")), "Interest applies on payment due dates", "Interest applies autonomous of payments"))
                    AddItem("SeparateLateFees", BString(CBool(lo("SeparateLateFees")), "Late fees are managed separately from other balances", "Late fees are added to the principal balance"))
                    AddItem("Notes", CStr(lo("Notes")))
                    AddItem("Collateral", CStr(lo("Collateral")))
                    AddItem("PenaltyPartEnabled", BString(CBool(lo("PenaltyPartEnabled")), "Partial prepayment penalty applies (details in () below)", "No partial prepayment penalty"))
                    ' The parenthesized detail rows appear only when the partial penalty is
                    ' enabled and sit directly under its header row. Their dates and enums are not
                    ' converted at all when it is disabled.
                    If CBool(lo("PenaltyPartEnabled")) Then
                        AddItem("(Method)", EnumToName(CType(CByte(lo("PenaltyPartMethod")), PrepaymentPenaltyTypes)))
                        ' The stored percent is joined into the sentence as text with &, so it
                        ' appears with whatever formatting its own string conversion gives.
                        AddItem("(Percent)", CStr("Penalty applies to payments over " & lo("PenaltyPartPercent") & "% of initial principal"))
                        AddItem("(Variable)", CStr(lo("PenaltyPartVariable") & " (value is used differently depending on selected Method)"))
                        AddItem("(Expires)", FormatDateTime(CDate(lo("PenaltyPartExpires")), DateFormat.ShortDate))
                    End If
                    AddItem("PenaltyFullEnabled", BString(CBool(lo("PenaltyFullEnabled")), "penalty applies for prepayment of loan in full (details in () below)", "No prepayment penalty for early payment in full"))
                    ' The detail labels repeat the ones used for the partial penalty, so the list
                    ' can hold two "(Method)" rows. Only their position under PenaltyPartEnabled
                    ' or PenaltyFullEnabled tells them apart.
                    If CBool(lo("PenaltyFullEnabled")) Then
                        AddItem("(Method)", EnumToName(CType(CByte(lo("PenaltyFullMethod")), PrepaymentPenaltyTypes)))
                        AddItem("(Percent)", CStr("Penalty applies to payments over " & lo("PenaltyFullPercent") & "% of initial principal"))
                        AddItem("(Variable)", CStr(lo("PenaltyFullVariable") & " (value is used differently depending on selected Method)"))
                        AddItem("(Expires)", FormatDateTime(CDate(lo("PenaltyFullExpires")), DateFormat.ShortDate))
                    End If
                    AddItem("Interest Type", EnumToName(CType(CByte(lo("InterestType")), InterestTypes)))
                    AddItem("M2Cycle", CStr(lo("Cycle")))
                    AddItem("M2SecondaryAgencyCode", CStr(lo("M2SecondaryAgencyCode")))
                    AddItem("M2SecondaryAgencyAccount", CStr(lo("M2SecondaryAgencyAccount")))
                    AddItem("M2MortgageID", CStr(lo("M2MortgageID")))
                    AddItem("M2IsDeferred", BString(CBool(lo("M2IsDeferred")), "Account is in deferred status", "Account is not in deferred status"))
                    ' The deferred date is converted whether or not M2IsDeferred is set, so it
                    ' must hold a convertible value even for accounts that are not deferred.
                    AddItem("M2DeferredDate", FormatDateTime(CDate(lo("M2DeferredDate")), DateFormat.ShortDate))
                    AddItem("M2PortfolioType", CStr(lo("M2PortfolioType")))
                    AddItem("M2AccountType", CStr(lo("M2AccountType")))
                    AddItem("M2PaymentReceived", CurrencyChar & FormatNumber(lo("M2PaymentReceived"), CurrencyPrecision))
                    AddItem("M2OldAccountNumber", CStr(lo("M2OldAccountNumber")))
                    AddItem("M2AccountStatusCode", CStr(lo("M2AccountStatusCode")))
                    AddItem("M2PaymentRating", CStr(lo("M2PaymentRating")))
                    AddItem("M2HistoryProfile", CStr(lo("M2HistoryProfile")))
                    AddItem("M2SpecialComment", CStr(lo("M2SpecialComment")))
                    AddItem("M2ComplianceCondition", CStr(lo("M2ComplianceCondition")))
                    AddItem("M2FirstDelinquency", FormatDateTime(CDate(lo("M2FirstDelinquency")), DateFormat.ShortDate))
                    AddItem("M2ReportedValues", CStr(lo("M2ReportedValues")))
                    AddItem("Custom1", CStr(lo("Custom1")))
                    AddItem("Custom2", CStr(lo("Custom2")))

                ' Borrower rows come only from the object; the bwr and lender fields are not used
                ' in this branch.
                Case MLP2ObjectTypes.Borrower

                    Text = "Borrower Summary"
                    AddItem("FirstName", CStr(lo("FirstName")))
                    AddItem("MiddleName", CStr(lo("MiddleName")))
                    AddItem("LastName", CStr(lo("LastName")))
                    AddItem("Company", CStr(lo("Company")))
                    ' The flag chooses the row's label, not its value: the SSN field is shown
                    ' under either "SSN" or "Non-SSN ID Number".
                    AddItem(BString(CBool(lo("IsSSN")), "SSN", "Non-SSN ID Number"), CStr(lo("SSN")))
                    AddItem("EmailAddress", CStr(lo("EmailAddress")))
                    AddItem("DayPhone", CStr(lo("DayPhone")))
                    AddItem("EveningPhone", CStr(lo("EveningPhone")))
                    AddItem("OtherPhone", CStr(lo("OtherPhone")))
                    AddItem("Fax", CStr(lo("Fax")))
                    AddItem("PhysicalAddress", CStr(lo("PhysicalAddress")))
                    AddItem("PhysicalAddress2", CStr(lo("PhysicalAddress2")))
                    AddItem("PhysicalCity", CStr(lo("PhysicalCity")))
                    AddItem("PhysicalState", CStr(lo("PhysicalState")))
                    AddItem("PhysicalCountry", CStr(lo("PhysicalCountry")))
                    AddItem("PhysicalPostalCode", CStr(lo("PhysicalPostalCode")))
                    AddItem("MailingAddress", CStr(lo("MailingAddress")))
                    AddItem("MailingAddress2", CStr(lo("MailingAddress2")))
                    AddItem("MailingCity", CStr(lo("MailingCity")))
                    AddItem("MailingState", CStr(lo("MailingState")))
                    AddItem("MailingCountry", CStr(lo("MailingCountry")))
                    AddItem("MailingPostalCode", CStr(lo("MailingPostalCode")))
                    AddItem("CreditScore", CStr(lo("CreditScore")))
                    AddItem("(CreditCard)Number", CStr(lo("CCNumber")))
                    AddItem("(CreditCard)Expiration", CStr(lo("CCExpiration")))
                    AddItem("(CreditCard)Name", CStr(lo("CCName")))
                    AddItem("Custom1", CStr(lo("Custom1")))
                    AddItem("Custom2", CStr(lo("Custom2")))
                    AddItem("Custom3", CStr(lo("Custom3")))
                    AddItem("Custom4", CStr(lo("Custom4")))
                    AddItem("Notes", CStr(lo("Notes")))
                    AddItem("M2ConsumerTransactionType", CStr(lo("M2ConsumerTransactionType")))
                    AddItem("M2ECOACode", CStr(lo("M2ECOACode")))
                    AddItem("M2ConsumerInformationIndicator", CStr(lo("M2ConsumerInformationIndicator")))
                    AddItem("M2CountryCode", CStr(lo("M2CountryCode")))
                    AddItem("M2StateCode", CStr(lo("M2StateCode")))
                    AddItem("M2AddressIndicator", CStr(lo("M2AddressIndicator")))
                    AddItem("M2ResidenceCode", CStr(lo("M2ResidenceCode")))
                    AddItem("EmployerName", CStr(lo("EmployerName")))
                    AddItem("EmployerAddress", CStr(lo("EmployerAddress")))
                    AddItem("EmployerAddress2", CStr(lo("EmployerAddress2")))
                    AddItem("EmployerCity", CStr(lo("EmployerCity")))
                    AddItem("EmployerState", CStr(lo("EmployerState")))
                    AddItem("EmployerStateCode", CStr(lo("EmployerStateCode")))
                    AddItem("EmployerPostalCode", CStr(lo("EmployerPostalCode")))
                    AddItem("EmployerCountry", CStr(lo("EmployerCountry")))
                    AddItem("EmployerCountryCode", CStr(lo("EmployerCountryCode")))
                    AddItem("Occupation", CStr(lo("Occupation")))
                    ' The only date in the borrower summary; like every CDate here, an
                    ' unconvertible value throws and leaves the list partly filled.
                    AddItem("DOB", FormatDateTime(CDate(lo("DOB")), DateFormat.ShortDate))

                ' Lender rows are plain text conversions with no flags or enums, so only the order
                ' of these calls decides the layout.
                Case MLP2ObjectTypes.Lender

                    Text = "Lender Summary"
                    AddItem("PayableTo", CStr(lo("PayableTo")))
                    AddItem("Company", CStr(lo("Company")))
                    AddItem("ServicePhone", CStr(lo("ServicePhone")))
                    AddItem("OtherPhone", CStr(lo("OtherPhone")))
                    AddItem("Fax", CStr(lo("Fax")))
                    AddItem("EmailAddress", CStr(lo("EmailAddress")))
                    AddItem("PhysicalAddress", CStr(lo("PhysicalAddress")))
                    AddItem("PhysicalAddress2", CStr(lo("PhysicalAddress2")))
                    AddItem("PhysicalCity", CStr(lo("PhysicalCity")))
                    AddItem("PhysicalState", CStr(lo("PhysicalState")))
                    AddItem("PhysicalCountry", CStr(lo("PhysicalCountry")))
                    AddItem("PhysicalPostalCode", CStr(lo("PhysicalPostalCode")))
                    AddItem("MailingAddress", CStr(lo("MailingAddress")))
                    AddItem("MailingAddress2", CStr(lo("MailingAddress2")))
                    AddItem("MailingCity", CStr(lo("MailingCity")))
                    AddItem("MailingState", CStr(lo("MailingState")))
                    AddItem("MailingCountry", CStr(lo("MailingCountry")))
                    AddItem("MailingPostalCode", CStr(lo("MailingPostalCode")))
                    AddItem("M2IDNumber", CStr(lo("M2IDNumber")))
                    AddItem("M2OldIDNumber", CStr(lo("M2OldIDNumber")))
                    AddItem("M2CycleCode", CStr(lo("M2CycleCode")))
                    ' Unlike the loan dates, this value goes through CStr rather than
                    ' FormatDateTime, so it appears in its raw string form.
                    AddItem("M2ActivityDate", CStr(lo("M2ActivityDate")))
                    AddItem("InnovisID", CStr(lo("InnovisID")))
                    AddItem("EquifaxID", CStr(lo("EquifaxID")))
                    AddItem("ExperianID", CStr(lo("ExperianID")))
                    AddItem("TransUnionID", CStr(lo("TransUnionID")))
                    AddItem("Custom1", CStr(lo("Custom1")))
                    AddItem("Custom2", CStr(lo("Custom2")))
                    AddItem("Custom3", CStr(lo("Custom3")))
                    AddItem("Custom4", CStr(lo("Custom4")))
                    AddItem("Notes", CStr(lo("Notes")))

            End Select
        End Set
    End Property

    ''' <summary>
    ''' Builds one row: the label becomes the item text in the first column and the value its single
    ''' subitem in the second. Rows appear in call order, since items are only appended.
    ''' </summary>
    Private Sub AddItem(ByVal svField As String, ByVal svValue As String)
        Dim lvi As New ListViewItem(svField)
        lvi.SubItems.Add(svValue)
        lv.Items.Add(lvi)
    End Sub

    ''' <summary>
    ''' Returns svTrue for True and svFalse for False. Both strings are built by the caller before
    ''' the call, so every argument expression in the calls above is evaluated whatever the flag's
    ''' value.
    ''' </summary>
    Private Function BString(ByVal val As Boolean, ByVal svTrue As String, ByVal svFalse As String) As String
        If val = True Then
            Return svTrue
        Else
            Return svFalse
        End If
    End Function

End Class
