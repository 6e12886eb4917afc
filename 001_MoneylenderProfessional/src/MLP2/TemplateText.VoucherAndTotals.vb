' Prints loan vouchers onto sheets and computes the calendar-year totals that voucher templates
' display. The PrintPage handler takes each VoucherRecord from the shared enumerator enP and
' copies its parts into module-level fields (ln, pkg, bwr, fees, lndr, pmts, rates, regpmt). It
' then sets the tags and draws the template at an offset on the sheet. The Compute functions read
' those same pmts and ln fields, so their results belong to whichever record was loaded last. enP
' must already sit on a record before printing starts, because Current is read before any
' MoveNext.
Imports System.Drawing.Printing

Namespace MLP2
Partial Public Module TemplateText

#Region "PrintSheet"
    Private Sub PrintPDVoucher(sender As Object, ev As PrintPageEventArgs) Handles pdVoucher.PrintPage
        Dim tmpLoanID As Long = 0
        With CurrentTemplate
            ' Gives the number of template rows that fit on the sheet, with the same formula for
            ' columns below. For example, a height of 1100, VerticalOffset 50, PageHeight 500 and
            ' VerticalSpacing 25 gives Floor(1050 / 525) = 2 rows.
            Dim NumVertPages As Integer = Math.Floor((ev.PageBounds.Height - .Item("VerticalOffset")) / (.Item("PageHeight") + .Item("VerticalSpacing")))
            Dim NumHorzPages As Integer = Math.Floor((ev.PageBounds.Width - .Item("HorizontalOffset")) / (.Item("PageWidth") + .Item("HorizontalSpacing")))
            Dim PagesPerSheet As Integer = NumVertPages * NumHorzPages
            'run through each page
            If .Item("PaperType") <> PaperTypes.Custom And PagesPerSheet > 1 Then
                'this sheet can hold more than one page, so let's loop as many times as possible
                'In this model, we need to limit by account number,
                'meaning that we can end the sheet before it's full if the account number changes.
                '(This is because the next account used may be on another print range.)
                'So we need to check at the top if a) we've reached the end of the sheet
                'and b) if the account number has changed, then exit.
                ev.HasMorePages = True
                ' Fills the grid row by row, left to right within each row, one voucher per cell.
                For v = 0 To NumVertPages - 1
                    For h = 0 To NumHorzPages - 1
                        ' Once MoveNext has returned False, the remaining cells on the sheet stay
                        ' empty.
                        If ev.HasMorePages Then
                            Dim vr As VoucherRecord = enP.Current
                            ln = vr.ln
                            ' tmpLoanID is 0 only for the first cell of a sheet, so the first
                            ' record on a sheet is never compared against anything.
                            If tmpLoanID > 0 Then
                                If tmpLoanID <> ln.ObjectID Then
                                    'end of this loan.
                                    ev.HasMorePages = True
                                    ' Leaves enP on the record of the new loan without advancing
                                    ' it, so that record starts the next sheet. HasMorePages stays
                                    ' True so the printer asks for another page.
                                    Exit Sub
                                End If
                            End If
                            ' Records which loan this sheet belongs to, so a different ObjectID in
                            ' a later cell ends the sheet.
                            tmpLoanID = ln.ObjectID
                            pkg = vr.pkg
                            bwr = vr.bwr
                            fees = vr.fees
                            lndr = vr.lndr
                            pmts = vr.pmts
                            rates = vr.rates
                            regpmt = vr.regpmt
                            ' Refreshes the tags from the fields just assigned, so each cell shows
                            ' its own record's values and none of the previous cell's.
                            SetTags()
                            SetVoucherTags(vr.dtEnd, vr.dtStart, vr.nvPmt)
                            ' The origin of cell (h, v) is the sheet offset plus h or v whole
                            ' steps of page size and spacing. With HorizontalOffset 20, PageWidth
                            ' 400 and HorizontalSpacing 10, cell h=1 starts at x = 430.
                            PrintTemplate(ev.Graphics, New PointF(.Item("HorizontalOffset") + (h * (.Item("PageWidth") + .Item("HorizontalSpacing"))),
                                                              .Item("VerticalOffset") + (v * (.Item("PageHeight") + .Item("VerticalSpacing")))))
                            ' Sets HasMorePages to False after the last record, which ends the
                            ' print job.
                            ev.HasMorePages = enP.MoveNext()
                        End If
                    Next
                Next
            Else
                ' Handles custom paper, or a sheet that holds only one template: each sheet prints
                ' exactly one record at the top-left corner.
                Dim vr As VoucherRecord = enP.Current
                ln = vr.ln
                pkg = vr.pkg
                bwr = vr.bwr
                fees = vr.fees
                lndr = vr.lndr
                pmts = vr.pmts
                rates = vr.rates
                regpmt = vr.regpmt
                SetTags()
                SetVoucherTags(vr.dtEnd, vr.dtStart, vr.nvPmt)
                PrintTemplate(ev.Graphics, New PointF(0, 0))
                ev.HasMorePages = enP.MoveNext()
            End If
        End With
    End Sub
