' Lets the user merge the values of one custom field across a portfolio's records. Picking an
' object type sets currentType and fills cmbField with that type's custom field labels from the
' portfolio header. Picking a field lists the field's distinct values in both list boxes.
' Selecting values in ListBox1 and then clicking a value in ListBox2 rewrites every matching
' record to the clicked value, stores each record back in the portfolio and relists. Portfolio
' must be assigned before a type is picked.
Imports Moneylender_Professional.MLP2

Partial Public Class frmCustomAggregator

    Private pfl As Portfolio
    ''' <summary>
    ''' Set only by the type handler and read by ResetValues and ListBox2_Click, so a type must be
    ''' picked before a field.
    ''' </summary>
    Private currentType As MLP2ObjectTypes

    Public Property Portfolio() As Portfolio
        Get
            Return pfl
        End Get
        Set(ByVal Value As Portfolio)
            pfl = Value
        End Set
    End Property

    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        cmbField.BeginUpdate()
        cmbField.Items.Clear()
        Dim phH As PortfolioHeader = pfl.phHeader
        ' Item order equals field number, so index 0 becomes "Custom1" later. "Charge" maps to
        ' AdditionalFee; any other text leaves cmbField empty and currentType unchanged.
        Select Case cmbType.SelectedItem
            Case "Loan"
                currentType = MLP2ObjectTypes.Loan
                cmbField.Items.Add(phH.CFLoan1)
                cmbField.Items.Add(phH.CFLoan2)
            Case "Payment"
                currentType = MLP2ObjectTypes.Payment
                cmbField.Items.Add(phH.CFPayment1)
                cmbField.Items.Add(phH.CFPayment2)
            Case "Borrower"
                currentType = MLP2ObjectTypes.Borrower
                cmbField.Items.Add(phH.CFBorrower1)
                cmbField.Items.Add(phH.CFBorrower2)
                cmbField.Items.Add(phH.CFBorrower3)
                cmbField.Items.Add(phH.CFBorrower4)
            Case "Lender"
                currentType = MLP2ObjectTypes.Lender
                cmbField.Items.Add(phH.CFLender1)
                cmbField.Items.Add(phH.CFLender2)
                cmbField.Items.Add(phH.CFLender3)
                cmbField.Items.Add(phH.CFLender4)
            Case "Rate"
                currentType = MLP2ObjectTypes.Rate
                cmbField.Items.Add(phH.CFRate1)
                cmbField.Items.Add(phH.CFRate2)
            Case "Charge"
                currentType = MLP2ObjectTypes.AdditionalFee
                cmbField.Items.Add(phH.CFAdditionalFee1)
                cmbField.Items.Add(phH.CFAdditionalFee2)
                cmbField.Items.Add(phH.CFAdditionalFee3)
                cmbField.Items.Add(phH.CFAdditionalFee4)
            Case "ThirdParty"
                currentType = MLP2ObjectTypes.ThirdParty
                cmbField.Items.Add(phH.CFThirdParty1)
                cmbField.Items.Add(phH.CFThirdParty2)
                cmbField.Items.Add(phH.CFThirdParty3)
                cmbField.Items.Add(phH.CFThirdParty4)
        End Select
        cmbField.EndUpdate()
    End Sub

    Private Sub cmbField_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbField.SelectedIndexChanged
        ResetValues()
    End Sub

    ''' <summary>
    ''' Both list boxes get the same distinct values, in first-seen record order.
    ''' </summary>
    Private Sub ResetValues()
        Cursor = Cursors.WaitCursor
        Dim theRecords() As LoanObject = pfl.SortRecords(currentType)
        Dim listC As New ArrayList
        ' + binds tighter than &, so SelectedIndex 1 gives "Custom" & 2, which is "Custom2".
        Dim custField As String = "Custom" & cmbField.SelectedIndex + 1
        For i As Integer = 0 To theRecords.Length - 1
            ' ArrayList.Contains compares with Equals, so a value shared by many records is listed
            ' once.
            If listC.Contains(theRecords(i).Item(custField)) = False Then
                listC.Add(theRecords(i).Item(custField))
            End If
        Next
        ListBox1.Items.Clear()
        ListBox1.Items.AddRange(listC.ToArray)
        ListBox2.Items.Clear()
        ListBox2.Items.AddRange(listC.ToArray)
        Cursor = Cursors.Default
    End Sub

    Private Sub ListBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.Click
        ' Needs a target value in ListBox2 and at least one source value in ListBox1; otherwise
        ' the click does nothing.
        If ListBox2.SelectedIndex >= 0 And ListBox1.SelectedItems.Count > 0 Then
            Cursor = Cursors.WaitCursor
            ' The user's sound setting is held off during the writes, restored afterwards, and
            ' then one SaveBeep follows.
            Dim sndHolder As Boolean = Config.PlaySounds
            Config.PlaySounds = False
            Dim newVal As String = ListBox2.SelectedItem
            Dim theRecords() As LoanObject = pfl.SortRecords(currentType)
            Dim listC As New ArrayList
            Dim custField As String = "Custom" & cmbField.SelectedIndex + 1
            For i As Integer = 0 To theRecords.Length - 1
                ' A record already holding the target value is rewritten with the same value if
                ' that value is also selected in ListBox1.
                If ListBox1.SelectedItems.Contains(theRecords(i).Item(custField)) Then
                    theRecords(i).Item(custField) = newVal
                    pfl.LoanObject(theRecords(i).ObjectID, theRecords(i).ObjectType, True) = theRecords(i)
                End If
            Next
            ' Relisting makes the merged values collapse into the single target entry.
            ResetValues()
            Config.PlaySounds = sndHolder
            SoundClass.SaveBeep()
            Cursor = Cursors.Default
        End If

    End Sub

End Class
