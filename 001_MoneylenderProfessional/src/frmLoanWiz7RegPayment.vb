' A loan wizard page where the user picks the loan's regular payment: a computed amortizing
' amount, an interest-only amount, or a custom figure typed into the numeric box. When the loan is
' set, saved values load into the controls, and for non-variable loans both computed amounts are
' cached in fields, with their radio buttons enabled only when the result is usable. Checking one
' of those buttons copies its cached amount into the box, and the box's value decides whether Next
' is enabled. WriteData stores the chosen amount, the payment mode and the carryover flag back on
' the loan.
Imports Moneylender_Professional.MLP2

Public Class frmLoanWiz7RegPayment
    Inherits frmLoanWizTemplate

    ''' <summary>
    ''' Cached result of ComputeRegularPayment; a negative value leaves rbRegular disabled and
    ''' marked not available.
    ''' </summary>
    Private nvRegularPayment As Double
    Private nvInterestOnly As Double

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Initialize ComboBoxes
        cmbMode.Items.Clear()
        ' Filled with LoanModes names so ForceIntOnly can round-trip through EnumToName and
        ' NameToEnum.
        cmbMode.Items.AddRange(Config.EnumNames(GetType(LoanModes)))
    End Sub


    Private Sub frmLoanWiz7RegPayment_Loan_Set() Handles Me.Loan_Set
        ' Variable loans get only the custom option. Math.Max keeps a negative stored payment out
        ' of the box, so a stored -5 shows as 0 and Next stays disabled.
        If ln("LoanType") = LoanTypes.Variable Then
            rbInterestOnly.Enabled = False
            rbRegular.Enabled = False
            rbCustom.Checked = True
            nmPayment.Enabled = True
            nmPayment.Value = Math.Max(ln("RegularPayment"), 0)
        Else
            nmPayment.Value = Math.Max(ln("RegularPayment"), 0)
            ' Custom is checked before the computed options are set up, so the saved payment stays
            ' in the box and the options only get their label text and enabled state.
            rbCustom.Checked = True
            nmPayment.Enabled = True
            SetRegularPayment()
            SetIntOnlyPayment()
        End If
        cmbMode.SelectedItem = Config.EnumToName(CType(ln("ForceIntOnly"), LoanModes))
        chkAllowCarryover.Checked = ln("AllowCarryover")
    End Sub

    Private Sub SetRegularPayment()
        nvRegularPayment = LoanCalculator.ComputeRegularPayment(ln("InitialRate"), ln("Principal"), _
        ln("PaymentCount"), ln("CompoundFrequency"), ln("PaymentFrequency"), ln("InterestType"))

        ' Zero is offered here, while the interest-only option below requires a value above zero.
        If nvRegularPayment >= 0 Then
            rbRegular.Text = "&Regular Repayment (" & Config.CurrencyChar & FormatNumber(nvRegularPayment, Config.CurrencyPrecision) & ")"
            rbRegular.Enabled = True
        Else
            rbRegular.Text = "&Regular Repayment (Not Available)"
            rbRegular.Enabled = False
        End If
    End Sub

    Private Sub SetIntOnlyPayment()
        nvInterestOnly = LoanCalculator.ComputeInterestOnlyPayment(ln("InitialRate"), ln("Principal"), _
        ln("CompoundFrequency"), ln("PaymentFrequency"), ln("InterestType"))

        If nvInterestOnly > 0 Then
            'Set the label so that it has the interest only payment displayed
            rbInterestOnly.Text = "&Interest Only Payment (" & Config.CurrencyChar & FormatNumber(nvInterestOnly, Config.CurrencyPrecision) & ")"
            rbInterestOnly.Enabled = True
        Else
            rbInterestOnly.Text = "&Interest Only Payment (Not Available)"
            rbInterestOnly.Enabled = False
        End If
    End Sub

    Private Sub rbCustom_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCustom.CheckedChanged
        If rbCustom.Checked Then
            nmPayment.Enabled = True
        Else
            nmPayment.Enabled = False
        End If
    End Sub

    Private Sub nmPayment_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nmPayment.ValueChanged, nmPayment.Leave
        VerifyDialog()
    End Sub

    '*** Only enable the next button if the user enters a number 
    Private Sub nmPayment_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles nmPayment.KeyUp
        ' Only keys 1 through 9 enable Next at once, since the box's value has not changed yet;
        ' VerifyDialog re-checks it on ValueChanged and Leave.
        If e.KeyCode >= Keys.D1 And e.KeyCode <= Keys.D9 Or e.KeyCode >= Keys.NumPad1 And e.KeyCode <= Keys.NumPad9 Then
            EnableNext = ButtonEnableStates.Enabled
        End If
    End Sub
    Protected Overrides Sub VerifyDialog()
        If nmPayment.Value > 0 Then
            EnableNext = ButtonEnableStates.Enabled
        Else
            EnableNext = ButtonEnableStates.Disabled
        End If
    End Sub

    Protected Overrides Sub WriteData()
        ' Regular and interest-only store the cached Double rather than the box's value; if no
        ' button is checked, RegularPayment is left unchanged.
        If rbRegular.Checked Then
            ln("RegularPayment") = nvRegularPayment
        ElseIf rbInterestOnly.Checked Then
            ln("RegularPayment") = nvInterestOnly
        ElseIf rbCustom.Checked Then
            ln("RegularPayment") = nmPayment.Value
        End If

        'Set the special payment mode
        ln("ForceIntOnly") = Config.NameToEnum(CStr(cmbMode.SelectedItem), GetType(LoanModes))
        ln("AllowCarryover") = chkAllowCarryover.Checked
    End Sub

    Private Sub rbRegular_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbRegular.CheckedChanged
        If rbRegular.Checked Then
            nmPayment.Value = nvRegularPayment
        End If
    End Sub

    Private Sub rbInterestOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbInterestOnly.CheckedChanged
        If rbInterestOnly.Checked Then
            nmPayment.Value = nvInterestOnly
        End If
    End Sub

    Private Sub SelectAllOnFocusNM(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nmPayment.Enter
        ' Selecting all the text on entry lets typing replace the old amount.
        sender.Select(0, Len(sender.Text))
    End Sub


End Class
