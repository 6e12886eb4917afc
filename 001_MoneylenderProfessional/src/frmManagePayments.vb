Imports Moneylender_Professional.MLP2

Public Class frmManagePayments

    'this is the class that lists all the payments associated with a particular loan and will allow
    'the user to create or modify existing payments.
    ' Portfolio class object
    Private pfl As Portfolio
    'the current loan
    Private ln As Loan
    ''' <summary>Gets or sets the loan that will be shown for payment management.  The details of the loan will be stored 
    '''          in a seperate textbox on the form. All payments attached to this loan will be listed in a listview.</summary>
    Public Overloads Property Loan() As Loan
        Get
            Return ln
        End Get
        Set(ByVal Value As Loan)
            ln = Value
            'display the payment loan identification in the textbox
            txtLoan.Text = ln.ToString
            Me.LoadPayments()   'load the payments associated with this loan in the form.
        End Set
    End Property
    ''' <summary>Gets or sets the portfolio object that will be used to read payments and loans for a particular portfolio.
    ''' </summary>
    ''' <remarks >When set, the payments associated with the current loan will be loaded onto the listview</remarks>
    Public Overloads Property Portfolio() As Portfolio
        Get
            Return pfl
        End Get
        Set(ByVal Value As Portfolio)
            pfl = Value
            Me.LoadPayments()   'load the payments associated with this loan
        End Set
    End Property
    Private ReadOnly Property CurrentPayment() As Payment
        Get
            'return the currently selected payment
            If Me.lvPayments.SelectedItems.Count > 0 Then
                ' With several items selected, only the first is returned.
                Return CType(Me.lvPayments.SelectedItems.Item(0).Tag, Payment)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' This only disables and hides buttons, never re-enables them; ReadOnlyNormal hides New and
    ''' Edit, and every level but Advanced hides Delete.
    ''' </summary>
    Public WriteOnly Property Permission() As UserAuthorityTypes
        Set(ByVal Value As UserAuthorityTypes)
            'enable/disable controls on dialog based on the user's permission to modify payments
            If Value = UserAuthorityTypes.ReadOnlyNormal Then  'user can not add or modify payments
                Me.btnNew.Enabled = False
                Me.btnNew.Visible = False
                Me.btnEdit.Enabled = False
                Me.btnEdit.Visible = False
            End If

            If Not Value = UserAuthorityTypes.Advanced Then 'user can not delete payments
                Me.btnDelete.Enabled = False
                Me.btnDelete.Visible = False
            End If
        End Set
    End Property
#Region " Methods "
    Private Sub LoadPayments()
        'load all payment information into the listview
        If Not IsNothing(pfl) And Not IsNothing(ln) Then
            ' Repainting is suspended while the list is cleared and rebuilt, and resumed after the
            ' loop.
            Me.lvPayments.BeginUpdate()
            Me.lvPayments.Items.Clear() 'clear existing entries
            ' Only payments whose LoanID equals this loan's ObjectID are returned; an empty result
            ' leaves the list blank.
            Dim pmtHdls() As LoanObject = pfl.SortSubindexRecords(MLP2ObjectTypes.Payment, 1, ln.ObjectID)
            For i As Integer = 0 To pmtHdls.GetUpperBound(0)
                Dim lvItem As New ListViewItem
                lvItem.Text = pmtHdls(i).ToString 'set the text to be shown
                If Config.ManagePaymentNotes And Len(pmtHdls(i)("Description")) > 0 Then
                    lvItem.Text &= " " & "(" & pmtHdls(i)("Description") & ")"  'include the payment description if enabled
                End If
                ' CurrentPayment and the delete handler cast this Tag back to Payment, so it must
                ' hold the payment object.
                lvItem.Tag = pmtHdls(i) 'store a reference to the actual payment object
                ' A payment counts as late when the days from DateApplied to DateReceived exceed
                ' the loan's grace period and the late fee was not waived; with a grace period of
                ' 10, received 11 days after applied is late, 10 days is not.
                Dim isLate As Boolean = (DateDiff(DateInterval.Day, CDate(pmtHdls(i)("DateApplied")), CDate(pmtHdls(i)("DateReceived"))) > ln.GracePeriod) And Not pmtHdls(i)("LateFeeWaived")
                ' The payment type is read from the PrincipalOnly field; a type not listed here
                ' leaves the item with no icon, and deferral markers and adjustments never get a
                ' late icon.
                Select Case CType(pmtHdls(i)("PrincipalOnly"), PaymentTypes)
                    Case PaymentTypes.Regular_Payment   'regular payment
                        If isLate Then
                            lvItem.ImageIndex = 1
                        Else
                            lvItem.ImageIndex = 0   'regular payment icon
                        End If
                    Case PaymentTypes.Principal_Payment 'principal-only payment
                        If isLate Then
                            lvItem.ImageIndex = 4
                        Else
                            lvItem.ImageIndex = 2   'principal-only payment icon
                        End If
                    Case PaymentTypes.Interest_Only_Payment 'interest-only payment
                        If isLate Then
                            lvItem.ImageIndex = 5
                        Else
                            lvItem.ImageIndex = 3   'interest-only payment icon
                        End If
                    Case PaymentTypes.Deferral_Marker   'payment deferral marker
                        lvItem.ImageIndex = 9   'deferral marker
                    Case PaymentTypes.Principal_Disbursal_Or_Adjustment 'a principal disbursal/adjustment
                        lvItem.ImageIndex = 6   'principal-adjustment icon
                    Case PaymentTypes.Amount_Due_Adjustment 'a payment adjustment
                        lvItem.ImageIndex = 7   'payment-adjustment icon
                    Case PaymentTypes.Interest_Adjustment  'an interest adjustment
                        lvItem.ImageIndex = 8   'interest-adjustment icon
                End Select
                Me.lvPayments.Items.Add(lvItem)
            Next i
            Me.lvPayments.EndUpdate()
        End If
    End Sub
    ''' <summary>
    ''' Edit and Delete are enabled only while something is selected; a button hidden by Permission
    ''' stays hidden.
    ''' </summary>
    Private Sub EnableForm()
        Dim isEnabled As Boolean
        If Me.lvPayments.SelectedItems.Count > 0 Then
            isEnabled = True
        Else
            isEnabled = False
        End If
        Me.btnEdit.Enabled = isEnabled
        Me.btnDelete.Enabled = isEnabled
    End Sub
    Private Function ShowPayment(ByVal pmt As Payment) As Boolean
        'this function shows the existing payment in the Payment dialog and saves any changes to the payment if the
        'user clicks OK.  If the user clicks Cancel, then changes are not allowed (Function returns 'False').
        Dim wasSaved As Boolean = False
        Dim frm As New frmPayments
        frm.RegularPayments = pfl.sortSubindexRecords(MLP2ObjectTypes.RegularPayment, 1, ln.ObjectID)
        frm.Loan = Me.ln
        frm.Payment = pmt
        frm.MinDate = ln("OpenDate")
        frm.CurrencyPrecision = Config.CurrencyPrecision
        frm.CurrencyCharacter = Config.CurrencyChar
        frm.Custom1 = pfl.CustomField(MLP2ObjectTypes.Payment, 1)
        frm.Custom2 = pfl.CustomField(MLP2ObjectTypes.Payment, 2)
        If frm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            'save the edited payment object
            pfl.LoanObject(pmt.ObjectID, MLP2ObjectTypes.Payment, True) = frm.Payment
            Me.LoadPayments()
            wasSaved = True
        End If
        Return wasSaved
    End Function
#End Region
#Region " Event Handlers "
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        'this subroutine shows the add payment dialog so that a new payment can be created
        If Me.ShowPayment(ln.NewPayment) Then
            'calculate the loan's payment schedule only if a new payment was saved
            pfl.CalculateLoan(ln.ObjectID)
        End If
    End Sub
    ''' <summary>
    ''' Double-clicking a list item opens the same edit dialog.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click, lvPayments.DoubleClick

        'this subroutine shows the edit payment dialog so that an existing payment can be edited
        If Not IsNothing(Me.CurrentPayment) AndAlso Me.ShowPayment(Me.CurrentPayment) Then
            pfl.CalculateLoan(ln.ObjectID)  'recalculate the loan's payment schedule only if the payment was saved
        End If
    End Sub
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        'this subroutine is used to delete a payment from the portfolio
        If IsNothing(Me.CurrentPayment) Then Exit Sub
        If Me.lvPayments.SelectedItems.Count > 1 Then
            If MsgBox("Are you sure you want to delete these " & lvPayments.SelectedItems.Count & " payments?", MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                Dim pmt As Payment
                ' The list is not rebuilt until after this loop, so the selection stays intact
                ' while payments are deleted.
                For i As Integer = 0 To Me.lvPayments.SelectedItems.Count - 1
                    pmt = CType(Me.lvPayments.SelectedItems.Item(i).Tag, Payment)
                    pfl.DeleteObject(pmt.ObjectID, MLP2ObjectTypes.Payment)
                Next i
                ' The loan is recalculated once, after all selected payments are gone.
                pfl.CalculateLoan(ln.ObjectID)
                Me.LoadPayments()   're-adjust the list
                ' Reloading leaves nothing selected, so the button states are refreshed here.
                Me.lvPayments_selectedIndexChanged(sender, e)
            End If
        ElseIf MsgBox("Are you sure you want to delete the " & FormatDateTime(CurrentPayment("DateApplied"), DateFormat.ShortDate) & " payment for " & Config.CurrencyChar & FormatNumber(CurrentPayment("Amount"), Config.CurrencyPrecision) & "?", MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
            pfl.DeleteObject(Me.CurrentPayment.ObjectID, MLP2ObjectTypes.Payment)
            pfl.CalculateLoan(ln.ObjectID)
            Me.LoadPayments()   're-adjust the list
            Me.lvPayments_selectedIndexChanged(sender, e)
        End If
    End Sub
    Private Sub lvPayments_selectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvPayments.SelectedIndexChanged
        Me.EnableForm()
    End Sub
#End Region
End Class
