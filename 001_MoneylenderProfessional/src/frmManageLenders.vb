''' <summary>
''' Browses the portfolio's lenders and either manages them (view mode) or acts as a picker that
''' closes with OK and exposes the chosen lender through SelectedLender (return mode). The caller
''' sets Portfolio, FormMode and Permission before showing the form, because the Load handler
''' immediately reads the portfolio through RefreshView. FormMode decides which of Select, Cancel
''' and Done are visible, and Permission hides New, Edit and Delete by authority level. Each list
''' item's Tag holds its lender object. New and edited lenders go through the lender wizard, and an
''' edit holds the portfolio lock on the record until the wizard finishes.
''' </summary>
Public Class frmManageLenders

#Region "Global Variables"

    Private pfl As MLP2.Portfolio
    Private svField As String
    Private fmMode As FormModes

#End Region

#Region "Class Properties"

    WriteOnly Property FormMode() As FormModes
        Set(ByVal Value As FormModes)
            fmMode = Value
            ' Values other than these two leave the button visibility unchanged.
            Select Case Value
                Case FormModes.ViewOnly
                    btnSelect.Visible = False
                    btnCancel.Visible = False
                    btnDone.Visible = True
                Case FormModes.ReturnValue
                    btnSelect.Visible = True
                    btnCancel.Visible = True
                    btnDone.Visible = False
            End Select
        End Set
    End Property

    ReadOnly Property SelectedLender() As MLP2.Lender
        Get
            If lvLender.SelectedIndices.Count > 0 Then
                SelectedLender = lvLender.Items(lvLender.SelectedIndices(0)).Tag
            Else
                SelectedLender = Nothing
            End If
        End Get
    End Property

    Property Portfolio() As MLP2.Portfolio
        Get
            Return pfl
        End Get
        Set(ByVal Value As MLP2.Portfolio)
            pfl = Value
        End Set
    End Property

    WriteOnly Property Permission() As MLP2.UserAuthorityTypes
        Set(ByVal Value As MLP2.UserAuthorityTypes)
            ' Read-only users cannot create or edit lenders.
            If Value = MLP2.UserAuthorityTypes.ReadOnlyNormal Then
                btnNew.Enabled = False
                btnNew.Visible = False
                btnEdit.Enabled = False
                btnEdit.Visible = False
            End If
            ' Delete is shown only at Advanced authority; any lower level hides it.
            If Value <> MLP2.UserAuthorityTypes.Advanced Then
                btnDelete.Enabled = False
                btnDelete.Visible = False
            End If
        End Set
    End Property

#End Region

#Region "Enable Controls"

    ''' <summary>
    ''' Handles lvLender despite its name and is also called directly by RefreshView. It can set
    ''' Enabled back to True on buttons that Permission hid, but those buttons stay invisible.
    ''' </summary>
    Private Sub lvBorrowers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvLender.SelectedIndexChanged
        Dim lbEnabled As Boolean = lvLender.SelectedItems.Count > 0
        btnEdit.Enabled = lbEnabled
        btnSelect.Enabled = lbEnabled
        btnDelete.Enabled = lbEnabled
    End Sub

#End Region

#Region "Class Methods"

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ' The list is reloaded only when the wizard returns 0.
        If MLP2.Wizards.LenderWizard(New MLP2.Lender(0, 0), pfl) = 0 Then
            RefreshView()
        End If
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim lnbTemp As MLP2.Lender = lvLender.SelectedItems(0).Tag
        ' A lender that is already locked cannot be edited, so the user is told and nothing
        ' changes.
        If pfl.Locked(lnbTemp.ObjectID, lnbTemp.ObjectType) Then
            MsgBox("This lender is locked by another user.")
        Else
            ' The lock is taken before the fresh copy is loaded and is released after the wizard
            ' whatever it returns.
            pfl.Locked(lnbTemp.ObjectID, lnbTemp.ObjectType) = True
            ' The override flag is set only for the single LoanObject call that reloads the
            ' lender, then cleared again.
            MLP2.Config.NetworkOptimizeOverride = True
            lnbTemp = pfl.LoanObject(lnbTemp.ObjectID, lnbTemp.ObjectType, True)
            MLP2.Config.NetworkOptimizeOverride = False

            If MLP2.Wizards.LenderWizard(lnbTemp, pfl) = 0 Then
                ' Only the caption and Tag are refreshed; the list is not reloaded.
                lvLender.SelectedItems(0).Text = lnbTemp.ToString
                lvLender.SelectedItems(0).Tag = lnbTemp
            End If

            pfl.Locked(lnbTemp.ObjectID, lnbTemp.ObjectType) = False

        End If
    End Sub

    Private Sub RefreshView()
        Dim vlnbLender() As MLP2.LoanObject
        Dim liTemp As ListViewItem

        ' Shows a wait cursor while the whole list is rebuilt.
        Cursor.Current = Cursors.WaitCursor

        'Populate the browse view
        vlnbLender = pfl.SortRecords(MLP2.MLP2ObjectTypes.Lender)

        lvLender.BeginUpdate()
        lvLender.Items.Clear()
        ' With no lenders UBound returns -1, so no items are added.
        For i = 0 To UBound(vlnbLender)
            liTemp = New ListViewItem
            liTemp.Text = vlnbLender(i).ToString
            liTemp.Tag = vlnbLender(i)
            lvLender.Items.Add(liTemp)
        Next i
        lvLender.EndUpdate()
        ' Clearing the list drops the selection, so the button states are recomputed with no
        ' selection.
        lvBorrowers_SelectedIndexChanged(Nothing, Nothing)

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub lvLender_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvLender.DoubleClick
        If lvLender.SelectedIndices.Count > 0 Then
            ' In view mode a double-click edits only when Edit is visible, so read-only users
            ' cannot open the wizard this way.
            If fmMode = FormModes.ViewOnly And btnEdit.Visible Then
                btnEdit_Click(sender, e)
            ElseIf fmMode = FormModes.ReturnValue Then
                ' Setting DialogResult closes the modal form, and the caller then reads
                ' SelectedLender.
                Me.DialogResult = DialogResult.OK
            End If
        End If
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        If lvLender.SelectedIndices.Count > 0 Then
            ' Select is hidden in view mode, so in practice this button closes the form in return
            ' mode.
            If fmMode = FormModes.ViewOnly Then
                btnEdit_Click(sender, e)
            ElseIf fmMode = FormModes.ReturnValue Then
                Me.DialogResult = DialogResult.OK
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses late binding on sender, so whatever is passed must have SelectionStart, SelectionLength
    ''' and Text members, as a TextBox does.
    ''' </summary>
    Private Sub SelectAllOnFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        sender.SelectionStart = 0
        sender.SelectionLength = Len(sender.Text)
    End Sub

    Private Sub frmManageLenders_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call RefreshView()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim lnbTemp As MLP2.Lender

        ' The confirmation uses the item's displayed text; nothing is deleted unless the user
        ' answers Yes.
        If MsgBox("Are you sure you want to delete " & lvLender.SelectedItems(0).Text & "?", MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
            lnbTemp = lvLender.SelectedItems(0).Tag
            pfl.DeleteObject(lnbTemp.ObjectID, lnbTemp.ObjectType)
            ' Unlike an edit, a delete reloads the whole list from the portfolio.
            Call RefreshView()
        End If

    End Sub

#End Region

End Class
