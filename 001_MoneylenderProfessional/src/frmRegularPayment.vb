''' <summary>
''' Edits one regular payment of a loan: an effective date, an amount, a custom text and a loan
''' mode, which OK writes into a RegularPayment record. The Loan and Portfolio setters each call
''' RefreshForm, so whichever is set second amortizes the loan, limits the date picker to the loan's
''' payment span and fills in the suggestions. The date handler finds the amortization record next
''' to the chosen date and shows the current payment plus up to three suggested amounts. Each
''' suggestion's Tag holds its amount, and clicking a link copies that amount into the payment box.
''' </summary>
Public Class frmRegularPayment
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        '
        ' Required by the Windows Form Designer
        '
        InitializeComponent()
        ' Fills the mode list from the LoanModes names and selects the first one, so a new payment
        ' starts with a mode that btnOK_Click can turn back into an enum value.
        cmbMode.Items.Clear()
        cmbMode.Items.AddRange(MLP2.Config.EnumNames(GetType(MLP2.LoanModes)))
        cmbMode.SelectedIndex = 0
    End Sub 'New

    Dim ln As MLP2.Loan
    Dim pfl As MLP2.Portfolio
    Dim rp As MLP2.RegularPayment
    ''' <summary>
    ''' Set by RefreshForm. Element 0 supplies the suggestions for dates up to the first payment
    ''' date, and elements 1 to UBound hold the scheduled payments in date order.
    ''' </summary>
    Dim amt() As MLP2.LoanCalculator.AmortizationOutputRecord
    Dim RegPmts() As MLP2.LoanObject
    Dim Rates() As MLP2.LoanObject
    Dim Pmts() As MLP2.LoanObject

    Public Property Loan() As MLP2.Loan
        Get
            Return ln
        End Get
        Set(ByVal Value As MLP2.Loan)
            ln = Value
            lblLoan.Text = ln.ToString
            RefreshForm()
        End Set
    End Property
    Public Property Portfolio() As MLP2.Portfolio
        Get
            Return pfl
        End Get
        Set(ByVal Value As MLP2.Portfolio)
            pfl = Value
            RefreshForm()
        End Set
    End Property
    Public Property RegularPayment() As MLP2.RegularPayment
        Get
            Return rp
        End Get
        Set(ByVal Value As MLP2.RegularPayment)
            rp = Value
            ' Setting the date fires dtApplied_ValueChanged. If Loan is set later, its RefreshForm
            ' narrows MinDate and MaxDate, which can move this date.
            dtApplied.Value = CDate(rp("EffectiveDate"))
            nmPayment.Value = CDec(rp("Amount"))
            txtCustom1.Text = CStr(rp("Custom1"))
            ' The stored ForceIntOnly byte is mapped to its LoanModes name, the same strings the
            ' constructor loaded into the list.
            cmbMode.SelectedItem = MLP2.Config.EnumToName(CType(CByte(rp("ForceIntOnly")), MLP2.LoanModes))
        End Set
    End Property

    Private Sub RefreshForm()
        ' Does nothing until both the portfolio and the loan are known.
        If Not IsNothing(pfl) And Not IsNothing(ln) Then
            amt = MLP2.LoanCalculator.AmortizeToRecords(New MLP2.ComputePackage(pfl, ln), True)
            dtApplied.MinDate = CDate(ln("FirstPayment"))
            dtApplied.MaxDate = CDate(ln("MaturationDate"))
            ' Called directly so the labels refresh even when the date value did not change. The
            ' handler ignores its arguments, so Nothing is passed.
            dtApplied_ValueChanged(Nothing, Nothing)
        End If

    End Sub

    Private Sub dtApplied_ValueChanged(sender As Object, e As EventArgs) Handles dtApplied.ValueChanged
        ' At least records 0 and 1 are needed. With fewer, the Else branch clears the display.
        If Not IsNothing(amt) AndAlso UBound(amt) > 0 Then
            ' Example with payment dates Feb 1, Mar 1 and Apr 1 (UBound 3): Jan 20 uses record 0,
            ' Apr 5 falls after the final payment, Mar 15 takes the final-payment branch, and Feb
            ' 10 is matched in the loop at i = 1.
            If dtApplied.Value.Date <= amt(1).PaymentDate Then
                lblCurrent.Text = "Current Regular Payment: " & MLP2.Config.CurrencyChar & FormatNumber(amt(1).RegularPaymentAmount, MLP2.Config.CurrencyPrecision)
                lnkAmortized.Text = "Amortized (" & MLP2.Config.CurrencyChar & FormatNumber(amt(0).AmortizedRegularPaymentAfterThisDate, MLP2.Config.CurrencyPrecision) & ")"
                lnkAmortized.Tag = amt(0).AmortizedRegularPaymentAfterThisDate
                lnkInterest.Text = "Interest Only (" & MLP2.Config.CurrencyChar & FormatNumber(amt(0).AmortizedInterestOnlyPaymentAfterThisDate, MLP2.Config.CurrencyPrecision) & ")"
                lnkInterest.Tag = amt(0).AmortizedInterestOnlyPaymentAfterThisDate
                lnkApparent.Text = "Apparent/Actual (" & MLP2.Config.CurrencyChar & FormatNumber(amt(0).ActualRegularPaymentAfterThisDate, MLP2.Config.CurrencyPrecision) & ")"
                lnkApparent.Tag = amt(0).ActualRegularPaymentAfterThisDate
                Exit Sub
            ElseIf dtApplied.Value.Date > amt(UBound(amt)).PaymentDate Then
                lblCurrent.Text = "Current Regular Payment: " & MLP2.Config.CurrencyChar & FormatNumber(amt(UBound(amt)).RegularPaymentAmount, MLP2.Config.CurrencyPrecision)
                lnkApparent.Text = "Date occurs after the final payment and will have no effect."
                lnkApparent.Tag = 0
                lnkAmortized.Text = ""
                lnkAmortized.Tag = 0
                lnkInterest.Text = ""
                lnkInterest.Tag = 0
                Exit Sub
            ElseIf dtApplied.Value.Date > amt(UBound(amt) - 1).PaymentDate Then
                lblCurrent.Text = "Current Regular Payment: " & MLP2.Config.CurrencyChar & FormatNumber(amt(UBound(amt)).RegularPaymentAmount, MLP2.Config.CurrencyPrecision)
                lnkApparent.Text = "Estimated Final Payment (" & MLP2.Config.CurrencyChar & FormatNumber(amt(UBound(amt)).ActualRegularPaymentAfterThisDate, MLP2.Config.CurrencyPrecision) & ")"
                lnkApparent.Tag = amt(UBound(amt)).ActualRegularPaymentAfterThisDate
                lnkAmortized.Text = "Amortized Final Payment (" & MLP2.Config.CurrencyChar & FormatNumber(amt(UBound(amt)).AmortizedRegularPaymentAfterThisDate, MLP2.Config.CurrencyPrecision) & ")"
                lnkAmortized.Tag = amt(UBound(amt)).AmortizedRegularPaymentAfterThisDate
                lnkInterest.Text = ""
                lnkInterest.Tag = 0
                Exit Sub
            Else
                ' Run from 1 through the second to last record
                For i As Integer = 1 To UBound(amt) - 1
                    ' Takes the amounts from the payment the date follows, that is, after record i
                    ' and on or before record i + 1.
                    If dtApplied.Value.Date > amt(i).PaymentDate And dtApplied.Value.Date <= amt(i + 1).PaymentDate Then
                        lblCurrent.Text = "Current Regular Payment: " & MLP2.Config.CurrencyChar & FormatNumber(amt(i).RegularPaymentAmount, MLP2.Config.CurrencyPrecision)
                        lnkAmortized.Text = "Amortized (" & MLP2.Config.CurrencyChar & FormatNumber(amt(i).AmortizedRegularPaymentAfterThisDate, MLP2.Config.CurrencyPrecision) & ")"
                        lnkAmortized.Tag = amt(i).AmortizedRegularPaymentAfterThisDate
                        lnkInterest.Text = "Interest Only (" & MLP2.Config.CurrencyChar & FormatNumber(amt(i).AmortizedInterestOnlyPaymentAfterThisDate, MLP2.Config.CurrencyPrecision) & ")"
                        lnkInterest.Tag = amt(i).AmortizedInterestOnlyPaymentAfterThisDate
                        lnkApparent.Text = "Apparent/Actual (" & MLP2.Config.CurrencyChar & FormatNumber(amt(i).ActualRegularPaymentAfterThisDate, MLP2.Config.CurrencyPrecision) & ")"
                        lnkApparent.Tag = amt(i).ActualRegularPaymentAfterThisDate
                        Exit Sub
                    End If
                Next
            End If
        Else
            lnkAmortized.Text = "Precomputed amounts not supported on this loan type..."
            lnkAmortized.Tag = 0
            lnkInterest.Text = ""
            lnkInterest.Tag = 0
            lnkApparent.Text = ""
            lnkApparent.Tag = 0
            lblCurrent.Text = ""
        End If
    End Sub

    Private Sub lnk_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkInterest.LinkClicked, lnkAmortized.LinkClicked, lnkApparent.LinkClicked
        ' The Tag holds the figure shown in the link text, or 0 where the link shows no figure, so
        ' clicking such a link sets the amount to 0.
        nmPayment.Value = sender.Tag
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' With no record supplied, a new one is created. Otherwise the record given to the
        ' RegularPayment property is written to directly.
        If IsNothing(rp) Then rp = New MLP2.RegularPayment(0L, 0L)
        ' Loan must be set before OK is pressed.
        rp("LoanID") = ln.ObjectID
        rp("EffectiveDate") = dtApplied.Value
        rp("Amount") = nmPayment.Value
        rp("Custom1") = txtCustom1.Text
        ' Reverses the mapping used by the RegularPayment setter, turning the selected name back
        ' into its LoanModes value.
        rp("ForceIntOnly") = MLP2.Config.NameToEnum(CType(cmbMode.SelectedItem, String), GetType(MLP2.LoanModes))
    End Sub
End Class
