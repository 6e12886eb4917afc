' Builds the full catalog of tags that template text can use. It replaces the module-level colTags
' collection with a fresh one and registers each tag by name with a user-facing description. Plain
' data tags go through AddTag. Tags whose values need a calculation go through AddPrecomputedTag,
' which also receives a delegate to the method that computes them. The extended-note descriptions
' read labels from frm.pfl.phHeader, so that object must be loaded before this runs. The routine
' ends by resetting QandA to an empty array.
Namespace MLP2
Partial Public Module TemplateText

#Region "Tag Management"
    ''' <summary>
    ''' Call this before anything reads colTags or QandA. Both are replaced rather than appended to,
    ''' so a second call discards what was registered or stored before and rebuilds the list. Tags
    ''' therefore never pile up as duplicates across repeated calls. To add a tag, add one call here
    ''' in the group it belongs to. Plain values use AddTag; values that need their own calculation
    ''' use AddPrecomputedTag with a matching Compute method.
    ''' </summary>
    Public Sub InitializeTags()
        ' Assigning a new Collection drops every earlier entry. Microsoft.VisualBasic.Collection
        ' keeps items in insertion order, so enumerating colTags yields the tags in the order of
        ' the calls below. That order is loan fields, then year, payoff, payment and fee tags,
        ' then borrowers, lender and general tags.
        colTags = New Collection
        ' Arguments are the tag name first and the description second. Keep that order when adding
        ' a tag: both are string literals here, so swapping them compiles without any warning.
        AddTag("LoanAccountNumber", "The account number associated with the loan.")
        AddTag("LoanBalance", "The current balance on the loan account.")
        AddTag("LoanStatus", "A formatted string showing the status for the account (Due, 30 Days Late, etc.)")
        AddTag("LoanClosed", "'Closed' or 'Open' for this loan.")
        AddTag("LoanType", "Formatted string 'Fixed Term', 'Fixed Payment', or 'Interest Up Front'")
        AddTag("LoanOpenDate", "Date the loan was created.")
        AddTag("LoanCloseDate", "Date the loan was closed, blank if loan is open.")
        AddTag("LoanPrincipalRepaid", "Amoount of principal credited to the loan since opening.")
        AddTag("LoanInterestRepaid", "Amount of interest repaid since the loan was opened.")
        AddTag("LoanInterestAssessed", "Amount of interest applied to the loan since opened.")
        AddTag("LoanInitialRate", "First interest rate of the loan.")
        AddTag("LoanCurrentRate", "Interest rate on the loan as and annual interest rate.")
        AddTag("LoanCurrentDailyRate", "Interest rate on the loan as a daily interest rate.")
        AddTag("LoanRegularPayment", "The regular payment amount for this loan.")
        AddTag("LoanPrincipal", "The dollar amount initially owed on the loan.")
        AddTag("LoanSimpleInterest", "'Simple' if this loan uses simple interest, otherwise blank.")
        AddTag("LoanBalloon", "'Balloon' if a balloon payment is due, otherwise blank.")
        AddTag("LoanBalloonDate", "Date the balloon payment is due.")
        AddTag("LoanBalloonAmount", "Amount due as a balloon payment.")
        AddTag("LoanPaymentCount", "The total number of payments due over the life of the loan.")
        AddTag("LoanPaymentFrequency", "A formatted string describing the frequency that payments are due on this loan.")
        AddTag("LoanCompoundFrequency", "A formatted string describing the frequency that interest applies to this loan.")
        AddTag("LoanAmountDue", "The amount due for the current payment cycle.")
        AddTag("LoanAbsoluteAmountDue", "The actual amount due ignoring the regular payment amount.")
        AddTag("LoanAmountDueIfLate", "The amount due for the current payment cycle plus a late fee.")
        AddTag("LoanAmountPastDue", "The amount due as of the last payment cycle.")
        AddTag("LoanChargeOffAmount", "The amount charged off on this loan")
        AddTag("LoanComputationDate", "The date when the loan data was last computed.")
        AddTag("LoanLateFee", "A formatted representation of the late payment fee")
        AddTag("LoanFirstPaymentDate", "The date when the first payment is due.")
        AddTag("LoanNextPaymentDate", "The date when the next payment is due.")
        AddTag("LoanFinalPaymentDate", "The date of the final payment on the account.")
        AddTag("LoanNextPaymentLateDate", "The date when the next payment will have incurred a late fee.")
        AddTag("LoanNextPaymentNumber", "The number of the payment due")
        ' From here through LoanCustom2, most calls pass an empty description. They go through the
        ' same AddTag call as the described tags, just without explanatory text.
        AddTag("LoanMostRecentPaymentDate", "")
        AddTag("LoanMaturationDate", "")
        AddTag("LoanFirstInterestDate", "")
        AddTag("LoanCompoundWithPayment", "")
        AddTag("LoanSeparateLateFees", "")
        AddTag("LoanCheckNumber", "")
        AddTag("LoanCheckIssueDate", "")
        AddTag("LoanNotes", "")
        AddTag("LoanCycle", "")
        ' The LoanM2 tags share a prefix. LoanM2OldAccountNumber and LoanM2FirstDelinquency are
        ' the only ones in that group given a description.
        AddTag("LoanM2SecondaryAgency", "")
        AddTag("LoanM2SecondaryAgencyAccount", "")
        AddTag("LoanM2MortgageID", "")
        AddTag("LoanIsDeferred", "")
        AddTag("LoanDeferredDate", "")
        AddTag("LoanM2PortfolioType", "")
        AddTag("LoanM2AccountType", "")
        AddTag("LoanM2PaymentReceived", "")
        AddTag("LoanM2OldAccountNumber", "Previous account number, pending the next Metro2 report")
        AddTag("LoanM2AccountStatusCode", "")
        AddTag("LoanM2SpecialComment", "")
        AddTag("LoanM2ComplianceCondition", "")
        AddTag("LoanM2FirstDelinquency", "Date when the loan first became delinquent.")
        AddTag("LoanCustom1", "")
        AddTag("LoanCustom2", "")
        AddTag("LoanCollateral", "A description of the collateral held against the loan.")
        AddTag("LoanLateFees", "The unpaid late fees on this loan.")
        ' Tags with Todays in the name pair with a tag that lacks it: LoanLateFees with
        ' LoanTodaysLateFees, LoanBalance with LoanTodaysBalance, and LoanOtherFees with
        ' LoanTodaysOtherFees. Per their descriptions, the Todays variant stops at the last
        ' computation date, while its partner can include amounts that fall due later.
        AddTag("LoanTodaysLateFees", "The unpaid late fees as of the date this loan was last computed.")
        AddTag("LoanTodaysBalance", "The balance as of the date this loan was last computed, excluding payments applied in the future.")
        AddTag("LoanTodaysOtherFees", "Total unpaid other/escrow charges due as of last computation.")
        AddTag("LoanOtherFees", "Total unapid other/escrow charges including fees due in the future.")
        AddTag("LoanPointsPaid", "Points paid when the loan was created.")
        ' LoanTotalDue, LoanDueInterest and LoanDuePrincipal are plain tags with no computing
        ' method attached. Their descriptions define them from other amounts (principal, interest,
        ' fees, the regular payment), but nothing here ties them to those tags.
        AddTag("LoanTotalDue", "Sum of principal, interest, and fees as of the current due date.")
        AddTag("LoanOriginationFees", "Any principal adjustments matching the origination settings for the Loan Control Report")
        AddTag("LoanDueInterest", "The amount of unpaid interest on a loan as of the next payment date.")
        AddTag("LoanDuePrincipal", "The difference of the regular payment amount and the amount from LoanDueInterest")
        ' These ten descriptions are built by string concatenation when InitializeTags runs,
        ' reading the labels LXNote0 through LXNote9 from frm.pfl.phHeader. For example, a label
        ' of Vehicle VIN yields the description: The contents of the 'Vehicle VIN' field. If a
        ' label is renamed later, the stored text keeps the old label until InitializeTags is
        ' called again. If frm, frm.pfl or phHeader is Nothing at that point, the member access
        ' throws NullReferenceException, and every tag after this line is never added.
        AddTag("LoanExtendedNote0", "The contents of the '" & frm.pfl.phHeader.LXNote0 & "' field")
        AddTag("LoanExtendedNote1", "The contents of the '" & frm.pfl.phHeader.LXNote1 & "' field")
        AddTag("LoanExtendedNote2", "The contents of the '" & frm.pfl.phHeader.LXNote2 & "' field")
        AddTag("LoanExtendedNote3", "The contents of the '" & frm.pfl.phHeader.LXNote3 & "' field")
        AddTag("LoanExtendedNote4", "The contents of the '" & frm.pfl.phHeader.LXNote4 & "' field")
        AddTag("LoanExtendedNote5", "The contents of the '" & frm.pfl.phHeader.LXNote5 & "' field")
        AddTag("LoanExtendedNote6", "The contents of the '" & frm.pfl.phHeader.LXNote6 & "' field")
        AddTag("LoanExtendedNote7", "The contents of the '" & frm.pfl.phHeader.LXNote7 & "' field")
        AddTag("LoanExtendedNote8", "The contents of the '" & frm.pfl.phHeader.LXNote8 & "' field")
        AddTag("LoanExtendedNote9", "The contents of the '" & frm.pfl.phHeader.LXNote9 & "' field")

        ' AddPrecomputedTag receives a delegate made with AddressOf. The Compute method is only
        ' referenced here, not called, so any cost or failure inside it shows up when the delegate
        ' is invoked, not during initialization. Each Compute method must match the delegate type
        ' AddPrecomputedTag expects, and the compiler checks this. These ten year tags come as
        ' five YTD/LastYear pairs, and each half has its own method.
        AddPrecomputedTag("LoanInterestPaidYTD", "", AddressOf ComputeInterestYTD)
        AddPrecomputedTag("LoanInterestPaidLastYear", "", AddressOf ComputeInterestLastYear)
        ' Per their descriptions, the points tags count only when the loan's OpenDate falls in the
        ' named calendar year. The interest, principal and total tags around them carry no such
        ' stated condition.
        AddPrecomputedTag("LoanPointsPaidYTD", "Points paid on loan if OpenDate is within current calendar year", AddressOf ComputePointsYTD)
        AddPrecomputedTag("LoanPointsPaidLastYear", "Points paid on loan if OpenDate is within last calendar year", AddressOf ComputePointsLastYear)
        ' The combined interest-and-points tags get their own Compute methods. Nothing here links
        ' them to the separate interest and points tags above, so a change to either calculation
        ' must be matched by hand in the combined one to keep the figures consistent.
        AddPrecomputedTag("LoanInterestAndPointsPaidYTD", "Sum of interest and applicable points paid this year", AddressOf ComputeInterestAndPointsYTD)
        AddPrecomputedTag("LoanInterestAndPointsPaidLastYear", "Sum of interest and applicable points paid last year", AddressOf ComputeInterestAndPointsLastYear)
        AddPrecomputedTag("LoanPrincipalPaidYTD", "", AddressOf ComputePrincipalYTD)
        AddPrecomputedTag("LoanPrincipalPaidLastYear", "", AddressOf ComputePrincipalLastYear)
        AddPrecomputedTag("LoanTotalPaidYTD", "", AddressOf ComputeTotalYTD)
        AddPrecomputedTag("LoanTotalPaidLastYear", "", AddressOf ComputeTotalLastYear)

        ' The payoff tags come in Dates/Amounts pairs meant to be used side by side, as their
        ' descriptions say. Each half has its own Compute method, so the two must produce lists of
        ' the same length in the same order, or the dates and amounts will not line up in the
        ' printed text.
        AddPrecomputedTag("LoanPayoffTenDaysDates", "List of the next ten days for use with the <LoanPayoffTenDaysAmounts> tag.", AddressOf ComputePayoffTenDaysDate)
        AddPrecomputedTag("LoanPayoffTenDaysAmounts", "List of the payoff amounts corresponding to the dates in the <LoanPayoffTenDaysDates> tag.", AddressOf ComputePayoffTenDaysAmounts)
        ' This pair follows the same pattern as the ten-day pair. Per the description, it holds
        ' two dates, one week and two weeks out, each with a matching payoff amount.
        AddPrecomputedTag("LoanPayoffTwoDaysDates", "Dates for one week and two weeks from today for use with the <LoanPayoffTwoDaysAmounts> tag.", AddressOf ComputePayoffTwoDaysDate)
        AddPrecomputedTag("LoanPayoffTwoDaysAmounts", "List of the payoff amounts corresponding to the dates in the <LoanPayoffTwoDaysDates> tag.", AddressOf ComputePayoffTwoDaysAmounts)

        ' The recent-payment tags come in four sets, numbered 1, 2, 5 and All. Each set has the
        ' same seven fields, giving 28 tags, and every one has its own Compute method. A new field
        ' therefore needs a new tag and method in each of the four sets.
        AddPrecomputedTag("LoanRecentPayment1DateApplied", "", AddressOf ComputeRecentPayment1DateApplied)
        AddPrecomputedTag("LoanRecentPayment1DateReceived", "", AddressOf ComputeRecentPayment1DateReceived)
        AddPrecomputedTag("LoanRecentPayment1Amount", "", AddressOf ComputeRecentPayment1Amount)
        AddPrecomputedTag("LoanRecentPayment1Principal", "", AddressOf ComputeRecentPayment1Principal)
        AddPrecomputedTag("LoanRecentPayment1Interest", "", AddressOf ComputeRecentPayment1Interest)
        AddPrecomputedTag("LoanRecentPayment1LateFees", "", AddressOf ComputeRecentPayment1LateFees)
        AddPrecomputedTag("LoanRecentPayment1OtherFees", "", AddressOf ComputeRecentPayment1OtherFees)
        AddPrecomputedTag("LoanRecentPayment2DateApplied", "", AddressOf ComputeRecentPayment2DateApplied)
        AddPrecomputedTag("LoanRecentPayment2DateReceived", "", AddressOf ComputeRecentPayment2DateReceived)
        AddPrecomputedTag("LoanRecentPayment2Amount", "", AddressOf ComputeRecentPayment2Amount)
        AddPrecomputedTag("LoanRecentPayment2Principal", "", AddressOf ComputeRecentPayment2Principal)
        AddPrecomputedTag("LoanRecentPayment2Interest", "", AddressOf ComputeRecentPayment2Interest)
        AddPrecomputedTag("LoanRecentPayment2LateFees", "", AddressOf ComputeRecentPayment2LateFees)
        AddPrecomputedTag("LoanRecentPayment2OtherFees", "", AddressOf ComputeRecentPayment2OtherFees)
        AddPrecomputedTag("LoanRecentPayment5DateApplied", "", AddressOf ComputeRecentPayment5DateApplied)
        AddPrecomputedTag("LoanRecentPayment5DateReceived", "", AddressOf ComputeRecentPayment5DateReceived)
        AddPrecomputedTag("LoanRecentPayment5Amount", "", AddressOf ComputeRecentPayment5Amount)
        AddPrecomputedTag("LoanRecentPayment5Principal", "", AddressOf ComputeRecentPayment5Principal)
        AddPrecomputedTag("LoanRecentPayment5Interest", "", AddressOf ComputeRecentPayment5Interest)
        AddPrecomputedTag("LoanRecentPayment5LateFees", "", AddressOf ComputeRecentPayment5LateFees)
        AddPrecomputedTag("LoanRecentPayment5OtherFees", "", AddressOf ComputeRecentPayment5OtherFees)
        ' The All set uses the same seven field suffixes as the numbered sets, each wired to its
        ' own method.
        AddPrecomputedTag("LoanRecentPaymentAllDateApplied", "", AddressOf ComputeRecentPaymentAllDateApplied)
        AddPrecomputedTag("LoanRecentPaymentAllDateReceived", "", AddressOf ComputeRecentPaymentAllDateReceived)
        AddPrecomputedTag("LoanRecentPaymentAllAmount", "", AddressOf ComputeRecentPaymentAllAmount)
        AddPrecomputedTag("LoanRecentPaymentAllPrincipal", "", AddressOf ComputeRecentPaymentAllPrincipal)
        AddPrecomputedTag("LoanRecentPaymentAllInterest", "", AddressOf ComputeRecentPaymentAllInterest)
        AddPrecomputedTag("LoanRecentPaymentAllLateFees", "", AddressOf ComputeRecentPaymentAllLateFees)
        AddPrecomputedTag("LoanRecentPaymentAllOtherFees", "", AddressOf ComputeRecentPaymentAllOtherFees)

        ' The amortization summary is precomputed through ComputeAmortizedSummary. The two totals
        ' registered right after it use plain AddTag with no computing method attached, even
        ' though their descriptions refer to the same amortization schedule.
        AddPrecomputedTag("LoanAmortizationSummary", "A listing of the different payments due over the life of the loan.  'X payments of $y.yy starting on dd/dd/dddd, One payment of $z.zz on mm/mm/mmmm'", AddressOf ComputeAmortizedSummary)
        AddTag("LoanAmortizedTotal", "Total amount to be paid according to the amortization schedule.")
        AddTag("LoanAmortizedInterest", "The amount of computed interest to be paid according to the amortization schedule.")
        ' The recent-fee tags cover four positions, from 1 (most recent) to 4 (fourth most
        ' recent). Each position has six fields (date, amount and four custom texts), making 24
        ' tags, each with its own Compute method.
        AddPrecomputedTag("LoanRecentFee1Date", "The date of the most recent fee on the loan", AddressOf ComputeRecentFee1Date)
        AddPrecomputedTag("LoanRecentFee1Amount", "The amount of the most recent fee on the loan", AddressOf ComputeRecentFee1Amount)
        AddPrecomputedTag("LoanRecentFee1Custom1", "The text in the Custom1 field of the most recent fee", AddressOf ComputeRecentFee1Custom1)
        AddPrecomputedTag("LoanRecentFee1Custom2", "The text in the Custom2 field of the most recent fee", AddressOf ComputeRecentFee1Custom2)
        AddPrecomputedTag("LoanRecentFee1Custom3", "The text in the Custom3 field of the most recent fee", AddressOf ComputeRecentFee1Custom3)
        AddPrecomputedTag("LoanRecentFee1Custom4", "The text in the Custom4 field of the most recent fee", AddressOf ComputeRecentFee1Custom4)
        AddPrecomputedTag("LoanRecentFee2Date", "The date of the second most recent fee on the loan", AddressOf ComputeRecentFee2Date)
        AddPrecomputedTag("LoanRecentFee2Amount", "The amount of the second most recent fee on the loan", AddressOf ComputeRecentFee2Amount)
        AddPrecomputedTag("LoanRecentFee2Custom1", "The text in the Custom1 field of the second most recent fee", AddressOf ComputeRecentFee2Custom1)
        AddPrecomputedTag("LoanRecentFee2Custom2", "The text in the Custom2 field of the second most recent fee", AddressOf ComputeRecentFee2Custom2)
        AddPrecomputedTag("LoanRecentFee2Custom3", "The text in the Custom3 field of the second most recent fee", AddressOf ComputeRecentFee2Custom3)
        AddPrecomputedTag("LoanRecentFee2Custom4", "The text in the Custom4 field of the second most recent fee", AddressOf ComputeRecentFee2Custom4)
        AddPrecomputedTag("LoanRecentFee3Date", "The date of the third most recent fee on the loan", AddressOf ComputeRecentFee3Date)
        AddPrecomputedTag("LoanRecentFee3Amount", "The amount of the third most recent fee on the loan", AddressOf ComputeRecentFee3Amount)
        AddPrecomputedTag("LoanRecentFee3Custom1", "The text in the Custom1 field of the third most recent fee", AddressOf ComputeRecentFee3Custom1)
        AddPrecomputedTag("LoanRecentFee3Custom2", "The text in the Custom2 field of the third most recent fee", AddressOf ComputeRecentFee3Custom2)
        AddPrecomputedTag("LoanRecentFee3Custom3", "The text in the Custom3 field of the third most recent fee", AddressOf ComputeRecentFee3Custom3)
        AddPrecomputedTag("LoanRecentFee3Custom4", "The text in the Custom4 field of the third most recent fee", AddressOf ComputeRecentFee3Custom4)
        AddPrecomputedTag("LoanRecentFee4Date", "The date of the fourth most recent fee on the loan", AddressOf ComputeRecentFee4Date)
        AddPrecomputedTag("LoanRecentFee4Amount", "The amount of the fourth most recent fee on the loan", AddressOf ComputeRecentFee4Amount)
        AddPrecomputedTag("LoanRecentFee4Custom1", "The text in the Custom1 field of the fourth most recent fee", AddressOf ComputeRecentFee4Custom1)
        AddPrecomputedTag("LoanRecentFee4Custom2", "The text in the Custom2 field of the fourth most recent fee", AddressOf ComputeRecentFee4Custom2)
        AddPrecomputedTag("LoanRecentFee4Custom3", "The text in the Custom3 field of the fourth most recent fee", AddressOf ComputeRecentFee4Custom3)
        AddPrecomputedTag("LoanRecentFee4Custom4", "The text in the Custom4 field of the fourth most recent fee", AddressOf ComputeRecentFee4Custom4)

        ' The four borrower blocks use the same 29 field suffixes in the same order under the
        ' prefixes Borrower1 through Borrower4, for 116 tags in all. Only Borrower1's descriptions
        ' say primary borrower; the other blocks use generic wording. Adding a borrower field
        ' means adding it to each of the four blocks.
        AddTag("Borrower1FirstName", "The primary borrower's first name.")
        AddTag("Borrower1MiddleName", "The primary borrower's middle name.")
        AddTag("Borrower1LastName", "The primary borrower's last name.")
        AddTag("Borrower1FormattedName", "The formatted 'Name' of the primary borrower, using an optimized combination of First Name, Last Name, and Company.")
        AddTag("Borrower1MailingAddress", "The primary borrower's mailing address, line 1.")
        AddTag("Borrower1MailingAddress2", "The primary borrower's mailing address, line 2.")
        AddTag("Borrower1MailingCity", "The primary borrower's mailing city.")
        AddTag("Borrower1MailingState", "The primary borrower's mailing state.")
        AddTag("Borrower1MailingCountry", "The primary borrower's mailing country.")
        AddTag("Borrower1MailingPostalCode", "The primary borrower's mailing postal code.")
        AddTag("Borrower1PhysicalAddress", "The primary borrower's physical address, line 1.")
        AddTag("Borrower1PhysicalAddress2", "The primary borrower's physical address, line 2.")
        AddTag("Borrower1PhysicalCity", "The primary borrower's physical city.")
        AddTag("Borrower1PhysicalState", "The primary borrower's physical state.")
        AddTag("Borrower1PhysicalCountry", "The primary borrower's physical country.")
        AddTag("Borrower1PhysicalPostalCode", "The primary borrower's physical postal code.")
        AddTag("Borrower1SSN", "The primary borrower's social security number / tax id.")
        AddTag("Borrower1Company", "The primary borrower's company.")
        AddTag("Borrower1Notes", "The contents of the Notes field for the primary borrower.")
        AddTag("Borrower1DayPhone", "The primary borrower's daytime phone number.")
        AddTag("Borrower1EveningPhone", "The primary borrower's evening phone number.")
        AddTag("Borrower1OtherPhone", "An alternate phone number for the primary borrower.")
        AddTag("Borrower1Fax", "The primary borrower's fax number.")
        AddTag("Borrower1Email", "The primary borrower's email address.")
        AddTag("Borrower1CreditScore", "The primary borrower's credit score.")
        AddTag("Borrower1Custom1", "Contents of the Custom1 field for the primary borrower.")
        AddTag("Borrower1Custom2", "Contents of the Custom2 field for the primary borrower.")
        AddTag("Borrower1Custom3", "Contents of the Custom3 field for the primary borrower.")
        AddTag("Borrower1Custom4", "Contents of the Custom4 field for the primary borrower.")

        ' Same 29 suffixes as Borrower1, in the same order; only the descriptions are reworded.
        AddTag("Borrower2FirstName", "The borrower's first name.")
        AddTag("Borrower2MiddleName", "The borrower's middle name.")
        AddTag("Borrower2LastName", "The borrower's last name.")
        AddTag("Borrower2FormattedName", "The formatted 'Name', using an optimized combination of First, Last, and Company.")

        AddTag("Borrower2MailingAddress", "The borrower's mailing address, line 1.")
        AddTag("Borrower2MailingAddress2", "The borrower's mailing address, line 2.")
        AddTag("Borrower2MailingCity", "The borrower's mailing city.")
        AddTag("Borrower2MailingState", "The borrower's mailing state.")
        AddTag("Borrower2MailingCountry", "The borrower's mailing country.")
        AddTag("Borrower2MailingPostalCode", "The borrower's mailing postal code.")
        AddTag("Borrower2PhysicalAddress", "The borrower's physical address, line 1.")
        AddTag("Borrower2PhysicalAddress2", "The borrower's physical address, line 2.")
        AddTag("Borrower2PhysicalCity", "The borrower's physical city.")
        AddTag("Borrower2PhysicalState", "The borrower's physical state.")
        AddTag("Borrower2PhysicalCountry", "The borrower's physical country.")
        AddTag("Borrower2PhysicalPostalCode", "The borrower's physical postal code.")
        AddTag("Borrower2SSN", "The borrower's social security number / tax id.")
        AddTag("Borrower2Company", "The borrower's company.")
        AddTag("Borrower2Notes", "The contents of the Notes field for this borrower.")
        AddTag("Borrower2DayPhone", "The borrower's daytime phone number.")
        AddTag("Borrower2EveningPhone", "The borrower's evening phone number.")
        AddTag("Borrower2OtherPhone", "An alternate phone number for this borrower.")
        AddTag("Borrower2Fax", "The borrower's fax number.")
        AddTag("Borrower2Email", "The borrower's email address.")
        AddTag("Borrower2CreditScore", "The borrower's credit score.")
        AddTag("Borrower2Custom1", "Contents of the Custom1 field for this borrower.")
        AddTag("Borrower2Custom2", "Contents of the Custom2 field for this borrower.")
        AddTag("Borrower2Custom3", "Contents of the Custom3 field for this borrower.")
        AddTag("Borrower2Custom4", "Contents of the Custom4 field for this borrower.")

        ' Same 29 suffixes and order as the blocks above.
        AddTag("Borrower3FirstName", "The borrower's first name.")
        AddTag("Borrower3MiddleName", "The borrower's middle name.")
        AddTag("Borrower3LastName", "The borrower's last name.")
        AddTag("Borrower3FormattedName", "The formatted 'Name', using an optimized combination of First, Last, and Company.")

        AddTag("Borrower3MailingAddress", "The borrower's mailing address, line 1.")
        AddTag("Borrower3MailingAddress2", "The borrower's mailing address, line 2.")
        AddTag("Borrower3MailingCity", "The borrower's mailing city.")
        AddTag("Borrower3MailingState", "The borrower's mailing state.")
        AddTag("Borrower3MailingCountry", "The borrower's mailing country.")
        AddTag("Borrower3MailingPostalCode", "The borrower's mailing postal code.")
        AddTag("Borrower3PhysicalAddress", "The borrower's physical address, line 1.")
        AddTag("Borrower3PhysicalAddress2", "The borrower's physical address, line 2.")
        AddTag("Borrower3PhysicalCity", "The borrower's physical city.")
        AddTag("Borrower3PhysicalState", "The borrower's physical state.")
        AddTag("Borrower3PhysicalCountry", "The borrower's physical country.")
        AddTag("Borrower3PhysicalPostalCode", "The borrower's physical postal code.")
        AddTag("Borrower3SSN", "The borrower's social security number / tax id.")
        AddTag("Borrower3Company", "The borrower's company.")
        AddTag("Borrower3Notes", "The contents of the Notes field for this borrower.")
        AddTag("Borrower3DayPhone", "The borrower's daytime phone number.")
        AddTag("Borrower3EveningPhone", "The borrower's evening phone number.")
        AddTag("Borrower3OtherPhone", "An alternate phone number for this borrower.")
        AddTag("Borrower3Fax", "The borrower's fax number.")
        AddTag("Borrower3Email", "The borrower's email address.")
        AddTag("Borrower3CreditScore", "The borrower's credit score.")
        AddTag("Borrower3Custom1", "Contents of the Custom1 field for this borrower.")
        AddTag("Borrower3Custom2", "Contents of the Custom2 field for this borrower.")
        AddTag("Borrower3Custom3", "Contents of the Custom3 field for this borrower.")
        AddTag("Borrower3Custom4", "Contents of the Custom4 field for this borrower.")

        ' Same 29 suffixes and order as the blocks above; this is the last numbered borrower block
        ' registered.
        AddTag("Borrower4FirstName", "The borrower's first name.")
        AddTag("Borrower4MiddleName", "The borrower's middle name.")
        AddTag("Borrower4LastName", "The borrower's last name.")
        AddTag("Borrower4FormattedName", "The formatted 'Name', using an optimized combination of First, Last, and Company.")
        AddTag("Borrower4MailingAddress", "The borrower's mailing address, line 1.")
        AddTag("Borrower4MailingAddress2", "The borrower's mailing address, line 2.")
        AddTag("Borrower4MailingCity", "The borrower's mailing city.")
        AddTag("Borrower4MailingState", "The borrower's mailing state.")
        AddTag("Borrower4MailingCountry", "The borrower's mailing country.")
        AddTag("Borrower4MailingPostalCode", "The borrower's mailing postal code.")
        AddTag("Borrower4PhysicalAddress", "The borrower's physical address, line 1.")
        AddTag("Borrower4PhysicalAddress2", "The borrower's physical address, line 2.")
        AddTag("Borrower4PhysicalCity", "The borrower's physical city.")
        AddTag("Borrower4PhysicalState", "The borrower's physical state.")
        AddTag("Borrower4PhysicalCountry", "The borrower's physical country.")
        AddTag("Borrower4PhysicalPostalCode", "The borrower's physical postal code.")
        AddTag("Borrower4SSN", "The borrower's social security number / tax id.")
        AddTag("Borrower4Company", "The borrower's company.")
        AddTag("Borrower4Notes", "The contents of the Notes field for this borrower.")
        AddTag("Borrower4DayPhone", "The borrower's daytime phone number.")
        AddTag("Borrower4EveningPhone", "The borrower's evening phone number.")
        AddTag("Borrower4OtherPhone", "An alternate phone number for this borrower.")
        AddTag("Borrower4Fax", "The borrower's fax number.")
        AddTag("Borrower4Email", "The borrower's email address.")
        AddTag("Borrower4CreditScore", "The borrower's credit score.")
        AddTag("Borrower4Custom1", "Contents of the Custom1 field for this borrower.")
        AddTag("Borrower4Custom2", "Contents of the Custom2 field for this borrower.")
        AddTag("Borrower4Custom3", "Contents of the Custom3 field for this borrower.")
        AddTag("Borrower4Custom4", "Contents of the Custom4 field for this borrower.")

        ' This tag stands apart from the numbered blocks. Per its description, it covers every
        ' borrower on the loan rather than one fixed slot, so it is not limited to the four
        ' prefixes above.
        AddTag("BorrowerAllFormattedName", "A formatted list of all names for every borrower associated with a loan.")


        ' All 23 lender tags have empty descriptions. Unlike the borrower blocks, the mailing and
        ' physical groups list PostalCode before Country. This changes only their position within
        ' colTags.
        AddTag("LenderCompany", "")
        AddTag("LenderMailingAddress", "")
        AddTag("LenderMailingAddress2", "")
        AddTag("LenderMailingCity", "")
        AddTag("LenderMailingState", "")
        AddTag("LenderMailingPostalCode", "")
        AddTag("LenderMailingCountry", "")
        AddTag("LenderPhysicalAddress", "")
        AddTag("LenderPhysicalAddress2", "")
        AddTag("LenderPhysicalCity", "")
        AddTag("LenderPhysicalState", "")
        AddTag("LenderPhysicalPostalCode", "")
        AddTag("LenderPhysicalCountry", "")
        ' The lender group has LenderServicePhone and LenderPayableTo in place of the borrowers'
        ' day and evening phones. It also has no name fields, SSN or credit score, so its suffixes
        ' do not mirror the borrower blocks.
        AddTag("LenderServicePhone", "")
        AddTag("LenderPayableTo", "")
        AddTag("LenderOtherPhone", "")
        AddTag("LenderFax", "")
        AddTag("LenderEmail", "")
        AddTag("LenderNotes", "")
        AddTag("LenderCustom1", "")
        AddTag("LenderCustom2", "")
        AddTag("LenderCustom3", "")
        AddTag("LenderCustom4", "")

        ' Today, ThisYear and LastYear are general tags not tied to a loan or person. They are
        ' plain AddTag entries, separate from the precomputed YTD and LastYear loan tags
        ' registered earlier.
        AddTag("Today", "Statement / Printing Date")
        AddTag("ThisYear", "The Current Year")
        AddTag("LastYear", "The Previous Year")
        AddTag("GracePeriod", "The number of days of the grace period")
        ' tab, del and ldel are the only lowercase tag names registered here. Per their
        ' descriptions, they act on the surrounding template text instead of supplying a data
        ' value.
        AddTag("tab", "This tag is replaced by the actual tab character when printing the template")
        AddTag("del", "This tag will remove the immediately succeeding character from the text in the text box.")
        AddTag("ldel", "This tag will remove the immediately preceeding character from the text in the text box.")

        ' ReDim without Preserve throws away any earlier QandA contents and creates an empty
        ' two-dimensional array. The first dimension runs 0 to 2 (three rows) and the second runs
        ' 0 to -1 (no columns), so QandA.Length is 3 × 0 = 0. ReDim Preserve may only resize the
        ' last dimension, so keeping the entry count in the second dimension lets later code grow
        ' it. For example, ReDim Preserve QandA(2, 0) yields three slots holding one entry.
        ReDim QandA(2, -1)
    End Sub


#End Region

End Module
End Namespace
