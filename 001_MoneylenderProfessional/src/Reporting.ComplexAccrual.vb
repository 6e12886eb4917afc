' Builds and paginates a lender-by-lender accrual report for a portfolio's open loans, and
' supplies header and row drawing for a compound-interest short-loan layout. On its first page
' DrawComplexAccrual gathers the open loans and splits each loan's figures among lenders through
' ConvertLTToShares. It stores per-lender rows, lender totals and a portfolio total in
' module-level lds, and later calls only draw from that array. Module state z, x, y, nvCurrentPage
' and nvCursor carries the data and the resume point between calls, so pages must be requested in
' order until False is returned. CSOLHeader runs before CSOLRecord, since it leaves pTick as the
' pen rows use for separators.
Imports System.Drawing.Drawing2D


Partial Public Module Reporting


#Region "Complex Accruals Report"


    ''' <summary>
    ''' Draws one page per call and returns True while more remains; x holds the lender index and y
    ''' the row index where the next page resumes.
    ''' </summary>
    Public Function DrawComplexAccrual(ByVal g As Graphics, ByVal svTitle As String, ByVal pfl As MLP2.Portfolio) As Boolean

        On Error GoTo ErrorHandler

        Dim blnNextPage As Boolean = False

        Initialize("Verdana")

        ' Data is built only when nvCurrentPage is zero; later pages reuse lds, so the counter
        ' must be zero when a new report starts.
        If nvCurrentPage = 0 Then

            Dim lns() As MLP2.LoanObject = pfl.SortRecords(MLP2.MLP2ObjectTypes.Lender)

            ' If the report were to be split again, the data for each lender would be stored here - zero every time
            z = UBound(lns) + 1
            ' lds gets one slot per lender plus slot z for the portfolio total, and ifn holds
            ' lender ObjectIDs in the same order so an ID maps to its lds index. Example: three
            ' lenders give z = 3, slots 0 to 2 for lenders and slot 3 for the total.
            ReDim lds(z)

            Dim ifn(z) As Long

            ' Last record is the portfolio total
            lds(z) = New LenderData
            lds(z).LenderName = "Portfolio Total"
            ReDim lds(z).lt(0)
            lds(z).lt(0) = New LenderTotal
            lds(z).lt(0).MonthString = "Portfolio Total"
            lds(z).lt(0).BorrowerName = "- - -"
            lds(z).lt(0).Status = "-"


            ' First assign all lenders to their places in the index list...
            For i = 0 To z - 1
                lds(i) = New LenderData
                lds(i).LenderName = lns(i).ToString
                ifn(i) = lns(i).ObjectID
                ' ReDim to -1 gives an empty array, so UBound is -1 and the first appended row
                ' lands at index 0.
                ReDim lds(i).lt(-1)
            Next i

            Dim lns1() As MLP2.LoanObject = pfl.SortRecords(MLP2.MLP2ObjectTypes.Loan)

            ' Create an index for each lender and the records that it holds...
            Dim lrn(UBound(lds))() As Long
            For i = 0 To UBound(lrn) Step 1
                ReDim lrn(i)(-1)
            Next i

            For i = 0 To UBound(lns1) Step 1
                ' Only open loans add rows; closed loans are skipped.
                If lns1(i).Item("Closed") = MLP2.LoanClosedStatuses.Open Then
                    Dim pk As New MLP2.ComputePackage(pfl, lns1(i))

                    ' Association records filed under this loan's ObjectID; ConvertLTToShares uses
                    ' them with the loan's LenderID to split p1 into per-lender shares.
                    Dim lt() As MLP2.LoanObject = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.LenderAssociation2, 1, lns1(i).ObjectID)

                    Dim brw As MLP2.Borrower = pfl.LoanObject(lns1(i).Item("Borrower1"), MLP2.MLP2ObjectTypes.Borrower, True)
                    Dim nbn As String,
                        nac, lst As String
                    ' Deal with the entity bit...
                    If Len(brw.Item("FirstName")) > 0 And Len(brw.Item("LastName")) > 0 Then
                        nbn = brw.Item("LastName") & ", " & brw.Item("FirstName")
                    ElseIf Len(brw.Item("FirstName")) Or Len(brw.Item("LastName")) Then
                        nbn = Trim(brw.Item("LastName") & " " & brw.Item("FirstName"))
                    Else
                        nbn = brw.Item("Company")
                    End If

                    nac = lns1(i).Item("AccountNumber")

                    If lns1(i).Item("Closed") <> MLP2.LoanClosedStatuses.Open Then
                        lst = "C"
                    Else
                        ' Maps the loan status to the short code shown in the status column, e.g.
                        ' Late_60_Days becomes L60.
                        Select Case DirectCast(lns1(i), MLP2.Loan).Status
                            Case MLP2.LoanStatuses.Current
                                lst = "PAID"
                            Case MLP2.LoanStatuses.Due
                                lst = "DUE"
                            Case MLP2.LoanStatuses.Late_30_Days
                                lst = "L30"
                            Case MLP2.LoanStatuses.Late_60_Days
                                lst = "L60"
                            Case MLP2.LoanStatuses.Late_90_Days
                                lst = "L90"
                            Case MLP2.LoanStatuses.Late_120_Days
                                lst = "L120"
                            Case MLP2.LoanStatuses.Late_150_Days
                                lst = "L150"
                            Case MLP2.LoanStatuses.Late_180_Days
                                lst = "L180"
                            Case MLP2.LoanStatuses.Severely_Late
                                lst = "SVR"
                        End Select
                    End If

                    ' p1 carries the whole loan's figures before splitting; its numeric fields
                    ' start at zero, so the += lines act as plain assignments.
                    Dim p1 As New LenderTotal
                    p1.BorrowerName = nbn
                    p1.MonthString = nac
                    p1.Status = lst
                    p1.Balance = lns1(i).Item("Balance")
                    p1.LateFees = lns1(i).Item("LateFeesAssessed")
                    p1.Principal += lns1(i).Item("Principal")
                    ' Total paid
                    p1.TotalPaid += lns1(i).Item("AmountDue")
                    p1.Interest += lns1(i).Item("InterestAssessed")
                    p1.Fees += lns1(i).Item("ThirdPartyFeesAssessed")
                    ' The date from Config.MaxDate over the next payment and computation dates is
                    ' passed to ConvertLTToShares along with p1.
                    p1.DataDate = MLP2.Config.MaxDate(lns1(i).Item("NextPayment"), lns1(i).Item("ComputationDate"))


                    ' So, p1 now holds the total amounts passed for the month...

                    Dim lnd() As LenderShare = ConvertLTToShares(lt, p1, lns1(i).Item("LenderID"), p1.DataDate)

                    For j = 0 To UBound(lnd) Step 1
                        ' pos is the lender's slot found through ifn; res is this loan's row in
                        ' that lender's list, or -1 when the lender has no row for it yet.
                        Dim pos As Long = Array.IndexOf(ifn, lnd(j).ID)
                        Dim res As Long = Array.IndexOf(lrn(pos), lns1(i).ObjectID)

                        ' A new row copies the label fields only; its amounts start at zero and
                        ' are filled below.
                        If res < 0 Then
                            ' Needed to be indexed in the subarray
                            res = UBound(lds(pos).lt) + 1
                            ReDim Preserve lds(pos).lt(res)
                            lds(pos).lt(res) = New LenderTotal
                            lds(pos).lt(res).BorrowerName = p1.BorrowerName
                            lds(pos).lt(res).MonthString = p1.MonthString
                            lds(pos).lt(res).Status = p1.Status

                            ReDim Preserve lrn(pos)(res)
                            lrn(pos)(res) = lns1(i).ObjectID
                        End If

                        ' Balance is overwritten while the other amounts add up, so a repeated
                        ' share for the same lender and loan keeps only the last balance but sums
                        ' the rest.
                        lds(pos).lt(res).Balance = lnd(j).Balance
                        lds(pos).lt(res).Fees += lnd(j).Fees
                        lds(pos).lt(res).Interest += lnd(j).Interest
                        lds(pos).lt(res).LateFees += lnd(j).LateFees
                        lds(pos).lt(res).Principal += lnd(j).Principal
                        lds(pos).lt(res).TotalPaid += lnd(j).Amount

                    Next j

                End If

            Next i

            ' Each lender gets a closing Lender Total row summing its loan rows, and that total is
            ' added into the single portfolio row; a lender with no loans still gets an all-zero
            ' total.
            For i = 0 To z - 1 Step 1
                Dim x As Integer = UBound(lds(i).lt)
                ReDim Preserve lds(i).lt(x + 1)
                lds(i).lt(x + 1) = New LenderTotal
                lds(i).lt(x + 1).MonthString = "Lender Total"
                lds(i).lt(x + 1).BorrowerName = "- - -"
                lds(i).lt(x + 1).Status = "-"

                For j = 0 To x Step 1
                    lds(i).lt(x + 1).Balance += lds(i).lt(j).Balance
                    lds(i).lt(x + 1).Fees += lds(i).lt(j).Fees
                    lds(i).lt(x + 1).Interest += lds(i).lt(j).Interest
                    lds(i).lt(x + 1).LateFees += lds(i).lt(j).LateFees
                    lds(i).lt(x + 1).Principal += lds(i).lt(j).Principal
                    lds(i).lt(x + 1).TotalPaid += lds(i).lt(j).TotalPaid
                Next j

                lds(z).lt(0).Balance += lds(i).lt(x + 1).Balance
                lds(z).lt(0).Fees += lds(i).lt(x + 1).Fees
                lds(z).lt(0).Interest += lds(i).lt(x + 1).Interest
                lds(z).lt(0).LateFees += lds(i).lt(x + 1).LateFees
                lds(z).lt(0).Principal += lds(i).lt(x + 1).Principal
                lds(z).lt(0).TotalPaid += lds(i).lt(x + 1).TotalPaid

            Next i

            ' Drawing starts at the first lender and its first row.
            x = 0
            y = 0

        End If

        nvCurrentPage += 1

        ' Every page, including continuation pages, starts with the report header.
        ReportHeader(g, svTitle, Nothing, Nothing, Nothing)

        ' With exactly one lender the portfolio total would repeat that lender's total, so z drops
        ' to 0 and only the lender is drawn; z stays 0 on later pages too.
        If z = 1 Then z = 0

        For i = x To z Step 1

            ' Breaks before a lender heading when less than 100 units plus two medium-line heights
            ' remain. Example: page height 1100 and line height 12 break once nvCursor passes 976.
            If nvCursor > nvPageSize.Height - 100.0! - (2 * g.MeasureString("W", fMedium).Height) Then
                x = i
                y = 0
                blnNextPage = True
                Exit For
            End If

            ' The heading is redrawn at the top of a continuation page, because resuming re-enters
            ' this loop at lender x before its rows.
            AccrualHeader(g, fBSmall, Brushes.Black, lds(i).LenderName)

            ' Rows run to the second-last element; the last is the total row drawn bold below, and
            ' the portfolio entry has only that total, so this loop does nothing for it.
            For j = y To UBound(lds(i).lt) - 1 Step 1

                ' Row break threshold is 50 units plus one small-line height; the lender and row
                ' are saved so the next call resumes on this exact row.
                If nvCursor > nvPageSize.Height - 50.0! - (g.MeasureString("W", fSmall).Height) Then
                    x = i
                    y = j
                    blnNextPage = True
                    GoTo exitLoops
                End If

                AccrualRecord(g, fSmall, Brushes.Black, lds(i).lt(j))

            Next j

            ' Later lenders on the same page start from their first row.
            y = 0

            AccrualRecord(g, fBSmall, Brushes.Black, lds(i).lt(UBound(lds(i).lt)))

        Next i

