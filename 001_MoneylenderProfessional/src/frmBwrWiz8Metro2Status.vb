''' <summary>
''' Lets the user pick a borrower's Metro2 codes from seven drop-down lists and saves them back onto
''' the borrower record. When the Borrower_Set event fires, each combo is refilled from its Metro2
''' collection: first a blank placeholder, then the collection's entries. The entry whose Code
''' matches the value stored on the borrower is preselected. WriteData later copies each selected
''' item's Code back into the matching bwr field, so it relies on the event having populated the
''' lists first.
''' </summary>
Public Class frmBwrWiz8Metro2Status
    Inherits frmBwrWizTemplate

    Private Sub frmBwrWiz8Metro2Status_Borrower_Set() Handles Me.Borrower_Set

        ' One placeholder instance is shared by all seven lists; its empty Code is what gets saved
        ' when the user leaves a field on "None/Blank".
        Dim that As New AccountType
        that.Name = "None/Blank"
        that.Code = ""

        With cmbTransactionType
            ' BeginUpdate suspends redrawing until EndUpdate, so the combo does not repaint for
            ' every item added in the loop.
            .BeginUpdate()
            .Items.Clear()
            .ValueMember = "Code"
            ' With items added directly, DisplayMember makes the list show each AccountType's Name
            ' rather than its ToString text.
            .DisplayMember = "Name"
            .Items.Add(that)
            ' Selecting the placeholder first means a stored code that matches nothing in the
            ' collection leaves the field showing "None/Blank".
            .SelectedIndex = 0
            For Each r As AccountType In Metro2.colTransTypes
                .Items.Add(r)
                ' A collection entry at zero-based position i lands at combo index i + 1 because
                ' of the placeholder. For example, a match on the third entry selects index 3. If
                ' several entries match, the last one wins.
                If r.Code = bwr("M2ConsumerTransactionType") Then
                    .SelectedIndex = .Items.Count - 1
                End If
            Next
            .EndUpdate()
        End With

        With cmbECOACode
            .BeginUpdate()
            .Items.Clear()
            .ValueMember = "Code"
            .DisplayMember = "Name"
            .Items.Add(that)
            .SelectedIndex = 0
            For Each r As AccountType In Metro2.colECOACodes
                .Items.Add(r)
                If r.Code = bwr("M2ECOACode") Then
                    .SelectedIndex = .Items.Count - 1
                End If
            Next
            .EndUpdate()
        End With

        With cmbCII
            .BeginUpdate()
            .Items.Clear()
            .ValueMember = "Code"
            .DisplayMember = "Name"
            .Items.Add(that)
            .SelectedIndex = 0
            For Each r As AccountType In Metro2.colCII
                .Items.Add(r)
                If r.Code = bwr("M2ConsumerInformationIndicator") Then
                    .SelectedIndex = .Items.Count - 1
                End If
            Next
            .EndUpdate()
        End With

        With cmbAddressIndicator
            .BeginUpdate()
            .Items.Clear()
            .ValueMember = "Code"
            .DisplayMember = "Name"
            .Items.Add(that)
            .SelectedIndex = 0
            For Each r As AccountType In Metro2.colAddressIndicators
                .Items.Add(r)
                If r.Code = bwr("M2AddressIndicator") Then
                    .SelectedIndex = .Items.Count - 1
                End If
            Next
            .EndUpdate()
        End With


        With cmbCountry
            .BeginUpdate()
            .Items.Clear()
            .ValueMember = "Code"
            .DisplayMember = "Name"
            .Items.Add(that)
            .SelectedIndex = 0
            For Each r As AccountType In Metro2.colCountries
                .Items.Add(r)
                If r.Code = bwr("M2CountryCode") Then
                    .SelectedIndex = .Items.Count - 1
                End If
            Next
            .EndUpdate()
        End With

        With cmbState
            .BeginUpdate()
            .Items.Clear()
            .ValueMember = "Code"
            .DisplayMember = "Name"
            .Items.Add(that)
            .SelectedIndex = 0
            For Each r As AccountType In Metro2.colStates
                .Items.Add(r)
                If r.Code = bwr("M2StateCode") Then
                    .SelectedIndex = .Items.Count - 1
                End If
            Next
            .EndUpdate()
        End With

        With cmbResidence
            .BeginUpdate()
            .Items.Clear()
            .ValueMember = "Code"
            .DisplayMember = "Name"
            .Items.Add(that)
            .SelectedIndex = 0
            For Each r As AccountType In Metro2.colResidenceCodes
                .Items.Add(r)
                If r.Code = bwr("M2ResidenceCode") Then
                    .SelectedIndex = .Items.Count - 1
                End If
            Next
            .EndUpdate()
        End With
    End Sub

    Protected Overrides Sub WriteData()
        ' SelectedItem is read late-bound for its Code. This works because Borrower_Set always
        ' leaves an item selected in every list, at least index 0.
        bwr("M2ConsumerTransactionType") = cmbTransactionType.SelectedItem.Code
        bwr("M2ECOACode") = cmbECOACode.SelectedItem.Code
        bwr("M2ConsumerInformationIndicator") = cmbCII.SelectedItem.Code
        bwr("M2AddressIndicator") = cmbAddressIndicator.SelectedItem.Code
        bwr("M2StateCode") = cmbState.SelectedItem.Code
        bwr("M2CountryCode") = cmbCountry.SelectedItem.Code
        bwr("M2ResidenceCode") = cmbResidence.SelectedItem.Code
    End Sub

    Protected Overrides Sub VerifyDialog()

    End Sub

End Class
