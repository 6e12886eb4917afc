' Drives one wizard page that collects the terms of a flexible-payment loan and writes them out
' when the wizard finishes. Almost every control event ends in VerifyDialog. VerifyDialog keeps
' the three dates in order, checks the required fields, refreshes the two suggested-payment links
' and turns Next and Finish on or off. Clicking a link copies its rounded amount into the payment
' box. WriteData stores fixed loan settings and the form values, then works out the maturation
' date from the values it has just written. Portfolio should be set before the borrower or lender
' buttons are used, because it is passed on to their wizards and dialogs.
Option Explicit On

Imports System.Windows.Forms
Imports Moneylender_Professional.MLP2

Public Class frmLWiz2Flexible
    Inherits Moneylender_Professional.frmLoanWizTemplate

    ''' <summary>
    ''' The labels show the configured currency symbol, and the numeric boxes use the configured
    ''' precision. The frequency list is filled with enum names so that the selected text can be
    ''' turned back into a PaymentSchedules value with NameToEnum.
    ''' </summary>
    Sub New()
        MyBase.New()
        InitializeComponent()
        Me.lblPrincipal.Text = "Principal (" & CStr(Config.CurrencyChar) & "):"
        Me.lblPayment.Text = "Payment (" & CStr(Config.CurrencyChar) & "):"
        Me.nmPrincipal.DecimalPlaces = Config.CurrencyPrecision
        Me.nmRate.DecimalPlaces = Config.RatePrecision
        Me.nmPayment.DecimalPlaces = Config.CurrencyPrecision
        Me.nmLateFee.DecimalPlaces = Config.CurrencyPrecision
        Me.cmbFrequency.Items.Clear()
        Me.cmbFrequency.Items.AddRange(Config.EnumNames(GetType(PaymentSchedules)))
        Me.cmbFrequency.SelectedItem = "Monthly"
    End Sub

    ''' <summary>
    ''' Backing store for Portfolio. It is handed unchanged to the borrower and lender wizards and
    ''' to the selection dialogs.
    ''' </summary>
    Private pfl As Portfolio
    Public Property Portfolio() As Portfolio
        Get
            Return pfl
        End Get
        Set(ByVal Value As Portfolio)
            pfl = Value
        End Set
    End Property

    Private Sub btnBorrower1New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrower1New.Click
        Dim bo As Borrower
        bo = New Borrower(0, 0)
        ' Only a completed wizard replaces the borrower, so cancelling keeps any borrower chosen
        ' earlier.
        If Wizards.BorrowerWizard(bo, Me.pfl) = WizardResponses.Complete Then
            Me.txtBorrower1.Text = bo.ToString
            Me.txtBorrower1.Tag = bo
        End If
        Me.VerifyDialog()
    End Sub
    Private Sub btnBorrower1Existing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrower1Existing.Click
        Dim fm As frmManageBorowers
        fm = New frmManageBorowers
        ' ReturnValue mode lets the dialog report SelectedBorrower, which is read before the form
        ' is disposed.
        fm.FormMode() = FormModes.ReturnValue
        fm.Portfolio = Me.pfl
        If fm.ShowDialog() = DialogResult.OK Then
            Me.txtBorrower1.Text = fm.SelectedBorrower.ToString
            Me.txtBorrower1.Tag = fm.SelectedBorrower
        End If
        fm.Dispose()
        Me.VerifyDialog()
    End Sub
    Private Sub btnLenderNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLenderNew.Click
        Dim Lend As Lender
        Lend = New Lender(0, 0)
        ' Unlike the borrower button, cancelling here clears any lender picked earlier, which
        ' disables Next and Finish on the following VerifyDialog.
        If Wizards.LenderWizard(Lend, Me.pfl) = WizardResponses.Cancelled Then
            Lend = Nothing
            Me.txtLender.Text = "None Selected..."
            Me.txtLender.Tag = Nothing
        Else
            Me.txtLender.Text = Lend.ToString
            Me.txtLender.Tag = Lend
        End If
        Me.VerifyDialog()
    End Sub
    Private Sub btnLenderSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLenderSelect.Click
        Dim fm As frmManageLenders
        fm = New frmManageLenders
        fm.FormMode() = FormModes.ReturnValue
        fm.Portfolio = Me.pfl
        If fm.ShowDialog() = DialogResult.OK Then
            Me.txtLender.Text = fm.SelectedLender.ToString
            Me.txtLender.Tag = fm.SelectedLender
        End If
        fm.Dispose()
        Me.VerifyDialog()
    End Sub

    ''' <summary>
    ''' Called after nearly every edit. It re-validates the whole page instead of the one control
    ''' that changed.
    ''' </summary>
    Protected Overrides Sub VerifyDialog()
        Dim good As Boolean = True
        ' Setting MinDate raises a date picker's value if it is earlier than the new minimum. This
        ' keeps interest from starting before the loan opens and puts the first payment at least
        ' one day after interest starts.
        Me.dtInterest.MinDate = Me.dtCreated.Value
        Me.dtPayment.MinDate = Me.dtInterest.Value.AddDays(1)
        ' Next and Finish need an account number, a positive principal, a positive payment count,
        ' and both a borrower and a lender Tag. WriteData later reads ObjectID from those Tags.
        If Len(Me.txtAccountNumber.Text) < 1 Then good = False
        If Me.nmPrincipal.Value <= 0 Then good = False
        If Me.nmPaymentCount.Value <= 0 Then good = False
        If IsNothing(Me.txtBorrower1.Tag) Then good = False
        If IsNothing(Me.txtLender.Tag) Then good = False
        ' The links are refreshed even when the page is invalid, so they always follow the current
        ' inputs.
        Me.SetRegularPayment()
        Me.SetIntOnlyPayment()
        If good Then
            Me.EnableNext = ButtonEnableStates.Enabled
            Me.EnableFinish = ButtonEnableStates.Enabled
        Else
            Me.EnableNext = ButtonEnableStates.Disabled
            Me.EnableFinish = ButtonEnableStates.Disabled
        End If
    End Sub

    Private Sub SetRegularPayment()
        ' Skipped when no frequency is selected.
        If Len(Me.cmbFrequency.SelectedItem) > 0 Then
            Dim Sched As PaymentSchedules
            Dim Pmt As Double
            Sched = CType(Config.NameToEnum(CStr(Me.cmbFrequency.SelectedItem), GetType(PaymentSchedules)), PaymentSchedules)
            Pmt = LoanCalculator.ComputeRegularPayment(CDbl(Me.nmRate.Value), CDbl(Me.nmPrincipal.Value), CType(Me.nmPaymentCount.Value, Integer), Sched, Sched, InterestTypes.Annual_Rate)
            ' Rounded to currency precision before display and storage; with precision 2, 123.456
            ' becomes 123.46.
            Pmt = Math.Round(Pmt, Config.CurrencyPrecision)
            ' A negative result disables the link and sets its Tag to 0. Zero is still offered
            ' here.
            If Pmt >= 0 Then
                Me.lnkRegular.Text = "Regular (" & CStr(Config.CurrencyChar) & FormatNumber(Pmt, Config.CurrencyPrecision) & ")"
                Me.lnkRegular.Tag = Pmt
                Me.lnkRegular.Enabled = True
            Else
                Me.lnkRegular.Text = "Regular (Not Available)"
                Me.lnkRegular.Tag = 0
                Me.lnkRegular.Enabled = False
            End If
        End If
    End Sub

    Private Sub SetIntOnlyPayment()
        If Len(Me.cmbFrequency.SelectedItem) > 0 Then
            Dim Sched As PaymentSchedules
            Dim Pmt As Double = 0
            Sched = CType(Config.NameToEnum(CStr(Me.cmbFrequency.SelectedItem), GetType(PaymentSchedules)), PaymentSchedules)
            Pmt = LoanCalculator.ComputeInterestOnlyPayment(CDbl(Me.nmRate.Value), CDbl(Me.nmPrincipal.Value), Sched, Sched, InterestTypes.Annual_Rate)
            Pmt = Math.Round(Pmt, Config.CurrencyPrecision)
            ' Unlike the regular link, a zero amount is also treated as not available.
            If Pmt > 0 Then
                Me.lnkIntOnly.Text = "Int Only (" & CStr(Config.CurrencyChar) & FormatNumber(Pmt, Config.CurrencyPrecision) & ")"
                Me.lnkIntOnly.Tag = Pmt
                Me.lnkIntOnly.Enabled = True
            Else
                Me.lnkIntOnly.Text = "Int Only (Not Available)"
                Me.lnkIntOnly.Tag = 0
                Me.lnkIntOnly.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Needs PaymentCount and FirstPayment to have been written first, which is why WriteData calls
    ''' it last. The maturation date is the date of the last payment, which is PaymentCount - 1
    ''' periods after the first.
    ''' </summary>
    Private Sub SetMaturation()
        Dim Interval As DateInterval
        Dim Multiplier As Single = 1
        Select Case Me.cmbFrequency.SelectedItem
            Case "Daily"
                Interval = DateInterval.Day
            Case "Weekly"
                Interval = DateInterval.WeekOfYear
            Case "Biweekly"
                Interval = DateInterval.WeekOfYear
                Multiplier = 2
            Case "Semimonthly"
                Interval = DateInterval.Month
                Multiplier = 0.5
            Case "Monthly"
                Interval = DateInterval.Month
            Case "Bimonthly"
                Interval = DateInterval.Month
                Multiplier = 2
            Case "Quarterly"
                Interval = DateInterval.Month
                Multiplier = 3
            Case "Semiannually"
                Interval = DateInterval.Month
                Multiplier = 6
            ' Annually sets nothing, so Interval keeps its default of 0, which is
            ' DateInterval.Year, and Multiplier stays 1.
            Case "Annually"
        End Select
        ' Example: Monthly, 12 payments, first payment Feb 1 gives Feb 1 plus 11 months, which is
        ' Jan 1 of the next year. Semimonthly with 6 payments gives 0.5 × 5 = 2.5 months; DateAdd
        ' keeps only 2, so Jan 1 becomes Mar 1, and the next line then adds 15 days to give Mar
        ' 16.
        Me.ln("MaturationDate") = DateAdd(Interval, Multiplier * (Me.ln("PaymentCount") - 1), CDate(Me.ln("FirstPayment")))
        ' DateAdd drops half months; DueDate puts even-numbered semimonthly payments 15 days on.
        If Me.cmbFrequency.SelectedItem = "Semimonthly" And (Me.ln("PaymentCount") - 1) Mod 2 = 1 Then Me.ln("MaturationDate") = DateAdd(DateInterval.Day, 15, Me.ln("MaturationDate"))
    End Sub

    ''' <summary>
    ''' Handles both date pickers so the MinDate chain is reapplied whenever either one changes.
    ''' </summary>
    Private Sub dtCreated_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtCreated.Leave, dtCreated.ValueChanged, dtInterest.Leave, dtInterest.ValueChanged
        Me.VerifyDialog()
    End Sub

    ''' <summary>
    ''' Uses late binding on sender. Every control this handler covers must expose Value.
    ''' </summary>
    Private Sub RefreshForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles nmRate.Leave, nmRate.ValueChanged, nmPrincipal.Leave, nmPrincipal.ValueChanged, nmPaymentCount.Leave, nmPaymentCount.ValueChanged, nmLateFee.Leave, nmLateFee.ValueChanged, nmPayment.Leave, nmPayment.ValueChanged
        sender.Value = sender.Value  'Notation tweaks value just to refresh the control
        Me.VerifyDialog()
    End Sub
    Private Sub SelectAll(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAccountNumber.Enter, nmRate.Enter, nmPrincipal.Enter, nmPaymentCount.Enter, nmLateFee.Enter, nmPayment.Enter
        ' Selects all existing text on entry, so typing replaces the old value instead of adding
        ' to it.
        sender.Select(0, Len(sender.Text))
    End Sub

    Private Sub SetPayment(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkIntOnly.LinkClicked, lnkRegular.LinkClicked
        ' Copies the rounded amount stored in the clicked link's Tag into the payment box.
        Me.nmPayment.Value = sender.Tag
        Me.VerifyDialog()
    End Sub

    Private Sub LateFeePrecision(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbLatePercent.CheckedChanged
        ' Percent late fees use rate precision, and fixed amounts use currency precision. Checking
        ' the other option unchecks this one, which fires this handler again and switches back.
        If sender.Checked Then
            Me.nmLateFee.DecimalPlaces = Config.RatePrecision
        Else
            Me.nmLateFee.DecimalPlaces = Config.CurrencyPrecision
        End If
    End Sub

    Protected Overrides Sub WriteData()
        ' These settings are fixed for every flexible-payment loan created by this page, whatever
        ' is entered on the form.
        Me.ln("LoanType") = LoanTypes.FlexiblePayment
        Me.ln("ForceIntOnly") = LoanModes.Normal
        Me.ln("LateFeeFirst") = False
        Me.ln("SimpleInterest") = True
        Me.ln("CompoundFrequency") = PaymentSchedules.Daily
        Me.ln("CompoundWithPayment") = False
        Me.ln("SeparateLateFees") = True
        '-- Grab info from form --
        Me.ln("Principal") = Me.nmPrincipal.Value
        ' Time of day is removed so only calendar dates are stored.
        Me.ln("OpenDate") = Me.dtCreated.Value.Date
        Me.ln("FirstInterest") = CDate(Me.dtInterest.Value).Date
        Me.ln("FirstPayment") = CDate(Me.dtPayment.Value).Date
        Me.ln("AccountNumber") = Me.txtAccountNumber.Text
        ' Relies on VerifyDialog having enabled Finish only when both Tags hold a selected object.
        Me.ln("Borrower1") = Me.txtBorrower1.Tag.ObjectID
        Me.ln("LenderID") = Me.txtLender.Tag.ObjectID
        Me.ln("InitialRate") = Me.nmRate.Value
        Me.ln("PaymentCount") = Me.nmPaymentCount.Value
        Me.ln("PaymentFrequency") = Config.NameToEnum(CStr(Me.cmbFrequency.SelectedItem), GetType(PaymentSchedules))
        Me.ln("LateFee") = Me.nmLateFee.Value
        Me.ln("LateFeeIsPercent") = Me.rbLatePercent.Checked
        Me.ln("RegularPayment") = Me.nmPayment.Value
        ' Runs last because it reads PaymentCount and FirstPayment from the values written above.
        Me.SetMaturation()
    End Sub
End Class
