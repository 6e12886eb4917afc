' Builds the rows of the loan list and keeps the menus and toolbar in step with the open portfolio
' and the selected loan. DrawItem turns one Loan record into a ListViewItem. It uses pfl to look
' up borrowers, lenders, locks and rate and payment records. RedrawSelectedLoan reloads
' CurrentLoan from pfl and hands it to DrawItem to replace the selected row. ToggleEnabledItems
' works out permission and selection flags from pfl, CurrentLoan and lvLoans, then applies them
' through DisableHide. ShowNetPublish mirrors a local portfolio's socket state in the notification
' icon and the publish menu check.
Imports Moneylender_Professional.MLP2
Imports System.Threading

Partial Public Class frmMain
    Inherits Form

#Region "Variables Used in frmMain"

#Region "Account Module Variables"

#End Region

#Region "Searching Record Variables"


#End Region

#End Region

#Region "Form Events"


#Region "Form - Subroutines"

    ''' <summary>
    ''' A negative nvIndex appends the row; any other value replaces the row at that index and
    ''' selects and focuses it. k is the next free slot in itm and only grows when a column is
    ''' shown, so hidden columns are packed out and itm(k) does not match the column number. The
    ''' count of true Config.ColumnShow entries from 0 to 13 must not exceed lvLoans.Columns.Count,
    ''' or itm(k) runs past the array.
    ''' </summary>
    Private Sub DrawItem(ByVal nvIndex As Integer, ByVal ln As MLP2.Loan)
        Dim li As New ListViewItem
        Dim i As Integer
        Dim itm(lvLoans.Columns.Count - 1) As String
        Dim k As Integer = 0
        Dim clr As Color
        ' clr is the text colour given to the item and every subitem. The borrower and lender
        ' columns change it to red when their record cannot be loaded.
        If CBool(ln("Closed")) = True Then
            clr = Color.Black
        Else
            clr = Color.Black
        End If

        If Config.ColumnShow(0) Then
            itm(k) = CStr(ln("AccountNumber"))
            k += 1
        End If

        If Config.ColumnShow(1) Then
            ' The lock column holds "L" when pfl reports this loan as locked and "U" otherwise.
            If pfl.Locked(ln.ObjectID, ln.ObjectType) Then
                itm(k) = "L"
            Else
                itm(k) = "U"
            End If
            k += 1
        End If

        If Config.ColumnShow(2) Then
            Dim Bw As MLP2.Borrower = CType(pfl.LoanObject(CType(ln("Borrower1"), Long), MLP2.MLP2ObjectTypes.Borrower, True), MLP2.Borrower)
            ' A borrower id that pfl cannot resolve shows "MISSING" and marks the whole row bold
            ' and red.
            If IsNothing(Bw) Then
                itm(k) = "MISSING"
                li.Font = New Font(li.Font, FontStyle.Bold)
                clr = Color.Red
            Else
                Dim txt As String = Bw.ToString
                ' With Metro2 on, str collects the slot number of each borrower whose country code
                ' is shorter than 2 characters or whose ECOA code is empty. Example: if borrowers
                ' 1 and 3 are incomplete, str is "13" and the cell reads "13 XXX " followed by the
                ' borrower text.
                If Config.Metro2Enabled Then
                    Dim str As String = ""
                    If Len(Bw("M2CountryCode")) < 2 Or Len(Bw("M2ECOACode")) < 1 Then
                        li.Font = New Font(li.Font, FontStyle.Bold)
                        str &= "1"
                    End If
                    For a As Integer = 2 To 4
                        ' A slot value above zero means a co-borrower is assigned. An id that
                        ' cannot be loaded counts as incomplete too.
                        If ln.Item("Borrower" & CStr(a)) > 0 Then
                            Dim bw2 As MLP2.Borrower = CType(pfl.LoanObject(CType(ln.Item("Borrower" & CStr(a)), Long), MLP2.MLP2ObjectTypes.Borrower, True), MLP2.Borrower)
                            If IsNothing(bw2) OrElse (Len(bw2("M2CountryCode")) < 2 Or Len(bw2("M2ECOACode")) < 1) Then
                                li.Font = New Font(li.Font, FontStyle.Bold)
                                str &= CStr(a)
                            End If
                        End If
                    Next a
                    If Len(str) > 0 Then
                        txt = str & " XXX " & txt
                    End If
                End If
                itm(k) = CStr(txt)
            End If
            k += 1
        End If

        If Config.ColumnShow(3) Then
            'Lender
            Dim ld As MLP2.Lender = CType(pfl.LoanObject(CType(ln("LenderID"), Long), MLP2.MLP2ObjectTypes.Lender, True), MLP2.Lender)
            ' A lender id that pfl cannot resolve is flagged the same way as a missing borrower:
            ' "MISSING", bold, red.
            If IsNothing(ld) Then
                itm(k) = "MISSING"
                li.Font = New Font(li.Font, FontStyle.Bold)
                clr = Color.Red
            Else
                itm(k) = CStr(ld.ToString)
            End If
            k += 1
        End If

        ' The item colour is fixed here after the lookups, but the Metro2 loan check further down
        ' may still turn it purple.
        li.ForeColor = clr

        If Config.ColumnShow(4) Then
            ' Closed loans show the "- - -" placeholder in the balance, payment, rate, next-date
            ' and amount-due columns.
            If CBool(ln("Closed")) Then
                'Balance
                itm(k) = "- - -"
            Else
                itm(k) = CStr(Config.CurrencyChar) & FormatNumber(ln("Balance"), Config.CurrencyPrecision)
            End If
            k += 1
        End If

        If Config.ColumnShow(5) Then
            'RegularPayment
            If CBool(ln("Closed")) Then
                itm(k) = "- - -"
            Else
                ' The shown payment comes from LoanCalculator, not from the stored field alone. It
                ' is given the NextPayment date, the stored RegularPayment and this loan's
                ' regular-payment records as sorted by pfl.
                Dim rp As Double = LoanCalculator.GetRegularPayment(CType(ln("NextPayment"), Date), CType(ln("RegularPayment"), Double), pfl.SortSubindexRecords(CType(MLP2.MLP2ObjectTypes.RegularPayment, Byte), 1, ln.ObjectID))
                itm(k) = CStr(Config.CurrencyChar) & FormatNumber(rp, Config.CurrencyPrecision)
            End If
            k += 1
        End If

        If Config.ColumnShow(6) Then
            'Status
            If CBool(ln("Closed")) Then
                itm(k) = "Closed"
                li.BackColor = Color.LightGray
            Else
                ' Each open status gets a short code and a background colour. A status not listed
                ' here leaves the cell empty and the background unchanged.
                Select Case ln.Status
                    Case MLP2.LoanStatuses.Current
                        itm(k) = "Paid"
                        li.BackColor = Color.LightSteelBlue
                    Case MLP2.LoanStatuses.Due
                        itm(k) = "Due"
                        li.BackColor = Color.Cyan
                    Case MLP2.LoanStatuses.Late_30_Days
                        itm(k) = "L30"
                        li.BackColor = Color.SpringGreen
                    Case MLP2.LoanStatuses.Late_60_Days
                        itm(k) = "L60"
                        li.BackColor = Color.GreenYellow
                    Case MLP2.LoanStatuses.Late_90_Days
                        itm(k) = "L90"
                        li.BackColor = Color.YellowGreen
                    Case MLP2.LoanStatuses.Late_120_Days
                        itm(k) = "L120"
                        li.BackColor = Color.Yellow
                    Case MLP2.LoanStatuses.Late_150_Days
                        itm(k) = "L150"
                        li.BackColor = Color.Yellow
                    Case MLP2.LoanStatuses.Late_180_Days
                        itm(k) = "L180"
                        li.BackColor = Color.Yellow
                    Case MLP2.LoanStatuses.Severely_Late
                        itm(k) = "SVR"
                        li.BackColor = Color.Yellow
                End Select

            End If
            ' When LateShading is off, every row's background is overwritten with LightSteelBlue,
            ' closed rows included. So the status colours only show with LateShading on, and only
            ' when this column is shown.
            If Config.LateShading Then
            Else
                li.BackColor = Color.LightSteelBlue
            End If
            k += 1
        End If

        If Config.ColumnShow(7) Then
            'LoanType
            Select Case CType(CByte(ln("LoanType")), LoanTypes)
                Case LoanTypes.Fixed_Term : itm(k) = "TRM" 'Fixed Term
                Case LoanTypes.Fixed_Schedule : itm(k) = "SHD" 'Fixed Schedule
                Case LoanTypes.Variable : itm(k) = "VBL" 'Variable
                Case LoanTypes.Interest_Up_Front : itm(k) = "IUF" 'Interest Up Front
                Case LoanTypes.FlexiblePayment : itm(k) = "FLX" 'Flexible payment
            End Select
            If CBool(ln("SimpleInterest")) Then itm(k) &= "s"
            If CBool(ln("Balloon")) Then itm(k) &= "b"
            k += 1
        End If

        If Config.ColumnShow(8) Then
            'InterestRate
            If CBool(ln("Closed")) Then
                itm(k) = "- - -"
            Else
                ' The calculator's rate for today is multiplied by 100 for display. Example: 0.085
                ' becomes 8.5, formatted to RatePrecision with "%" added.
                Dim ratr As Double = LoanCalculator.GetRate(Today, CDbl(ln("InitialRate")), pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Rate, 1, ln.ObjectID), False, Nothing, Nothing) * 100
                itm(k) = FormatNumber(ratr, Config.RatePrecision) & "%"
            End If
            k += 1
        End If

        If Config.ColumnShow(9) Then
            'Maturation Date
            If CBool(ln("Closed")) Then
                ' For closed loans the maturity column shows the close date instead.
                itm(k) = FormatDateTime(CDate(ln("CloseDate")), DateFormat.ShortDate)
            Else
                itm(k) = FormatDateTime(CDate(ln("MaturationDate")), DateFormat.ShortDate)
            End If
            k += 1
        End If

        If Config.ColumnShow(10) Then
            'NextPaymentDate
            If CBool(ln("LoanType") = LoanTypes.Variable Or ln("Closed")) Then
                itm(k) = "- - -"
            Else
                itm(k) = FormatDateTime(CDate(ln("NextPayment")), DateFormat.ShortDate)
            End If
            k += 1
        End If

        If Config.ColumnShow(11) Then
            'NextPaymentAmount
            If CBool(ln("Closed")) Then
                itm(k) = "- - -"
            Else
                ' The amount due is the stored AmountDue field, formatted like the balance.
                itm(k) = Config.CurrencyChar & FormatNumber(ln.Item("AmountDue"), Config.CurrencyPrecision)
            End If

            k += 1
        End If

        If Config.ColumnShow(12) Then
            itm(k) = ln("Custom1")
            k += 1
        End If
        If Config.ColumnShow(13) Then
            itm(k) = ln("Custom2")
            k += 1
        End If

        If Config.Metro2Enabled Then
            ' A loan whose Metro2 account type is shorter than 2 characters or whose portfolio
            ' type is empty is made bold with a purple item colour.
            If Len(ln("M2AccountType")) < 2 Or Len(ln("M2PortfolioType")) < 1 Then
                li.Font = New Font(li.Font, FontStyle.Bold)
                li.ForeColor = Color.Purple
            End If
        End If

        ' The first filled slot becomes the item text and the rest become subitems. Tag keeps the
        ' Loan object so later handlers can get back to the record from the row.
        li.Text = itm(0)
        li.Tag = ln
        For i = 1 To UBound(itm)
            Dim lvs As New ListViewItem.ListViewSubItem(li, itm(i))
            lvs.ForeColor = clr
            li.SubItems.Add(lvs)
        Next
        If nvIndex < 0 Then
            lvLoans.Items.Add(li)
        Else
            lvLoans.Items(nvIndex) = li
            li.Selected = True
            li.Focused = True
        End If
    End Sub

    ''' <summary>
    ''' Only acts on an open local portfolio; network portfolios leave the icon and menu as they
    ''' are. It waits 100 ms on the calling thread before reading SocketOpen. When the socket is
    ''' open, the tray tooltip shows the address and port; otherwise the icon is hidden and the menu
    ''' is unchecked.
    ''' </summary>
    Private Sub ShowNetPublish()
        If IsNothing(pfl) = False Then
            If pfl.IsNetwork = False Then
                Thread.Sleep(100)
                Dim pflm As FilePortfolio = CType(pfl, FilePortfolio)
                If pflm.SocketOpen Then
                    niNetwork.Visible = True
                    mnuNetworkPublish.Checked = True
                    niNetwork.Text = "Moneylender Portfolio" & vbCrLf & "IP: " & pflm.IPAddress.ToString & vbCrLf & "Port: " & pflm.PortNumber.ToString
                Else
                    niNetwork.Visible = False
                    mnuNetworkPublish.Checked = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' bLoan means CurrentLoan is set. bCand means there is a loan or at least one selected row,
    ''' which lets recalculation and deletion work on a selection without a current loan. fup marks
    ''' interest-up-front loans, which lose the rate and regular-payment items. intLog is true for
    ''' the listed types and false for any other type, including Variable, and gates the
    ''' amortization reports.
    ''' </summary>
    Private Sub ToggleEnabledItems()
        Dim bFind As Boolean, bView As Boolean, bAdmin As Boolean, bEdit As Boolean
        Dim bNet As Boolean, bLoan As Boolean, bCand As Boolean, opn As Boolean
        Dim fup As Boolean = False
        Dim intLog As Boolean
        If IsNothing(CurrentLoan) Then
            bCand = (lvLoans.SelectedItems.Count > 0)
            bLoan = False
            intLog = False
        Else
            Dim lnTyp As LoanTypes = CType(CByte(CurrentLoan("LoanType")), LoanTypes)
            If lnTyp = LoanTypes.Interest_Up_Front Then fup = True
            Select Case lnTyp
                Case LoanTypes.Fixed_Term, LoanTypes.FlexiblePayment, LoanTypes.Interest_Up_Front, LoanTypes.Fixed_Schedule : intLog = True
                Case Else : intLog = False
            End Select
            bLoan = True : bCand = True
        End If
        If IsNothing(pfl) = False Then
            opn = True
            If pfl.IsNetwork Then
                bNet = True
                ' Network rights follow the permission level. ReadOnlyNormal can find and view,
                ' Normal can also edit, and Advanced also gets admin. Any other level leaves all
                ' four flags false. A local portfolio gets every right.
                Select Case CType(pfl, NetworkPortfolio).PermissionLevel
                    Case UserAuthorityTypes.ReadOnlyNormal : bFind = True : bView = True : bAdmin = False : bEdit = False
                    Case UserAuthorityTypes.Normal : bFind = True : bView = True : bAdmin = False : bEdit = True
                    Case UserAuthorityTypes.Advanced : bFind = True : bView = True : bAdmin = True : bEdit = True
                End Select
            Else
                bNet = False
                bFind = True : bView = True : bAdmin = True : bEdit = True
            End If
        Else
            bFind = False : bView = False : bAdmin = False : bEdit = False
            bNet = False
            opn = False
        End If

        ' Portfolio-management items need an open local portfolio. The third argument keeps them
        ' visible (greyed) when nothing is open and hides them for network portfolios. Example:
        ' with no portfolio open, opn and bNet are both false, so the item is disabled but
        ' visible; with a network portfolio it is disabled and hidden.
        DisableHide(mnuBackupPortfolio, (opn And (Not bNet)), Not bNet)
        DisableHide(mnuChangePassword, (opn And (Not bNet)), Not bNet)
        DisableHide(mnuSeparator2, (opn And (Not bNet)), Not bNet)
        DisableHide(mnuImport, (opn And (Not bNet)), Not bNet)
        DisableHide(mnuImportMLP1, (opn And (Not bNet)), Not bNet)
        DisableHide(mnuImportPayments, (opn And (Not bNet)), Not bNet)
        DisableHide(mnuImportBorrowersFromExcel, (opn And (Not bNet)), Not bNet)
        DisableHide(mnuExportPayments, (opn And (Not bNet)), Not bNet)
        DisableHide(mnuAutoBackupPortfolio, (opn And (Not bNet) And Config.AutoBackup), Not bNet)
        DisableHide(mnuActivate, Config.IsDemo, False)
        DisableHide(mnuPortfolio, (opn And (Not bNet)), True)
        DisableHide(mnuNetworkPublish, (opn And (Not bNet)), Not bNet)
        DisableHide(mnuManageUsers, (opn And (Not bNet)), Not bNet)
        DisableHide(mnuPortfolioSettings, (opn And (Not bNet)), Not bNet)
        DisableHide(mnuCreateMetro2, (opn And (Not bNet)), Not bNet)
        DisableHide(mnuManageTemplates, (opn And (Not bNet)), Not bNet)
        DisableHide(mnuNetUse, (opn And (Not bNet)), Not bNet)
        DisableHide(mnuUnlockAll, (opn And (Not bNet)), Not bNet)

        ' Top-level menus pass True so they stay in the menu bar while disabled. Most items below
        ' pass False and vanish when disabled.
        DisableHide(mnuLoans, opn, True)
        DisableHide(mnuNewLoan, (bView And bEdit), False)
        DisableHide(mnuPayoffCalculator, (bView And bLoan), False)
        DisableHide(mnuPayments, (bView And bEdit And bLoan), False)
        DisableHide(mnuRates, (bView And bEdit And bLoan And Not fup), False)
        DisableHide(mnuRegularPayment, (bView And bEdit And bLoan And Not fup), False)
        DisableHide(mnuOtherCharges, (bView And bEdit And bLoan), False)
        DisableHide(mnuNewPayment, (bView And bEdit And bLoan), False)
        DisableHide(mnuManagePayments, (bView And bEdit And bLoan), False)
        DisableHide(mnuOneTimeFee, (bView And bEdit And bLoan), False)
        DisableHide(mnuThirdPartyFee, (bView And bEdit And bLoan), False)
        DisableHide(mnuNewRate, (bView And bEdit And bLoan And Not fup), False)
        DisableHide(mnuManageRates, (bView And bEdit And bLoan And Not fup), False)
        DisableHide(mnuManageFees, (bView And bEdit And bLoan), False)
        DisableHide(mnuChangeRegularPayment, (bView And bEdit And bLoan And Not fup), False)
        DisableHide(mnuManageRegularPayments, (bView And bEdit And bLoan And Not fup), False)
        DisableHide(mnu_ln_LateFeeSettings, (bView And bEdit And bLoan), False)
        DisableHide(mnuChangeBorrowers, (bView And bEdit And bLoan), False)
        DisableHide(mnuChangeLender, (bView And bEdit And bLoan), False)
        DisableHide(mnuMultipleLenders, (bView And bEdit And bLoan), False)
        DisableHide(mnuRecaclulateLoan, (bCand And bView And bEdit), False)
        DisableHide(mnuEditLoan, (bLoan And bView And bEdit), False)
        DisableHide(mnuDeleteLoan, (bCand And bAdmin), False)
        DisableHide(mnuCloseLoan, (bLoan And bView And bEdit), False)

        DisableHide(mnuServicing, (bView And bEdit And (bLoan Or bCand)), True)
        ' Items passed a constant False, like this one, are always disabled and hidden.
        DisableHide(mnuDocuments, False, False)
        DisableHide(mnuPrinting, (bLoan Or bCand), False)
        DisableHide(mnuInterestTool, (bView And bEdit And bLoan), False)
        DisableHide(mnuLenderOverride, (bAdmin And bEdit), False)
        DisableHide(mnuRemovePayments, (bAdmin And bEdit And mnuToolsAdvancedOptions.Checked), False)
        DisableHide(mnuFixGracePeriod, (mnuToolsAdvancedOptions.Checked And opn), False)
        DisableHide(mnuToolsAutoGenerate, (bLoan And bEdit And bFind), False)

        DisableHide(mnuC_ChangeBorrower, (bView And bEdit And bLoan), False)
        DisableHide(mnuC_ChangeLender, (bView And bEdit And bLoan), False)
        DisableHide(mnuC_ChangePayment, (bView And bEdit And bLoan And Not fup), False)
        DisableHide(mnuC_ChangeRate, (bView And bEdit And bLoan And Not fup), False)
        DisableHide(mnuC_EditLoan, (bView And bEdit And bLoan), False)
        DisableHide(mnuC_NewPayment, (bView And bEdit And bLoan), False)
        DisableHide(mnuC_ManagePayments, (bView And bEdit And bLoan), False)
        DisableHide(mnuC_PayoffQuote, False, False)
        DisableHide(mnuC_RecalculateLoan, (bView And bEdit And bCand), False)

        DisableHide(mnuSeparator5, bLoan, False)
        DisableHide(mnuLoanSummary, bLoan, False)
        DisableHide(mnuBorrowerSummary, bLoan, False)
        DisableHide(mnuLenderSummary, bLoan, False)
        DisableHide(mnuEditCustom, bLoan, False)
        DisableHide(mnuEditBorrower, bLoan, False)
        DisableHide(mnuEditLender, bLoan, False)

        DisableHide(mnuOtherRecords, opn, True)
        DisableHide(mnuNewBorrower, (bView And bEdit), False)
        DisableHide(mnuFindBorrower, bFind, False)
        DisableHide(mnuNewLender, (bView And bEdit), False)
        DisableHide(mnuFindLender, bFind, False)
        DisableHide(mnuThirdPartyNew, (bView And bEdit), False)
        DisableHide(mnuManageThirdParties, bFind, False)

        DisableHide(mnuReports, opn, True)

        DisableHide(mnuPaymentDetailReports, (bLoan And bFind), False)
        DisableHide(mnuReportLoanDetail, (bLoan And bFind), False)
        DisableHide(mnuPaymentDetailNotes, (bLoan And bFind), False)
        DisableHide(mnuPaymentDetailNoRate, (bLoan And bFind), False)
        DisableHide(mnuExtendedPaymentDetail, (bLoan And bFind), False)
        DisableHide(mnuReportLoanStatus, (bLoan And bFind), False)
        DisableHide(mnuAmortizationSchedule, (bLoan And bFind And intLog), False)
        DisableHide(mnuAmortizationScheduleTotals, (bLoan And bFind And intLog), False)
        DisableHide(mnuAmortizationTables, (bLoan And bFind And intLog), False)
        DisableHide(mnuReportPrincipalBalanceLedger, (bLoan And bFind), False)
        DisableHide(mnuLoanTPFeeReport, (bLoan And bFind), False)
        DisableHide(mnuCompleteAccountingReport, (bLoan And bFind), False)
        DisableHide(mnuSeparator1, (bLoan And bFind), False)
        DisableHide(mnuIncomeAnalysis, bView, False)
        DisableHide(mnuCashFlow, bView, False)
        DisableHide(mnuAgingReport, bView, False)
        DisableHide(mnuStatistics, False, False)
        DisableHide(mnuSOL_Principal, bView, False)
        DisableHide(mnuSOL_Accumulated, bView, False)

        DisableHide(mnuReceipts, bView, False)
        DisableHide(mnuPortfolioSnapshot, bView, False)
        DisableHide(mnuMultiLenderReports, bView, False)
        DisableHide(mnuComplexIncomeAnalysis, bView, False)
        DisableHide(mnuComplexCashFlow, bView, False)
        DisableHide(mnuComplexSOL, bView, False)
        ' The control-report setting is read from the portfolio header only when a portfolio is
        ' open, since pfl is Nothing otherwise.
        If opn Then
            DisableHide(mnuControlReport, pfl.phHeader.ControlReport, False)
        Else
            DisableHide(mnuControlReport, False, False)
        End If

        ' Toolbar buttons are only enabled or disabled, never hidden.
        tbbNewPayment.Enabled = (bLoan And bEdit And bView)
        tbbNewRate.Enabled = (bLoan And bEdit And bView And Not fup)
        tbbIntCalc.Enabled = (bLoan And bEdit And bView)
        tbbRecalcVisible.Enabled = (bCand And bEdit And bView)
        tbbLoanTemplates.Enabled = (opn And bEdit)
        btnNewLoan.Enabled = (opn And bEdit)
        tbbRefresh.Enabled = opn
        tbbSearchBorrowers.Enabled = opn
        tbbSearchLoans.Enabled = opn
        tbbShowClosed.Enabled = opn
        tbbNewBorrower.Enabled = (opn And bEdit)
        tbbNewLender.Enabled = (opn And bEdit)
        tbbVerifyRecords.Enabled = (opn And mnuToolsAdvancedOptions.Checked And bEdit And bAdmin)
        ' The verify button is removed from tbMain when disabled and re-added when enabled. Its
        ' Parent shows whether it is currently on the toolbar, so it is never removed or added
        ' twice.
        If Not IsNothing(tbbVerifyRecords.Parent) And Not tbbVerifyRecords.Enabled Then
            tbMain.Buttons.Remove(tbbVerifyRecords)
        ElseIf IsNothing(tbbVerifyRecords.Parent) And tbbVerifyRecords.Enabled Then
            tbMain.Buttons.Add(tbbVerifyRecords)
        End If

        DisableHide(mnuToolShowBrokenMultilender, (mnuToolsAdvancedOptions.Checked And opn), False)
        DisableHide(mnuOpenUndelete, mnuToolsAdvancedOptions.Checked, False)
    End Sub

    ''' <summary>
    ''' Needs a non-null CurrentLoan and at least one selected row, since SelectedIndices(0) is
    ''' read. The loan is fetched again from pfl by id and type so the redrawn row reflects stored
    ''' data. BeginUpdate and EndUpdate hold off repainting while the row is replaced.
    ''' </summary>
    Private Sub RedrawSelectedLoan()
        Dim ln As MLP2.Loan = CType(pfl.LoanObject(CurrentLoan.ObjectID, CurrentLoan.ObjectType, True), MLP2.Loan)
        lvLoans.BeginUpdate()
        ProgressUpdate("Updating Loan...", 0)
        DrawItem(lvLoans.SelectedIndices(0), ln)
        lvLoans.EndUpdate()
    End Sub

    ''' <summary>
    ''' Despite its name, bDis = True enables the item. The item is visible when enabled, or when
    ''' bAlwaysVisible is set. So an enabled item shows normally, a disabled item with
    ''' bAlwaysVisible shows greyed, and a disabled item without it is hidden.
    ''' </summary>
    Private Sub DisableHide(ByVal mnu As MenuItem, ByVal bDis As Boolean, Optional ByVal bAlwaysVisible As Boolean = False)
        mnu.Enabled = bDis
        mnu.Visible = (bDis Or bAlwaysVisible)
    End Sub

#End Region

#End Region

End Class
