Namespace MLP1
	''' <summary>
	''' The MLP1 namespace is for holding base type definitions that functions in the primary
	''' namespace - MLP2 - use for mutual functionality.
	''' </summary>

	Friend Enum TW_MLPClassTypes As Byte
		''' <summary>
		''' Loan is 3 here but 0 in MLP2ObjectTypes, so the two cannot be cast by number.
		''' </summary>
		Portfolio = 0
		Lender = 1
		Borrower = 2
		Loan = 3
		Payment = 4
		Rate = 5
	End Enum

	Friend Enum PaymentStyle
		FixedTerm
		FixedFrequency
		Variable
	End Enum

	'Version definitions file
	Friend Enum TW_MLPFileVersions
		''' <summary>
		''' An unset variable holds 0, so it reads as an unrecognized version.
		''' </summary>
		UnrecognizedVersion = 0
		WashburnBeta = 1
		Version1Release = 2
	End Enum


	''' <remarks>For results of known comparisons using binary search</remarks>
	Friend Enum TWComparisonResult
		Less 'Or Equal
		Greater 'Or Equal
	End Enum
End Namespace
