''' <summary>
''' Lists the portfolio's borrowers. FormMode chooses between browsing and picking one, and
''' Permission hides buttons by user level.
''' </summary>
Public Class frmManageBorowers

#Region "Global Variables"

    ''' <summary>
    ''' Holds the portfolio that the list, the wizards, the locks and the deletes all use. It must
    ''' be set through Portfolio before Load, because Load calls RefreshView, which reads records
    ''' from it.
    ''' </summary>
    Private pfl As MLP2.Portfolio
    ''' <summary>
    ''' Stays at the enum's default value until FormMode is set. DoubleClick and btnSelect compare
    ''' it against both modes, and a value matching neither makes them do nothing.
    ''' </summary>
    Private fmMode As FormModes

#End Region

#Region "Class Properties"

    ''' <summary>
    ''' ViewOnly shows only Done. ReturnValue shows Select and Cancel. Done and Select both close
    ''' the dialog with OK through their DialogResult.
    ''' </summary>
    WriteOnly Property FormMode() As FormModes
        Set(ByVal Value As FormModes)
            fmMode = Value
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

    ''' <summary>
    ''' Returns Nothing when no item is selected, so callers must check it after an OK result.
    ''' </summary>
    ReadOnly Property SelectedBorrower() As MLP2.Borrower
        Get
            If lvBorrowers.SelectedIndices.Count > 0 Then
                ' The Tag is the object RefreshView stored, or the reloaded copy that btnEdit put
                ' back after a completed wizard.
                SelectedBorrower = lvBorrowers.Items(lvBorrowers.SelectedIndices(0)).Tag
            Else
                SelectedBorrower = Nothing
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

    ''' <summary>
    ''' ReadOnlyNormal hides New and Edit, and every level but Advanced hides Delete.
    ''' </summary>
    WriteOnly Property Permission() As MLP2.UserAuthorityTypes
        Set(ByVal Value As MLP2.UserAuthorityTypes)
            If Value = MLP2.UserAuthorityTypes.ReadOnlyNormal Then
                btnNew.Enabled = False
                btnNew.Visible = False
                btnEdit.Enabled = False
                btnEdit.Visible = False
            End If
            If Value <> MLP2.UserAuthorityTypes.Advanced Then
                btnDelete.Enabled = False
                btnDelete.Visible = False
            End If
        End Set
    End Property

#End Region

#Region "Enable Controls"

    Private Sub lvBorrowers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvBorrowers.SelectedIndexChanged
        ' Only the list's own state is read, which is why RefreshView can call this handler with
        ' Nothing for both arguments.
        Dim lbEnabled As Boolean = lvBorrowers.SelectedItems.Count > 0
        btnEdit.Enabled = lbEnabled
        btnSelect.Enabled = lbEnabled
        btnDelete.Enabled = lbEnabled
    End Sub

#End Region

#Region "Class Methods"

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ' The list is reloaded only when the wizard completes, so a cancelled wizard leaves the
        ' list and its selection as they were.
        If MLP2.Wizards.BorrowerWizard(New MLP2.Borrower(0, 0), pfl) = MLP2.WizardResponses.Complete Then
            RefreshView()
        End If
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        ' This needs a selected item, and Edit is enabled only while one exists.
        Dim bwrTemp As MLP2.Borrower = lvBorrowers.SelectedItems(0).Tag
        ' The borrower stays locked while the wizard is open, and is released whatever it returns.
        If pfl.Locked(bwrTemp.ObjectID, bwrTemp.ObjectType) Then
            MsgBox("This borrower is locked by another user.")
        Else
            pfl.Locked(bwrTemp.ObjectID, bwrTemp.ObjectType) = True
            ' The override flag is on only for the reload call below and is reset straight after
            ' it.
            MLP2.Config.NetworkOptimizeOverride = True
            ' The wizard gets this freshly loaded copy instead of the object cached in the item's
            ' Tag.
            bwrTemp = pfl.LoanObject(bwrTemp.ObjectID, bwrTemp.ObjectType, True)
            MLP2.Config.NetworkOptimizeOverride = False

            If MLP2.Wizards.BorrowerWizard(bwrTemp, pfl) = MLP2.WizardResponses.Complete Then
                ' Only this item is updated, not the whole list, so the selection stays in place.
                lvBorrowers.SelectedItems(0).Text = bwrTemp.ToString
                lvBorrowers.SelectedItems(0).Tag = bwrTemp
            End If

            pfl.Locked(bwrTemp.ObjectID, bwrTemp.ObjectType) = False
        End If
    End Sub

    Private Sub RefreshView()
        Dim vbwrBorrower() As MLP2.LoanObject
        Dim liTemp As ListViewItem

        Cursor.Current = Cursors.WaitCursor

        ' When the array is empty, UBound returns -1 and the loop adds no items.
        vbwrBorrower = pfl.SortRecords(MLP2.MLP2ObjectTypes.Borrower)

        ' BeginUpdate and EndUpdate keep the list from redrawing once for every added item.
        lvBorrowers.BeginUpdate()
        lvBorrowers.Items.Clear()
        For i As Integer = 0 To UBound(vbwrBorrower)
            liTemp = New ListViewItem
            liTemp.Text = vbwrBorrower(i).ToString
            liTemp.Tag = vbwrBorrower(i)
            lvBorrowers.Items.Add(liTemp)
        Next i
        lvBorrowers.EndUpdate()
        ' Nothing is selected after a reload, so Edit, Select and Delete are disabled.
        lvBorrowers_SelectedIndexChanged(Nothing, Nothing)

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub lvBorrowers_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvBorrowers.DoubleClick
        If lvBorrowers.SelectedIndices.Count > 0 Then
            ' In ViewOnly, a double-click edits only when Edit is visible, and Permission hides it
            ' for ReadOnlyNormal.
            If fmMode = FormModes.ViewOnly And btnEdit.Visible Then
                btnEdit_Click(sender, e)
            ElseIf fmMode = FormModes.ReturnValue Then
                ' Setting DialogResult closes the modal form with OK, and the caller then reads
                ' SelectedBorrower.
                Me.DialogResult = DialogResult.OK
            End If
        End If
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        If lvBorrowers.SelectedIndices.Count > 0 Then
            ' This matches the double-click logic, except that here the ViewOnly branch does not
            ' check whether Edit is visible.
            If fmMode = FormModes.ViewOnly Then
                btnEdit_Click(sender, e)
            ElseIf fmMode = FormModes.ReturnValue Then
                Me.DialogResult = DialogResult.OK
            End If
        End If
    End Sub

    Private Sub frmManageBorowers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call RefreshView()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim bwrTemp As MLP2.Borrower

        ' The prompt shows the item's text, and answering No leaves both the portfolio and the
        ' list unchanged.
        If MsgBox("Are you sure you want to delete " & lvBorrowers.SelectedItems(0).Text & "?", MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
            bwrTemp = lvBorrowers.SelectedItems(0).Tag
            pfl.DeleteObject(bwrTemp.ObjectID, bwrTemp.ObjectType)
            ' The whole list is reloaded instead of one item being removed, which keeps the order
            ' that SortRecords returns.
            Call RefreshView()
        End If
    End Sub

#End Region

End Class
