''' <summary>
''' Shows the lender associations of one loan and lets them be added, edited or removed through
''' frmLenderAssociation. Portfolio must be set before Loan, because the Loan setter calls
''' UpdateForm, and UpdateForm queries pfl using the loan's ObjectID. Each list item keeps its
''' association in Tag, and the edit and delete buttons act on the selected item's Tag. When the
''' form closes, every association's DiscountRatio is set to -1 and the loan balance is recomputed
''' with sounds muted. Each association is then saved back to the portfolio.
''' </summary>
Public Class frmMultipleLenders

    Private ln As MLP2.Loan
    Private pfl As MLP2.Portfolio

#Region "Properties and Locals"

    Public Property Portfolio() As MLP2.Portfolio
        Get
            Return pfl
        End Get
        Set(ByVal Value As MLP2.Portfolio)
            pfl = Value
        End Set
    End Property

    Public Property Loan() As MLP2.Loan
        Get
            Return ln
        End Get
        Set(ByVal Value As MLP2.Loan)
            ln = Value
            UpdateForm()
        End Set
    End Property

    ''' <summary>
    ''' Holds the associations of the current loan as UpdateForm last read them. The Closed handler
    ''' uses its own local array instead of this one.
    ''' </summary>
    Private las() As MLP2.LoanObject

#End Region

#Region "Button Handlers"

    Private Sub btnNew_Click(ByVal sender As System.Object, _
         ByVal e As System.EventArgs) Handles btnNew.Click
        ' A new association starts with LenderID 0 at 100 percent, and it spans the loan's
        ' OpenDate to its MaturationDate.
        Dim la As New MLP2.LenderAssociation2(0, 0)
        la("LoanID") = ln.ObjectID
        la("LenderID") = 0
        la("PercentInterest") = 100
        la("AssociatedDate") = ln("OpenDate")
        la("DissociatedDate") = ln("MaturationDate")
        Dim frm As New frmLenderAssociation
        frm.Portfolio = pfl
        frm.LenderAssociation2 = la
        frm.Loan = ln
        If frm.ShowDialog() = DialogResult.OK Then
            ' The edited association is stored with ObjectID 0, which is the id it was created
            ' with.
            pfl.LoanObject(0, MLP2.MLP2ObjectTypes.LenderAssociation2, True) = frm.LenderAssociation2
            UpdateForm()
        End If
    End Sub

    Private Sub UpdateForm()
        ' The query returns LenderAssociation2 records whose subindex 1 matches this loan's
        ' ObjectID.
        las = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.LenderAssociation2, 1, ln.ObjectID)
        lv.BeginUpdate()
        lv.Items.Clear()
        Dim i, n As Integer
        n = UBound(las)
        For i = 0 To n
            Dim lvi As New ListViewItem(las(i).ToString)
            Dim txt As String
            Try
                ' If the lender lookup fails, that item shows an error text instead of halting the
                ' whole list.
                txt = pfl.LoanObject(CLng(las(i)("LenderID")), MLP2.MLP2ObjectTypes.Lender, True).ToString
            Catch ex As Exception
                txt = "Error in Record!"
            End Try
            ' Each item's text is the association's text followed by its lender's text.
            lvi.Text &= " " & txt
            lvi.ImageIndex = 0
            lvi.Tag = las(i)
            lv.Items.Add(lvi)
        Next
        lv.EndUpdate()
        lv_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub lv_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lv.SelectedIndexChanged
        If lv.SelectedItems.Count > 0 Then
            btnEdit.Enabled = True
            btnDelete.Enabled = True
        Else
            btnEdit.Enabled = False
            btnDelete.Enabled = False
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, _
         ByVal e As System.EventArgs) Handles btnDelete.Click
        'Delete this item
        If MsgBox("Are you sure you want to remove this lender association from the loan?", _
              MsgBoxStyle.YesNo, "Confirm Delete") <> MsgBoxResult.Yes Then Exit Sub
        ' ObjectID is read late-bound from the Tag of the selected item.
        pfl.DeleteObject(lv.SelectedItems(0).Tag.ObjectID, MLP2.MLP2ObjectTypes.LenderAssociation2)
        UpdateForm()
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, _
         ByVal e As System.EventArgs) Handles btnEdit.Click
        'Edit this lender association
        Dim frm As New frmLenderAssociation
        frm.Portfolio = pfl
        ' The selected item's Tag is passed directly as the association to edit.
        frm.LenderAssociation2 = lv.SelectedItems(0).Tag
        frm.Loan = ln
        If frm.ShowDialog = DialogResult.OK Then
            pfl.LoanObject(frm.LenderAssociation2.ObjectID, MLP2.MLP2ObjectTypes.LenderAssociation2, True) = frm.LenderAssociation2
            UpdateForm()
        End If
    End Sub

    Private Sub btnRecalcDiscounts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub frmMultipleLenders_Closed(ByVal sender As Object, ByVal e As EventArgs) _
         Handles Me.Closed
        'Need to update those lenders with excess money left over
        Dim sp As Boolean = MLP2.Config.PlaySounds
        ' Sounds are muted during the recompute. The saved setting is restored afterwards, so the
        ' save beep plays only if sounds were on before.
        MLP2.Config.PlaySounds = False

        'May need this
        Dim cp As New MLP2.ComputePackage(pfl, ln)

        'First, reset all discount ratios to automatic
        Dim las() As MLP2.LoanObject = cp.LenderAssociations
        Dim i, f As Integer
        f = UBound(las)
        For i = 0 To f
            las(i)("DiscountRatio") = -1
        Next

        'Now perform the balance

        MLP2.LoanCalculator.ComputeBalance(cp, False)
        For i = 0 To f
            ' Each association from the compute package is written back, so any changes
            ' ComputeBalance made to it are stored in the portfolio.
            pfl.LoanObject(las(i).ObjectID, las(i).ObjectType, True) = las(i)
        Next
        MLP2.Config.PlaySounds = sp
        If MLP2.Config.PlaySounds Then MLP2.SoundClass.SaveBeep()
    End Sub


#End Region

End Class
