Public Class frmToolCreatePaymentHistory
    Inherits System.Windows.Forms.Form

    Dim ln As MLP2.Loan
    Dim pfl As MLP2.Portfolio
    Dim pkg As MLP2.ComputePackage

    Public Sub New(ByVal Loan As MLP2.Loan, ByVal Portfolio As MLP2.Portfolio)
        MyBase.New()
        InitializeComponent()
        ln = Loan
        pfl = Portfolio
        ' One package is built here and reused by Load and btnGo for regular-payment amounts.
        pkg = New MLP2.ComputePackage(pfl, ln)
    End Sub

    Private Sub frmToolCreatePaymentHistory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim startDate As Integer = 0, endDate As Integer = 0
        cmbStartDate.Items.Clear()
        cmbEndDate.Items.Clear()
        For i As Integer = 1 To CInt(ln("PaymentCount"))
            Dim dte As Date = MLP2.LoanCalculator.DueDate(i, ln)
            Dim s As String = dte.ToShortDateString
            Me.cmbStartDate.Items.Add(s)
            Me.cmbEndDate.Items.Add(s)

            If dte = ln("NextPayment") Then
                ' Combo indices are zero-based, so payment number i sits at index i-1.
                startDate = i - 1
            End If
            If dte <= Today Then
                ' The loop overwrites this each time, leaving the last due date on or before
                ' today.
                endDate = i - 1
            End If
        Next i
        ' This keeps the end after the start. For example, start 3 and end 2 gives 4, capped at
        ' the last index.
        If endDate <= startDate Then endDate = Math.Min(startDate + 1, cmbEndDate.Items.Count - 1)
        cmbStartDate.SelectedIndex = startDate
        cmbEndDate.SelectedIndex = endDate
        nmAmount.DecimalPlaces = MLP2.Config.CurrencyPrecision
        nmAmount.Value = CDec(MLP2.LoanCalculator.GetRegularPayment(CDate(ln("NextPayment")), pkg))
    End Sub

    Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGo.Click
        If rbDate.Checked And cmbStartDate.SelectedIndex >= cmbEndDate.SelectedIndex Then
            MessageBox.Show("The ending date must be after the starting date.")
            Exit Sub
        End If
        ' Adding 1 turns the zero-based end index into a one-based payment number.
        Dim iEndIndex As Integer = cmbEndDate.SelectedIndex + 1
        If rbCount.Checked Then
            ' For example, start index 2 with a count of 5 gives payments 3 to 7, capped at
            ' PaymentCount.
            iEndIndex = CInt(Math.Min(cmbStartDate.Items.Count, cmbStartDate.SelectedIndex + nmPmtCount.Value))
        End If

        Dim play As Boolean = MLP2.Config.PlaySounds
        ' Sounds stay off while the payments are added and are restored after the loop.
        MLP2.Config.PlaySounds = False

        For i As Integer = cmbStartDate.SelectedIndex + 1 To iEndIndex
            Dim p As New MLP2.Payment(0, 0)
            p("LoanID") = ln.ObjectID
            p("PrincipalOnly") = MLP2.PaymentTypes.Regular_Payment
            Dim dte As Date = MLP2.LoanCalculator.DueDate(i, ln)
            Dim dTotal As Double
            If rbRegPmt.Checked Then
                dTotal = MLP2.LoanCalculator.GetRegularPayment(dte, pkg)
            Else
                dTotal = CDbl(nmAmount.Value)
            End If
            p("Amount") = dTotal
            p("DateApplied") = dte
            p("DateReceived") = dte
            p("Description") = "Auto-Generated"
            p("LateFeeWaived") = False
            p("Custom1") = ""
            p("Custom2") = ""
            pfl.LoanObject(0, MLP2.MLP2ObjectTypes.Payment, True) = p
        Next
        MLP2.Config.PlaySounds = play
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
