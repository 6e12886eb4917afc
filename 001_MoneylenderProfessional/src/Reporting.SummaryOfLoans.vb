' Builds a per-lender statement of loans for a date range, and either draws it page by page on a
' Graphics surface or writes it as comma-separated lines to a StreamWriter. On its first page
' call, DrawSOL gathers each loan's period payments, lowest balance and status code into shared
' arrays, adding one total row per lender and a portfolio total. Each later call resumes drawing
' from the lender and row indices it saved, and returns True while rows remain. SOLHeader draws or
' writes one lender's captions and SOLRecord one row; both use the same column x positions, the
' shared nvCursor and the pTick pen. SOLHeader must run before SOLRecord on a page, because it
' leaves pTick set to the gray dashed pen that SOLRecord uses for its row separators.
Partial Public Module Reporting

#Region "declarations"

#End Region

#Region "Statement Of Loans Due Draw"
    ''' <summary>
    ''' Returns True when the page fills before every lender is drawn, so the caller must call again
    ''' with a new page. Reaching the end returns the Boolean default, False. When ExportFile is
    ''' given, every remaining row is written in a single call.
    ''' </summary>
    Public Function DrawSOL(g As Graphics, svTitle As String, pfl As MLP2.Portfolio, dtStart As Date, dtFinish As Date, IncludeClosed As Boolean, SortAccount As Boolean, Optional ByRef ExportFile As IO.StreamWriter = Nothing) As Boolean
        Initialize("Verdana")

        ' The data is rebuilt only when nvCurrentPage is 0, so it must be 0 on the first call of a
        ' report. Later pages reuse lds, x, y and z as they were left.
        If nvCurrentPage = 0 Then

            Dim LenderSorted() As MLP2.LoanObject = pfl.SortRecords(MLP2.MLP2ObjectTypes.Lender)
            Dim b As Integer


            ' z is the lender count, which is also the index of the Portfolio Total entry added
            ' below. For example, 3 lenders fill lds(0) to lds(2), and lds(3) holds the total.
            z = UBound(LenderSorted) + 1
            ReDim lds(UBound(LenderSorted) + 1)
            lds(UBound(lds)) = New LenderData
            lds(UBound(lds)).LenderName = "Portfolio Total"
            ReDim lds(UBound(lds)).lt(0)
            lds(UBound(lds)).lt(0) = New LenderTotal
            lds(UBound(lds)).lt(0).MonthString = "Portfolio Total"

            For a = 0 To UBound(LenderSorted)
                lds(a) = New LenderData
                lds(a).LenderName = LenderSorted(a).ToString

                ' Each lender's lt array gets one slot per loan plus a last slot for the lender
                ' total. All slots are created up front, so even skipped loans have an object to
                ' zero.
                Dim los() As MLP2.LoanObject = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Loan, 1, LenderSorted(a).ObjectID)
                ReDim lds(a).lt(UBound(los) + 1)
                For c = 0 To UBound(lds(a).lt)
                    lds(a).lt(c) = New LenderTotal
                Next

                For b = 0 To UBound(los)
                    Dim loa As MLP2.Loan = los(b)
                    ' A loan is included when it opened by dtFinish and is still open, closed on
                    ' or after dtStart, or IncludeClosed is set. For example, a loan closed the
                    ' month before dtStart appears only with IncludeClosed.
                    Dim InPeriod As Boolean = loa("OpenDate").Date <= dtFinish.Date
                    Dim InPortolio As Boolean = (loa("Closed") = MLP2.LoanClosedStatuses.Open Or loa("CloseDate").Date >= dtStart.Date)
                    InPortolio = InPortolio Or IncludeClosed
                    lds(a).lt(b).Include = InPeriod And InPortolio
                    ' Excluded loans jump to SkipIt, where their slot is zeroed. This lets the
                    ' totals below add every slot without checking Include.
                    If lds(a).lt(b).Include = False Then GoTo SkipIt
                    lds(a).lt(b).MonthString = loa("AccountNumber")
                    lds(a).lt(b).LoanOpenDate = loa("OpenDate")
                    ' Uses the company when the company preference is on and a company is
                    ' recorded. Otherwise it uses the last name plus the first initial, and falls
                    ' back to the company when both name parts are empty.
                    Dim BP1 As MLP2.Borrower = pfl.LoanObject(loa("Borrower1"), MLP2.MLP2ObjectTypes.Borrower, True)
                    If MLP2.Config.CompanyPreference And Len(BP1("Company")) > 0 Then
                        lds(a).lt(b).BorrowerName = BP1("Company")
                    ElseIf Len(BP1("LastName")) > 0 Or Len(BP1("FirstName")) > 0 Then
                        lds(a).lt(b).BorrowerName = Trim(BP1("LastName") & " " & Mid(BP1("FirstName"), 1, 1))
                    Else
                        lds(a).lt(b).BorrowerName = BP1("Company")
                    End If
                    ' Balance starts at the principal and drops to the lowest Balance of any
                    ' counted payment. For example, principal 1000 with payment balances 900 and
                    ' 800 gives 800, the "Lowest Balance" column.
                    lds(a).lt(b).Balance = loa("Principal")
                    Dim dateFirstPayment As Date = loa("FirstPayment")
                    Dim svSubIndex As MLP2.LoanObject() = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Payment, 1, loa.ObjectID)

                    For i = 0 To UBound(svSubIndex)
                        ' Only positive payments dated by dtFinish (by the field named in
                        ' svDateField) that PaymentCounts accepts affect balance and status. Of
                        ' these, only payments dated on or after dtStart add to the period
                        ' amounts.
                        If svSubIndex(i)(svDateField).Date <= dtFinish.Date And PaymentCounts(CType(svSubIndex(i), MLP2.Payment)) And svSubIndex(i)("Amount") > 0 Then
                            ' dateFirstPayment ends as the DateReceived of the last qualifying
                            ' payment, in the order SortSubindexRecords returns, and feeds
                            ' GetStatus below. With no qualifying payment it keeps the loan's
                            ' FirstPayment value.
                            dateFirstPayment = svSubIndex(i)("DateReceived").Date
                            lds(a).lt(b).Balance = Math.Min(lds(a).lt(b).Balance, svSubIndex(i)("Balance"))
                            If svSubIndex(i)(svDateField).Date >= dtStart.Date Then
                                lds(a).lt(b).LateFees += svSubIndex(i)("FeesRepaid")
                                lds(a).lt(b).Principal += svSubIndex(i)("Principal")
                                lds(a).lt(b).TotalPaid += svSubIndex(i)("Amount")
                                lds(a).lt(b).Interest += svSubIndex(i)("Interest")
                                lds(a).lt(b).Fees += svSubIndex(i)("ThirdParty")
                            End If
                        End If
                    Next

                    ' A loan counts as closed only if it closed by dtFinish. A loan closed after
                    ' dtFinish is rated by GetStatus as of dtFinish, like an open loan.
                    Dim dateCheck As Date = loa("CloseDate")
                    If loa("Closed") <> MLP2.LoanClosedStatuses.Open And dateCheck.Date <= dtFinish.Date Then
                        lds(a).lt(b).Status = "CLOSED"
                        lds(a).lt(b).Balance = 0
                    Else
                        ' Maps the LoanStatuses value to a short code. A value not listed here
                        ' leaves Status as it was.
                        Select Case MLP2.Loan.GetStatus(dateFirstPayment, dtFinish.Date, loa("LoanType"))
                            Case MLP2.LoanStatuses.Current
                                lds(a).lt(b).Status = "PAID"
                            Case MLP2.LoanStatuses.Due
                                lds(a).lt(b).Status = "DUE"
                            Case MLP2.LoanStatuses.Late_30_Days
                                lds(a).lt(b).Status = "L30"
                            Case MLP2.LoanStatuses.Late_60_Days
                                lds(a).lt(b).Status = "L60"
                            Case MLP2.LoanStatuses.Late_90_Days
                                lds(a).lt(b).Status = "L90"
                            Case MLP2.LoanStatuses.Late_120_Days
                                lds(a).lt(b).Status = "L120"
                            Case MLP2.LoanStatuses.Late_150_Days
                                lds(a).lt(b).Status = "L150"
                            Case MLP2.LoanStatuses.Late_180_Days
                                lds(a).lt(b).Status = "L180"
                            Case MLP2.LoanStatuses.Severely_Late
                                lds(a).lt(b).Status = "SVR"
                        End Select
                    End If

                    ' Continue For keeps included loans from falling through into the zeroing
                    ' block below.
                    Continue For


SkipIt:
                    lds(a).lt(b).Status = "SKIPPED"
                    lds(a).lt(b).Fees = 0
                    lds(a).lt(b).Interest = 0
                    lds(a).lt(b).LateFees = 0
                    lds(a).lt(b).Principal = 0
                    lds(a).lt(b).TotalPaid = 0
                    lds(a).lt(b).Balance = 0
                Next
            Next

            ' pfTotal is the last lds index, the Portfolio Total entry, whose single lt(0) row
            ' accumulates every lender total.
            Dim pfTotal As Integer = UBound(lds)
            For a = 0 To UBound(LenderSorted)
                Dim lenTotal As Integer = UBound(lds(a).lt)
                lds(a).lt(lenTotal).MonthString = "Lender Total"
                ' The lender total in the last lt slot sums every loan slot. Skipped slots were
                ' zeroed, so they add nothing.
                For b = 0 To lenTotal - 1
                    lds(a).lt(lenTotal).Fees += lds(a).lt(b).Fees
                    lds(a).lt(lenTotal).Interest += lds(a).lt(b).Interest
                    lds(a).lt(lenTotal).LateFees += lds(a).lt(b).LateFees
                    lds(a).lt(lenTotal).Principal += lds(a).lt(b).Principal
                    lds(a).lt(lenTotal).TotalPaid += lds(a).lt(b).TotalPaid
                    lds(a).lt(lenTotal).Balance += lds(a).lt(b).Balance
                Next

                lds(pfTotal).lt(0).Fees += lds(a).lt(lenTotal).Fees
                lds(pfTotal).lt(0).Interest += lds(a).lt(lenTotal).Interest
                lds(pfTotal).lt(0).LateFees += lds(a).lt(lenTotal).LateFees
                lds(pfTotal).lt(0).Principal += lds(a).lt(lenTotal).Principal
                lds(pfTotal).lt(0).TotalPaid += lds(a).lt(lenTotal).TotalPaid
                lds(pfTotal).lt(0).Balance += lds(a).lt(lenTotal).Balance

            Next

            ' When not sorting by account, each lender's rows are reordered by borrower name. The
            ' loop stops before the Portfolio Total entry, which has only one row.
            If SortAccount = False Then
                For l = 0 To lds.GetUpperBound(0) - 1
                    Dim leSort(lds(l).lt.GetUpperBound(0)) As String
                    For e = 0 To leSort.GetUpperBound(0) - 1
                        leSort(e) = lds(l).lt(e).BorrowerName
                    Next
                    ' The key "zzzz" goes to the total slot, so it sorts after any borrower name
                    ' that comes before it and stays last.
                    leSort(leSort.GetUpperBound(0)) = "zzzz"
                    ' Array.Sort reorders lt in step with the keys, so each row moves with its
                    ' borrower name.
                    Array.Sort(leSort, lds(l).lt)
                Next
            End If

            ' x and y are the lender and row to resume from, starting at the very first row.
            x = 0
            y = 0
        End If

        ' ReportHeader runs on every call, so each page, and the export, starts with the report
        ' header.
        nvCurrentPage = nvCurrentPage + 1
        svSOLBalanceField = "Lowest" & vbNewLine & "Balance"
        ReportHeader(g, svTitle, dtStart, dtFinish, ExportFile)

        If IsNothing(ExportFile) Then

            ' With one lender, z drops from 1 to 0. The Portfolio Total entry, which would only
            ' repeat that lender's total, is then not output.
            If z = 1 Then z = 0

            For c = x To z
                Dim MyS As Single = g.MeasureString("W", fMedium).Height
                ' A new lender starts only if its header and a line fit: the 20 spacing, the lender
                ' name, the two-line captions and one line.
                Dim HeaderS As Single = 20 + g.MeasureString(lds(c).LenderName, fBLarge, 720).Height + g.MeasureString("W" & vbNewLine & "W", fBSmall).Height
                ' If the header plus one line would pass the bottom limit, the position is saved
                ' with row 0. Returning True asks the caller for another page, where this lender
                ' starts over.
                If nvCursor > nvPageSize.Height - 2 * MarginTop - HeaderS - MyS Then
                    x = c
                    y = 0
                    Return True
                End If

                ' The header is drawn even when resuming at row y > 0, so a continued lender
                ' repeats its captions on the new page. This call also resets pTick for the rows.
                SOLHeader(g, fBSmall, Brushes.Black, lds(c).LenderName, ExportFile)
                ' The loop stops before the last slot, which is the total drawn afterwards. For
                ' the Portfolio Total entry the range is empty, so only its total row is drawn.
                For b = y To UBound(lds(c).lt) - 1
                    ' When a row no longer fits, c and b are saved. The next call redraws this
                    ' lender's header and continues from row b.
                    If nvCursor > nvPageSize.Height - 2 * MarginTop - g.MeasureString("W", fMedium).Height Then
                        x = c
                        y = b
                        Return True
                    End If

                    ' Rows whose Include is False are not drawn, although their zeroed values are
                    ' already part of the totals.
                    If (dtFinish.Date >= lds(c).lt(b).LoanOpenDate.Date Or lds(c).lt(b).TotalPaid > 0) AndAlso lds(c).lt(b).Include Then
                        SOLRecord(g, fTiny, Brushes.Black, lds(c).lt(b), ExportFile)
                    End If
                Next
                ' y is reset so the next lender starts at its first row.
                y = 0
                ' The total row uses the bold tiny font and is drawn without a fit check of its
                ' own.
                SOLRecord(g, fBTiny, Brushes.Black, lds(c).lt(UBound(lds(c).lt)), ExportFile)
            Next

        Else 'start of create file code.

            ' The export path applies the same single-lender rule but has no page checks, so every
            ' remaining lender is written in this one call.
            If z = 1 Then z = 0

            For c = x To z
                SOLHeader(g, fBSmall, Brushes.Black, lds(c).LenderName, ExportFile)
                For b = y To UBound(lds(c).lt) - 1
                    If (dtFinish.Date >= lds(c).lt(b).LoanOpenDate.Date Or lds(c).lt(b).TotalPaid > 0) AndAlso lds(c).lt(b).Include Then
                        SOLRecord(g, fTiny, Brushes.Black, lds(c).lt(b), ExportFile)
                    End If
                Next
                SOLRecord(g, fBTiny, Brushes.Black, lds(c).lt(UBound(lds(c).lt)), ExportFile)
            Next

        End If 'end of create file code.

    End Function

    ''' <summary>
    ''' Draws a lender name with column captions, ticks and rules, or writes the captions as one CSV
    ''' line.
    ''' </summary>
    Private Sub SOLHeader(g As Graphics, f As Font, b As Brush, ld As String, Optional ByRef ExportFile As IO.StreamWriter = Nothing)
        If IsNothing(ExportFile) Then
            ' The 20-unit gap separates this lender from the rows above it. The name's height,
            ' MyS, sets where the captions begin.
            nvCursor += 20
            Dim MyS As Single = DrawString(ld, g, fBLarge, b, 65, nvCursor, 720, ftLeft)
            Dim mx As Single

            ' mx starts at 0 and keeps the tallest caption height. The leading vbNewLine makes
            ' one-word captions fill two lines, like the two-word ones.
            mx = Math.Max(DrawString(vbNewLine & "Account No.", g, f, b, MarginTop, nvCursor + MyS, 110, ftCenter), mx)
            mx = Math.Max(DrawString(vbNewLine & "Borrower", g, f, b, 160, nvCursor + MyS, 100, ftCenter), mx)
            mx = Math.Max(DrawString("Total" & vbNewLine & "Received", g, f, b, 260, nvCursor + MyS, 90, ftCenter), mx)
            mx = Math.Max(DrawString(vbNewLine & "Principal", g, f, b, 350, nvCursor + MyS, 90, ftCenter), mx)
            mx = Math.Max(DrawString(vbNewLine & "Interest", g, f, b, 440, nvCursor + MyS, 90, ftCenter), mx)
            mx = Math.Max(DrawString("Late" & vbNewLine & "Fees", g, f, b, 530, nvCursor + MyS, 60, ftCenter), mx)
            mx = Math.Max(DrawString("Other" & vbNewLine & "Fees", g, f, b, 590, nvCursor + MyS, 70, ftCenter), mx)
            mx = Math.Max(DrawString(svSOLBalanceField, g, f, b, 660, nvCursor + MyS, 90, ftCenter), mx)
            mx = Math.Max(DrawString("Loan" & vbNewLine & "Status", g, f, b, 750, nvCursor + MyS, MarginTop, ftCenter), mx)

            ' The old pen is disposed before a new one is assigned, and the header rules use solid
            ' black.
            If pTick IsNot Nothing Then pTick.Dispose()
            pTick = New Pen(Color.Black)
            pTick.DashStyle = Drawing2D.DashStyle.Solid
            ' The outer ticks at MarginTop and 800 span both the name and the captions, while the
            ' inner ticks cover only the caption band.
            DrawTick(g, MarginTop, nvCursor, MyS + mx)
            DrawTick(g, 160, nvCursor + MyS, mx)
            DrawTick(g, 260, nvCursor + MyS, mx)
            DrawTick(g, 350, nvCursor + MyS, mx)
            DrawTick(g, 440, nvCursor + MyS, mx)
            DrawTick(g, 530, nvCursor + MyS, mx)
            DrawTick(g, 590, nvCursor + MyS, mx)
            DrawTick(g, 660, nvCursor + MyS, mx)
            DrawTick(g, 750, nvCursor + MyS, mx)
            DrawTick(g, 800, nvCursor, MyS + mx)
            ' These three rules sit above the name, between the name and the captions, and below
            ' the captions.
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)
            g.DrawLine(pTick, MarginTop, nvCursor + MyS, 800, nvCursor + MyS)
            g.DrawLine(pTick, MarginTop, nvCursor + MyS + mx, 800, nvCursor + MyS + mx)
            nvCursor += MyS + mx

            ' pTick is left as a gray dashed pen, which SOLRecord uses for the line under each
            ' row.
            pTick.Dispose()
            pTick = New Pen(Color.Gray)
            pTick.DashStyle = Drawing2D.DashStyle.Dash

        Else 'start of create file code.

            Dim swriteline As String = ""
            swriteline = swriteline & """Account No.""" & ","
            swriteline = swriteline & """Borrower""" & ","
            swriteline = swriteline & """Total Received""" & ","
            swriteline = swriteline & """Principal""" & ","
            swriteline = swriteline & """Interest""" & ","
            swriteline = swriteline & """Late Fees""" & ","
            swriteline = swriteline & """Other Fees""" & ","
            ' The balance caption is written as is, so its vbNewLine stays inside the quotes and
            ' that field spans two lines in the file.
            swriteline = swriteline & """" & svSOLBalanceField & ""","
            swriteline = swriteline & """Loan Status"""
            ExportFile.WriteLine(swriteline)

        End If 'end of create file code.

    End Sub

    ''' <summary>
    ''' Draws one row at nvCursor and advances it by the tallest cell, or writes the row as a CSV
    ''' line.
    ''' </summary>
    Private Sub SOLRecord(g As Graphics, f As Font, b As Brush, lt As LenderTotal, Optional ByRef ExportFile As IO.StreamWriter = Nothing)

        If IsNothing(ExportFile) Then

            Dim mx As Single

            ' Text columns are left-aligned. Money columns are right-aligned, with the currency
            ' character and FormatNumber to CurrencyPrecision digits.
            mx = Math.Max(DrawString(lt.MonthString, g, f, b, MarginTop, nvCursor, 110, ftLeft), mx)
            mx = Math.Max(DrawString(lt.BorrowerName, g, f, b, 160, nvCursor, 100, ftLeft), mx)
            mx = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.TotalPaid, MLP2.Config.CurrencyPrecision), g, f, b, 260, nvCursor, 90, ftRight), mx)
            mx = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.Principal, MLP2.Config.CurrencyPrecision), g, f, b, 350, nvCursor, 90, ftRight), mx)
            mx = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.Interest, MLP2.Config.CurrencyPrecision), g, f, b, 440, nvCursor, 90, ftRight), mx)
            mx = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.LateFees, MLP2.Config.CurrencyPrecision), g, f, b, 530, nvCursor, 60, ftRight), mx)
            mx = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.Fees, MLP2.Config.CurrencyPrecision), g, f, b, 590, nvCursor, 70, ftRight), mx)
            mx = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.Balance, MLP2.Config.CurrencyPrecision), g, f, b, 660, nvCursor, 90, ftRight), mx)
            mx = Math.Max(DrawString(lt.Status, g, f, b, 750, nvCursor, MarginTop, ftCenter), mx)

            ' The ticks span the row height mx at the same x positions as the header columns.
            DrawTick(g, MarginTop, nvCursor, mx)
            DrawTick(g, 160, nvCursor, mx)
            DrawTick(g, 260, nvCursor, mx)
            DrawTick(g, 350, nvCursor, mx)
            DrawTick(g, 440, nvCursor, mx)
            DrawTick(g, 530, nvCursor, mx)
            DrawTick(g, 590, nvCursor, mx)
            DrawTick(g, 660, nvCursor, mx)
            DrawTick(g, 750, nvCursor, mx)
            DrawTick(g, 800, nvCursor, mx)
            nvCursor += mx
            ' The separator is drawn after nvCursor moves, so it sits under the row, using the pen
            ' SOLHeader left.
            g.DrawLine(pTick, MarginTop, nvCursor, 800, nvCursor)

        Else 'start of create file code.
            Dim swriteline As String = ""
            ' Text fields are quoted with any inner quotes doubled, so A"B is written as "A""B".
            swriteline = swriteline & """" & Replace(lt.MonthString, """", """""") & """"
            swriteline = swriteline & ",""" & Replace(lt.BorrowerName, """", """""") & """"
            ' Amounts are rounded to CurrencyPrecision and written in the invariant culture: a
            ' period as the decimal separator, with no currency character or grouping. Math.Round
            ' sends a midpoint to the even digit, so 10.5 at precision 0 becomes 10.
            swriteline = swriteline & "," & Math.Round(lt.TotalPaid, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)
            swriteline = swriteline & "," & Math.Round(lt.Principal, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)
            swriteline = swriteline & "," & Math.Round(lt.Interest, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)
            swriteline = swriteline & "," & Math.Round(lt.LateFees, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)
            swriteline = swriteline & "," & Math.Round(lt.Fees, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)
            swriteline = swriteline & "," & Math.Round(lt.Balance, MLP2.Config.CurrencyPrecision).ToString(System.Globalization.CultureInfo.InvariantCulture)
            ' Status is quoted without doubling, because DrawSOL sets it only to fixed codes that
            ' contain no quotes.
            swriteline = swriteline & ",""" & lt.Status & """"
            ExportFile.WriteLine(swriteline)

        End If 'end of create file code.

    End Sub
#End Region


End Module
