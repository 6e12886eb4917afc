' Shows a loan's daily interest and, from a date the user picks, the total interest owed, then
' lets the user record that amount as a payment. Assigning Loan computes the per-diem rate, fills
' the labels and sets the picker, which drives dtTotal_ValueChanged to refresh the total in nvPmt.
' btnPayment_Click locks the loan, opens frmPayments with a payment prefilled from nvPmt, saves it
' and recomputes the balance on OK, then unlocks.
Option Explicit On
Imports Moneylender_Professional.MLP2

Public Class frmInterest
    Private ln As Loan
    Private nvPDInt As Double
    Public nvPmt As Double
    Public pfl As Portfolio

    Public Sub New()
        InitializeComponent()
    End Sub

    Public WriteOnly Property Loan() As Loan
        Set(ByVal value As Loan)
            ln = value
            'Compute the per-diem
            nvPDInt = LoanCalculator.ComputeInterestOnlyPayment(value("InitialRate"), value("Principal"), PaymentSchedules.Daily, PaymentSchedules.Daily, CType(value("InterestType"), InterestTypes))
            lblLoan.Text = "Loan: " & value("AccountNumber")
            lblOpenDate.Text = "Opened: " & FormatDateTime(value("OpenDate"), DateFormat.ShortDate)
            lblIntDate.Text = "Interest Applies: " & FormatDateTime(value("FirstInterest"), DateFormat.ShortDate)
            lblPmtDate.Text = "First Payment: " & FormatDateTime(value("FirstPayment"), DateFormat.ShortDate)
            lblInterestRate.Text = "Initial Rate: " & FormatNumber(value("InitialRate"), Config.RatePrecision)
            lblPerDiem.Text = "Per Diem Interest: " & Config.CurrencyChar & FormatNumber(nvPDInt, Config.CurrencyPrecision)

            ' The picker keeps the chosen date between the loan's open and maturation dates.
            dtTotal.MinDate = CDate(value("OpenDate"))
            dtTotal.MaxDate = CDate(value("MaturationDate"))
            ' Setting this value after ln is assigned fires ValueChanged, so the total is shown at
            ' once.
            dtTotal.Value = CDate(value("FirstPayment"))
        End Set
    End Property


    Private Sub dtTotal_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtTotal.ValueChanged
        Dim nvDays As Integer
        ' Guards against events raised before a loan is assigned.
        If IsNothing(ln) Then Exit Sub
        ' Days run from FirstInterest, not from OpenDate; for example, 30 days at a 2.50 per-diem
        ' gives 75.00, and a date before FirstInterest gives a negative total.
        nvDays = DateDiff(DateInterval.Day, CDate(ln("FirstInterest")), dtTotal.Value)
        lblDays.Text = "Days: " & FormatNumber(nvDays, -1)
        lblInt.Text = "Total Interest: " & Config.CurrencyChar & FormatNumber(nvDays * nvPDInt, Config.CurrencyPrecision)
        nvPmt = nvDays * nvPDInt
    End Sub

    Private Sub dtTotal_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtTotal.KeyUp
        ' Recomputes while the user types, since e is unused.
        dtTotal_ValueChanged(sender, Nothing)
    End Sub

    Private Sub btnPayment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPayment.Click
        If pfl.Locked(ln.ObjectID, MLP2ObjectTypes.Loan) Then
            MsgBox("This loan is locked by another user.")
            Exit Sub
        End If
        ' The lock is cleared below whether or not the payment is saved.
        pfl.Locked(ln.ObjectID, MLP2ObjectTypes.Loan) = True

        Dim nf As New frmPayments
        With ln
            ' This local shadows the field, so Me.nvPmt is the computed total.
            Dim nvPmt As Payment = .NewPayment
            nvPmt("Amount") = Me.nvPmt
            nvPmt("DateApplied") = dtTotal.Value
            nvPmt("PrincipalOnly") = PaymentTypes.Interest_Strict
            nf.Payment = nvPmt
            nf.RegularPayments = pfl.SortSubindexRecords(MLP2ObjectTypes.RegularPayment, 1, .ObjectID)
            nf.Loan = ln
            nf.MinDate = CDate(.Item("OpenDate"))
            nf.CurrencyCharacter = Config.CurrencyChar
            nf.CurrencyPrecision = Config.CurrencyPrecision
            nf.Custom1 = pfl.CustomField(MLP2ObjectTypes.Payment, 1)
            nf.Custom2 = pfl.CustomField(MLP2ObjectTypes.Payment, 2)
            If nf.ShowDialog = DialogResult.OK Then
                pfl.LoanObject(0, MLP2ObjectTypes.Payment) = nvPmt
                LoanCalculator.ComputeBalance(ln, pfl, True)
            End If
        End With
        pfl.Locked(ln.ObjectID, MLP2ObjectTypes.Loan) = False
        ' Returns Yes even when the payment dialog is cancelled.
        Me.DialogResult = DialogResult.Yes
    End Sub
End Class
