' Edits a portfolio header's settings on a tabbed form. The Portfolio setter fills the 1098
' mortgage insurance list from the portfolio's third-party records. The Header setter stores the
' header and copies its values into the controls through ResetForm. OK copies the controls back
' into that same header object through WriteData, and Revert reloads from it. Portfolio has to be
' set before Header, because ResetForm picks the insurance entry by matching IDs against the items
' the Portfolio setter added.
Imports MLP2 = Moneylender_Professional.MLP2

Partial Public Class frmPortfolioSettings
    Inherits System.Windows.Forms.Form

    Public WriteOnly Property Portfolio As MLP2.Portfolio
        Set(value As MLP2.Portfolio)
            pfl = value

            'load 1098 Mortgage Insurance Dropdown
            cmb1098MortgageInsurance.Items.Clear()
            Dim infoOpt As NameValue = New NameValue
            infoOpt.Val = 0
            infoOpt.Name = "<none>"
            cmb1098MortgageInsurance.Items.Add(infoOpt)
            ' Each third-party record becomes an item showing its ToString text and carrying its
            ' ObjectID, so selection works by ID and not by position.
            For Each por As MLP2.LoanObject In pfl.SortRecords(MLP2.MLP2ObjectTypes.ThirdParty)
                Dim nv As NameValue = New NameValue
                nv.Name = por.ToString
                nv.Val = por.ObjectID
                cmb1098MortgageInsurance.Items.Add(nv)
            Next
        End Set
    End Property

    ''' <summary>
    ''' Setting the header reloads the whole form at once. WriteData and btnLoanDefaults_Click also
    ''' use phead, so it must be set before the user can press OK or Loan Defaults.
    ''' </summary>
    Public WriteOnly Property Header As MLP2.PortfolioHeader
        Set(value As MLP2.PortfolioHeader)
            phead = value
            ResetForm()
        End Set
    End Property

    ''' <summary>
    ''' Copies phead into the controls; called from the Header setter and from Revert. Combos whose
    ''' SelectedIndex comes from an enum or number rely on their item order matching those values.
    ''' </summary>
    Private Sub ResetForm()
        'main attributes
        chkMetro2.Checked = phead.EnableMetro2
        chkSecondaryBorrowers.Checked = phead.ReportSecondaryBorrowers
        rbCompany.Checked = phead.PreferBorrowerCompany
        chkShowSSN.Checked = phead.ShowBorrowerSSN
        ' The two radio buttons form a pair, so Name is set to the opposite of Company.
        rbName.Checked = Not rbCompany.Checked


        'load 1098 properties
        cmb1098Address.SelectedIndex = phead.Form1098AddressSource
        cmb1098MortgageOrigination.SelectedIndex = phead.Form1098MortgageDate
        ' The loop does not stop at the first match, so with duplicate IDs the last one wins. If
        ' nothing matches on a Revert, the earlier selection is left in place.
        For i As Integer = 0 To cmb1098MortgageInsurance.Items.Count - 1
            If DirectCast(cmb1098MortgageInsurance.Items(i), NameValue).Val = phead.Form1098MortgageInsuranceID Then
                cmb1098MortgageInsurance.SelectedIndex = i
            End If
        Next

        'system setup
        nmNetworkPortNumber.Value = phead.PortNumber
        chkNetworkAutoPublish.Checked = phead.NetworkAutoPublish
        nmMaxUsers.Value = phead.MaxLogins
        chkAnonymousAccess.Checked = phead.AllowAnonymousAccess
        ' Selects the item whose text is the enum member's name, so this combo's items must be
        ' UserAuthorityTypes names; WriteData turns the text back with Enum.Parse.
        cmbAnonymousPermission.SelectedItem = System.Enum.GetName(GetType(MLP2.UserAuthorityTypes), phead.AnonymousPermission)

        'number formatting
        nmCurrencyPrecision.Value = phead.CurrencyPrecision
        nmInterestPrecision.Value = phead.RatePrecision

        'set currency combo idx
        nmCurrencyCode.Value = phead.CurrencyCode
        cmbCurrency.SelectedValue = 0
        ' The entry whose first character has the stored code; a code not listed stays "Custom".
        For i As Integer = 1 To cmbCurrency.Items.Count - 1
            ' AscW reads only the first character of the item text. For example, stored code 8364
            ' selects the item whose first character has code 8364.
            If AscW(CStr(cmbCurrency.Items(i))) = phead.CurrencyCode Then cmbCurrency.SelectedIndex = i
        Next

        'interest defaults
        cmbInterestModifier.SelectedIndex = phead.InterestModifier
        nmGracePeriod.Value = phead.GracePeriod
        nmStatementDelay.Value = phead.StatementDelay
        cmbDelayType.SelectedIndex = phead.DelayType

        'soft bucket table attributes
        txtBorrower1.Text = phead.CFBorrower1
        txtBorrower2.Text = phead.CFBorrower2
        txtBorrower3.Text = phead.CFBorrower3
        txtBorrower4.Text = phead.CFBorrower4

        txtLender1.Text = phead.CFLender1
        txtLender2.Text = phead.CFLender2
        txtLender3.Text = phead.CFLender3
        txtLender4.Text = phead.CFLender4

        txtThird1.Text = phead.CFThirdParty1
        txtThird2.Text = phead.CFThirdParty2
        txtThird3.Text = phead.CFThirdParty3
        txtThird4.Text = phead.CFThirdParty4

        txtLoanCat1.Text = phead.CFLoanCategory1
        txtLoanCat2.Text = phead.CFLoanCategory2
        txtLoanCat3.Text = phead.CFLoanCategory3
        txtLoanCat4.Text = phead.CFLoanCategory4

        txtContact1.Text = phead.CFCustomerContact1
        txtContact2.Text = phead.CFCustomerContact2
        txtContact3.Text = phead.CFCustomerContact3
        txtContact4.Text = phead.CFCustomerContact4

        txtFee1.Text = phead.CFAdditionalFee1
        txtFee2.Text = phead.CFAdditionalFee2
        txtFee3.Text = phead.CFAdditionalFee3
        txtFee4.Text = phead.CFAdditionalFee4

        txtUser1.Text = phead.CFUser1
        txtUser2.Text = phead.CFUser2
        txtUser3.Text = phead.CFUser3
        txtUser4.Text = phead.CFUser4

        txtLoan1.Text = phead.CFLoan1
        txtLoan2.Text = phead.CFLoan2

        txtPayment1.Text = phead.CFPayment1
        txtPayment2.Text = phead.CFPayment2

        txtRate1.Text = phead.CFRate1
        txtRate2.Text = phead.CFRate2

        chkExtendedFields.Checked = phead.ExtendedFields
        txtNote0.Text = phead.LXNote0
        txtNote1.Text = phead.LXNote1
        txtNote2.Text = phead.LXNote2
        txtNote3.Text = phead.LXNote3
        txtNote4.Text = phead.LXNote4
        txtNote5.Text = phead.LXNote5
        txtNote6.Text = phead.LXNote6
        txtNote7.Text = phead.LXNote7
        txtNote8.Text = phead.LXNote8
        txtNote9.Text = phead.LXNote9

        'control report attributes
        chkControlReport.Checked = phead.ControlReport
        ' The dropdown items are built from the loan, payment, rate and fee label boxes, so this
        ' must run after those boxes are filled and before the SelectedIndex lines below index
        ' into the lists.
        SetcontrolDropdowns()
        ' Called directly because assigning an unchanged Checked value raises no CheckedChanged,
        ' and the enabled state would otherwise lag behind.
        chkControlReport_CheckedChanged(Nothing, Nothing)

        ' Stored fields are 1-based and combo indexes 0-based. For example, OriginationField 2
        ' gives index 1, the second payment label, and a stored 0 gives -1, meaning no selection.
        cmbOrigField.SelectedIndex = phead.OriginationField - 1
        txtOrigValue.Text = phead.OriginationValue
        txtSettlement.Text = phead.SettlementValue
        txtDefault.Text = phead.DefaultValue
        cmbDefault.SelectedIndex = phead.DefaultField - 1
        cmbDisbursement.SelectedIndex = phead.DisbursementField - 1
        cmbFeeGroup.SelectedIndex = phead.FeeGroup - 1
        cmbFeeDetail.SelectedIndex = phead.FeeDetail - 1
        txtRefinance.Text = phead.Refinance
        cmbPaymentDetail.SelectedIndex = phead.PaymentDetail - 1
    End Sub

    ''' <summary>
    ''' Writes into the same header object in place. It runs only from OK, so Revert discards any
    ''' edits made since then.
    ''' </summary>
    Private Sub WriteData()
        'main attributes
        phead.EnableMetro2 = chkMetro2.Checked
        phead.ReportSecondaryBorrowers = chkSecondaryBorrowers.Checked
        phead.PreferBorrowerCompany = rbCompany.Checked
        phead.ShowBorrowerSSN = chkShowSSN.Checked

        'save 1098 properties
        phead.Form1098AddressSource = CType(cmb1098Address.SelectedIndex, MLP2.Form1098AddressSources)
        ' The casts turn the selected positions directly into enum values, mirroring ResetForm.
        phead.Form1098MortgageDate = CType(cmb1098MortgageOrigination.SelectedIndex, MLP2.Form1098OriginationDates)
        ' If the stored ID matched nothing in ResetForm, nothing is selected and the stored ID stays.
        If Not IsNothing(cmb1098MortgageInsurance.SelectedItem) Then phead.Form1098MortgageInsuranceID = DirectCast(cmb1098MortgageInsurance.SelectedItem, NameValue).Val

        'system setup
        phead.PortNumber = nmNetworkPortNumber.Value
        phead.NetworkAutoPublish = chkNetworkAutoPublish.Checked
        phead.MaxLogins = nmMaxUsers.Value
        ' Needs an item to be selected, because Enum.Parse works on the selected item's text.
        phead.AnonymousPermission = System.Enum.Parse(GetType(MLP2.UserAuthorityTypes), cmbAnonymousPermission.SelectedItem)
        phead.AllowAnonymousAccess = chkAnonymousAccess.Checked

        'number formatting
        phead.CurrencyPrecision = nmCurrencyPrecision.Value
        phead.RatePrecision = nmInterestPrecision.Value
        phead.CurrencyCode = nmCurrencyCode.Value

        'interest defaults
        phead.InterestModifier = CByte(cmbInterestModifier.SelectedIndex)
        phead.GracePeriod = nmGracePeriod.Value
        phead.StatementDelay = nmStatementDelay.Value
        ' Stored as the raw index, the same way ResetForm reads it back.
        phead.DelayType = cmbDelayType.SelectedIndex

        'soft bucket table attributes
        phead.CFBorrower1 = txtBorrower1.Text
        phead.CFBorrower2 = txtBorrower2.Text
        phead.CFBorrower3 = txtBorrower3.Text
        phead.CFBorrower4 = txtBorrower4.Text

        phead.CFLender1 = txtLender1.Text
        phead.CFLender2 = txtLender2.Text
        phead.CFLender3 = txtLender3.Text
        phead.CFLender4 = txtLender4.Text

        phead.CFThirdParty1 = txtThird1.Text
        phead.CFThirdParty2 = txtThird2.Text
        phead.CFThirdParty3 = txtThird3.Text
        phead.CFThirdParty4 = txtThird4.Text

        phead.CFLoanCategory1 = txtLoanCat1.Text
        phead.CFLoanCategory2 = txtLoanCat2.Text
        phead.CFLoanCategory3 = txtLoanCat3.Text
        phead.CFLoanCategory4 = txtLoanCat4.Text

        phead.CFCustomerContact1 = txtContact1.Text
        phead.CFCustomerContact2 = txtContact2.Text
        phead.CFCustomerContact3 = txtContact3.Text
        phead.CFCustomerContact4 = txtContact4.Text

        phead.CFAdditionalFee1 = txtFee1.Text
        phead.CFAdditionalFee2 = txtFee2.Text
        phead.CFAdditionalFee3 = txtFee3.Text
        phead.CFAdditionalFee4 = txtFee4.Text

        phead.CFUser1 = txtUser1.Text
        phead.CFUser2 = txtUser2.Text
        phead.CFUser3 = txtUser3.Text
        phead.CFUser4 = txtUser4.Text

        phead.CFLoan1 = txtLoan1.Text
        phead.CFLoan2 = txtLoan2.Text

        phead.CFPayment1 = txtPayment1.Text
        phead.CFPayment2 = txtPayment2.Text

        phead.CFRate1 = txtRate1.Text
        phead.CFRate2 = txtRate2.Text

        phead.ExtendedFields = chkExtendedFields.Checked
        phead.LXNote0 = txtNote0.Text
        phead.LXNote1 = txtNote1.Text
        phead.LXNote2 = txtNote2.Text
        phead.LXNote3 = txtNote3.Text
        phead.LXNote4 = txtNote4.Text
        phead.LXNote5 = txtNote5.Text
        phead.LXNote6 = txtNote6.Text
        phead.LXNote7 = txtNote7.Text
        phead.LXNote8 = txtNote8.Text
        phead.LXNote9 = txtNote9.Text

        'control report attributes
        phead.ControlReport = chkControlReport.Checked
        ' Adding 1 reverses ResetForm's subtraction, so an empty selection (-1) is saved as 0. For
        ' example, the second rate label at index 1 is saved as 2.
        phead.DefaultField = cmbDefault.SelectedIndex + 1
        phead.DefaultValue = txtDefault.Text
        phead.DisbursementField = cmbDisbursement.SelectedIndex + 1
        phead.OriginationField = cmbOrigField.SelectedIndex + 1
        phead.OriginationValue = txtOrigValue.Text
        phead.SettlementValue = txtSettlement.Text
        phead.FeeGroup = cmbFeeGroup.SelectedIndex + 1
        phead.FeeDetail = cmbFeeDetail.SelectedIndex + 1
        phead.Refinance = txtRefinance.Text
        phead.PaymentDetail = cmbPaymentDetail.SelectedIndex + 1
    End Sub

    ''' <summary>
    ''' Syncs the note boxes' enabled state on load, because ResetForm's Checked assignment raises
    ''' no event when the value does not change.
    ''' </summary>
    Private Sub frmPortfolioSettings_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        chkExtendedFields_CheckedChanged(Nothing, Nothing)
    End Sub

    Private Sub chkAnonymousAccess_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkAnonymousAccess.CheckedChanged
        cmbAnonymousPermission.Enabled = chkAnonymousAccess.Checked
    End Sub

    ''' <summary>
    ''' Reloads from phead, which still holds the values from the last OK or from when the header
    ''' was set.
    ''' </summary>
    Private Sub btnRevert_Click(sender As System.Object, e As System.EventArgs) Handles btnRevert.Click
        ResetForm()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        WriteData()
    End Sub

    ''' <summary>
    ''' Index 0 is the custom entry, where the code is typed by hand. Any listed currency locks the
    ''' box and takes its code from the item's first character. SelectedIndex -1 changes nothing.
    ''' </summary>
    Private Sub cmbCurrency_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbCurrency.SelectedIndexChanged
        If cmbCurrency.SelectedIndex = 0 Then
            nmCurrencyCode.Enabled = True
        ElseIf cmbCurrency.SelectedIndex > 0 Then
            nmCurrencyCode.Enabled = False
            nmCurrencyCode.Value = AscW(cmbCurrency.Text)
        End If
    End Sub

    ''' <summary>
    ''' Handling TextChanged too refreshes the preview while the user edits. ChrW renders the
    ''' current Value as the single character shown in parentheses.
    ''' </summary>
    Private Sub nmCurrencyCode_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nmCurrencyCode.ValueChanged, nmCurrencyCode.TextChanged
        lblCurrencyDisplay.Text = "(" & ChrW(CInt(nmCurrencyCode.Value)) & ")"
    End Sub

    ''' <summary>
    ''' The ten note boxes are editable only while extended fields are on. Their text is still saved
    ''' by WriteData either way.
    ''' </summary>
    Private Sub chkExtendedFields_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkExtendedFields.CheckedChanged
        Dim isEnabled As Boolean = chkExtendedFields.Checked
        txtNote0.Enabled = isEnabled
        txtNote1.Enabled = isEnabled
        txtNote2.Enabled = isEnabled
        txtNote3.Enabled = isEnabled
        txtNote4.Enabled = isEnabled
        txtNote5.Enabled = isEnabled
        txtNote6.Enabled = isEnabled
        txtNote7.Enabled = isEnabled
        txtNote8.Enabled = isEnabled
        txtNote9.Enabled = isEnabled
    End Sub

    ''' <summary>
    ''' Only enables or disables the control-report inputs; WriteData saves their values whether or
    ''' not they are enabled.
    ''' </summary>
    Private Sub chkControlReport_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkControlReport.CheckedChanged
        Dim isEnabled As Boolean = chkControlReport.Checked
        cmbOrigField.Enabled = isEnabled
        txtOrigValue.Enabled = isEnabled
        txtSettlement.Enabled = isEnabled
        cmbDefault.Enabled = isEnabled
        txtDefault.Enabled = isEnabled
        cmbDisbursement.Enabled = isEnabled
        cmbFeeGroup.Enabled = isEnabled
        cmbFeeDetail.Enabled = isEnabled
        txtRefinance.Enabled = isEnabled
        cmbPaymentDetail.Enabled = isEnabled
    End Sub

    ''' <summary>
    ''' Rebuilding when the tab becomes visible makes the dropdowns show label text edited on other
    ''' tabs since the last build.
    ''' </summary>
    Private Sub TabPage6_Show(sender As System.Object, e As System.EventArgs) Handles TabPage6.VisibleChanged
        If TabPage6.Visible = True Then
            SetcontrolDropdowns()
        End If
    End Sub

    ''' <summary>
    ''' Each list is cleared and refilled from the current label boxes, and then its old index is
    ''' restored. Renaming a label changes what is shown, not the stored field number. An index of
    ''' -1 stays unselected, and the item counts are fixed, so a restored index always fits.
    ''' </summary>
    Private Sub SetcontrolDropdowns()
        Dim sIdx As Integer = cmbOrigField.SelectedIndex
        cmbOrigField.Items.Clear()
        cmbOrigField.Items.Add(txtPayment1.Text)
        cmbOrigField.Items.Add(txtPayment2.Text)
        cmbOrigField.SelectedIndex = sIdx

        sIdx = cmbPaymentDetail.SelectedIndex
        cmbPaymentDetail.Items.Clear()
        cmbPaymentDetail.Items.Add(txtPayment1.Text)
        cmbPaymentDetail.Items.Add(txtPayment2.Text)
        cmbPaymentDetail.SelectedIndex = sIdx

        sIdx = cmbDisbursement.SelectedIndex
        cmbDisbursement.Items.Clear()
        cmbDisbursement.Items.Add(txtLoan1.Text)
        cmbDisbursement.Items.Add(txtLoan2.Text)
        cmbDisbursement.SelectedIndex = sIdx

        sIdx = cmbDefault.SelectedIndex
        cmbDefault.Items.Clear()
        cmbDefault.Items.Add(txtRate1.Text)
        cmbDefault.Items.Add(txtRate2.Text)
        cmbDefault.SelectedIndex = sIdx

        sIdx = cmbFeeGroup.SelectedIndex
        cmbFeeGroup.Items.Clear()
        cmbFeeGroup.Items.Add(txtFee1.Text)
        cmbFeeGroup.Items.Add(txtFee2.Text)
        cmbFeeGroup.Items.Add(txtFee3.Text)
        cmbFeeGroup.Items.Add(txtFee4.Text)
        cmbFeeGroup.SelectedIndex = sIdx

        sIdx = cmbFeeDetail.SelectedIndex
        cmbFeeDetail.Items.Clear()
        cmbFeeDetail.Items.Add(txtFee1.Text)
        cmbFeeDetail.Items.Add(txtFee2.Text)
        cmbFeeDetail.Items.Add(txtFee3.Text)
        cmbFeeDetail.Items.Add(txtFee4.Text)
        cmbFeeDetail.SelectedIndex = sIdx
    End Sub

    ''' <summary>
    ''' Opens the loan-defaults dialog modally on the same header object, so anything it changes
    ''' goes straight into phead and not through WriteData.
    ''' </summary>
    Private Sub btnLoanDefaults_Click(sender As System.Object, e As System.EventArgs) Handles btnLoanDefaults.Click
        Dim ifrm As New frmLoanDefaults(phead)
        ifrm.ShowDialog()
    End Sub
End Class
