''' <summary>
''' Sorts ListView rows by one column, choosing a comparison from the first non-blank cell it sees:
''' a leading currency sign means numbers, a "%" after the first character means percentages, a
''' parseable date means dates, and anything else means text. Compare works out that kind once per
''' comparer and reuses it for the rest of the sort. Text cells go to CompareStrings.
''' </summary>
Friend Class ListViewItemComparer
	Implements IComparer

	Private col As Integer
	Private fm As frmMain
	Private nvType As Integer

	Public Sub New(column As Integer, frm As frmMain)
		col = column
		fm = frm
		' -1 means the column type is not yet known; the first Compare call that meets a
		' cell neither blank nor "- - -" detects it once and reuses it for the whole sort.
		nvType = -1
	End Sub

	Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
		On Error Resume Next
		Dim result As Integer
		Dim itemX As String = CType(x, ListViewItem).SubItems(col).Text
		Dim itemY As String = CType(y, ListViewItem).SubItems(col).Text

		If nvType < 0 Then
			Dim probe As String = itemX
			If Len(Trim(probe)) = 0 Or probe = "- - -" Then probe = itemY
			' When both cells are blank or "- - -", the rows count as equal and detection waits
			' for a later pair.
			If Len(Trim(probe)) = 0 Or probe = "- - -" Then Return 0
			If InStr(probe, MLP2.Config.CurrencyChar) = 1 Then
				nvType = 0 ' Currency
			ElseIf InStr(probe, "%") > 1 Then
				nvType = 1 ' Percent
			ElseIf IsDate(probe) Then
				nvType = 2 ' Datum
			Else
				nvType = 3 ' String
			End If
		End If

		Dim cmX As Object
		Dim cmY As Object
		Select Case nvType
			Case 0 ' Vergleich als Währung
				' Drops the leading currency sign, so a cell reading "$12.50" compares as 12.5.
				cmX = CType(Mid(itemX, 2), Double)
				cmY = CType(Mid(itemY, 2), Double)

				If cmX > cmY Then
					result = 1
				ElseIf cmY > cmX Then
					result = -1
				Else
					result = 0
				End If

			Case 1 ' Vergleich als Prozent
				' Drops the trailing "%", so "7.5%" compares as 7.5.
				cmX = CType(Mid(itemX, 1, Len(itemX) - 1), Double)
				cmY = CType(Mid(itemY, 1, Len(itemY) - 1), Double)

				If cmX > cmY Then
					result = 1
				ElseIf cmY > cmX Then
					result = -1
				Else
					result = 0
				End If

			Case 2 ' Vergleich als Datum
				If IsDate(itemX) Then
					cmX = CType(itemX, DateTime)
				Else
					' A cell that is not a date sorts after every real date.
					cmX = DateTime.MaxValue
				End If

				If IsDate(itemY) Then
					cmY = CType(itemY, DateTime)
				Else
					cmY = DateTime.MaxValue
				End If

				If cmX > cmY Then
					result = 1
				ElseIf cmY > cmX Then
					result = -1
				Else
					result = 0
				End If

			Case 3 ' Vergleich als String
				cmX = x.SubItems(col).Text
				cmY = y.SubItems(col).Text
				result = CompareStrings(CStr(cmX), CStr(cmY))
		End Select
		Return result
	End Function

	Private Function CompareStrings(x As String, y As String) As Integer
		' Empty text sorts before any non-empty text.
		If Len(x) > 0 And Len(y) > 0 Then
			If UCase(x(0)) > UCase(y(0)) Then
				Return 1
			ElseIf UCase(x(0)) < UCase(y(0)) Then
				Return -1
			Else
				' First characters match ignoring case, so the full strings decide the order.
				Return String.Compare(x, y)
			End If
		ElseIf Len(x) > 0 Then
			Return 1
		ElseIf Len(y) > 0 Then
			Return -1
		Else
			Return 0
		End If
	End Function
End Class
