' Lays out the interest, payments-due and receipts reports. Each report is either drawn as ruled
' table rows on a Graphics page or written as comma-separated lines when a StreamWriter is passed.
' Every row helper measures its cells with DrawString, takes the tallest as the row height, draws
' column ticks to that height and then advances the shared nvCursor, so rows must be drawn top to
' bottom. The page-level functions return True while more pages remain and keep their place in
' state shared across the Reporting module, so a caller keeps calling them until they return
' False. Header helpers draw their grid with a solid black pTick and leave it as a gray dashed pen
' for the body rows that follow.
Imports System.IO
Imports Moneylender_Professional.MLP2

Partial Public Module Reporting

	''' <summary>
	''' Emits one interest row. On the page it draws the borrower, the account and five interest
	''' columns, with dashes in the money columns when the loan is not amortizable; in export it
	''' writes all five figures whatever Amortizable is.
	''' </summary>
	Private Sub InterestRecord(ByVal g As Graphics, ByVal f As Font, _
	 ByVal b As Brush, ByVal ia As InterestAnalysisRecord, _
	  Optional ByRef exportFile As StreamWriter = Nothing)

		If IsNothing(exportFile) Then
			Dim nvHeight As Single

			' DrawString returns the height its wrapped text took, and keeping the maximum makes
			' the row as tall as its tallest cell: a one-line account beside a two-line borrower
			' name gives a two-line row.
			nvHeight = Math.Max(DrawString(ia.Borrower, g, f, b, MarginTop, nvCursor, 130, ftLeft), nvHeight)
			nvHeight = Math.Max(DrawString(ia.AccountNo, g, f, b, 180, nvCursor, 110, ftLeft), nvHeight)
			If ia.Amortizable Then
				nvHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(ia.TotalInterest, _
				 Config.CurrencyPrecision, , , TriState.UseDefault), g, f, b, 290, nvCursor, 102, ftRight), nvHeight)
				nvHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(ia.EarnedInterest, _
				 Config.CurrencyPrecision, , , TriState.UseDefault), g, f, b, 392, nvCursor, 102, ftRight), nvHeight)
				nvHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(ia.UnearnedInterest, _
				 Config.CurrencyPrecision, , , TriState.UseDefault), g, f, b, 494, nvCursor, 102, ftRight), nvHeight)
				nvHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(ia.InterestMTD, _
				 Config.CurrencyPrecision, , , TriState.UseDefault), g, f, b, 596, nvCursor, 102, ftRight), nvHeight)
				nvHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(ia.InterestYTD, _
				 Config.CurrencyPrecision, , , TriState.UseDefault), g, f, b, 698, nvCursor, 102, ftRight), nvHeight)
			Else

				nvHeight = Math.Max(DrawString("- - -", g, f, b, 290, nvCursor, 102, ftRight), nvHeight)
				nvHeight = Math.Max(DrawString("- - -", g, f, b, 392, nvCursor, 102, ftRight), nvHeight)
				nvHeight = Math.Max(DrawString("- - -", g, f, b, 494, nvCursor, 102, ftRight), nvHeight)
				nvHeight = Math.Max(DrawString("- - -", g, f, b, 596, nvCursor, 102, ftRight), nvHeight)
				nvHeight = Math.Max(DrawString("- - -", g, f, b, 698, nvCursor, 102, ftRight), nvHeight)
			End If

			' Ticks at the eight column edges run the full row height, forming the grid's vertical
			' rules.
			DrawTick(g, MarginTop, nvCursor, nvHeight)
			DrawTick(g, 180, nvCursor, nvHeight)
			DrawTick(g, 290, nvCursor, nvHeight)
			DrawTick(g, 392, nvCursor, nvHeight)
			DrawTick(g, 494, nvCursor, nvHeight)
			DrawTick(g, 596, nvCursor, nvHeight)
			DrawTick(g, 698, nvCursor, nvHeight)
			DrawTick(g, 800, nvCursor, nvHeight)

			' The cursor moves before the separator is drawn, so the line sits under the row,
			' where the next row starts.
			nvCursor += nvHeight
			g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
		Else
			' Text fields are quoted with embedded quotes doubled, so Ann "A" Lee becomes "Ann
			' ""A"" Lee". Numbers use the invariant culture, so the decimal separator is a period
			' and cannot be mistaken for a field comma.
			exportFile.WriteLine( _
			 """" & Replace(ia.Borrower, """", """""") & """,""" & _
			 Replace(ia.AccountNo, """", """""") & """," & _
			  ia.TotalInterest.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & _
			 ia.EarnedInterest.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & _
			 ia.UnearnedInterest.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & _
			 ia.InterestMTD.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & _
			 ia.InterestYTD.ToString(System.Globalization.CultureInfo.InvariantCulture))
		End If
	End Sub

	''' <summary>
	''' Builds the payments-due report for the date range, grouped by lender, returning True when
	''' another page is needed.
	''' </summary>
	Public Function DrawPaymentDue(ByVal g As Graphics, ByVal svTitle As String, _
	 ByVal pfl As Portfolio, ByVal dtStart As Date, ByVal dtEnd As Date, _
	  Optional ByRef exportFile As StreamWriter = Nothing) As Boolean

		Dim fHasMorePages As Boolean

		Initialize("Verdana")

		' Only on the first call are the in-range payments gathered for every lender into lpd,
		' with z set to the last lender index; later pages reuse that list. The export path never
		' advances nvCurrentPage, so it relies on the counter still being 0 to build lpd.
		If nvCurrentPage = 0 Then

			Dim lo() As LoanObject = pfl.SortRecords(MLP2ObjectTypes.Lender)
			z = lo.Length - 1

			ReDim lpd(z)
			For Lndr As Integer = 0 To UBound(lo)
				lpd(Lndr) = New LenderPaymentDue
				lpd(Lndr).LenderName = lo(Lndr).ToString

				' These are the loans found through the sub-index lookup keyed on this lender's
				' ObjectID.
				Dim bwrs() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.Loan, 1, lo(Lndr).ObjectID)
				Dim bwrCount As Integer = bwrs.Length

				lpd(Lndr).Payments = New System.Collections.ArrayList

				For ln As Integer = 0 To UBound(bwrs)
					' Only open loans contribute, and each one is amortized into a schedule.
					If bwrs(ln)("Closed") = LoanClosedStatuses.Open Then
						Dim cp As New ComputePackage(pfl, bwrs(ln))
						Dim payments() As Object = LoanCalculator.Amortize(cp, False)
						Dim accountNo As String = cp.ln("AccountNumber")
						Dim borrower As String = pfl.LoanObject(cp.ln("Borrower1"), MLP2ObjectTypes.Borrower, True).ToString
						If Not IsNothing(payments) Then
							If payments.Length > 0 Then
								' As used here, payments(0) holds the schedule dates and
								' payments(2) the amounts; the loop starts at 1, so entry 0 of
								' each is never reported.
								For Pmt As Integer = 1 To payments(0).Length - 1
									' Both ends of the range are inclusive.
									If dtStart <= payments(0)(Pmt).Date And _
									   payments(0)(Pmt).Date <= dtEnd Then

										Dim pd As New PaymentDue

										pd.AccountNo = accountNo
										pd.Borrower = borrower
										pd.DueDate = payments(0)(Pmt).Date
										' The amount is rounded to the configured precision, so
										' 123.456 with precision 2 becomes 123.46.
										pd.Amount = Math.Round(payments(2)(Pmt), Config.CurrencyPrecision)

										lpd(Lndr).Payments.Add(pd)

									End If
								Next
							End If
						End If
					End If
				Next

				' The ordering comes from the PaymentDue type's own comparison.
				lpd(Lndr).Payments.Sort()
			Next

			' x is the lender and y the payment within that lender where the next page resumes.
			x = 0
			y = 0
		End If

		If IsNothing(exportFile) Then

			nvCurrentPage += 1

			ReportHeader(g, svTitle, Nothing, Nothing, Nothing)

			For Lender As Integer = x To z
				' A lender block starts only if a header plus one row still fits below the page
				' height less 100 and two fMedium line heights. Otherwise the page ends and this
				' lender starts the next page from its first payment.
				If nvCursor > nvPageSize.Height - 100 - 2 * g.MeasureString("W", fMedium).Height Then
					x = Lender
					y = 0
					fHasMorePages = True
					Exit For
				End If

				' The lender header is drawn again at the top of each page where a lender resumes,
				' because the loop re-enters at x.
				PaymentDueHeader(g, fBSmall, Brushes.Black, lpd(Lender).LenderName, exportFile)

				For Pmt As Integer = y To lpd(Lender).Payments.Count - 1

					' When there is no longer one line height of room for a row, the position is
					' saved and the page ends; this same payment is drawn first on the next page.
					If nvCursor > nvPageSize.Height - 100 - g.MeasureString("W", fMedium).Height Then
						x = Lender
						y = Pmt
						fHasMorePages = True
						Return fHasMorePages
					End If

					PaymentDueRecord(g, fSmall, Brushes.Black, DirectCast(lpd(Lender).Payments(Pmt), PaymentDue), exportFile)

				Next
				' Once a lender is finished, the following lenders start from their first payment.
				y = 0
			Next

		Else
			' Export writes every lender in one pass with no paging.
			ReportHeader(Nothing, svTitle, dtStart, dtEnd, exportFile)
			For Lender As Integer = 0 To z
				PaymentDueHeader(g, fBSmall, Brushes.Black, lpd(Lender).LenderName, exportFile)

				For Pmt As Integer = 0 To lpd(Lender).Payments.Count - 1
					PaymentDueRecord(g, fSmall, Brushes.Black, DirectCast(lpd(Lender).Payments(Pmt), PaymentDue), exportFile)
				Next
			Next
		End If

		Return fHasMorePages

	End Function

	''' <summary>
	''' Starts a lender block: a 20-unit gap, the lender name in fBLarge across the full width, and
	''' a band of column labels beneath it.
	''' </summary>
	Private Sub PaymentDueHeader(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal ld As String, _
	  Optional ByRef exportFile As StreamWriter = Nothing)

		If IsNothing(exportFile) Then
			Dim nvHeight1, nvHeight2 As Single

			nvCursor += 20

			nvHeight1 = DrawString(ld, g, fBLarge, b, 65, nvCursor, 720, ftLeft)

			nvHeight2 = Math.Max(DrawString("Borrower", g, f, b, MarginTop, nvCursor + nvHeight1, 200, ftCenter), nvHeight2)
			nvHeight2 = Math.Max(DrawString("Account", g, f, b, 250, nvCursor + nvHeight1, 190, ftCenter), nvHeight2)
			nvHeight2 = Math.Max(DrawString("Due Date", g, f, b, 440, nvCursor + nvHeight1, 180, ftCenter), nvHeight2)
			nvHeight2 = Math.Max(DrawString("Payment Amount", g, f, b, 620, nvCursor + nvHeight1, 180, ftCenter), nvHeight2)

			' The header grid uses a solid black pen, and the old pen is disposed before it is
			' replaced.
			If pTick IsNot Nothing Then pTick.Dispose()
			pTick = New Pen(Color.Black)
			pTick.DashStyle = Drawing2D.DashStyle.Solid

			' The outer ticks span both the name band and the label band, while the inner ticks
			' divide only the label band, so the lender name reads as one wide cell.
			DrawTick(g, MarginTop, nvCursor, nvHeight1 + nvHeight2)
			DrawTick(g, 250, nvCursor + nvHeight1, nvHeight2)
			DrawTick(g, 440, nvCursor + nvHeight1, nvHeight2)
			DrawTick(g, 620, nvCursor + nvHeight1, nvHeight2)
			DrawTick(g, 800, nvCursor, nvHeight1 + nvHeight2)

			g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
			g.DrawLine(pTick, MarginTop, nvCursor + nvHeight1, 800, nvCursor + nvHeight1)
			g.DrawLine(pTick, MarginTop, nvCursor + nvHeight1 + nvHeight2, 800, nvCursor + nvHeight1 + nvHeight2)

			nvCursor += nvHeight1 + nvHeight2

			' pTick is left as a gray dashed pen, which the following PaymentDueRecord rows use
			' for their separators.
			pTick.Dispose()
			pTick = New Pen(Color.Gray)
			pTick.DashStyle = Drawing2D.DashStyle.Dash

		Else
			' In export, a block is a blank line, the lender name on its own line and a quoted
			' column header.
			exportFile.WriteLine()
			exportFile.WriteLine(ld)
			exportFile.WriteLine("""Borrower"",""Account"",""DueDate"",""Amount""")
		End If

	End Sub
	''' <summary>
	''' Draws or writes one payment-due row in the four columns laid out by PaymentDueHeader.
	''' </summary>
	Private Sub PaymentDueRecord(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal pd As PaymentDue, _
	  Optional ByRef exportFile As StreamWriter = Nothing)

		If IsNothing(exportFile) Then
			Dim nvHeight As Single

			nvHeight = Math.Max(DrawString(pd.Borrower, g, f, b, MarginTop, nvCursor, 200, ftLeft), nvHeight)
			nvHeight = Math.Max(DrawString(pd.AccountNo, g, f, b, 250, nvCursor, 190, ftLeft), nvHeight)
			nvHeight = Math.Max(DrawString(FormatDateTime(pd.DueDate, DateFormat.ShortDate), g, f, b, 440, nvCursor, 180, ftRight), nvHeight)
			nvHeight = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(pd.Amount, Config.CurrencyPrecision, , , TriState.UseDefault), g, f, b, 620, nvCursor, 180, ftRight), nvHeight)

			DrawTick(g, MarginTop, nvCursor, nvHeight)
			DrawTick(g, 250, nvCursor, nvHeight)
			DrawTick(g, 440, nvCursor, nvHeight)
			DrawTick(g, 620, nvCursor, nvHeight)
			DrawTick(g, 800, nvCursor, nvHeight)

			nvCursor += nvHeight
			g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
		Else
			' The due date is written as a quoted short date in the current culture, while the
			' amount uses the invariant culture.
			exportFile.WriteLine("""" & Replace(pd.Borrower, """", """""") & """,""" & _
								 Replace(pd.AccountNo, """", """""") & """,""" & FormatDateTime(pd.DueDate, DateFormat.ShortDate) & """," & _
								 pd.Amount.ToString(System.Globalization.CultureInfo.InvariantCulture))
		End If
	End Sub

	''' <summary>
	''' Lists the payments received within the range that PaymentCounts accepts, followed by a
	''' footer with their running total. nvCurrentRecord marks the payment where the next page
	''' resumes.
	''' </summary>
	Public Function DrawReceipts(ByVal g As Graphics, ByVal svTitle As String, _
	ByVal pmts() As LoanObject, ByVal pfl As Portfolio, ByVal dtStart As Date, ByVal dtFinish As Date, _
	 Optional ByVal sw As StreamWriter = Nothing) As Boolean

		Dim fHasMorePages As Boolean = False

		Initialize("Verdana")

		nvCurrentPage += 1
		' The total is reset only on the first page, so it accumulates across every page of one
		' run.
		If nvCurrentPage = 1 Then
			ReDim nvTotals(0)
			nvTotals.Initialize()
		End If

		If IsNothing(sw) Then
			ReportHeader(g, svTitle, dtStart, dtFinish, Nothing)
			ReceiptHeader(g, fBMedium, Brushes.Black)
			' The footer is reached only when this loop completes, so it appears only on the last
			' page.
			For j As Integer = nvCurrentRecord To UBound(pmts)
				' When one more line no longer fits, payment j is left for the next page.
				If nvCursor > nvPageSize.Height - 100 - g.MeasureString("W", fMedium).Height Then
					fHasMorePages = True
					nvCurrentRecord = j
					Return fHasMorePages
				End If
				Dim pmt As Payment = pmts(j)
				Dim c As Loan = pfl.LoanObject(pmt("LoanID"), MLP2ObjectTypes.Loan, True)
				' A payment whose loan or borrower lookup returns Nothing is skipped and adds
				' nothing to the total.
				If Not IsNothing(c) Then
					Dim sv1 As String = c("AccountNumber")
					Dim bwr As Borrower = pfl.LoanObject(c("Borrower1"), MLP2ObjectTypes.Borrower, True)
					If Not IsNothing(bwr) Then
						Dim sv2 As String = bwr.ToString
						' Only the date parts are compared, so a receipt at any time on dtFinish
						' is included.
						If pmt("DateReceived").Date >= dtStart.Date And _
						 pmt("DateReceived").Date <= dtFinish.Date And _
						  PaymentCounts(pmt) Then
							DrawReceipt(g, fMedium, Brushes.Black, pmt, sv1, sv2, Nothing)
						End If
					End If
				End If

			Next
			ReceiptFooter(g, fBMedium, Brushes.Black, nvTotals)

		Else

			ReportHeader(g, svTitle, dtStart, dtFinish, sw)
			ReceiptHeader(g, fBMedium, Brushes.Black, sw)
			' Export walks the remaining payments with no page check and ends with the footer
			' line.
			For j As Integer = nvCurrentRecord To UBound(pmts)
				Dim pmt As Payment = pmts(j)
				Dim c As Loan = pfl.LoanObject(pmt("LoanID"), MLP2ObjectTypes.Loan, True)
				If Not IsNothing(c) Then
					Dim sv1 As String = c("AccountNumber")
					Dim bwr As Borrower = pfl.LoanObject(c("Borrower1"), MLP2ObjectTypes.Borrower, True)
					If Not IsNothing(bwr) Then
						Dim sv2 As String = bwr.ToString
						If pmt("DateReceived").Date >= dtStart.Date And _
						 pmt("DateReceived").Date <= dtFinish.Date And _
						  PaymentCounts(pmt) Then
							DrawReceipt(g, fMedium, Brushes.Black, pmt, sv1, sv2, sw)
						End If
					End If
				End If
			Next
			ReceiptFooter(g, fBMedium, Brushes.Black, nvTotals, sw)

		End If

		Return fHasMorePages

	End Function

	''' <summary>
	''' Every label except Date Received starts with a line break, so its text sits on the second
	''' line, level with Received.
	''' </summary>
	Private Sub ReceiptHeader(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, Optional ByVal sw As StreamWriter = Nothing)

		If IsNothing(sw) Then
			Dim fSansSerif As Font = New Font(f, FontStyle.Bold)
			Dim nvHeight As Single = 0

			g.DrawLine(Pens.Black, MarginTop, nvCursor, 800, nvCursor)

			nvHeight = Math.Max(DrawString("Date" & vbCrLf & "Received", g, fSansSerif, b, MarginTop, nvCursor, 100, ftCenter), nvHeight)
			nvHeight = Math.Max(DrawString(vbCrLf & "Amount", g, fSansSerif, b, 150, nvCursor, 120, ftCenter), nvHeight)
			nvHeight = Math.Max(DrawString(vbCrLf & "Account", g, fSansSerif, b, 270, nvCursor, 140, ftCenter), nvHeight)
			nvHeight = Math.Max(DrawString(vbCrLf & "Borrower", g, fSansSerif, b, 410, nvCursor, 160, ftCenter), nvHeight)
			nvHeight = Math.Max(DrawString(vbCrLf & "Notes", g, fSansSerif, b, 570, nvCursor, 230, ftCenter), nvHeight)

			' This is the same pen swap as in the payments-due header: solid black for the header,
			' then gray dashed for the rows.
			If pTick IsNot Nothing Then pTick.Dispose()
			pTick = New Pen(Color.Black)
			pTick.DashStyle = Drawing2D.DashStyle.Solid

			DrawTick(g, MarginTop, nvCursor, nvHeight)
			DrawTick(g, 150, nvCursor, nvHeight)
			DrawTick(g, 270, nvCursor, nvHeight)
			DrawTick(g, 410, nvCursor, nvHeight)
			DrawTick(g, 570, nvCursor, nvHeight)
			DrawTick(g, 800, nvCursor, nvHeight)

			nvCursor += nvHeight
			g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)

			pTick.Dispose()
			pTick = New Pen(Color.Gray)
			pTick.DashStyle = Drawing2D.DashStyle.Dash
		Else
			' These five quoted labels match the fields DrawReceipt writes for each receipt.
			Dim s As String = ""
			s &= """Date Received"","
			s &= """Amount"","
			s &= """Account"","
			s &= """Borrower"","
			s &= """Notes"""
			sw.WriteLine(s)
		End If


	End Sub

	''' <summary>
	''' Emits one receipt row; both paths then add its amount to nvTotals(0), which the footer
	''' reports.
	''' </summary>
	Private Sub DrawReceipt(ByVal g As Graphics, ByVal f As Font, _
	 ByVal b As Brush, ByVal pmt As Payment, ByVal svLoan As String, _
	  ByVal svBwr As String, Optional ByVal sw As StreamWriter = Nothing)

		If IsNothing(sw) Then
			Dim nvHeight As Single = 0

			nvHeight = Math.Max(DrawString(FormatDateTime(pmt("DateReceived"), vbShortDate), g, f, b, MarginTop, nvCursor, 100, ftCenter), nvHeight)
			nvHeight = Math.Max(DrawString(Config.CurrencyChar & _
			 FormatNumber(pmt("Amount"), Config.CurrencyPrecision, , , TriState.UseDefault), g, f, b, 150, nvCursor, 120, ftRight), nvHeight)
			nvHeight = Math.Max(DrawString(svLoan, g, f, b, 270, nvCursor, 140, ftLeft), nvHeight)
			nvHeight = Math.Max(DrawString(svBwr, g, f, b, 410, nvCursor, 160, ftLeft), nvHeight)
			nvHeight = Math.Max(DrawString(pmt("Description"), g, f, b, 570, nvCursor, 230, ftLeft), nvHeight)

			DrawTick(g, MarginTop, nvCursor, nvHeight)
			DrawTick(g, 150, nvCursor, nvHeight)
			DrawTick(g, 270, nvCursor, nvHeight)
			DrawTick(g, 410, nvCursor, nvHeight)
			DrawTick(g, 570, nvCursor, nvHeight)
			DrawTick(g, 800, nvCursor, nvHeight)

			nvCursor += nvHeight
			g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
		Else
			Dim s As String = ""

			s &= """" & FormatDateTime(pmt("DateReceived"), vbShortDate) & ""","
			s &= pmt("Amount").ToString & ","
			s &= """" & svLoan & ""","
			s &= """" & svBwr & ""","
			s &= """" & pmt("Description") & """"

			sw.WriteLine(s)

		End If
		' The running total counts every row drawn or written.
		nvTotals(0) += pmt("Amount")
	End Sub
	''' <summary>
	''' Closes the table with the total under the Amount column and dash placeholders in the other
	''' columns.
	''' </summary>
	Private Sub ReceiptFooter(ByVal g As Graphics, ByVal f As Font, _
	 ByVal b As Brush, ByVal nvTotals() As Double, Optional ByVal sw As StreamWriter = Nothing)
		If IsNothing(sw) Then
			Dim nvHeight As Single = 0

			nvHeight = Math.Max(DrawString("Total Receipts", g, f, b, MarginTop, nvCursor, 100, ftLeft), nvHeight)
			nvHeight = Math.Max(DrawString(Config.CurrencyChar & _
			 FormatNumber(nvTotals(0), Config.CurrencyPrecision, , , TriState.UseDefault), g, f, b, 150, nvCursor, 120, ftRight), nvHeight)
			nvHeight = Math.Max(DrawString("- -", g, f, b, 270, nvCursor, 140, ftCenter), nvHeight)
			nvHeight = Math.Max(DrawString("- -", g, f, b, 410, nvCursor, 160, ftCenter), nvHeight)
			nvHeight = Math.Max(DrawString("- -", g, f, b, 570, nvCursor, 230, ftCenter), nvHeight)

			DrawTick(g, MarginTop, nvCursor, nvHeight)
			DrawTick(g, 150, nvCursor, nvHeight)
			DrawTick(g, 270, nvCursor, nvHeight)
			DrawTick(g, 410, nvCursor, nvHeight)
			DrawTick(g, 570, nvCursor, nvHeight)
			DrawTick(g, 800, nvCursor, nvHeight)

			nvCursor += nvHeight
			g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
		Else
			Dim s As String = ""
			s = s & """Total Receipts"","
			' The three trailing commas pad the line to five fields, matching the header.
			s = s & nvTotals(0).ToString & ",,,"
			sw.WriteLine(s)
		End If

	End Sub

End Module
