' Builds and prints substitute Form 1098 mortgage interest statements for one tax year from a loan
' portfolio. The Load handler first preloads data into parallel arrays indexed by loan position:
' each loan's borrower, primary lender, qualifying payments, lender associations and associated
' lenders. LoadRecords then splits each loan's in-year interest and points among its lenders
' through the ApplyInterest, GetInterest and GetPoints accumulator, and adds one list row per
' lender with a nonzero amount. Each row carries its Form1098Record in its Tag, so printing walks
' the checked rows through GetNextRecord and draws either a full substitute form or only the data
' at year-specific positions. The bLoaded flag keeps LoadRecords from running before the preload
' has filled the arrays.
Imports System.Drawing.Printing
Imports Moneylender_Professional.MLP2

Public Class frmReport1098

    ''' <summary>
    ''' One printable statement for a single borrower/lender pair on one loan. LoadRecords fills it,
    ''' GetMortgageInsurancePaid and SetAddressInfo complete it, and the DrawRecord and DrawForm
    ''' methods read it.
    ''' </summary>
    Private Class Form1098Record
        Public AccountNo As String
        ''' <summary>
        ''' The R fields are filled from a lender record (company, mailing address, service phone,
        ''' chosen TIN field) and are drawn in the recipient area.
        ''' </summary>
        Public RName, RAddress1, RAddress2, RTaxID, RPhone As String
        ''' <summary>
        ''' The P fields are filled from the loan's borrower (name, mailing address, SSN) and are
        ''' drawn in the payer area; PCtyStZip is already joined as "City, State Postal".
        ''' </summary>
        Public PName, PAddress, PAddress2, PCtyStZip, PTaxID As String
        ''' <summary>
        ''' Interest and points stay separate so the year layouts can print them in different boxes,
        ''' although the list row shows their sum.
        ''' </summary>
        Public Interest, Points As Double
        ''' <summary>
        ''' Held as text because it may be copied straight from a loan custom field rather than
        ''' formatted from a date.
        ''' </summary>
        Public OriginationDate As String
        ''' <summary>
        ''' GetMortgageInsurancePaid sets this to a balance before the year. LoadRecords then resets
        ''' it to zero when the origination date parses to a date on or after January 1 of the
        ''' report year.
        ''' </summary>
        Public OutstandingPrincipal As Double
        ''' <summary>
        ''' Rounded to whole units by GetMortgageInsurancePaid; the 2016–2018 data layouts print it
        ''' only when it is 600 or more.
        ''' </summary>
        Public InsurancePremiums As Double
        Public SameAddress As Boolean
        ''' <summary>
        ''' Set by SetAddressInfo from the header's address source. It stays empty when the source
        ''' is the borrower mailing address, and the layouts then draw a check mark instead of this
        ''' text.
        ''' </summary>
        Public PropertyAddress As String
        ''' <summary>
        ''' Builds a fresh list row on each read. Its Tag points back to this record, which is how
        ''' GetNextRecord recovers the record from a checked row at print time.
        ''' </summary>
        Public ReadOnly Property ListViewItem() As ListViewItem
            Get
                Dim lvi As New ListViewItem(PName) With {.Tag = Me}
                ' Column order after the borrower name: account number, lender company, borrower
                ' SSN, lender TIN, then interest plus points with the currency symbol. For
                ' example, 1,200 interest and 300 points show as one 1,500.00 amount.
                lvi.SubItems.AddRange({AccountNo, RName, PTaxID, RTaxID,
                                       Config.CurrencyChar & FormatNumber(Interest + Points, Config.CurrencyPrecision)})
                Return lvi
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The portfolio passed to the constructor. It is the source of every loan, borrower, lender,
    ''' payment and fee record, and of the header settings for origination date, address source and
    ''' mortgage insurance payee.
    ''' </summary>
    Private pfl As Portfolio

    Public Sub New(ByVal Portfolio As Portfolio)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.pfl = Portfolio
        ' Stays False until the Load handler has filled the preload arrays;
        ' cmbYear_SelectedIndexChanged checks it before recomputing.
        Me.bLoaded = False

    End Sub

    ''' <summary>
    ''' The report year parsed from cmbYear. LoadRecords uses it for the date window, and the
    ''' drawing code uses it to pick the layout and the records per page.
    ''' </summary>
    Private nvYear As Integer
    Private bLoaded As Boolean
    ''' <summary>
    ''' Name of the lender field that supplies the recipient TIN, one of "Custom1" to "Custom4",
    ''' matching the position chosen in cmbTINSource.
    ''' </summary>
    Private svTINField As String

    ''' <summary>
    ''' Per-loan accumulator of lender IDs, rebuilt for every loan in LoadRecords. Position k in
    ''' arLenderTotals and arLenderPoints belongs to the ID at position k here.
    ''' </summary>
    Private arLenderIDs() As Long
    Private arLenderTotals() As Double
    ''' <summary>
    ''' Not cleared at the start of each loan, unlike the other two arrays. ApplyInterest resizes it
    ''' in step with arLenderIDs and overwrites every new slot, so values from a previous loan are
    ''' never read back.
    ''' </summary>
    Private arLenderPoints() As Double

    ''' <summary>
    ''' The loans in the order SortRecords returns them. Every other array below uses the same
    ''' index, so bwrs(3), lndr(3), la(3) and pmts(3) all belong to lns(3).
    ''' </summary>
    Private lns() As LoanObject
    Private bwrs() As LoanObject
    Private lndr() As LoanObject
    ''' <summary>
    ''' For each loan, the LenderAssociation2 records from SortSubindexRecords. lndrs(ln)(i) holds
    ''' the lender loaded for la(ln)(i), and both inner arrays have the same length.
    ''' </summary>
    Private la()() As LoanObject
    ''' <summary>
    ''' For each loan, only the payments whose PrincipalOnly type passed the filter in the Load
    ''' handler.
    ''' </summary>
    Private pmts()() As LoanObject
    Private lndrs()() As LoanObject
    ''' <summary>
    ''' January 1 and December 31 of nvYear. Payment and open dates are compared to these
    ''' inclusively, on the date part only.
    ''' </summary>
    Private dtYearStart As Date
    Private dtYearEnd As Date

    ''' <summary>
    ''' Recomputes every list row for the year and TIN field now selected. For each loan it clears
    ''' the accumulator, credits in-year payment interest and fees and any in-year points to lenders
    ''' by association percentage, then drains the primary lender's totals into one row and each
    ''' association lender's remaining totals into further rows. Every call rebuilds the list from
    ''' scratch, so earlier checkmarks are lost.
    ''' </summary>
    Private Sub LoadRecords()

        Me.lvLenders.Cursor = Cursors.WaitCursor
        lblCheck.Text = "Loading records and computing interest... "

        ' For example, picking the third TIN label gives index 2. Because + binds tighter than &
        ' in VB, this yields "Custom3", not "Custom21".
        nvYear = CInt(Me.cmbYear.Text)
        svTINField = "Custom" & cmbTINSource.SelectedIndex + 1
        dtYearStart = New Date(nvYear, 1, 1)
        dtYearEnd = New Date(nvYear, 12, 31)

        lvLenders.Items.Clear()
        ' lndr is sized to match lns in the Load handler, so this is the loan count shown in the
        ' progress text.
        Dim nLNDR As Integer = UBound(lndr) + 1
        For ln As Integer = 0 To UBound(lns)

            ' Empties the accumulator so that amounts from one loan never reach another loan's
            ' rows.
            ReDim arLenderIDs(-1)
            ReDim arLenderTotals(-1)

            For p As Integer = 0 To UBound(pmts(ln))
                Dim pmt As Payment = pmts(ln)(p)
                ' Only payments received inside the report year count. Both ends are inclusive, so
                ' a payment dated December 31 is included.
                If pmt("DateReceived").Date >= dtYearStart.Date And
                    pmt("DateReceived").Date <= dtYearEnd.Date Then

                    ' Repaid fees are reported together with interest. For example, 100 interest
                    ' plus 20 fees gives 120 to share out.
                    Dim nvFullInterest As Double = pmt("Interest") + pmt("FeesRepaid")

                    Dim nvTotalPercent As Double = 0
                    ' Each association whose associated-to-dissociated span covers the payment
                    ' date receives its percentage of the full amount, rounded to currency
                    ' precision. With 120 to share, a 60% association gets 72.00 and a 25%
                    ' association gets 30.00.
                    For la_Ct As Integer = 0 To UBound(la(ln))
                        Dim l As LenderAssociation2 = la(ln)(la_Ct)
                        If pmt("DateReceived").Date >= l("AssociatedDate").Date And
                            pmt("DateReceived").Date <= l("DissociatedDate").Date Then
                            nvTotalPercent += l("PercentInterest")
                            ApplyInterest(Math.Round(nvFullInterest * (l("PercentInterest") / 100), Config.CurrencyPrecision), l("LenderID"), 0)
                        End If
                    Next

                    ' Whatever percentage the active associations leave unclaimed goes to the
                    ' loan's own lender. In the example above the total is 85, so the remaining
                    ' 15% (18.00) is credited there. This share is not rounded here; the total is
                    ' rounded when it is read back.
                    If nvTotalPercent < 100 Then
                        ApplyInterest(nvFullInterest * ((100.0 - nvTotalPercent) / 100.0), lns(ln)("LenderID"), 0)
                    End If
                End If

            Next

            ' Points are credited only for loans opened inside the report year, and only if
            ' PointsPaid is positive. They are split by the associations active on the open date,
            ' the same way as interest.
            If lns(ln)("PointsPaid") > 0 Then
                Dim nvOpenDate As Date = lns(ln)("OpenDate").Date

                If nvOpenDate >= Me.dtYearStart.Date And nvOpenDate <= Me.dtYearEnd.Date Then
                    Dim nvTotal As Double = 0
                    For la_Ct As Integer = 0 To UBound(la(ln))
                        Dim l As LenderAssociation2 = la(ln)(la_Ct)
                        If nvOpenDate >= l("AssociatedDate").Date And
                            nvOpenDate <= l("DissociatedDate").Date Then
                            nvTotal += l("PercentInterest")
                            ' With the first cmbPoints choice, points go to the points bucket and
                            ' print in the points box. With any other choice they are added to
                            ' interest instead. For example, 300 points at 50% credit 150 to one
                            ' or the other.
                            If cmbPoints.SelectedIndex = 0 Then
                                ApplyInterest(0, l("LenderID"), Math.Round(lns(ln)("PointsPaid") * (l("PercentInterest") / 100), Config.CurrencyPrecision))
                            Else
                                ApplyInterest(Math.Round(lns(ln)("PointsPaid") * (l("PercentInterest") / 100), Config.CurrencyPrecision), l("LenderID"), 0)
                            End If
                        End If
                    Next
                    ' Unassigned points go to the loan's lender, just as unassigned interest does.
                    ' For example, associations totalling 40% leave 60% of the points.
                    If nvTotal < 100 Then
                        If cmbPoints.SelectedIndex = 0 Then
                            ApplyInterest(0, lns(ln)("LenderID"), Math.Round(lns(ln)("PointsPaid") * ((100 - nvTotal) / 100), Config.CurrencyPrecision))
                        Else
                            ApplyInterest(Math.Round(lns(ln)("PointsPaid") * ((100 - nvTotal) / 100), Config.CurrencyPrecision), lns(ln)("LenderID"), 0)
                        End If
                    End If
                End If
            End If

            ' GetInterest and GetPoints zero the amounts they return. The primary lender's totals
            ' are used up here, so the association loop below cannot report the same money for
            ' that lender again.
            Dim nvInterest As Double = Math.Round(GetInterest(lns(ln)("LenderID")), Config.CurrencyPrecision)
            Dim nvPoints As Double = Math.Round(GetPoints(lns(ln)("LenderID")), Config.CurrencyPrecision)

            ' A lender owed nothing this year gets no row. This also skips loans with no in-year
            ' payments or points.
            If nvInterest > 0 Or nvPoints > 0 Then

                ' The primary lender's row. Its recipient fields come from lndr(ln), which the
                ' Load handler replaced with an empty Lender when none was found.
                Dim ir As New Form1098Record With {
                    .Interest = Math.Round(nvInterest, Config.CurrencyPrecision),
                    .Points = nvPoints,
                    .AccountNo = lns(ln)("AccountNumber"),
                    .PAddress = bwrs(ln)("MailingAddress"),
                    .PAddress2 = bwrs(ln)("MailingAddress2"),
                    .PCtyStZip = bwrs(ln)("MailingCity") & ", " & bwrs(ln)("MailingState") & " " & bwrs(ln)("MailingPostalCode"),
                    .PName = bwrs(ln)("FirstName") & " " & bwrs(ln)("LastName"),
                    .PTaxID = bwrs(ln)("SSN"),
                    .RAddress1 = Trim(lndr(ln)("MailingAddress") & " " & lndr(ln)("MailingAddress2")),
                    .RAddress2 = Trim(lndr(ln)("MailingCity") & ", " & lndr(ln)("MailingState") & " " & lndr(ln)("MailingPostalCode")),
                    .RName = lndr(ln)("Company"),
                    .RTaxID = lndr(ln)(svTINField),
                    .RPhone = lndr(ln)("ServicePhone")
                }

                ' Order matters: GetMortgageInsurancePaid sets OutstandingPrincipal, and the
                ' origination check further down may reset it to zero, so that check must run
                ' after this call.
                SetAddressInfo(lns(ln), lndr(ln), bwrs(ln), ir)
                GetMortgageInsurancePaid(lns(ln), ln, ir)

                ' The portfolio header decides which loan field supplies the origination date. If
                ' none of the four cases matches, OriginationDate stays empty, TryParse fails, and
                ' the principal is left as is.
                Select Case pfl.phHeader.Form1098MortgageDate
                    Case Form1098OriginationDates.LoanCreationDate : ir.OriginationDate = CDate(lns(ln)("OpenDate")).ToShortDateString
                    Case Form1098OriginationDates.LoanCustom1 : ir.OriginationDate = lns(ln)("Custom1")
                    Case Form1098OriginationDates.LoanCustom2 : ir.OriginationDate = lns(ln)("Custom2")
                    Case Form1098OriginationDates.LoanFirstInterestDate : ir.OriginationDate = CDate(lns(ln)("FirstInterest")).ToShortDateString
                End Select

                Dim dtOrigDate As Date
                ' A loan that originated on or after January 1 of the report year had no balance
                ' at the start of the year. For example, with nvYear 2018 and an origination of
                ' 3/5/2018, the principal becomes 0. TryParse follows the current culture, so a
                ' custom-field date in another format leaves the principal unchanged.
                If Date.TryParse(ir.OriginationDate, dtOrigDate) AndAlso dtOrigDate >= dtYearStart Then
                    ir.OutstandingPrincipal = 0
                End If

                ' The row is added unchecked; the user checks rows, or uses Select All, before
                ' printing.
                lvLenders.Items.Add(ir.ListViewItem)
            End If

            ' Adds one row per association whose lender still has interest or points after the
            ' reads above. lndrs(ln)(i) pairs with la(ln)(i).
            For i As Integer = 0 To UBound(la(ln))
                ' Two associations with the same LenderID produce one row: the first read drains
                ' the shared totals and the second reads zero.
                nvInterest = Math.Round(GetInterest(la(ln)(i)("LenderID")), Config.CurrencyPrecision)
                nvPoints = Math.Round(GetPoints(la(ln)(i)("LenderID")), Config.CurrencyPrecision)
                If nvInterest > 0 Or nvPoints > 0 Then
                    Dim ir As New Form1098Record With {
                                        .Interest = Math.Round(nvInterest, Config.CurrencyPrecision),
                                        .Points = nvPoints,
                                        .AccountNo = lns(ln)("AccountNumber"),
                                        .PAddress = bwrs(ln)("MailingAddress"),
                                        .PAddress2 = bwrs(ln)("MailingAddress2"),
                                        .PCtyStZip = bwrs(ln)("MailingCity") & ", " & bwrs(ln)("MailingState") & " " & bwrs(ln)("MailingPostalCode"),
                                        .PName = bwrs(ln)("FirstName") & " " & bwrs(ln)("LastName"),
                                        .PTaxID = bwrs(ln)("SSN")
                                    }

                    ' Replaces a missing associated lender with an empty Lender and stores it
                    ' back, so the field reads below return values instead of failing, and later
                    ' reloads reuse the placeholder.
                    If IsNothing(lndrs(ln)(i)) Then lndrs(ln)(i) = New Lender(0, 0)
                    ir.RAddress1 = Trim(lndrs(ln)(i)("MailingAddress") & " " & lndrs(ln)(i)("MailingAddress2"))
                    ir.RAddress2 = Trim(lndrs(ln)(i)("MailingCity") & ", " & lndrs(ln)(i)("MailingState") & " " & lndrs(ln)(i)("MailingPostalCode"))
                    ir.RName = lndrs(ln)(i)("Company")
                    ir.RTaxID = lndrs(ln)(i)(svTINField)
                    ir.RPhone = lndrs(ln)(i)("ServicePhone")

                    ' The property address depends on the loan and borrower, so passing the
                    ' primary lender here gives the same address as on the primary lender's row.
                    SetAddressInfo(lns(ln), lndr(ln), bwrs(ln), ir)
                    GetMortgageInsurancePaid(lns(ln), ln, ir)

                    Select Case pfl.phHeader.Form1098MortgageDate
                        Case Form1098OriginationDates.LoanCreationDate : ir.OriginationDate = CDate(lns(ln)("OpenDate")).ToShortDateString
                        Case Form1098OriginationDates.LoanCustom1 : ir.OriginationDate = lns(ln)("Custom1")
                        Case Form1098OriginationDates.LoanCustom2 : ir.OriginationDate = lns(ln)("Custom2")
                        Case Form1098OriginationDates.LoanFirstInterestDate : ir.OriginationDate = CDate(lns(ln)("FirstInterest")).ToShortDateString
                    End Select

                    Dim dtOrigDate As Date
                    If Date.TryParse(ir.OriginationDate, dtOrigDate) AndAlso dtOrigDate >= dtYearStart Then
                        ir.OutstandingPrincipal = 0
                    End If
                    lvLenders.Items.Add(ir.ListViewItem)
                End If
            Next
            ' Progress counts loans processed. DoEvents repaints the label while the loop is still
            ' running on the UI thread.
            lblCheck.Text = "Loading records and computing interest... " & (ln + 1) & " of " & nLNDR
            Application.DoEvents()
        Next

        ' Restores the instruction text that the Load handler also shows once preloading ends.
        lblCheck.Text = "Check the box next to each Borrower/Lender combination to print."
        Me.lvLenders.Cursor = Cursors.Default

    End Sub


    ''' <summary>
    ''' Sets the opening principal and the mortgage insurance premiums for one loan. It walks the
    ''' filtered payments from the last element toward the first until it reaches one applied before
    ''' the year. The balance on that payment becomes the outstanding principal, and the ThirdParty
    ''' amounts passed on the way are the money that went to third parties in the year. Insurance
    ''' fees charged in the same span are then scaled down to what was actually paid. loanIndex
    ''' selects the matching pmts entry.
    ''' </summary>
    Private Sub GetMortgageInsurancePaid(ByVal loan As LoanObject, ByVal loanIndex As Integer, ByVal ir As Form1098Record)

        ' If no payment applied before the year is found, the loan's Principal field is used as
        ' the opening balance.
        ir.OutstandingPrincipal = loan("Principal")
        ir.InsurancePremiums = 0
        Dim bMIPresent As Boolean = False
        ' dtYearBegins stays at MinValue when no pre-year payment exists, so the fee window below
        ' then starts at the earliest possible date.
        Dim dtYearBegins As Date = Date.MinValue
        Dim dtYearEnds As Date = Date.MinValue
        Dim nvThirdTotal As Double = 0

        ' Walks from the highest index down. The first payment met that was applied before January
        ' 1 supplies the opening balance, and the walk stops there.
        For i As Integer = pmts(loanIndex).Length - 1 To 0 Step -1
            ' Payments received after December 31 are ignored completely, including for the end of
            ' the fee window.
            If pmts(loanIndex)(i)("DateReceived") <= dtYearEnd Then
                ' dtYearEnds ends up as the latest DateApplied among the payments visited.
                ' bMIPresent records that at least one such payment exists, which is needed before
                ' any fees are examined.
                If pmts(loanIndex)(i)("DateApplied") > dtYearEnds Then
                    dtYearEnds = pmts(loanIndex)(i)("DateApplied")
                    bMIPresent = True
                End If
                ' The first payment applied before January 1 supplies the balance at the start of
                ' the year and marks where the fee window opens.
                If pmts(loanIndex)(i)("DateApplied") < dtYearStart Then
                    dtYearBegins = pmts(loanIndex)(i)("DateApplied")
                    ir.OutstandingPrincipal = pmts(loanIndex)(i)("Balance")
                    Exit For
                Else
                    ' Only payments applied inside the window add their ThirdParty amount, which
                    ' later caps how much of the insurance was paid.
                    nvThirdTotal += pmts(loanIndex)(i)("ThirdParty")
                End If
            End If
        Next

        ' A zero or negative payee ID in the header means no third party is treated as the
        ' mortgage insurer, so premiums stay 0.
        If pfl.phHeader.Form1098MortgageInsuranceID > 0 Then

            If bMIPresent Then
                ' Additional fees for this loan, matched on the loan's ObjectID through
                ' SortSubindexRecords.
                Dim afx() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.AdditionalFee, 2, loan.ObjectID)
                Dim nvChargeTotal As Double = 0
                Dim nvInsuranceTotal As Double = 0
                For Each af As AdditionalFee In afx
                    ' The window is open at its start and closed at its end. A fee charged on the
                    ' pre-year payment's own date is excluded; one charged on the last applied
                    ' date is included.
                    If af("DateCharged") > dtYearBegins And af("DateCharged") <= dtYearEnds Then
                        nvChargeTotal += af("Amount")
                        ' Every fee in the window adds to the charge total; only fees owed to the
                        ' configured insurer also count as insurance.
                        If af("ThirdPartyId") = pfl.phHeader.Form1098MortgageInsuranceID Then nvInsuranceTotal += af("Amount")
                    End If
                Next

                If nvInsuranceTotal > 0 Then
                    ' If third-party payments did not cover all the fees charged, the insurance is
                    ' reduced in proportion. For example, fees of 1,000 with 600 of insurance and
                    ' 500 paid out give 600 × 500 / 1,000 = 300.
                    If nvChargeTotal > nvThirdTotal Then
                        nvInsuranceTotal *= nvThirdTotal / nvChargeTotal
                    End If
                    ' Rounded to whole units. The 2016–2018 layouts then print it only when it
                    ' reaches 600.
                    ir.InsurancePremiums = Math.Round(nvInsuranceTotal, 0)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills PropertyAddress from the source chosen in the portfolio header. The loan and borrower
    ''' arguments are read; the lender argument is not used.
    ''' </summary>
    Private Sub SetAddressInfo(ByVal loan As LoanObject, ByVal lender As LoanObject, ByVal borrower As LoanObject, ByVal ir As Form1098Record)

        Select Case pfl.phHeader.Form1098AddressSource
            Case Form1098AddressSources.BorrowerPhysicalAddress
                ' Two lines: street and second address line joined and trimmed, then "City, State
                ' Postal" from the borrower's physical address fields.
                ir.PropertyAddress = CStr(borrower("PhysicalAddress") & " " & borrower("PhysicalAddress2")).Trim & vbCrLf & borrower("PhysicalCity") & ", " & borrower("PhysicalState") & " " & borrower("PhysicalPostalCode")
            Case Form1098AddressSources.LoanCollateralDescription
                ir.PropertyAddress = loan("Collateral")
            ' Leaves PropertyAddress unset. For this source the data layouts draw an "X" in the
            ' same-address box instead of an address.
            Case Form1098AddressSources.BorrowerMailingAddress
        End Select

    End Sub

    ''' <summary>
    ''' Preloads every loan's related records once, so that changing the year or TIN source only
    ''' recomputes amounts. It then fills the choice lists and sets bLoaded, and finally calls the
    ''' change handler to build the first list.
    ''' </summary>
    Private Sub frmReport1099Misc_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Cursor = Cursors.WaitCursor

        lblCheck.Text = "Pre-Loading records... "

        ' Every array below is sized from this loan array and indexed in the same order.
        lns = pfl.SortRecords(MLP2ObjectTypes.Loan)
        Dim nvLast As Integer = UBound(lns)
        ' ReDim to nvLast gives nvLast + 1 slots, one per loan.
        ReDim bwrs(nvLast)
        ReDim lndr(nvLast)
        ReDim la(nvLast)
        ReDim pmts(nvLast)
        ReDim lndrs(nvLast)

        For ln As Integer = 0 To nvLast
            lblCheck.Text = "Preloading records... Loan " & (ln + 1) & " of " & (nvLast + 1)
            Application.DoEvents()
            ' The borrower comes from the loan's Borrower1 field; it is replaced with an empty
            ' Borrower further down if nothing was found.
            bwrs(ln) = pfl.LoanObject(lns(ln)("Borrower1"), MLP2ObjectTypes.Borrower, True)
            ' Payments linked to this loan through SortSubindexRecords.
            pmts(ln) = pfl.SortSubindexRecords(MLP2ObjectTypes.Payment, 1, lns(ln).ObjectID)
            Dim i As Integer = 0
            ' Removes in place every payment whose type is not interest strict, regular, principal
            ' or interest-only. Later elements shift left and the array shrinks by one, and i does
            ' not advance, so the element that moved into slot i is checked next. For example,
            ' [Regular, Other, InterestOnly] becomes [Regular, InterestOnly].
            While i <= UBound(pmts(ln))
                Dim nvPrPt As PaymentTypes = pmts(ln)(i)("PrincipalOnly")
                If nvPrPt = PaymentTypes.Interest_Strict OrElse nvPrPt = PaymentTypes.Regular_Payment OrElse nvPrPt = PaymentTypes.Principal_Payment OrElse nvPrPt = PaymentTypes.Interest_Only_Payment Then
                    i += 1
                Else
                    For x As Integer = i + 1 To UBound(pmts(ln))
                        pmts(ln)(x - 1) = pmts(ln)(x)
                    Next
                    ' When the last remaining payment is removed, this shrinks the array to an
                    ' empty one and the While test ends the loop.
                    ReDim Preserve pmts(ln)(UBound(pmts(ln)) - 1)
                End If
            End While
            lndr(ln) = pfl.LoanObject(lns(ln)("LenderID"), MLP2ObjectTypes.Lender, True)
            ' Empty placeholders replace missing lender or borrower records, so the field reads in
            ' LoadRecords work on every loan.
            If IsNothing(lndr(ln)) Then lndr(ln) = New Lender(0, 0)
            If IsNothing(bwrs(ln)) Then bwrs(ln) = New Borrower(0, 0)

            ' The associations are loaded here; the matching lenders array is sized to the same
            ' length so index i pairs the two.
            la(ln) = pfl.SortSubindexRecords(MLP2ObjectTypes.LenderAssociation2, 1, lns(ln).ObjectID)
            ReDim lndrs(ln)(UBound(la(ln)))
            For x As Integer = 0 To UBound(la(ln))
                ' Entries left as Nothing when a lender is not found are replaced lazily in
                ' LoadRecords.
                lndrs(ln)(x) = pfl.LoanObject(la(ln)(x)("LenderID"), MLP2ObjectTypes.Lender, True)
            Next
        Next

        lblCheck.Text = "Check the box next to each Borrower/Lender combination to print."
        Application.DoEvents()

        ' The four lender custom-field labels, in Custom1 to Custom4 order. LoadRecords builds
        ' "Custom" plus the selected position plus 1, so this order must not change.
        Me.cmbTINSource.Items.Clear()
        Me.cmbTINSource.Items.Add(pfl.CustomField(MLP2ObjectTypes.Lender, 1))
        Me.cmbTINSource.Items.Add(pfl.CustomField(MLP2ObjectTypes.Lender, 2))
        Me.cmbTINSource.Items.Add(pfl.CustomField(MLP2ObjectTypes.Lender, 3))
        Me.cmbTINSource.Items.Add(pfl.CustomField(MLP2ObjectTypes.Lender, 4))

        ' Picks the first label that matches a common name for a tax ID. Each assignment sets
        ' SelectedIndex to -1 when nothing matches, which lets the next line try another label.
        Me.cmbTINSource.SelectedItem = "EIN"
        If cmbTINSource.SelectedIndex < 0 Then Me.cmbTINSource.SelectedItem = "EmployerID"
        If cmbTINSource.SelectedIndex < 0 Then Me.cmbTINSource.SelectedItem = "Employer ID"
        If cmbTINSource.SelectedIndex < 0 Then Me.cmbTINSource.SelectedItem = "Employer No"
        If cmbTINSource.SelectedIndex < 0 Then Me.cmbTINSource.SelectedItem = "TIN"
        If cmbTINSource.SelectedIndex < 0 Then Me.cmbTINSource.SelectedItem = "SSN"
        If cmbTINSource.SelectedIndex < 0 Then Me.cmbTINSource.SelectedItem = "Social Security No"
        If cmbTINSource.SelectedIndex < 0 Then Me.cmbTINSource.SelectedItem = "Social Security Number"
        If cmbTINSource.SelectedIndex < 0 Then Me.cmbTINSource.SelectedItem = "Soc Sec No"
        ' If no label matches, the first custom field is used.
        If cmbTINSource.SelectedIndex < 0 Then Me.cmbTINSource.SelectedIndex = 0

        ' Defaults to the calendar year before today's if cmbYear lists it, otherwise to the first
        ' listed year.
        Me.cmbYear.SelectedIndex = 0
        For i As Integer = 0 To cmbYear.Items.Count - 1
            If CInt(cmbYear.Items(i)) = (Today.Year - 1) Then
                cmbYear.SelectedIndex = i
                Exit For
            End If
        Next
        ' Index 0 of cmbPoints sends points to the points box in LoadRecords; index 0 of
        ' cmbPrintType is the two-up substitute form in doc_PrintPage.
        Me.cmbPoints.SelectedIndex = 0
        Me.cmbPrintType.SelectedIndex = 0

        Me.Cursor = Cursors.Default
        ' Set only after the choice lists are filled, so the change events raised by the
        ' SelectedIndex assignments above do not each recompute the list.
        bLoaded = True

        ' Builds the list once with the final year and TIN choice.
        cmbYear_SelectedIndexChanged(sender, e)

    End Sub

    ''' <summary>
    ''' Handles both the year and the TIN source lists. A change to cmbPoints does not trigger a
    ''' recompute here.
    ''' </summary>
    Private Sub cmbYear_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbYear.SelectedIndexChanged, cmbTINSource.SelectedIndexChanged

        If Me.bLoaded Then LoadRecords()

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click

        ' Setting DialogResult closes the form when it is shown as a dialog.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnSelectAll_Click(sender As Object, e As EventArgs) Handles btnSelectAll.Click

        For i As Integer = 0 To lvLenders.Items.Count - 1
            lvLenders.Items(i).Checked = True
        Next

    End Sub

    Private Sub btnSelectNone_Click(sender As Object, e As EventArgs) Handles btnSelectNone.Click

        For i As Integer = 0 To lvLenders.Items.Count - 1
            lvLenders.Items(i).Checked = False
        Next

    End Sub

    ''' <summary>
    ''' Adds interest and points to a lender's totals, creating a slot the first time the lender
    ''' appears for the current loan. All three arrays grow by one together, so their indexes stay
    ''' aligned.
    ''' </summary>
    Private Sub ApplyInterest(ByVal nvInterest As Double, ByVal nvLenderID As Long, ByVal nvPoints As Double)
        Dim nvIndex As Integer = Array.IndexOf(arLenderIDs, nvLenderID)
        If nvIndex >= 0 Then
            arLenderTotals(nvIndex) += nvInterest
            arLenderPoints(nvIndex) += nvPoints
        Else
            ' For example, with IDs {7, 12} the new ID 30 goes to index 2, and its totals start at
            ' the amounts passed in.
            Dim nvUbound As Integer = UBound(arLenderIDs) + 1
            ReDim Preserve arLenderIDs(nvUbound)
            ReDim Preserve arLenderTotals(nvUbound)
            ReDim Preserve arLenderPoints(nvUbound)
            arLenderIDs(nvUbound) = nvLenderID
            arLenderTotals(nvUbound) = nvInterest
            arLenderPoints(nvUbound) = nvPoints
        End If
    End Sub

    ''' <summary>
    ''' Returns the lender's accumulated interest and zeroes it, so a second call for the same
    ''' lender returns 0. A lender never credited returns 0.
    ''' </summary>
    Private Function GetInterest(ByVal nvLenderID As Long) As Double
        Dim nvIndex As Integer = Array.IndexOf(arLenderIDs, nvLenderID)
        If nvIndex >= 0 Then
            GetInterest = arLenderTotals(nvIndex)
            arLenderTotals(nvIndex) = 0
        Else
            GetInterest = 0
        End If
    End Function

    ''' <summary>
    ''' Same read-and-zero behaviour as GetInterest, but for the points bucket.
    ''' </summary>
    Private Function GetPoints(ByVal nvLenderID As Long) As Double
        Dim nvIndex As Integer = Array.IndexOf(arLenderIDs, nvLenderID)
        If nvIndex >= 0 Then
            GetPoints = arLenderPoints(nvIndex)
            arLenderPoints(nvIndex) = 0
        Else
            GetPoints = 0
        End If
    End Function

    ''' <summary>
    ''' Replaced by a new PrintDocument on every Preview or Print click. Because it is declared
    ''' WithEvents, assigning it connects the BeginPrint, PrintPage and EndPrint handlers to the new
    ''' document.
    ''' </summary>
    Private WithEvents doc As PrintDocument
    ''' <summary>
    ''' Index of the list row last returned by GetNextRecord; -1 means start from the first row.
    ''' </summary>
    Private nvCurrent As Integer
    ''' <summary>
    ''' The record waiting to be drawn next. It carries over from one page to the next, and Nothing
    ''' ends the print run.
    ''' </summary>
    Private cur1098 As Form1098Record
    Private nvTopOffset As Single

    ''' <summary>
    ''' Sum of Interest over every record drawn in the current run. DrawRecord and DrawFormDefault
    ''' add to it, and EndPrint shows it.
    ''' </summary>
    Private nvTotalInterest As Double

    ''' <summary>
    ''' Runs once per preview or print. It resets the running total and the row cursor, then fetches
    ''' the first checked record so PrintPage has one ready.
    ''' </summary>
    Private Sub doc_BeginPrint(sender As Object, e As PrintEventArgs) Handles doc.BeginPrint

        nvTotalInterest = 0

        nvCurrent = -1
        cur1098 = GetNextRecord()

        ' Cancelling here stops the whole run before any page is produced when no row is checked.
        If IsNothing(cur1098) Then
            e.Cancel = True
            MsgBox("Please check the box for at least one lender.")
        End If

    End Sub

    Private Sub doc_EndPrint(sender As Object, e As PrintEventArgs) Handles doc.EndPrint

        ' Displays the total accumulated over the pages just rendered. A preview also renders
        ' pages, so it updates the label too.
        lblTotals.Text = "Total interest for Form 1096: " & nvTotalInterest.ToString("N2")
    End Sub

    ''' <summary>
    ''' Draws as many checked records as fit on the page for the chosen print type and year.
    ''' HasMorePages stays True while another checked record is waiting.
    ''' </summary>
    Private Sub doc_PrintPage(sender As Object, e As PrintPageEventArgs) Handles doc.PrintPage

        Dim g As Drawing.Graphics = e.Graphics
        ' The loop limit: 1 for years after 2015 gives two records per page, and 2 for 2015 and
        ' earlier gives three, matching the spacing GetOffset returns.
        Dim nvPrev As Integer = CInt(IIf(nvYear > 2015, 1, 2))

        If Not IsNothing(cur1098) Then

            Select Case cmbPrintType.SelectedIndex

                Case 0 'Two-up, substitute form
                    ' Each pass stacks the next record at a lower offset. The null check stops the
                    ' loop early when the records run out part way down a page.
                    For i As Integer = 0 To nvPrev
                        If Not IsNothing(cur1098) Then
                            Dim nvOffset As Single = GetOffset(i)
                            DrawForm(cur1098, g, nvOffset)
                            cur1098 = GetNextRecord()
                            ' Set after every record, so the value left after the last pass
                            ' decides whether another page follows.
                            e.HasMorePages = Not IsNothing(cur1098)
                        End If
                    Next

                ' One record per page, drawn at the first slot's offset.
                Case 1 'one-up, substitute
                    Dim nvOffset As Single = GetOffset(0)
                    DrawForm(cur1098, g, nvOffset)
                    cur1098 = GetNextRecord()
                    e.HasMorePages = Not IsNothing(cur1098)

                ' Same stacking as the first case, but prints only the data onto preprinted forms,
                ' without lines or labels.
                Case 2 'two-up, data only
                    For i As Integer = 0 To nvPrev
                        If Not IsNothing(cur1098) Then
                            Dim nvOffset As Single = GetOffset(i)
                            DrawRecord(cur1098, g, nvOffset)
                            cur1098 = GetNextRecord()
                            e.HasMorePages = Not IsNothing(cur1098)
                        End If
                    Next

                Case 3 'one-up, data only
                    Dim nvOffset As Single = GetOffset(0)
                    DrawRecord(cur1098, g, nvOffset)
                    cur1098 = GetNextRecord()
                    e.HasMorePages = Not IsNothing(cur1098)

            End Select
        Else
            ' Reached only if a page is requested after the records have run out.
            e.HasMorePages = False
        End If

    End Sub

    ''' <summary>
    ''' Adds the record's interest to the run total, then picks the data layout by year: 2018,
    ''' 2016–2017, 2015, or the older layout for every other year.
    ''' </summary>
    Private Sub DrawRecord(ByVal record As Form1098Record, ByVal g As Drawing.Graphics, ByVal nvOffset As Single)

        nvTotalInterest += record.Interest
        Select Case nvYear
            Case 2018
                DrawRecord2018(record, g, nvOffset)
            Case 2017, 2016
                DrawRecord2016(record, g, nvOffset)
            Case 2015
                DrawRecord2015(record, g, nvOffset)
            Case Else
                DrawRecordDefault(record, g, nvOffset)
        End Select

    End Sub

    ''' <summary>
    ''' Vertical position of slot n on a page. For 2016–2018 the slots are 550 units apart minus the
    ''' user's adjustment, so an adjustment of 10 gives 0 and 540. For other years they are 367
    ''' apart from 40, giving 40, 407 and 774.
    ''' </summary>
    Private Function GetOffset(ByVal n As Integer) As Object

        If nvYear = 2016 Or nvYear = 2017 Or nvYear = 2018 Then
            Return (550 - nmOffsetAdjustment.Value) * n
        Else
            Return (367 * n) + 40
        End If

    End Function

    ''' <summary>
    ''' Places the record's values into the 2018 box positions; DrawForm2018 draws the grid these
    ''' positions fit inside.
    ''' </summary>
    Private Sub DrawRecord2018(ByVal record As Form1098Record, ByVal g As Drawing.Graphics, ByVal nvOffset As Single)
        Dim fnt1098 As New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point)
        Dim fnt1099 As New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point)
        Dim brush As Brush = Brushes.Black

        ' Recipient block: company, combined address line, an optional city line, and the phone,
        ' one per line. An empty RAddress2 line is skipped rather than drawn blank.
        Dim nvMail As String = record.RName & vbCrLf & record.RAddress1
        If Len(record.RAddress2) > 0 Then nvMail &= vbCrLf & record.RAddress2
        nvMail &= vbCrLf & record.RPhone
        g.DrawString(nvMail, fnt1098, brush, 100.0!, 100.0! + nvOffset)

        g.DrawString(record.RTaxID, fnt1098, brush, 100.0!, 220.0! + nvOffset)
        g.DrawString(record.PTaxID, fnt1098, brush, 260.0!, 220.0! + nvOffset)

        g.DrawString(record.PName, fnt1098, brush, 100.0!, 275.0! + nvOffset)
        ' The second address line is joined onto the street line, so the payer address always
        ' takes one line.
        If Len(record.PAddress2) > 0 Then nvMail = Trim(record.PAddress & " " & record.PAddress2) Else nvMail = record.PAddress
        g.DrawString(nvMail, fnt1098, brush, 100.0!, 325.0! + nvOffset)
        g.DrawString(record.PCtyStZip, fnt1098, brush, 100.0!, 375.0! + nvOffset)

        g.DrawString(record.AccountNo, fnt1098, brush, 100.0!, 475.0! + nvOffset)

        ' Amounts are formatted at currency precision with a leading zero, without parentheses and
        ' without grouping separators; boxes whose value is zero are left blank.
        g.DrawString(FormatNumber(record.Interest, Config.CurrencyPrecision, TriState.True, TriState.False, TriState.False), fnt1099, brush, 430.0!, 170 + nvOffset)
        If record.Points > 0 Then
            g.DrawString(FormatNumber(record.Points, Config.CurrencyPrecision, TriState.True, TriState.False, TriState.False), fnt1099, brush, 430.0!, 288 + nvOffset)
        End If
        If record.OutstandingPrincipal > 0 Then
            g.DrawString(FormatNumber(record.OutstandingPrincipal, Config.CurrencyPrecision, TriState.True, TriState.False, TriState.False), fnt1099, brush, 430.0!, 215 + nvOffset)
        End If
        g.DrawString(record.OriginationDate, fnt1099, brush, 570.0!, 215 + nvOffset)
        ' Premiums below 600 are not printed, even when GetMortgageInsurancePaid computed a
        ' positive amount.
        If record.InsurancePremiums >= 600 Then g.DrawString(FormatNumber(record.InsurancePremiums, Config.CurrencyPrecision, TriState.True, TriState.False, TriState.False), fnt1099, brush, 570.0!, 250 + nvOffset)
        ' For the mailing address source, the "X" at (668, 330) lands inside the check box
        ' DrawForm2018 draws at (669, 331). Otherwise the property address is printed in the
        ' address area.
        If pfl.phHeader.Form1098AddressSource = Form1098AddressSources.BorrowerMailingAddress Then
            g.DrawString("X", fnt1099, brush, 668.0!, 330 + nvOffset)
        Else
            g.DrawString(record.PropertyAddress, fnt1098, brush, 420.0!, 395 + nvOffset)
        End If


    End Sub


    ''' <summary>
    ''' Shared by 2016 and 2017. It matches DrawRecord2018 but sits slightly higher, so the "X" at
    ''' (668, 325) fits the box those years' forms draw at (669, 326).
    ''' </summary>
    Private Sub DrawRecord2016(ByVal record As Form1098Record, ByVal g As Drawing.Graphics, ByVal nvOffset As Single)
        Dim fnt1098 As New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point)
        Dim fnt1099 As New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point)
        Dim brush As Brush = Brushes.Black

        Dim nvMail As String = record.RName & vbCrLf & record.RAddress1
        If Len(record.RAddress2) > 0 Then nvMail &= vbCrLf & record.RAddress2
        nvMail &= vbCrLf & record.RPhone
        g.DrawString(nvMail, fnt1098, brush, 100.0!, 80.0! + nvOffset)

        g.DrawString(record.RTaxID, fnt1098, brush, 100.0!, 220.0! + nvOffset)
        g.DrawString(record.PTaxID, fnt1098, brush, 260.0!, 220.0! + nvOffset)

        g.DrawString(record.PName, fnt1098, brush, 100.0!, 275.0! + nvOffset)
        If Len(record.PAddress2) > 0 Then nvMail = Trim(record.PAddress & " " & record.PAddress2) Else nvMail = record.PAddress
        g.DrawString(nvMail, fnt1098, brush, 100.0!, 325.0! + nvOffset)
        g.DrawString(record.PCtyStZip, fnt1098, brush, 100.0!, 375.0! + nvOffset)

        g.DrawString(record.AccountNo, fnt1098, brush, 100.0!, 475.0! + nvOffset)

        g.DrawString(FormatNumber(record.Interest, Config.CurrencyPrecision, TriState.True, TriState.False, TriState.False), fnt1099, brush, 430.0!, 166 + nvOffset)
        If record.Points > 0 Then
            g.DrawString(FormatNumber(record.Points, Config.CurrencyPrecision, TriState.True, TriState.False, TriState.False), fnt1099, brush, 430.0!, 283 + nvOffset)
        End If
        If record.OutstandingPrincipal > 0 Then
            g.DrawString(FormatNumber(record.OutstandingPrincipal, Config.CurrencyPrecision, TriState.True, TriState.False, TriState.False), fnt1099, brush, 430.0!, 208 + nvOffset)
        End If
        ' Origination date sits in the box to the right of the principal, on the same row.
        g.DrawString(record.OriginationDate, fnt1099, brush, 570.0!, 208 + nvOffset)
        If record.InsurancePremiums >= 600 Then g.DrawString(FormatNumber(record.InsurancePremiums, Config.CurrencyPrecision, TriState.True, TriState.False, TriState.False), fnt1099, brush, 570.0!, 250 + nvOffset)
        If pfl.phHeader.Form1098AddressSource = Form1098AddressSources.BorrowerMailingAddress Then
            ' A change to this position must be matched by the check box position in DrawForm2016
            ' and DrawForm2017.
            g.DrawString("X", fnt1099, brush, 668.0!, 325 + nvOffset)
        Else
            g.DrawString(record.PropertyAddress, fnt1098, brush, 420.0!, 385 + nvOffset)
        End If


    End Sub

    ''' <summary>
    ''' The 2015 data layout prints only names, IDs, addresses, account, interest and points;
    ''' principal, origination, insurance and property address are not printed for this year.
    ''' </summary>
    Private Sub DrawRecord2015(ByVal record As Form1098Record, ByVal g As Drawing.Graphics, ByVal nvOffset As Single)
        Dim fnt1098 As New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point)
        Dim fnt1099 As New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point)
        Dim brush As Brush = Brushes.Black

        Dim nvMail As String = record.RName & vbCrLf & record.RAddress1
        If Len(record.RAddress2) > 0 Then nvMail &= vbCrLf & record.RAddress2
        nvMail &= vbCrLf & record.RPhone
        g.DrawString(nvMail, fnt1098, brush, 90.0!, 36.0! + nvOffset)
        g.DrawString(record.RTaxID, fnt1098, brush, 90.0!, 126.0! + nvOffset)
        g.DrawString(record.PTaxID, fnt1098, brush, 250.0!, 126.0! + nvOffset)
        g.DrawString(record.PName, fnt1098, brush, 90.0!, 165.0! + nvOffset)
        If Len(record.PAddress2) > 0 Then nvMail = Trim(record.PAddress & " " & record.PAddress2) Else nvMail = record.PAddress
        g.DrawString(nvMail, fnt1098, brush, 90.0!, 210.0! + nvOffset)

        g.DrawString(record.PCtyStZip, fnt1098, brush, 90.0!, 243.0! + nvOffset)
        g.DrawString(record.AccountNo, fnt1098, brush, 90.0!, 272.0! + nvOffset)

        g.DrawString(FormatNumber(record.Interest, Config.CurrencyPrecision, TriState.True, TriState.False, TriState.False), fnt1099, brush, 430.0!, 126 + nvOffset)
        If record.Points > 0 Then
            g.DrawString(FormatNumber(record.Points, Config.CurrencyPrecision, TriState.True, TriState.False, TriState.False), fnt1099, brush, 430.0!, 172 + nvOffset)
        End If
    End Sub

    ''' <summary>
    ''' Used for every year without its own layout, including years after 2018. It prints the same
    ''' fields as the 2015 layout, at slightly different heights.
    ''' </summary>
    Private Sub DrawRecordDefault(ByVal record As Form1098Record, ByVal g As Drawing.Graphics, ByVal nvOffset As Single)
        Dim fnt1098 As New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point)
        Dim fnt1099 As New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point)
        Dim brush As Brush = Brushes.Black

        Dim nvMail As String = record.RName & vbCrLf & record.RAddress1
        If Len(record.RAddress2) > 0 Then nvMail &= vbCrLf & record.RAddress2
        nvMail &= vbCrLf & record.RPhone
        g.DrawString(nvMail, fnt1098, brush, 90.0!, 30.0! + nvOffset)

        g.DrawString(record.RTaxID, fnt1098, brush, 90.0!, 115.0! + nvOffset)
        g.DrawString(record.PTaxID, fnt1098, brush, 250.0!, 115.0! + nvOffset)
        g.DrawString(record.PName, fnt1098, brush, 90.0!, 165.0! + nvOffset)
        If Len(record.PAddress2) > 0 Then nvMail = Trim(record.PAddress & " " & record.PAddress2) Else nvMail = record.PAddress
        g.DrawString(nvMail, fnt1098, brush, 90.0!, 205.0! + nvOffset)

        g.DrawString(record.PCtyStZip, fnt1098, brush, 90.0!, 240.0! + nvOffset)
        g.DrawString(record.AccountNo, fnt1098, brush, 90.0!, 272.0! + nvOffset)

        g.DrawString(FormatNumber(record.Interest, Config.CurrencyPrecision, TriState.True, TriState.False, TriState.False), fnt1099, brush, 430.0!, 115 + nvOffset)
        If record.Points > 0 Then
            g.DrawString(FormatNumber(record.Points, Config.CurrencyPrecision, TriState.True, TriState.False, TriState.False), fnt1099, brush, 430.0!, 172 + nvOffset)
        End If
    End Sub

    ''' <summary>
    ''' Chooses the full substitute form by year. 2015 and every year not listed fall through to
    ''' DrawFormDefault, which draws its data itself instead of calling DrawRecord.
    ''' </summary>
    Private Sub DrawForm(ByVal record As Form1098Record, ByVal g As Drawing.Graphics, ByVal nvOffset As String)

        Select Case nvYear
            Case 2018
                DrawForm2018(record, g, nvOffset)
            Case 2017
                DrawForm2017(record, g, nvOffset)
            Case 2016
                DrawForm2016(record, g, nvOffset)
            Case Else
                DrawFormDefault(record, g, nvOffset)
        End Select

    End Sub

    ''' <summary>
    ''' Draws the 2018 substitute form: grid lines, box labels and notices, then calls DrawRecord to
    ''' fill in the data. Columns n and rows m are derived from one origin, so moving n1 or m1
    ''' shifts the whole form together.
    ''' </summary>
    Private Sub DrawForm2018(ByVal record As Form1098Record, ByVal g As Drawing.Graphics, ByVal nvOffset As Single)

        ' With these values the columns fall at x = 68, 233, 408, 547, 648, 683 and 796.
        Dim n1 As Single = 68.0!
        Dim n2 As Single = n1 + 165.0!
        Dim n3 As Single = n1 + 340.0!
        Dim n4 As Single = n1 + 479.0!
        Dim n5 As Single = n1 + 580.0!
        Dim n6 As Single = n3 + 275.0!
        Dim n7 As Single = n3 + 388.0!
        ' With an offset of 0 the rows fall at y = 52, 152, 190, 231.5, 256, 273.5, 306, 356, 372,
        ' 406, 456 and 506, so the form is 454 units tall and fits inside the 550 spacing from
        ' GetOffset.
        Dim m1 As Single = 52.0! + nvOffset
        Dim m2 As Single = m1 + 100.0!
        Dim m3 As Single = m1 + 138.0!
        Dim m4 As Single = m3 + 41.5
        Dim m5 As Single = m3 + 66.0!
        Dim m6 As Single = m4 + 41.5
        Dim m7 As Single = m5 + 50.0!
        Dim m8 As Single = m7 + 50.0!
        Dim m9 As Single = m8 + 16.0!
        Dim m10 As Single = m8 + 50.0!
        Dim m11 As Single = m10 + 50.0!
        Dim m12 As Single = m11 + 50.0!
        Dim c As New Drawing.Pen(Drawing.Color.Black, 1)

        ' Horizontal rules. Left-side rows stop at n3, right-side box rows span n3 to n6, and the
        ' top and bottom rules span the full width.
        g.DrawLine(c, n1, m1, n5, m1)
        g.DrawLine(c, n3, m2, n7, m2)
        g.DrawLine(c, n1, m3, n6, m3)
        g.DrawLine(c, n3, m4, n6, m4)
        g.DrawLine(c, n1, m5, n3, m5)
        g.DrawLine(c, n3, m6, n6, m6)
        g.DrawLine(c, n1, m7, n6, m7)
        g.DrawLine(c, n1, m8, n3, m8)
        g.DrawLine(c, n3, m9, n6, m9)
        g.DrawLine(c, n1, m10, n3, m10)
        g.DrawLine(c, n1, m11, n3, m11)
        g.DrawLine(c, n1, m12, n7, m12)

        ' Vertical rules. n2 splits the two TIN boxes and the box 10/11 row, n4 splits boxes 2/3
        ' and 4/5, and n6 separates the Copy B notice column.
        g.DrawLine(c, n1, m1, n1, m12)
        g.DrawLine(c, n2, m3, n2, m5)
        g.DrawLine(c, n2, m10, n2, m11)
        g.DrawLine(c, n3, m1, n3, m12)
        g.DrawLine(c, n4, m1, n4, m2)
        g.DrawLine(c, n4, m3, n4, m6)
        g.DrawLine(c, n5, m1, n5, m2)
        g.DrawLine(c, n6, m2, n6, m12)
        ' Box 7's check box at (669, 331) for offset 0, where DrawRecord2018 places its "X".
        g.DrawRectangle(c, n6 - 14.0!, m7 + 25.0!, 10.0!, 10.0!)

        Dim fnt7 As New Font("Arial", 6.5, GraphicsUnit.Point)
        Dim fnt6 As New Font("Arial", 6, GraphicsUnit.Point)
        Dim fnt11 As New Font("Arial", 11, GraphicsUnit.Point)
        Dim fnt20 As New Font("Arial", 20, FontStyle.Bold, GraphicsUnit.Point)
        Dim fnt7b As New Font("Arial", 7, FontStyle.Bold, GraphicsUnit.Point)
        Dim brush As Brush = Brushes.Black
        Dim form = New StringFormat
        Dim form2 = New StringFormat
        ' form right-aligns text in a rectangle; form2 also centres it vertically, for the title
        ' block.
        form.Alignment = StringAlignment.Far
        form2.Alignment = StringAlignment.Far
        form2.LineAlignment = StringAlignment.Center
        ' Labels are inset 3 units right and 2 units down from the top-left corner of their box.
        Dim nvOff1 As Single = 2
        Dim nvOff2 As Single = 3

        g.DrawString("RECIPIENT'S/LENDER'S name, street address, city or town, state or" & vbCrLf &
                     "province, country, ZIP or foreign postal code, and telephone no.", fnt7, brush, n1 + nvOff2, m1 + nvOff1)
        g.DrawString("RECIPIENT'S/LENDER'S federal" & vbCrLf & "identification number", fnt7, brush, n1 + nvOff2, m3 + nvOff1)
        g.DrawString("PAYER'S/BORROWER'S taxpayer" & vbCrLf & "identification no.", fnt7, brush, n2 + nvOff2, m3 + nvOff1)
        g.DrawString("PAYER'S/BORROWER'S name", fnt7, brush, n1 + nvOff2, m5 + nvOff1)
        g.DrawString("Street address (including apt. no.) ", fnt7, brush, n1 + nvOff2, m7 + nvOff1)
        g.DrawString("City or town, state or province, country, and ZIP or foreign postal code", fnt7, brush, n1 + nvOff2, m8 + nvOff1)
        g.DrawString("Account number (see instructions)", fnt7, brush, n1 + nvOff2, m11 + nvOff1)

        g.DrawString("1 Mortgage interest received from payer(s)/borrower(s)*", fnt7, brush, n3 + nvOff2, m2 + nvOff1)
        g.DrawString("2 Outstanding mortgage" & vbCrLf & "principal as of 1/1/2018", fnt7, brush, n3 + nvOff2, m3 + nvOff1)
        g.DrawString("3 Mortgage origination date", fnt7, brush, n4 + nvOff2, m3 + nvOff1)
        g.DrawString("4 Refund of overpaid" & vbCrLf & "interest", fnt7, brush, n3 + nvOff2, m4 + nvOff1)
        g.DrawString("5 Mortgage insurance" & vbCrLf & "premiums", fnt7, brush, n4 + nvOff2, m4 + nvOff1)
        g.DrawString("6 Points paid on purchase of principal residence", fnt7, brush, n3 + nvOff2, m6 + nvOff1)
        g.DrawString("7 Is address of property securing mortgage same as" & vbCrLf &
                     "PAYER'S/BORROWER'S address?" & vbCrLf &
                     "If Yes, box is checked . . . . . . . . ." & vbCrLf &
                     "If No, see box 8 or 9, below", fnt7, brush, n3 + nvOff2, m7 + nvOff1)
        g.DrawString("8 Address of property securing mortgage ", fnt7, brush, n3 + nvOff2, m9 + nvOff1)

        ' The title is right-aligned and vertically centred in the top-right cell between n5 and
        ' n7.
        g.DrawString("Mortgage" & vbCrLf & "Interest" & vbCrLf & "Statement", fnt11, brush, New RectangleF(n5, m1, n7 - n5, m2 - m1), form2)
        g.DrawString("*Caution: The amount shown may not be fully " &
                     "deductible by you. Limits based on the loan amount and " &
                     "the cost and value of the secured property may apply. Also, " &
                     "you may only deduct interest to the extent it was incurred by " &
                     "you, actually paid by you, and not reimbursed by another person.",
                  fnt6, brush, New RectangleF(n3, m1, n4 - n3, m2 - m1))
        ' Uses the year list's current text, which LoadRecords also parsed into nvYear, so the
        ' printed year matches the layout chosen.
        g.DrawString(Me.cmbYear.Text, fnt20, brush, n4 + nvOff2 * 2, m1 + 25)
        g.DrawString("Substitute 1098", fnt7b, brush, n4 + nvOff2, m2 - 12)
        g.DrawString("Copy B" & vbCrLf & "For Payer/" & vbCrLf & "Borrower", fnt11, brush, New RectangleF(n6, m2, n7 - n6, m4 - m2), form)
        g.DrawString("The information in boxes 1 through 9 is important tax information and is being " &
                     "furnished to the Internal Revenue Service. If you are required to file a return, " &
                     "a negligence penalty Or other sanction may be imposed on you if the IRS " &
                     "determines that an underpayment of tax results because you overstated a " &
                     "deduction for this mortgage interest or for these points, reported in boxes " &
                     "1 and 6; or because you didn't report the refund of interest (box 4); or because " &
                     "you claimed a non-deductible item.", fnt6, brush, New RectangleF(n6 + nvOff2, m4, n7 - n6 - nvOff2, m12 - m4), form)

        g.DrawString("10 Number of mortgaged properties", fnt7, brush, n1 + nvOff2, m10 + nvOff1)
        g.DrawString("11 Other", fnt7, brush, n2 + nvOff2, m10 + nvOff1)

        ' Each "$" sits 18 units above a rule, which puts it at the bottom-left of the money box
        ' that rule closes (boxes 1, 2, 4, 5 and 6).
        Dim nvDollarSignOffset As Single = -18.0!
        g.DrawString("$", fnt11, brush, n3 + nvOff2, m3 + nvDollarSignOffset)
        g.DrawString("$", fnt11, brush, n3 + nvOff2, m4 + nvDollarSignOffset)
        g.DrawString("$", fnt11, brush, n3 + nvOff2, m6 + nvDollarSignOffset)
        g.DrawString("$", fnt11, brush, n4 + nvOff2, m6 + nvDollarSignOffset)
        g.DrawString("$", fnt11, brush, n3 + nvOff2, m7 + nvDollarSignOffset)

        ' The grid and labels come first; DrawRecord then adds the values and the interest total.
        DrawRecord(record, g, nvOffset)

    End Sub


    ''' <summary>
    ''' The 2017 form differs from 2018 in that m3 sits 5 units higher and an extra row holds box
    ''' 9's description, so the bottom rule moves to m13.
    ''' </summary>
    Private Sub DrawForm2017(ByVal record As Form1098Record, ByVal g As Drawing.Graphics, ByVal nvOffset As Single)

        Dim n1 As Single = 68.0!
        Dim n2 As Single = n1 + 165.0!
        Dim n3 As Single = n1 + 340.0!
        Dim n4 As Single = n1 + 479.0!
        Dim n5 As Single = n1 + 580.0!
        Dim n6 As Single = n3 + 275.0!
        Dim n7 As Single = n3 + 388.0!
        Dim m1 As Single = 52.0! + nvOffset
        Dim m2 As Single = m1 + 100.0!
        ' This puts m7 at 301 for an offset of 0, so the check box below sits at (669, 326), where
        ' DrawRecord2016 puts its "X".
        Dim m3 As Single = m1 + 133.0!
        Dim m4 As Single = m3 + 41.5
        Dim m5 As Single = m3 + 66.0!
        Dim m6 As Single = m4 + 41.5
        Dim m7 As Single = m5 + 50.0!
        Dim m8 As Single = m7 + 50.0!
        Dim m9 As Single = m8 + 16.0!
        Dim m10 As Single = m8 + 50.0!
        ' m11 is derived from m9, not m10, so the box 9 rule on the right side falls at 417 while
        ' the left rows continue at 401 and 451.
        Dim m11 As Single = m9 + 50.0!
        Dim m12 As Single = m10 + 50.0!
        Dim m13 As Single = m12 + 50.0!
        Dim c As New Drawing.Pen(Drawing.Color.Black, 1)

        g.DrawLine(c, n1, m1, n5, m1)
        g.DrawLine(c, n3, m2, n7, m2)
        g.DrawLine(c, n1, m3, n6, m3)
        g.DrawLine(c, n3, m4, n6, m4)
        g.DrawLine(c, n1, m5, n3, m5)
        g.DrawLine(c, n3, m6, n6, m6)
        g.DrawLine(c, n1, m7, n6, m7)
        g.DrawLine(c, n1, m8, n3, m8)
        g.DrawLine(c, n3, m9, n6, m9)
        g.DrawLine(c, n1, m10, n3, m10)
        g.DrawLine(c, n3, m11, n6, m11)
        g.DrawLine(c, n1, m12, n3, m12)
        g.DrawLine(c, n1, m13, n7, m13)

        g.DrawLine(c, n1, m1, n1, m13)
        g.DrawLine(c, n2, m3, n2, m5)
        ' Splits boxes 10 and 11 across two left-side rows.
        g.DrawLine(c, n2, m10, n2, m12)
        g.DrawLine(c, n3, m1, n3, m13)
        g.DrawLine(c, n4, m1, n4, m2)
        g.DrawLine(c, n4, m3, n4, m6)
        g.DrawLine(c, n5, m1, n5, m2)
        g.DrawLine(c, n6, m2, n6, m13)
        ' Check box at (669, 326) for offset 0, matching the "X" position in DrawRecord2016.
        g.DrawRectangle(c, n6 - 14.0!, m7 + 25.0!, 10.0!, 10.0!)

        Dim fnt7 As New Font("Arial", 6.5, GraphicsUnit.Point)
        Dim fnt6 As New Font("Arial", 6, GraphicsUnit.Point)
        Dim fnt11 As New Font("Arial", 11, GraphicsUnit.Point)
        Dim fnt20 As New Font("Arial", 20, FontStyle.Bold, GraphicsUnit.Point)
        Dim fnt7b As New Font("Arial", 7, FontStyle.Bold, GraphicsUnit.Point)
        Dim brush As Brush = Brushes.Black
        Dim form = New StringFormat
        Dim form2 = New StringFormat
        form.Alignment = StringAlignment.Far
        form2.Alignment = StringAlignment.Far
        form2.LineAlignment = StringAlignment.Center
        Dim nvOff1 As Single = 2
        Dim nvOff2 As Single = 3

        g.DrawString("RECIPIENT'S/LENDER'S name, street address, city or town, state or" & vbCrLf &
                     "province, country, ZIP or foreign postal code, and telephone no.", fnt7, brush, n1 + nvOff2, m1 + nvOff1)
        g.DrawString("RECIPIENT'S/LENDER'S federal" & vbCrLf & "identification number", fnt7, brush, n1 + nvOff2, m3 + nvOff1)
        g.DrawString("PAYER'S/BORROWER'S taxpayer" & vbCrLf & "identification no.", fnt7, brush, n2 + nvOff2, m3 + nvOff1)
        g.DrawString("PAYER'S/BORROWER'S name", fnt7, brush, n1 + nvOff2, m5 + nvOff1)
        g.DrawString("Street address (including apt. no.) ", fnt7, brush, n1 + nvOff2, m7 + nvOff1)
        g.DrawString("City or town, state or province, country, and ZIP or foreign postal code", fnt7, brush, n1 + nvOff2, m8 + nvOff1)
        g.DrawString("Account number (see instructions)", fnt7, brush, n1 + nvOff2, m12 + nvOff1)

        g.DrawString("1 Mortgage interest received from payer(s)/borrower(s)*", fnt7, brush, n3 + nvOff2, m2 + nvOff1)
        g.DrawString("2 Outstanding mortgage" & vbCrLf & "principal as of 1/1/2017", fnt7, brush, n3 + nvOff2, m3 + nvOff1)
        g.DrawString("3 Mortgage origination date", fnt7, brush, n4 + nvOff2, m3 + nvOff1)
        g.DrawString("4 Refund of overpaid" & vbCrLf & "interest", fnt7, brush, n3 + nvOff2, m4 + nvOff1)
        g.DrawString("5 Mortgage insurance" & vbCrLf & "premiums", fnt7, brush, n4 + nvOff2, m4 + nvOff1)
        g.DrawString("6 Points paid on purchase of principal residence", fnt7, brush, n3 + nvOff2, m6 + nvOff1)
        g.DrawString("7 Is address of property securing mortgage same as" & vbCrLf &
                     "PAYER'S/BORROWER'S address?" & vbCrLf &
                     "If Yes, box is checked . . . . . . . . ." & vbCrLf &
                     "If No, see box 8 or 9, below", fnt7, brush, n3 + nvOff2, m7 + nvOff1)
        g.DrawString("8 Address of property securing mortgage ", fnt7, brush, n3 + nvOff2, m9 + nvOff1)
        ' Box 9 is the row DrawForm2018 does not have.
        g.DrawString("9 If property securing mortgage has no address, below is the" & vbCrLf &
                     "description of the property", fnt7, brush, n3 + nvOff2, m11 + nvOff1)

        g.DrawString("Mortgage" & vbCrLf & "Interest" & vbCrLf & "Statement", fnt11, brush, New RectangleF(n5, m1, n7 - n5, m2 - m1), form2)
        g.DrawString("*Caution: The amount shown may not be fully " &
                     "deductible by you. Limits based on the loan amount and " &
                     "the cost and value of the secured property may apply. Also, " &
                     "you may only deduct interest to the extent it was incurred by " &
                     "you, actually paid by you, and not reimbursed by another person.",
                  fnt6, brush, New RectangleF(n3, m1, n4 - n3, m2 - m1))
        g.DrawString(Me.cmbYear.Text, fnt20, brush, n4 + nvOff2 * 2, m1 + 25)
        g.DrawString("Substitute 1098", fnt7b, brush, n4 + nvOff2, m2 - 12)
        g.DrawString("Copy B" & vbCrLf & "For Payer/" & vbCrLf & "Borrower", fnt11, brush, New RectangleF(n6, m2, n7 - n6, m4 - m2), form)
        g.DrawString("The information in boxes 1 through 9 is important tax information and is being " &
                     "furnished to the Internal Revenue Service. If you are required to file a return, " &
                     "a negligence penalty Or other sanction may be imposed on you if the IRS " &
                     "determines that an underpayment of tax results because you overstated a " &
                     "deduction for this mortgage interest or for these points, reported in boxes " &
                     "1 and 6; or because you didn't report the refund of interest (box 4); or because " &
                     "you claimed a non-deductible item.", fnt6, brush, New RectangleF(n6 + nvOff2, m4, n7 - n6 - nvOff2, m13 - m4), form)

        g.DrawString("10 Number of mortgaged properties", fnt7, brush, n1 + nvOff2, m10 + nvOff1)
        g.DrawString("11 Other", fnt7, brush, n2 + nvOff2, m10 + nvOff1)

        Dim nvDollarSignOffset As Single = -18.0!
        g.DrawString("$", fnt11, brush, n3 + nvOff2, m3 + nvDollarSignOffset)
        g.DrawString("$", fnt11, brush, n3 + nvOff2, m4 + nvDollarSignOffset)
        g.DrawString("$", fnt11, brush, n3 + nvOff2, m6 + nvDollarSignOffset)
        g.DrawString("$", fnt11, brush, n4 + nvOff2, m6 + nvDollarSignOffset)
        g.DrawString("$", fnt11, brush, n3 + nvOff2, m7 + nvDollarSignOffset)

        DrawRecord(record, g, nvOffset)

    End Sub

    ''' <summary>
    ''' Same grid as 2017, except the left column has one "10 Other" box with no vertical split, in
    ''' place of boxes 10 and 11.
    ''' </summary>
    Private Sub DrawForm2016(ByVal record As Form1098Record, ByVal g As Drawing.Graphics, ByVal nvOffset As Single)

        Dim n1 As Single = 68.0!
        Dim n2 As Single = n1 + 165.0!
        Dim n3 As Single = n1 + 340.0!
        Dim n4 As Single = n1 + 479.0!
        Dim n5 As Single = n1 + 580.0!
        Dim n6 As Single = n3 + 275.0!
        Dim n7 As Single = n3 + 388.0!
        Dim m1 As Single = 52.0! + nvOffset
        Dim m2 As Single = m1 + 100.0!
        Dim m3 As Single = m1 + 133.0!
        Dim m4 As Single = m3 + 41.5
        Dim m5 As Single = m3 + 66.0!
        Dim m6 As Single = m4 + 41.5
        Dim m7 As Single = m5 + 50.0!
        Dim m8 As Single = m7 + 50.0!
        Dim m9 As Single = m8 + 16.0!
        Dim m10 As Single = m8 + 50.0!
        Dim m11 As Single = m9 + 50.0!
        Dim m12 As Single = m10 + 50.0!
        Dim m13 As Single = m12 + 50.0!
        Dim c As New Drawing.Pen(Drawing.Color.Black, 1)

        g.DrawLine(c, n1, m1, n5, m1)
        g.DrawLine(c, n3, m2, n7, m2)
        g.DrawLine(c, n1, m3, n6, m3)
        g.DrawLine(c, n3, m4, n6, m4)
        g.DrawLine(c, n1, m5, n3, m5)
        g.DrawLine(c, n3, m6, n6, m6)
        g.DrawLine(c, n1, m7, n6, m7)
        g.DrawLine(c, n1, m8, n3, m8)
        g.DrawLine(c, n3, m9, n6, m9)
        g.DrawLine(c, n1, m10, n3, m10)
        g.DrawLine(c, n3, m11, n6, m11)
        g.DrawLine(c, n1, m12, n3, m12)
        g.DrawLine(c, n1, m13, n7, m13)

        g.DrawLine(c, n1, m1, n1, m13)
        g.DrawLine(c, n2, m3, n2, m5)
        g.DrawLine(c, n3, m1, n3, m13)
        g.DrawLine(c, n4, m1, n4, m2)
        g.DrawLine(c, n4, m3, n4, m6)
        g.DrawLine(c, n5, m1, n5, m2)
        g.DrawLine(c, n6, m2, n6, m13)
        g.DrawRectangle(c, n6 - 14.0!, m7 + 25.0!, 10.0!, 10.0!)

        Dim fnt7 As New Font("Arial", 6.5, GraphicsUnit.Point)
        Dim fnt6 As New Font("Arial", 6, GraphicsUnit.Point)
        Dim fnt11 As New Font("Arial", 11, GraphicsUnit.Point)
        Dim fnt20 As New Font("Arial", 20, FontStyle.Bold, GraphicsUnit.Point)
        Dim fnt7b As New Font("Arial", 7, FontStyle.Bold, GraphicsUnit.Point)
        Dim brush As Brush = Brushes.Black
        Dim form = New StringFormat
        Dim form2 = New StringFormat
        form.Alignment = StringAlignment.Far
        form2.Alignment = StringAlignment.Far
        form2.LineAlignment = StringAlignment.Center
        Dim nvOff1 As Single = 2
        Dim nvOff2 As Single = 3

        g.DrawString("RECIPIENT'S/LENDER'S name, street address, city or town, state or" & vbCrLf &
                     "province, country, ZIP or foreign postal code, and telephone no.", fnt7, brush, n1 + nvOff2, m1 + nvOff1)
        g.DrawString("RECIPIENT'S/LENDER'S federal" & vbCrLf & "identification number", fnt7, brush, n1 + nvOff2, m3 + nvOff1)
        g.DrawString("PAYER'S/BORROWER'S taxpayer" & vbCrLf & "identification no.", fnt7, brush, n2 + nvOff2, m3 + nvOff1)
        g.DrawString("PAYER'S/BORROWER'S name", fnt7, brush, n1 + nvOff2, m5 + nvOff1)
        g.DrawString("Street address (including apt. no.) ", fnt7, brush, n1 + nvOff2, m7 + nvOff1)
        g.DrawString("City or town, state or province, country, and ZIP or foreign postal code", fnt7, brush, n1 + nvOff2, m8 + nvOff1)
        ' In this year's layout the left-side row at m10 is labelled "10 Other".
        g.DrawString("10 Other", fnt7, brush, n1 + nvOff2, m10 + nvOff1)
        g.DrawString("Account number (see instructions)", fnt7, brush, n1 + nvOff2, m12 + nvOff1)

        g.DrawString("1 Mortgage interest received from payer(s)/borrower(s)*", fnt7, brush, n3 + nvOff2, m2 + nvOff1)
        g.DrawString("2 Outstanding mortgage" & vbCrLf & "principal as of 1/1/2016", fnt7, brush, n3 + nvOff2, m3 + nvOff1)
        g.DrawString("3 Mortgage origination date", fnt7, brush, n4 + nvOff2, m3 + nvOff1)
        g.DrawString("4 Refund of overpaid" & vbCrLf & "interest", fnt7, brush, n3 + nvOff2, m4 + nvOff1)
        g.DrawString("5 Mortgage insurance" & vbCrLf & "premiums", fnt7, brush, n4 + nvOff2, m4 + nvOff1)
        g.DrawString("6 Points paid on purchase of principal residence", fnt7, brush, n3 + nvOff2, m6 + nvOff1)
        g.DrawString("7 Is address of property securing mortgage same as" & vbCrLf &
                     "PAYER'S/BORROWER'S address?" & vbCrLf &
                     "If Yes, box is checked . . . . . . . . ." & vbCrLf &
                     "If No, see box 8 or 9, below", fnt7, brush, n3 + nvOff2, m7 + nvOff1)
        g.DrawString("8 Address of property securing mortgage ", fnt7, brush, n3 + nvOff2, m9 + nvOff1)
        g.DrawString("9 If property securing mortgage has no address, below is the" & vbCrLf &
                     "description of the property", fnt7, brush, n3 + nvOff2, m11 + nvOff1)

        g.DrawString("Mortgage" & vbCrLf & "Interest" & vbCrLf & "Statement", fnt11, brush, New RectangleF(n5, m1, n7 - n5, m2 - m1), form2)

        g.DrawString("*Caution: The amount shown may not be fully " &
                     "deductible by you. Limits based on the loan amount and " &
                     "the cost and value of the secured property may apply. Also, " &
                     "you may only deduct interest to the extent it was incurred by " &
                     "you, actually paid by you, and not reimbursed by another person.",
                  fnt6, brush, New RectangleF(n3, m1, n4 - n3, m2 - m1))

        g.DrawString(Me.cmbYear.Text, fnt20, brush, n4 + nvOff2 * 2, m1 + 25)
        g.DrawString("Substitute 1098", fnt7b, brush, n4 + nvOff2, m2 - 12)
        g.DrawString("Copy B" & vbCrLf & "For Payer/" & vbCrLf & "Borrower", fnt11, brush, New RectangleF(n6, m2, n7 - n6, m4 - m2), form)

        g.DrawString("The information in boxes 1 through 9 is important tax information and is being " &
                     "furnished to the Internal Revenue Service. If you are required to file a return, " &
                     "a negligence penalty Or other sanction may be imposed on you if the IRS " &
                     "determines that an underpayment of tax results because you overstated a " &
                     "deduction for this mortgage interest or for these points, reported in boxes " &
                     "1 and 6; or because you didn't report the refund of interest (box 4); or because " &
                     "you claimed a non-deductible item.", fnt6, brush, New RectangleF(n6 + nvOff2, m4, n7 - n6 - nvOff2, m13 - m4), form)
        Dim nvDollarSignOffset As Single = -18.0!
        g.DrawString("$", fnt11, brush, n3 + nvOff2, m3 + nvDollarSignOffset)
        g.DrawString("$", fnt11, brush, n3 + nvOff2, m4 + nvDollarSignOffset)
        g.DrawString("$", fnt11, brush, n3 + nvOff2, m6 + nvDollarSignOffset)
        g.DrawString("$", fnt11, brush, n4 + nvOff2, m6 + nvDollarSignOffset)
        g.DrawString("$", fnt11, brush, n3 + nvOff2, m7 + nvDollarSignOffset)

        DrawRecord(record, g, nvOffset)

    End Sub

    ''' <summary>
    ''' The layout for 2015 and every other year without its own: fixed coordinates plus nvOffset,
    ''' with four numbered boxes. The data values are drawn here too, and DrawRecord is not called.
    ''' </summary>
    Private Sub DrawFormDefault(ByVal record As Form1098Record, ByVal g As Drawing.Graphics, ByVal nvOffset As Single)


        Dim c As New Drawing.Pen(Drawing.Color.Black, 1)

        ' The grid spans y = 12 to 290 past the offset, about 280 units, which fits the 367
        ' spacing GetOffset uses for these years.
        g.DrawLine(c, 80.0!, 12.0! + nvOffset, 635.0!, 12.0! + nvOffset)
        g.DrawLine(c, 80.0!, 110.0! + nvOffset, 780.0!, 110.0! + nvOffset)
        g.DrawLine(c, 80.0!, 143.0! + nvOffset, 675.0!, 143.0! + nvOffset)
        g.DrawLine(c, 405.0!, 190.0! + nvOffset, 675.0!, 190.0! + nvOffset)
        g.DrawLine(c, 405.0!, 225.0! + nvOffset, 675.0!, 225.0! + nvOffset)
        g.DrawLine(c, 80.0!, 260.0! + nvOffset, 675.0!, 260.0! + nvOffset)
        g.DrawLine(c, 80.0!, 290.0! + nvOffset, 780.0!, 290.0! + nvOffset)

        g.DrawLine(c, 80.0!, 12.0! + nvOffset, 80.0!, 290.0! + nvOffset)
        g.DrawLine(c, 242.0!, 110.0! + nvOffset, 242.0!, 143.0! + nvOffset)
        g.DrawLine(c, 405.0!, 12.0! + nvOffset, 405.0!, 290.0! + nvOffset)

        g.DrawLine(c, 537.0!, 12.0! + nvOffset, 537.0!, 110.0! + nvOffset)
        g.DrawLine(c, 635.0!, 12.0! + nvOffset, 635.0!, 110.0! + nvOffset)
        g.DrawLine(c, 675.0!, 110.0! + nvOffset, 675.0!, 290.0! + nvOffset)

        Dim fnt8 As New Font("Arial", 6.5, GraphicsUnit.Point)
        Dim fnt6 As New Font("Arial", 5, GraphicsUnit.Point)
        Dim fnt11 As New Font("Arial", 11, GraphicsUnit.Point)
        Dim fnt18 As New Font("Arial", 18, GraphicsUnit.Point)
        Dim brush As Brush = Brushes.Black
        Dim format As New StringFormat
        Dim format2 As New StringFormat
        format.Alignment = StringAlignment.Far
        format2.Alignment = StringAlignment.Far
        format2.LineAlignment = StringAlignment.Center
        Dim nvText As String
        nvText = "RECIPIENT'S/LENDER'S name, address, and telephone number" : g.DrawString(nvText, fnt8, brush, 82.0!, 14.0! + nvOffset)
        nvText = "RECIPIENT'S federal identification no." : g.DrawString(nvText, fnt8, brush, 82.0!, 112.0! + nvOffset)
        nvText = "PAYER'S social security number" : g.DrawString(nvText, fnt8, brush, 244.0!, 112.0! + nvOffset)
        nvText = "PAYER'S/BORROWER'S name" : g.DrawString(nvText, fnt8, brush, 82.0!, 145.0! + nvOffset)
        nvText = "Street address (including apt. no.)" : g.DrawString(nvText, fnt8, brush, 82.0!, 192.0! + nvOffset)
        nvText = "City, state, and ZIP code" : g.DrawString(nvText, fnt8, brush, 82.0!, 227.0! + nvOffset)
        nvText = "Account number (see instructions)" : g.DrawString(nvText, fnt8, brush, 82.0!, 262.0! + nvOffset)
        nvText = "1 Mortgage interest received from payer(s)/borrower(s)*" : g.DrawString(nvText, fnt8, brush, 407.0!, 112.0! + nvOffset)
        nvText = "2 Points paid on purchase of principal residence" : g.DrawString(nvText, fnt8, brush, 407.0!, 145.0! + nvOffset)
        nvText = "3 Refund of overpaid interest" : g.DrawString(nvText, fnt8, brush, 407.0!, 192.0! + nvOffset)
        nvText = "4 Mortgage insurance premiums" : g.DrawString(nvText, fnt8, brush, 407.0!, 227.0! + nvOffset)
        nvText = "OMB No. 1545-0901" : g.DrawString(nvText, fnt8, brush, 537.0!, 14.0! + nvOffset)
        ' nvText still holds this text after the statement, so the next line draws it a second
        ' time at the form's bottom left.
        nvText = "Substitute 1098" : g.DrawString(nvText, fnt8, brush, 537, 95 + nvOffset)
        g.DrawString(nvText, fnt8, brush, 80.0!, 292.0! + nvOffset)
        nvText = "The information in boxes 1, 2, 3, and 4 is important tax information and is being " &
                 "furnished to the Internal Revenue Service. If you are required to file a return, " &
                 "a negligence penalty or other sanction may be imposed on you if the IRS " &
                 "determines that an underpayment of tax results because you overstated a " &
                 "deduction for this mortgage interest or for these points or because you did not " &
                 "report this refund of interest on your return."
        ' The right-aligned notice fills the column right of x = 675, from the box 1 row to the
        ' bottom rule.
        g.DrawString(nvText, fnt6, brush, New RectangleF(677.0!, 143.0! + nvOffset, 103.0!, 147.0!), format)
        nvText = "* Caution: The amount shown may not be fully " &
                 "deductible by you. Limits based on the loan amount and " &
                 "the cost and value of the secured property may apply. Also, " &
                 "you may only deduct interest to the extent it was incurred by " &
                 "you, actually paid by you, and not reimbursed by another person."
        g.DrawString(nvText, fnt6, brush, New RectangleF(407.0!, 14.0! + nvOffset, 125.0!, 96.0!))
        nvText = "Mortgage" & vbCrLf & "Interest" & vbCrLf & "Statement"
        g.DrawString(nvText, fnt11, brush, New RectangleF(635.0!, 14.0! + nvOffset, 145.0!, 96.0!), format2)

        nvText = "(keep for your records)" : g.DrawString(nvText, fnt8, brush, 407.0!, 292.0! + nvOffset)
        nvText = "Copy B" & vbCrLf & "For Payer" : g.DrawString(nvText, fnt8, brush, New RectangleF(677.0!, 112.0! + nvOffset, 103.0!, 40.0!), format)

        g.DrawString(Me.cmbYear.Text, fnt18, brush, 557, 40 + nvOffset)

        Dim fnt10 As New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point)
        Dim fnts As New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point)

        ' Same recipient block as the data layouts, drawn a few units higher to fit this grid.
        Dim nvMail As String = record.RName & vbCrLf & record.RAddress1
        If Len(record.RAddress2) > 0 Then nvMail &= vbCrLf & record.RAddress2
        nvMail &= vbCrLf & record.RPhone
        g.DrawString(nvMail, fnt10, brush, 90.0!, 25.0! + nvOffset)

        g.DrawString(record.RTaxID, fnt10, brush, 90.0!, 128.0! + nvOffset)
        g.DrawString(record.PTaxID, fnt10, brush, 250.0!, 128.0! + nvOffset)
        g.DrawString(record.PName, fnt10, brush, 90.0!, 165.0! + nvOffset)
        If Len(record.PAddress2) > 0 Then nvMail = Trim(record.PAddress & " " & record.PAddress2) Else nvMail = record.PAddress
        g.DrawString(nvMail, fnt10, brush, 90.0!, 205.0! + nvOffset)

        g.DrawString(record.PCtyStZip, fnt10, brush, 90.0!, 240.0! + nvOffset)
        g.DrawString(record.AccountNo, fnt10, brush, 90.0!, 275.0! + nvOffset)

        ' This layout adds to the total itself, because DrawRecord is not called on this path.
        nvTotalInterest += record.Interest
        g.DrawString(FormatNumber(record.Interest, Config.CurrencyPrecision, TriState.True, TriState.False, TriState.False), fnts, brush, 430.0!, 128 + nvOffset)
        If record.Points > 0 Then
            g.DrawString(FormatNumber(record.Points, Config.CurrencyPrecision, TriState.True, TriState.False, TriState.False), fnts, brush, 430.0!, 172 + nvOffset)
        End If


    End Sub


    ''' <summary>
    ''' Returns the record of the next checked row after nvCurrent and advances nvCurrent to it, or
    ''' Nothing when no checked row remains. Checking or unchecking rows during a run affects only
    ''' rows not yet reached.
    ''' </summary>
    Private Function GetNextRecord() As Form1098Record

        GetNextRecord = Nothing
        ' The list order is the build order from LoadRecords: by loan, the primary lender first,
        ' then its association lenders.
        For i As Integer = nvCurrent + 1 To lvLenders.Items.Count - 1
            If lvLenders.Items(i).Checked Then
                nvCurrent = i
                GetNextRecord = CType(lvLenders.Items(i).Tag, Form1098Record)
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Shows an on-screen preview with the same settings and handlers as printing. The preview
    ''' dialog renders the pages, so BeginPrint, PrintPage and EndPrint all run.
    ''' </summary>
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click

        Me.doc = New PrintDocument
        Me.doc.DocumentName = "1098 Forms"
        ' Zero margins with OriginAtMargins set put the drawing origin at the top-left of the
        ' page, so every coordinate in the layouts is measured from the page corner.
        Me.doc.DefaultPageSettings.Margins.Left = 0
        Me.doc.DefaultPageSettings.Margins.Top = 0
        Me.doc.DefaultPageSettings.Margins.Right = 0
        Me.doc.DefaultPageSettings.Margins.Bottom = 0
        Me.doc.OriginAtMargins = True
        Using o As New Windows.Forms.PrintPreviewDialog With {.Document = doc}
            o.ShowDialog()
        End Using
        ' The preview dialog is already closed by the time the document is disposed.
        Me.doc.Dispose()
    End Sub

    ''' <summary>
    ''' Prints to the printer chosen in the dialog; cancelling the dialog prints nothing.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click

        Me.doc = New PrintDocument
        Me.doc.DocumentName = "1098 Forms"
        Me.doc.DefaultPageSettings.Margins.Left = 0
        Me.doc.DefaultPageSettings.Margins.Top = 0
        Me.doc.DefaultPageSettings.Margins.Right = 0
        Me.doc.DefaultPageSettings.Margins.Bottom = 0
        Me.doc.OriginAtMargins = True
        Dim o As New Windows.Forms.PrintDialog()
        o.Document = doc
        ' Print raises BeginPrint, then PrintPage once per page until HasMorePages is False, then
        ' EndPrint.
        If o.ShowDialog() = System.Windows.Forms.DialogResult.OK Then doc.Print()

    End Sub
End Class
