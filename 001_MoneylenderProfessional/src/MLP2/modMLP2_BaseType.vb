' Enumerations shared by the MLP2 code for loans, payments, reports, network requests, templates
' and user authority. Most are Byte-backed, so their values must fit in 0 to 255. Members without
' an explicit value count up by one from the member before them. Many names also appear in the
' VersionAlpha1 namespace, sometimes with different numbers, so a number taken from one namespace
' can mean a different member in the other.
Namespace MLP2
	''' <summary>
	''' Numbering starts at 18000 and each later member adds one, so LoanObjectTypeNotSpecified is
	''' 18006.
	''' </summary>
	Public Enum ErrorNumbers
		IncorrectPassword = 18000
		ImproperLoanTypeAssignment
		UnknownTypeDuringRead
		UnknownTypeDuringWrite
		AttemptedWorkOnClosedPortfolio
		AttemptedOpenOnPortfolioNotProperlyClosed
		LoanObjectTypeNotSpecified
	End Enum

	''' <summary>
	''' Because RequestFull and RequestManyFull follow RequestMany, Recalc is 9 and CloseConnection
	''' is 13 here, against 7 and 10 in VersionAlpha1.NetworkRequestType.
	''' </summary>
	Public Enum NetworkRequestType As Byte
		Login
		Lock
		CheckLock
		Update
		Delete
		Request
		RequestMany
		RequestFull
		RequestManyFull
		Recalc
		ConfirmPresence
		SubindexRequest
		SubindexRequestFull
		CloseConnection
		FindRecords
		GetCurrentQuicknotes
	End Enum
	Public Enum MLP2BaseDataTypes
		NotInitialized
		TextDataType
		DoubleDataType
		LongDataType
		IntegerDataType
		DateTimeDataType
		BooleanType
		ImageType
		ByteType
		GrayscaleImageType
	End Enum
	''' <summary>
	''' Loan through RegularPayment have the same numbers, 0 to 14, as in
	''' VersionAlpha1.MLP2ObjectTypes; the later members continue up to LateFee at 24.
	''' </summary>
	Public Enum MLP2ObjectTypes As Byte
		Loan
		Lender
		Borrower
		Payment
		Rate
		AdditionalFee
		ThirdParty
		User
		CustomerContact
		Template
		TemplateTextBox
		TemplateLongText
		TemplateImage
		TemplateShape
		RegularPayment 'Used in aggregates only
		LenderAssociation
		CheckImage
		DocLetterImage
		DocLandscapeImage
		DocLegal14Image
		DocLegal13Image
		QuickNote 'Never written or read to file
		ExtendedLoanNotes
		LenderAssociation2
		LateFee
	End Enum
	''' <summary>
	''' Current is 0 and each late band steps up by one, so Severely_Late is 8 and FuturePayment is
	''' 9.
	''' </summary>
	Public Enum LoanStatuses As Byte
		Current			'Paid
		Due
		Late_30_Days
		Late_60_Days
		Late_90_Days
		Late_120_Days
		Late_150_Days
		Late_180_Days
		Severely_Late
		FuturePayment	'Status history only: a due date not yet reached
	End Enum
	Public Enum PaymentTypes As Byte
		Regular_Payment
		Principal_Payment
		Interest_Only_Payment
		Interest_Strict
		Principal_Disbursal_Or_Adjustment
		Amount_Due_Adjustment
		Interest_Adjustment
		Deferral_Marker
	End Enum
	''' <summary>
	''' Not Byte-backed. The first eight members have the same numbers, 0 to 7, as
	''' VersionAlpha1.ReportTypes, and the last member is 38.
	''' </summary>
	Public Enum ReportTypes
		IncomeAnalysis
		CashFlow
		PortfolioStatistics
		LoanDetail
		LoanStatusHistory
		PaymentDetailWithNotes
		SummaryOfLoans
		AmortizationSchedule
		Aging
		Receipts
		PaymentDetailNoRates
		SummaryOfLoansWithBorrower
		LoanThirdPartyDetail
		PortfolioThirdPartySummary
		LoanTotalAccounting
		PortfolioSnapshot
		AmortizationScheduleTotals
		ExtendedPaymentDetail
		ComplexIncomeAnalysis
		ComplexCashFlow
		ComplexSummaryOfLoans
		LoanYields
		CollectionsReport
		ReceivablesReport
		LoanTotals
		ComplexLoanTotals
		InvestmentAnalysis
		InterestEarned
		PaymentDue
		LoanControlReport
		Arrears
		SummaryOfLoansAccumulated
		PrincipalLedger
		BorrowerDetails
		LoanCreation
		LoanClosure
		LoanCreationCreated
		SummaryOfLoansAvailableCredit
		SummaryOfLoansDusbursalSOL
	End Enum
	Public Enum ReportSpanTypes As Byte
		OneYear
		OneMonth
		OpenToMaturation
	End Enum
	Public Enum VoucherTypes As Byte
		Individual_Payments
		Individual_Loans
		QuickNote_Letterhead
	End Enum
	Public Enum WaitIntervals As Byte
		No_AutoBackup
		Ten_Minutes
		Thirty_Minutes
		One_Hour
		Six_Hours
		Twelve_Hours
		One_Day
		Three_Days
		One_Week
	End Enum
	''' <summary>
	''' This shares member names with WaitIntervals but not all numbers: Six_Hours is 5 here and 4
	''' there, and only WaitIntervals has a zero member for no backup.
	''' </summary>
	Public Enum AutoBackupSchedules As Byte
		Five_Minutes
		Ten_Minutes
		Thirty_Minutes
		One_Hour
		Two_Hours
		Six_Hours
	End Enum

	''' <summary>
	''' Explicit values break declaration order. The resulting values are Unspecified 0, Fixed_Term
	''' 1, Fixed_Schedule 2, Variable 3, Interest_Up_Front 4 (one past Variable) and FlexiblePayment
	''' 5. The first five therefore match VersionAlpha1.LoanTypes.
	''' </summary>
	Public Enum LoanTypes As Byte
		Unspecified
		Fixed_Term
		Fixed_Schedule
		FlexiblePayment = 5
		Variable = 3
		Interest_Up_Front
	End Enum
	'The portfolio statuses classify a loan in terms of closed/open
	Public Enum LoanClosedStatuses As Byte
		Open
		Satisfied
		Unsatisfied
	End Enum
	Public Enum InterestTypes As Byte
		Annual_Rate
		Percent_of_Outstanding_Principal
		Percent_of_Initial_Principal
	End Enum

	Public Enum PaymentSchedules As Byte
		Daily
		Weekly
		Biweekly
		Semimonthly
		Monthly
		Bimonthly
		Quarterly
		Semiannually
		Anually
	End Enum

	Public Enum DelayModes As Byte
		After_Last_Payment
		Before_Next_Payment
	End Enum

	Public Enum LoanModes As Byte
		Normal
		Forced_Interest_Only
		Interest_Is_Amount_Due
	End Enum

	Public Enum PrepaymentPenaltyTypes As Byte
		Interest_for_X_Interest_Periods
		Interest_for_X_Days
		Percent_of_Outstanding_Principal
		Percent_of_Excess_Payments
		Fixed_Cash_Amount
		Rule_of_78s
	End Enum

	Public Enum Form1098AddressSources As Byte
		BorrowerPhysicalAddress
		BorrowerMailingAddress
		LoanCollateralDescription
	End Enum

	Public Enum Form1098OriginationDates As Byte
		LoanCreationDate
		LoanFirstInterestDate
		LoanCustom1
		LoanCustom2
	End Enum

	Public Enum FormModes
		ViewOnly = 0
		ReturnValue = 1
	End Enum

	Public Enum PaperTypes
		Letter
		Legal_14
		Legal_13
		Custom
	End Enum

	Public Enum TemplateShapeType As Byte
		Rectangle
		Oval
		Rounded_Rectangle
		Line
	End Enum

	Public Enum TemplateTypes As Byte
		LoanNoticeToPrimary = 0
		LoanNoticeToSecond = 1
		LoanNoticeToThird = 2
		LoanNoticeToFourth = 3
		LoanNoticeToAll = 4
		LoanReport = 5
		LenderReport = 6
		UsageReport = 7
	End Enum

	''' <summary>
	''' Only 20, 21 and 31 are defined, matching the same names in VersionAlpha1, and there is no
	''' zero member, so a default-initialized value equals none of them.
	''' </summary>
	Public Enum UserAuthorityTypes As Byte
		ReadOnlyNormal = 20
		Normal = 21
		Advanced = 31
	End Enum

	Public Enum WizardResponses
		Complete
		Incomplete
		Cancelled
	End Enum

	''' <summary>
	''' For processing returns from PortfolioOpen call
	''' </summary>
	Public Enum PortfolioOpenReturnValues
		'Successfully open with existing restore work
		OpenedExisting = 0
		'Opening a new portfolio instance
		OpenedNew
		'Cannot open, locked (by self - recover, or by other user)
		FileLocked
		'attempt was a self-cancel
		InvalidPassword
		'Opened, but restore is recommended
		RestoreRecommended
		'Some problem
		GeneralError
	End Enum

End Namespace
