' A window that lists third-party records from a portfolio, where the user can search by text,
' show all records, create a record through a wizard or edit the selected one. The caller sets
' Portfolio before any button is used, because every handler reads it. FormMode switches between a
' view-only window with a Done button and a picker that closes with OK. After the window closes,
' the caller reads ThirdParty. Each list item keeps its ThirdParty object in Tag, so the shown
' text and the returned object stay paired.
Imports Moneylender_Professional.MLP2
Public Class frmManageThirdParties
    Dim pfl As Portfolio

    Dim svField As String
    Dim fmMode As FormModes

    Public Property Portfolio() As Portfolio
        Get
            Return pfl
        End Get
        Set(ByVal Value As Portfolio)
            pfl = Value
        End Set
    End Property

    ''' <summary>
    ''' Only ViewOnly and ReturnValue change the buttons; any other mode is stored but leaves them
    ''' as designed. AcceptButton and CancelButton bind Enter and Esc to the visible buttons.
    ''' </summary>
    Public WriteOnly Property FormMode() As FormModes
        Set(ByVal newmode As FormModes)
            fmMode = newmode
            Select Case fmMode
                Case FormModes.ViewOnly
                    btnSelect.Visible = False
                    btnCancel.Visible = False
                    btnDone.Visible = True
                    btnSelect.Enabled = False
                    btnCancel.Enabled = False
                    Me.AcceptButton = btnDone
                    Me.CancelButton = btnDone
                Case FormModes.ReturnValue
                    btnSelect.Visible = True
                    btnCancel.Visible = True
                    btnDone.Visible = False
                    btnDone.Enabled = False
                    Me.AcceptButton = btnSelect
                    Me.CancelButton = btnCancel
            End Select
        End Set
    End Property

    Public ReadOnly Property ThirdParty() As ThirdParty
        Get
            ' Returns the Tag of the first selected item, or Nothing when nothing is selected, so
            ' callers must test for Nothing.
            If lv.SelectedIndices.Count > 0 Then
                Dim tp As ThirdParty = lv.Items(lv.SelectedIndices(0)).Tag
                Return tp
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public WriteOnly Property Permission() As UserAuthorityTypes
        Set(ByVal Value As UserAuthorityTypes)
            ' Only ReadOnlyNormal has an effect; hiding Edit also stops lv_DoubleClick from
            ' editing, since it checks btnEdit.Visible.
            If Value = UserAuthorityTypes.ReadOnlyNormal Then
                btnNew.Enabled = False : btnNew.Visible = False
                btnEdit.Enabled = False : btnEdit.Visible = False
            End If
        End Set
    End Property
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        'here we are creating a new third party

        'therefore we need to 
        'set up a new third party
        'open their card

        'it's ID will be set to 0, meaning not added...
        Dim tp As New ThirdParty(0, 0)

        ' A wizard result of 0 counts as added; the list is then replaced by just the new record
        ' and selected, so ThirdParty and Select pick it up at once.
        If Wizards.ThirdPartyWizard(tp, pfl) = 0 Then
            'it has been added
            lv.BeginUpdate()
            lv.Items.Clear()
            Dim li1 As New ListViewItem
            li1.Text = tp.ToString
            li1.Tag = tp
            lv.Items.Add(li1)
            li1.Selected = True
            lv.EndUpdate()
        End If

    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' The search box text is passed unchanged; an empty result array has UBound -1, so the
        ' loop adds nothing and the list stays cleared.
        Dim arr() As LoanObject = pfl.FindRecords(MLP2ObjectTypes.ThirdParty, "Company|PayableTo", txtSearch.Text)
        Dim i As Integer
        lv.BeginUpdate()
        lv.Items.Clear()
        For i = 0 To UBound(arr)
            Dim li1 As New ListViewItem
            Dim tp As ThirdParty = arr(i)
            li1.Text = tp.ToString
            li1.Tag = tp
            lv.Items.Add(li1)
        Next
        lv.EndUpdate()
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        'get the third party selected
        Dim tp As ThirdParty = lv.SelectedItems(0).Tag
        ' The record is marked locked before the wizard opens and cleared after it returns, so
        ' other users see it as locked while it is being edited.
        If pfl.Locked(tp.ObjectID, tp.ObjectType) Then
            MsgBox("This third party is locked by another user.")
        Else
            pfl.Locked(tp.ObjectID, tp.ObjectType) = True
            Wizards.ThirdPartyWizard(tp, pfl)
            pfl.Locked(tp.ObjectID, tp.ObjectType) = False
        End If
    End Sub

    Private Sub btnShowAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowAll.Click
        Dim tps() As LoanObject = pfl.SortRecords(MLP2ObjectTypes.ThirdParty)
        Dim i As Integer
        lv.BeginUpdate()
        lv.Items.Clear()
        For i = 0 To UBound(tps)
            Dim li1 As New ListViewItem
            li1.Text = tps(i).ToString
            li1.Tag = tps(i)
            lv.Items.Add(li1)
        Next
        lv.EndUpdate()
    End Sub

    Private Sub lv_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lv.DoubleClick
        If lv.SelectedIndices.Count > 0 Then
            ' Double-click edits in ViewOnly only when Edit is visible, and accepts like Select in
            ' ReturnValue; setting DialogResult closes a modal window.
            If fmMode = FormModes.ViewOnly And btnEdit.Visible Then
                btnEdit_Click(sender, e) 'put into edit mode
            ElseIf fmMode = FormModes.ReturnValue Then
                Me.DialogResult = DialogResult.OK
            End If
        End If
    End Sub

    Private Sub lv_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lv.SelectedIndexChanged
        If lv.SelectedItems.Count > 0 Then
            ' Edit and Select are enabled together, and Select is hidden in ViewOnly.
            btnEdit.Enabled = True : btnSelect.Enabled = True
        Else
            btnSelect.Enabled = False : btnEdit.Enabled = False
        End If
    End Sub


    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        If lv.SelectedIndices.Count > 0 Then
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub SelectAllOnFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtSearch.Enter
        ' Selecting all of the text on entry lets a new search replace the old one; sender is used
        ' late-bound.
        sender.SelectionStart = 0
        sender.SelectionLength = Len(sender.Text)
    End Sub
End Class
