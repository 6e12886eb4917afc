' Lists the late fee settings of one loan, taken from a portfolio, and lets the user add, edit or
' delete them. LoadFees fills the list only once both Loan and Portfolio are set, and each of
' their setters calls it, so the list appears after the second assignment. Each list item's Tag
' holds its LateFee object, which CurrentFee hands to the edit and delete actions. Adding and
' editing both go through ShowFee, which opens frmLateFeeAmount and, when the user confirms,
' stores the result back in the portfolio under the fee's ObjectID. Permission hides buttons
' according to the user's authority level.
Imports Moneylender_Professional.MLP2

Public Class frmLateFees

    Private ln As Loan
    Private pfl As Portfolio

    Public Property Loan() As Loan
        Get
            Loan = ln
        End Get
        Set(value As Loan)
            ln = value
            txtLoan.Text = ln.toString
            LoadFees()
        End Set
    End Property

    Public Property Portfolio() As Portfolio
        Get
            Portfolio = pfl
        End Get
        Set(value As Portfolio)
            pfl = value
            LoadFees()
        End Set
    End Property

    ''' <summary>
    ''' Returns the fee of the first selected item, or Nothing when no item is selected.
    ''' </summary>
    Private ReadOnly Property CurrentFee() As LateFee
        Get
            If lvLateFees.SelectedItems.Count > 0 Then
                Return lvLateFees.SelectedItems(0).Tag
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' ReadOnlyNormal hides New and Edit, and any level other than Advanced hides Delete, so
    ''' ReadOnlyNormal users see none of the three buttons.
    ''' </summary>
    Public WriteOnly Property Permission() As UserAuthorityTypes
        Set(value As UserAuthorityTypes)
            If value = UserAuthorityTypes.ReadOnlyNormal Then
                btnNew.Enabled = False
                btnNew.Visible = False
                btnEdit.Enabled = False
                btnEdit.Visible = False
            End If
            If value <> UserAuthorityTypes.Advanced Then
                btnDelete.Enabled = False
                btnDelete.Visible = False
            End If
        End Set
    End Property

    Private Sub LoadFees()
        Dim lvi As ListViewItem
        Dim fees() As LoanObject

        If Not IsNothing(pfl) And Not IsNothing(ln) Then
            lvLateFees.BeginUpdate()
            lvLateFees.Items.Clear()
            ' Retrieves the LateFee records linked to this loan's ObjectID; the list is cleared
            ' and rebuilt on every call.
            fees = pfl.SortSubindexRecords(MLP2ObjectTypes.LateFee, 1, ln.ObjectID)
            ' When the array is empty, GetUpperBound returns -1, so the loop does not run and the
            ' list stays empty.
            For i = 0 To fees.GetUpperBound(0)
                lvi = New ListViewItem(fees(i).toString)
                lvi.Tag = fees(i)
                lvi.ImageIndex = 0
                lvLateFees.Items.Add(lvi)
            Next
            lvLateFees.EndUpdate()
        End If
    End Sub

    Private Sub EnableForm()
        Dim bEnable As Boolean

        If lvLateFees.SelectedItems.Count > 0 Then
            bEnable = True
        Else
            bEnable = False
        End If
        btnEdit.Enabled = bEnable
        btnDelete.Enabled = bEnable
    End Sub

    ''' <summary>
    ''' Returns True only when the dialog closes with OK, after the edited fee has been saved and
    ''' the list reloaded.
    ''' </summary>
    Private Function ShowFee(ByVal fee As LateFee) As Boolean
        ShowFee = False
        Using dlg As New frmLateFeeAmount()
            dlg.Loan = Me.ln
            dlg.Portfolio = Me.pfl
            dlg.LateFee = fee
            ' Prevents choosing an effective date earlier than the loan's open date.
            dlg.MinDate = ln("OpenDate")
            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                pfl.LoanObject(fee.ObjectID, MLP2ObjectTypes.LateFee) = dlg.LateFee
                LoadFees()
                ShowFee = True
            End If
        End Using
    End Function

    Private Sub btnNew_Click(sender As System.Object, e As System.EventArgs) Handles btnNew.Click
        ' A new fee is saved only if the dialog is confirmed; the Boolean result is not used here.
        ShowFee(ln.NewLateFee)
    End Sub

    Private Sub btnEdit_Click(sender As System.Object, e As System.EventArgs) Handles btnEdit.Click, lvLateFees.DoubleClick
        If Not IsNothing(CurrentFee) Then ShowFee(CurrentFee)
    End Sub

    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        If IsNothing(CurrentFee) Then Exit Sub
        If MsgBox("Are you sure you want to delete the " & CurrentFee.toString & " late fee setting?", MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
            pfl.DeleteObject(CurrentFee.ObjectID, MLP2ObjectTypes.LateFee)
            LoadFees()
            ' The reload leaves nothing selected, so calling the selection handler updates the
            ' Edit and Delete buttons to match.
            lvPayments_SelectedIndexChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Although the name mentions payments, this handles selection changes in the late fee list.
    ''' </summary>
    Private Sub lvPayments_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lvLateFees.SelectedIndexChanged
        EnableForm()
    End Sub

End Class
