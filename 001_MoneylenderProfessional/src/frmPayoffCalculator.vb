''' <summary>
''' Shows the amount needed to pay a loan off on a chosen date, then lets the user act on that
''' figure. The constructor stores the loan and its portfolio and bounds the date picker. Calculate
''' builds a ComputePackage for one payoff date, has LoanCalculator fill in the amount, and enables
''' the four action buttons for Normal or Advanced users. Those handlers (payoff, refinance into a
''' new loan, charge-off, short payment) read slot 0 of pkg and set the portfolio's lock flag for
''' the loan, clearing it on every path after that.
''' </summary>
Public Class frmPayoffCalculator

    Private ln As MLP2.Loan
    Private pfl As MLP2.Portfolio
    ''' <summary>
    ''' Nothing until the first Calculate click, and replaced on each one, so the action handlers
    ''' always use the most recent calculation.
    ''' </summary>
    Private pkg As MLP2.ComputePackage

    Public Sub New(ByVal Loan As MLP2.Loan, _
                   ByVal Portfolio As MLP2.Portfolio)

        InitializeComponent()

        ln = Loan
        pfl = Portfolio

        ' The payoff date cannot be picked before the loan opened or after it matures.
        dtPayoff.MinDate = CDate(ln("OpenDate"))
        dtPayoff.MaxDate = CDate(ln("MaturationDate"))
        ' Defaults to the next due date; the DateTimePicker throws if NextPayment falls outside
        ' the Min/Max range just set.
        dtPayoff.Value = CDate(ln("NextPayment"))

    End Sub


    Private Sub btnCalculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalculate.Click

        ' A fresh package per click, so a date changed since the last calculation is never mixed
        ' with an old amount.
        pkg = New MLP2.ComputePackage(pfl, ln)

        ' Asks for a single payoff figure: slot 0 of dtPayoff is the input date and slot 0 of
        ' nvPayoff receives the amount.
        pkg.bPayoff = True
        pkg.PayoffCount = 1
        pkg.dtPayoff(0) = dtPayoff.Value

        MLP2.LoanCalculator.ComputeBalance(pkg, False)

        ' Shows the date from the package rather than the picker, so the labels match what the
        ' action buttons will use even if the picker is changed afterwards.
        lblPayoffDate.Text = FormatDateTime(pkg.dtPayoff(0), DateFormat.ShortDate)
        lblPayoffAmount.Text = MLP2.Config.CurrencyChar & FormatNumber(pkg.nvPayoff(0), _
                                                MLP2.Config.CurrencyPrecision)

        ' Other permission levels can see the figure but the action buttons are not enabled here
        ' for them.
        If ((pfl.Permission = MLP2.UserAuthorityTypes.Advanced) Or _
            (pfl.Permission = MLP2.UserAuthorityTypes.Normal)) Then

            btnPayoff.Enabled = True
            btnInsufficient.Enabled = True
            btnNewLoan.Enabled = True
            btnChargeOff.Enabled = True

        End If

    End Sub


    Private Sub btnPayoff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPayoff.Click

        'Create payoff payment from computing package.

        If pfl.Locked(ln.ObjectID, MLP2.MLP2ObjectTypes.Loan) Then

            MsgBox("Loan is locked by another user.  Please try again later.")
            Exit Sub

        End If

        ' Taken only after the check above; every branch below sets it back to False.
        pfl.Locked(ln.ObjectID, MLP2.MLP2ObjectTypes.Loan) = True

        Dim frmPayments As New frmPayments
        Dim pmt As MLP2.Payment = ln.NewPayment

        ' The payment is pre-filled with the calculated payoff so the user can review or edit it
        ' in frmPayments before it is saved.
        pmt.Item("Amount") = pkg.nvPayoff(0)
        pmt.Item("DateApplied") = pkg.dtPayoff(0)

        If pfl.phHeader.ControlReport Then

            ' When control reporting is on, the custom field named by OriginationField is tagged
            ' as a settlement; if OriginationField were 2, the field written would be "Custom2".
            pmt.Item("Custom" & pfl.phHeader.OriginationField) = pfl.phHeader.SettlementValue

        End If

        frmPayments.Payment = pmt
        frmPayments.RegularPayments = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.RegularPayment, 1, ln.ObjectID)
        frmPayments.Loan = ln

        If frmPayments.ShowDialog = DialogResult.OK Then

            ' Stored with ID 0 like the other new records here; the loan is recalculated with the
            ' payment before its close status is changed.
            pfl.LoanObject(0, MLP2.MLP2ObjectTypes.Payment, True) = pmt
            pfl.CalculateLoan(ln.ObjectID)

            'Close loan now that it's paid off.

            ln("Closed") = MLP2.LoanClosedStatuses.Satisfied
            ' Close date is taken from the payment as saved, so an edit made in frmPayments
            ' carries through.
            ln("CloseDate") = pmt.Item("DateApplied")
            pfl.LoanObject(ln.ObjectID, ln.ObjectType, True) = ln
            pfl.CalculateLoan(ln.ObjectID)

            pfl.Locked(ln.ObjectID, MLP2.MLP2ObjectTypes.Loan) = False
            ' Abort tells the caller the loan was changed and closes the dialog.
            Me.DialogResult = Windows.Forms.DialogResult.Abort

        Else

            pfl.Locked(ln.ObjectID, MLP2.MLP2ObjectTypes.Loan) = False

        End If

    End Sub

    Private Sub btnNewLoan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewLoan.Click

        'Create wizard to make new loan and fill it in based on current loan info.

        If pfl.Locked(ln.ObjectID, MLP2.MLP2ObjectTypes.Loan) Then

            MsgBox("Loan is locked by another user.  Please try again later.")
            Exit Sub

        End If

        pfl.Locked(ln.ObjectID, MLP2.MLP2ObjectTypes.Loan) = True

        ' The new loan starts at the payoff amount on the payoff date, carrying over the old
        ' loan's rate, fee, penalty, borrower and reporting terms.
        Dim ln2 As New MLP2.Loan(0)

        ln2.Item("Principal") = pkg.nvPayoff(0)
        ln2.Item("OpenDate") = pkg.dtPayoff(0)
        ln2.Item("FirstInterest") = pkg.dtPayoff(0)

        ln2.Item("InitialRate") = ln.Item("InitialRate")
        ln2.Item("CompoundWithPayment") = ln.Item("CompoundWithPayment")
        ln2.Item("SimpleInterest") = ln.Item("SimpleInterest")
        ln2.Item("PaymentFrequency") = ln.Item("PaymentFrequency")
        ln2.Item("CompoundFrequency") = ln.Item("CompoundFrequency")

        ln2.Item("LateFee") = ln.Item("LateFee")
        ln2.Item("LateFeeIsPercent") = ln.Item("LateFeeIsPercent")
        ln2.Item("SeparateLateFees") = ln.Item("SeparateLateFees")

        ln2.Item("Collateral") = ln.Item("Collateral")
        ln2.Item("Notes") = "This loan used to pay " & ln.Item("AccountNumber") & " in full." & vbNewLine & ln.Item("Notes")

        ln2.Item("PenaltyPartEnabled") = ln.Item("PenaltyPartEnabled")
        ln2.Item("PenaltyPartMethod") = ln.Item("PenaltyPartMethod")
        ln2.Item("PenaltyPartPercent") = ln.Item("PenaltyPartPercent")
        ln2.Item("PenaltyPartVariable") = ln.Item("PenaltyPartVariable")
        ln2.Item("PenaltyPartExpires") = ln.Item("PenaltyPartExpires")

        ln2.Item("PenaltyFullEnabled") = ln.Item("PenaltyFullEnabled")
        ln2.Item("PenaltyFullMethod") = ln.Item("PenaltyFullMethod")
        ln2.Item("PenaltyFullPercent") = ln.Item("PenaltyFullPercent")
        ln2.Item("PenaltyFullVariable") = ln.Item("PenaltyFullVariable")
        ln2.Item("PenaltyFullExpires") = ln.Item("PenaltyFullExpires")

        ln2.Item("AllowCarryover") = ln.Item("AllowCarryover")

        ' Keeps a link from the new loan back to the account it replaces.
        ln2.Item("M2OldAccountNumber") = ln.Item("AccountNumber")
        ln2.Item("M2AccountType") = ln.Item("M2AccountType")
        ln2.Item("M2PortfolioType") = ln.Item("M2PortfolioType")
        ln2.Item("M2MortgageID") = ln.Item("M2MortgageID")
        ln2.Item("M2SecondaryAgencyAccount") = ln.Item("M2SecondaryAgencyAccount")
        ln2.Item("M2SecondaryAgencyCode") = ln.Item("M2SecondaryAgencyCode")

        ln2.Item("Cycle") = ln.Item("Cycle")
        ln2.Item("InterestType") = ln.Item("InterestType")

        ln2.Item("LenderID") = ln.Item("LenderID")
        ln2.Item("Borrower1") = ln.Item("Borrower1")
        ln2.Item("Borrower2") = ln.Item("Borrower2")
        ln2.Item("Borrower3") = ln.Item("Borrower3")
        ln2.Item("Borrower4") = ln.Item("Borrower4")

        ln2.Item("LoanType") = ln.Item("LoanType")

        ' The leading underscore keeps the new account number distinct from the old one, e.g. 1042
        ' becomes _1042.
        ln2.Item("AccountNumber") = "_" & ln.Item("AccountNumber")

        Dim eln As MLP2.ExtendedLoanNotes
        Dim eln2() As MLP2.LoanObject

        If pfl.phHeader.ExtendedFields Then

            eln2 = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.ExtendedLoanNotes, 1, ln.ObjectID)

            ' Extended notes are copied only when exactly one record exists for the old loan;
            ' otherwise eln stays Nothing and nothing is saved below.
            If eln2.Length = 1 Then

                eln = New MLP2.ExtendedLoanNotes(0, 0)

                eln.Item("Note0") = eln2(0).Item("Note0")
                eln.Item("Note1") = eln2(0).Item("Note1")
                eln.Item("Note2") = eln2(0).Item("Note2")
                eln.Item("Note3") = eln2(0).Item("Note3")
                eln.Item("Note4") = eln2(0).Item("Note4")
                eln.Item("Note5") = eln2(0).Item("Note5")
                eln.Item("Note6") = eln2(0).Item("Note6")
                eln.Item("Note7") = eln2(0).Item("Note7")
                eln.Item("Note8") = eln2(0).Item("Note8")
                eln.Item("Note9") = eln2(0).Item("Note9")

            End If

        End If


        'Now that loan is filled in, start wizard.

        If MLP2.Wizards.LoanWizard(ln2, pfl, 0) = 0 Then

            'If loan added, create a refin payment and close current loan.

            Dim pmt As MLP2.Payment = ln.NewPayment

            ' The refinance payment is fixed at the payoff figure, with applied and received dates
            ' both on the payoff date, since no payment form is shown.
            pmt.Item("Amount") = pkg.nvPayoff(0)
            pmt.Item("DateApplied") = pkg.dtPayoff(0)
            pmt.Item("DateReceived") = pkg.dtPayoff(0)

            If pfl.phHeader.ControlReport Then

                ' Tags the payment as a refinance instead of a settlement for the control report.
                pmt.Item("Custom" & pfl.phHeader.OriginationField) = pfl.phHeader.Refinance

            End If

            pfl.LoanObject(0, MLP2.MLP2ObjectTypes.Payment, True) = pmt
            pfl.CalculateLoan(ln.ObjectID)

            ln("Closed") = MLP2.LoanClosedStatuses.Satisfied
            ln("CloseDate") = pmt.Item("DateApplied")
            pfl.LoanObject(ln.ObjectID, ln.ObjectType, True) = ln

            If Not IsNothing(eln) Then

                ' Read after the wizard has added ln2, so the copied notes attach to the new loan,
                ' not the old one.
                eln.Item("LoanID") = ln2.ObjectID
                pfl.LoanObject(0, MLP2.MLP2ObjectTypes.ExtendedLoanNotes, True) = eln

            End If

            pfl.CalculateLoan(ln.ObjectID)
            pfl.Locked(ln.ObjectID, MLP2.MLP2ObjectTypes.Loan) = False
            ' Yes, unlike the other actions' Abort, lets the caller tell a refinance apart.
            Me.DialogResult = Windows.Forms.DialogResult.Yes

        Else

            pfl.Locked(ln.ObjectID, MLP2.MLP2ObjectTypes.Loan) = False

        End If

    End Sub


    Private Sub btnChargeOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChargeOff.Click

        'Mark loan as closed and charged off for the amount shown in the payoff package.

        If pfl.Locked(ln.ObjectID, MLP2.MLP2ObjectTypes.Loan) Then

            MsgBox("Loan is locked by another user.  Please try again later.")
            Exit Sub

        End If

        pfl.Locked(ln.ObjectID, MLP2.MLP2ObjectTypes.Loan) = True

        ' The lock is held while the question is open; answering No releases it without changes.
        If MsgBox("Are you sure you want to charge off " & MLP2.Config.CurrencyChar & FormatNumber(pkg.nvPayoff(0), MLP2.Config.CurrencyPrecision) & " and close the loan?", MsgBoxStyle.YesNo, "Really Charge Off Loan?") = MsgBoxResult.Yes Then

            Dim cfrm As New frmCloseConfirm
            Dim iResult As DialogResult = cfrm.ShowDialog

            ' Cancel in the confirm form leaves the loan open, though the lock is still released
            ' and the dialog still returns Abort below.
            If Not iResult = Windows.Forms.DialogResult.Cancel Then

                ' Yes records the charged-off loan as Satisfied; any other non-cancel answer
                ' records it as Unsatisfied.
                If iResult = Windows.Forms.DialogResult.Yes Then

                    ln("Closed") = MLP2.LoanClosedStatuses.Satisfied

                Else

                    ln("Closed") = MLP2.LoanClosedStatuses.Unsatisfied

                End If

                ln("CloseDate") = pkg.dtPayoff(0)
                ' The whole payoff figure is written off; no payment record is created.
                ln("ChargeOffAmount") = pkg.nvPayoff(0)
                pfl.LoanObject(ln.ObjectID, ln.ObjectType, True) = ln
                pfl.CalculateLoan(ln.ObjectID)

            End If

            pfl.Locked(ln.ObjectID, MLP2.MLP2ObjectTypes.Loan) = False
            Me.DialogResult = Windows.Forms.DialogResult.Abort

        Else

            pfl.Locked(ln.ObjectID, MLP2.MLP2ObjectTypes.Loan) = False

        End If

    End Sub


    Private Sub btnInsufficient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsufficient.Click

        'Make a payment for the amount that was entered referencing the full payoff amount as unpaid.

        If pfl.Locked(ln.ObjectID, MLP2.MLP2ObjectTypes.Loan) Then

            MsgBox("Loan is locked by another user.  Please try again later.")
            Exit Sub

        End If

        pfl.Locked(ln.ObjectID, MLP2.MLP2ObjectTypes.Loan) = True

        Dim frmPayments As New frmPayments
        Dim pmt As MLP2.Payment = ln.NewPayment

        ' Pre-filled with the full payoff, the user enters the smaller amount actually received in
        ' frmPayments.
        pmt.Item("Amount") = pkg.nvPayoff(0)
        ' The payment is applied on the chosen payoff date that the amount was priced for.
        pmt.Item("DateApplied") = pkg.dtPayoff(0)

        frmPayments.Payment = pmt
        frmPayments.RegularPayments = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.RegularPayment, 1, ln.ObjectID)
        frmPayments.Loan = ln

        If frmPayments.ShowDialog = DialogResult.OK Then

            pfl.LoanObject(0, MLP2.MLP2ObjectTypes.Payment, True) = pmt

            Dim pmtAdjust As MLP2.Payment = ln.NewPayment

            ' The shortfall is booked separately: payoff 1,000 with 800 entered gives an
            ' adjustment of 200; if 1,200 is entered, Math.Max gives 0.
            pmtAdjust.Item("Amount") = Math.Max(0, pkg.nvPayoff(0) - pmt.Item("Amount"))
            ' Recorded as an interest adjustment with the late fee waived, so the unpaid rest is
            ' cleared without being charged as a late payment.
            pmtAdjust.Item("PrincipalOnly") = MLP2.PaymentTypes.Interest_Adjustment
            ' Dated by when the short payment was received, not the payoff date applied to the
            ' payment itself.
            pmtAdjust.Item("DateApplied") = pmt.Item("DateReceived")
            pmtAdjust.Item("DateReceived") = pmt.Item("DateReceived")
            pmtAdjust.Item("LateFeeWaived") = True
            pmtAdjust.Item("Description") = "Remaining balance after payoff payment"

            pfl.LoanObject(0, MLP2.MLP2ObjectTypes.Payment, True) = pmtAdjust

            ' The loan is saved without changing its close status, unlike the payoff and
            ' charge-off actions.
            pfl.LoanObject(ln.ObjectID, ln.ObjectType, True) = ln
            pfl.CalculateLoan(ln.ObjectID)
            pfl.Locked(ln.ObjectID, MLP2.MLP2ObjectTypes.Loan) = False
            Me.DialogResult = Windows.Forms.DialogResult.Abort

        Else

            pfl.Locked(ln.ObjectID, MLP2.MLP2ObjectTypes.Loan) = False

        End If

    End Sub

End Class
