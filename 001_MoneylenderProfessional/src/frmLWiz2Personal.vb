' Collects the terms of a fixed-term personal loan (principal, rate, payment count, frequency,
' dates, late fee), plus one borrower and one lender, each picked through a sub-wizard or a
' manager dialog. The chosen Borrower or Lender object is kept in its text box's Tag. Each input
' change calls VerifyDialog, which tightens the date limits, refreshes the suggested regular and
' interest-only payment links, and enables Next and Finish only when the required fields are
' filled. WriteData copies the fields into ln, sets several loan options to constants, and then
' calls SetMaturation, which derives the maturation date from the first payment date.
Imports Moneylender_Professional.MLP2

Public Class frmLWiz2Personal
    Inherits frmLoanWizTemplate

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lblPrincipal.Text = "Principal (" & Config.CurrencyChar & "):"
        lblPayment.Text = "Payment (" & Config.CurrencyChar & "):"

        ' Late fee precision starts as currency; rbLatePercent_CheckedChanged switches it to rate
        ' precision when the fee is a percentage.
        nmPrincipal.DecimalPlaces = Config.CurrencyPrecision
        nmRate.DecimalPlaces = Config.RatePrecision
        nmPayment.DecimalPlaces = Config.CurrencyPrecision
        nmLateFee.DecimalPlaces = Config.CurrencyPrecision


        cmbFrequency.Items.Clear()
        ' The list holds enum names as text; NameToEnum maps them back, and SetMaturation matches
        ' on the same strings.
        cmbFrequency.Items.AddRange(Config.EnumNames(GetType(PaymentSchedules)))
        ' A default selection matters because both payment-link helpers do nothing while no
        ' frequency is selected.
        cmbFrequency.SelectedItem = "Monthly"
    End Sub

    ''' <summary>
    ''' Passed on to the borrower and lender wizards and manager dialogs; set it before any of those
    ''' buttons is used.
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

    Private Sub btnBorrower1New_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBorrower1New.Click
        ' A blank placeholder that the wizard fills in; it is stored only on Complete, so any
        ' other response keeps the earlier borrower.
        Dim newBwr As New Borrower(0, 0)
        Dim resp As WizardResponses = Wizards.BorrowerWizard(newBwr, pfl)
        If resp = WizardResponses.Complete Then
            txtBorrower1.Text = newBwr.ToString
            txtBorrower1.Tag = newBwr
        End If

        VerifyDialog()
    End Sub

    Private Sub btnBorrower1Existing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBorrower1Existing.Click
        ' In ReturnValue mode the dialog exposes SelectedBorrower, which is read only after OK;
        ' the dialog is disposed either way.
        Dim bwrMgr As New frmManageBorowers
        bwrMgr.FormMode = FormModes.ReturnValue
        bwrMgr.Portfolio = pfl
        Dim resp As DialogResult = bwrMgr.ShowDialog()
        If resp = Windows.Forms.DialogResult.OK Then
            txtBorrower1.Text = bwrMgr.SelectedBorrower.ToString
            txtBorrower1.Tag = bwrMgr.SelectedBorrower
        End If
        bwrMgr.Dispose()

        VerifyDialog()
    End Sub

    Private Sub btnLenderNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLenderNew.Click
        Dim newLndr As New Lender(0, 0)
        Dim resp As WizardResponses = Wizards.LenderWizard(newLndr, pfl)
        ' Unlike the borrower wizard, cancelling here clears any lender chosen earlier, and any
        ' response other than Cancelled keeps the new lender.
        If resp = WizardResponses.Cancelled Then
            newLndr = Nothing
            txtLender.Text = "None Selected..."
            txtLender.Tag = Nothing
        Else
            txtLender.Text = newLndr.ToString
            txtLender.Tag = newLndr
        End If

        VerifyDialog()
    End Sub

    Private Sub btnLenderSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLenderSelect.Click
        Dim lndrMgr As New frmManageLenders
        lndrMgr.FormMode = FormModes.ReturnValue
        lndrMgr.Portfolio = pfl
        Dim resp As DialogResult = lndrMgr.ShowDialog()
        If resp = Windows.Forms.DialogResult.OK Then
            txtLender.Text = lndrMgr.SelectedLender.ToString
            txtLender.Tag = lndrMgr.SelectedLender
        End If
        lndrMgr.Dispose()

        VerifyDialog()
    End Sub

    Protected Overrides Sub VerifyDialog()
        Dim allValid As Boolean = True

        ' Chains the dates: first interest cannot be before the open date, and the first payment
        ' is at least one day after first interest.
        dtInterest.MinDate = dtCreated.Value
        dtPayment.MinDate = dtInterest.Value.AddDays(1)

        'Account Number
        If Len(txtAccountNumber.Text) < 1 Then allValid = False
        'Principal
        If nmPrincipal.Value <= 0 Then allValid = False
        'Payment Count
        If nmPaymentCount.Value <= 0 Then allValid = False
        'Borrower1
        If IsNothing(txtBorrower1.Tag) Then allValid = False
        'Lender
        If IsNothing(txtLender.Tag) Then allValid = False

        ' The links are refreshed even when the form is invalid, so they always track the current
        ' inputs.
        SetRegularPayment()
        SetIntOnlyPayment()

        If allValid Then
            EnableNext = ButtonEnableStates.Enabled
            EnableFinish = ButtonEnableStates.Enabled
        Else
            EnableNext = ButtonEnableStates.Disabled
            EnableFinish = ButtonEnableStates.Disabled
        End If
    End Sub

    Protected Overrides Sub WriteData()
        ' These options are fixed for this loan type and are not exposed on the page.
        ln("LoanType") = LoanTypes.Fixed_Term
        ln("ForceIntOnly") = LoanModes.Normal
        ln("LateFeeFirst") = False
        ln("SimpleInterest") = True
        ln("CompoundWithPayment") = True
        ln("SeparateLateFees") = True

        ln("Principal") = nmPrincipal.Value
        ln("OpenDate") = dtCreated.Value.Date
        ln("FirstInterest") = dtInterest.Value.Date
        ln("FirstPayment") = dtPayment.Value.Date
        ln("AccountNumber") = txtAccountNumber.Text
        ' Tag holds the Borrower or Lender object and ObjectID is read late-bound, so both Tags
        ' must be set, which VerifyDialog requires before Finish is enabled.
        ln("Borrower1") = txtBorrower1.Tag.ObjectID
        ln("LenderID") = txtLender.Tag.ObjectID
        ln("InitialRate") = nmRate.Value
        ln("PaymentCount") = nmPaymentCount.Value
        ln("PaymentFrequency") = Config.NameToEnum(cmbFrequency.SelectedItem, GetType(PaymentSchedules))
        ' Compounding always follows the payment frequency.
        ln("CompoundFrequency") = ln("PaymentFrequency")
        ln("LateFee") = nmLateFee.Value
        ln("LateFeeIsPercent") = rbLatePercent.Checked
        ' The stored payment is whatever is in the box; the links only fill it in.
        ln("RegularPayment") = nmPayment.Value

        ' Must run after FirstPayment is written, because SetMaturation reads it from ln.
        SetMaturation()
    End Sub

#Region "Regular payment calculation code"
    Private Sub SetRegularPayment()
        If Len(cmbFrequency.SelectedItem) > 0 Then
            Dim freq As PaymentSchedules = Config.NameToEnum(cmbFrequency.SelectedItem, _
                  GetType(PaymentSchedules))
            ' freq is passed as both payment and compounding frequency, matching what WriteData
            ' stores. The result is rounded so the Tag equals the amount shown.
            Dim reg As Double = LoanCalculator.ComputeRegularPayment(nmRate.Value, _
                nmPrincipal.Value, nmPaymentCount.Value, _
                freq, freq, InterestTypes.Annual_Rate)
            reg = Math.Round(reg, Config.CurrencyPrecision)

            ' A regular payment of zero is still offered; only a negative result shows Not
            ' Available with a Tag of 0.
            If reg >= 0 Then
                lnkRegular.Text = "Regular (" & Config.CurrencyChar & _
                    FormatNumber(reg, Config.CurrencyPrecision) & ")"
                lnkRegular.Tag = reg
                lnkRegular.Enabled = True
            Else
                lnkRegular.Text = "Regular (Not Available)"
                lnkRegular.Tag = 0
                lnkRegular.Enabled = False
            End If
        End If
    End Sub

    Private Sub SetIntOnlyPayment()
        If Len(cmbFrequency.SelectedItem) > 0 Then
            Dim freq As PaymentSchedules = Config.NameToEnum(cmbFrequency.SelectedItem, _
                  GetType(PaymentSchedules))
            Dim reg As Double = LoanCalculator.ComputeInterestOnlyPayment(nmRate.Value, _
                nmPrincipal.Value, freq, freq, _
                InterestTypes.Annual_Rate)
            reg = Math.Round(reg, Config.CurrencyPrecision)

            ' Unlike the regular payment, a zero interest-only amount is treated as not available.
            If reg > 0 Then
                lnkIntOnly.Text = "Int Only (" & Config.CurrencyChar & _
                    FormatNumber(reg, Config.CurrencyPrecision) & ")"
                lnkIntOnly.Tag = reg
                lnkIntOnly.Enabled = True
            Else
                lnkIntOnly.Text = "Int Only (Not Available)"
                lnkIntOnly.Tag = 0
                lnkIntOnly.Enabled = False
            End If
        End If
    End Sub

    Private Sub SetMaturation()
        Dim unit As DateInterval
        Dim factor As Single = 1

        ' Maps the frequency name to a DateAdd unit and a multiple of it per payment.
        Select Case cmbFrequency.SelectedItem
            Case "Daily"
                unit = DateInterval.Day
            Case "Weekly"
                unit = DateInterval.WeekOfYear
            Case "Biweekly"
                unit = DateInterval.WeekOfYear
                factor = 2
            Case "Semimonthly"
                unit = DateInterval.Month
                factor = 1 / 2
            Case "Monthly"
                unit = DateInterval.Month
            Case "Bimonthly"
                unit = DateInterval.Month
                factor = 2
            Case "Quarterly"
                unit = DateInterval.Month
                factor = 3
            Case "Semiannually"
                unit = DateInterval.Month
                factor = 6
            Case "Annually"
        End Select

        'Make sure that last payment equals due date, regardless of how
        '  many payments there are.
        ln("MaturationDate") = DateAdd(unit, factor * (nmPaymentCount.Value - 1), ln("FirstPayment"))
        ' DateAdd drops half months; DueDate puts even-numbered semimonthly payments 15 days on.
        If cmbFrequency.SelectedItem = "Semimonthly" And (nmPaymentCount.Value - 1) Mod 2 = 1 Then ln("MaturationDate") = DateAdd(DateInterval.Day, 15, ln("MaturationDate"))
    End Sub
#End Region

#Region "UI Events"
    Private Sub dtCreated_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtCreated.Leave, _
            dtCreated.ValueChanged, dtInterest.Leave, dtInterest.ValueChanged
        ' Date changes re-run VerifyDialog so the MinDate chain and the payment links follow
        ' immediately.
        VerifyDialog()
    End Sub

    Private Sub nmPrincipal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles nmPrincipal.Leave, _
            nmRate.Leave, nmLateFee.Leave, nmPayment.Leave, nmPaymentCount.Leave
        ' Reassigning Value through late binding makes the control commit typed text before
        ' VerifyDialog reads it.
        sender.Value = sender.Value
        VerifyDialog()
    End Sub

    Private Sub nmPrincipal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles nmPrincipal.Enter, _
            nmRate.Enter, nmLateFee.Enter, nmPayment.Enter, nmPaymentCount.Enter, txtAccountNumber.Enter
        ' Selecting all the text on entry lets typing replace the old value; Select is late-bound,
        ' so it works for both NumericUpDown and TextBox.
        sender.Select(0, Len(sender.Text))
    End Sub

    Private Sub lnkRegular_LinkClicked(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
            Handles lnkRegular.LinkClicked, lnkIntOnly.LinkClicked
        ' Tag holds the rounded amount set by the link helpers; the value must lie within
        ' nmPayment's Minimum and Maximum.
        nmPayment.Value = sender.Tag
    End Sub

    Private Sub rbLatePercent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbLatePercent.CheckedChanged
        If sender.Checked Then
            nmLateFee.DecimalPlaces = Config.RatePrecision
        Else
            nmLateFee.DecimalPlaces = Config.CurrencyPrecision
        End If
    End Sub
#End Region
End Class
