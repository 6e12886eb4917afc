' Builds the Equity Snapshot report for a portfolio. It paints the report onto a Graphics surface
' page by page, or writes CSV lines to a StreamWriter when one is passed. DrawSnapshot is the
' entry point: on its first page it loads the sorted loans and keeps only open ones, then draws
' the header through DrawSnapshotHeader and walks the records from nvCurrentRecord until the page
' fills. Module-level state (nvCursor, nvCurrentPage, nvCurrentRecord, lns and pTick) carries over
' between calls, so each later page resumes where the last one stopped. The header leaves pTick as
' a gray dashed pen, which InvestmentRecord then uses for its row separators.
Imports MLP2 = Moneylender_Professional.MLP2

Partial Public Module Reporting

#Region "Equity Snapshot"
    ''' <summary>
    ''' Emits one investment row. When printing, each cell is drawn at a fixed x position on the row
    ''' that starts at nvCursor, and the row takes the height of its tallest cell, so text that
    ''' wraps in one column sets the height for all. When exporting, the same values become one
    ''' comma-separated line.
    ''' </summary>
    Private Sub InvestmentRecord(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal it As LoanInvestmentInformation,
                                 Optional ByRef ExportFile As System.IO.StreamWriter = Nothing)
        ' Starts at zero, so the Math.Max chain below ends up holding the height of the tallest
        ' cell.
        Dim nvRecordHeight As Single
        If IsNothing(ExportFile) Then
            'Account Information
            nvRecordHeight = Math.Max(DrawString(it.AccountNumber, g, f, b, MarginTop, nvCursor, 90, ftLeft), nvRecordHeight)
            nvRecordHeight = Math.Max(DrawString(it.BorrowerName, g, f, b, 140, nvCursor, 90, ftLeft), nvRecordHeight)

            'Investment Information
            nvRecordHeight = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(it.InvestmentAmount, MLP2.Config.CurrencyPrecision),
                     g, f, b, 230, nvCursor, 86, ftRight), nvRecordHeight)
            nvRecordHeight = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(it.InvestmentReceived, MLP2.Config.CurrencyPrecision),
                     g, f, b, 316, nvCursor, 86, ftRight), nvRecordHeight)
            nvRecordHeight = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(it.InvestmentOutstanding, MLP2.Config.CurrencyPrecision),
                     g, f, b, 402, nvCursor, 86, ftRight), nvRecordHeight)

            'Profit Information
            nvRecordHeight = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(it.ProfitReceived, MLP2.Config.CurrencyPrecision),
                     g, f, b, 488, nvCursor, 86, ftRight), nvRecordHeight)
            ' Profit remaining is shown only for a loan that can amortize and is still open;
            ' otherwise "n/a" keeps the column filled.
            If it.CanAmortize And (Not it.IsClosed) Then
                nvRecordHeight = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(it.ProfitRemaining, MLP2.Config.CurrencyPrecision),
                     g, f, b, 574, nvCursor, 86, ftRight), nvRecordHeight)
            Else
                nvRecordHeight = Math.Max(DrawString("n/a",
                     g, f, b, 574, nvCursor, 86, ftRight), nvRecordHeight)
            End If

            'Commission Information
            nvRecordHeight = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(it.DiscountReceived, MLP2.Config.CurrencyPrecision),
                     g, f, b, 660, nvCursor, 70, ftRight), nvRecordHeight)
            ' A closed loan shows "n/a" in place of its outstanding discount.
            If Not it.IsClosed Then
                nvRecordHeight = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(it.DiscountOutstanding, MLP2.Config.CurrencyPrecision),
                         g, f, b, 730, nvCursor, 70, ftRight), nvRecordHeight)
            Else
                nvRecordHeight = Math.Max(DrawString("n/a",
                         g, f, b, 730, nvCursor, 70, ftRight), nvRecordHeight)
            End If

            ' Vertical ticks at each column edge, from MarginTop to 800, span the full row height,
            ' so the borders line up even when a cell wraps.
            DrawTick(g, MarginTop, nvCursor, nvRecordHeight)
            DrawTick(g, 140, nvCursor, nvRecordHeight)
            DrawTick(g, 230, nvCursor, nvRecordHeight)
            DrawTick(g, 316, nvCursor, nvRecordHeight)
            DrawTick(g, 402, nvCursor, nvRecordHeight)
            DrawTick(g, 488, nvCursor, nvRecordHeight)
            DrawTick(g, 574, nvCursor, nvRecordHeight)
            DrawTick(g, 660, nvCursor, nvRecordHeight)
            DrawTick(g, 730, nvCursor, nvRecordHeight)
            DrawTick(g, 800, nvCursor, nvRecordHeight)

            ' The cursor moves before the bottom rule is drawn, so the line sits under this row
            ' and becomes the top edge of the next row.
            nvCursor += nvRecordHeight
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
        Else
            Dim strLine As String = ""

            ' Text fields are quoted and each embedded quote is doubled, CSV style, so an account
            ' number AB"1 is written as "AB""1".
            strLine = strLine & Chr(34) & Replace(it.AccountNumber, Chr(34), Chr(34) & Chr(34)) & Chr(34) & ","
            strLine = strLine & Chr(34) & Replace(it.BorrowerName, Chr(34), Chr(34) & Chr(34)) & Chr(34) & ","

            ' Amounts are rounded to the configured currency precision and formatted with the
            ' invariant culture, so 1234.567 at precision 2 is written as 1234.57, with a period
            ' as separator whatever the user's locale, and with no currency symbol.
            strLine = strLine & Math.Round(it.InvestmentAmount, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            strLine = strLine & Math.Round(it.InvestmentReceived, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            strLine = strLine & Math.Round(it.InvestmentOutstanding, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","

            strLine = strLine & Math.Round(it.ProfitReceived, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            If it.CanAmortize And (Not it.IsClosed) Then
                strLine = strLine & Math.Round(it.ProfitRemaining, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            Else
                ' An empty field keeps the column count the same as in the filled case, matching
                ' the printed "n/a".
                strLine = strLine & ","
            End If

            strLine = strLine & Math.Round(it.DiscountReceived, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            If Not it.IsClosed Then
                strLine = strLine & Math.Round(it.DiscountOutstanding, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
            Else
                strLine = strLine & ","
            End If
            ' DayCount ends the line with no trailing comma; the printed layout has no column for
            ' it.
            strLine = strLine & it.DayCount

            ExportFile.WriteLine(strLine)
        End If
    End Sub

    'Draws an Equity Snapshot report. 
    Public Function DrawSnapshot(ByVal g As Graphics, ByVal svTitle As String, ByVal pfl As MLP2.Portfolio,
                                 Optional ByRef ExportFile As System.IO.StreamWriter = Nothing) As Boolean
        ' False means no further page is needed; it becomes True only when the page fills before
        ' the last record.
        DrawSnapshot = False

        Initialize("Verdana")

        ' The record list is rebuilt only while nvCurrentPage is below 1. Later pages reuse lns
        ' and continue from nvCurrentRecord.
        If nvCurrentPage < 1 Then
            lns = pfl.SortRecords(MLP2.MLP2ObjectTypes.Loan)

            ' lns2 starts empty, with an upper bound of -1, and grows by one slot for each open
            ' loan. If no loan is open, lns ends up empty and the loop below outputs no rows.
            Dim lns2(-1) As MLP2.LoanObject
            For i As Integer = 0 To UBound(lns, 1)
                If lns(i)("Closed") = MLP2.LoanClosedStatuses.Open Then
                    ReDim Preserve lns2(UBound(lns2, 1) + 1)
                    lns2(UBound(lns2, 1)) = lns(i)
                End If
            Next
            lns = lns2
        End If
        nvCurrentPage += 1
        DrawSnapshotHeader(g, fBTiny, Brushes.Black, svTitle, pfl, ExportFile)

        ' In export mode the page check is skipped, so a single call writes every remaining record
        ' to the file.
        Do While nvCurrentRecord <= UBound(lns, 1)
            If IsNothing(ExportFile) Then
                ' Stops when two more text lines would cross the bottom margin. For example, with
                ' a line height of 10, a cursor at 700 and a margin of 50, the sum 20+700+50=770
                ' exceeds a page height of 760, so the current record waits for the next page.
                If g.MeasureString("W", fTiny).Height * 2 + nvCursor + MarginTop > nvPageSize.Height Then
                    DrawSnapshot = True
                    Exit Do
                End If
            End If
            DrawSnapshotRecord(g, fTiny, Brushes.Black, lns(nvCurrentRecord), pfl, ExportFile)
            ' The index advances only after a record is output, so the next page starts with the
            ' first record not yet written.
            nvCurrentRecord += 1
        Loop
    End Function

    'Draws the report header for a given Equity Snapshot page.
    Private Sub DrawSnapshotHeader(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal svTitle As String, ByVal pfl As MLP2.Portfolio,
                                   Optional ByRef ExportFile As System.IO.StreamWriter = Nothing)
        ' Starts at zero, so it ends up holding the height of the tallest heading cell.
        Dim nvRecordHeight As Single

        If IsNothing(ExportFile) Then
            'Heading Information
            nvCursor += DrawString(svTitle, g, fLarge, b, MarginTop, nvCursor, 750, ftCenter)
            nvRecordHeight = 0

            g.DrawLine(Pens.Black, MarginTop, nvCursor, 800, nvCursor)

            'Account Information
            nvRecordHeight = Math.Max(DrawString(vbCrLf & "Account", g, f, b, MarginTop, nvCursor, 110, ftCenter), nvRecordHeight)
            ' Single-word headings are prefixed with a line break so they sit on the second line,
            ' level with the second word of the two-line headings.
            nvRecordHeight = Math.Max(DrawString(vbCrLf & "Borrower", g, f, b, 160, nvCursor, 110, ftCenter), nvRecordHeight)
            nvRecordHeight = Math.Max(DrawString(vbCrLf & "Lender", g, f, b, 270, nvCursor, 110, ftCenter), nvRecordHeight)

            'Investment Information
            nvRecordHeight = Math.Max(DrawString("Date" & vbCrLf & "Opened", g, f, b, 380, nvCursor, 60, ftCenter), nvRecordHeight)
            nvRecordHeight = Math.Max(DrawString("Date" & vbCrLf & "Matures", g, f, b, 440, nvCursor, 60, ftCenter), nvRecordHeight)
            nvRecordHeight = Math.Max(DrawString("Account" & vbCrLf & "Balance", g, f, b, 500, nvCursor, 90, ftCenter), nvRecordHeight)
            nvRecordHeight = Math.Max(DrawString("Amount" & vbCrLf & "Due", g, f, b, 590, nvCursor, 90, ftCenter), nvRecordHeight)
            nvRecordHeight = Math.Max(DrawString("Due" & vbCrLf & "Date", g, f, b, 680, nvCursor, 70, ftCenter), nvRecordHeight)
            nvRecordHeight = Math.Max(DrawString("Loan" & vbCrLf & "Status", g, f, b, 750, nvCursor, MarginTop, ftCenter), nvRecordHeight)

            ' The previous pen is disposed before it is replaced. The header ticks and the rule
            ' under the headings use a solid black pen.
            If pTick IsNot Nothing Then pTick.Dispose()
            pTick = New Pen(Color.Black)
            pTick.DashStyle = Drawing2D.DashStyle.Solid

            DrawTick(g, MarginTop, nvCursor, nvRecordHeight)

            DrawTick(g, 160, nvCursor, nvRecordHeight)
            DrawTick(g, 270, nvCursor, nvRecordHeight)

            DrawTick(g, 380, nvCursor, nvRecordHeight)
            DrawTick(g, 440, nvCursor, nvRecordHeight)
            DrawTick(g, 500, nvCursor, nvRecordHeight)
            DrawTick(g, 590, nvCursor, nvRecordHeight)
            DrawTick(g, 680, nvCursor, nvRecordHeight)
            DrawTick(g, 750, nvCursor, nvRecordHeight)

            DrawTick(g, 800, nvCursor, nvRecordHeight)

            nvCursor += nvRecordHeight
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
            ' After the header, pTick is left as a gray dashed pen for the row separators drawn
            ' later on the page.
            pTick.Dispose()
            pTick = New Pen(Color.Gray)
            pTick.DashStyle = Drawing2D.DashStyle.Dash
        Else
            ' The title is written on its own line as a single quoted field.
            ExportFile.WriteLine(Chr(34) & svTitle & Chr(34))

            Dim strLine As String = ""

            strLine = strLine & Chr(34) & "Account Number" & Chr(34) & ","
            strLine = strLine & Chr(34) & "Borrower" & Chr(34) & ","
            strLine = strLine & Chr(34) & "Lender" & Chr(34) & ","
            strLine = strLine & Chr(34) & "Date Opened" & Chr(34) & ","
            strLine = strLine & Chr(34) & "Date Matures" & Chr(34) & ","
            strLine = strLine & Chr(34) & "Account Balance" & Chr(34) & ","
            strLine = strLine & Chr(34) & "Amount Due" & Chr(34) & ","
            strLine = strLine & Chr(34) & "Due Date" & Chr(34) & ","
            strLine = strLine & Chr(34) & "Loan Status" & Chr(34) & ","

            ' The two custom field labels follow the nine fixed columns. The second label has no
            ' trailing comma, so the extended block below begins with its own comma, giving either
            ' 11 or 21 header columns.
            strLine = strLine & Chr(34) & pfl.phHeader.CFLoan1 & Chr(34) & ","
            strLine = strLine & Chr(34) & pfl.phHeader.CFLoan2 & Chr(34)

            ' When extended fields are enabled, ten note labels are appended in order from LXNote0
            ' to LXNote9.
            If pfl.phHeader.ExtendedFields Then
                strLine = strLine & "," & Chr(34) & pfl.phHeader.LXNote0 & Chr(34) & ","
                strLine = strLine & Chr(34) & pfl.phHeader.LXNote1 & Chr(34) & ","
                strLine = strLine & Chr(34) & pfl.phHeader.LXNote2 & Chr(34) & ","
                strLine = strLine & Chr(34) & pfl.phHeader.LXNote3 & Chr(34) & ","
                strLine = strLine & Chr(34) & pfl.phHeader.LXNote4 & Chr(34) & ","
                strLine = strLine & Chr(34) & pfl.phHeader.LXNote5 & Chr(34) & ","
                strLine = strLine & Chr(34) & pfl.phHeader.LXNote6 & Chr(34) & ","
                strLine = strLine & Chr(34) & pfl.phHeader.LXNote7 & Chr(34) & ","
                strLine = strLine & Chr(34) & pfl.phHeader.LXNote8 & Chr(34) & ","
                strLine = strLine & Chr(34) & pfl.phHeader.LXNote9 & Chr(34)
            End If

            ' The header is written as one line, directly after the title line.
            ExportFile.WriteLine(strLine)
        End If

    End Sub
#End Region
End Module