#End Region

#Region "Totals"
    ''' <summary>
    ''' Sums Interest plus FeesRepaid over payments dated in the current calendar year. Payments
    ''' with Interest 40 and FeesRepaid 5, and with Interest 30 and FeesRepaid 0, give 75, shown
    ''' with CurrencyChar and CurrencyPrecision digits.
    ''' </summary>
    Private Function ComputeInterestYTD() As String
        Dim ip As Double = 0
        Dim tfld As String
        ' Under accrual the date a payment was applied counts, otherwise the date it was received.
        If Config.AccrualMethod Then tfld = "DateApplied" Else tfld = "DateReceived"
        ' "1/1/" reads the same in either day/month order, so only the end date below has to
        ' follow Config.USDates.
        Dim d As Date = "1/1/" & Year(Today)
        Dim ed As New Date
        If Config.USDates Then
            ed = "12/31/" & Year(Today)
        Else
            ed = "31/12/" & Year(Today)
        End If

        ' If pmts is empty, UBound is -1, so the loop never runs and the total is 0.
        For i = 0 To UBound(pmts)
            ' The comparison uses .Date because ed is midnight, so a payment made later in the day
            ' on the last day of the year still counts. Both bounds are inclusive.
            If pmts(i).Item(tfld).Date >= d And pmts(i).Item(tfld).Date <= ed Then
                ip += pmts(i).Item("Interest") + pmts(i).Item("FeesRepaid")
            End If
        Next
        ComputeInterestYTD = Config.CurrencyChar & FormatNumber(ip, Config.CurrencyPrecision)
    End Function
    ''' <summary>
    ''' Gives the same sum as ComputeInterestYTD, but over the previous calendar year.
    ''' </summary>
    Private Function ComputeInterestLastYear() As String
        Dim ip As Double = 0
        Dim tfld As String
        If Config.AccrualMethod Then tfld = "DateApplied" Else tfld = "DateReceived"
        ' Subtraction binds tighter than &, so the year is decremented before the string is built.
        Dim d As Date = "1/1/" & Year(Today) - 1
        Dim ed As New Date
        If Config.USDates Then
            ed = "12/31/" & Year(Today) - 1
        Else
            ed = "31/12/" & Year(Today) - 1
        End If

        For i = 0 To UBound(pmts)
            If pmts(i).Item(tfld).Date >= d And pmts(i).Item(tfld).Date <= ed Then
                ip += pmts(i).Item("Interest") + pmts(i).Item("FeesRepaid")
            End If
        Next
        ComputeInterestLastYear = Config.CurrencyChar & FormatNumber(ip, Config.CurrencyPrecision)
    End Function
    ''' <summary>
    ''' Counts the loan's PointsPaid only if the loan was opened in the current calendar year.
    ''' Payments play no part here.
    ''' </summary>
    Private Function ComputePointsYTD() As String
        Dim pp As Double = 0
        Dim tfld As String
        If Config.AccrualMethod Then tfld = "DateApplied" Else tfld = "DateReceived"
        Dim d As Date = "1/1/" & Year(Today)
        Dim ed As New Date
        If Config.USDates Then
            ed = "12/31/" & Year(Today)
        Else
            ed = "31/12/" & Year(Today)
        End If
        If ln.Item("OpenDate").Date >= d And ln.Item("OpenDate").Date <= ed Then pp = pp + ln.Item("PointsPaid")
        ComputePointsYTD = Config.CurrencyChar & FormatNumber(pp, Config.CurrencyPrecision)
    End Function
    ''' <summary>
    ''' Does the same as ComputePointsYTD, but for the previous calendar year.
    ''' </summary>
    Private Function ComputePointsLastYear() As String
        Dim pp As Double = 0
        Dim tfld As String
        If Config.AccrualMethod Then tfld = "DateApplied" Else tfld = "DateReceived"
        Dim d As Date = "1/1/" & Year(Today) - 1
        Dim ed As New Date
        If Config.USDates Then
            ed = "12/31/" & Year(Today) - 1
        Else
            ed = "31/12/" & Year(Today) - 1
        End If
        If ln.Item("OpenDate").Date >= d And ln.Item("OpenDate").Date <= ed Then pp = pp + ln.Item("PointsPaid")
        ComputePointsLastYear = Config.CurrencyChar & FormatNumber(pp, Config.CurrencyPrecision)
    End Function
    ''' <summary>
    ''' Adds payment Interest alone, without FeesRepaid, then adds PointsPaid if the loan opened
    ''' this year.
    ''' </summary>
    Private Function ComputeInterestAndPointsYTD() As String
        Dim ip As Double = 0
        Dim tfld As String
        If Config.AccrualMethod Then tfld = "DateApplied" Else tfld = "DateReceived"
        Dim d As Date = "1/1/" & Year(Today)
        Dim ed As New Date
        If Config.USDates Then
            ed = "12/31/" & Year(Today)
        Else
            ed = "31/12/" & Year(Today)
        End If

        For i = 0 To UBound(pmts)
            If pmts(i).Item(tfld).Date >= d And pmts(i).Item(tfld).Date <= ed Then
                ip += pmts(i).Item("Interest")
            End If
        Next
        If ln.Item("OpenDate").Date >= d And ln.Item("OpenDate").Date <= ed Then ip = ip + ln.Item("PointsPaid")
        ComputeInterestAndPointsYTD = Config.CurrencyChar & FormatNumber(ip, Config.CurrencyPrecision)
    End Function
    ''' <summary>
    ''' Previous-year form of ComputeInterestAndPointsYTD, with the same interest-only sum plus
    ''' points.
    ''' </summary>
    Private Function ComputeInterestAndPointsLastYear() As String
        Dim ip As Double = 0
        Dim tfld As String
        If Config.AccrualMethod Then tfld = "DateApplied" Else tfld = "DateReceived"
        Dim d As Date = "1/1/" & Year(Today) - 1
        Dim ed As New Date
        If Config.USDates Then
            ed = "12/31/" & Year(Today) - 1
        Else
            ed = "31/12/" & Year(Today) - 1
        End If

        For i = 0 To UBound(pmts)
            If pmts(i).Item(tfld).Date >= d And pmts(i).Item(tfld).Date <= ed Then
                ip += pmts(i).Item("Interest")
            End If
        Next
        If ln.Item("OpenDate").Date >= d And ln.Item("OpenDate").Date <= ed Then ip = ip + ln.Item("PointsPaid")
        ComputeInterestAndPointsLastYear = Config.CurrencyChar & FormatNumber(ip, Config.CurrencyPrecision)
    End Function
    ''' <summary>
    ''' Sums the Principal part of payments dated in the current calendar year.
    ''' </summary>
    Private Function ComputePrincipalYTD() As String
        Dim ip As Double = 0
        Dim tfld As String
        If Config.AccrualMethod Then tfld = "DateApplied" Else tfld = "DateReceived"
        Dim d As Date = "1/1/" & Year(Today)
        Dim ed As New Date
        If Config.USDates Then
            ed = "12/31/" & Year(Today)
        Else
            ed = "31/12/" & Year(Today)
        End If

        For i = 0 To UBound(pmts)
            If pmts(i).Item(tfld).Date >= d And pmts(i).Item(tfld).Date <= ed Then
                ip += pmts(i).Item("Principal")
            End If
        Next
        ComputePrincipalYTD = Config.CurrencyChar & FormatNumber(ip, Config.CurrencyPrecision)
    End Function
    ''' <summary>
    ''' Sums payment Principal over the previous calendar year.
    ''' </summary>
    Private Function ComputePrincipalLastYear() As String
        Dim ip As Double = 0
        Dim tfld As String
        If Config.AccrualMethod Then tfld = "DateApplied" Else tfld = "DateReceived"
        Dim d As Date = "1/1/" & Year(Today) - 1
        Dim ed As New Date
        If Config.USDates Then
            ed = "12/31/" & Year(Today) - 1
        Else
            ed = "31/12/" & Year(Today) - 1
        End If

        For i = 0 To UBound(pmts)
            If pmts(i).Item(tfld).Date >= d And pmts(i).Item(tfld).Date <= ed Then
                ip += pmts(i).Item("Principal")
            End If
        Next
        ComputePrincipalLastYear = Config.CurrencyChar & FormatNumber(ip, Config.CurrencyPrecision)
    End Function
    ''' <summary>
    ''' Sums each payment's full Amount for the current calendar year, whatever its split between
    ''' interest, fees and principal.
    ''' </summary>
    Private Function ComputeTotalYTD() As String
        Dim tot As Double = 0
        Dim tfld As String
        If Config.AccrualMethod Then tfld = "DateApplied" Else tfld = "DateReceived"
        Dim d As Date = "1/1/" & Year(Today)
        Dim ed As New Date
        If Config.USDates Then
            ed = "12/31/" & Year(Today)
        Else
            ed = "31/12/" & Year(Today)
        End If

        For i = 0 To UBound(pmts)
            If pmts(i).Item(tfld).Date >= d And pmts(i).Item(tfld).Date <= ed Then
                tot += pmts(i).Item("Amount")
            End If
        Next
        ComputeTotalYTD = Config.CurrencyChar & FormatNumber(tot, Config.CurrencyPrecision)
    End Function
#End Region

End Module
End Namespace
