Imports Moneylender_Professional.MLP2.Reporting

Namespace MLP2
''' <summary>
''' Holds one loan together with its related records and the running totals that a calculation
''' updates; a ComputePackage built from a portfolio loads every record list at construction, so
''' later changes to the portfolio are not seen by it.
''' </summary>
Public Class ComputePackage
	Public ln As Loan
	Public Payments() As LoanObject
	Public Rates() As LoanObject
	Public LateFees() As LoanObject
	Public RegularPayments() As LoanObject
	Public AdditionalFees() As LoanObject
	Public LenderAssociations() As LoanObject
	''' <summary>
	''' Both constructors start index 0 at the loan's Principal and index 1 at zero.
	''' </summary>
	Public nvBalance(1) As Double
	''' <summary>
	''' Indexes 0 and 1 start at zero; index 2 is seeded from the loan's InitialRate.
	''' </summary>
	Public nvInterest(2) As Double
	Public nvTPFees(1) As Double
	''' <summary>
	''' Index 2 is seeded from the loan's RegularPayment; indexes 0 and 1 start at zero.
	''' </summary>
	Public nvRegPmtDue(2) As Double
	Public nvLateFees(1) As Double
	Public nvThisYear%
	Public nvPaidThisYear#
	Public nvRegularThisYear#
	Public nvRegularThisCycle#
	Public nvRegularCounted#
	Public dtFirst As Date
	Public dtLast As Date
	Public bIntOnlyMode As LoanModes

	Public arRpt() As AccountingReport
	Public bPayoff As Boolean
	Public dtPayoff() As Date
	Public nvPayoff() As Double
	''' <summary>
	''' Only the OverrideDate setter sets this flag; nothing in this class clears it.
	''' </summary>
	Public bDateOverride As Boolean = False
	Private dtOverride As Date
	Public GetBalanceAtDate As Date = Nothing
	Public BalanceAtDate As Double
	Public dtM2Advancer As Date
	Public DelayMode As DelayModes
	Public bundle As ControlReportBundle
	Public InDefault As Boolean

	Public pfl As Portfolio
	''' <summary>
	''' Declared without a type, so it holds an Object.
	''' </summary>
	Public ArrearsDate = Nothing
	Public ArrearsTotal As ArrearsTotal = Nothing

	''' <summary>
	''' Each list is fetched by the loan's ObjectID and sorted on the named date field;
	''' AdditionalFees is looked up through subindex 2 while the others use 1, and
	''' LenderAssociations is fetched without a sort field.
	''' </summary>
	Public Sub New(Portfolio As Portfolio, Loan As Loan)
		pfl = Portfolio
		ln = Loan
		Rates = Portfolio.SortSubindexRecords(MLP2ObjectTypes.Rate, 1, ln.ObjectID, "EffectiveDate")
		Payments = Portfolio.SortSubindexRecords(MLP2ObjectTypes.Payment, 1, ln.ObjectID, "DateApplied")
		LateFees = Portfolio.SortSubindexRecords(MLP2ObjectTypes.LateFee, 1, ln.ObjectID, "EffectiveDate")
		AdditionalFees = Portfolio.SortSubindexRecords(MLP2ObjectTypes.AdditionalFee, 2, ln.ObjectID, "DateCharged")
		RegularPayments = Portfolio.SortSubindexRecords(MLP2ObjectTypes.RegularPayment, 1, ln.ObjectID, "EffectiveDate")
		LenderAssociations = Portfolio.SortSubindexRecords(MLP2ObjectTypes.LenderAssociation2, 1, ln.ObjectID)
		nvBalance(0) = ln("Principal")
		nvBalance(1) = 0
		nvInterest(0) = 0
		nvInterest(1) = 0
		nvInterest(2) = ln("InitialRate")
		nvTPFees(0) = 0
		nvTPFees(1) = 0
		nvRegPmtDue(0) = 0
		nvRegPmtDue(1) = 0
		nvRegPmtDue(2) = ln("RegularPayment")
		nvLateFees(0) = 0
		nvLateFees(1) = 0
		nvPaidThisYear = 0
		nvRegularThisYear = 0
		DelayMode = Portfolio.phHeader.DelayType
		' An array with upper bound -1 is empty, so UBound+1 gives 0 and loops from 0 to UBound
		' run no times.
		ReDim arRpt(-1)
	End Sub

	''' <summary>
	''' Read this only after it has been set: dtPayoff starts as Nothing, and UBound on Nothing
	''' throws.
	''' </summary>
	Public Property PayoffCount() As Integer
		Get
			Dim Count% = UBound(dtPayoff) + 1
			Return Count
		End Get
		Set(value As Integer)
			' ReDim without Preserve discards earlier payoff entries; setting 3 gives indexes 0 to
			' 2 in both arrays, and setting 0 gives empty arrays.
			ReDim dtPayoff(value - 1)
			ReDim nvPayoff(value - 1)
		End Set
	End Property

	''' <summary>
	''' The copy uses the private constructor, so its running totals restart from the loan's values,
	''' it has no portfolio, and only five record lists are duplicated; each record is a new
	''' instance, so editing the copy leaves this package's records alone.
	''' </summary>
	Public Function Copy() As ComputePackage
		Dim lon As New Loan(0)
		ln.Clone(lon)
		Dim cp As New ComputePackage(lon)
		' This local FilePortfolio shadows the pfl field and serves only to create empty record
		' instances.
		Dim pfl As New FilePortfolio
		cp.Payments = CopyRecords(pfl, Payments)
		cp.Rates = CopyRecords(pfl, Rates)
		cp.LateFees = CopyRecords(pfl, LateFees)
		cp.RegularPayments = CopyRecords(pfl, RegularPayments)
		cp.AdditionalFees = CopyRecords(pfl, AdditionalFees)
		Return cp
	End Function

	''' <summary>
	''' Sets up the same starting totals as the public constructor but loads no records and leaves
	''' pfl and DelayMode unset; Copy fills in the record lists afterwards.
	''' </summary>
	Private Sub New(lon As Loan)
		ln = lon
		nvBalance(0) = ln("Principal")
		nvBalance(1) = 0
		nvInterest(0) = 0
		nvInterest(1) = 0
		nvInterest(2) = ln("InitialRate")
		nvTPFees(0) = 0
		nvTPFees(1) = 0
		nvRegPmtDue(0) = 0
		nvRegPmtDue(1) = 0
		nvRegPmtDue(2) = ln("RegularPayment")
		nvLateFees(0) = 0
		nvLateFees(1) = 0
		nvPaidThisYear = 0
		nvRegularThisYear = 0
		ReDim arRpt(-1)
	End Sub

	''' <summary>
	''' Throws if src is Nothing; an empty source yields an empty array. Each new instance is
	''' created with the source record's own type, which Clone requires before it will copy the
	''' values.
	''' </summary>
	Private Function CopyRecords(pfl As FilePortfolio, src() As LoanObject) As LoanObject()
		Dim recs(src.GetUpperBound(0)) As LoanObject
		For n As Integer = 0 To src.GetUpperBound(0)
			recs(n) = pfl.CreateObjectInstance(src(n).ObjectType)
			src(n).Clone(recs(n))
		Next
		Return recs
	End Function

	Public Property OverrideDate() As Date
		Get
			Return dtOverride
		End Get
		Set(value As Date)
			dtOverride = value
			bDateOverride = True
		End Set
	End Property

	''' <summary>
	''' True once a report bundle has been assigned.
	''' </summary>
	Public Function bun() As Boolean
		Return (Not IsNothing(bundle))
	End Function

End Class

End Namespace
