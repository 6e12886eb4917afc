' A loan calculator form. The constructor fills the three combo boxes with enum names. Load then
' sets precision, defaults and selections, and finally sets bLoaded. From then on, every text
' change, selection change or leave on the inputs calls UpdateForm. UpdateForm reads the inputs,
' gets the regular and interest-only payments from MLP2.LoanCalculator, and writes four
' currency-formatted labels.
Imports VB = Microsoft.VisualBasic
Public Class frmCalculator

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        cmbPmtFreq.Items.Clear()
        cmbPmtFreq.Items.AddRange(MLP2.Config.EnumNames(GetType(MLP2.PaymentSchedules)))
        cmbIntFreq.Items.Clear()
        cmbIntFreq.Items.AddRange(MLP2.Config.EnumNames(GetType(MLP2.PaymentSchedules)))
        cmbIntType.Items.Clear()
        cmbIntType.Items.AddRange(MLP2.Config.EnumNames(GetType(MLP2.InterestTypes)))

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Variables"

    ''' <summary>
    ''' Stays False until the last step of Load, and UpdateForm does nothing while it is False. This
    ''' makes the form ignore the change events raised by Load's own value and selection
    ''' assignments.
    ''' </summary>
    Private bLoaded As Boolean = False

#End Region
#Region "Form Handlers"

    Private Sub frmCalculator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        nmPrincipal.DecimalPlaces = MLP2.Config.CurrencyPrecision
        nmRate.DecimalPlaces = MLP2.Config.RatePrecision
        nmPrincipal.Value = 0
        nmRate.Value = 0
        nmPayments.Value = 1
        ' Selection is by name, so these strings must match the items EnumNames added in the
        ' constructor.
        cmbPmtFreq.SelectedItem = MLP2.Config.EnumToName(MLP2.PaymentSchedules.Monthly)
        cmbIntFreq.SelectedItem = MLP2.Config.EnumToName(MLP2.PaymentSchedules.Monthly)
        cmbIntType.SelectedItem = MLP2.Config.EnumToName(MLP2.InterestTypes.Annual_Rate)
        bLoaded = True
    End Sub

#End Region
#Region "Procedures"

    Private Sub UpdateForm()

        If bLoaded Then

            ' If any box text is not numeric, the update is skipped and the labels keep their last
            ' values.
            If IsNumeric(nmPrincipal.Text) And IsNumeric(nmRate.Text) And IsNumeric(nmPayments.Text) _
                    And IsNumeric(nmPrincipal.Text) Then

                'Get form variables
                Dim dblPrincipal As Double = nmPrincipal.Text
                Dim dblRate As Double = nmRate.Text
                ' The Text values are converted implicitly to Double and Integer.
                Dim intPayments As Integer = nmPayments.Text

                'Initialize result variables
                Dim dblRegularPayment As Double = 0
                Dim dblInterestPayment As Double = 0

                'Compute payment values
                dblRegularPayment = MLP2.LoanCalculator.ComputeRegularPayment(dblRate, dblPrincipal, intPayments, _
                    CByte(MLP2.Config.NameToEnum(Me.cmbIntFreq.SelectedItem, GetType(MLP2.PaymentSchedules))), _
                    CByte(MLP2.Config.NameToEnum(Me.cmbPmtFreq.SelectedItem, GetType(MLP2.PaymentSchedules))), _
                    CByte(MLP2.Config.NameToEnum(Me.cmbIntType.SelectedItem, GetType(MLP2.InterestTypes))))
                ' The combo names go back through NameToEnum and CByte, so both calculator calls
                ' get the same three byte codes.
                dblInterestPayment = MLP2.LoanCalculator.ComputeInterestOnlyPayment(dblRate, dblPrincipal, _
                    CByte(MLP2.Config.NameToEnum(Me.cmbIntFreq.SelectedItem, GetType(MLP2.PaymentSchedules))), _
                    CByte(MLP2.Config.NameToEnum(Me.cmbPmtFreq.SelectedItem, GetType(MLP2.PaymentSchedules))), _
                    CByte(MLP2.Config.NameToEnum(Me.cmbIntType.SelectedItem, GetType(MLP2.InterestTypes))))

                'Update display values
                lblPayment.Text = MLP2.Config.CurrencyChar & VB.FormatNumber(dblRegularPayment, MLP2.Config.CurrencyPrecision)
                lblInterestPmt.Text = MLP2.Config.CurrencyChar & VB.FormatNumber(dblInterestPayment, MLP2.Config.CurrencyPrecision)
                ' Total equals the payment times the number of payments, and interest equals that
                ' total minus principal. For example, 12 payments of 100 on a 1,000 principal show
                ' a total of 1,200 and interest of 200.
                lblTotal.Text = MLP2.Config.CurrencyChar & VB.FormatNumber(dblRegularPayment * intPayments, MLP2.Config.CurrencyPrecision)
                lblInterest.Text = MLP2.Config.CurrencyChar & VB.FormatNumber((dblRegularPayment * intPayments) - dblPrincipal, MLP2.Config.CurrencyPrecision)

            End If

        End If

    End Sub

#End Region
#Region "Event Handlers"

    Private Sub LeaveHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles nmPayments.Leave, nmPrincipal.Leave, nmRate.Leave

        ' The late-bound call needs a sender with a Value property, which each of the three
        ' handled controls has.
        sender.Value = sender.Value
        UpdateForm()

    End Sub

    ''' <summary>
    ''' Runs on every keystroke and combo change, so the results follow the input as it is typed.
    ''' </summary>
    Private Sub TextChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles nmPayments.TextChanged, nmPrincipal.TextChanged, nmRate.TextChanged, cmbPmtFreq.SelectedIndexChanged, cmbIntType.SelectedIndexChanged, cmbIntFreq.SelectedIndexChanged

        UpdateForm()

    End Sub

#End Region
End Class
