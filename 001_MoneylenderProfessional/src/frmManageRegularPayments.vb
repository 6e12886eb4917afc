''' <summary>
''' Lists the regular-payment records a portfolio holds for one loan. It lets the user add or edit
''' them through a frmRegularPayment dialog, and delete them after a confirmation box. Loan and
''' Portfolio may be set in either order; each setter rebuilds the list, but the rebuild only
''' happens once both exist. Each change is written straight to the portfolio and the list is
''' rebuilt. Closing the form calls the portfolio's loan calculation for this loan's ObjectID.
''' </summary>
Public Class frmManageRegularPayments
    Inherits System.Windows.Forms.Form

    Private ln As MLP2.Loan
    Private pfl As MLP2.Portfolio
    Public Property Loan() As MLP2.Loan
        Get
            Loan = ln
        End Get
        Set(ByVal Value As MLP2.Loan)
            ln = Value
            lblLoan.Text = ln.ToString
            RefreshForm()
        End Set
    End Property
    Public Property Portfolio() As MLP2.Portfolio
        Get
            Portfolio = pfl
        End Get
        Set(ByVal Value As MLP2.Portfolio)
            pfl = Value
            RefreshForm()
        End Set
    End Property
    Private Sub RefreshForm()
        ' Load Regular Payments 
        If Not IsNothing(ln) And Not IsNothing(pfl) Then
            lvRegPmts.BeginUpdate()
            lvRegPmts.Items.Clear()
            ' Only regular-payment records filed under this loan's ObjectID come back. Each list
            ' item keeps its record in Tag, where edit and delete read it.
            Dim RegPmts() As MLP2.LoanObject = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.RegularPayment, 1, ln.ObjectID)
            Dim j As Int32
            For j = 0 To UBound(RegPmts)
                Dim lvi As New ListViewItem(RegPmts(j).ToString)
                lvi.Tag = RegPmts(j)
                lvi.ImageIndex = 0
                lvRegPmts.Items.Add(lvi)
            Next
            lvRegPmts.EndUpdate()
            ' Calling the selection handler directly resets Edit and Delete, which end up disabled
            ' because Clear leaves no item selected.
            lvRegPmts_SelectedIndexChanged(Nothing, Nothing)
        End If
    End Sub
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim frmRegularPayment As New frmRegularPayment
        frmRegularPayment.Owner = Me
        frmRegularPayment.Portfolio = pfl
        frmRegularPayment.Loan = ln
        If frmRegularPayment.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Nothing is passed as the key here, whereas the edit path passes the payment's own
            ' ObjectID.
            pfl.LoanObject(Nothing, MLP2.MLP2ObjectTypes.RegularPayment, True) = frmRegularPayment.RegularPayment
            Call RefreshForm()
        End If
    End Sub
    ''' <summary>
    ''' Bound to Click as well as SelectedIndexChanged; the buttons are enabled only while at least
    ''' one item is selected.
    ''' </summary>
    Private Sub lvRegPmts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvRegPmts.Click, lvRegPmts.SelectedIndexChanged
        '  enable/disable edit/delete
        Dim blnEnabled As Boolean = False
        If lvRegPmts.SelectedIndices.Count > 0 Then blnEnabled = True
        btnEdit.Enabled = blnEnabled
        btnDelete.Enabled = blnEnabled
    End Sub
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim frmRegularPayment As New frmRegularPayment
        frmRegularPayment.Owner = Me
        frmRegularPayment.Portfolio = pfl
        frmRegularPayment.Loan = ln
        ' Edit is only enabled while an item is selected, so SelectedItems(0) exists here.
        frmRegularPayment.RegularPayment = DirectCast(lvRegPmts.SelectedItems(0).Tag, MLP2.RegularPayment)
        If frmRegularPayment.ShowDialog = Windows.Forms.DialogResult.OK Then
            pfl.LoanObject(frmRegularPayment.RegularPayment.ObjectID, MLP2.MLP2ObjectTypes.RegularPayment, True) = frmRegularPayment.RegularPayment
            Call RefreshForm()
        End If
    End Sub
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' The prompt names the record through its ToString, and nothing is deleted unless the user
        ' answers Yes.
        If MsgBox("Are you sure you want to permanently delete " & lvRegPmts.SelectedItems(0).Tag.ToString & "?", MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
            pfl.DeleteObject(lvRegPmts.SelectedItems(0).Tag.ObjectID, MLP2.MLP2ObjectTypes.RegularPayment)
            Call RefreshForm()
        End If
    End Sub
    Private Sub frmManageRegularPayments_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Runs on every close, whether or not any payment was changed.
        pfl.CalculateLoan(ln.ObjectID)
    End Sub
End Class
