''' <summary>
''' Shared UI enumerations outside any namespace: button states, sortable loan columns, form modes
''' and wizard buttons, each numbered from zero.
''' </summary>
Public Enum ButtonEnableStates
	Enabled = 0
	Disabled = 1
	Hidden = 2
End Enum

Public Enum SortableLoanFields
	AccountNumber = 0
	PrimaryBorrower = 1
	Balance = 2
	RegularPayment = 3
	Status = 4
	Type = 5
	Rate = 6
End Enum

Public Enum FormModes
	ViewOnly = 0
	ReturnValue = 1
End Enum

Public Enum WizardButtons
	BackButton = 0
	NextButton = 1
	FinishButton = 2
	CancelButton = 3
End Enum
