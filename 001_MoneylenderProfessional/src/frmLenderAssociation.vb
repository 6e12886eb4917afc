' Edits one lender's share in a loan. The Portfolio property must be set before
' LenderAssociation2, because assigning the association fills the controls and looks up its loan
' and lender in that portfolio. The Loan property limits both date pickers to the loan's open and
' maturation dates. Changing the percentage or start date recomputes the price paid from a cached
' amortization table when automatic pricing is checked. Save copies the controls back into the
' association, and Revert reloads them from it.
Option Explicit On

Imports Moneylender_Professional.MLP2
Public Class frmLenderAssociation
    Private la As LenderAssociation2    ' Holds reference to the LenderAssociation2 object being displayed.
    Private pfl As Portfolio            ' Holds reference to the Portfolio the loan belongs to.
    Private amt As Object()             ' Amortization table. Loaded on first pass unless the loan is variable.
    Public Property LenderAssociation2() As LenderAssociation2 
        Get
            Return la
        End Get
        Set(ByVal value As LenderAssociation2)
            la = value
            ' Every assignment refreshes all controls from the association's current fields.
            UpdateForm()
        End Set
    End Property

    Public WriteOnly Property Loan() As Loan
        Set(ByVal value As Loan)
            dtBegins.MinDate = CDate(value("OpenDate"))
            dtEnds.MinDate = CDate(value("OpenDate"))
            dtBegins.MaxDate = CDate(value("MaturationDate"))
            dtEnds.MaxDate = CDate(value("MaturationDate"))
        End Set
    End Property
    Public WriteOnly Property Portfolio() As Portfolio
        Set(ByVal value As Portfolio)
            pfl = value
        End Set
    End Property
    
    Private Sub UpdateForm()
        ' The Tag keeps the Loan object, which ComputePricePaid and btnSave_Click read later.
        lblLoan.Tag = pfl.LoanObject(CLng(la("LoanID")), Moneylender_Professional.MLP2.MLP2ObjectTypes.Loan, True)
        lblLoan.Text = CType(lblLoan.Tag, Moneylender_Professional.MLP2.Loan).ToString
        ' A LenderID of zero or less means no lender is chosen yet. A failed lookup leaves the Tag
        ' empty, so Save stays disabled either way.
        If la("LenderID") > 0 Then
            Try
                lblLender.Tag = pfl.LoanObject(CLng(la("LenderID")), Moneylender_Professional.MLP2.MLP2ObjectTypes.Lender, True)
                lblLender.Text = CType(lblLender.Tag, Moneylender_Professional.MLP2.Lender).ToString
            Catch ex As Exception
                lblLender.Tag = Nothing
                lblLender.Text = "Missing lender..."
            End Try
        Else
            lblLender.Tag = Nothing
            lblLender.Text = "Select Lender..."
        End If
        nmPercent.Value = CDec(la("PercentInterest"))
        dtBegins.Value = CDate(la("AssociatedDate"))
        dtEnds.Value = CDate(la("DissociatedDate"))
        btnSave.Enabled = Not lblLender.Tag Is Nothing
        ' A stored price of zero is taken to mean the price should be computed automatically.
        If la("PricePaid") = 0 Then
            chkAuto.Checked = True
        Else
            chkAuto.Checked = False
        End If
        nmPaid.Value = CDec(la("PricePaid"))
    End Sub

    Private Sub btnLender_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLender.Click
        Dim frm As New frmManageLenders
        frm.FormMode = FormModes.ReturnValue
        frm.Portfolio = pfl
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            lblLender.Tag = frm.SelectedLender
            lblLender.Text = frm.SelectedLender.ToString
        End If
        frm.Dispose()
        btnSave.Enabled = Not lblLender.Tag Is Nothing
    End Sub

    Private Sub btnRevert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRevert.Click
        UpdateForm()
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        ' Both Tags are read late-bound, and Save only changes the association object in memory.
        la("LoanID") = lblLoan.Tag.ObjectID
        la("LenderID") = lblLender.Tag.ObjectID
        la("PercentInterest") = nmPercent.Value
        la("AssociatedDate") = dtBegins.Value.Date
        la("DissociatedDate") = dtEnds.Value.Date
        la("PricePaid") = nmPaid.Value
    End Sub

    Private Sub nmPercent_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nmPercent.ValueChanged, dtBegins.ValueChanged
        ComputePricePaid()
    End Sub

    Private Sub ComputePricePaid()
        If Not IsNothing(lblLoan.Tag) Then      ' Is there a Loan object?
            ' Variable loans are never amortized, so amt stays Nothing and automatic pricing does
            ' nothing for them. Other loans build the table once per form.
            If amt Is Nothing And lblLoan.Tag("LoanType") <> LoanTypes.Variable Then
                amt = LoanCalculator.Amortize(New ComputePackage(pfl, CType(lblLoan.Tag, Loan)), False)
            End If
            If (Not amt Is Nothing And chkAuto.Checked) Then
                ' amt(0) holds dates and amt(1) the matching values. Every row dated on or before
                ' the start date overwrites nmPaid, so the last such row wins. For example, 25
                ' percent and a value of 10000 gives 2500.
                For l = 0 To UBound(amt(0))
                    If amt(0)(l) <= dtBegins.Value Then
                        nmPaid.Value = Math.Round(nmPercent.Value / 100 * amt(1)(l))
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub nmPercent_Leave(sender As Object, e As EventArgs) Handles nmPercent.Leave
        nmPercent.Value = nmPercent.Value
    End Sub

    Private Sub nmPercent_Enter(sender As Object, e As EventArgs) Handles nmPercent.Enter
        ' The whole text is selected on entry so typing replaces it.
        nmPercent.Select(0, Len(sender.text))
    End Sub
End Class