exitLoops:

        ' True tells the caller to request another page.
        DrawComplexAccrual = blnNextPage

        Exit Function

ErrorHandler:

        ErrorToString()

        ' Any error reports False, so the caller stops asking for pages.
        DrawComplexAccrual = False

    End Function

#End Region


#Region "Compound Interest - Short Loans"

    ''' <summary>
    ''' Draws a lender title in fBLarge above a row of column headings, boxes both with solid black
    ''' ticks and rules, and advances nvCursor past them.
    ''' </summary>
    Private Sub CSOLHeader(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal ld As String)

        nvCursor += 20.0!

        Dim nf As Single = DrawString(ld, g, fBLarge, b, 65.0!, nvCursor, 720.0!, ftLeft)

        Dim fd As Single

        ' fd starts at zero and keeps the tallest heading; the leading vbCrLf pushes one-word
        ' headings onto the second line so they align with two-line ones.
        fd = Math.Max(DrawString(vbCrLf & "Account No.", g, f, b, MarginTop, nvCursor + nf, 90.0!, ftCenter), fd)
        fd = Math.Max(DrawString(vbCrLf & "Borrower", g, f, b, 140.0!, nvCursor + nf, 90.0!, ftCenter), fd)
        fd = Math.Max(DrawString("Total" & vbCrLf & "Received", g, f, b, 230.0!, nvCursor + nf, 80.0!, ftCenter), fd)
        fd = Math.Max(DrawString("Net" & vbCrLf & "Principal", g, f, b, 310.0!, nvCursor + nf, 80.0!, ftCenter), fd)
        fd = Math.Max(DrawString("Discount" & vbCrLf & "Earned", g, f, b, 390.0!, nvCursor + nf, 70.0!, ftCenter), fd)
        fd = Math.Max(DrawString(vbCrLf & "Interest", g, f, b, 460.0!, nvCursor + nf, 80.0!, ftCenter), fd)
        fd = Math.Max(DrawString("Late" & vbCrLf & "Fees", g, f, b, 540.0!, nvCursor + nf, 65.0!, ftCenter), fd)
        fd = Math.Max(DrawString("Other" & vbCrLf & "Fees", g, f, b, 605.0!, nvCursor + nf, 70.0!, ftCenter), fd)
        fd = Math.Max(DrawString("Lowest" & vbCrLf & "Balance", g, f, b, 675.0!, nvCursor + nf, 80.0!, ftCenter), fd)
        fd = Math.Max(DrawString("Loan" & vbCrLf & "Status", g, f, b, 755.0!, nvCursor + nf, 45.0!, ftCenter), fd)

        ' The previous pen is disposed before replacing it, so each header swap releases the old
        ' one.
        If pTick IsNot Nothing Then pTick.Dispose()
        pTick = New Pen(Color.Black)
        pTick.DashStyle = DashStyle.Solid
        ' Ticks at the left edge and at 800 span title and headings; the inner ticks span the
        ' headings only.
        DrawTick(g, MarginTop, nvCursor, nf + fd)
        DrawTick(g, 140.0!, nvCursor + nf, fd)
        DrawTick(g, 230.0!, nvCursor + nf, fd)
        DrawTick(g, 310.0!, nvCursor + nf, fd)
        DrawTick(g, 390.0!, nvCursor + nf, fd)
        DrawTick(g, 460.0!, nvCursor + nf, fd)
        DrawTick(g, 540.0!, nvCursor + nf, fd)
        DrawTick(g, 605.0!, nvCursor + nf, fd)
        DrawTick(g, 675.0!, nvCursor + nf, fd)
        DrawTick(g, 755.0!, nvCursor + nf, fd)
        DrawTick(g, 800.0!, nvCursor, nf + fd)

        g.DrawLine(pTick, MarginTop, nvCursor, 800.0!, nvCursor)
        g.DrawLine(pTick, MarginTop, nvCursor + nf, 800.0!, nvCursor + nf)
        g.DrawLine(pTick, MarginTop, nvCursor + nf + fd, 800.0!, nvCursor + nf + fd)

        nvCursor += nf + fd

        ' Leaves pTick as a gray dashed pen, which CSOLRecord uses for the line under each row.
        pTick.Dispose()
        pTick = New Pen(Color.Gray)
        pTick.DashStyle = DashStyle.Dash

    End Sub

    ''' <summary>
    ''' Draws one row at the same column positions as CSOLHeader, amounts shown as CurrencyChar plus
    ''' the number formatted to CurrencyPrecision.
    ''' </summary>
    Private Sub CSOLRecord(ByVal g As Graphics, ByVal f As Font, ByVal b As Brush, ByVal lt As LenderTotal)

        ' Now, calculate and draw smaller components...
        Dim nf As Single

        ' nf starts at zero and keeps the tallest cell, so every tick and the row advance match
        ' the highest wrapped text.
        nf = Math.Max(DrawString(lt.MonthString, g, f, b, MarginTop, nvCursor, 90.0!, ftLeft), nf)
        nf = Math.Max(DrawString(lt.BorrowerName, g, f, b, 140.0!, nvCursor, 90.0!, ftLeft), nf)
        nf = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.TotalPaid, MLP2.Config.CurrencyPrecision), g, f, b, 230.0!, nvCursor, 80.0!, ftRight), nf)
        nf = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.Principal, MLP2.Config.CurrencyPrecision), g, f, b, 310.0!, nvCursor, 80.0!, ftRight), nf)
        nf = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.DiscountRate, MLP2.Config.CurrencyPrecision), g, f, b, 390.0!, nvCursor, 70.0!, ftRight), nf)
        nf = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.Interest, MLP2.Config.CurrencyPrecision), g, f, b, 460.0!, nvCursor, 80.0!, ftRight), nf)
        nf = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.LateFees, MLP2.Config.CurrencyPrecision), g, f, b, 540.0!, nvCursor, 65.0!, ftRight), nf)
        nf = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.Fees, MLP2.Config.CurrencyPrecision), g, f, b, 605.0!, nvCursor, 70.0!, ftRight), nf)
        nf = Math.Max(DrawString(MLP2.Config.CurrencyChar & FormatNumber(lt.Balance, MLP2.Config.CurrencyPrecision), g, f, b, 675.0!, nvCursor, 80.0!, ftRight), nf)
        nf = Math.Max(DrawString(lt.Status, g, f, b, 755.0!, nvCursor, 45.0!, ftCenter), nf)
        DrawTick(g, MarginTop, nvCursor, nf)
        DrawTick(g, 140.0!, nvCursor, nf)
        DrawTick(g, 230.0!, nvCursor, nf)
        DrawTick(g, 310.0!, nvCursor, nf)
        DrawTick(g, 390.0!, nvCursor, nf)
        DrawTick(g, 460.0!, nvCursor, nf)
        DrawTick(g, 540.0!, nvCursor, nf)
        DrawTick(g, 605.0!, nvCursor, nf)
        DrawTick(g, 675.0!, nvCursor, nf)
        DrawTick(g, 755.0!, nvCursor, nf)
        DrawTick(g, 800.0!, nvCursor, nf)


        ' The cursor moves below the row before the separator is drawn, so the rule sits under the
        ' row's text.
        nvCursor += nf

        g.DrawLine(pTick, MarginTop, nvCursor, 800.0!, nvCursor)

    End Sub

#End Region

End Module
