''' <summary>
''' Contains a <see cref="MLP2.Loan">Loan</see> object for use by subforms.
''' </summary>
Partial Public Class frmLoanWizTemplate : Inherits frmWizard
	''' <summary>
	''' Only derived pages can handle this, since it is protected.
	''' </summary>
	Protected Event Loan_Set()
	Protected ln As MLP2.Loan

	''' <summary>Loan data encapsulated by the form.</summary>
	''' <value> Specifies the <see cref="MLP2.Loan">Loan</see>
	''' encapsulated by the form.</value>
	''' <remarks> Raises the <see cref="Loan_Set">Loan_Set</see>
	''' event and calls the <see cref="VerifyDialog">VerifyDialog</see>
	''' after setting the field.</remarks>
	Public Property Loan() As MLP2.Loan
		Get
			Loan = ln
		End Get
		Set(ByVal Value As MLP2.Loan)
			' The field is stored before the event is raised, so Loan_Set handlers read the new
			' loan. Checking runs after they have reacted.
			ln = Value
			RaiseEvent Loan_Set()
			VerifyDialog()
		End Set
	End Property

	''' <summary>Verifies that all input data meet all requirements,
	''' beyond those that can be verified by an ErrorProvider.</summary>
	''' <remarks>If any requirement is not met, relevant error
	''' messages are sent using an ErrorProvider.</remarks>
	Protected Overrides Sub VerifyDialog()
	End Sub

	''' <summary>Writes the input data to the
	''' <see cref="Loan">Loan</see> object.</summary>
	Protected Overrides Sub WriteData()
	End Sub
End Class
