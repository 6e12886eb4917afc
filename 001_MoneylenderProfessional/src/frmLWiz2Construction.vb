' A loan wizard step that collects a construction loan's account number, principal, rate, late
' fee, dates, payment frequency, borrower and lender, then writes them into the inherited ln
' record. The borrower and lender come either from a creation wizard or from a management dialog
' opened in return-value mode. The chosen object is kept in the matching text box's Tag. Input
' changes call VerifyDialog, which enables Next and Finish once the required fields are filled.
' WriteData copies the fixed settings and form values, then calls SetMaturation, which reads
' values written just before it.
Option Explicit On 

Public Class frmLWiz2Construction
    Inherits frmLoanWizTemplate

    ''' <summary>
    ''' Portfolio handed to the borrower and lender wizards and management dialogs; it stays Nothing
    ''' until assigned through the Portfolio property.
    ''' </summary>
    Private pfl As MLP2.Portfolio

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.lblPrincipal.Text = "Principal (" & MLP2.Config.CurrencyChar & "):"
        ' Precision comes from configuration; LateFeePrecision later swaps the late fee to rate
        ' precision when the percent option is checked.
        Me.nmPrincipal.DecimalPlaces = MLP2.Config.CurrencyPrecision
        Me.nmRate.DecimalPlaces = MLP2.Config.RatePrecision
        Me.nmLateFee.DecimalPlaces = MLP2.Config.CurrencyPrecision

        Me.cmbFrequency.Items.Clear()
        ' The list holds the PaymentSchedules enum names, and SetMaturation matches these exact
        ' strings, so the default must be one of them.
        Me.cmbFrequency.Items.AddRange(MLP2.Config.EnumNames(GetType(Moneylender_Professional.MLP2.PaymentSchedules)))
        Me.cmbFrequency.SelectedItem = "Monthly"
    End Sub

    Public Property Portfolio() As MLP2.Portfolio
        Get
            Return pfl
        End Get
        Set(ByVal Value As MLP2.Portfolio)
            pfl = Value
        End Set
    End Property

    Private Sub btnBorrower1New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrower1New.Click
        Dim br As New MLP2.Borrower(0, 0)

        ' Only a completed wizard replaces the selection; any other response keeps the previous
        ' borrower in the Tag.
        If MLP2.Wizards.BorrowerWizard(br, pfl) = MLP2.WizardResponses.Complete Then
            txtBorrower1.Text = br.ToString
            txtBorrower1.Tag = br
        End If

        Me.VerifyDialog()
    End Sub

    Private Sub btnBorrower1Existing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrower1Existing.Click
        Dim frm As New frmManageBorowers
        frm.FormMode = FormModes.ReturnValue
        frm.Portfolio = pfl
        If frm.ShowDialog = DialogResult.OK Then
            txtBorrower1.Text = frm.SelectedBorrower.ToString
            txtBorrower1.Tag = frm.SelectedBorrower
        End If
        frm.Dispose()

        Me.VerifyDialog()
    End Sub

    Private Sub btnLenderNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLenderNew.Click
        Dim ld As New MLP2.Lender(0, 0)
        Dim wr As MLP2.WizardResponses = MLP2.Wizards.LenderWizard(ld, pfl)

        ' Cancelling clears the lender selection, unlike the borrower path; any other response
        ' accepts the new lender.
        If wr = MLP2.WizardResponses.Cancelled Then
            ld = Nothing
            txtLender.Text = "None Selected..."
            txtLender.Tag = Nothing
        Else
            txtLender.Text = ld.ToString
            txtLender.Tag = ld
        End If

        Me.VerifyDialog()
    End Sub

    Private Sub btnLenderSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLenderSelect.Click
        Dim frm As New frmManageLenders
        frm.FormMode = FormModes.ReturnValue
        frm.Portfolio = pfl
        If frm.ShowDialog = DialogResult.OK Then
            txtLender.Text = frm.SelectedLender.ToString
            txtLender.Tag = frm.SelectedLender
        End If
        frm.Dispose()

        Me.VerifyDialog()
    End Sub

    Protected Overrides Sub VerifyDialog()
        Dim display As Boolean = True

        ' Chains the dates: first interest cannot precede creation, and first payment falls at
        ' least a day after first interest, e.g. interest on 1 March allows payments from 2 March.
        dtInterest.MinDate = dtCreated.Value
        dtPayment.MinDate = dtInterest.Value.AddDays(1)

        ' Rate and late fee are not required; only the account number, a positive principal and
        ' both Tag selections gate Next and Finish.
        If Len(txtAccountNumber.Text) < 1 Then display = False
        If nmPrincipal.Value <= 0 Then display = False
        If IsNothing(txtBorrower1.Tag) Then display = False
        If IsNothing(txtLender.Tag) Then display = False

        If display Then
            Me.EnableNext = ButtonEnableStates.Enabled
            Me.EnableFinish = ButtonEnableStates.Enabled
        Else
            Me.EnableNext = ButtonEnableStates.Disabled
            Me.EnableFinish = ButtonEnableStates.Disabled
        End If

    End Sub

    ''' <summary>
    ''' Maturity is the first payment plus (PaymentCount - 1) periods. For example, Monthly with 24
    ''' payments starting 15 January steps 23 months to 15 December of the following year.
    ''' </summary>
    Private Sub SetMaturation()
        Dim i As DateInterval
        Dim frq As Single = 1

        ' The cases compare the selected item against literal schedule names, so they must match
        ' the enum names loaded into the list.
        Select Case Me.cmbFrequency.SelectedItem
            Case "Daily" : i = DateInterval.Day
            Case "Weekly" : i = DateInterval.WeekOfYear
            Case "Biweekly" : i = DateInterval.WeekOfYear : frq = 2
            Case "Semimonthly" : i = DateInterval.Month : frq = 0.5
            Case "Monthly" : i = DateInterval.Month
            Case "Bimonthly" : i = DateInterval.Month : frq = 2
            Case "Quarterly" : i = DateInterval.Month : frq = 3
            Case "Semiannually" : i = DateInterval.Month : frq = 6
            Case "Annually" : i = DateInterval.Year
        End Select

        Me.ln("MaturationDate") = DateAdd _
        (i, frq * (ln("PaymentCount") - 1), CDate(Me.ln("FirstPayment")))
        ' DateAdd drops half months; DueDate puts even-numbered semimonthly payments 15 days on.
        If Me.cmbFrequency.SelectedItem = "Semimonthly" And (ln("PaymentCount") - 1) Mod 2 = 1 Then Me.ln("MaturationDate") = DateAdd(DateInterval.Day, 15, Me.ln("MaturationDate"))


    End Sub

