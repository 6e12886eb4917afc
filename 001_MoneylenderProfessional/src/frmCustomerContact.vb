''' <summary>
''' A form that ties a customer contact to one of a loan's up to four borrowers. Set Portfolio
''' before Loan, because the Loan setter fetches each borrower through the portfolio, fills bwr and
''' the combo box. On OK, the combo text is matched back against bwr to write the contact's name and
''' borrower ID.
''' </summary>
Public Class frmCustomerContact
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private ln As MLP2.Loan
    Private pfl As MLP2.Portfolio
    ''' <summary>
    ''' Slots 0 to 3 hold the borrowers named by the loan's Borrower1 to Borrower4 fields.
    ''' </summary>
    Private bwr(3) As MLP2.Borrower
    Private cc As MLP2.CustomerContact
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        cc.Item("CustomerName") = Me.cmbBorrower.Text
        ' Borrowers are matched by display text, checking slots in order. Text matching none of
        ' them stores BorrowerID 0, while CustomerName still keeps the typed text.
        If Me.cmbBorrower.Text = bwr(0).ToString Then
            cc.Item("BorrowerID") = bwr(0).ObjectID
        ElseIf Me.cmbBorrower.Text = bwr(1).ToString Then
            cc.Item("BorrowerID") = bwr(1).ObjectID
        ElseIf Me.cmbBorrower.Text = bwr(2).ToString Then
            cc.Item("BorrowerID") = bwr(2).ObjectID
        ElseIf Me.cmbBorrower.Text = bwr(3).ToString Then
            cc.Item("BorrowerID") = bwr(3).ObjectID
        Else
            cc.Item("BorrowerID") = 0
        End If
        ' After OK, the combo box only allows picking existing list entries.
        Me.cmbBorrower.DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    Public Property Portfolio() As MLP2.Portfolio
        Get
            Return Me.pfl
        End Get
        Set(ByVal Value As MLP2.Portfolio)
            Me.pfl = Value
        End Set
    End Property

    Public Property Loan() As MLP2.Loan
        Get
            Return Me.ln
        End Get
        Set(ByVal Value As MLP2.Loan)
            Me.ln = Value
            Me.txtLoanID.Text = Me.ln.ToString
            ' BeginUpdate and EndUpdate batch the clear and adds into one redraw.
            Me.cmbBorrower.BeginUpdate()
            Me.cmbBorrower.Items.Clear()

            ' Only positive IDs are loaded. For example, Borrower2 = 0 leaves bwr(1) unset and
            ' adds no list item.
            If Me.ln.Item("Borrower1") > 0 Then
                Me.bwr(0) = Me.pfl.LoanObject(Me.ln.Item("Borrower1"), MLP2.MLP2ObjectTypes.Borrower, True)
                Me.cmbBorrower.Items.Add(Me.bwr(0).ToString)
            End If
            If Me.ln.Item("Borrower2") > 0 Then
                Me.bwr(1) = Me.pfl.LoanObject(Me.ln.Item("Borrower2"), MLP2.MLP2ObjectTypes.Borrower, True)
                Me.cmbBorrower.Items.Add(Me.bwr(1).ToString)
            End If
            If Me.ln.Item("Borrower3") > 0 Then
                Me.bwr(2) = Me.pfl.LoanObject(Me.ln.Item("Borrower3"), MLP2.MLP2ObjectTypes.Borrower, True)
                Me.cmbBorrower.Items.Add(Me.bwr(2).ToString)
            End If
            If Me.ln.Item("Borrower4") > 0 Then
                Me.bwr(3) = Me.pfl.LoanObject(Me.ln.Item("Borrower4"), MLP2.MLP2ObjectTypes.Borrower, True)
                Me.cmbBorrower.Items.Add(Me.bwr(3).ToString)
            End If

            Me.cmbBorrower.EndUpdate()
        End Set
    End Property
End Class
