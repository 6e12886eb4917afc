' Lets the user pick up to four borrowers for a loan in a chain of slots, where each slot's New
' and Existing buttons become usable only once the slot before it holds a borrower. When Loan_Set
' is raised, the ids stored under ln("Borrower1") to ln("Borrower4") are looked up in the
' portfolio and shown. The New buttons run the borrower wizard, and the Existing buttons open the
' borrower list in return-value mode. Each text box's Tag holds the chosen borrower object and is
' the real state, while its Text is only the display. WriteData turns those Tags back into object
' ids, with 0 for an empty slot, and VerifyDialog allows Next only when slot 1 is filled.
Imports Moneylender_Professional.MLP2

Public Class frmLoanWiz8Borrowers

    ''' <summary>
    ''' Backing field for Portfolio. It must be set before Loan_Set is raised or any button is used,
    ''' since every lookup, wizard run and borrower list reads it.
    ''' </summary>
    Private pfl As Portfolio
    Public Property Portfolio() As Portfolio
        Get
            Return pfl
        End Get
        Set(ByVal value As Portfolio)
            pfl = value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds all four slots from the stored ids, one after another. Whether slot n resolved
    ''' decides whether slot n+1's buttons are enabled, but each slot's own text is filled
    ''' independently of the others.
    ''' </summary>
    Private Sub frmLoanWiz8Borrowers_Loan_Set() Handles Me.Loan_Set

        ' The flag is raised for the span of the four LoanObject lookups below and lowered once
        ' they finish.
        Config.NetworkOptimizeOverride = True

        Dim brw As Borrower
        Dim OID As Long

        'Assign object to brw based on whether or not the object id in ln("Borrower1") is non-zero
        If ln("Borrower1") > 0 Then
            OID = ln("Borrower1")
            ' An id greater than 0 is looked up as a Borrower; 0 or below goes straight to the
            ' empty branch.
            brw = pfl.LoanObject(OID, MLP2ObjectTypes.Borrower, True)
            ' If the id does not resolve to an object, control jumps into the Else branch, so the
            ' slot shows as empty exactly as it would for an id of 0.
            If IsNothing(brw) Then GoTo Blank1
            txtBorrower1.Text = brw.ToString
            txtBorrower1.Tag = brw
            btnBorrower2New.Enabled = True
            btnBorrower2Existing.Enabled = True
        Else
' Clearing the Tag makes WriteData store 0 for this slot. Disabling the next slot's buttons stops
' borrowers from being added after an empty slot.
Blank1:
            txtBorrower1.Text = "None Specified"
            txtBorrower1.Tag = Nothing
            btnBorrower2New.Enabled = False
            btnBorrower2Existing.Enabled = False
        End If

        ' From slot 2 onward, the slot's None button is also enabled or disabled along with it, so
        ' a filled slot can be removed.
        If ln("Borrower2") > 0 Then
            OID = ln("Borrower2")
            brw = pfl.LoanObject(OID, MLP2ObjectTypes.Borrower, True)
            If IsNothing(brw) Then GoTo Blank2
            txtBorrower2.Text = brw.ToString
            txtBorrower2.Tag = brw
            btnBorrower3New.Enabled = True
            btnBorrower3Existing.Enabled = True
            btnNone2.Enabled = True
        Else
Blank2:
            txtBorrower2.Text = "None Specified"
            txtBorrower2.Tag = Nothing
            btnBorrower3New.Enabled = False
            btnBorrower3Existing.Enabled = False
            btnNone2.Enabled = False
        End If

        If ln("Borrower3") > 0 Then
            OID = ln("Borrower3")
            brw = pfl.LoanObject(OID, MLP2ObjectTypes.Borrower, True)
            If IsNothing(brw) Then GoTo Blank3
            txtBorrower3.Text = brw.ToString
            txtBorrower3.Tag = brw
            btnBorrower4New.Enabled = True
            btnBorrower4Existing.Enabled = True
            btnNone3.Enabled = True
        Else
Blank3:
            txtBorrower3.Text = "None Specified"
            txtBorrower3.Tag = Nothing
            btnBorrower4New.Enabled = False
            btnBorrower4Existing.Enabled = False
            btnNone3.Enabled = False
        End If

        ' Slot 4 is the last one, so only its own None button follows its state.
        If ln("Borrower4") > 0 Then
            OID = ln("Borrower4")
            brw = pfl.LoanObject(OID, MLP2ObjectTypes.Borrower, True)
            If IsNothing(brw) Then GoTo Blank4
            txtBorrower4.Text = brw.ToString
            txtBorrower4.Tag = brw
            btnNone4.Enabled = True
        Else
Blank4:
            txtBorrower4.Text = "None Specified"
            txtBorrower4.Tag = Nothing
            btnNone4.Enabled = False
        End If

        Config.NetworkOptimizeOverride = False

    End Sub

    ''' <summary>
    ''' Creates a blank Borrower and lets the borrower wizard fill it in. A return of 0 is taken as
    ''' success and puts the new borrower into slot 1.
    ''' </summary>
    Private Sub btnBorrower1New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrower1New.Click
        Dim brw As New Borrower(Nothing, Nothing)
        If Wizards.BorrowerWizard(brw, pfl) = 0 Then
            txtBorrower1.Text = brw.ToString
            txtBorrower1.Tag = brw
            btnBorrower2New.Enabled = True
            btnBorrower2Existing.Enabled = True
        Else
            ' On any other return, a slot that already held a borrower keeps it along with the
            ' next slot's buttons; they are turned off only when the slot is still empty.
            If IsNothing(txtBorrower1.Tag) Then
                btnBorrower2New.Enabled = False
                btnBorrower2Existing.Enabled = False
            Else
                'No Action
            End If
        End If

        ' Slot 1 alone decides whether Next is allowed, so the check is rerun after every change
        ' to it.
        VerifyDialog()

    End Sub

    ''' <summary>
    ''' Same flow as slot 1, but success also enables btnNone2, and the Next state is not rechecked.
    ''' </summary>
    Private Sub btnBorrower2New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrower2New.Click
        Dim brw As New Borrower(Nothing, Nothing)
        If Wizards.BorrowerWizard(brw, pfl) = 0 Then
            txtBorrower2.Text = brw.ToString
            txtBorrower2.Tag = brw
            btnBorrower3New.Enabled = True
            btnBorrower3Existing.Enabled = True
            btnNone2.Enabled = True
        Else
            If IsNothing(txtBorrower2.Tag) Then
                btnBorrower3New.Enabled = False
                btnBorrower3Existing.Enabled = False
            Else
                'No Action
            End If
        End If
    End Sub

    Private Sub btnBorrower3New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrower3New.Click
        Dim brw As New Borrower(Nothing, Nothing)
        If Wizards.BorrowerWizard(brw, pfl) = 0 Then
            txtBorrower3.Text = brw.ToString
            txtBorrower3.Tag = brw
            btnBorrower4New.Enabled = True
            btnBorrower4Existing.Enabled = True
            btnNone3.Enabled = True
        Else
            If IsNothing(txtBorrower3.Tag) Then
                btnBorrower4New.Enabled = False
                btnBorrower4Existing.Enabled = False
            Else
                'No Action
            End If
        End If
    End Sub

    ''' <summary>
    ''' Last slot: success only enables btnNone4, since there is no later slot to unlock.
    ''' </summary>
    Private Sub btnBorrower4New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrower4New.Click
        Dim brw As New Borrower(Nothing, Nothing)
        If Wizards.BorrowerWizard(brw, pfl) = 0 Then
            txtBorrower4.Text = brw.ToString
            txtBorrower4.Tag = brw
            btnNone4.Enabled = True
        Else

        End If
    End Sub

    ''' <summary>
    ''' Opens the borrower list in ReturnValue mode on this portfolio. OK puts its SelectedBorrower
    ''' into slot 1; any other result leaves a filled slot unchanged.
    ''' </summary>
    Private Sub btnBorrower1Existing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrower1Existing.Click
        Dim f As New frmManageBorowers
        f.FormMode = FormModes.ReturnValue
        f.Portfolio = pfl
        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtBorrower1.Text = f.SelectedBorrower.ToString
            txtBorrower1.Tag = f.SelectedBorrower
            btnBorrower2New.Enabled = True
            btnBorrower2Existing.Enabled = True
        Else
            If IsNothing(txtBorrower1.Tag) Then
                btnBorrower2New.Enabled = False
                btnBorrower2Existing.Enabled = False
            Else
                'No Action
            End If
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        f.Dispose()

        VerifyDialog()

    End Sub

    ''' <summary>
    ''' Same flow as slot 1, applied to slot 2, plus enabling btnNone2.
    ''' </summary>
    Private Sub btnBorrower2Existing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrower2Existing.Click
        Dim f As New frmManageBorowers
        f.FormMode = FormModes.ReturnValue
        f.Portfolio = pfl
        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtBorrower2.Text = f.SelectedBorrower.ToString
            txtBorrower2.Tag = f.SelectedBorrower
            btnBorrower3New.Enabled = True
            btnBorrower3Existing.Enabled = True
            btnNone2.Enabled = True
        Else
            If IsNothing(txtBorrower2.Tag) Then
                btnBorrower3New.Enabled = False
                btnBorrower3Existing.Enabled = False
            Else
                'No Action
            End If
        End If
        f.Dispose()
    End Sub

    Private Sub btnBorrower3Existing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrower3Existing.Click
        Dim f As New frmManageBorowers
        f.FormMode = FormModes.ReturnValue
        f.Portfolio = pfl
        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtBorrower3.Text = f.SelectedBorrower.ToString
            txtBorrower3.Tag = f.SelectedBorrower
            btnBorrower4New.Enabled = True
            btnBorrower4Existing.Enabled = True
            btnNone3.Enabled = True
        Else
            If IsNothing(txtBorrower3.Tag) Then
                btnBorrower4New.Enabled = False
                btnBorrower4Existing.Enabled = False
            Else
                'No Action
            End If
        End If
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Slot 4 version: only btnNone4 depends on the result.
    ''' </summary>
    Private Sub btnBorrower4Existing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrower4Existing.Click
        Dim f As New frmManageBorowers
        f.FormMode = FormModes.ReturnValue
        f.Portfolio = pfl
        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtBorrower4.Text = f.SelectedBorrower.ToString
            txtBorrower4.Tag = f.SelectedBorrower
            btnNone4.Enabled = True
        Else

        End If
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Removes the borrower in slot 2 and closes the gap. If slot 3 is filled, its borrower moves
    ''' up into slot 2 and btnNone3 runs to do the same for slots 3 and 4. Example: A, B, C, D
    ''' becomes A, C, D, empty. A, B, empty, empty becomes A, empty, empty, empty, with slot 3's
    ''' buttons disabled.
    ''' </summary>
    Private Sub btnNone2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNone2.Click
        If IsNothing(txtBorrower3.Tag) Then
            txtBorrower2.Text = "None Selected"
            txtBorrower2.Tag = Nothing
            btnBorrower3New.Enabled = False
            btnBorrower3Existing.Enabled = False
            btnNone2.Enabled = False
        Else
            txtBorrower2.Tag = txtBorrower3.Tag
            txtBorrower2.Text = txtBorrower2.Tag.ToString
            ' The original sender and e are passed along; the called handler does not read them.
            btnNone3_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Same shift one step further down: slot 4 moves into slot 3 and slot 4 is then cleared. If
    ''' slot 4 is empty, slot 3 is cleared outright.
    ''' </summary>
    Private Sub btnNone3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNone3.Click
        If IsNothing(txtBorrower4.Tag) Then
            txtBorrower3.Text = "None Selected"
            txtBorrower3.Tag = Nothing
            btnBorrower4New.Enabled = False
            btnBorrower4Existing.Enabled = False
            btnNone3.Enabled = False
        Else
            txtBorrower3.Tag = txtBorrower4.Tag
            txtBorrower3.Text = txtBorrower3.Tag.ToString
            btnNone4_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Clears the last slot; nothing follows it, so only its own None button is turned off.
    ''' </summary>
    Private Sub btnNone4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNone4.Click
        txtBorrower4.Text = "None Selected"
        txtBorrower4.Tag = Nothing
        btnNone4.Enabled = False
    End Sub

    ''' <summary>
    ''' Writes each slot's ObjectID back under ln("BorrowerN"), or 0 for an empty slot, matching the
    ''' 0 that Loan_Set reads as no borrower. ObjectID is read late-bound from the Tag, so every
    ''' non-empty Tag must be an object that exposes it.
    ''' </summary>
    Protected Overrides Sub WriteData()

        If Not IsNothing(txtBorrower1.Tag) Then
            ln("Borrower1") = txtBorrower1.Tag.ObjectID
        Else
            ln("Borrower1") = 0
        End If

        If Not IsNothing(txtBorrower2.Tag) Then
            ln("Borrower2") = txtBorrower2.Tag.ObjectID
        Else
            ln("Borrower2") = 0
        End If

        If Not IsNothing(txtBorrower3.Tag) Then
            ln("Borrower3") = txtBorrower3.Tag.ObjectID
        Else
            ln("Borrower3") = 0
        End If

        If Not IsNothing(txtBorrower4.Tag) Then
            ln("Borrower4") = txtBorrower4.Tag.ObjectID
        Else
            ln("Borrower4") = 0
        End If


    End Sub

    ''' <summary>
    ''' Next depends only on slot 1's Tag, so slots 2 to 4 are optional.
    ''' </summary>
    Protected Overrides Sub VerifyDialog()
        'A primary borrower is required before moving on

        If Not IsNothing(txtBorrower1.Tag) Then
            Me.EnableNext = ButtonEnableStates.Enabled
        Else
            Me.EnableNext = ButtonEnableStates.Disabled
        End If
    End Sub
    
End Class
