''' <summary>
''' A dialog that records an additional fee on a loan, charged to a third party, either as one
''' charge or split evenly across consecutive payment due dates. Portfolio supplies the custom-field
''' labels and is passed to the third-party pickers, and Loan fills the due-date list, so both must
''' be set before the fee is applied. Every input handler ends in VerifyForm, which enables Apply
''' only while the amount is positive and a third party is chosen. Apply divides the total into
''' shares rounded to currency precision and stores each share as a separate AdditionalFee in the
''' portfolio.
''' </summary>
Public Class frmAdditionalFeeCreate
    Private pfl As MLP2.Portfolio
    Private ln As MLP2.Loan
    Private tp As MLP2.ThirdParty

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

            cmbDate.BeginUpdate()
            cmbDate.Items.Clear()
            Dim idx As Integer = 0
            ' Due dates run from 1 to PaymentCount, while list indexes start at 0. So the last
            ' counter whose date is before today points at the next item, the first date not
            ' before today. For example, with Jan, Feb and Mar dues and today in mid-February, idx
            ' becomes 2, which selects Mar.
            For counter As Integer = 1 To ln("PaymentCount")
                Dim d As Date = ln.DueDate(counter)
                cmbDate.Items.Add(FormatDateTime(d, DateFormat.ShortDate))
                If d.Date < Today.Date Then idx = counter
            Next

            ' If every due date is past, idx equals the item count, so it is pulled back to the
            ' last date. With no payments it becomes -1, leaving nothing selected.
            If idx >= cmbDate.Items.Count Then
                idx = cmbDate.Items.Count - 1
            End If

            cmbDate.SelectedIndex = idx
            cmbDate.EndUpdate()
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

    Private Sub rbProrated_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbProrated.CheckedChanged
        nmPaymentCount.ReadOnly = Not rbProrated.Checked
        nmPaymentCount.Enabled = rbProrated.Checked
        nmPaymentCount.TabStop = rbProrated.Checked

        ' When fewer dates remain from the selection than the share count, the selection moves
        ' back so the split fits. With 12 dates, index 10 selected and a count of 3, the selection
        ' becomes index 9.
        If cmbDate.Items.Count - cmbDate.SelectedIndex < nmPaymentCount.Value And cmbDate.Items.Count > 0 Then cmbDate.SelectedIndex = cmbDate.Items.Count - nmPaymentCount.Value

        VerifyForm()
    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim t As New MLP2.ThirdParty(0, 0)
        If MLP2.Wizards.ThirdPartyWizard(t, pfl) = MLP2.WizardResponses.Complete Then
            Me.ThirdParty = t
        End If
        VerifyForm()
    End Sub

    Private Sub btnExisting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExisting.Click
        Dim f As New frmManageThirdParties
        f.Portfolio = pfl
        f.FormMode = FormModes.ReturnValue
        If f.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.ThirdParty = f.ThirdParty
        End If
        VerifyForm()
    End Sub

    Private Sub cmbDate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDate.SelectedIndexChanged
        ' The last date has no later dates to split over, so it forces a one-time fee. Any other
        ' selection caps the share count at the number of dates remaining.
        If cmbDate.SelectedIndex = cmbDate.Items.Count - 1 Then
            rbOneTime.Checked = True
        Else
            nmPaymentCount.Maximum = cmbDate.Items.Count - cmbDate.SelectedIndex
        End If

        VerifyForm()
    End Sub

    Private Sub nmPaymentCount_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nmPaymentCount.ValueChanged, nmPaymentCount.Leave
        If cmbDate.Items.Count - cmbDate.SelectedIndex < nmPaymentCount.Value And cmbDate.Items.Count > 0 Then cmbDate.SelectedIndex = cmbDate.Items.Count - nmPaymentCount.Value

        VerifyForm()
    End Sub

    Private Sub nmAmount_AmountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nmAmount.ValueChanged
        VerifyForm()
    End Sub

    Private Sub VerifyForm()
        ' The flag starts True and ends True only when both checks pass, and Apply is enabled on
        ' that value.
        Dim badInput As Boolean = True

        badInput = badInput And (nmAmount.Value > 0)
        badInput = badInput And Not IsNothing(tp)

        btnApply.Enabled = badInput
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Dim tempCount As Integer

        ' tempCount is the upper array bound, so a prorated fee yields nmPaymentCount shares and a
        ' one-time fee yields a single share.
        If rbOneTime.Checked Then
            tempCount = 0
        Else
            tempCount = nmPaymentCount.Value - 1
        End If

        Dim splits(tempCount) As MLP2.AdditionalFee
        splits.Initialize()

        Dim runningTotal As Double = nmAmount.Value / (tempCount + 1)

        Dim tempSplits(tempCount) As Double
        Dim tempSplitRemainder As Double
        ' Each share is floored to currency precision, and the cut-off fractions are accumulated.
        ' Once they reach one smallest unit, that unit is added to the current share. For example,
        ' 100 split 3 ways at precision 2 gives 33.33, 33.33 and 33.34, which sums back to 100.00.
        For counter As Integer = 0 To tempCount
            tempSplits(counter) = Math.Floor(runningTotal * 10 ^ MLP2.Config.CurrencyPrecision) / 10 ^ MLP2.Config.CurrencyPrecision

            tempSplitRemainder += runningTotal - tempSplits(counter)

            ' Rounding to six places keeps floating-point drift, such as 0.9999999, from skipping
            ' the carry.
            If Math.Round(tempSplitRemainder * 10 ^ MLP2.Config.CurrencyPrecision, 6) >= 1 Then
                tempSplits(counter) += 1 / 10 ^ MLP2.Config.CurrencyPrecision
                tempSplitRemainder -= 1 / 10 ^ MLP2.Config.CurrencyPrecision
            End If
        Next

        For counter As Integer = 0 To tempCount
            splits(counter) = New MLP2.AdditionalFee(0, 0)
            splits(counter).Item("LoanID") = ln.ObjectID
            splits(counter).Item("ThirdPartyID") = tp.ObjectID
            splits(counter).Item("AccountNumber") = txtAccount.Text
            splits(counter).Item("Amount") = tempSplits(counter)
            ' The date is parsed back from the list text, so share n falls n due dates after the
            ' selected one.
            splits(counter).Item("DateCharged") = CDate(cmbDate.Items(cmbDate.SelectedIndex + counter))
            splits(counter).Item("Custom1") = txtCustom1.Text
            splits(counter).Item("Custom2") = txtCustom2.Text
            splits(counter).Item("Custom3") = txtCustom3.Text
            splits(counter).Item("Custom4") = txtCustom4.Text

            ' Split shares are labelled with the formatted total and their position, such as " -
            ' 2/3" for the second of three.
            If tempCount > 0 Then splits(counter).Item("SplitDescription") = "(" & MLP2.Config.CurrencyChar & FormatNumber(nmAmount.Value, MLP2.Config.CurrencyPrecision) & " - " & counter + 1 & "/" & tempCount + 1 & ")"

            pfl.LoanObject(splits(counter).ObjectID, splits(counter).ObjectType, True) = splits(counter)
        Next
    End Sub

    Private Sub frmAdditionalFeeCreate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The amount input accepts exactly the currency's decimal places, so entered totals
        ' already sit on whole smallest units.
        nmAmount.DecimalPlaces = MLP2.Config.CurrencyPrecision
        lblAmount.Text = "Total Amount (" & MLP2.Config.CurrencyChar & "):"
    End Sub

    Private Sub nmAmount_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nmAmount.Enter
        ' Selecting all text on entry lets typing replace the whole value.
        nmAmount.Select(0, Len(nmAmount.Text))
    End Sub

    Private Sub txtCustom1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustom1.Enter, txtCustom2.Enter, txtCustom3.Enter, txtCustom4.Enter, txtAccount.Enter
        ' sender is late-bound here, so this handler works for any of the listed text boxes.
        sender.SelectionStart = 0
        sender.SelectionLength = Len(sender.Text)
    End Sub
End Class
