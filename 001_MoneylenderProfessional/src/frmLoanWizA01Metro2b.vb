''' <summary>
''' Saves the loan's special comment and account status as short codes taken from two combo boxes,
''' and reselects the matching items when a loan is set. Index 0 in each box means none and is
''' stored as an empty string. Each other item's text is expected to begin with its two-character
''' code.
''' </summary>
Public Class frmLoanWizA01Metro2b

    ''' <summary>
    ''' Only the first two characters of the selected item's text are stored.
    ''' </summary>
    Protected Overrides Sub WriteData()
        'A01
        If Me.cmbSpecialComment.SelectedIndex = 0 Then
            'No Special Comment
            ln("M2SpecialComment") = ""
        Else
            'Need storable short value
            ln("M2SpecialComment") = CType(Me.cmbSpecialComment.SelectedItem, String).Substring(0, 2)
        End If

        'J01
        If Me.cmbAccountStatus.SelectedIndex = 0 Then
            'No Account Status
            ln("M2AccountStatusCode") = ""
        Else
            'Need storable short value
            ln("M2AccountStatusCode") = CType(Me.cmbAccountStatus.SelectedItem, String).Substring(0, 2)
        End If

    End Sub

    Private Sub frmLoanWizA01Metro2b_Loan_Set() Handles MyBase.Loan_Set
        Dim found As Boolean = False
        For i As Integer = 0 To Me.cmbAccountStatus.Items.Count - 1
            ' Selects the first item whose text starts with the stored code, so a code of "13"
            ' picks an item beginning with "13". An empty code matches at position 0 in the first
            ' item.
            If CType(Me.cmbAccountStatus.Items(i), String).IndexOf(ln("M2AccountStatusCode")) = 0 Then
                Me.cmbAccountStatus.SelectedIndex = i
                found = True
                Exit For
            End If
        Next
        ' If no item starts with the stored code, the box falls back to index 0, meaning no
        ' status.
        If found = False Then Me.cmbAccountStatus.SelectedIndex = 0

        found = False
        For i As Integer = 0 To Me.cmbSpecialComment.Items.Count - 1
            If CType(Me.cmbSpecialComment.Items(i), String).IndexOf(ln("M2SpecialComment")) = 0 Then
                Me.cmbSpecialComment.SelectedIndex = i
                found = True
                Exit For
            End If
        Next
        If found = False Then Me.cmbSpecialComment.SelectedIndex = 0

    End Sub

End Class
