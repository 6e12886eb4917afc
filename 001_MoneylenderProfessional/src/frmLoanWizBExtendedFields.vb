' Shows ten loan note text boxes whose labels come from the portfolio header's captions. SetFields
' fills the boxes from an ExtendedLoanNotes object keyed "Note0" to "Note9", and GetFields writes
' them back under the same keys.
Partial Public Class frmLoanWizBExtendedFields : Inherits frmLoanWizTemplate

	Public Sub SetLabels(ByVal head As MLP2.PortfolioHeader)
		' Only label 0 puts its tag after the caption; for example, a caption "Remarks  " becomes
		' "Remarks: (5000c)".
		lbl0.Text = Trim(head.LXNote0) & ": (5000c)"
		lbl1.Text = "(500c) " & Trim(head.LXNote1) & ":"
		lbl2.Text = "(500c) " & Trim(head.LXNote2) & ":"
		lbl3.Text = "(500c) " & Trim(head.LXNote3) & ":"
		lbl4.Text = "(500c) " & Trim(head.LXNote4) & ":"

		lbl5.Text = "(50c) " & Trim(head.LXNote5) & ":"
		lbl6.Text = "(50c) " & Trim(head.LXNote6) & ":"
		lbl7.Text = "(50c) " & Trim(head.LXNote7) & ":"
		lbl8.Text = "(50c) " & Trim(head.LXNote8) & ":"
		lbl9.Text = "(50c) " & Trim(head.LXNote9) & ":"
	End Sub
	Public Sub SetFields(ByVal xf As MLP2.ExtendedLoanNotes)
		' Clearing every box keeps text from an earlier call from staying on screen.
		If IsNothing(xf) Then
			' If xf is missing, clear the fields
			txtNote0.Text = ""
			txtNote1.Text = ""
			txtNote2.Text = ""
			txtNote3.Text = ""
			txtNote4.Text = ""
			txtNote5.Text = ""
			txtNote6.Text = ""
			txtNote7.Text = ""
			txtNote8.Text = ""
			txtNote9.Text = ""
		Else
			txtNote0.Text = CStr(xf("Note0"))
			txtNote1.Text = CStr(xf("Note1"))
			txtNote2.Text = CStr(xf("Note2"))
			txtNote3.Text = CStr(xf("Note3"))
			txtNote4.Text = CStr(xf("Note4"))
			txtNote5.Text = CStr(xf("Note5"))
			txtNote6.Text = CStr(xf("Note6"))
			txtNote7.Text = CStr(xf("Note7"))
			txtNote8.Text = CStr(xf("Note8"))
			txtNote9.Text = CStr(xf("Note9"))
		End If
	End Sub

	''' <summary>
	''' Every box is copied, empty ones included, so xf must already exist.
	''' </summary>
	Public Sub GetFields(ByRef xf As MLP2.ExtendedLoanNotes)
		xf("Note0") = txtNote0.Text
		xf("Note1") = txtNote1.Text
		xf("Note2") = txtNote2.Text
		xf("Note3") = txtNote3.Text
		xf("Note4") = txtNote4.Text
		xf("Note5") = txtNote5.Text
		xf("Note6") = txtNote6.Text
		xf("Note7") = txtNote7.Text
		xf("Note8") = txtNote8.Text
		xf("Note9") = txtNote9.Text
	End Sub

End Class
