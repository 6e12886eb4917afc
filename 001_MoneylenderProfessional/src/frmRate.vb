''' <summary>
''' Edits one interest rate entry belonging to a loan. Loan must be set before Rate, because Rate's
''' setter runs VerifyDialog, which reads the loan's FirstInterest date. Setting Rate copies its
''' EffectiveDate, Rate, Custom1 and Custom2 fields into the controls. Each rate or date change
''' re-checks the dates so that OK is enabled only when the effective date is not before
''' FirstInterest. OK writes the control values back into the rate's items and closes the dialog
''' with OK.
''' </summary>
Public Class frmRate
    Private ln As MLP2.Loan
    Private rt As MLP2.Rate

    Public Property Loan() As MLP2.Loan
        Get
            Return ln
        End Get
        Set(ByVal Value As MLP2.Loan)
            ln = Value
            txtLoan.Text = ln.ToString
            Me.dtEffective.MinDate = CType(ln.Item("FirstInterest"), Date)
        End Set
    End Property

    Public Property Rate() As MLP2.Rate
        Get
            Return rt
        End Get
        Set(ByVal Value As MLP2.Rate)
            ' Set before the value is loaded so that the rate is shown at the configured currency
            ' precision.
            Me.nmRate.DecimalPlaces = MLP2.Config.CurrencyPrecision
            rt = Value
            ' DateTimePicker rejects a value below the MinDate taken from the loan, so a stored
            ' date must not precede FirstInterest.
            Me.dtEffective.Value = CType(rt.Item("EffectiveDate"), Date)
            Me.nmRate.Value = CType(rt.Item("Rate"), Decimal)
            Me.txtCustom1.Text = CType(rt.Item("Custom1"), String)
            Me.txtCustom2.Text = CType(rt.Item("Custom2"), String)
            Me.VerifyDialog()
        End Set
    End Property

    Public WriteOnly Property RateValue() As Double
        Set(ByVal Value As Double)
            Me.nmRate.Value = CType(Value, Decimal)
        End Set
    End Property

    Public WriteOnly Property Custom1() As String
        Set(ByVal Value As String)
            Me.lblCustom1.Text = Value & ":"
        End Set
    End Property

    Public WriteOnly Property Custom2() As String
        Set(ByVal Value As String)
            Me.lblCustom2.Text = Value & ":"
        End Set
    End Property

    Private Sub nmRate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nmRate.ValueChanged
        Me.VerifyDialog()
    End Sub

    Private Sub dtEffective_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtEffective.ValueChanged
        Me.VerifyDialog()
    End Sub

    Private Sub dtEffective_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtEffective.KeyUp
        Me.VerifyDialog()
    End Sub

    Private Sub VerifyDialog()
        ' An effective date equal to FirstInterest still passes.
        If (Me.dtEffective.Value >= Me.ln.Item("FirstInterest")) Then
            Me.btnOK.Enabled = True
        Else
            Me.btnOK.Enabled = False
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.VerifyDialog()

        Me.rt.Item("EffectiveDate") = Me.dtEffective.Value
        Me.rt.Item("Rate") = Me.nmRate.Value
        Me.rt.Item("Custom1") = Me.txtCustom1.Text
        Me.rt.Item("Custom2") = Me.txtCustom2.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub SelectAllOnFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustom1.Enter, txtCustom2.Enter, nmRate.Enter
        ' A late-bound call that works for both the text boxes and the numeric spinner, since each
        ' has Select(start, length) and Text.
        sender.Select(0, sender.Text.Length)
    End Sub

End Class
