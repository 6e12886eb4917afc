''' <summary>
''' Wizard page that collects how many payments a loan has and how often they fall due, then works
''' out a maturation date from them. When the loan is set, Loan_Set adjusts the prompts and enabled
''' controls by loan type and preloads the stored count and frequency. Every edit, the Leave event
''' and some key releases re-run VerifyDialog, which controls the Next button. WriteData stores the
''' choices and recomputes MaturationDate from FirstPayment. The constructor's item strings are the
''' keys that both SetFreq and WriteData match against, so renaming an item means changing all three
''' places.
''' </summary>
Public Class frmLoanWiz5Term
    Inherits frmLoanWizTemplate

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        With cmbFrequency
            ' BeginUpdate/EndUpdate batch the nine additions into one redraw, and Clear keeps a
            ' designer-supplied list from doubling the entries.
            .BeginUpdate()
            .Items.Clear()
            .Items.Add("Daily")
            .Items.Add("Weekly")
            .Items.Add("Biweekly")
            .Items.Add("Semimonthly")
            .Items.Add("Monthly")
            .Items.Add("Bimonthly")
            .Items.Add("Quarterly")
            .Items.Add("Semiannually")
            .Items.Add("Annually")
            .EndUpdate()
        End With
    End Sub

    Private Sub frmLoanWiz5Term_Loan_Set() Handles Me.Loan_Set
        ' Loan types not listed here fall through with the labels and controls left unchanged.
        Select Case CByte(ln("LoanType"))
            Case MLP2.LoanTypes.Fixed_Term, MLP2.LoanTypes.Interest_Up_Front, MLP2.LoanTypes.FlexiblePayment
                lblQuestion1.Text = "How many payments total will be made on this loan?"
                lblQuestion2.Text = "How often should payments arive?"
                nmPaymentCount.Enabled = True
                cmbFrequency.Enabled = True
                'Set existing options
                nmPaymentCount.Value = CDec(ln("PaymentCount"))
                SetFreq(ln("PaymentFrequency"))
            Case MLP2.LoanTypes.Fixed_Schedule
                lblQuestion1.Text = "How many payments total would you estimate to be made on this loan?"
                lblQuestion2.Text = "How often should payments arive?"
                nmPaymentCount.Enabled = True
                cmbFrequency.Enabled = True
                'Set existing options
                nmPaymentCount.Value = CDec(ln("PaymentCount"))
                SetFreq(ln("PaymentFrequency"))
            Case MLP2.LoanTypes.Variable
                lblQuestion1.Text = "How many payments total would you estimate to be made on this loan?"
                lblQuestion2.Text = "How often should payments arive?"
                nmPaymentCount.Enabled = False
                cmbFrequency.Enabled = True
                'Set existing options
                nmPaymentCount.Value = 0
                SetFreq(ln("PaymentFrequency"))
        End Select
    End Sub

    ''' <summary>
    ''' Maps the stored enum to its combo text; a value with no case leaves the current selection as
    ''' it was. The enum member is spelled Anually but shows as "Annually".
    ''' </summary>
    Private Sub SetFreq(ByVal freq As MLP2.PaymentSchedules)
        Select Case freq
            Case MLP2.PaymentSchedules.Daily
                cmbFrequency.SelectedItem = "Daily"
            Case MLP2.PaymentSchedules.Weekly
                cmbFrequency.SelectedItem = "Weekly"
            Case MLP2.PaymentSchedules.Biweekly
                cmbFrequency.SelectedItem = "Biweekly"
            Case MLP2.PaymentSchedules.Semimonthly
                cmbFrequency.SelectedItem = "Semimonthly"
            Case MLP2.PaymentSchedules.Monthly
                cmbFrequency.SelectedItem = "Monthly"
            Case MLP2.PaymentSchedules.Bimonthly
                cmbFrequency.SelectedItem = "Bimonthly"
            Case MLP2.PaymentSchedules.Quarterly
                cmbFrequency.SelectedItem = "Quarterly"
            Case MLP2.PaymentSchedules.Semiannually
                cmbFrequency.SelectedItem = "Semiannually"
            Case MLP2.PaymentSchedules.Anually
                cmbFrequency.SelectedItem = "Annually"
        End Select
    End Sub

    Private Sub nmPaymentCount_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nmPaymentCount.ValueChanged
        VerifyDialog()
    End Sub

    Private Sub cmbFrequency_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFrequency.SelectedIndexChanged
        VerifyDialog()
    End Sub

    Private Sub nmPaymentCount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles nmPaymentCount.KeyUp
        ' Enables Next as soon as a digit from 1 to 9 is released, without waiting for Leave. 0 is
        ' left out, since a value made only of zeros would fail VerifyDialog anyway.
        If ((e.KeyCode >= Keys.D1 And e.KeyCode <= Keys.D9) Or (e.KeyCode >= Keys.NumPad1 And e.KeyCode <= Keys.NumPad9)) And Len(cmbFrequency.Text) > 0 Then
            EnableNext = ButtonEnableStates.Enabled
        End If
    End Sub

    Private Sub nmPaymentCount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles nmPaymentCount.Leave
        VerifyDialog()
    End Sub
    Protected Overrides Sub VerifyDialog()
        ' The loan-type tests let two types pass even with an empty frequency or a zero count.
        If (Len(cmbFrequency.Text) > 0 And nmPaymentCount.Value > 0) Or CByte(ln("LoanType")) = 4 Or CByte(ln("LoanType")) = 3 Then
            EnableNext = ButtonEnableStates.Enabled
        Else
            EnableNext = ButtonEnableStates.Disabled
        End If
    End Sub

    Protected Overrides Sub WriteData()
        Dim DateChanged As Boolean
        ' The count is compared before it is overwritten so a change can be detected. A stored
        ' maturation date is kept unless the count or frequency changed, or it is not after
        ' FirstPayment.
        If ln("PaymentCount") = nmPaymentCount.Value Then
            DateChanged = False
        Else : DateChanged = True
        End If
        ln("PaymentCount") = nmPaymentCount.Value
        Dim mlpFreq As MLP2.PaymentSchedules
        Dim Freq As DateInterval
        ' Number of Freq units per payment, multiplied below by the count less one, because the
        ' first payment falls on FirstPayment itself.
        Dim inc As Single = 1
        Select Case cmbFrequency.SelectedItem
            Case "Daily"
                mlpFreq = MLP2.PaymentSchedules.Daily
                Freq = DateInterval.Day
            Case "Weekly"
                mlpFreq = MLP2.PaymentSchedules.Weekly
                Freq = DateInterval.WeekOfYear
            Case "Biweekly"
                mlpFreq = MLP2.PaymentSchedules.Biweekly
                Freq = DateInterval.WeekOfYear
                inc = 2
            Case "Semimonthly"
                mlpFreq = MLP2.PaymentSchedules.Semimonthly
                Freq = DateInterval.Month
                inc = 0.5
            Case "Monthly"
                mlpFreq = MLP2.PaymentSchedules.Monthly
                Freq = DateInterval.Month
            Case "Bimonthly"
                mlpFreq = MLP2.PaymentSchedules.Bimonthly
                Freq = DateInterval.Month
                inc = 2
            Case "Quarterly"
                mlpFreq = MLP2.PaymentSchedules.Quarterly
                Freq = DateInterval.Month
                inc = 3
            Case "Semiannually"
                mlpFreq = MLP2.PaymentSchedules.Semiannually
                Freq = DateInterval.Month
                inc = 6
            Case "Annually"
                ' Freq stays at its default, DateInterval.Year, so with inc 1 each payment adds
                ' one year.
                mlpFreq = MLP2.PaymentSchedules.Anually
        End Select
        If ln("PaymentFrequency") <> mlpFreq Then
            DateChanged = True
        End If
        ln("PaymentFrequency") = mlpFreq
        If DateChanged = True Or ln("MaturationDate") <= ln("FirstPayment") Then
            ' Example: 10 biweekly payments give 2 × 9 = 18 weeks after FirstPayment. For 6
            ' semimonthly payments, 0.5 × 5 = 2.5 months is added as 2, and the check below adds
            ' 15 days.
            ln("MaturationDate") = DateAdd(Freq, inc * CSng(nmPaymentCount.Value - 1), ln("FirstPayment"))
            ' DateAdd drops half months; DueDate puts even-numbered semimonthly payments 15 days on.
            If mlpFreq = MLP2.PaymentSchedules.Semimonthly And (nmPaymentCount.Value - 1) Mod 2 = 1 Then
                ln("MaturationDate") = DateAdd(DateInterval.Day, 15, ln("MaturationDate"))
            End If
        End If
        ' Compounding is tied to the payment schedule that was just stored, so it must run after
        ' PaymentFrequency is written.
        If ln("LoanType") = MLP2.LoanTypes.Interest_Up_Front Then
            'set interest accural to same time as payments.
            ln("CompoundWithPayment") = True
            ln("CompoundFrequency") = ln("PaymentFrequency")
        End If
    End Sub

    Private Sub SelectAllOnFocusNM(ByVal sender As Object, ByVal e As System.EventArgs) Handles nmPaymentCount.Enter
        ' Selecting the whole text on entry means typing replaces the old count instead of adding
        ' to it. This late-bound call on sender depends on Option Strict being off.
        sender.Select(0, Len(sender.Text))
    End Sub
End Class
