''' <summary>
''' Loan-wizard step where the user picks a loan category. Each of the five buttons stores a
''' one-letter code (M, P, C, O or F) and sets DialogResult to OK, which closes a form shown with
''' ShowDialog. Callers read the code through SelectedType, which stays Nothing if the form closes
''' without a button press.
''' </summary>
Public Class frmLWiz2Type
	Inherits frmLoanWizTemplate

	Private sv As String

	Public ReadOnly Property SelectedType() As String
		Get
			Return sv
		End Get
	End Property

	Private Sub btnMortgage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMortgage.Click
		sv = "M"
		Me.DialogResult = Windows.Forms.DialogResult.OK
	End Sub

	Private Sub btnPersonal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPersonal.Click
		sv = "P"
		Me.DialogResult = Windows.Forms.DialogResult.OK
	End Sub

	Private Sub btnConstruction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConstruction.Click
		sv = "C"
		Me.DialogResult = Windows.Forms.DialogResult.OK
	End Sub

	Private Sub btnMisc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMisc.Click
		sv = "O"
		Me.DialogResult = Windows.Forms.DialogResult.OK
	End Sub

	Private Sub btnFlex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFlex.Click
		sv = "F"
		Me.DialogResult = Windows.Forms.DialogResult.OK
	End Sub
End Class
