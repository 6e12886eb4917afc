''' <summary>
''' Lists a loan's rate records from a portfolio, headed by a fixed line showing the loan's initial
''' rate, and lets the user add, edit or delete them. Setting Loan or Portfolio, in either order,
''' triggers a reload, which does nothing until both are set. New and edited rates go through a
''' frmRate dialog. Each change is written back to the portfolio and the list is rebuilt.
''' </summary>
Public Class frmManageRates
    Inherits System.Windows.Forms.Form

    Private ln As MLP2.Loan
    Private pfl As MLP2.Portfolio
    Public Property Loan() As MLP2.Loan
        Get
            Loan = ln
        End Get
        Set(ByVal Value As MLP2.Loan)
            ln = Value
            txtLoan.Text = ln.ToString
            LoadRates()
        End Set
    End Property
    Public Property Portfolio() As MLP2.Portfolio
        Get
            Portfolio = pfl
        End Get
        Set(ByVal Value As MLP2.Portfolio)
            pfl = Value
            LoadRates()
        End Set
    End Property
    Private Sub LoadRates()
        ' Either property can be assigned first, so the list is only built once both the loan and
        ' the portfolio are known.
        If Not IsNothing(ln) And Not IsNothing(pfl) Then
            lv.BeginUpdate()
            lv.Items.Clear()
            Dim lvi As New ListViewItem("Initial Rate: " & FormatNumber(ln("InitialRate"), MLP2.Config.RatePrecision, , , ) & "%")
            ' The initial-rate line carries no Rate in its Tag, so selecting it leaves CurrentRate
            ' as Nothing and keeps Edit and Delete disabled.
            lvi.Tag = Nothing
            lv.Items.Add(lvi)
            Dim rt As MLP2.LoanObject()

            ' Only the Rate records filed under this loan's ObjectID are listed, in the order the
            ' portfolio returns them.
            rt = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Rate, 1, ln.ObjectID)
            Dim k As Int32
            For k = 0 To rt.GetUpperBound(0)
                lvi = New ListViewItem(rt(k).ToString)
                lvi.Tag = rt(k)
                lvi.ImageIndex = 0
                lv.Items.Add(lvi)
            Next

            lv.EndUpdate()
            EnableButtons()
        End If
    End Sub
    Private ReadOnly Property CurrentRate() As MLP2.Rate
        Get
            If lv.SelectedItems.Count > 0 Then
                CurrentRate = lv.SelectedItems(0).Tag
            Else
                CurrentRate = Nothing
            End If
        End Get
    End Property
    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ' A rate obtained from the loan goes through the same dialog and save path as an edited
        ' one.
        Call ShowRate(ln.NewRate)
    End Sub
    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim rt As MLP2.Rate = CurrentRate
        Call ShowRate(rt)
    End Sub
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        pfl.DeleteObject(CurrentRate.ObjectID, MLP2.MLP2ObjectTypes.Rate)
        LoadRates()
    End Sub
    Private Sub lv_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lv.SelectedIndexChanged
        EnableButtons()
    End Sub
    Private Sub EnableButtons()
        Dim b As Boolean = False
        If Not IsNothing(CurrentRate) Then
            b = True
        End If
        btnEdit.Enabled = b
        btnDelete.Enabled = b
    End Sub
    Private Sub ShowRate(ByRef rt As MLP2.Rate)
        Dim frm As New frmRate
        frm.Loan = ln
        frm.Rate = rt
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Stores the rate back into the portfolio under its ObjectID; if the dialog is
            ' cancelled, nothing is written.
            Portfolio.LoanObject(rt.ObjectID, MLP2.MLP2ObjectTypes.Rate, True) = rt
            LoadRates()
        End If
        frm.Dispose()
    End Sub
End Class
