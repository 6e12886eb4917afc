''' <summary>
''' Lists the users held in a portfolio and lets them be added, edited or deleted. Assigning
''' Portfolio fills the list view, and each item keeps its User object in Tag, which CurrentUser
''' reads back for the edit and delete buttons. New and edited users go through a modal frmUser
''' dialog. When that dialog returns OK, the user is written back into the portfolio and the list is
''' rebuilt. The Edit and Delete buttons are enabled only while an item is selected.
''' </summary>
Public Class frmManageUsers

#Region "Portfolio Handling"

    Private pfl As MLP2.Portfolio
    Public Property Portfolio() As MLP2.Portfolio
        Get
            Return pfl
        End Get
        Set(ByVal Value As MLP2.Portfolio)
            pfl = Value
            ' Assigning the portfolio is what fills the form, because the setter rebuilds the list
            ' straight away.
            LoadUsers()
        End Set
    End Property

    Private Sub LoadUsers()
        ' With no portfolio assigned there is nothing to list, and the list view is left
        ' untouched.
        If IsNothing(pfl) Then Exit Sub
        lv.BeginUpdate()
        lv.Items.Clear()
        Dim objs As MLP2.LoanObject() = pfl.SortRecords(MLP2.MLP2ObjectTypes.User)
        Dim u As MLP2.User
        Dim i, n As Integer
        n = UBound(objs)
        For i = 0 To n
            u = objs(i)
            Dim lvi As New ListViewItem(u.ToString)
            lvi.Tag = u
            ' The icon follows AuthorizationLevel, and any level other than these three leaves
            ' ImageIndex unset.
            Select Case CType(u("AuthorizationLevel"), MLP2.UserAuthorityTypes)
                Case MLP2.UserAuthorityTypes.ReadOnlyNormal
                    lvi.ImageIndex = 2
                Case MLP2.UserAuthorityTypes.Normal
                    lvi.ImageIndex = 3
                Case MLP2.UserAuthorityTypes.Advanced
                    lvi.ImageIndex = 4
            End Select
            lv.Items.Add(lvi)
        Next
        lv.EndUpdate()
        ' Clearing the list drops any selection, so the button states are refreshed by a direct
        ' call.
        lv_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private ReadOnly Property CurrentUser() As MLP2.User
        Get
            If lv.SelectedItems.Count > 0 Then
                ' Tag holds the User that LoadUsers attached to the item.
                Return CType(lv.SelectedItems(0).Tag, MLP2.User)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "Button Handling"

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ' ShowUser stores this new user under the ObjectID and type it was created with, and only
        ' does so if the dialog returns OK.
        Dim us As New MLP2.User(0, 0)
        ShowUser(us)
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim us As MLP2.User = Me.CurrentUser
        ShowUser(us)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' This handler only runs with a user selected, because EnableButtons disables the button
        ' otherwise.
        pfl.DeleteObject(CurrentUser.ObjectID, CurrentUser.ObjectType)
        LoadUsers()
    End Sub

    Private Sub lv_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lv.SelectedIndexChanged
        EnableButtons()
    End Sub

    Private Sub EnableButtons()
        Dim b As Boolean = False
        If Not IsNothing(Me.CurrentUser) Then
            b = True
        End If
        btnEdit.Enabled = b
        btnDelete.Enabled = b
    End Sub

    Private Sub ShowUser(ByRef us As MLP2.User)
        Dim frm As New frmUser
        frm.User = us
        ' The dialog gets the portfolio's four custom field definitions for users, numbered 1 to
        ' 4.
        frm.Custom1 = pfl.CustomField(MLP2.MLP2ObjectTypes.User, 1)
        frm.Custom2 = pfl.CustomField(MLP2.MLP2ObjectTypes.User, 2)
        frm.Custom3 = pfl.CustomField(MLP2.MLP2ObjectTypes.User, 3)
        frm.Custom4 = pfl.CustomField(MLP2.MLP2ObjectTypes.User, 4)
        If frm.ShowDialog() = DialogResult.OK Then
            ' The user is stored under its own ObjectID and type, and then the list is rebuilt so
            ' it shows the change.
            pfl.LoanObject(us.ObjectID, us.ObjectType, True) = us
            LoadUsers()
        End If
        frm.Dispose()
    End Sub

#End Region

End Class
