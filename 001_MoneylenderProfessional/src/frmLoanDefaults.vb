''' <summary>
''' Lets the user view and edit a portfolio's default loan settings. The constructor fills each
''' combo box with enum names and sets the numeric precision, then loads every control from the
''' keyed items of head.DefaultLoan. btnSave_Click writes the same keys back from the controls and
''' closes with OK, so only Save stores changes.
''' </summary>
Public Class frmLoanDefaults
    Dim head As MLP2.PortfolioHeader

    Public Sub New(ByVal head As MLP2.PortfolioHeader)
        InitializeComponent()
        Me.head = head
        ' The lists must be filled before SelectedItem is set below; otherwise a name would match
        ' no entry and nothing would be selected.
        Me.cmbInterestRateType.Items.AddRange(MLP2.Config.EnumNames(GetType(MLP2.InterestTypes)))
        Me.cmbLoanType.Items.AddRange(MLP2.Config.EnumNames(GetType(MLP2.LoanTypes)))
        Me.cmbPaymentSchedule.Items.AddRange(MLP2.Config.EnumNames(GetType(MLP2.PaymentSchedules)))
        ' Compounding frequency uses the same PaymentSchedules names as payment frequency.
        Me.cmbInterestSchedule.Items.AddRange(MLP2.Config.EnumNames(GetType(MLP2.PaymentSchedules)))
        ' DecimalPlaces is set before Value so stored rates display at the configured precision.
        nmLateFee.DecimalPlaces = MLP2.Config.RatePrecision
        nmRate.DecimalPlaces = MLP2.Config.RatePrecision
        nmPaymentCount.DecimalPlaces = 0
        Dim L As MLP2.Loan = head.DefaultLoan
        cmbInterestRateType.SelectedItem = MLP2.Config.EnumToName(CType(L.Item("InterestType"), MLP2.InterestTypes))
        cmbLoanType.SelectedItem = MLP2.Config.EnumToName(CType(L.Item("LoanType"), MLP2.LoanTypes))
        cmbPaymentSchedule.SelectedItem = MLP2.Config.EnumToName(CType(L.Item("PaymentFrequency"), MLP2.PaymentSchedules))
        cmbInterestSchedule.SelectedItem = MLP2.Config.EnumToName(CType(L.Item("CompoundFrequency"), MLP2.PaymentSchedules))
        rbFeePercent.Checked = L.Item("LateFeeIsPercent")
        ' Both radio buttons come from one flag, and Save reads only rbFeePercent.
        rbFeeAmount.Checked = Not rbFeePercent.Checked
        chkOverpayments.Checked = L.Item("AllowCarryover")
        chkLateFees.Checked = L.Item("LateFeeFirst")
        ' A stored value outside the control's Minimum to Maximum range makes the Value setter
        ' throw ArgumentOutOfRangeException.
        nmRate.Value = L.Item("InitialRate")
        nmLateFee.Value = L.Item("LateFee")
        chkInterestWithPayment.Checked = L.Item("CompoundWithPayment")
        chkSimpleInterest.Checked = L.Item("SimpleInterest")
        nmPaymentCount.Value = L.Item("PaymentCount")
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Each key read in the constructor is written back here, with combo names turned back into
        ' enum values.
        Dim L As MLP2.Loan = head.DefaultLoan
        L.Item("InterestType") = MLP2.Config.NameToEnum(cmbInterestRateType.SelectedItem, GetType(MLP2.InterestTypes))
        L.Item("LoanType") = MLP2.Config.NameToEnum(cmbLoanType.SelectedItem, GetType(MLP2.LoanTypes))
        L.Item("PaymentFrequency") = MLP2.Config.NameToEnum(cmbPaymentSchedule.SelectedItem, GetType(MLP2.PaymentSchedules))
        L.Item("CompoundFrequency") = MLP2.Config.NameToEnum(cmbInterestSchedule.SelectedItem, GetType(MLP2.PaymentSchedules))
        L.Item("LateFeeIsPercent") = rbFeePercent.Checked
        L.Item("AllowCarryover") = chkOverpayments.Checked
        L.Item("LateFeeFirst") = chkLateFees.Checked
        L.Item("InitialRate") = nmRate.Value
        L.Item("LateFee") = nmLateFee.Value
        L.Item("CompoundWithPayment") = chkInterestWithPayment.Checked
        L.Item("SimpleInterest") = chkSimpleInterest.Checked
        L.Item("PaymentCount") = nmPaymentCount.Value
        ' Setting DialogResult to OK tells the caller that the defaults were saved.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub
End Class
