''' <summary>
''' Lists the additional fees that belong to one loan in a portfolio and lets the user add, edit or
''' delete them. The Loan and Portfolio setters each call LoadFees, which only fills the list once
''' both are set, so they can be assigned in either order. Each list item's Tag holds its fee
''' object, and CurrentFee reads it back from the first selected item. New and edited fees go
''' through a modal fee dialog and are written back into the portfolio only when it returns OK.
''' Deleting a fee removes it from the portfolio and from the list without a reload.
''' </summary>
Public Class frmManageFees

#Region "Global Variables"

    Dim ln As MLP2.Loan
    Dim pfl As MLP2.Portfolio

    Private ReadOnly Property CurrentFee() As MLP2.AdditionalFee
        Get
            ' Only the first selected item counts; with no selection this returns Nothing.
            If lv.SelectedItems.Count > 0 Then
                CurrentFee = lv.SelectedItems(0).Tag
            Else
                CurrentFee = Nothing
            End If
        End Get
    End Property

#End Region

#Region "Class Properties"

    Property Loan() As MLP2.Loan
        Get
            Return ln
        End Get
        Set(ByVal Value As MLP2.Loan)
            ln = Value
            txtLoan.Text = ln.ToString
            LoadFees()
        End Set
    End Property

    Property Portfolio() As MLP2.Portfolio
        Get
            Return pfl
        End Get
        Set(ByVal Value As MLP2.Portfolio)
            pfl = Value
            LoadFees()
        End Set
    End Property

#End Region

#Region "Class Methods"

    Private Sub LoadFees()
        ' Load is skipped until both the portfolio and the loan are known.
        If Not IsNothing(pfl) And Not IsNothing(ln) Then
            Dim vAdditionalFees() As MLP2.LoanObject
            Dim liTemp As ListViewItem

            lv.BeginUpdate()
            lv.Items.Clear()

            ' Fetches only the fee records linked to this loan's ObjectID.
            vAdditionalFees = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.AdditionalFee, 2, ln.ObjectID)

            ' An empty result has an upper bound of -1, so the loop does not run and the list
            ' stays empty.
            For i = 0 To vAdditionalFees.GetUpperBound(0)
                liTemp = New ListViewItem(vAdditionalFees(i).ToString)
                liTemp.Tag = vAdditionalFees(i)
                liTemp.ImageIndex = 0
                lv.Items.Add(liTemp)
            Next i

            lv.EndUpdate()

            ' Clearing the list drops any selection, so Edit and Delete become disabled here.
            EnableForm()
        End If
    End Sub

    Private Sub EnableForm()
        Dim lbEnabled As Boolean
        If lv.SelectedItems.Count > 0 Then
            lbEnabled = True
        Else
            lbEnabled = False
        End If
        btnEdit.Enabled = lbEnabled
        btnDelete.Enabled = lbEnabled
    End Sub

    Private Sub ShowFee(ByVal af As MLP2.AdditionalFee)
        Dim dlg As New frmAdditionalFee()
        With dlg
            .Portfolio = pfl
            .Loan = ln
            .AdditionalFee = af

            ' The dialog edits af in place, so on OK that same object is stored in the portfolio;
            ' on Cancel nothing is written.
            If .ShowDialog() = DialogResult.OK Then
                pfl.LoanObject(af.ObjectID, af.ObjectType, True) = af
                LoadFees()
            End If
        End With
    End Sub

#End Region

#Region "Event Handlers"

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ShowFee(New MLP2.AdditionalFee(0, 0))
    End Sub

    ''' <summary>
    ''' Double-clicking the list also routes here; the null check covers a double-click with nothing
    ''' selected.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click, lv.DoubleClick
        If Not IsNothing(CurrentFee) Then
            ShowFee(CurrentFee)
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Delete is only enabled while an item is selected, so CurrentFee and SelectedItems(0)
        ' refer to the same fee.
        pfl.DeleteObject(CurrentFee.ObjectID, MLP2.MLP2ObjectTypes.AdditionalFee)
        lv.SelectedItems(0).Remove()
    End Sub

    Private Sub lv_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lv.SelectedIndexChanged
        EnableForm()
    End Sub

#End Region

End Class
