''' <summary>
''' Edits a loan's partial and full prepayment penalty settings, each with an enable checkbox, a
''' method list, a variable value, a percent and an expiry date. When a loan is set, the Loan_Set
''' handler copies ten "Penalty…" fields from ln into the controls, and WriteData copies the same
''' fields back under the same keys. The checkbox handlers enable or disable each group's inputs.
''' The method-change handlers relabel the variable input and set its decimal places. The full
''' group's handler runs after its checkbox handler so that Rule_of_78s can keep the variable input
''' disabled.
''' </summary>
Public Class frmLoanWizA2PrepaymentPenalty

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Both method-change handlers compare SelectedIndex with PrepaymentPenaltyTypes members,
        ' so each list's item order must match the enum's value order.
        cmbPartMethod.Items.AddRange(MLP2.Config.EnumNames(GetType(MLP2.PrepaymentPenaltyTypes)))
        ' The partial-penalty list offers every method except Rule_of_78s, so its Select Case has
        ' no branch for it.
        cmbPartMethod.Items.Remove(MLP2.Config.EnumToName(MLP2.PrepaymentPenaltyTypes.Rule_of_78s))
        cmbFullMethod.Items.AddRange(MLP2.Config.EnumNames(GetType(MLP2.PrepaymentPenaltyTypes)))

    End Sub

    Private Sub chkPart_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPart.CheckedChanged
        Dim yes As Boolean = chkPart.Checked
        cmbPartMethod.Enabled = yes
        nmPartVariable.Enabled = yes
        nmPartPercent.Enabled = yes
        dtPartExpires.Enabled = yes
    End Sub

    Private Sub chkFull_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFull.CheckedChanged
        Dim yes As Boolean = chkFull.Checked
        cmbFullMethod.Enabled = yes
        nmFullVariable.Enabled = yes
        nmFullPercent.Enabled = yes
        dtFullExpires.Enabled = yes
        ' Enabling the group turns nmFullVariable back on, so the method handler reruns to disable
        ' it again when Rule_of_78s is selected.
        cmbFullMethod_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Protected Overrides Sub VerifyDialog()
    End Sub

    Protected Overrides Sub WriteData()
        ln("PenaltyPartExpires") = dtPartExpires.Value
        ' The method is stored as the list index rather than the enum name, and Loan_Set restores
        ' it with CInt as an index.
        ln("PenaltyPartMethod") = cmbPartMethod.SelectedIndex
        ln("PenaltyPartPercent") = nmPartPercent.Value
        ln("PenaltyPartVariable") = nmPartVariable.Value
        ln("PenaltyPartEnabled") = chkPart.Checked
        ln("PenaltyFullExpires") = dtFullExpires.Value
        ln("PenaltyFullMethod") = cmbFullMethod.SelectedIndex
        ln("PenaltyFullPercent") = nmFullPercent.Value
        ln("PenaltyFullVariable") = nmFullVariable.Value
        ln("PenaltyFullEnabled") = chkFull.Checked
    End Sub

    Private Sub frmPrepaymentPenalty_Loan_Set() Handles MyBase.Loan_Set
        ' The method index is set before the numeric values, so the label and decimal places match
        ' the method before the values are shown.
        dtPartExpires.Value = CDate(ln("PenaltyPartExpires"))
        cmbPartMethod.SelectedIndex = CInt(ln("PenaltyPartMethod"))
        nmPartPercent.Value = CDec(ln("PenaltyPartPercent"))
        nmPartVariable.Value = CDec(ln("PenaltyPartVariable"))
        chkPart.Checked = CBool(ln("PenaltyPartEnabled"))

        dtFullExpires.Value = CDate(ln("PenaltyFullExpires"))
        cmbFullMethod.SelectedIndex = CInt(ln("PenaltyFullMethod"))
        nmFullPercent.Value = CDec(ln("PenaltyFullPercent"))
        nmFullVariable.Value = CDec(ln("PenaltyFullVariable"))
        chkFull.Checked = CBool(ln("PenaltyFullEnabled"))
        ' CheckedChanged does not fire when the loaded value equals the current one. These direct
        ' calls make the enabled state match the loan either way.
        chkFull_CheckedChanged(Nothing, Nothing)
        chkPart_CheckedChanged(Nothing, Nothing)
    End Sub

    Private Sub cmbPartMethod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPartMethod.SelectedIndexChanged
        ' Only Fixed_Cash_Amount allows fractional input, at the configured currency precision.
        ' Day counts, cycle counts and percents are whole numbers, so 2.5 percent cannot be
        ' entered.
        Select Case cmbPartMethod.SelectedIndex()
            Case MLP2.PrepaymentPenaltyTypes.Fixed_Cash_Amount
                lblPartFore.Text = "Amount: " & MLP2.Config.CurrencyChar
                nmPartVariable.DecimalPlaces = MLP2.Config.CurrencyPrecision
            Case MLP2.PrepaymentPenaltyTypes.Interest_for_X_Days
                lblPartFore.Text = "Days of Interest:"
                nmPartVariable.DecimalPlaces = 0
            Case MLP2.PrepaymentPenaltyTypes.Interest_for_X_Interest_Periods
                lblPartFore.Text = "Interest Cycles:"
                nmPartVariable.DecimalPlaces = 0
            Case MLP2.PrepaymentPenaltyTypes.Percent_of_Outstanding_Principal
                lblPartFore.Text = "Percent:"
                nmPartVariable.DecimalPlaces = 0
            Case MLP2.PrepaymentPenaltyTypes.Percent_of_Excess_Payments
                lblPartFore.Text = "Percent:"
                nmPartVariable.DecimalPlaces = 0
        End Select
    End Sub

    Private Sub cmbFullMethod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFullMethod.SelectedIndexChanged
        ' The checkbox decides the baseline enabled state, and the Rule_of_78s branch below may
        ' override it.
        nmFullVariable.Enabled = chkFull.Checked()
        Select Case cmbFullMethod.SelectedIndex()
            Case MLP2.PrepaymentPenaltyTypes.Fixed_Cash_Amount
                lblFullFore.Text = "Amount: " & MLP2.Config.CurrencyChar
                nmFullVariable.DecimalPlaces = MLP2.Config.CurrencyPrecision
            Case MLP2.PrepaymentPenaltyTypes.Interest_for_X_Days
                lblFullFore.Text = "Days of Interest:"
                nmFullVariable.DecimalPlaces = 0
            Case MLP2.PrepaymentPenaltyTypes.Interest_for_X_Interest_Periods
                lblFullFore.Text = "Interest Cycles:"
                nmFullVariable.DecimalPlaces = 0
            Case MLP2.PrepaymentPenaltyTypes.Percent_of_Outstanding_Principal
                lblFullFore.Text = "Percent:"
                nmFullVariable.DecimalPlaces = 0
            Case MLP2.PrepaymentPenaltyTypes.Percent_of_Excess_Payments
                lblFullFore.Text = "Percent:"
                nmFullVariable.DecimalPlaces = 0
            ' Rule_of_78s takes no variable, so the input is zeroed and locked. WriteData then
            ' saves 0 as PenaltyFullVariable.
            Case MLP2.PrepaymentPenaltyTypes.Rule_of_78s
                nmFullVariable.Enabled = False
                lblFullFore.Text = "N/A"
                nmFullVariable.DecimalPlaces = 0
                nmFullVariable.Value = Decimal.Zero
        End Select
    End Sub


End Class
