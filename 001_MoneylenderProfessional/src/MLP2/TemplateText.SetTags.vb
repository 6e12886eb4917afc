' Fills the module's tag table with display strings for one loan, its up to four borrowers, its
' lender, today's date and a few fixed markers, so that template text can later substitute them by
' tag name. SetTags reads names it never declares, such as ln, pkg, pmts, bwr, lndr, pfl, frm,
' rates, AmortizedTotal and AmortizedInterest, so all of them must already describe the same loan
' before it is called. It first makes sure the tag collection exists and recomputes the loan
' balance through LoanCalculator, and only then reads loan fields and fills loan, borrower,
' lender, date and miscellaneous tags in that order. Money is written as Config.CurrencyChar
' followed by FormatNumber at Config.CurrencyPrecision, rates get a trailing percent sign, and
' dates use the short date format. Optional data such as absent co-borrowers, balloon terms or
' extended notes is written as empty strings, so those tags are assigned on every call whether or
' not the data exists.
Namespace MLP2
Partial Public Module TemplateText
    ''' <summary>
    ''' Builds every tag value for the current loan in one pass. Several later tags are copied from
    ''' tags set earlier in the same call, so the order of the blocks below matters.
    ''' </summary>
    Private Sub SetTags()
        ' Builds the tag collection on first use only. Later calls reuse the same collection and
        ' reassign each tag, so any tag this method skips on a given path is not reset by this
        ' call.
        If IsNothing(colTags) Then InitializeTags()
        Dim rounded As Double

        ' Kept ahead of every ln read below, so that Balance, AmountDue, AmountPastDue and the
        ' other computed fields are read after the computation rather than before it.
        LoanCalculator.ComputeBalance(pkg, False)     'make sure balance is computed to the current day

        'Loan Parameters
        TagValue("LoanAccountNumber") = ln("AccountNumber")
        ' Currency pattern used throughout: for example, a currency char of "$", precision 2 and a
        ' balance of 1234.5 give "$1,234.50" under a locale that groups thousands with commas,
        ' because FormatNumber follows the regional settings.
        TagValue("LoanBalance") = Config.CurrencyChar & FormatNumber(ln("Balance"), Config.CurrencyPrecision)
        ' Status is read as a typed member of ln, while the other enum-valued fields below are
        ' read by field name and need a CType cast before EnumToName can turn them into a display
        ' name.
        TagValue("LoanStatus") = Config.EnumToName(ln.Status)
        ' An open loan has no close date, so the date tag gets the literal "N/A" rather than a
        ' formatted date.
        If ln("Closed") Then
            TagValue("LoanClosed") = "Closed"
            TagValue("LoanCloseDate") = FormatDateTime(ln("CloseDate"), DateFormat.ShortDate)
        Else
            TagValue("LoanClosed") = "Open"
            TagValue("LoanCloseDate") = "N/A"
        End If
        ' The stored field value is cast to LoanTypes so EnumToName can resolve its display name.
        TagValue("LoanType") = Config.EnumToName(CType(ln("LoanType"), LoanTypes))
        TagValue("LoanOpenDate") = FormatDateTime(ln("OpenDate"), DateFormat.ShortDate)
        TagValue("LoanPrincipalRepaid") = Config.CurrencyChar & FormatNumber(ln("PrincipalRepaid"), Config.CurrencyPrecision)
        TagValue("LoanInterestRepaid") = Config.CurrencyChar & FormatNumber(ln("InterestRepaid"), Config.CurrencyPrecision)
        TagValue("LoanInterestAssessed") = Config.CurrencyChar & FormatNumber(ln("InterestAssessed"), Config.CurrencyPrecision)
        ' InitialRate is shown as stored. The current rate on the next lines comes from GetRate
        ' and is scaled by 100 before the percent sign is appended.
        TagValue("LoanInitialRate") = FormatNumber(ln("InitialRate"), Config.RatePrecision) & "%"
        ' GetRate is evaluated for Today against the initial rate and the rates collection.
        ' Despite its name, rounded holds the full scaled value; only the display strings are
        ' rounded, by FormatNumber.
        rounded = LoanCalculator.GetRate(Today, ln("InitialRate"), rates) * 100
        TagValue("LoanCurrentRate") = FormatNumber(rounded, Config.RatePrecision) & "%"
        ' The daily rate is the current rate times InterestModifier, shown with two more decimal
        ' places than the other rates, so a RatePrecision of 2 gives 4 decimals here.
        TagValue("LoanCurrentDailyRate") = FormatNumber(rounded * InterestModifier, Config.RatePrecision + 2) & "%"
        Dim regpmt As Double, duepayment As Double, diff As Double
        ' regpmt is computed once from the next payment date, the stored regular payment and the
        ' package's regular payments. It is reused for the late fee, the due principal, the
        ' regular payment and the amount due tags.
        regpmt = LoanCalculator.GetRegularPayment(ln("NextPayment"), ln("RegularPayment"), pkg.RegularPayments)
        ' A percent late fee is taken from regpmt. For example, regpmt 250 and LateFee 5 give 250
        ' / 100 * 5 = 12.5, shown as 12.50 at precision 2. Otherwise LateFee is used as a flat
        ' amount.
        If ln("LateFeeIsPercent") Then
            TagValue("LoanLateFee") = Config.CurrencyChar & _
                FormatNumber(regpmt / 100 * ln("LateFee"), Config.CurrencyPrecision)
        Else
            TagValue("LoanLateFee") = Config.CurrencyChar & _
                FormatNumber(ln("LateFee"), Config.CurrencyPrecision)
        End If
        ' diff is the interest assessed but not yet repaid. The due principal is the regular
        ' payment minus that interest. For example, assessed 1000 and repaid 920 give diff 80, and
        ' with regpmt 300 the due principal is 220.
        diff = ln("InterestAssessed") - ln("InterestRepaid")
        TagValue("LoanDueInterest") = Config.CurrencyChar & FormatNumber(diff, Config.CurrencyPrecision)
        TagValue("LoanDuePrincipal") = Config.CurrencyChar & FormatNumber(regpmt - diff, Config.CurrencyPrecision)
        ' When the loan mode for the next payment is Interest_Is_Amount_Due, the stored
        ' RegularPayment field is shown. In every other mode the computed regpmt is shown instead.
        If LoanCalculator.GetLoanMode(ln("NextPayment"), ln("ForceIntOnly"), pkg.RegularPayments) = LoanModes.Interest_Is_Amount_Due Then
            TagValue("LoanRegularPayment") = Config.CurrencyChar & FormatNumber(ln("RegularPayment"), Config.CurrencyPrecision)
        Else
            TagValue("LoanRegularPayment") = Config.CurrencyChar & FormatNumber(regpmt, Config.CurrencyPrecision)
        End If
        TagValue("LoanPrincipal") = Config.CurrencyChar & FormatNumber(ln("Principal"), Config.CurrencyPrecision)
        ' The non-simple case gets an empty string, so a template places nothing where the word
        ' "Simple" would go.
        If ln("SimpleInterest") Then
            TagValue("LoanSimpleInterest") = "Simple"
        Else
            TagValue("LoanSimpleInterest") = ""
        End If
        ' All three balloon tags are blanked together when the loan has no balloon, so no balloon
        ' date or amount is formatted for such loans.
        If ln("Balloon") Then
            TagValue("LoanBalloon") = "Balloon"
            TagValue("LoanBalloonDate") = FormatDateTime(ln("BalloonDate"), DateFormat.ShortDate)
            TagValue("LoanBalloonAmount") = Config.CurrencyChar & FormatNumber(ln("BalloonAmount"), Config.CurrencyPrecision)
        Else
            TagValue("LoanBalloon") = ""
            TagValue("LoanBalloonDate") = ""
            TagValue("LoanBalloonAmount") = ""
        End If
        TagValue("LoanTotalDue") = Config.CurrencyChar & FormatNumber(ln("TotalDue"), Config.CurrencyPrecision)
        ' Payment and compound frequencies share the PaymentSchedules enum, so both fields are
        ' cast to it before their names are looked up.
        TagValue("LoanPaymentFrequency") = Config.EnumToName(CType(ln("PaymentFrequency"), PaymentSchedules))
        TagValue("LoanCompoundFrequency") = Config.EnumToName(CType(ln("CompoundFrequency"), PaymentSchedules))
        ' LoanAmountDue never shows less than one regular payment, while LoanAbsoluteAmountDue
        ' shows the raw field. For example, AmountDue 0 and regpmt 250 give $250.00 and $0.00;
        ' AmountDue 400 gives $400.00 for both.
        TagValue("LoanAmountDue") = Config.CurrencyChar & FormatNumber(Math.Max(ln("AmountDue"), regpmt), Config.CurrencyPrecision)
        TagValue("LoanAbsoluteAmountDue") = Config.CurrencyChar & FormatNumber(ln("AmountDue"), Config.CurrencyPrecision)
        TagValue("LoanAmountPastDue") = Config.CurrencyChar & FormatNumber(ln("AmountPastDue"), Config.CurrencyPrecision)
        TagValue("LoanChargeOffAmount") = Config.CurrencyChar & FormatNumber(ln("ChargeOffAmount"), Config.CurrencyPrecision)
        ' These date fields are formatted unconditionally with the short date format of the
        ' current regional settings.
        TagValue("LoanComputationDate") = FormatDateTime(ln("ComputationDate"), DateFormat.ShortDate)
        TagValue("LoanFirstPaymentDate") = FormatDateTime(ln("FirstPayment"), DateFormat.ShortDate)
        ' Variable loans get dash placeholders for all four schedule tags instead of counts or
        ' dates.
        If ln("LoanType") = LoanTypes.Variable Then
            TagValue("LoanPaymentCount") = "-"
            TagValue("LoanNextPaymentDate") = "- - -"
            TagValue("LoanNextPaymentNumber") = "-"
            TagValue("LoanFinalPaymentDate") = "- - -"
        Else
            ' PaymentCount is formatted with zero decimals, so it reads as a whole number.
            TagValue("LoanPaymentCount") = FormatNumber(ln("PaymentCount"), 0)
            TagValue("LoanNextPaymentDate") = FormatDateTime(ln("NextPayment"), DateFormat.ShortDate)
            TagValue("LoanNextPaymentNumber") = ln("NextPaymentNumber")
            ' The final payment date is the due date that LoanCalculator.DueDate gives for payment
            ' number PaymentCount of this loan.
            TagValue("LoanFinalPaymentDate") = FormatDateTime(LoanCalculator.DueDate(ln("PaymentCount"), ln), DateFormat.ShortDate)
        End If
        TagValue("LoanMostRecentPaymentDate") = FormatDateTime(ln("MostRecentPayment"), DateFormat.ShortDate)
        TagValue("LoanMaturationDate") = FormatDateTime(ln("MaturationDate"), DateFormat.ShortDate)
        TagValue("LoanFirstInterestDate") = FormatDateTime(ln("FirstInterest"), DateFormat.ShortDate)
        If ln("CompoundWithPayment") Then
            TagValue("LoanCompoundWithPayment") = "Compound on Payment Schedule"
        Else
            TagValue("LoanCompoundWithPayment") = "Compound Separately from Payments"
        End If
        If ln("SeparateLateFees") Then
            TagValue("LoanSeparateLateFees") = "Late Fees Separate from Balance"
        Else
            TagValue("LoanSeparateLateFees") = "Late Fees Added to Balance"
        End If
        ' Check, notes and cycle fields are copied as they are, without currency or date
        ' formatting.
        TagValue("LoanCheckNumber") = ln("CheckNumber")
        TagValue("LoanCheckIssueDate") = FormatDateTime(ln("CheckIssueDate"), DateFormat.ShortDate)
        TagValue("LoanNotes") = ln("Notes")
        TagValue("LoanCycle") = ln("Cycle")
        ' Only the codes "01", "02" and "00" are mapped. Any other code matches no case, so the
        ' agency tag is not assigned by this call.
        Select Case ln("M2SecondaryAgencyCode")
            Case "01"
                TagValue("LoanM2SecondaryAgency") = "Fannie Mae"
            Case "02"
                TagValue("LoanM2SecondaryAgency") = "Freddie Mac"
            Case "00"
                TagValue("LoanM2SecondaryAgency") = "None"
        End Select
        TagValue("LoanM2SecondaryAgencyAccount") = ln("M2SecondaryAgencyAccount")
        TagValue("LoanM2MortgageID") = ln("M2MortgageID")
        ' The deferred flag only picks the status wording; the deferred date on the line after the
        ' If is formatted whatever the flag is.
        If ln("M2IsDeferred") Then
            TagValue("LoanIsDeferred") = "Deferred"
        Else
            TagValue("LoanIsDeferred") = "Normal Repayment"
        End If
        TagValue("LoanDeferredDate") = FormatDateTime(ln("M2DeferredDate"), DateFormat.ShortDate)
        ' Only the five listed portfolio letters are mapped. Any other value leaves the portfolio
        ' tag unassigned by this call.
        Select Case ln("M2PortfolioType")
            Case "C"
                TagValue("LoanM2PortfolioType") = "Line of Credit"
            Case "I"
                TagValue("LoanM2PortfolioType") = "Installment Loan"
            Case "M"
                TagValue("LoanM2PortfolioType") = "Mortgage"
            Case "O"
                TagValue("LoanM2PortfolioType") = "Open Account"
            Case "R"
                TagValue("LoanM2PortfolioType") = "Revolving"
        End Select
        ' The Metro2 helpers turn the stored account type, status code and special comment into
        ' display text; the other M2 fields here are copied raw or formatted as currency or dates.
        TagValue("LoanM2AccountType") = Metro2.AcctTypeToString(ln("M2AccountType"))
        TagValue("LoanM2PaymentReceived") = Config.CurrencyChar & FormatNumber(ln("M2PaymentReceived"), Config.CurrencyPrecision)
        TagValue("LoanM2OldAccountNumber") = ln("M2OldAccountNumber")
        TagValue("LoanM2AccountStatusCode") = Metro2.StatusCodeToString(ln("M2AccountStatusCode"))
        TagValue("LoanM2SpecialComment") = Metro2.CommentToString(ln("M2SpecialComment"))
        TagValue("LoanM2ComplianceCondition") = ln("M2ComplianceCondition")
        TagValue("LoanM2FirstDelinquency") = FormatDateTime(ln("M2FirstDelinquency"), DateFormat.ShortDate)
        TagValue("LoanCustom1") = ln("Custom1")
        TagValue("LoanCustom2") = ln("Custom2")
        TagValue("LoanCollateral") = ln("Collateral")
        TagValue("LoanLateFees") = Config.CurrencyChar & FormatNumber(ln("LateFees"), Config.CurrencyPrecision)
        ' LoanOtherFees is filled from the ThirdPartyFees field.
        TagValue("LoanOtherFees") = Config.CurrencyChar & FormatNumber(ln("ThirdPartyFees"), Config.CurrencyPrecision)
        ' The three "Todays" tags copy the strings already built for late fees, balance and other
        ' fees, so they must stay after those assignments and always match them exactly.
        TagValue("LoanTodaysLateFees") = TagValue("LoanLateFees")
        TagValue("LoanTodaysBalance") = TagValue("LoanBalance")
        TagValue("LoanTodaysOtherFees") = TagValue("LoanOtherFees")
        ' Adds the late fee that LoanCalculator gives for the next payment date to the raw
        ' AmountDue. This uses the raw field rather than the regpmt floor used for LoanAmountDue.
        TagValue("LoanAmountDueIfLate") = Config.CurrencyChar & FormatNumber(ln("AmountDue") + LoanCalculator.GetLateFeeAmountForTemplateTag(ln("NextPayment"), pkg), Config.CurrencyPrecision)
        ' The late date is the first day after the grace period. For example, a next payment on
        ' the 1st with a GracePeriod of 10 gives 1 + 10 + 1 = the 12th.
        TagValue("LoanNextPaymentLateDate") = FormatDateTime(DateAdd(DateInterval.Day, ln.GracePeriod + 1, ln("NextPayment")), DateFormat.ShortDate)
        Dim tg As String
        ' With the control report on, one line is built per qualifying payment. Each line reads
        ' "<detail>: <amount>" and ends with CrLf, the last one included. When no payment
        ' qualifies, the tag is an empty string.
        If pfl.phHeader.ControlReport Then
            tg = ""
            Dim k As Integer, pmt As Payment
            ' A zero-length pmts array has an upper bound of -1, so the loop body never runs and
            ' tg stays empty.
            For k = 0 To pmts.GetUpperBound(0)
                pmt = pmts(k)
                ' A payment qualifies only if it is a principal disbursal or adjustment and its
                ' custom field named by OriginationField equals OriginationValue. For example, an
                ' OriginationField of 2 compares pmt("Custom2").
                If pmt("PrincipalOnly") = PaymentTypes.Principal_Disbursal_Or_Adjustment And _
                    pmt("Custom" & pfl.phHeader.OriginationField) = pfl.phHeader.OriginationValue Then
                    ' The label comes from the custom field named by PaymentDetail, so origination
                    ' and detail can sit in different custom slots of the same payment.
                    tg += pmt("Custom" & pfl.phHeader.PaymentDetail) & ": " & _
                        Config.CurrencyChar & FormatNumber(pmt("Amount"), Config.CurrencyPrecision) & ControlChars.CrLf
                End If
            Next
            TagValue("LoanOriginationFees") = tg
        Else
            TagValue("LoanOriginationFees") = ""
        End If
        ' Gets the extended-note records indexed under this loan's ObjectID; only the first record
        ' returned is used.
        Dim rcd() As LoanObject = frm.pfl.SortSubindexRecords(MLP2ObjectTypes.ExtendedLoanNotes, 1, ln.ObjectID)
        If rcd.Length > 0 Then
            ' xf is assigned here rather than declared, so it is shared state and still refers to
            ' this notes record after the method returns.
            xf = rcd(0)
            TagValue("LoanExtendedNote0") = xf("Note0")
            TagValue("LoanExtendedNote1") = xf("Note1")
            TagValue("LoanExtendedNote2") = xf("Note2")
            TagValue("LoanExtendedNote3") = xf("Note3")
            TagValue("LoanExtendedNote4") = xf("Note4")
            TagValue("LoanExtendedNote5") = xf("Note5")
            TagValue("LoanExtendedNote6") = xf("Note6")
            TagValue("LoanExtendedNote7") = xf("Note7")
            TagValue("LoanExtendedNote8") = xf("Note8")
            TagValue("LoanExtendedNote9") = xf("Note9")
        Else
            ' Without a notes record, all ten note tags are blanked so every note tag is assigned
            ' on every call.
            TagValue("LoanExtendedNote0") = ""
            TagValue("LoanExtendedNote1") = ""
            TagValue("LoanExtendedNote2") = ""
            TagValue("LoanExtendedNote3") = ""
            TagValue("LoanExtendedNote4") = ""
            TagValue("LoanExtendedNote5") = ""
            TagValue("LoanExtendedNote6") = ""
            TagValue("LoanExtendedNote7") = ""
            TagValue("LoanExtendedNote8") = ""
            TagValue("LoanExtendedNote9") = ""
        End If

        'precomputed tags
        TagValue("LoanInterestPaidYTD") = ""
        ' Like LoanInterestPaidYTD on the line above, each of these year-to-date, last-year,
        ' recent-payment and summary tags is assigned an empty string here; nothing in this method
        ' fills them with data.
        TagValue("LoanInterestPaidLastYear") = ""
        TagValue("LoanPointsPaidYTD") = ""
        TagValue("LoanPointsPaidLastYear") = ""
        TagValue("LoanInterestAndPointsPaidYTD") = ""
        TagValue("LoanInterestAndPointsPaidLastYear") = ""
        TagValue("LoanPrincipalPaidYTD") = ""
        TagValue("LoanPrincipalPaidLastYear") = ""
        TagValue("LoanTotalPaidYTD") = ""
        TagValue("LoanTotalPaidLastYear") = ""
        TagValue("LoanTotalPaidLastYear") = ""
        TagValue("LoanTotalPaidLastYear") = ""
        TagValue("LoanTotalPaidLastYear") = ""
        TagValue("LoanTotalPaidLastYear") = ""
        TagValue("LoanRecentPayment1DateApplied") = ""
        TagValue("LoanRecentPayment1DateReceived") = ""
        TagValue("LoanRecentPayment1Amount") = ""
        TagValue("LoanRecentPayment1Principal") = ""
        TagValue("LoanRecentPayment1Interest") = ""
        TagValue("LoanRecentPayment1LateFees") = ""
        TagValue("LoanRecentPayment1OtherFees") = ""
        TagValue("LoanRecentPayment2DateApplied") = ""
        TagValue("LoanRecentPayment2DateReceived") = ""
        TagValue("LoanRecentPayment2Amount") = ""
        TagValue("LoanRecentPayment2Principal") = ""
        TagValue("LoanRecentPayment2Interest") = ""
        TagValue("LoanRecentPayment2LateFees") = ""
        TagValue("LoanRecentPayment2OtherFees") = ""
        ' Recent payment tags exist for groups 1, 2, 5 and All, and each group has the same seven
        ' fields.
        TagValue("LoanRecentPayment5DateApplied") = ""
        TagValue("LoanRecentPayment5DateReceived") = ""
        TagValue("LoanRecentPayment5Amount") = ""
        TagValue("LoanRecentPayment5Principal") = ""
        TagValue("LoanRecentPayment5Interest") = ""
        TagValue("LoanRecentPayment5LateFees") = ""
        TagValue("LoanRecentPayment5OtherFees") = ""
        TagValue("LoanRecentPaymentAllDateApplied") = ""
        TagValue("LoanRecentPaymentAllDateReceived") = ""
        TagValue("LoanRecentPaymentAllAmount") = ""
        TagValue("LoanRecentPaymentAllPrincipal") = ""
        TagValue("LoanRecentPaymentAllInterest") = ""
        TagValue("LoanRecentPaymentAllLateFees") = ""
        TagValue("LoanRecentPaymentAllOtherFees") = ""
        TagValue("LoanAmortizationSummary") = ""
        ' Reads the summary entry back out of colTags right after it is assigned. The CType cast
        ' throws InvalidCastException if that entry is not a PrecomputedTagObj.
        Dim asum As String = CType(colTags("LoanAmortizationSummary"), PrecomputedTagObj).Value
        ' AmortizedTotal and AmortizedInterest are formatted as they stand; nothing in this method
        ' assigns them, so they must be set before the call.
        TagValue("LoanAmortizedTotal") = Config.CurrencyChar & _
            FormatNumber(AmortizedTotal, Config.CurrencyPrecision)
        TagValue("LoanAmortizedInterest") = Config.CurrencyChar & _
            FormatNumber(AmortizedInterest, Config.CurrencyPrecision)
        ' Recent fee tags 1 to 4 each have a date, an amount and four custom fields, and all are
        ' blanked here.
        TagValue("LoanRecentFee1Date") = ""
        TagValue("LoanRecentFee1Amount") = ""
        TagValue("LoanRecentFee1Custom1") = ""
        TagValue("LoanRecentFee1Custom2") = ""
        TagValue("LoanRecentFee1Custom3") = ""
        TagValue("LoanRecentFee1Custom4") = ""
        TagValue("LoanRecentFee2Date") = ""
        TagValue("LoanRecentFee2Amount") = ""
        TagValue("LoanRecentFee2Custom1") = ""
        TagValue("LoanRecentFee2Custom2") = ""
        TagValue("LoanRecentFee2Custom3") = ""
        TagValue("LoanRecentFee2Custom4") = ""
        TagValue("LoanRecentFee3Date") = ""
        TagValue("LoanRecentFee3Amount") = ""
        TagValue("LoanRecentFee3Custom1") = ""
        TagValue("LoanRecentFee3Custom2") = ""
        TagValue("LoanRecentFee3Custom3") = ""
        TagValue("LoanRecentFee3Custom4") = ""
        TagValue("LoanRecentFee4Date") = ""
        TagValue("LoanRecentFee4Amount") = ""
        TagValue("LoanRecentFee4Custom1") = ""
        TagValue("LoanRecentFee4Custom2") = ""
        TagValue("LoanRecentFee4Custom3") = ""
        TagValue("LoanRecentFee4Custom4") = ""

        'Borrower Parameters
        Dim bwrname(4) As String
        ' bwrname, declared above with indexes 0 to 4, keeps each borrower's formatted name in
        ' slots 0 to 3 and builds the combined name in slot 4. i drives the join loop near the end
        ' of the borrower section.
        Dim i As Integer
        ' bwr(0) is read without an IsNothing check, unlike bwr(1) to bwr(3), so a first borrower
        ' must always be present.
        TagValue("Borrower1FirstName") = bwr(0)("FirstName")
        TagValue("Borrower1MiddleName") = bwr(0)("MiddleName")
        TagValue("Borrower1LastName") = bwr(0)("LastName")
        ' The formatted name is kept in bwrname as well as in its tag, so it can feed
        ' BorrowerAllFormattedName later.
        bwrname(0) = bwr(0).FormattedName
        TagValue("Borrower1FormattedName") = bwrname(0)
        TagValue("Borrower1MailingAddress") = bwr(0)("MailingAddress")
        TagValue("Borrower1MailingAddress2") = bwr(0)("MailingAddress2")
        TagValue("Borrower1MailingCity") = bwr(0)("MailingCity")
        TagValue("Borrower1MailingState") = bwr(0)("MailingState")
        TagValue("Borrower1MailingCountry") = bwr(0)("MailingCountry")
        TagValue("Borrower1MailingPostalCode") = bwr(0)("MailingPostalCode")
        TagValue("Borrower1PhysicalAddress") = bwr(0)("PhysicalAddress")
        TagValue("Borrower1PhysicalAddress2") = bwr(0)("PhysicalAddress2")
        TagValue("Borrower1PhysicalCity") = bwr(0)("PhysicalCity")
        TagValue("Borrower1PhysicalState") = bwr(0)("PhysicalState")
        TagValue("Borrower1PhysicalCountry") = bwr(0)("PhysicalCountry")
        TagValue("Borrower1PhysicalPostalCode") = bwr(0)("PhysicalPostalCode")
        TagValue("Borrower1SSN") = bwr(0)("SSN")
        TagValue("Borrower1Company") = bwr(0)("Company")
        TagValue("Borrower1Notes") = bwr(0)("Notes")
        TagValue("Borrower1DayPhone") = bwr(0)("DayPhone")
        TagValue("Borrower1EveningPhone") = bwr(0)("EveningPhone")
        TagValue("Borrower1OtherPhone") = bwr(0)("OtherPhone")
        TagValue("Borrower1Fax") = bwr(0)("Fax")
        TagValue("Borrower1Email") = bwr(0)("EmailAddress")
        TagValue("Borrower1CreditScore") = bwr(0)("CreditScore")
        TagValue("Borrower1Custom1") = bwr(0)("Custom1")
        TagValue("Borrower1Custom2") = bwr(0)("Custom2")
        TagValue("Borrower1Custom3") = bwr(0)("Custom3")
        TagValue("Borrower1Custom4") = bwr(0)("Custom4")
        ' When a co-borrower is absent, every one of its tags is set to an empty string and its
        ' bwrname slot stays Nothing. Len returns 0 for Nothing, so the join step skips it.
        If IsNothing(bwr(1)) Then
            TagValue("Borrower2FirstName") = ""
            TagValue("Borrower2MiddleName") = ""
            TagValue("Borrower2LastName") = ""
            TagValue("Borrower2FormattedName") = ""
            TagValue("Borrower2MailingAddress") = ""
            TagValue("Borrower2MailingAddress2") = ""
            TagValue("Borrower2MailingCity") = ""
            TagValue("Borrower2MailingState") = ""
            TagValue("Borrower2MailingCountry") = ""
            TagValue("Borrower2MailingPostalCode") = ""
            TagValue("Borrower2PhysicalAddress") = ""
            TagValue("Borrower2PhysicalAddress2") = ""
            TagValue("Borrower2PhysicalCity") = ""
            TagValue("Borrower2PhysicalState") = ""
            TagValue("Borrower2PhysicalCountry") = ""
            TagValue("Borrower2PhysicalPostalCode") = ""
            TagValue("Borrower2SSN") = ""
            TagValue("Borrower2Company") = ""
            TagValue("Borrower2Notes") = ""
            TagValue("Borrower2DayPhone") = ""
            TagValue("Borrower2EveningPhone") = ""
            TagValue("Borrower2OtherPhone") = ""
            TagValue("Borrower2Fax") = ""
            TagValue("Borrower2Email") = ""
            TagValue("Borrower2CreditScore") = ""
            TagValue("Borrower2Custom1") = ""
            TagValue("Borrower2Custom2") = ""
            TagValue("Borrower2Custom3") = ""
            TagValue("Borrower2Custom4") = ""
        Else
            TagValue("Borrower2FirstName") = bwr(1)("FirstName")
            TagValue("Borrower2MiddleName") = bwr(1)("MiddleName")
            TagValue("Borrower2LastName") = bwr(1)("LastName")
            ' Only present borrowers store a formatted name in bwrname, which is what the
            ' compaction step tests.
            bwrname(1) = bwr(1).FormattedName
            TagValue("Borrower2FormattedName") = bwrname(1)
            TagValue("Borrower2MailingAddress") = bwr(1)("MailingAddress")
            TagValue("Borrower2MailingAddress2") = bwr(1)("MailingAddress2")
            TagValue("Borrower2MailingCity") = bwr(1)("MailingCity")
            TagValue("Borrower2MailingState") = bwr(1)("MailingState")
            TagValue("Borrower2MailingCountry") = bwr(1)("MailingCountry")
            TagValue("Borrower2MailingPostalCode") = bwr(1)("MailingPostalCode")
            TagValue("Borrower2PhysicalAddress") = bwr(1)("PhysicalAddress")
            TagValue("Borrower2PhysicalAddress2") = bwr(1)("PhysicalAddress2")
            TagValue("Borrower2PhysicalCity") = bwr(1)("PhysicalCity")
            TagValue("Borrower2PhysicalState") = bwr(1)("PhysicalState")
            TagValue("Borrower2PhysicalCountry") = bwr(1)("PhysicalCountry")
            TagValue("Borrower2PhysicalPostalCode") = bwr(1)("PhysicalPostalCode")
            TagValue("Borrower2SSN") = bwr(1)("SSN")
            TagValue("Borrower2Company") = bwr(1)("Company")
            TagValue("Borrower2Notes") = bwr(1)("Notes")
            TagValue("Borrower2DayPhone") = bwr(1)("DayPhone")
            TagValue("Borrower2EveningPhone") = bwr(1)("EveningPhone")
            TagValue("Borrower2OtherPhone") = bwr(1)("OtherPhone")
            TagValue("Borrower2Fax") = bwr(1)("Fax")
            TagValue("Borrower2Email") = bwr(1)("EmailAddress")
            TagValue("Borrower2CreditScore") = bwr(1)("CreditScore")
            TagValue("Borrower2Custom1") = bwr(1)("Custom1")
            TagValue("Borrower2Custom2") = bwr(1)("Custom2")
            TagValue("Borrower2Custom3") = bwr(1)("Custom3")
            TagValue("Borrower2Custom4") = bwr(1)("Custom4")
        End If
        ' Third-borrower slot, handled the same way as the second: blank tags when absent, copied
        ' fields and a stored formatted name when present.
        If IsNothing(bwr(2)) Then
            TagValue("Borrower3FirstName") = ""
            TagValue("Borrower3MiddleName") = ""
            TagValue("Borrower3LastName") = ""
            TagValue("Borrower3FormattedName") = ""
            TagValue("Borrower3MailingAddress") = ""
            TagValue("Borrower3MailingAddress2") = ""
            TagValue("Borrower3MailingCity") = ""
            TagValue("Borrower3MailingState") = ""
            TagValue("Borrower3MailingCountry") = ""
            TagValue("Borrower3MailingPostalCode") = ""
            TagValue("Borrower3PhysicalAddress") = ""
            TagValue("Borrower3PhysicalAddress2") = ""
            TagValue("Borrower3PhysicalCity") = ""
            TagValue("Borrower3PhysicalState") = ""
            TagValue("Borrower3PhysicalCountry") = ""
            TagValue("Borrower3PhysicalPostalCode") = ""
            TagValue("Borrower3SSN") = ""
            TagValue("Borrower3Company") = ""
            TagValue("Borrower3Notes") = ""
            TagValue("Borrower3DayPhone") = ""
            TagValue("Borrower3EveningPhone") = ""
            TagValue("Borrower3OtherPhone") = ""
            TagValue("Borrower3Fax") = ""
            TagValue("Borrower3Email") = ""
            TagValue("Borrower3CreditScore") = ""
            TagValue("Borrower3Custom1") = ""
            TagValue("Borrower3Custom2") = ""
            TagValue("Borrower3Custom3") = ""
            TagValue("Borrower3Custom4") = ""
        Else
            TagValue("Borrower3FirstName") = bwr(2)("FirstName")
            TagValue("Borrower3MiddleName") = bwr(2)("MiddleName")
            TagValue("Borrower3LastName") = bwr(2)("LastName")
            bwrname(2) = bwr(2).FormattedName
            TagValue("Borrower3FormattedName") = bwrname(2)
            TagValue("Borrower3MailingAddress") = bwr(2)("MailingAddress")
            TagValue("Borrower3MailingAddress2") = bwr(2)("MailingAddress2")
            TagValue("Borrower3MailingCity") = bwr(2)("MailingCity")
            TagValue("Borrower3MailingState") = bwr(2)("MailingState")
            TagValue("Borrower3MailingCountry") = bwr(2)("MailingCountry")
            TagValue("Borrower3MailingPostalCode") = bwr(2)("MailingPostalCode")
            TagValue("Borrower3PhysicalAddress") = bwr(2)("PhysicalAddress")
            TagValue("Borrower3PhysicalAddress2") = bwr(2)("PhysicalAddress2")
            TagValue("Borrower3PhysicalCity") = bwr(2)("PhysicalCity")
            TagValue("Borrower3PhysicalState") = bwr(2)("PhysicalState")
            TagValue("Borrower3PhysicalCountry") = bwr(2)("PhysicalCountry")
            TagValue("Borrower3PhysicalPostalCode") = bwr(2)("PhysicalPostalCode")
            TagValue("Borrower3SSN") = bwr(2)("SSN")
            TagValue("Borrower3Company") = bwr(2)("Company")
            TagValue("Borrower3Notes") = bwr(2)("Notes")
            TagValue("Borrower3DayPhone") = bwr(2)("DayPhone")
            TagValue("Borrower3EveningPhone") = bwr(2)("EveningPhone")
            TagValue("Borrower3OtherPhone") = bwr(2)("OtherPhone")
            TagValue("Borrower3Fax") = bwr(2)("Fax")
            TagValue("Borrower3Email") = bwr(2)("EmailAddress")
            TagValue("Borrower3CreditScore") = bwr(2)("CreditScore")
            TagValue("Borrower3Custom1") = bwr(2)("Custom1")
            TagValue("Borrower3Custom2") = bwr(2)("Custom2")
            TagValue("Borrower3Custom3") = bwr(2)("Custom3")
            TagValue("Borrower3Custom4") = bwr(2)("Custom4")
        End If
        ' Fourth-borrower slot, handled the same way as the second and third.
        If IsNothing(bwr(3)) Then
            TagValue("Borrower4FirstName") = ""
            TagValue("Borrower4MiddleName") = ""
            TagValue("Borrower4LastName") = ""
            TagValue("Borrower4FormattedName") = ""
            TagValue("Borrower4MailingAddress") = ""
            TagValue("Borrower4MailingAddress2") = ""
            TagValue("Borrower4MailingCity") = ""
            TagValue("Borrower4MailingState") = ""
            TagValue("Borrower4MailingCountry") = ""
            TagValue("Borrower4MailingPostalCode") = ""
            TagValue("Borrower4PhysicalAddress") = ""
            TagValue("Borrower4PhysicalAddress2") = ""
            TagValue("Borrower4PhysicalCity") = ""
            TagValue("Borrower4PhysicalState") = ""
            TagValue("Borrower4PhysicalCountry") = ""
            TagValue("Borrower4PhysicalPostalCode") = ""
            TagValue("Borrower4SSN") = ""
            TagValue("Borrower4Company") = ""
            TagValue("Borrower4Notes") = ""
            TagValue("Borrower4DayPhone") = ""
            TagValue("Borrower4EveningPhone") = ""
            TagValue("Borrower4OtherPhone") = ""
            TagValue("Borrower4Fax") = ""
            TagValue("Borrower4Email") = ""
            TagValue("Borrower4CreditScore") = ""
            TagValue("Borrower4Custom1") = ""
            TagValue("Borrower4Custom2") = ""
            TagValue("Borrower4Custom3") = ""
            TagValue("Borrower4Custom4") = ""
        Else
            TagValue("Borrower4FirstName") = bwr(3)("FirstName")
            TagValue("Borrower4MiddleName") = bwr(3)("MiddleName")
            TagValue("Borrower4LastName") = bwr(3)("LastName")
            bwrname(3) = bwr(3).FormattedName
            TagValue("Borrower4FormattedName") = bwrname(3)
            TagValue("Borrower4MailingAddress") = bwr(3)("MailingAddress")
            TagValue("Borrower4MailingAddress2") = bwr(3)("MailingAddress2")
            TagValue("Borrower4MailingCity") = bwr(3)("MailingCity")
            TagValue("Borrower4MailingState") = bwr(3)("MailingState")
            TagValue("Borrower4MailingCountry") = bwr(3)("MailingCountry")
            TagValue("Borrower4MailingPostalCode") = bwr(3)("MailingPostalCode")
            TagValue("Borrower4PhysicalAddress") = bwr(3)("PhysicalAddress")
            TagValue("Borrower4PhysicalAddress2") = bwr(3)("PhysicalAddress2")
            TagValue("Borrower4PhysicalCity") = bwr(3)("PhysicalCity")
            TagValue("Borrower4PhysicalState") = bwr(3)("PhysicalState")
            TagValue("Borrower4PhysicalCountry") = bwr(3)("PhysicalCountry")
            TagValue("Borrower4PhysicalPostalCode") = bwr(3)("PhysicalPostalCode")
            TagValue("Borrower4SSN") = bwr(3)("SSN")
            TagValue("Borrower4Company") = bwr(3)("Company")
            TagValue("Borrower4Notes") = bwr(3)("Notes")
            TagValue("Borrower4DayPhone") = bwr(3)("DayPhone")
            TagValue("Borrower4EveningPhone") = bwr(3)("EveningPhone")
            TagValue("Borrower4OtherPhone") = bwr(3)("OtherPhone")
            TagValue("Borrower4Fax") = bwr(3)("Fax")
            TagValue("Borrower4Email") = bwr(3)("EmailAddress")
            TagValue("Borrower4CreditScore") = bwr(3)("CreditScore")
            TagValue("Borrower4Custom1") = bwr(3)("Custom1")
            TagValue("Borrower4Custom2") = bwr(3)("Custom2")
            TagValue("Borrower4Custom3") = bwr(3)("Custom3")
            TagValue("Borrower4Custom4") = bwr(3)("Custom4")
        End If
        ' Moves the non-empty co-borrower names down so that slots 0 to j are contiguous. For
        ' example, with only borrowers 1 and 3, bwrname(2) = "B" moves to slot 1 and j ends at 1.
        ' Slot 0 is always kept, even if it is empty.
        Dim j As Integer = 0
        If Len(bwrname(1)) > 0 Then j += 1 : bwrname(j) = bwrname(1)
        If Len(bwrname(2)) > 0 Then j += 1 : bwrname(j) = bwrname(2)
        If Len(bwrname(3)) > 0 Then j += 1 : bwrname(j) = bwrname(3)
        ' Joins slots 0 to j with ", " between names and " and " before the last one: names A, B
        ' and C give "A, B and C", two names give "A and B", and one gives "A". bwrname(4) starts
        ' as Nothing, which &= treats as an empty string.
        For i = 0 To j
            If i = j And i > 0 Then
                bwrname(4) &= " and "
            ElseIf i > 0 Then
                bwrname(4) &= ", "
            End If
            bwrname(4) &= bwrname(i)
        Next
        TagValue("BorrowerAllFormattedName") = bwrname(4)

        'Lender Parameters
        TagValue("LenderCompany") = lndr("Company")
        ' Like LenderCompany on the line above, the lender tags copy lndr fields without
        ' formatting; lndr is read without a Nothing check, so a lender must be loaded.
        TagValue("LenderMailingAddress") = lndr("MailingAddress")
        TagValue("LenderMailingAddress2") = lndr("MailingAddress2")
        TagValue("LenderMailingCity") = lndr("MailingCity")
        TagValue("LenderMailingState") = lndr("MailingState")
        TagValue("LenderMailingPostalCode") = lndr("MailingPostalCode")
        TagValue("LenderMailingCountry") = lndr("MailingCountry")
        TagValue("LenderPhysicalAddress") = lndr("PhysicalAddress")
        TagValue("LenderPhysicalAddress2") = lndr("PhysicalAddress2")
        TagValue("LenderPhysicalCity") = lndr("PhysicalCity")
        TagValue("LenderPhysicalState") = lndr("PhysicalState")
        TagValue("LenderPhysicalPostalCode") = lndr("PhysicalPostalCode")
        TagValue("LenderPhysicalCountry") = lndr("PhysicalCountry")
        TagValue("LenderServicePhone") = lndr("ServicePhone")
        TagValue("LenderPayableTo") = lndr("PayableTo")
        TagValue("LenderOtherPhone") = lndr("OtherPhone")
        TagValue("LenderFax") = lndr("Fax")
        TagValue("LenderEmail") = lndr("EmailAddress")
        TagValue("LenderNotes") = lndr("Notes")
        TagValue("LenderCustom1") = lndr("Custom1")
        TagValue("LenderCustom2") = lndr("Custom2")
        TagValue("LenderCustom3") = lndr("Custom3")
        TagValue("LenderCustom4") = lndr("Custom4")

        'Date Parameters
        TagValue("Today") = FormatDateTime(Today, DateFormat.ShortDate)
        ' Both year tags come from Today, so a current year N gives ThisYear N and LastYear N - 1.
        TagValue("ThisYear") = Year(Today)
        TagValue("LastYear") = Year(Today) - 1
        ' This is the same GracePeriod used above to compute LoanNextPaymentLateDate.
        TagValue("GracePeriod") = ln.GracePeriod

        'Miscellaneous Parameters
        TagValue("tab") = "<tab>"
        ' These tags, like tab on the line above, hold fixed marker strings rather than loan data,
        ' so their values are the same on every call.
        TagValue("ldel") = "<ldel>"
        TagValue("del") = "<del>"

    End Sub

End Module
End Namespace
