' Renders an extended payment-detail report for one loan, either drawn page by page onto a
' Graphics surface or written as CSV rows to a StreamWriter. DrawExtendedDetail drives the work:
' it emits the column header, walks the payment list from a saved index, numbers each payment that
' PaymentCounts accepts, and hands those dated inside the start–finish range to
' DrawExtendedPayment before passing nvTotals to ExtendedPaymentFooter. Paging state lives in
' module-level fields (nvCurrentPage, nvCurrentRecord, nvCurrentPaymentNum, nvCursor, nvTotals,
' pTick) shared across calls. When drawing, a True result asks the caller for another page, and
' the next call resumes at nvCurrentRecord; the export path writes every remaining row in one
' call.
Imports System.Drawing.Drawing2D
Imports Moneylender_Professional.MLP2

Partial Public Module Reporting


    ''' <summary>
    ''' Returns True only when the page fills before the last payment is reached; it returns False
    ''' both when drawing finishes and in the export branch, which never assigns the result.
    ''' </summary>
    Public Function DrawExtendedDetail(ByVal g As Graphics, ByVal svTitle As String, ByVal cs As ComprehensiveRecordSet, ByVal nvRegPmt As Double, ByVal dtStart As Date, ByVal dtFinish As Date, Optional ByRef ExportFile As System.IO.StreamWriter = Nothing) As Boolean

        If IsNothing(ExportFile) Then
            DrawExtendedDetail = False
            'begin printing payments
            '-----------------------
            'setup fonts
            Initialize("Verdana")

            ' Totals and payment numbering are reset only on the first page, so both carry over
            ' unchanged onto continuation pages of the same report.
            If nvCurrentPage = 0 Then

                'Initialize Totals array
                ReDim nvTotals(5)   '6 totals
                nvTotals.Initialize()

                'Set the current payment number to zero, so we get the actual payment number skipping rectified or voided records.
                nvCurrentPaymentNum = 0
            End If
            nvCurrentPage += 1

            'Create the detailed report header
            ReportHeader(g, svTitle, dtStart, dtFinish, Nothing)

            'Draw a loan header
            If nvCurrentRecord < 1 Then
                ' The loan header appears only on the page that starts at the first payment;
                ' continuation pages start with the report header and column header.
                LoanHeader(g, fMedium, Brushes.Black, cs.Loan, cs.Borrowers(0), nvRegPmt, dtStart, dtFinish, Nothing)
            End If

            'begin listing payments
            'Create the column header
            ExtendedHeader(g, fBSmall, Brushes.Black)

            For z As Integer = nvCurrentRecord To UBound(cs.ComprehensivePayments)
                ' The check runs before a row is drawn, and z is saved, so the next call starts
                ' with the first unprinted payment. For example, with a page height of 1100,
                ' MarginTop of 50 and a 15-unit line, the break happens once nvCursor passes 1035.
                If nvCursor > (nvPageSize.Height - MarginTop) - (g.MeasureString("W", fMedium).Height) Then
                    DrawExtendedDetail = True
                    nvCurrentRecord = z
                    Exit Function
                End If


                Dim pm As ComprehensivePayment = cs.ComprehensivePayments(z)
                ' Every counted payment advances the number, even one outside the date range. The
                ' printed number is therefore its position in the loan's counted history: if three
                ' counted payments precede dtStart, the first row shown is No. 4.
                If PaymentCounts(pm.Payment) = True Then
                    'if the payment date is within our range, that is, after begin and before end.
                    nvCurrentPaymentNum += 1
                    ' The comparison uses dates only, with times dropped, and both ends are
                    ' inclusive.
                    If pm.Payment("DateApplied").Date >= dtStart.Date And pm.Payment("DateApplied").Date <= dtFinish.Date Then
                        DrawExtendedPayment(g, fTiny, Brushes.Black, pm, nvCurrentPaymentNum, cs.Loan)
                    End If
                End If
            Next

            ' The footer receives totals of the rows actually output, because only
            ' DrawExtendedPayment adds to nvTotals.
            ExtendedPaymentFooter(g, fBTiny, Brushes.Black, nvTotals)
        Else 'Export
            '
            'Export Copy of Extended Detail Record
            '
            'Draw a loan header
            LoanHeader(g, fMedium, Brushes.Black, cs.Loan, cs.Borrowers(0), nvRegPmt, dtStart, dtFinish, ExportFile)

            'begin listing payments
            'Create the column header
            ExtendedHeader(g, fBSmall, Brushes.Black, ExportFile)

            'Initialize Totals array
            ReDim nvTotals(5)   '6 totals
            ' Unlike the drawing path, export resets totals and numbering on every call, because
            ' it finishes in a single pass.
            nvTotals.Initialize()
            nvCurrentPaymentNum = 0

            ' Export also starts at nvCurrentRecord rather than zero, so any records before that
            ' index are neither written nor numbered. There is no page-break check here.
            For z As Integer = nvCurrentRecord To UBound(cs.ComprehensivePayments)
                Dim pm As ComprehensivePayment = cs.ComprehensivePayments(z)
                If PaymentCounts(pm.Payment) = True Then
                    'if the payment date is within our range, that is, after begin and before end.
                    nvCurrentPaymentNum += 1
                    If pm.Payment("DateApplied").Date >= dtStart.Date And pm.Payment("DateApplied").Date <= dtFinish.Date Then
                        DrawExtendedPayment(g, fTiny, Brushes.Black, pm, nvCurrentPaymentNum, cs.Loan, ExportFile)
                    End If
                End If
            Next

            ExtendedPaymentFooter(g, fBTiny, Brushes.Black, nvTotals, ExportFile)

        End If
    End Function


    ''' <summary>Draws columns for the extended payment detail.</summary>
    ''' <param name="g">The graphics object to which we will draw.</param>
    ''' <param name="f">The font in which the report is to be drawn.  The header bold version of the font will be used ro render the text.</param>
    ''' <param name="b">The brush, typically black, in which to draw the column header.</param>
    Private Sub ExtendedHeader(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, Optional ByRef ExportFile As System.IO.StreamWriter = Nothing)

        If IsNothing(ExportFile) Then
            ' The bold copy is disposed at the end of the drawing branch.
            Dim fh As New Font(f, FontStyle.Bold)
            Dim h As Single = 0

            'draw top line
            Using pTop As New Pen(Color.Black)
                ' MarginTop serves as the left x-coordinate, and 800 as the right edge of every
                ' rule and row.
                g.DrawLine(pTop, MarginTop, nvCursor, 800, nvCursor)
            End Using

            'column headers
            h = Math.Max(DrawString(vbCrLf & "No.", g, fh, b, MarginTop, nvCursor, 30, ftCenter), h)
            ' Each DrawString returns the height it used, and h keeps the tallest, so the header
            ' row fits the two-line labels. One-word labels are prefixed with a line break so they
            ' bottom-align with the rest. Each column's x plus its width gives the next x, for
            ' example 135 + 55 = 190.
            h = Math.Max(DrawString("Date" & vbCrLf & "Applied", g, fh, b, 80, nvCursor, 55, ftCenter), h)
            h = Math.Max(DrawString("Date" & vbCrLf & "Received", g, fh, b, 135, nvCursor, 55, ftCenter), h)
            h = Math.Max(DrawString("Pmt" & vbCrLf & "Stat", g, fh, b, 190, nvCursor, 30, ftCenter), h)
            h = Math.Max(DrawString("Payment" & vbCrLf & "Amount", g, fh, b, 220, nvCursor, 75, ftCenter), h)
            h = Math.Max(DrawString("Other" & vbCrLf & "Fees", g, fh, b, 295, nvCursor, 70, ftCenter), h)
            h = Math.Max(DrawString("Late Fees" & vbCrLf & "Assessed", g, fh, b, 365, nvCursor, 60, ftCenter), h)
            h = Math.Max(DrawString("Late Fees" & vbCrLf & "Paid", g, fh, b, 425, nvCursor, 60, ftCenter), h)
            h = Math.Max(DrawString(vbCrLf & "Principal", g, fh, b, 485, nvCursor, 75, ftCenter), h)
            h = Math.Max(DrawString(vbCrLf & "Interest", g, fh, b, 560, nvCursor, 70, ftCenter), h)
            h = Math.Max(DrawString("Loan" & vbCrLf & "Balance", g, fh, b, 630, nvCursor, 75, ftCenter), h)
            h = Math.Max(DrawString(vbCrLf & "Description", g, fh, b, 705, nvCursor, 95, ftCenter), h)

            ' pTick is a shared pen; it is swapped to solid black here for the header ticks and
            ' underline.
            If pTick IsNot Nothing Then pTick.Dispose()
            pTick = New Pen(Color.Black)
            pTick.DashStyle = DashStyle.Solid

            ' Thirteen tick positions mark the edges of the twelve columns, using the same x
            ' values as the labels.
            DrawTick(g, MarginTop, nvCursor, h)
            DrawTick(g, 80, nvCursor, h)
            DrawTick(g, 135, nvCursor, h)
            DrawTick(g, 190, nvCursor, h)
            DrawTick(g, 220, nvCursor, h)
            DrawTick(g, 295, nvCursor, h)
            DrawTick(g, 365, nvCursor, h)
            DrawTick(g, 425, nvCursor, h)
            DrawTick(g, 485, nvCursor, h)
            DrawTick(g, 560, nvCursor, h)
            DrawTick(g, 630, nvCursor, h)
            DrawTick(g, 705, nvCursor, h)
            DrawTick(g, 800, nvCursor, h)

            nvCursor += h
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)

            pTick.Dispose()
            fh.Dispose()
            ' The pen is left gray and dashed for the payment rows, so this header must be drawn
            ' before DrawExtendedPayment uses pTick.
            pTick = New Pen(Color.Gray)
            pTick.DashStyle = DashStyle.Dash
        Else
            'Export
            Dim s As String = ""
            ' The twelve quoted labels follow the same column order as the export row in
            ' DrawExtendedPayment.
            s &= """No."","
            s &= """Date Applied"","
            s &= """Date Received"","
            s &= """Pmt Status"","
            s &= """Pyment Amount"","
            s &= """Other Fees"","
            s &= """Late Fees Assessed"","
            s &= """Late Fees Paid"","
            s &= """Principal"","
            s &= """Interest"","
            s &= """Loan Balance"","
            s &= """Description"""

            ExportFile.WriteLine(s)

        End If


    End Sub

    ''' <summary>
    ''' Outputs one payment in either mode, and in both modes adds its amounts to nvTotals.
    ''' </summary>
    Private Sub DrawExtendedPayment(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal pmt As ComprehensivePayment, ByVal number As Integer, ByVal ln As Loan, Optional ByRef ExportFile As System.IO.StreamWriter = Nothing)
        Dim h As Single

        If IsNothing(ExportFile) Then
            'draw the basic columns.
            h = 0

            ' Column x positions and widths match ExtendedHeader so values sit under their labels;
            ' money is right-aligned.
            h = Math.Max(DrawString(number.ToString(), g, f, b, MarginTop, nvCursor, 30, ftLeft), h)
            h = Math.Max(DrawString(FormatDateTime(pmt.Payment("DateApplied"), DateFormat.ShortDate), g, f, b, 80, nvCursor, 55, ftLeft), h)
            h = Math.Max(DrawString(FormatDateTime(pmt.Payment("DateReceived"), DateFormat.ShortDate), g, f, b, 135, nvCursor, 55, ftLeft), h)
            h = Math.Max(DrawString(StatusString(pmt.Payment, ln), g, f, b, 190, nvCursor, 30, ftCenter), h)
            h = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(pmt.Payment("Amount"), Config.CurrencyPrecision), g, f, b, 220, nvCursor, 75, ftRight), h)
            h = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(pmt.Payment("ThirdParty"), Config.CurrencyPrecision), g, f, b, 295, nvCursor, 70, ftRight), h)
            h = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(pmt.Payment("LateFeeAmount"), Config.CurrencyPrecision), g, f, b, 365, nvCursor, 60, ftRight), h)
            h = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(pmt.Payment("FeesRepaid"), Config.CurrencyPrecision), g, f, b, 425, nvCursor, 60, ftRight), h)
            h = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(pmt.Payment("Principal"), Config.CurrencyPrecision), g, f, b, 485, nvCursor, 75, ftRight), h)
            h = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(pmt.Payment("Interest"), Config.CurrencyPrecision), g, f, b, 560, nvCursor, 70, ftRight), h)
            h = Math.Max(DrawString(Config.CurrencyChar & FormatNumber(pmt.Payment("Balance"), Config.CurrencyPrecision), g, f, b, 630, nvCursor, 75, ftRight), h)
            h = Math.Max(DrawString(pmt.Payment("Description"), g, f, b, 705, nvCursor, 95, ftLeft), h)

            'next, draw the fees
            Dim h2 As Single = 0    'height for this fee line
            ' FeeParties and FeeDates are indexed by the same i, so they must be at least as long
            ' as FeeAmounts. Each fee band is as tall as its party text wrapped to 405 units, and
            ' h2 grows by that same height. For example, party texts measuring 10 and 20 put bands
            ' at offsets 0 and 10 and leave h2 at 30.
            For i As Integer = 0 To UBound(pmt.FeeAmounts)
                'draw light gray rectangle
                g.FillRectangle(Brushes.LightGray, New RectangleF(MarginTop, nvCursor + h + h2, 750, g.MeasureString(pmt.FeeParties(i), fMicro, New SizeF(405, 500), ftLeft).Height))

                DrawString(Config.CurrencyChar & FormatNumber(pmt.FeeAmounts(i), Config.CurrencyPrecision), g, fMicro, b, 265, nvCursor + h + h2, 85, ftRight)
                DrawString(FormatDateTime(pmt.FeeDates(i), DateFormat.ShortDate), g, fMicro, b, 350, nvCursor + h + h2, 45, ftCenter)
                h2 += DrawString(pmt.FeeParties(i), g, fMicro, b, 395, nvCursor + h + h2, 405, ftLeft)
            Next

            'we now have the height of the data and fee sections.
            DrawTick(g, MarginTop, nvCursor, h)
            ' Full column ticks cover only the main data row of height h; the fee section gets
            ' only its outer edges below.
            DrawTick(g, 80, nvCursor, h)
            DrawTick(g, 135, nvCursor, h)
            DrawTick(g, 190, nvCursor, h)
            DrawTick(g, 220, nvCursor, h)
            DrawTick(g, 295, nvCursor, h)
            DrawTick(g, 365, nvCursor, h)
            DrawTick(g, 425, nvCursor, h)
            DrawTick(g, 485, nvCursor, h)
            DrawTick(g, 560, nvCursor, h)
            DrawTick(g, 630, nvCursor, h)
            DrawTick(g, 705, nvCursor, h)
            DrawTick(g, 800, nvCursor, h)

            nvCursor += h
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)

            'finally, draw fees
            DrawTick(g, MarginTop, nvCursor, h2)
            DrawTick(g, 800, nvCursor, h2)

            'draw two bottom line
            nvCursor += h2
            ' With no fees, h2 is zero and this line is drawn over the previous one.
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
        Else
            'Export loan 
            Dim s As String = ""
            ' Number and amounts are left unquoted; dates, status and description are quoted. Fee
            ' lines are not exported.
            s &= number.ToString() & ","
            s &= """" & FormatDateTime(pmt.Payment("DateApplied"), DateFormat.ShortDate) & ""","
            s &= """" & FormatDateTime(pmt.Payment("DateReceived"), DateFormat.ShortDate) & ""","
            s &= """" & StatusString(pmt.Payment, ln) & ""","
            ' Amounts are rounded and written in the invariant culture, so they have a '.' decimal
            ' point, no currency symbol and no group separators. For example, 123.456 at precision
            ' 2 becomes 123.46.
            s &= Convert.ToString(Math.Round(pmt.Payment("Amount"), Config.CurrencyPrecision), System.Globalization.CultureInfo.InvariantCulture) & ","
            s &= Convert.ToString(Math.Round(pmt.Payment("ThirdParty"), Config.CurrencyPrecision), System.Globalization.CultureInfo.InvariantCulture) & ","
            s &= Convert.ToString(Math.Round(pmt.Payment("LateFeeAmount"), Config.CurrencyPrecision), System.Globalization.CultureInfo.InvariantCulture) & ","
            s &= Convert.ToString(Math.Round(pmt.Payment("FeesRepaid"), Config.CurrencyPrecision), System.Globalization.CultureInfo.InvariantCulture) & ","
            s &= Convert.ToString(Math.Round(pmt.Payment("Principal"), Config.CurrencyPrecision), System.Globalization.CultureInfo.InvariantCulture) & ","
            s &= Convert.ToString(Math.Round(pmt.Payment("Interest"), Config.CurrencyPrecision), System.Globalization.CultureInfo.InvariantCulture) & ","
            s &= Convert.ToString(Math.Round(pmt.Payment("Balance"), Config.CurrencyPrecision), System.Globalization.CultureInfo.InvariantCulture) & ","
            ' Embedded quotes are doubled, following CSV rules, so He said "ok" is written as "He
            ' said ""ok""".
            s &= """" & Convert.ToString(pmt.Payment("Description")).Replace("""", """""") & """"

            ExportFile.WriteLine(s)
        End If

        ' The index order (Amount, Principal, Interest, FeesRepaid, ThirdParty, LateFeeAmount)
        ' differs from the column order, so any reader of nvTotals must use these indices.
        nvTotals(0) += pmt.Payment("Amount")
        nvTotals(1) += pmt.Payment("Principal")
        nvTotals(2) += pmt.Payment("Interest")
        nvTotals(3) += pmt.Payment("FeesRepaid")
        nvTotals(4) += pmt.Payment("ThirdParty")
        nvTotals(5) += pmt.Payment("LateFeeAmount")

    End Sub

End Module
