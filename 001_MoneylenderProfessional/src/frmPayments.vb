' Dialog for entering or editing a single loan payment, backed by a Payment whose fields are read
' and written by string key. The caller sets MinDate and RegularPayments before Loan, because the
' Loan setter passes the regular-payment list to LoanCalculator. The caller also sets Payment
' before OK is clicked, since OK writes the controls back into that same object. VerifyDialog
' re-runs after every loan, date or amount change to show the late-fee waiver and to choose
' whether, and under what label, the OK button is enabled.
Option Explicit On
Imports Moneylender_Professional.MLP2

Public Class frmPayments
    Private pmt As Payment
    ''' <summary>
    ''' Earliest allowed applied date; if never set it stays at Date.MinValue, so the date check
    ''' always passes.
    ''' </summary>
    Private dtMin As Date
    Private regPmts() As LoanObject
    Private ln As Loan

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        cmbType.Items.Clear()
        ' Elsewhere SelectedIndex is used directly as the PaymentTypes value, so the item order
        ' must match the enum values.
        cmbType.Items.AddRange(Config.EnumNames(GetType(PaymentTypes)))
    End Sub

    Public WriteOnly Property MinDate() As Date
        Set(value As Date)
            dtMin = value
        End Set
    End Property

    Public Property Payment() As Payment
        Get
            Return pmt
        End Get
        Set(value As Payment)
            pmt = value
            ' &HFF marks a payment with no type chosen; 255 would be outside the combo's index
            ' range.
            If pmt("PrincipalOnly") = &HFF Then
                pmt("PrincipalOnly") = PaymentTypes.Regular_Payment  '  Make blank selections into Regular Payments
            End If
            ' Setting the index raises cmbType_SelectedIndexChanged, which may zero and disable
            ' the amount; the next line reloads the stored amount either way.
            cmbType.SelectedIndex = pmt("PrincipalOnly")
            nmPayment.Value = pmt("Amount")
            dtApplied.Value = pmt("DateApplied")
            dtReceived.Value = pmt("DateReceived")
            txtDescription.Text = pmt("Description")
            txtCustom1.Text = pmt("Custom1")
            txtCustom2.Text = pmt("Custom2")
            chkWaive.Checked = pmt("LateFeeWaived")
        End Set
    End Property

    Public WriteOnly Property RegularPayments() As LoanObject()
        Set(value As LoanObject())
            regPmts = value
        End Set
    End Property

    Public WriteOnly Property Loan() As Loan
        Set(value As Loan)
            ln = value
            txtLoan.Text = value.ToString
            ' The Tag keeps the unformatted amount that lnkReg_LinkClicked copies into the amount
            ' box; the Text only shows it with currency formatting.
            lnkReg.Tag = LoanCalculator.GetRegularPayment(CDate(value("NextPayment")), CDbl(value("RegularPayment")), regPmts)
            lnkReg.Text = "Regular Pmt. (" & Config.CurrencyChar & FormatNumber(lnkReg.Tag, Config.CurrencyPrecision) & ")"
            lnkTot.Tag = value("AmountDue")
            lnkTot.Text = "Total Due (" & Config.CurrencyChar & FormatNumber(value("AmountDue"), Config.CurrencyPrecision) & ")"
            ' Flexible-payment loans reuse the same two date pickers with a different meaning, so
            ' only their labels change.
            Select Case CType(CByte(value("LoanType")), LoanTypes)
                Case LoanTypes.FlexiblePayment
                    lblDateApplied.Text = "Applied To Due Date:"
                    lblDateReceived.Text = "Date Credited to Loan:"

                Case Else
                    lblDateApplied.Text = "Date Applied:"
                    lblDateReceived.Text = "Date Received:"
            End Select
            VerifyDialog()
        End Set
    End Property

    Public WriteOnly Property CurrencyPrecision() As Integer
        Set(value As Integer)
            nmPayment.DecimalPlaces = value
        End Set
    End Property

    Public WriteOnly Property CurrencyCharacter() As Char
        Set(value As Char)
            lblPrincipal.Text = "&Payment Amount (" & value & "):"
        End Set
    End Property

    Public WriteOnly Property Custom1() As String
        Set(value As String)
            lblCustom1.Text = value & ":"
        End Set
    End Property

    Public WriteOnly Property Custom2() As String
        Set(value As String)
            lblCustom2.Text = value & ":"
        End Set
    End Property

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Runs first so a waiver checkbox that no longer applies is cleared before being saved.
        VerifyDialog()
        ' The index is stored as the PaymentTypes value, relying on the combo order set in the
        ' constructor.
        pmt("PrincipalOnly") = cmbType.SelectedIndex
        pmt("Amount") = nmPayment.Value
        pmt("DateApplied") = dtApplied.Value
        pmt("DateReceived") = dtReceived.Value
        pmt("Description") = txtDescription.Text
        pmt("LateFeeWaived") = chkWaive.Checked
        pmt("Custom1") = txtCustom1.Text
        pmt("Custom2") = txtCustom2.Text
        DialogResult = DialogResult.OK
    End Sub

    Private Sub nmPaymentAmount_ValueChanged(sender As Object, e As EventArgs) Handles nmPayment.ValueChanged, nmPayment.Leave
        VerifyDialog()
    End Sub

    Private Sub VerifyDialog()
        dtApplied.Value = dtApplied.Value
        dtReceived.Value = dtReceived.Value
        If Not IsNothing(ln) Then
            ' Late when the received date is more than GracePeriod days after the applied date,
            ' e.g. applied Mar 1, received Mar 10, grace 7 gives 9 > 7. Otherwise the waiver is
            ' hidden and unchecked so a stale waiver is not saved.
            If DateDiff(DateInterval.Day, dtApplied.Value, dtReceived.Value) > ln.GracePeriod Then
                lblLAte.Visible = True
                chkWaive.Visible = True
            Else
                lblLAte.Visible = False
                chkWaive.Visible = False
                chkWaive.Checked = False
            End If
        End If
        nmPayment.Value = nmPayment.Value
        ' A non-negative amount on or after the minimum date saves normally. A negative amount is
        ' accepted only for the three adjustment types, and the button label names the adjustment.
        ' Any date before dtMin disables OK.
        If dtApplied.Value.Date >= dtMin.Date And nmPayment.Value >= 0 Then
            btnOK.Enabled = True
            btnOK.Text = "Save"
        ElseIf dtApplied.Value.Date >= dtMin.Date And cmbType.SelectedIndex = PaymentTypes.Principal_Disbursal_Or_Adjustment Then
            btnOK.Enabled = True
            btnOK.Text = "Adj Principal"
        ElseIf dtApplied.Value.Date >= dtMin.Date And cmbType.SelectedIndex = PaymentTypes.Amount_Due_Adjustment Then
            btnOK.Enabled = True
            btnOK.Text = "Adj Amt Due"
        ElseIf dtApplied.Value.Date >= dtMin.Date And cmbType.SelectedIndex = PaymentTypes.Interest_Adjustment Then
            btnOK.Enabled = True
            btnOK.Text = "Adj Interest"
        Else
            btnOK.Enabled = False
            btnOK.Text = "Save"
        End If
    End Sub

    Private Sub dtApplied_ValueChanged(sender As Object, e As EventArgs) Handles dtApplied.ValueChanged, dtReceived.ValueChanged
        VerifyDialog()
    End Sub

    Private Sub dtApplied_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtApplied.KeyUp, dtReceived.KeyUp
        VerifyDialog()
    End Sub

    Private Sub SelectAllOnFocus(sender As Object, e As EventArgs) Handles txtDescription.Enter, txtCustom2.Enter, txtCustom1.Enter, txtLoan.Enter, nmPayment.Enter
        ' Late-bound call on sender, so it works for both the text boxes and the NumericUpDown,
        ' which each expose Select(start, length).
        sender.Select(0, sender.Text.Length)
    End Sub

    Private Sub lnkReg_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkReg.LinkClicked
        nmPayment.Value = CDec(lnkReg.Tag)
    End Sub

    Private Sub lnkTot_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkTot.LinkClicked
        ' The Tag holds the loan's raw AmountDue from the Loan setter.
        nmPayment.Value = CDec(lnkTot.Tag)
    End Sub

    Private Sub cmbType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbType.SelectedIndexChanged
        ' A deferral marker carries no money, so the amount is forced to zero and locked, along
        ' with the two quick-fill links.
        Select Case CType(CByte(cmbType.SelectedIndex), PaymentTypes)
            Case PaymentTypes.Deferral_Marker
                nmPayment.Value = 0
                nmPayment.Enabled = False
            Case Else
                nmPayment.Enabled = True
        End Select
        lnkReg.Enabled = nmPayment.Enabled
        lnkTot.Enabled = nmPayment.Enabled
    End Sub
End Class
