' Runs the main form's loan menu commands. Most editing commands follow the same sequence: check
' and set the portfolio lock on the current loan, open a modal dialog given pfl and the loan, then
' save or recompute the loan, clear the lock and redraw the selected row. The export command
' copies the selected loans into another portfolio file. It copies each loan's borrowers, lender,
' third parties and child records, and maps source IDs to the IDs assigned in that file. The
' shared form fields pfl and CurrentLoan are the state these handlers pass around; only the
' historical statement command tests CurrentLoan for Nothing.
Imports Moneylender_Professional.MLP2

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Loan options"

    ''' <summary>
    ''' The balance is recomputed with ComputeBalance on the dialog's Loan property and the row is
    ''' redrawn whatever the dialog returns, so no result check is needed here.
    ''' </summary>
    Private Sub mnuManagePayments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuManagePayments.Click, mnuC_ManagePayments.Click
        ' A loan is locked from the check until just before its row is redrawn. Every path that
        ' sets the lock must clear it with the same ID and type pair.
        If pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) Then
            ' Leaving here does not touch the lock, so the lock already held on this loan stays in
            ' place.
            MsgBox("This loan is locked by another user.")
            Exit Sub
        Else
            pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) = True
        End If

        'Create form instance
        Dim MP As New frmManagePayments

        'Load current loan
        MP.Loan = CurrentLoan
        ' The dialog gets the same portfolio object that the ComputeBalance call below receives,
        ' so both work against one store.
        MP.Portfolio = pfl
        'Display form        
        MP.ShowDialog()

        'Recompute current loan
        MLP2.LoanCalculator.ComputeBalance(MP.Loan, pfl, True)

        'Unlock loan
        pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) = False

        'Refresh loan object
        RedrawSelectedLoan()
    End Sub

    ''' <summary>
    ''' Seeds a new rate record with the loan's rate in effect today, lets the user edit it, and
    ''' stores it only when the dialog returns OK.
    ''' </summary>
    Private Sub mnuNewRate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewRate.Click, mnuC_ChangeRate.Click
        If pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) Then
            MsgBox("This loan is locked by another user.")
            Exit Sub
        Else
            pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) = True
        End If

        'Create a rate object
        Dim FR As New frmRate
        Dim R As Rate
        With CurrentLoan
            ' R starts as the loan's NewRate result and is then prefilled below before the dialog
            ' sees it.
            R = .NewRate

            'Set initial values
            'Today's rate
            R("Rate") = LoanCalculator.GetRate(Today, CDbl(.Item("InitialRate")), pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Rate, 1, .ObjectID)) * 100.0R

            ' The lookup above returns the rate scaled by 100, so a returned 0.075 is shown to the
            ' user as 7.5.
            FR.Loan = CurrentLoan
            FR.Rate = R
            ' The two custom field labels for the Rate type are read from the portfolio and passed
            ' to the dialog as Custom1 and Custom2.
            FR.Custom1 = pfl.CustomField(MLP2.MLP2ObjectTypes.Rate, 1)
            FR.Custom2 = pfl.CustomField(MLP2.MLP2ObjectTypes.Rate, 2)
            'Display form
            If FR.ShowDialog = DialogResult.OK Then
                'Save Rate object
                R = FR.Rate
                ' A new rate is stored with ID 0. On Cancel nothing is written and no recompute
                ' happens.
                pfl.LoanObject(0, MLP2.MLP2ObjectTypes.Rate, True) = R

                'Recompute current loan
                MLP2.LoanCalculator.ComputeBalance(CurrentLoan, pfl, True)
            End If
        End With

        'Unlock loan
        pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) = False
        ' DialogResult stays readable after the dialog closes. The unlock above runs on every
        ' path, but the redraw runs only when a rate was actually saved.
        If FR.DialogResult = DialogResult.OK Then RedrawSelectedLoan()
    End Sub

    Private Sub mnuManageRates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuManageRates.Click
        If pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) Then
            MsgBox("This loan is locked by another user.")
            Exit Sub
        Else
            pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) = True
        End If

        Dim FMR As New frmManageRates
        FMR.Loan = CurrentLoan
        FMR.Portfolio = pfl
        FMR.ShowDialog()

        'Recompute current loan
        MLP2.LoanCalculator.ComputeBalance(FMR.Loan, pfl, True)

        'Unlock loan
        pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) = False

        'Refresh loan object
        RedrawSelectedLoan()
    End Sub

    ''' <summary>
    ''' This handler writes no fee record itself. On OK it only recomputes the loan through
    ''' CalculateLoan; on Cancel it just clears the lock.
    ''' </summary>
    Private Sub mnuThirdPartyFee_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuThirdPartyFee.Click
        If pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) Then
            MsgBox("This loan is locked by another user.")
            Exit Sub
        Else
            pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) = True
        End If

        Dim CAF As New frmAdditionalFeeCreate
        CAF.Portfolio = pfl
        CAF.Loan = CurrentLoan

        If CAF.ShowDialog = DialogResult.OK Then
            pfl.CalculateLoan(CAF.Loan.ObjectID)
        End If

        'Unlock loan
        pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) = False
        If CAF.DialogResult = DialogResult.OK Then RedrawSelectedLoan()
    End Sub

    ''' <summary>
    ''' A fresh AdditionalFee is handed to the dialog, and it is stored only when the user confirms.
    ''' </summary>
    Private Sub mnuOneTimeFee_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOneTimeFee.Click
        If pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) Then
            MsgBox("This loan is locked by another user.")
            Exit Sub
        Else
            pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) = True
        End If

        Dim FAF As New frmAdditionalFee
        FAF.Portfolio = pfl
        FAF.Loan = CurrentLoan
        FAF.AdditionalFee = New MLP2.AdditionalFee
        If FAF.ShowDialog = DialogResult.OK Then
            ' This insert keys on the fee's own ObjectID rather than 0, then recomputes the loan
            ' with CalculateLoan instead of ComputeBalance.
            pfl.LoanObject(FAF.AdditionalFee.ObjectID, MLP2.MLP2ObjectTypes.AdditionalFee, True) = FAF.AdditionalFee
            pfl.CalculateLoan(CurrentLoan.ObjectID)
        End If

        'Unlock loan
        pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) = False
        If FAF.DialogResult = DialogResult.OK Then RedrawSelectedLoan()
    End Sub

    ''' <summary>
    ''' The loan is recomputed and redrawn after the dialog closes regardless of its result.
    ''' </summary>
    Private Sub mnuManageFees_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuManageFees.Click
        If pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) Then
            MsgBox("This loan is locked by another user.")
            Exit Sub
        Else
            pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) = True
        End If

        Dim MF As New frmManageFees
        MF.Portfolio = pfl
        MF.Loan = CurrentLoan
        MF.ShowDialog()

        'Recompute current loan
        pfl.CalculateLoan(CurrentLoan.ObjectID)

        'Unlock loan
        pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) = False
        RedrawSelectedLoan()
    End Sub

    Private Sub mnuChangeRegularPayment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuChangeRegularPayment.Click, mnuC_ChangePayment.Click
        If pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) Then
            MsgBox("This loan is locked by another user.")
            Exit Sub
        Else
            pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) = True
        End If

        Dim CRP As New frmRegularPayment
        ' This is the one dialog here that is given the main form as its Owner.
        CRP.Owner = Me
        CRP.Portfolio = pfl
        CRP.Loan = CurrentLoan

        If CRP.ShowDialog() = DialogResult.OK Then
            ' The returned regular payment is stored with ID 0, and the loan is recomputed by the
            ' ID of the loan the dialog holds.
            pfl.LoanObject(0, MLP2.MLP2ObjectTypes.RegularPayment, True) = CRP.RegularPayment
            pfl.CalculateLoan(CRP.Loan.ObjectID)
        End If

        'Unlock loan
        pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) = False
        If CRP.DialogResult = DialogResult.OK Then RedrawSelectedLoan()
    End Sub

    ''' <summary>
    ''' As with the other manager dialogs, the loan is recomputed and redrawn after closing whatever
    ''' the dialog returned.
    ''' </summary>
    Private Sub mnuManageRegularPayments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuManageRegularPayments.Click
        If pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) Then
            MsgBox("This loan is locked by another user.")
            Exit Sub
        Else
            pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) = True
        End If

        Dim mrp As New frmManageRegularPayments
        mrp.Portfolio = pfl
        mrp.Loan = CurrentLoan
        mrp.ShowDialog()

        'Recompute current loan
        pfl.CalculateLoan(CurrentLoan.ObjectID)

        'Unlock loan
        pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) = False

        'Refresh the grid
        RedrawSelectedLoan()
    End Sub

    ''' <summary>
    ''' The lock is keyed by CurrentLoan.ObjectType here rather than the Loan constant, and the
    ''' check, set and clear below all use that same pair.
    ''' </summary>
    Private Sub mnuChangeBorrowers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuChangeBorrowers.Click, mnuC_ChangeBorrower.Click
        If pfl.Locked(CurrentLoan.ObjectID, CurrentLoan.ObjectType) Then
            MsgBox("This loan is locked by another user.")
            Exit Sub
        Else
            pfl.Locked(CurrentLoan.ObjectID, CurrentLoan.ObjectType) = True
        End If

        Dim LWO As New frmLoanWiz8Borrowers
        'Send form instances
        LWO.Portfolio = pfl
        LWO.Loan = CurrentLoan

        'Display form
        LWO.EnableBack = False
        ' The borrower wizard page is reused on its own: Back is off, Next is hidden and Finish is
        ' the only way forward.
        LWO.EnableNext = ButtonEnableStates.Hidden
        LWO.EnableFinish = ButtonEnableStates.Enabled
        Dim r As DialogResult = LWO.ShowDialog

        ' OK and Yes both count as accepted. The loan is saved under its existing ID and type
        ' instead of being inserted with 0.
        If r = DialogResult.OK Or r = DialogResult.Yes Then
            'Signals to save the current borrower
            pfl.LoanObject(CurrentLoan.ObjectID, CurrentLoan.ObjectType, True) = CurrentLoan
        End If

        'Unlock loan
        pfl.Locked(CurrentLoan.ObjectID, CurrentLoan.ObjectType) = False
        'Updates changes
        If r = DialogResult.OK Or r = DialogResult.Yes Then RedrawSelectedLoan()
    End Sub

    ''' <summary>
    ''' The lender list opens in ReturnValue mode so it can hand back a chosen lender. It is not
    ''' given the loan.
    ''' </summary>
    Private Sub mnuChangeLender_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuChangeLender.Click, mnuC_ChangeLender.Click
        If pfl.Locked(CurrentLoan.ObjectID, CurrentLoan.ObjectType) Then
            MsgBox("This loan is locked by another user.")
            Exit Sub
        Else
            pfl.Locked(CurrentLoan.ObjectID, CurrentLoan.ObjectType) = True
        End If

        Dim frmSLND As New frmManageLenders
        frmSLND.Portfolio = pfl
        frmSLND.FormMode = FormModes.ReturnValue
        Dim r As DialogResult = frmSLND.ShowDialog()
        If r = DialogResult.OK Or r = DialogResult.Yes Then
            'New lender was selected to replace the current lender
            CurrentLoan("LenderID") = frmSLND.SelectedLender.ObjectID
            ' The loan is written back under its own ID and type, so the new LenderID is what is
            ' stored.
            pfl.LoanObject(CurrentLoan.ObjectID, CurrentLoan.ObjectType, True) = CurrentLoan
        End If

        'Unlock loan
        pfl.Locked(CurrentLoan.ObjectID, CurrentLoan.ObjectType) = False
        'Refresh the grid
        If r = DialogResult.OK Or r = DialogResult.Yes Then RedrawSelectedLoan()
    End Sub

    ''' <summary>
    ''' Unlike the handlers above, this one neither checks nor sets the loan lock. It recomputes the
    ''' loan after the dialog whatever the result, and does not redraw the row.
    ''' </summary>
    Private Sub mnuMultipleLenders_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMultipleLenders.Click
        Dim FMLR As New frmMultipleLenders
        FMLR.Portfolio = pfl
        FMLR.Loan = CurrentLoan
        FMLR.ShowDialog()
        pfl.CalculateLoan(CurrentLoan.ObjectID)
    End Sub

    ''' <summary>
    ''' Does nothing unless at least one loan is selected and the chosen file already exists, so
    ''' exports can only go into an existing portfolio file.
    ''' </summary>
    Private Sub mnuExportLoans_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExportLoans.Click
        If lvLoans.SelectedItems.Count > 0 Then
            Dim OFD As New OpenFileDialog
            OFD.InitialDirectory = MLP2.Config.DefaultOpenDirectory
            OFD.Filter = "Moneylender Portfolios (*.mlp)|*.mlp|All File (*.*)|*.*"
            OFD.Title = "Export selected loans to external portfolio..."
            If OFD.ShowDialog = DialogResult.OK Then
                If IO.File.Exists(OFD.FileName) Then
                    'Verify file exists
                    Dim s As Boolean = Config.PlaySounds
                    Me.Cursor = Cursors.WaitCursor
                    Config.PlaySounds = False
                    ProgressUpdate("Exporting Loans", 0)
                    'Open an external portfolio
                    Dim FPFL As New FilePortfolio
                    FPFL.FileName = OFD.FileName
                    FPFL.Open()
                    'Recreate the lender and third party arrays to allow similar functionality in 1.6
                    Dim b1a() As Long = {}, b1b() As Long = {}
                    Dim l1() As Long = {}, l1a() As Long = {}
                    Dim t1() As Long = {}, t1a() As Long = {}
                    Dim ub As Integer
                    'Step through each individual loan, replacing references as it goes
                    ub = lvLoans.SelectedItems.Count - 1
                    For i As Integer = 0 To ub
                        ' The percentage passed here is 100 times the step weight times the share
                        ' of loans done, converted with CInt.
                        ProgressUpdate("Copying Borrower1", CInt(100 * 0.1 * (i + 1) / (ub + 1)))
                        ' The loan object comes from the list item's Tag, so its field changes
                        ' below apply to the object shown in the list.
                        Dim cl As Loan = CType(lvLoans.SelectedItems(i).Tag, Loan)
                        ' Each borrower is copied once per export. If two loans both have
                        ' Borrower1 17 and the first copy gets ID 3, the second loan finds 17 in
                        ' b1a and is set to 3 without a second insert.
                        If Array.IndexOf(b1a, cl("Borrower1")) < 0 Then
                            'Copy borrower1 into the list
                            Dim b1 As LoanObject = pfl.LoanObject(CLng(cl("Borrower1")), MLP2.MLP2ObjectTypes.Borrower, True)
                            ' The arrays start empty, so UBound gives -1 and the first entry lands
                            ' at index 0.
                            Dim ub1 As Integer = UBound(b1a) + 1
                            ReDim Preserve b1a(ub1), b1b(ub1)
                            ' The source ID must be recorded before the insert, because the insert
                            ' on the next line gives b1 the external file's ID.
                            b1a(ub1) = b1.ObjectID
                            FPFL.LoanObject(0, MLP2.MLP2ObjectTypes.Borrower, True) = b1
                            ' After the insert, the same object carries the external ID, which
                            ' becomes the mapped value.
                            b1b(ub1) = b1.ObjectID
                            cl("Borrower1") = b1.ObjectID
                        Else
                            'Decode existing value and update
                            cl("Borrower1") = b1b(Array.IndexOf(b1a, cl("Borrower1")))
                        End If
                        ProgressUpdate("Copying Borrower1", CInt(100 * 0.12 * (i + 1) / (ub + 1)))
                        ' Borrower2 to Borrower4 are copied only when greater than 0. They share
                        ' the b1a/b1b map with Borrower1, so a person listed in different slots on
                        ' different loans is still copied once.
                        If cl("Borrower2") > 0 Then
                            If Array.IndexOf(b1a, cl("Borrower2")) < 0 Then
                                Dim b1 As LoanObject = pfl.LoanObject(CLng(cl("Borrower2")), MLP2.MLP2ObjectTypes.Borrower, True)
                                Dim ub1 As Integer = UBound(b1a) + 1
                                ReDim Preserve b1a(ub1), b1b(ub1)
                                b1a(ub1) = b1.ObjectID
                                FPFL.LoanObject(0, MLP2.MLP2ObjectTypes.Borrower, True) = b1
                                b1b(ub1) = b1.ObjectID
                                cl("Borrower2") = b1.ObjectID
                            Else
                                'Decode existing value and update
                                cl("Borrower2") = b1b(Array.IndexOf(b1a, cl("Borrower2")))
                            End If
                        End If
                        ProgressUpdate("Copying Borrower1", CInt(100 * 0.14 * (i + 1) / (ub + 1)))
                        If cl("Borrower3") > 0 Then
                            If Array.IndexOf(b1a, cl("Borrower3")) < 0 Then
                                Dim b1 As LoanObject = pfl.LoanObject(CLng(cl("Borrower3")), MLP2.MLP2ObjectTypes.Borrower, True)
                                Dim ub1 As Integer = UBound(b1a) + 1
                                ReDim Preserve b1a(ub1), b1b(ub1)
                                b1a(ub1) = b1.ObjectID
                                FPFL.LoanObject(0, MLP2.MLP2ObjectTypes.Borrower, True) = b1
                                b1b(ub1) = b1.ObjectID
                                cl("Borrower3") = b1.ObjectID
                            Else
                                'Decode existing value and update
                                cl("Borrower3") = b1b(Array.IndexOf(b1a, cl("Borrower3")))
                            End If
                        End If
                        ProgressUpdate("Copying Borrower1", CInt(100 * 0.16 * (i + 1) / (ub + 1)))
                        If cl("Borrower4") > 0 Then
                            If Array.IndexOf(b1a, cl("Borrower4")) < 0 Then
                                Dim b1 As LoanObject = pfl.LoanObject(CLng(cl("Borrower4")), MLP2.MLP2ObjectTypes.Borrower, True)
                                Dim ub1 As Integer = UBound(b1a) + 1
                                ReDim Preserve b1a(ub1), b1b(ub1)
                                b1a(ub1) = b1.ObjectID
                                FPFL.LoanObject(0, MLP2.MLP2ObjectTypes.Borrower, True) = b1
                                b1b(ub1) = b1.ObjectID
                                cl("Borrower4") = b1.ObjectID
                            Else
                                'Decode existing value and update
                                cl("Borrower4") = b1b(Array.IndexOf(b1a, cl("Borrower4")))
                            End If
                        End If
                        ProgressUpdate("Copying Borrower1", CInt(100 * 0.18 * (i + 1) / (ub + 1)))
                        ' Unlike the extra borrowers, the lender is always copied, with no
                        ' greater-than-zero test.
                        If Array.IndexOf(l1, cl("LenderID")) < 0 Then
                            Dim l As LoanObject = pfl.LoanObject(CLng(cl("LenderID")), MLP2.MLP2ObjectTypes.Lender, True)
                            Dim ub1 As Integer = UBound(l1) + 1
                            ReDim Preserve l1(ub1), l1a(ub1)
                            l1(ub1) = l.ObjectID
                            FPFL.LoanObject(0, MLP2.MLP2ObjectTypes.Lender, True) = l
                            l1a(ub1) = l.ObjectID
                            cl("LenderID") = l.ObjectID
                        Else
                            'Decode existing value and update
                            cl("LenderID") = l1a(Array.IndexOf(l1, cl("LenderID")))
                        End If
                        ProgressUpdate("Copying Loan: " & cl("AccountNumber"), CInt(100 * 0.2 * (i + 1) / (ub + 1)))
                        ' The source ID is kept in od because inserting cl on the next line
                        ' changes its ObjectID, and the child record lookups below need the source
                        ' ID.
                        Dim od As Long = cl.ObjectID
                        FPFL.LoanObject(0, MLP2.MLP2ObjectTypes.Loan, True) = cl
                        ' With 4 loans selected, on the second loan (i = 1) this step reports
                        ' CInt(100 * 0.3 * 2 / 4) = 15.
                        ProgressUpdate("Copying Additional Fee Records", CInt(100 * 0.3 * (i + 1) / (ub + 1)))
                        'Fees
                        Dim o() As LoanObject = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.AdditionalFee, 2, od)
                        ' Fees are found through subindex 2 and the other child types through
                        ' subindex 1, all keyed by the source ID od. Each fee's ThirdPartyID is
                        ' mapped through t1/t1a the same way borrowers are.
                        For k As Integer = 0 To UBound(o)
                            'Insert 3rd party
                            If Array.IndexOf(t1, o(k)("ThirdPartyID")) < 0 Then
                                Dim t As LoanObject = pfl.LoanObject(CLng(o(k)("ThirdPartyID")), MLP2.MLP2ObjectTypes.ThirdParty, True)
                                Dim ub1 As Integer = UBound(t1) + 1
                                ReDim Preserve t1(ub1), t1a(ub1)
                                t1(ub1) = t.ObjectID
                                FPFL.LoanObject(0, MLP2.MLP2ObjectTypes.ThirdParty, True) = t
                                t1a(ub1) = t.ObjectID
                                o(k)("ThirdPartyID") = t.ObjectID
                            Else
                                'Decode existing value and update
                                o(k)("ThirdPartyID") = t1a(Array.IndexOf(t1, o(k)("ThirdPartyID")))
                            End If
                            ' Each child is pointed at the loan's new ID before its own insert, so
                            ' it links to the copy in the external file.
                            o(k)("LoanID") = cl.ObjectID
                            FPFL.LoanObject(0, o(k).ObjectType, True) = o(k)
                        Next
                        ProgressUpdate("Copying Extended Notes Records", CInt(100 * 0.4 * (i + 1) / (ub + 1)))
                        'Extended notes
                        o = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.ExtendedLoanNotes, 1, od)
                        ' Extended notes carry no reference other than the loan, so only LoanID is
                        ' rewritten.
                        For k As Integer = 0 To UBound(o)
                            o(k)("LoanID") = cl.ObjectID
                            'Loan object reserved
                            FPFL.LoanObject(0, o(k).ObjectType, True) = o(k)
                        Next
                        ProgressUpdate("Copying Lender Association Records", CInt(100 * 0.5 * (i + 1) / (ub + 1)))
                        'Lender association
                        o = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.LenderAssociation, 1, od)
                        ' Lender associations share the l1/l1a map with the loan's main lender, so
                        ' a lender already copied as a main lender is reused rather than inserted
                        ' again.
                        For k As Integer = 0 To UBound(o)
                            'Insert lender
                            If Array.IndexOf(l1, o(k)("LenderID")) < 0 Then
                                Dim l As LoanObject = pfl.LoanObject(CLng(o(k)("LenderID")), MLP2.MLP2ObjectTypes.Lender, True)
                                Dim ub1 As Integer = UBound(l1) + 1
                                ReDim Preserve l1(ub1), l1a(ub1)
                                l1(ub1) = l.ObjectID
                                FPFL.LoanObject(0, MLP2.MLP2ObjectTypes.Lender, True) = l
                                l1a(ub1) = l.ObjectID
                                o(k)("LenderID") = l.ObjectID
                            Else
                                'Decode existing value and update
                                o(k)("LenderID") = l1a(Array.IndexOf(l1, o(k)("LenderID")))
                            End If
                            o(k)("LoanID") = cl.ObjectID
                            'Loan object reserved
                            FPFL.LoanObject(0, o(k).ObjectType, True) = o(k)
                        Next
                        ' Payments, quick notes, rates and regular payments are copied the same
                        ' way: fetch by od, repoint LoanID, then insert with ID 0 under the
                        ' record's own type.
                        ProgressUpdate("Copying Payments", CInt(100 * 0.6 * (i + 1) / (ub + 1)))
                        'Payments
                        o = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Payment, 1, od)
                        For k As Integer = 0 To UBound(o)
                            o(k)("LoanID") = cl.ObjectID
                            'Loan object reserved
                            FPFL.LoanObject(0, o(k).ObjectType, True) = o(k)
                        Next
                        ProgressUpdate("Copying QuickNotes", CInt(100 * 0.7 * (i + 1) / (ub + 1)))
                        'QuickNotes
                        o = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.QuickNote, 1, od)
                        For k As Integer = 0 To UBound(o)
                            o(k)("LoanID") = cl.ObjectID
                            'Loan object reserved
                            FPFL.LoanObject(0, o(k).ObjectType, True) = o(k)
                        Next
                        ProgressUpdate("Copying Rates", CInt(100 * 0.8 * (i + 1) / (ub + 1)))
                        'Rates
                        o = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.Rate, 1, od)
                        For k As Integer = 0 To UBound(o)
                            o(k)("LoanID") = cl.ObjectID
                            'Loan object reserved
                            FPFL.LoanObject(0, o(k).ObjectType, True) = o(k)
                        Next
                        ProgressUpdate("Copying Regular Payments", CInt(100 * 0.9 * (i + 1) / (ub + 1)))
                        'Regular Payments
                        o = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.RegularPayment, 1, od)
                        For k As Integer = 0 To UBound(o)
                            o(k)("LoanID") = cl.ObjectID
                            'Loan object reserved
                            FPFL.LoanObject(0, o(k).ObjectType, True) = o(k)
                        Next
                    Next
                    ' The external file is closed only after every selected loan and all its
                    ' records have been written.
                    FPFL.Close()
                    ' Each insert above gave its object the external portfolio's ID, and those
                    ' objects are this portfolio's cached records and listed loans: reload them.
                    pfl.ClearCache()
                    RefreshView()
                    Config.PlaySounds = s
                    If s Then Beep()
                    ' The progress display is reset to 0 with a completion message once the view
                    ' has been reloaded.
                    ProgressUpdate("Export Complete", 0)
                    Me.Cursor = Cursors.Default
                End If
            End If
        End If

    End Sub

