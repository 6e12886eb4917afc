''' <summary>
''' Collects the terms of a simple fixed-term mortgage in a wizard step and writes them into the
''' loan fields of ln. Every edit, date change and borrower or lender pick ends in VerifyDialog,
''' which tightens the date limits, recomputes the regular and interest-only payment suggestions,
''' and enables Next and Finish only when account number, principal, payment count, borrower and
''' lender are all set. The chosen borrower and lender objects are kept in the Tag of their text
''' boxes, and the suggested payments in the Tag of their links, from which SetPayment copies them
''' into the payment box. WriteData then copies the controls into ln with fixed defaults and
''' finishes by computing the maturation date.
''' </summary>
Public Class frmLWiz2Mortgage
    Inherits frmLoanWizTemplate


    ''.....................................initialize............................
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        lblPrincipal.Text = "Principal (" & MLP2.Config.CurrencyChar & "):"
        lblPayment.Text = "Payment (" & MLP2.Config.CurrencyChar & "):"

        ' Money boxes follow the configured currency precision and the rate box follows the rate
        ' precision, so the values the user can enter match what the calculator results are
        ' rounded to.
        nmPrincipal.DecimalPlaces = MLP2.Config.CurrencyPrecision
        nmRate.DecimalPlaces = MLP2.Config.RatePrecision

        nmPayment.DecimalPlaces = MLP2.Config.CurrencyPrecision
        nmLateFee.DecimalPlaces = MLP2.Config.CurrencyPrecision

        cmbFrequency.Items.Clear()
        ' The combo text must be the enum names, because the payment methods and WriteData convert
        ' it back with NameToEnum and SetMaturation matches the literal names.
        cmbFrequency.Items.AddRange(MLP2.Config.EnumNames(GetType(MLP2.PaymentSchedules)))
        cmbFrequency.SelectedItem = "Monthly"

    End Sub


    ''.....................................Properties............................
    Private pfl As MLP2.Portfolio
    Public Property Portfolio() As MLP2.Portfolio
        Get
            Portfolio = pfl
        End Get
        Set(ByVal Value As MLP2.Portfolio)
            pfl = Value
        End Set
    End Property


    ''.....................................events............................

    Private Sub btnBorrower1New_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBorrower1New.Click

        'open make new borrower wizard
        Dim b As New MLP2.Borrower(0, 0)
        ' Only a completed wizard replaces the shown borrower; a cancelled one leaves any earlier
        ' choice in place.
        If MLP2.Wizards.BorrowerWizard(b, pfl) = MLP2.WizardResponses.Complete Then
            txtBorrower1.Text = b.ToString
            txtBorrower1.Tag = b
        End If

        VerifyDialog()

    End Sub

    Private Sub btnBorrower1Existing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBorrower1Existing.Click

        'open select exisiting borrower wizard
        Dim frm As New frmManageBorowers
        frm.FormMode = FormModes.ReturnValue
        frm.Portfolio = pfl
        If frm.ShowDialog() = DialogResult.OK Then
            txtBorrower1.Text = frm.SelectedBorrower.ToString
            ' The borrower object itself is kept in Tag; VerifyDialog tests it for Nothing and
            ' WriteData reads its ObjectID.
            txtBorrower1.Tag = frm.SelectedBorrower
        End If
        frm.Dispose()

        VerifyDialog()

    End Sub

    Private Sub btnLenderNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLenderNew.Click

        'open make new lender wizard
        Dim l As New MLP2.Lender(0, 0)
        ' Unlike the borrower button, cancelling here clears any lender already chosen, which
        ' disables Next and Finish until another is picked.
        If MLP2.Wizards.LenderWizard(l, pfl) = MLP2.WizardResponses.Cancelled Then
            l = Nothing
            txtLender.Text = "None Selected..."
            txtLender.Tag = Nothing
        Else
            txtLender.Text = l.ToString
            txtLender.Tag = l
        End If

        VerifyDialog()

    End Sub

    Private Sub btnLenderSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLenderSelect.Click

        'open select exisiting lender wizard
        Dim frm As New frmManageLenders
        frm.FormMode = FormModes.ReturnValue
        frm.Portfolio = pfl
        If frm.ShowDialog() = DialogResult.OK Then
            txtLender.Text = frm.SelectedLender.ToString
            txtLender.Tag = frm.SelectedLender
        End If
        frm.Dispose()

        VerifyDialog()
    End Sub


    ''.....................................method............................
    Protected Overrides Sub VerifyDialog()

        ' Starts True and is cleared by any failed check, so the buttons are enabled only when
        ' every check passes.
        Dim grn As Boolean = True

        'set date constraints
        dtInterest.MinDate = dtCreated.Value

        ' The first payment must fall at least one day after interest starts, for example interest
        ' from the 1st allows payments from the 2nd.
        dtPayment.MinDate = dtInterest.Value.AddDays(1)

        'basic proofing -- name 1+ characters
        If Len(txtAccountNumber.Text) < 1 Then
            grn = False
        End If

        If nmPrincipal.Value <= 0 Then
            grn = False
        End If

        If nmPaymentCount.Value <= 0 Then
            grn = False
        End If

        If IsNothing(txtBorrower1.Tag) Then
            grn = False
        End If

        If IsNothing(txtLender.Tag) Then
            grn = False
        End If

        'set payment amounts
        SetRegularPayment()
        SetIntOnlyPayment()

        'set buttons
        If grn Then
            EnableNext = ButtonEnableStates.Enabled
            EnableFinish = ButtonEnableStates.Enabled

        Else
            EnableNext = ButtonEnableStates.Disabled
            EnableFinish = ButtonEnableStates.Disabled
        End If

    End Sub

    Private Sub SetRegularPayment()

        If Len(cmbFrequency.SelectedItem) > 0 Then
            ' The same schedule is passed for payment and compounding, matching WriteData, which
            ' sets CompoundFrequency equal to PaymentFrequency.
            Dim Sched As MLP2.PaymentSchedules = MLP2.Config.NameToEnum(CStr(cmbFrequency.SelectedItem), GetType(MLP2.PaymentSchedules))
            Dim Pmt As Double = MLP2.LoanCalculator.ComputeRegularPayment(CDbl(nmRate.Value), CDbl(nmPrincipal.Value), _
                CInt(nmPaymentCount.Value), Sched, Sched, MLP2.InterestTypes.Annual_Rate)

            Pmt = Math.Round(Pmt, MLP2.Config.CurrencyPrecision)

            ' A negative result is shown as not available, while a zero payment still shows and
            ' enables the link.
            If Pmt >= 0 Then
                lnkRegular.Text = "Regular (" & MLP2.Config.CurrencyChar & FormatNumber(Pmt, MLP2.Config.CurrencyPrecision) & ")"
                ' The rounded amount is kept in Tag so that SetPayment can copy it into the
                ' payment box when the link is clicked.
                lnkRegular.Tag = Pmt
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
            Dim Sched As MLP2.PaymentSchedules = MLP2.Config.NameToEnum(CStr(cmbFrequency.SelectedItem), GetType(MLP2.PaymentSchedules))
            Dim Pmt As Double = MLP2.LoanCalculator.ComputeInterestOnlyPayment(CDbl(nmRate.Value), CDbl(nmPrincipal.Value), _
                 Sched, Sched, MLP2.InterestTypes.Annual_Rate)

            Pmt = Math.Round(Pmt, MLP2.Config.CurrencyPrecision)
            ' Unlike the regular payment, a zero interest-only amount, such as at a zero rate, is
            ' shown as not available.
            If Pmt > 0 Then
                lnkIntOnly.Text = "Int Only (" & MLP2.Config.CurrencyChar & FormatNumber(Pmt, MLP2.Config.CurrencyPrecision) & ")"
                lnkIntOnly.Tag = Pmt
                lnkIntOnly.Enabled = True

            Else
                lnkIntOnly.Text = "Int Only (Not Available)"
                lnkIntOnly.Tag = 0
                lnkIntOnly.Enabled = False
            End If

        End If

    End Sub

    Private Sub SetMaturation()

        Dim dInt As DateInterval
        ' Steps are counted in whole intervals times mult, so Biweekly is two weeks and Quarterly
        ' three months per payment.
        Dim mult As Single = 1

        Select Case cmbFrequency.SelectedItem

            Case "Daily"
                dInt = DateInterval.Day

            Case "Weekly"
                dInt = DateInterval.WeekOfYear

            Case "Biweekly"
                dInt = DateInterval.WeekOfYear
                mult = 2

            Case "Semimonthly"
                dInt = DateInterval.Month
                mult = 0.5

            Case "Monthly"
                dInt = DateInterval.Month

            Case "Bimonthly"
                dInt = DateInterval.Month
                mult = 2

            Case "Quarterly"
                dInt = DateInterval.Month
                mult = 3

            Case "Semiannually"
                dInt = DateInterval.Month
                mult = 6

            ' dInt stays unset here, and an unset DateInterval is 0, which is DateInterval.Year,
            ' so Annually adds one year per payment.
            Case "Annually"

        End Select

        ' The last payment lies PaymentCount minus one steps after the first; for Semimonthly with
        ' 4 payments, 0.5 times 3 gives 1.5 months, DateAdd adds 1 month and the next line adds
        ' the 15 days.
        ln!MaturationDate = DateAdd(dInt, mult * (ln!PaymentCount - 1), ln!FirstPayment)
        ' DateAdd drops half months; DueDate puts even-numbered semimonthly payments 15 days on.
        If cmbFrequency.SelectedItem = "Semimonthly" And (ln!PaymentCount - 1) Mod 2 = 1 Then ln!MaturationDate = DateAdd(DateInterval.Day, 15, ln!MaturationDate)

    End Sub

    Private Sub dtCreated_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        dtInterest.Leave, dtInterest.ValueChanged, _
        dtCreated.Leave, dtCreated.ValueChanged
        VerifyDialog()
    End Sub

    Private Sub RefreshForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        nmPrincipal.ValueChanged, nmPrincipal.Leave, _
        nmRate.ValueChanged, nmRate.Leave, _
        nmLateFee.ValueChanged, nmLateFee.Leave, _
        nmPayment.ValueChanged, nmPayment.Leave, _
        nmPaymentCount.ValueChanged, nmPaymentCount.Leave

        ' Reading Value and writing it back makes the control take up any text still being typed
        ' before VerifyDialog reads the values.
        sender.Value = sender.Value
        VerifyDialog()
    End Sub

    Private Sub SelectAll(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        txtAccountNumber.Enter, _
        nmPrincipal.Enter, nmPaymentCount.Enter, nmLateFee.Enter, nmPayment.Enter, nmRate.Enter

        ' Selects the whole entry on focus so typing replaces the old value instead of adding to
        ' it.
        sender.Select(0, Len(sender.Text))

    End Sub

    Private Sub SetPayment(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkIntOnly.LinkClicked, lnkRegular.LinkClicked
        ' Tag holds the rounded amount set by SetRegularPayment or SetIntOnlyPayment; when no
        ' amount is available the link is disabled and cannot be clicked.
        nmPayment.Value = sender.Tag
        VerifyDialog()
    End Sub

    Private Sub LateFeePrecision(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbLatePercent.CheckedChanged
        ' A percentage late fee uses rate precision, a flat fee uses currency precision.
        If sender.Checked Then
            nmLateFee.DecimalPlaces = MLP2.Config.RatePrecision

        Else
            nmLateFee.DecimalPlaces = MLP2.Config.CurrencyPrecision

        End If

    End Sub

    Protected Overrides Sub WriteData()

        ''provides default values for a simple, fixed term loan.
        ln!LoanType = MLP2.LoanTypes.Fixed_Term
        ln!ForceIntOnly = MLP2.LoanModes.Normal
        ln!LateFeeFirst = False
        ln!SimpleInterest = True
        ln!CompoundWithPayment = True
        ln!SeparateLateFees = True
        ln!Principal = nmPrincipal.Value
        ln!OpenDate = dtCreated.Value.Date
        ln!FirstInterest = dtInterest.Value.Date
        ln!FirstPayment = dtPayment.Value.Date

        ln!AccountNumber = txtAccountNumber.Text
        ' The Tags are read late-bound; they are not Nothing here only because VerifyDialog keeps
        ' Finish disabled until both a borrower and a lender are chosen.
        ln!Borrower1 = txtBorrower1.Tag.ObjectID

        ln!LenderID = txtLender.Tag.ObjectID

        ln!InitialRate = nmRate.Value
        ln!PaymentCount = nmPaymentCount.Value
        ln!PaymentFrequency = MLP2.Config.NameToEnum(CStr(cmbFrequency.SelectedItem), GetType(MLP2.PaymentSchedules))
        ln!CompoundFrequency = ln!PaymentFrequency

        ln!LateFee = nmLateFee.Value
        ln!LateFeeIsPercent = rbLatePercent.Checked

        ln!RegularPayment = nmPayment.Value

        ' Must run last, as it reads PaymentCount and FirstPayment from ln and needs them already
        ' written above.
        SetMaturation()

    End Sub

End Class