#Region " Form Validation "

    ''' <summary>
    ''' Handles both Leave and ValueChanged on the two pickers, so the MinDate chain is reapplied as
    ''' soon as either date moves.
    ''' </summary>
    Private Sub dtCreated_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtCreated.Leave, dtInterest.Leave, dtInterest.ValueChanged, dtCreated.ValueChanged
        Me.VerifyDialog()
    End Sub

    Private Sub RefreshForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles nmLateFee.ValueChanged, nmRate.ValueChanged, nmRate.Leave, nmPrincipal.ValueChanged, nmPrincipal.Leave, nmLateFee.Leave
        ' Late-bound self-assignment reads Value, which makes the NumericUpDown commit typed text,
        ' so VerifyDialog sees the current number.
        sender.Value = sender.Value
        Me.VerifyDialog()
    End Sub

    Private Sub SelectAll(ByVal sender As Object, ByVal e As System.EventArgs) Handles nmPrincipal.Enter, nmLateFee.Enter, nmRate.Enter, txtAccountNumber.Enter
        ' Late-bound, so the same handler highlights the text in both the text box and the numeric
        ' fields.
        sender.Select(0, Len(sender.Text))
    End Sub

    Private Sub LateFeePrecision(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbLatePercent.CheckedChanged
        If sender.Checked Then
            nmLateFee.DecimalPlaces = MLP2.Config.RatePrecision
        Else
            nmLateFee.DecimalPlaces = MLP2.Config.CurrencyPrecision
        End If
    End Sub

#End Region

    Protected Overrides Sub WriteData()
        ln("PaymentCount") = 24
        ln("LoanType") = MLP2.LoanTypes.Fixed_Term
        ln("ForceIntOnly") = MLP2.LoanModes.Interest_Is_Amount_Due
        ln("LateFeeFirst") = False
        ln("SimpleInterest") = True
        ln("LateFeeIsPercent") = False
        ln("CompoundWithPayment") = False
        ln("SeparateLateFees") = True
        ' The assignments below overwrite PaymentCount and LateFeeIsPercent, so those later values
        ' are what is stored.
        ln("SkipInt31") = chkSkip31.Checked

        ln("Principal") = nmPrincipal.Value
        ln("OpenDate") = Me.dtCreated.Value.Date
        ln("FirstInterest") = Me.dtInterest.Value.Date
        ln("FirstPayment") = Me.dtPayment.Value.Date
        ln("AccountNumber") = txtAccountNumber.Text
        ' Each Tag holds the selected Borrower or Lender object; VerifyDialog keeps Finish
        ' disabled while either is Nothing.
        ln("Borrower1") = txtBorrower1.Tag.ObjectID
        ln("LenderID") = txtLender.Tag.ObjectID
        ln("InitialRate") = nmRate.Value
        ln("PaymentCount") = 24
        ' Converts the displayed schedule name back into its enum value.
        ln("PaymentFrequency") = MLP2.Config.NameToEnum(Me.cmbFrequency.SelectedItem, GetType(Moneylender_Professional.MLP2.PaymentSchedules))
        ln("CompoundFrequency") = MLP2.PaymentSchedules.Daily
        ln("LateFee") = nmLateFee.Value
        ln("LateFeeIsPercent") = rbLatePercent.Checked
        ln("RegularPayment") = 1
        ' Must run last because it reads PaymentCount and FirstPayment from ln.
        Me.SetMaturation()
    End Sub


End Class
