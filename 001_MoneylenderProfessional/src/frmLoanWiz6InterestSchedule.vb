' Wizard step for the interest schedule: the constructor fills two combos with enum display names,
' and the Loan_Set handler loads the current choices from ln into the controls. Interest is
' compounded either with each payment or on a separate frequency. VerifyDialog keeps the controls
' consistent and gates the Next button, and WriteData stores the choices back into ln. The skip-31
' option is offered only for a daily frequency.
Imports Moneylender_Professional.MLP2

Public Class frmLoanWiz6InterestSchedule
    Inherits frmLoanWizTemplate

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        cmbFrequency.Items.Clear()
        ' The combos hold names rather than enum values, so every read and write goes through
        ' Config.EnumToName and Config.NameToEnum.
        cmbFrequency.Items.AddRange(Config.EnumNames(GetType(PaymentSchedules)))
        cmbInterestType.Items.Clear()
        cmbInterestType.Items.AddRange(Config.EnumNames(GetType(InterestTypes)))
    End Sub

    Private Sub frmLoanWiz6InterestSchedule_Loan_Set() Handles Me.Loan_Set
        ' Variable and flexible-payment loans always show the separate schedule with
        ' CompoundFrequency. Flexible-payment loans also disable the payment option, so it cannot
        ' be chosen. Other loan types use CompoundWithPayment to choose between a locked combo
        ' showing PaymentFrequency and an editable one showing CompoundFrequency.
        If ln("LoanType") = LoanTypes.Variable Then
            rbPayment.Enabled = True
            rbSeparate.Checked = True
            cmbFrequency.Enabled = True
            SetFreq(ln("CompoundFrequency"))
        ElseIf ln("LoanType") = LoanTypes.FlexiblePayment Then
            lblQuestion1.Text = "Flexible Payment loans use a separate interest schedule."
            rbSeparate.Checked = True
            rbPayment.Enabled = False

            lblQuestion2.Text = "Flexible Payment loans typically use daily interest." & vbCrLf & _
                "How often should interest be added to the balance?"
            SetFreq(ln("CompoundFrequency"))
        Else
            If ln("CompoundWithPayment") Then
                rbPayment.Checked = True
                cmbFrequency.Enabled = False
                SetFreq(ln("PaymentFrequency"))
            Else
                rbSeparate.Checked = True
                cmbFrequency.Enabled = True
                SetFreq(ln("CompoundFrequency"))
            End If
        End If
        ' This uses the stored CompoundFrequency rather than the combo's value.
        If ln("CompoundFrequency") = PaymentSchedules.Daily Then
            chkSkip31.Checked = ln("SkipInt31")
            chkSkip31.Enabled = True
        Else
            chkSkip31.Enabled = False
            chkSkip31.Checked = False
        End If
        cmbInterestType.SelectedItem = Config.EnumToName(CType(ln("InterestType"), InterestTypes))
    End Sub

    Private Sub SetFreq(ByVal freq As PaymentSchedules)
        cmbFrequency.SelectedItem = Config.EnumToName(freq)
    End Sub

    Private Sub rbSeparate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSeparate.CheckedChanged
        Call VerifyDialog()
    End Sub

    Private Sub cmbFrequency_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFrequency.SelectedIndexChanged
        If (Config.NameToEnum(CStr(cmbFrequency.SelectedItem), GetType(PaymentSchedules)) _
            = PaymentSchedules.Daily) Then
            chkSkip31.Enabled = True
        Else
            chkSkip31.Enabled = False
            chkSkip31.Checked = False
        End If
        VerifyDialog()
    End Sub

    ''' <summary>
    ''' When compounding follows payments, the combo is reset to PaymentFrequency. If that changes
    ''' the selection, SelectedIndexChanged calls this method once more; the repeat stops because
    ''' the item is then unchanged.
    ''' </summary>
    Protected Overrides Sub VerifyDialog()
        If rbSeparate.Checked Then
            cmbFrequency.Enabled = True
            If Len(cmbFrequency.Text) > 0 Then
                EnableNext = ButtonEnableStates.Enabled
            Else
                EnableNext = ButtonEnableStates.Disabled
            End If
        Else
            cmbFrequency.Enabled = False
            SetFreq(CType(ln("PaymentFrequency"), PaymentSchedules))
            EnableNext = ButtonEnableStates.Enabled
        End If

    End Sub
    
    ''' <summary>
    ''' Copying PaymentFrequency means later readers of CompoundFrequency need not check
    ''' CompoundWithPayment. SkipInt31 is cleared for any frequency other than Daily.
    ''' </summary>
    Protected Overrides Sub WriteData()
        If rbPayment.Checked Then
            ln("CompoundWithPayment") = True
            ln("CompoundFrequency") = ln("PaymentFrequency")
        ElseIf rbSeparate.Checked Then
            ln("CompoundWithPayment") = False
            ln("CompoundFrequency") = Config.NameToEnum(CStr(cmbFrequency.SelectedItem), GetType(PaymentSchedules))
        End If
        If ln("CompoundFrequency") = PaymentSchedules.Daily Then
            ln("SkipInt31") = chkSkip31.Checked
        Else
            ln("SkipInt31") = False
        End If
        ln("InterestType") = Config.NameToEnum(CStr(cmbInterestType.SelectedItem), GetType(InterestTypes))
    End Sub

    ''' <summary>
    ''' Rechecks the dialog whenever the box is toggled.
    ''' </summary>
    Private Sub chkSkip31_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSkip31.CheckedChanged
        VerifyDialog()
    End Sub
End Class
