''' <summary>
''' Edits an additional fee charged against a loan and tied to a third party. Set Portfolio first,
''' because it fills the custom labels and AdditionalFee uses it to look up the fee's third party.
''' Set Loan before AdditionalFee, because the fee's date can widen the calendar range that Loan
''' sets. The third party comes from the fee, the new-party wizard or the manage-parties dialog, and
''' Save stays disabled until both an amount and a party exist. Save writes the control values back
''' into the held fee object.
''' </summary>
Public Class frmAdditionalFee


    Private pfl As MLP2.Portfolio
    Private ln As MLP2.Loan
    Private tp As MLP2.ThirdParty
    Private af As MLP2.AdditionalFee

    Public Property Portfolio() As MLP2.Portfolio
        Get
            Return pfl
        End Get
        Set(ByVal value As MLP2.Portfolio)
            pfl = value
            lblCustom1.Text = pfl.CustomField(MLP2.MLP2ObjectTypes.AdditionalFee, 1)
            lblCustom2.Text = pfl.CustomField(MLP2.MLP2ObjectTypes.AdditionalFee, 2)
            lblCustom3.Text = pfl.CustomField(MLP2.MLP2ObjectTypes.AdditionalFee, 3)
            lblCustom4.Text = pfl.CustomField(MLP2.MLP2ObjectTypes.AdditionalFee, 4)
        End Set
    End Property

    Public Property Loan() As MLP2.Loan
        Get
            Return ln
        End Get
        Set(ByVal value As MLP2.Loan)
            ln = value
            txtLoan.Text = ln.ToString
            'set up calDate
            Dim days(CInt(ln("PaymentCount") - 1)) As Date
            Dim i As Integer
            For i = 1 To CInt(ln("PaymentCount"))
                days(i - 1) = ln.DueDate(i)
            Next

            calDate.BoldedDates = days

            calDate.MaxDate = ln("MaturationDate")
            calDate.MinDate = ln("OpenDate")
        End Set
    End Property

    Public Property ThirdParty() As MLP2.ThirdParty
        Get
            Return tp
        End Get
        Set(ByVal value As MLP2.ThirdParty)
            tp = value
            txtThirdParty.Text = tp.ToString
        End Set
    End Property

    Public Property AdditionalFee() As MLP2.AdditionalFee
        Get
            Return af
        End Get
        Set(ByVal value As MLP2.AdditionalFee)
            af = value
            ' A ThirdPartyID of zero or less means no party, so tp keeps its earlier value and
            ' Save stays disabled until one is chosen.
            If af("ThirdPartyID") > 0 Then
                ThirdParty = pfl.LoanObject(af("ThirdPartyID"), MLP2.MLP2ObjectTypes.ThirdParty, True)
            End If
            nmAmount.Value = af("Amount")
            ' The round trip through a short date string drops the time of day, so range checks
            ' and the selection work on whole days.
            Dim d As Date = CDate(FormatDateTime(af("DateCharged"), DateFormat.ShortDate))
            ' The range is widened so a fee dated outside the loan's open-to-maturity span can
            ' still be shown and selected.
            If d > CDate(calDate.MaxDate) Then
                calDate.MaxDate = d
            End If
            If d < CDate(calDate.MinDate) Then
                calDate.MinDate = d
            End If
            calDate.SelectionStart = CDate(FormatDateTime(af("DateCharged"), DateFormat.ShortDate))
            calDate.SelectionEnd = CDate(FormatDateTime(af("DateCharged"), DateFormat.ShortDate))
            txtAccount.Text = af("AccountNumber")
            txtCustom1.Text = af("Custom1")
            txtCustom2.Text = af("Custom2")
            txtCustom3.Text = af("Custom3")
            txtCustom4.Text = af("Custom4")

            EnableForm()
        End Set
    End Property

    Private Sub EnableForm()
        ' Save needs a positive amount and a chosen third party; btnSave_Click relies on tp being
        ' set.
        Me.btnSave.Enabled = nmAmount.Value > 0 And tp IsNot Nothing
    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim t As New MLP2.ThirdParty(0, 0)
        Dim result As MLP2.WizardResponses = MLP2.Wizards.ThirdPartyWizard(t, pfl)
        ' A cancelled wizard leaves the current third party unchanged.
        If result = MLP2.WizardResponses.Complete Then
            ThirdParty = t
            EnableForm()
        End If
    End Sub

    Private Sub btnExisting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExisting.Click
        Dim form As New frmManageThirdParties
        form.Portfolio = pfl
        form.FormMode = FormModes.ReturnValue
        If form.ShowDialog = Windows.Forms.DialogResult.OK Then
            ThirdParty = form.ThirdParty
            EnableForm()
        End If
    End Sub

    Private Sub frmAdditionalFee_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        nmAmount.DecimalPlaces = MLP2.Config.CurrencyPrecision
        Me.lblAmount.Text = "Amount Charged (" & MLP2.Config.CurrencyChar & "):"
    End Sub

    ''' <summary>
    ''' Leave is handled as well, so the Save state is checked again when focus leaves the amount
    ''' field.
    ''' </summary>
    Private Sub nmAmount_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nmAmount.ValueChanged, nmAmount.Leave
        EnableForm()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        af("Amount") = nmAmount.Value
        af("ThirdPartyID") = tp.ObjectID
        af("LoanID") = ln.ObjectID
        af("AccountNumber") = txtAccount.Text
        ' SelectionStart is the single selected day, without a time of day.
        af("DateCharged") = calDate.SelectionStart
        af("Custom1") = txtCustom1.Text
        af("Custom2") = txtCustom2.Text
        af("Custom3") = txtCustom3.Text
        af("Custom4") = txtCustom4.Text
    End Sub

    Private Sub calDate_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles calDate.DateChanged

    End Sub
End Class
