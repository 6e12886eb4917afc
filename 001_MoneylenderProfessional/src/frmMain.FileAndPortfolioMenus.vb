Imports System.IO
Imports System.Threading
Imports Moneylender_Professional.MLP2

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Form state"

    ''' <summary>
    ''' The loan of the single selected row (DrawItem keeps it in the row's Tag), else Nothing.
    ''' </summary>
    Public ReadOnly Property CurrentLoan() As Loan
        Get
            If lvLoans.SelectedItems.Count = 1 Then Return CType(lvLoans.SelectedItems(0).Tag, Loan)
            Return Nothing
        End Get
    End Property

    Public Property IgnoreProgress() As Boolean
        Get
            Return bIgnoreProgress
        End Get
        Set(ByVal Value As Boolean)
            bIgnoreProgress = Value
        End Set
    End Property

    ''' <summary>
    ''' Wires the shared MainWindow references and the tray menu, lays out and fills the view, and
    ''' starts auto backup before choosing a portfolio. A file named on the command line wins over
    ''' the remembered last portfolio, which is reopened only when AutoOpen is set.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoanCalculator.MainWindow = Me
        MLP1.ConvertToMLP2.MainWindow = Me
        mlpHelp.HelpNamespace = MLP2.Help.HelpCatalog
        niNetwork.ContextMenu = mnuSysTrayIcon
        SetColumnWidths()
        RefreshView(True)
        StartAutoBackup()
        ' AppRun passes the portfolio as argument 1, quoted.
        Dim svArgs() As String = Environment.GetCommandLineArgs
        ' Trim removes the surrounding quotes. An argument naming a missing file falls through to
        ' the AutoOpen branch below.
        If svArgs.Length > 1 AndAlso File.Exists(svArgs(1).Trim(""""c)) Then
            ChangePortfolio(False, svArgs(1).Trim(""""c))
        ElseIf Config.AutoOpen AndAlso Config.LastCompany <> "" Then
            ' "ip|port" is a network portfolio; anything else is a file.
            If InStr(Config.LastCompany, "|") > 0 Then
                ' The saved network entry is passed whole, in the same "|"-joined form that
                ' mnuConnectNetwork_Click builds.
                ChangePortfolio(True, Config.LastCompany)
            ElseIf File.Exists(Config.LastCompany) Then
                ' A remembered file that no longer exists is skipped silently, so the form starts
                ' with no portfolio open.
                ChangePortfolio(False, Config.LastCompany)
            End If
        End If
        If Config.AutoUpdate Then
            ' The update check runs on its own thread so Load does not wait for it. IsBackground
            ' lets the process exit without waiting for that thread.
            thdUpdate = New Thread(AddressOf CheckUpdates)
            thdUpdate.IsBackground = True
            thdUpdate.Start()
        End If
        ' Cleared last so that frmMain_Move returns at once for every move or resize raised during
        ' Load, leaving Config.LastWindowState untouched.
        bLoading = False
    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Both timers stop before the portfolio closes, so no backup or scheduled tick fires while
        ' pfl is being torn down.
        tmrAutoBackup.Stop()
        tmrSchedule.Stop()
        SaveColumnWidths()
        ' Same order as mnuClosePortfolio_Click: pfl is Nothing before Close runs, so anything
        ' reached from inside Close sees no open portfolio.
        If Not IsNothing(pfl) Then
            Dim pf As Portfolio = pfl
            pfl = Nothing
            pf.Close()
        End If
        ' Hides the tray icon so it does not linger after the form is gone.
        niNetwork.Visible = False
        ' Written last so the column widths and window state gathered above are saved together.
        Config.Write(False)
    End Sub

    Private Sub frmMain_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move, MyBase.Resize
        If bLoading Then Exit Sub
        ' The tray icon restores the last state that was not minimized.
        If WindowState <> FormWindowState.Minimized Then Config.LastWindowState = WindowState
        ' Pins the progress bar to the right end of the status bar, centred vertically. For
        ' example, a status bar with Top 500 and Height 22 and a bar of Height 16 give Y = 500 +
        ' (22 - 16) \ 2 = 503.
        pbMainProgress.Location = New Point(pnlMain.Width - pbMainProgress.Width, sbMainWindow.Top + (sbMainWindow.Height - pbMainProgress.Height) \ 2)
        ' The bar overlaps the status bar, so it is raised to stay visible.
        pbMainProgress.BringToFront()
    End Sub

#End Region

#Region "File and Portfolio menus"

    Private Sub mnuNewPortfolio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewPortfolio.Click
        Dim sfd As New SaveFileDialog
        sfd.Filter = "Moneylender Portfolio (*.mlp)|*.mlp"
        ' The default folder is created when absent so the dialog can start in it.
        If Not Directory.Exists(Config.DefaultOpenDirectory) Then Directory.CreateDirectory(Config.DefaultOpenDirectory)
        sfd.InitialDirectory = Config.DefaultOpenDirectory
        If sfd.ShowDialog = DialogResult.OK Then
            ' FilePortfolio.Open creates the file when it is absent.
            ChangePortfolio(False, sfd.FileName)
            ' The settings step runs only if a portfolio actually ended up open after
            ' ChangePortfolio.
            If Not IsNothing(pfl) Then
                ' A new portfolio's settings are shown immediately, and TemplateText gets the
                ' window before the view is refreshed.
                pfl.ShowSettings()
                TemplateText.MainWindow = Me
                RefreshView()
            End If
        End If
    End Sub

    Private Sub mnuOpenPortfolio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenPortfolio.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = "Moneylender Portfolio (*.mlp)|*.mlp"
        If Not Directory.Exists(Config.DefaultOpenDirectory) Then Directory.CreateDirectory(Config.DefaultOpenDirectory)
        ofd.InitialDirectory = Config.DefaultOpenDirectory
        If ofd.ShowDialog = DialogResult.OK Then
            ChangePortfolio(False, ofd.FileName)
        End If
    End Sub

    Private Sub mnuConnectNetwork_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConnectNetwork.Click
        Dim frm As New frmNetworkConnection
        If frm.ShowDialog = DialogResult.OK Then
            ' Address, port, login and password are joined with "|". Load later treats any saved
            ' entry containing "|" as a network portfolio.
            ChangePortfolio(True, frm.IPAddress.ToString & "|" & frm.Port & "|" & frm.LoginID & "|" & frm.Password)
        End If
    End Sub

    ''' <summary>
    ''' Public and handled both by the menu and, via sender, by a network portfolio's
    ''' ConnectionAborted event. That handler is detached further down.
    ''' </summary>
    Public Sub mnuClosePortfolio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClosePortfolio.Click
        ' With no portfolio open this returns quietly, so a second call after an earlier close
        ' does nothing.
        If IsNothing(pfl) Then Exit Sub
        ' Auto backup stops while the portfolio closes; StartAutoBackup restarts it below with no
        ' portfolio open.
        tmrAutoBackup.Stop()
        SaveColumnWidths()
        ' pfl is cleared first: a network portfolio raises ConnectionAborted from inside Close.
        Dim pf As Portfolio = pfl
        pfl = Nothing
        ' Detaching before Close keeps a ConnectionAborted raised during Close from re-entering
        ' this method.
        If pf.IsNetwork Then RemoveHandler DirectCast(pf, NetworkPortfolio).ConnectionAborted, AddressOf mnuClosePortfolio_Click
        ' Raised by a lost connection, this runs inside the request that failed, after its message;
        ' the command that made the request then ends at its next error, which is let go once.
        If TypeOf sender Is NetworkPortfolio Then
            ' While this handler is attached, WinForms routes an unhandled UI-thread exception to
            ' it instead of its error dialog. EndAbortedCommand removes itself on the first such
            ' exception, so only one is absorbed.
            AddHandler Application.ThreadException, AddressOf EndAbortedCommand
            ' The queued removal runs after the current message finishes. If the aborted command
            ' raised no error, the handler therefore does not linger to swallow a later, unrelated
            ' one.
            BeginInvoke(New MethodInvoker(Sub() RemoveHandler Application.ThreadException, AddressOf EndAbortedCommand))
        End If
        pf.Close()
        niNetwork.Visible = False
        mnuNetworkPublish.Checked = False
        Text = "Moneylender Professional"
        StartAutoBackup()
        RefreshView()
    End Sub

    ''' <summary>
    ''' Its only work is unhooking itself, so the exception is dropped. Removing a handler that the
    ''' queued lambda has already removed does nothing.
    ''' </summary>
    Private Sub EndAbortedCommand(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        RemoveHandler Application.ThreadException, AddressOf EndAbortedCommand
    End Sub

    Public Sub mnuBackupPortfolio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBackupPortfolio.Click
        ' DirectCast requires the open portfolio to be a FilePortfolio.
        Dim svFile As String = DirectCast(pfl, FilePortfolio).FileName
        Dim sfd As New SaveFileDialog
        sfd.Filter = "Moneylender Portfolio (*.mlp)|*.mlp"
        sfd.InitialDirectory = Path.GetDirectoryName(svFile)
        If sfd.ShowDialog = DialogResult.OK Then
            ' A case-insensitive compare of full paths catches the same file named differently,
            ' e.g. "C:\Data\a.mlp" against "c:\data\A.MLP".
            If String.Compare(Path.GetFullPath(sfd.FileName), Path.GetFullPath(svFile), True) = 0 Then
                MsgBox("A backup cannot replace the open portfolio. Please choose another file.")
                Exit Sub
            End If
            DirectCast(pfl, FilePortfolio).Backup(sfd.FileName)
        End If
        ' Called with "update" before a restart: AppRun applies the downloaded update.
        If TypeOf sender Is String AndAlso CStr(sender) = "update" Then
            ' Me.Close runs the Closing handler, which closes the portfolio and writes Config. End
            ' then stops the process regardless of what Close did.
            Process.Start(Path.Combine(Application.StartupPath, "AppRun.exe"))
            Me.Close()
            End
        End If
    End Sub

    Private Sub mnuChangePassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangePassword.Click
        Dim pf As FilePortfolio = DirectCast(pfl, FilePortfolio)
        Dim frm As New frmChangePassword
        frm.Password = pf.Password
        If frm.ShowDialog = DialogResult.OK Then
            ' An empty key would divide by zero in EncryptFile, so no password means the default.
            pf.Password = If(frm.Password = "", "DEFAULT_PORTFOLIO_PASSWORD", frm.Password)
        End If
    End Sub

    Private Sub mnuPreferences_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPreferences.Click
        Dim frm As New frmSettings
        ' The view, column widths and backup timer are rebuilt from Config only when the dialog is
        ' accepted.
        If frm.ShowDialog(Me) = DialogResult.OK Then
            SetColumnWidths()
            RefreshView(True)
            StartAutoBackup()
        End If
    End Sub

    ''' <summary>
    ''' Runs the activation wizard; only a licence that passes its check is kept, else the program
    ''' stays a demo.
    ''' </summary>
    Private Sub mnuActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuActivate.Click
        Dim actLicence As New BelreRo.Activate
        ' Config is written only when Run reports success. ToggleEnabledItems runs either way, so
        ' the menus match the resulting licence state.
        If actLicence.Run(Config.Title) Then
            Config.LicenseKey = actLicence.LicenseKey
            Config.HardwareKey = actLicence.HardwareKey
            Config.Write(False)
        End If
        ToggleEnabledItems()
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub mnuNetworkPublish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNetworkPublish.Click
        Dim pf As FilePortfolio = DirectCast(pfl, FilePortfolio)
        ' Toggles publishing by the current socket state. ShowNetPublish runs after either branch.
        If pf.SocketOpen Then
            pf.CloseSocket()
        Else
            pf.OpenSocket()
        End If
        ShowNetPublish()
    End Sub

    Private Sub mnuManageUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuManageUsers.Click
        Dim frm As New frmManageUsers
        frm.Portfolio = pfl
        frm.ShowDialog()
    End Sub

    Private Sub mnuNetUse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNetUse.Click
        Dim frm As New frmNetUse
        frm.pfl = DirectCast(pfl, FilePortfolio)
        frm.ShowDialog()
    End Sub

    Private Sub mnuPortfolioSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPortfolioSettings.Click
        pfl.ShowSettings()
        RefreshView()
    End Sub

    Private Sub mnuManageTemplates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuManageTemplates.Click
        TemplateText.MainWindow = Me
        Dim frm As New frmManageTemplates
        frm.Portfolio = pfl
        frm.ShowDialog()
    End Sub

    Private Sub mnuUnlockAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUnlockAll.Click
        If MsgBox("Unlock every record of this portfolio? Records being edited by other users will no longer be protected.", MsgBoxStyle.YesNo, "Unlock All?") = MsgBoxResult.Yes Then
            ' Clears every lock, including locks held by other users, then redraws so the lock
            ' column reflects the change.
            DirectCast(pfl, FilePortfolio).UnlockAll()
            RefreshView()
        End If
    End Sub

    Private Sub mnuCreateMetro2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateMetro2.Click
        ' Checked before the save dialog, so the user is not asked for a file that would not be
        ' written.
        If Not Config.Metro2Enabled Then
            MsgBox("Metro2 reporting is not enabled for this portfolio. Turn it on in Portfolio Settings first.", MsgBoxStyle.Information, "Create Metro2 Report")
            Exit Sub
        End If
        Dim sfd As New SaveFileDialog
        sfd.Filter = "Metro 2 Files (*.txt)|*.txt|All Files (*.*)|*.*"
        If sfd.ShowDialog = DialogResult.OK Then Metro2.WriteReport(pfl, sfd.FileName)
    End Sub

    Private Sub mnuImportMLP1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportMLP1.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = "ML&P v1.0 Portfolio (*.mlp)|*.mlp|All Files (*.*)|*.*"
        If ofd.ShowDialog = DialogResult.OK Then
            ' Converted records are written into the open portfolio, which must be a
            ' FilePortfolio.
            MLP1.ConvertToMLP2.UpgradeFile(ofd.FileName, DirectCast(pfl, FilePortfolio))
            RefreshView()
        End If
    End Sub

    Private Sub mnuImportPayments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportPayments.Click
        If Wizards.ImportPaymentsWizard(pfl) = WizardResponses.Complete Then
            ' The cache is cleared so the refresh reads the newly imported payments.
            pfl.ClearCache()
            RefreshView()
        End If
    End Sub

    Private Sub mnuImportBorrowersFromExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportBorrowersFromExcel.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = "Excel Files (*.xls, *.xlsx)|*.xls;*.xlsx"
        If ofd.ShowDialog = DialogResult.OK Then
            ' The stream must stay open while the reader works on it. Using closes it on every
            ' exit, including the early Exit Sub below.
            Using fs As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read)
                Dim xl As ExcelDataReader.IExcelDataReader = frmImportBorrowersMapping.OpenDataConnectionFromFile(ofd.FileName, fs)
                ' Nothing from OpenDataConnectionFromFile means the workbook could not be opened.
                If IsNothing(xl) Then
                    MsgBox("The file could not be read as an Excel workbook.")
                    Exit Sub
                End If
                Dim frm As New frmImportBorrowersMapping
                ' AsDataSet loads the whole workbook into a DataSet for the mapping form.
                frm.connection = xl.AsDataSet
                frm.pfl = pfl
                If frm.ShowDialog = DialogResult.OK Then RefreshView()
            End Using
        End If
    End Sub

#End Region

#Region "Loan menu"

    Public Sub mnuNewLoan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewLoan.Click
        Dim ln As New Loan(0)
        ' The view refreshes only when the wizard completes; cancelling leaves it unchanged.
        If Wizards.LoanWizard(ln, pfl, 0) = WizardResponses.Complete Then
            RefreshView()
        End If
    End Sub

    Private Sub mnuEditLoan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditLoan.Click, mnuC_EditLoan.Click
        ' A loan locked elsewhere is refused. Otherwise this session holds the lock for as long as
        ' the wizard is open.
        If pfl.Locked(CurrentLoan.ObjectID, MLP2ObjectTypes.Loan) Then
            MsgBox("This loan is locked by another user.")
            Exit Sub
        End If
        pfl.Locked(CurrentLoan.ObjectID, MLP2ObjectTypes.Loan) = True
        Dim ln As Loan = CurrentLoan
        Dim r As WizardResponses = Wizards.LoanWizard(ln, pfl, 0)
        ' Unlocked before the redraw, so the row's lock column shows the loan free.
        pfl.Locked(ln.ObjectID, MLP2ObjectTypes.Loan) = False
        ' Only the selected row is repainted, not the whole list.
        If r = WizardResponses.Complete Then RedrawSelectedLoan()
    End Sub

    Public Sub mnuNewPayment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewPayment.Click, mnuC_NewPayment.Click
        Dim ln As Loan = CurrentLoan
        If pfl.Locked(ln.ObjectID, MLP2ObjectTypes.Loan) Then
            MsgBox("This loan is locked by another user.")
            Exit Sub
        End If
        ' The lock is held for the whole dialog and released below whether or not the payment was
        ' saved.
        pfl.Locked(ln.ObjectID, MLP2ObjectTypes.Loan) = True
        Dim frm As New frmPayments
        ' The Loan setter reads the regular payments, so they go first.
        frm.RegularPayments = pfl.SortSubindexRecords(MLP2ObjectTypes.RegularPayment, 1, ln.ObjectID)
        frm.Loan = ln
        frm.Payment = ln.NewPayment
        frm.MinDate = ln("OpenDate")
        frm.CurrencyPrecision = Config.CurrencyPrecision
        frm.CurrencyCharacter = Config.CurrencyChar
        frm.Custom1 = pfl.CustomField(MLP2ObjectTypes.Payment, 1)
        frm.Custom2 = pfl.CustomField(MLP2ObjectTypes.Payment, 2)
        Dim bSaved As Boolean = frm.ShowDialog = DialogResult.OK
        If bSaved Then
            ' The payment is stored before ComputeBalance, so the new balance includes it.
            pfl.LoanObject(0, MLP2ObjectTypes.Payment, True) = frm.Payment
            LoanCalculator.ComputeBalance(ln, pfl, True)
        End If
        ' Unlocked before the redraw, so the row's lock column shows the loan free.
        pfl.Locked(ln.ObjectID, MLP2ObjectTypes.Loan) = False
        If bSaved Then RedrawSelectedLoan()
    End Sub

    Public Sub mnuRecalculateLoan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRecaclulateLoan.Click, mnuC_RecalculateLoan.Click
        ' The selected indices are snapshotted before the loop. With nothing selected, nvCount is
        ' 0 and the array has upper bound -1, so neither the loop nor the percentage division
        ' runs.
        Dim nvCount As Integer = lvLoans.SelectedIndices.Count
        Dim nvDone As Integer = 0
        Dim aIndices(nvCount - 1) As Integer
        lvLoans.SelectedIndices.CopyTo(aIndices, 0)
        lvLoans.BeginUpdate()
        For Each i As Integer In aIndices
            Dim ln As Loan = CType(lvLoans.Items(i).Tag, Loan)
            ' Locked loans are skipped but still counted, so progress reaches 100 over the whole
            ' selection.
            If Not pfl.Locked(ln.ObjectID, MLP2ObjectTypes.Loan) Then
                ' The recalculated result is drawn into row i in place.
                DrawItem(i, pfl.CalculateLoan(ln.ObjectID))
            End If
            nvDone += 1
            ' For 3 selected loans, progress reads 1*100\3 = 33, then 66, then 100.
            ProgressUpdate("Recalculating Loans...", nvDone * 100 \ nvCount)
        Next
        ' Pairs with BeginUpdate so the list repaints once rather than once per row.
        lvLoans.EndUpdate()
        ProgressUpdate("Recalculation Complete", 100)
        ToggleEnabledItems()
    End Sub

    Private Sub mnuCloseLoan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCloseLoan.Click
        Dim ln As Loan = CurrentLoan
        If pfl.Locked(ln.ObjectID, MLP2ObjectTypes.Loan) Then
            MsgBox("This loan is locked by another user.")
            Exit Sub
        End If
        pfl.Locked(ln.ObjectID, MLP2ObjectTypes.Loan) = True
        Dim bSave As Boolean = False
        ' Any status other than Open counts as closed and offers a re-open. An open loan goes to
        ' the close confirmation instead.
        If CByte(ln("Closed")) <> LoanClosedStatuses.Open Then
            If MsgBox("Re-open this loan?", MsgBoxStyle.YesNo, "Re-open Loan?") = MsgBoxResult.Yes Then
                ln("Closed") = LoanClosedStatuses.Open
                bSave = True
            End If
        Else
            Dim cfrm As New frmCloseConfirm
            Dim r As DialogResult = cfrm.ShowDialog
            If r <> DialogResult.Cancel Then
                ' Yes records Satisfied, any other non-Cancel result records Unsatisfied, and
                ' Cancel changes nothing.
                ln("Closed") = If(r = DialogResult.Yes, LoanClosedStatuses.Satisfied, LoanClosedStatuses.Unsatisfied)
                ln("CloseDate") = cfrm.dtClosed.Value.Date
                bSave = True
            End If
        End If
        If bSave Then
            ' The loan is stored and recalculated only when something changed. The lock is
            ' released in every case on the next line.
            pfl.LoanObject(ln.ObjectID, ln.ObjectType, True) = ln
            pfl.CalculateLoan(ln.ObjectID)
        End If
        pfl.Locked(ln.ObjectID, MLP2ObjectTypes.Loan) = False
        If bSave Then RefreshView()
    End Sub

    Private Sub mnuDeleteLoan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteLoan.Click
        Dim nvCount As Integer = lvLoans.SelectedItems.Count
        ' nvCount only feeds the prompt; with 3 rows selected it reads "Delete the 3 selected
        ' loan(s)".
        If MsgBox("Delete the " & nvCount & " selected loan(s) with all their payments and records?", MsgBoxStyle.YesNo, "Delete Loans?") <> MsgBoxResult.Yes Then Exit Sub
        ' Each locked loan gets its own message and is kept, while the rest are deleted.
        For Each li As ListViewItem In lvLoans.SelectedItems
            Dim ln As Loan = CType(li.Tag, Loan)
            If pfl.Locked(ln.ObjectID, MLP2ObjectTypes.Loan) Then
                MsgBox("Loan " & ln("AccountNumber") & " is locked by another user and was not deleted.")
            Else
                DeleteLoan(ln)
            End If
        Next
        ' The cache is cleared once, after all deletions, before the view is rebuilt.
        pfl.ClearCache()
        RefreshView()
    End Sub

    Private Sub mnuPayoffCalculator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPayoffCalculator.Click, mnuC_PayoffQuote.Click
        Dim frm As frmPayoffCalculator
        Try
            ' Only this exception is caught; the constructor uses it for the date case the message
            ' describes.
            frm = New frmPayoffCalculator(CurrentLoan, pfl)
        Catch ex As ArgumentOutOfRangeException
            MsgBox("The loan's next payment date lies outside its open and maturation dates, so no payoff can be quoted.")
            Exit Sub
        End Try
        ' Its buttons lock the loan themselves; Abort (charged off) and Yes (paid off) change it.
        Dim r As DialogResult = frm.ShowDialog
        ' Any other result leaves the view as it was.
        If r = DialogResult.Abort Or r = DialogResult.Yes Then RefreshView()
    End Sub

#End Region

End Class
