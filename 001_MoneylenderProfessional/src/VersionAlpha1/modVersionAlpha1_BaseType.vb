' Enumerations parallel to the MLP2 set, using the same names but with fewer members in several of
' them. Where names are shared the numbers often differ, as in NetworkRequestType and the zero
' value of LoanStatuses. Casting a value from one namespace's enum to the other's can therefore
' land on a different member.
Namespace VersionAlpha1
	Public Enum AutoBackupSchedules As Byte
		Five_Minutes
		Ten_Minutes
		Thirty_Minutes
		One_Hour
		Two_Hours
		Six_Hours
	End Enum

	Public Enum ErrorNumbers
		IncorrectPassword = 18000
		ImproperLoanTypeAssignment
		UnknownTypeDuringRead
		UnknownTypeDuringWrite
		AttemptedWorkOnClosedPortfolio
		AttemptedOpenOnPortfolioNotProperlyClosed
		LoanObjectTypeNotSpecified
	End Enum

	Public Enum FormModes
		ViewOnly = 0
		ReturnValue = 1
	End Enum

	Public Enum LoanStatuses As Byte
		Paid
		Due
		Late_30_Days
		Late_60_Days
		Late_90_Days
		Late_120_Days
		Late_150_Days
		Late_180_Days
		Severely_Late
	End Enum

	''' <summary>
	''' Plain sequential values 0 to 4; MLP2.LoanTypes keeps these same five numbers and adds
	''' FlexiblePayment as 5.
	''' </summary>
	Public Enum LoanTypes As Byte
		Unspecified
		Fixed_Term
		Fixed_Schedule
		Variable
		Interest_Up_Front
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
	End Enum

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
		RegularPayment
	End Enum

	''' <summary>
	''' Recalc is 7, ConfirmPresence 8, SubindexRequest 9 and CloseConnection 10 here, whereas MLP2
	''' numbers them 9, 10, 11 and 13.
	''' </summary>
	Public Enum NetworkRequestType As Byte
		Login
		Lock
		CheckLock
		Update
		Delete
		Request
		RequestMany
		Recalc
		ConfirmPresence
		SubindexRequest
		CloseConnection
	End Enum

	Public Enum PaperTypes
		Letter
		Legal_14
		Legal_13
		Custom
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

	Public Enum PortfolioOpenReturnValues
		OpenedExisting = 0
		OpenedNew
		FileLocked
		InvalidPassword
		RestoreRecommended
		GeneralError
	End Enum

	Public Enum ReportSpanTypes As Byte
		OneYear
		OneMonth
		OpenToMaturation
	End Enum

	Public Enum ReportTypes
		IncomeAnalysis
		CashFlow
		PortfolioStatistics
		LoanDetail
		LoanStatusHistory
		PaymentDetailWithNotes
		SummaryOfLoans
		AmortizationSchedule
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
	''' Values are sparse. InvalidLogin is 0 and ExceededLogins is 1. Each read-only level sits one
	''' below its full level (10/11, 20/21), and Advanced is 31. MLP2 keeps only 20, 21 and 31.
	''' </summary>
	Public Enum UserAuthorityTypes As Byte
		InvalidLogin = 0
		ExceededLogins = 1
		ReadOnlyLimited = 10
		Limited = 11
		ReadOnlyNormal = 20
		Normal = 21
		Advanced = 31
	End Enum

	Public Enum VoucherTypes As Byte
		Individual_Payments
		Individual_Loans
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

	Public Enum WizardResponses
		Complete
		Incomplete
		Cancelled
	End Enum
End Namespace
