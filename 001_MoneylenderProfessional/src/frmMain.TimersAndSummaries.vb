' Runs the form's timed and menu-driven work on the open portfolio in pfl. One timer writes
' timestamped backup copies and prunes the oldest ones, and another pops up quick notes that have
' come due. Menu handlers open summary and edit dialogs for the selected loan, its first borrower
' and its lender. Loan lists are rebuilt by RefreshHelper2 and then RefreshHelper, followed by the
' list's EndUpdate, the selection handler and ToggleEnabledItems. Deleting a loan removes its
' dependent records first, and an update loop checks for downloads hourly and can restart the
' program.
Imports System.Math
Imports BelreRo
Imports Moneylender_Professional.MLP2
Imports System.IO
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The timer tick and the menu click both run this handler, so a manual backup follows the same
    ''' path. A network portfolio, a disabled setting or a missing folder each stop the timer and
    ''' show the reason in pnlBackup.
    ''' </summary>
    Private Sub tmrAutoBackup_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrAutoBackup.Tick, mnuAutoBackupPortfolio.Click
        ' The casts to FilePortfolio further down are only reached after this check returns for
        ' network portfolios.
        If pfl.IsNetwork Then
            pnlBackup.Text = "Network"
            tmrAutoBackup.Stop()
            Exit Sub
        End If

        If Config.AutoBackup Then
            If Directory.Exists(Config.AutoBackupFile) Then
                pnlBackup.Text = "Creating Backup..."
                Cursor = Cursors.WaitCursor
                ' DoEvents lets the status text and wait cursor repaint before the file work
                ' blocks the form's thread.
                Application.DoEvents()
                Dim sFiles() As String ' We need to clean up any previously backed up file that exceeds the iteration count.
                Dim sBFile As String
                ' lLoc is the 1-based position just after the last separator, which is where the
                ' file name starts; with no separator InStrRev gives 0, so lLoc is 1.
                Dim lLoc As Integer = InStrRev(DirectCast(pfl, FilePortfolio).FileName, Path.DirectorySeparatorChar) + 1
                ' The portfolio name is the text between the last directory separator and the last
                ' ".". For example, "C:\Data\Book.mlp" gives "Book".
                Dim sPortfolio As String = Mid(DirectCast(pfl, FilePortfolio).FileName, lLoc, (InStrRev(DirectCast(pfl, FilePortfolio).FileName, ".") - lLoc))
                ' The pattern matches names built the same way as the new backup below: the
                ' portfolio name followed by a bracketed timestamp.
                sFiles = Directory.GetFiles(Config.AutoBackupFile & "\", sPortfolio & " (" & "????-??-?? ??-??-??" & ").mlp")
                Dim sFile As String
                ' With a copy count of 5 and 7 existing backups, UBound is 6 and the loop runs
                ' from 0 to (6-5)+1 = 2. That deletes the three oldest, so after the new copy
                ' there are 5. Sorting gives age order because every name has the same prefix and
                ' a zero-padded timestamp.
                If Not IsNothing(sFiles) AndAlso UBound(sFiles) >= (Config.AutoBackupCopyCount - 1) Then
                    Array.Sort(sFiles)
                    For I As Integer = 0 To (UBound(sFiles) - Config.AutoBackupCopyCount) + 1
                        File.Delete(sFiles(I))
                    Next
                End If
                ' Clean up any buggy files.
                sFiles = Directory.GetFiles(Config.AutoBackupFile & "\", "*.mlx")
                For Each sFile In sFiles
                    File.Delete(sFile)
                Next
                Dim dTime As Date = Now
                ' Each date and time part is zero-padded, so names sort in time order and match
                ' the wildcard pattern used for pruning.
                sBFile = Config.AutoBackupFile & "\" & sPortfolio & " (" & Format(dTime.Year, "0000") & "-" & Format(dTime.Month, "00") & "-" & Format(dTime.Day, "00") & " " & Format(dTime.Hour, "00") & "-" & Format(dTime.Minute, "00") & "-" & Format(dTime.Second, "00") & ").mlp"
                DirectCast(pfl, FilePortfolio).Backup(sBFile)
                pnlBackup.Text = FormatDateTime(dTime, DateFormat.ShortDate) & " " & FormatDateTime(dTime, DateFormat.ShortTime)
                pnlBackup.Text = FormatDateTime(dTime, DateFormat.LongTime)
                Cursor = Cursors.Default
            Else
                pnlBackup.Text = "(!) Folder Missing"
                tmrAutoBackup.Stop()
            End If
        Else
            pnlBackup.Text = "Disabled"
            tmrAutoBackup.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Lender and first borrower are always looked up. Borrower slots 2 to 4 with an ID of 0 or
    ''' less show "n/a" instead.
    ''' </summary>
    Private Sub mnuLoanSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoanSummary.Click
        Dim ln As Loan = CurrentLoan
        If IsNothing(ln) Then Exit Sub
        Dim fs2 As New frmSummaryLoan
        fs2.lender = pfl.LoanObject(ln("LenderID"), MLP2ObjectTypes.Lender, True).ToString
        fs2.bwr1 = pfl.LoanObject(ln("Borrower1"), MLP2ObjectTypes.Borrower, True).ToString
        If ln("Borrower2") > 0 Then
            fs2.bwr2 = pfl.LoanObject(ln("Borrower2"), MLP2ObjectTypes.Borrower, True).ToString
        Else
            fs2.bwr2 = "n/a"
        End If
        If ln("Borrower3") > 0 Then
            fs2.bwr3 = pfl.LoanObject(ln("Borrower3"), MLP2ObjectTypes.Borrower, True).ToString
        Else
            fs2.bwr3 = "n/a"
        End If
        If ln("Borrower4") > 0 Then
            fs2.bwr4 = pfl.LoanObject(ln("Borrower4"), MLP2ObjectTypes.Borrower, True).ToString
        Else
            fs2.bwr4 = "n/a"
        End If
        fs2.LoanObject = ln
        fs2.ShowDialog()
    End Sub

    Private Sub mnuBorrowerSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBorrowerSummary.Click
        If IsNothing(CurrentLoan) Then Exit Sub
        Dim fs As New frmSummaryLoan
        ' The borrower summary reuses the loan summary form and passes the borrower record as its
        ' LoanObject.
        fs.LoanObject = pfl.LoanObject(CurrentLoan("Borrower1"), MLP2ObjectTypes.Borrower, True)
        fs.ShowDialog()
    End Sub

    Private Sub mnuLenderSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLenderSummary.Click
        If IsNothing(CurrentLoan) Then Exit Sub
        Dim fs As New frmSummaryLoan
        fs.LoanObject = pfl.LoanObject(CurrentLoan("LenderID"), MLP2ObjectTypes.Lender, True)
        fs.ShowDialog()
    End Sub

    Private Sub mnuEditCustom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditCustom.Click
        Dim frm As New frmLoanWizA1Custom
        frm.Loan = CurrentLoan
        frm.Custom1 = pfl.CustomField(MLP2ObjectTypes.Loan, 1)
        frm.Custom2 = pfl.CustomField(MLP2ObjectTypes.Loan, 2)
        frm.ExtendedFields = pfl.phHeader.ExtendedFields
        frm.EnableBack = False
        frm.EnableNext = ButtonEnableStates.Hidden
        frm.EnableFinish = ButtonEnableStates.Enabled
        ' Any result other than Cancel writes the edited loan back under its ObjectID, then
        ' redraws only the selected row.
        If frm.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            pfl.LoanObject(CurrentLoan.ObjectID, MLP2ObjectTypes.Loan, True) = frm.Loan
            RedrawSelectedLoan()
        End If
    End Sub

    Private Sub mnuEditBorrower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditBorrower.Click
        Wizards.BorrowerWizard(pfl.LoanObject(CurrentLoan("Borrower1"), MLP2ObjectTypes.Borrower, True), pfl)
    End Sub

    Private Sub mnuEditLender_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditLender.Click
        Wizards.LenderWizard(pfl.LoanObject(CurrentLoan("LenderID"), MLP2ObjectTypes.Lender, True), pfl)
    End Sub

    ''' <summary>
    ''' Asks the portfolio for quick notes falling between the last notice time and now, then moves
    ''' that time forward. The next tick therefore starts its window where this one ended.
    ''' </summary>
    Private Sub tmrSchedule_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSchedule.Tick
        ' On Error Resume Next carries on past any failing statement, so the notice time still
        ' advances even if a popup fails.
        On Error Resume Next
        If IsNothing(pfl) Then Exit Sub
        If pfl.IsNetwork Then Exit Sub
        Dim dLastTime As Date = Config.LastNoticeTime
        Dim dCurTime As Date = Now()
        Dim aLoad() As LoanObject = pfl.GetCurrentQuickNotes(dLastTime, dCurTime)
        Dim n As Integer = aLoad.Length
        ' With 35 notes, Yes shows 20, No shows all 35 and Cancel shows none. In every case the
        ' stored time moves to dCurTime, so notes that were not shown fall outside the next query
        ' window.
        If n > 20 Then
            Select Case (MessageBox.Show("There are " & n & " quicknotes about to pop up.  Press 'Yes' to only see the first 20, or press 'No' to see all of them.", "Limit popups to 20?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1))
                Case Windows.Forms.DialogResult.Cancel : n = 0
                Case Windows.Forms.DialogResult.Yes : n = 20
            End Select
        End If
        For I As Integer = 0 To (n - 1)
            Dim frm As New frmQuickNotice
            frm.SetNote(CType(aLoad(I), MLP2.QuickNote), pfl)
            frm.Show()
        Next
        ' The notice time is kept both in the program settings and in the portfolio header.
        Config.LastNoticeTime = dCurTime
        pfl.phHeader.LastNoticeTime = dCurTime
    End Sub

    ''' <summary>
    ''' When bIgnoreProgress is set, this does nothing. Values above 100 are capped, so 130 shows as
    ''' a full bar.
    ''' </summary>
    Public Sub ProgressUpdate(ByVal svText As String, ByVal nvPercent As Integer)
        If bIgnoreProgress Then Exit Sub
        If pbMainProgress.Maximum <> 100 Then pbMainProgress.Maximum = 100
        pnlMain.Text = svText
        pbMainProgress.Value = Min(nvPercent, 100)
    End Sub

    ''' <summary>
    ''' Collects the loans whose subindexes 2 through 5 match the borrower's ID and joins them into
    ''' one array for RefreshHelper.
    ''' </summary>
    Public Sub ShowBorrowerLoans(ByVal bwr As Borrower)
        If Not IsNothing(pfl) Then
            RefreshHelper2()
            Dim tBorrowers(3)() As LoanObject
            tBorrowers(0) = pfl.SortSubindexRecords(MLP2ObjectTypes.Loan, 2, bwr.ObjectID)
            tBorrowers(1) = pfl.SortSubindexRecords(MLP2ObjectTypes.Loan, 3, bwr.ObjectID)
            tBorrowers(2) = pfl.SortSubindexRecords(MLP2ObjectTypes.Loan, 4, bwr.ObjectID)
            tBorrowers(3) = pfl.SortSubindexRecords(MLP2ObjectTypes.Loan, 5, bwr.ObjectID)

            Dim aLoan() As LoanObject = {}
            Dim nCount As Integer = 0
            For X As Integer = 0 To 3
                If UBound(tBorrowers(X)) >= 0 Then
                    ' Grows aLoan by the size of this batch. Starting empty (UBound -1) with 3
                    ' loans (UBound 2) gives a new UBound of -1+2+1 = 2, which is 3 slots. nCount
                    ' is the next slot to fill.
                    ReDim Preserve aLoan(UBound(aLoan) + UBound(tBorrowers(X)) + 1)
                    For J As Integer = 0 To UBound(tBorrowers(X))
                        aLoan(nCount) = tBorrowers(X)(J)
                        nCount += 1
                    Next
                End If
            Next
            RefreshHelper(aLoan)
            lvLoans.EndUpdate()
        Else
            lvLoans.BeginUpdate()
            lvLoans.Enabled = False
            lvLoans.Items.Clear()
            lvLoans.EndUpdate()
        End If
        ' The selection handler is called with no arguments so selection-dependent controls match
        ' the rebuilt list.
        lvLoans_SelectedIndexChanged(Nothing, Nothing)
        ToggleEnabledItems()
    End Sub

    ''' <summary>
    ''' Child records are removed before the loan record itself. Fees are found through subindex 2
    ''' and every other record type through subindex 1.
    ''' </summary>
    Private Sub DeleteLoan(ByVal ln As Loan)
        Dim lLoanID As Long = ln.ObjectID
        DeleteLoanRecords(MLP2ObjectTypes.AdditionalFee, lLoanID, 2)
        DeleteLoanRecords(MLP2ObjectTypes.Payment, lLoanID, 1)
        DeleteLoanRecords(MLP2ObjectTypes.Rate, lLoanID, 1)
        DeleteLoanRecords(MLP2ObjectTypes.RegularPayment, lLoanID, 1)
        DeleteLoanRecords(MLP2ObjectTypes.LenderAssociation2, lLoanID, 1)
        DeleteLoanRecords(MLP2ObjectTypes.LateFee, lLoanID, 1)
        DeleteLoanRecords(MLP2ObjectTypes.ExtendedLoanNotes, lLoanID, 1)
        DeleteLoanRecords(MLP2ObjectTypes.QuickNote, lLoanID, 1)
        pfl.DeleteObject(lLoanID, ln.ObjectType)
    End Sub

    Private Sub DeleteLoanRecords(ByVal recType As MLP2ObjectTypes, ByVal LoanId As Long, ByVal nvIndex As Integer)
        Dim aLoans() As LoanObject = pfl.SortSubindexRecords(recType, nvIndex, LoanId)
        ' An empty result has UBound -1, so the loop body never runs.
        For I As Integer = 0 To UBound(aLoans)
            pfl.DeleteObject(aLoans(I).ObjectID, aLoans(I).ObjectType)
        Next
    End Sub

    ''' <summary>
    ''' Exceptions from a check are discarded. The thread then sleeps 3,600,000 ms (one hour) and
    ''' calls itself again. Because it blocks for an hour and CheckAndDownload routes form work
    ''' through Invoke, this belongs on a thread other than the form's.
    ''' </summary>
    Private Sub CheckUpdates()
        Try
            CheckAndDownload()
        Catch ex As Exception
        End Try
        Thread.Sleep(3600000)
        CheckUpdates()
    End Sub

    Private Sub CheckAndDownload()
        Try
            ' The status handler is attached only when act is first created, so repeated hourly
            ' checks don't stack handlers.
            If IsNothing(act) Then
                act = New ApplicationUpdate
                AddHandler act.StatusUpdate, AddressOf UpdateStatusUpdates
            End If
            ' The stored license key is sent only if it is longer than 10 characters; otherwise
            ' the fixed string in the call is sent.
            If act.CheckAndDownload("Moneylender Professional|MLPR|2.0000", Config.AssemblyVersion, Application.StartupPath, If(Config.LicenseKey.Length > 10, Config.LicenseKey, "000000000000000")) Then
                If MsgBox("An updated version of this program has been downloaded.  To begin using the update you must close and reopen the program.  Would you like to do this now?", MsgBoxStyle.YesNo, "Restart Program?") = MsgBoxResult.Yes Then
                    If Not IsNothing(pfl) Then
                        If MsgBox("Would you like to backup your portfolio before restarting? (recommended)", MsgBoxStyle.YesNo, "Backup now?") = MsgBoxResult.Yes Then
                            ' The backup handler runs on the form's thread through Invoke, with
                            ' "update" as its sender.
                            Dim dBackup As New backupRunner(AddressOf mnuBackupPortfolio_Click)
                            Invoke(dBackup, New Object() {"update", Nothing})
                        Else
                            ' End stops the process at once after the restart helper is launched;
                            ' Close runs on the form's thread first, so the settings are saved whole.
                            Process.Start(Path.Combine(Application.StartupPath, "AppRun.exe"))
                            Invoke(New MethodInvoker(AddressOf Close))
                            End
                        End If
                    Else
                        ' With no portfolio open, the restart goes ahead without offering a
                        ' backup.
                        Process.Start(Path.Combine(Application.StartupPath, "AppRun.exe"))
                        Invoke(New MethodInvoker(AddressOf Close))
                        End
                    End If
                End If
            End If
            ' Settings are written after every check that returns normally. The End paths above
            ' stop the process before this line.
            MLP2.Config.Write()
        Catch ex As Exception
            UpdateStatusUpdates("Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' bSkipSave is passed through to RefreshHelper2. Unlike the borrower view, the list here is
    ''' built from every loan record.
    ''' </summary>
    Private Sub RefreshView(Optional ByVal bSkipSave As Boolean = False)
        If Not IsNothing(pfl) Then
            RefreshHelper2(bSkipSave)
            ProgressUpdate("Gathering List of Loans...", 0)
            Dim aLoans() As LoanObject = pfl.SortRecords(MLP2ObjectTypes.Loan)
            RefreshHelper(aLoans)
            lvLoans.EndUpdate()
            lblNoPortfolio.Visible = False
        Else
            lvLoans.BeginUpdate()
            lvLoans.Enabled = False
            lvLoans.Items.Clear()
            lvLoans.EndUpdate()
            ' The "no portfolio" label is shown only when pfl is Nothing and the list has been
            ' cleared and disabled.
            lblNoPortfolio.Visible = True
        End If
        lvLoans_SelectedIndexChanged(Nothing, Nothing)
        ToggleEnabledItems()
    End Sub

End Class