#End Region

#Region "Late fees and tracking"

    ''' <summary>
    ''' Uses the same lock, dialog, ComputeBalance, unlock and redraw sequence as payment
    ''' management.
    ''' </summary>
    Private Sub mnu_ln_LateFeeSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_ln_LateFeeSettings.Click
        If pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) Then
            MsgBox("This loan is locked by another user.")
            Exit Sub
        Else
            pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) = True
        End If

        Dim FLF As New frmLateFees
        FLF.Loan = CurrentLoan
        FLF.Portfolio = pfl
        FLF.ShowDialog()

        'Recompute current loan
        MLP2.LoanCalculator.ComputeBalance(FLF.Loan, pfl, True)

        'Unlock loan
        pfl.Locked(CurrentLoan.ObjectID, MLP2.MLP2ObjectTypes.Loan) = False

        'Refresh loan object
        RedrawSelectedLoan()
    End Sub

#End Region

#Region "Quick notes and stuff"

    ''' <summary>
    ''' Selecting every item also makes every loan a candidate for commands that act on the
    ''' selection, such as export.
    ''' </summary>
    Private Sub mnuSelectAllLoans_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSelectAllLoans.Click
        'Select all loans
        For i As Integer = 0 To lvLoans.Items.Count - 1
            lvLoans.Items(i).Selected = True
        Next
    End Sub

    ''' <summary>
    ''' Opens the quick notes list for the current loan. No lock is taken and nothing is recomputed.
    ''' </summary>
    Private Sub mnuManageNotices_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuManageNotices.Click
        Dim FQN As New frmQuickNotes
        FQN.Portfolio = pfl
        FQN.Loan = CurrentLoan
        FQN.ShowDialog()
    End Sub

    Private Sub mnuNewNotice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewNotice.Click
        'Add new quick note
        Dim f As New frmQuickNote
        f.Portfolio = pfl
        f.Loan = CurrentLoan
        f.QuickNote = New MLP2.QuickNote
        ' Only after a confirmed save is the new note stored with ID 0 and the notes list opened
        ' for the same loan. On Cancel, nothing is written and no list is shown.
        If f.ShowDialog = DialogResult.OK Then
            pfl.LoanObject(0, MLP2.MLP2ObjectTypes.QuickNote, True) = f.QuickNote
            Dim r As New frmQuickNotes
            r.Portfolio = pfl
            r.Loan = CurrentLoan
            r.ShowDialog()
        End If

    End Sub

    Private Sub mnuHistoricalStatement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHistoricalStatement.Click
        If Not IsNothing(CurrentLoan) Then
            ' TemplateText.MainWindow is set before the template form is built. That form receives
            ' the portfolio but not the loan.
            TemplateText.MainWindow = Me
            Dim HST As New frmHistoricalTemplate(pfl)
            HST.Owner = Me
            HST.ShowDialog()
        End If
    End Sub

#End Region

End Class
