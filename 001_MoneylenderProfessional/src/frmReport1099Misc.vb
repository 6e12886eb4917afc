' Lists a portfolio's lenders with the income each earned in a chosen year and prints that income,
' with payer and recipient details, onto 1099-MISC forms for the lenders the user checks. On load
' the form caches lenders, loans and, for each loan, its lender associations and payments.
' Changing the year or the TIN field rebuilds the list through LoadLenders, which calls
' ComputeIncome, which in turn calls GetOwnership for each payment. Printing walks the checked
' list items with GetNextLender, keeping its position in nvCurrent between page events, and
' recomputes each lender's income as it draws that lender's form.
Imports Moneylender_Professional.MLP2
Imports System.Drawing.Printing

Public Class frmReport1099Misc

    Dim pfl As Portfolio
    Sub New(ByVal Portfolio As Portfolio)
        MyBase.New
        Me.InitializeComponent()
        pfl = Portfolio
        ' bLoaded stays False until Load has filled both combo boxes, so the SelectedIndexChanged
        ' events raised while filling them do not run LoadLenders on half-set state.
        bLoaded = False
    End Sub

    ''' <summary>
    ''' Reporting year, read from cmbYear each time LoadLenders runs; ComputeIncome, PaymentPiece
    ''' tallying and PrintPage's layout choice all use it.
    ''' </summary>
    Dim nvYear As Integer
    Dim bLoaded As Boolean
    ''' <summary>
    ''' Lender field name, "Custom1" to "Custom4", whose value is shown as the TIN in the list and
    ''' printed as the recipient's TIN.
    ''' </summary>
    Dim svTINField As String
    Dim lndr() As LoanObject
    Dim lns() As LoanObject
    ''' <summary>
    ''' las and pmt are parallel to lns: entry j holds the lender-association records and the
    ''' payment records of loan lns(j), as filled in Load.
    ''' </summary>
    Dim las() As Object
    Dim pmt() As Object

    Private Sub LoadLenders()

        Dim i As Integer, ix As Integer

        Cursor = Cursors.WaitCursor
        lblCheck.Text = "Loading Lenders and Computing Income... "

        nvYear = cmbYear.Text
        ' Index 0 to 3 of cmbTINSource maps to Custom1 to Custom4, matching the order the custom
        ' field names are added in Load.
        svTINField = "Custom" & (cmbTINSource.SelectedIndex + 1).ToString

        lvLenders.Items.Clear()
        ix = UBound(lndr) + 1
        For i = 0 To UBound(lndr)
            Dim lvi As ListViewItem = New ListViewItem(lndr(i).ToString())
            lvi.Tag = lndr(i)
            With lvi.SubItems
                .Add(lndr(i).Item(svTINField))
            End With
            lvi.SubItems.Add(Config.CurrencyChar & FormatNumber(ComputeIncome(lndr(i)), Config.CurrencyPrecision))
            lvLenders.Items.Add(lvi)
            lblCheck.Text = "Loading Lenders and Computing Income... " & (i + 1).ToString & " of " & ix
            ' Lets the progress label repaint between lenders, since each ComputeIncome call scans
            ' every loan and payment.
            Application.DoEvents()
        Next

        lblCheck.Text = "Check the box next to each lender who will receive a 1099-MISC"

        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Sums, over every loan, this lender's share of interest, fees and principal discount on
    ''' payments received in nvYear. For satisfied loans, any purchase price the lender has not
    ''' recovered is first written off against that income.
    ''' </summary>
    Private Function ComputeIncome(ByVal lndr As Lender) As Double
        Dim i As Integer, j As Integer

        Dim nvIncome As Double = 0
        For j = 0 To UBound(lns)
            Dim las2() As LoanObject = las(j)
            Dim pmt2() As LoanObject = pmt(j)

            ' One piece per payment; a piece stays all zero when the lender held no share on the
            ' payment's DateApplied.
            Dim aPayments(pmt2.Length - 1) As PaymentPiece
            For i = 0 To UBound(pmt2)
                Dim dtPayment As Date = pmt2(i)("DateReceived")
                aPayments(i) = New PaymentPiece(dtPayment, nvYear)
                ' Ownership is judged at DateApplied, while the year test in PaymentPiece uses
                ' DateReceived.
                Dim asOwnership() As Double = GetOwnership(lndr.ObjectID, pmt2(i)("DateApplied"), lns(j), las2)
                If asOwnership(0) > 0 Then
                    aPayments(i).Profit = Math.Round((pmt2(i)("Interest") + pmt2(i)("FeesRepaid")) * asOwnership(0) / 100, Config.CurrencyPrecision)
                    aPayments(i).Principal = Math.Round(pmt2(i)("Principal") * asOwnership(0) / 100, Config.CurrencyPrecision)
                    ' Discount is the share of principal the lender did not pay for. Example:
                    ' principal 1000, 50% share, discount factor 0.9 gives Principal 500, Discount
                    ' 50, Investment 450. The loan owner always gets factor 1, so no discount.
                    aPayments(i).Discount = Math.Round(pmt2(i)("Principal") * asOwnership(0) / 100 * (1 - asOwnership(1)), Config.CurrencyPrecision)
                End If
            Next

            'tally lender profit
            If lns(j)("Closed") = LoanClosedStatuses.Satisfied Then
                Dim Pay As Boolean = False
                For i = 0 To las2.Length - 1
                    ' The lender counts as holding the loan at close when any of its associations
                    ' began before CloseDate and ended on or after it.
                    If las2(i)("LenderID") = lndr.ObjectID And las2(i)("DissociatedDate") >= lns(j)("CloseDate") And las2(i)("AssociatedDate") < lns(j)("CloseDate") Then
                        Pay = True
                    End If
                Next
                If Pay Then
                    ' PricePaid over all of this lender's associations, less the Investment of
                    ' every payment in any year, leaves the cost not yet recovered.
                    Dim nvOwnership As Double = 0
                    For i = 0 To las2.Length - 1
                        If las2(i)("LenderID") = lndr.ObjectID Then
                            nvOwnership += las2(i)("PricePaid")
                        End If
                    Next
                    For i = 0 To aPayments.Length - 1
                        nvOwnership -= aPayments(i).Investment
                    Next

                    If nvOwnership > 0 Then
                        ' The unrecovered cost is taken from the latest payment backwards,
                        ' Discount before Profit. Example: 80 left against a last payment with
                        ' Discount 50 and Profit 20 zeroes both and carries 10 to the previous
                        ' payment.
                        For i = aPayments.Length - 1 To 0 Step -1
                            If nvOwnership > aPayments(i).Discount Then
                                nvOwnership -= aPayments(i).Discount
                                aPayments(i).Discount = 0
                                If nvOwnership > aPayments(i).Profit Then
                                    nvOwnership -= aPayments(i).Profit
                                    aPayments(i).Profit = 0
                                Else
                                    aPayments(i).Profit -= nvOwnership
                                    nvOwnership = 0
                                End If
                            Else
                                aPayments(i).Discount -= nvOwnership
                                nvOwnership = 0
                            End If
                            If nvOwnership <= 0 Then
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If

            ' Only pieces received in nvYear count, though earlier and later payments still took
            ' part in the write-off above.
            For i = 0 To aPayments.Length - 1
                If aPayments(i).Tallied Then
                    nvIncome += aPayments(i).Profit + aPayments(i).Discount
                End If
            Next

        Next
        Return nvIncome

    End Function

    ''' <summary>
    ''' Sums, over payments received in nvYear, the ownership percent of interest plus fees, plus
    ''' that percent of principal times (1 - nvDiscount). With the default nvDiscount of 1 the
    ''' principal term is zero.
    ''' </summary>
    Private Function LenderProfit(ByVal pmts() As LoanObject, ByVal nvOwnership As Double, Optional ByVal nvDiscount As Double = 1) As Double

        'get lender's gross profit from payments

        Dim nvProfit As Double = 0, dtPayment As Date

        For i As Integer = 0 To UBound(pmts)

            dtPayment = pmts(i)("DateReceived")

            If dtPayment >= New Date(nvYear, 1, 1) And dtPayment <= New Date(nvYear, 12, 31) Then

                nvProfit = nvProfit + (Math.Round((pmts(i)("Interest") + pmts(i)("FeesRepaid")) * nvOwnership / 100, Config.CurrencyPrecision) _
                                    + Math.Round(pmts(i)("Principal") * nvOwnership / 100 * (1 - nvDiscount), Config.CurrencyPrecision))

            End If

        Next

        Return nvProfit

    End Function

    ''' <summary>
    ''' Returns two values: element 0 is the lender's percent share (0 to 100) of a payment on
    ''' dtPayment, and element 1 is its discount factor. The factor is 1 when there is no share or
    ''' when the lender owns the loan.
    ''' </summary>
    Private Function GetOwnership(ByVal LenderID As Long, ByVal dtPayment As Date, ByVal ln As Loan, ByVal la() As LoanObject) As Double()

        Dim asOwnership(1) As Double

        If ln("LenderID") = LenderID Then

            'lender is owner - compute remaining ownership percent (100% - ownership percent of assignees to this payment)

            Dim nvOwnership As Double = 100
            For i As Integer = 0 To UBound(la)
                ' An association counts when dtPayment falls within AssociatedDate to
                ' DissociatedDate inclusive. Example: other lenders active at 30 and 20 leave the
                ' owner 50.
                If la(i)("LenderID") <> LenderID AndAlso (la(i)("AssociatedDate") <= dtPayment And la(i)("DissociatedDate") >= dtPayment) Then
                    nvOwnership -= DirectCast(la(i), LenderAssociation2)("PercentInterest")
                End If
            Next
            ' When assignees take 100 or more, the owner's share becomes 0.
            If nvOwnership > 0 Then
                asOwnership(0) = nvOwnership
                asOwnership(1) = 1
            Else
                asOwnership(0) = 0
                asOwnership(1) = 1
            End If

        Else

            'find pre-existing assignee to this payment, and its ownership percent

            Dim nvOwnership As Double = 0, nvDiscount As Double = 1
            For i As Integer = 0 To UBound(la)
                If la(i)("LenderID") = LenderID AndAlso (la(i)("AssociatedDate") <= dtPayment And la(i)("DissociatedDate") >= dtPayment) Then
                    nvOwnership += DirectCast(la(i), LenderAssociation2)("PercentInterest")
                    ' With several active associations, percents add up but the factor comes from
                    ' the last match in la.
                    nvDiscount = DirectCast(la(i), LenderAssociation2).DiscountPercent
                End If
            Next

            If nvOwnership > 0 Then
                asOwnership(0) = nvOwnership
                asOwnership(1) = nvDiscount
            Else
                asOwnership(0) = 0
                asOwnership(1) = 1
            End If

        End If

        Return asOwnership

    End Function

    ''' <summary>
    ''' Per-payment share of one lender: Principal and Profit are amounts owed to the lender,
    ''' Discount is the unpaid-for part of Principal, and Tallied marks payments that fall in the
    ''' reporting year.
    ''' </summary>
    Private Class PaymentPiece
        Public PaymentDate As Date
        Public Principal As Double
        Public Profit As Double
        Public Discount As Double
        Public ReadOnly Property Investment As Double
            Get
                Return Principal - Discount
            End Get
        End Property
        Public Tallied As Boolean
        Sub New(ByVal Received As Date, ByVal ReportYear As Integer)
            PaymentDate = Received
            Principal = 0
            Profit = 0
            Discount = 0
            ' The range is inclusive, from midnight on 1 January to midnight on 31 December of
            ' ReportYear.
            Tallied = (Received >= New Date(ReportYear, 1, 1)) And (Received <= New Date(ReportYear, 12, 31))
        End Sub
    End Class

    Private Sub frmReport1099Misc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        lndr = pfl.SortRecords(MLP2ObjectTypes.Lender)
        lns = pfl.SortRecords(MLP2ObjectTypes.Loan)
        ' Sized to match lns so that index j in las and pmt refers to loan lns(j).
        ReDim las(UBound(lns)), pmt(UBound(lns))
        For i As Integer = 0 To UBound(lns)
            las(i) = pfl.SortSubindexRecords(MLP2ObjectTypes.LenderAssociation2, 1, lns(i).ObjectID)
            pmt(i) = pfl.SortSubindexRecords(MLP2ObjectTypes.Payment, 1, lns(i).ObjectID)
        Next

        cmbTINSource.Items.Clear()
        ' Four custom field names are added in order; LoadLenders turns the chosen index into
        ' "Custom" plus index + 1.
        cmbTINSource.Items.Add(pfl.CustomField(MLP2ObjectTypes.Lender, 1))
        cmbTINSource.Items.Add(pfl.CustomField(MLP2ObjectTypes.Lender, 2))
        cmbTINSource.Items.Add(pfl.CustomField(MLP2ObjectTypes.Lender, 3))
        cmbTINSource.Items.Add(pfl.CustomField(MLP2ObjectTypes.Lender, 4))

        ' Each candidate name is tried until one matches an item, otherwise the first custom field
        ' is used.
        cmbTINSource.SelectedItem = "EIN"
        If cmbTINSource.SelectedIndex < 0 Then cmbTINSource.SelectedItem = "EmployerID"
        If cmbTINSource.SelectedIndex < 0 Then cmbTINSource.SelectedItem = "Employer ID"
        If cmbTINSource.SelectedIndex < 0 Then cmbTINSource.SelectedItem = "Employer No"
        If cmbTINSource.SelectedIndex < 0 Then cmbTINSource.SelectedItem = "TIN"
        If cmbTINSource.SelectedIndex < 0 Then cmbTINSource.SelectedItem = "SSN"
        If cmbTINSource.SelectedIndex < 0 Then cmbTINSource.SelectedItem = "Social Security No"
        If cmbTINSource.SelectedIndex < 0 Then cmbTINSource.SelectedItem = "Social Security Number"
        If cmbTINSource.SelectedIndex < 0 Then cmbTINSource.SelectedItem = "Soc Sec No"
        If cmbTINSource.SelectedIndex < 0 Then cmbTINSource.SelectedIndex = 0

        cmbYear.SelectedIndex = 0
        For i As Integer = 0 To cmbYear.Items.Count - 1
            ' Defaults to last year when the combo lists it, otherwise the first year item.
            If cmbYear.Items(i) = Today.Year - 1 Then
                cmbYear.SelectedIndex = i
                Exit For
            End If
        Next

        bLoaded = True
        ' Only now is the list built, once with both selections settled.
        cmbYear_SelectedIndexChanged(sender, e)

    End Sub

    ''' <summary>
    ''' Handles both combos, so a new year or TIN field rebuilds every row and recomputes income.
    ''' </summary>
    Private Sub cmbYear_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbYear.SelectedIndexChanged, cmbTINSource.SelectedIndexChanged

        If bLoaded Then
            LoadLenders()
        End If

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        ' Setting DialogResult closes the form when it is shown modally.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click

        For i As Integer = 0 To lvLenders.Items.Count - 1
            lvLenders.Items(i).Checked = True
        Next

    End Sub

    Private Sub btnSelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectNone.Click

        For i As Integer = 0 To lvLenders.Items.Count - 1
            lvLenders.Items(i).Checked = False
        Next

    End Sub

    Dim WithEvents doc As PrintDocument
    ''' <summary>
    ''' nvCurrent is the list index of the last lender printed and lndCurrent the next one to print;
    ''' both persist across PrintPage calls.
    ''' </summary>
    Dim nvCurrent As Integer
    Dim lndCurrent As LoanObject
    Dim nvTopOffset As Single
    Private Sub doc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles doc.BeginPrint
        ' Vertical offset for the single-form layout, chosen by year; the 2015 layout ignores it.
        Select Case CInt(cmbYear.Text)
            Case 2007
                nvTopOffset = 100
            Case 2008
                nvTopOffset = 50
            Case 2009
                nvTopOffset = 50
            Case 2010
                nvTopOffset = 50
            Case 2011
                nvTopOffset = 50
            Case 2012
                nvTopOffset = 54
            Case Else
                nvTopOffset = 50
        End Select
        ' Restarts the scan at the top of the list so preview and print each begin with the first
        ' checked lender.
        nvCurrent = -1
        lndCurrent = GetNextLender()
        If IsNothing(lndCurrent) Then
            e.Cancel = True
            MsgBox("Please check the box for at least one lender.")
        End If
    End Sub

    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles doc.PrintPage

        Dim g As Graphics = e.Graphics
        Dim fNormal As New Font("Verdana", 10, FontStyle.Regular, GraphicsUnit.Point)

        If Not IsNothing(lndCurrent) Then

            Select Case nvYear

                Case 2015

                    ' The 2015 layout puts two forms per page, at offsets 50 and 600. The second
                    ' slot is drawn only when another checked lender remains.
                    PrintData2015(fNormal, g, 50)
                    lndCurrent = GetNextLender()
                    If Not IsNothing(lndCurrent) Then
                        PrintData2015(fNormal, g, 600)
                        lndCurrent = GetNextLender()
                    End If

                Case Else

                    PrintDataDefault(fNormal, g, nvTopOffset)
                    lndCurrent = GetNextLender()

            End Select

            ' Another page is requested only while a checked lender is still waiting.
            e.HasMorePages = Not IsNothing(lndCurrent)

        Else

            e.HasMorePages = False

        End If

        fNormal.Dispose()

    End Sub

    ''' <summary>
    ''' Draws one form: payer block from the text boxes, payer and recipient TINs, company, mailing
    ''' address and the income amount. PrintDataDefault uses the same layout with slightly lower
    ''' positions.
    ''' </summary>
    Private Sub PrintData2015(ByVal fNormal As Font, ByVal g As Graphics, ByVal nvOffset As Integer)

        Dim svText As String = ""

        svText += Trim(txtPName.Text) & vbCrLf
        svText += Trim(txtPAddress.Text) & vbCrLf
        svText += Trim(txtPCity.Text) & ", " & Trim(txtPState.Text) & " " & Trim(txtPZip.Text) & vbCrLf
        svText += Trim(txtPPHone.Text)

        g.DrawString(svText, fNormal, Brushes.Black, 100, nvOffset + 40)

        g.DrawString(txtPTIN.Text, fNormal, Brushes.Black, 100, nvOffset + 164)
        g.DrawString(lndCurrent.Item(svTINField), fNormal, Brushes.Black, 250, nvOffset + 164)

        g.DrawString(lndCurrent("Company"), fNormal, Brushes.Black, 100, nvOffset + 215)

        g.DrawString(Trim(lndCurrent("MailingAddress") & " " & lndCurrent("MailingAddress2")), fNormal, Brushes.Black, 100, nvOffset + 270)
        g.DrawString(Trim(lndCurrent("MailingCity") & ", " & lndCurrent("MailingState") & " " & lndCurrent("MailingPostalCode")), fNormal, Brushes.Black, 100, nvOffset + 315)

        ' Income is recomputed here from the cached records rather than read from the list row.
        Dim nvIncome As Double = ComputeIncome(lndCurrent)
        If nvIncome > 0 Then
            ' The amount prints only when positive, without digit grouping or a currency sign.
            g.DrawString(FormatNumber(nvIncome, Config.CurrencyPrecision, False, False, False), fNormal, Brushes.Black, 425, nvOffset + 113)
        End If

    End Sub

    Private Sub PrintDataDefault(ByVal fNormal As Font, ByVal g As Graphics, ByVal nvOffset As Integer)

        Dim svText As String = ""

        svText += Trim(txtPName.Text) & vbCrLf
        svText += Trim(txtPAddress.Text) & vbCrLf
        svText += Trim(txtPCity.Text) & ", " & Trim(txtPState.Text) & " " & Trim(txtPZip.Text) & vbCrLf
        svText += Trim(txtPPHone.Text)

        g.DrawString(svText, fNormal, Brushes.Black, 100, nvOffset + 40)

        g.DrawString(txtPTIN.Text, fNormal, Brushes.Black, 100, nvOffset + 174)
        g.DrawString(lndCurrent.Item(svTINField), fNormal, Brushes.Black, 250, nvOffset + 174)

        g.DrawString(lndCurrent("Company"), fNormal, Brushes.Black, 100, nvOffset + 225)

        g.DrawString(Trim(lndCurrent("MailingAddress") & " " & lndCurrent("MailingAddress2")), fNormal, Brushes.Black, 100, nvOffset + 285)
        g.DrawString(Trim(lndCurrent("MailingCity") & ", " & lndCurrent("MailingState") & " " & lndCurrent("MailingPostalCode")), fNormal, Brushes.Black, 100, nvOffset + 330)

        Dim nvIncome As Double = ComputeIncome(lndCurrent)
        If nvIncome > 0 Then
            g.DrawString(FormatNumber(nvIncome, Config.CurrencyPrecision, False, False, False), fNormal, Brushes.Black, 425, nvOffset + 125)
        End If

    End Sub

    ''' <summary>
    ''' Returns the Tag of the next checked list item after nvCurrent and advances nvCurrent to it;
    ''' returns Nothing when none remain.
    ''' </summary>
    Private Function GetNextLender() As LoanObject

        GetNextLender = Nothing
        For i As Integer = nvCurrent + 1 To lvLenders.Items.Count - 1
            If lvLenders.Items(i).Checked Then
                nvCurrent = i
                GetNextLender = lvLenders.Items(i).Tag
                Exit Function
            End If
        Next

    End Function

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click

        ' A new PrintDocument for each click; since doc is declared WithEvents, the BeginPrint and
        ' PrintPage handlers attach to it.
        doc = New PrintDocument
        doc.DocumentName = "1099-MISC Forms"
        ' With zero margins and OriginAtMargins, drawing coordinates are measured from the page's
        ' top-left corner.
        doc.DefaultPageSettings.Margins.Left = 0
        doc.DefaultPageSettings.Margins.Top = 0
        doc.DefaultPageSettings.Margins.Right = 0
        doc.DefaultPageSettings.Margins.Bottom = 0
        doc.OriginAtMargins = True

        Dim myPrintPreviewDlg As PrintPreviewDialog = New PrintPreviewDialog
        myPrintPreviewDlg.Document = doc
        myPrintPreviewDlg.ShowDialog()
        myPrintPreviewDlg.Dispose()

    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        doc = New PrintDocument
        doc.DocumentName = "1099-MISC Forms"
        doc.DefaultPageSettings.Margins.Left = 0
        doc.DefaultPageSettings.Margins.Top = 0
        doc.DefaultPageSettings.Margins.Right = 0
        doc.DefaultPageSettings.Margins.Bottom = 0
        doc.OriginAtMargins = True

        Dim prdPrint As PrintDialog = New PrintDialog
        prdPrint.Document = doc
        If prdPrint.ShowDialog = DialogResult.OK Then
            doc.Print()
        End If

    End Sub

    Private Sub btnSelectNonzero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectNonzero.Click
        Dim i As Integer
        For i = 0 To lvLenders.Items.Count - 1
            ' Mid$ from position 2 drops the one-character currency prefix added in LoadLenders,
            ' and the rest is compared as a number. Example: "$12.50" becomes "12.50", which is
            ' checked.
            lvLenders.Items(i).Checked = Mid$(lvLenders.Items(i).SubItems(2).Text, 2) > 0
        Next i
    End Sub 'btnSelectNonzero_Click
End Class
