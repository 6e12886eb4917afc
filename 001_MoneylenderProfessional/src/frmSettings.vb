' Edits the application's settings in a dialog. Loading copies each shared Config value into its
' control. The open-directory label keeps the raw path in Tag and a prefixed display string in
' Text. OK checks the auto-backup folder, writes every control back into Config, saves with
' Config.Write(False) and closes with DialogResult.OK. No other handler here writes Config. The
' auto-backup checkbox and folder button work together so that cancelling the folder prompt with
' no folder set unchecks auto-backup.
Imports Moneylender_Professional.MLP2


Public Class frmSettings

#Region " Private Members "
    ''' <summary>
    ''' Placeholder shown when no backup folder is set. It is not an existing directory, so OK
    ''' rejects it while auto-backup is on, and the checkbox handler treats it as no folder.
    ''' </summary>
    Const NOFILE_MSG As String = "<no folder specified>"
#End Region
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        MLP2.Config.SetFormFonts(Me, New Font("Verdana", 9, FontStyle.Regular, GraphicsUnit.Point))

    End Sub

#Region " Private Code "
    ''' <summary>
    ''' Validation runs before any assignment, so a failed check leaves Config unchanged and the
    ''' dialog open for correction.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' VB's And does not short-circuit, so Directory.Exists runs even when auto-backup is off.
        ' Its result only matters when the box is checked.
        If chkAutoBackup.Checked And Not IO.Directory.Exists(lblAutoBackupFile.Text) Then
            MessageBox.Show("Auto-backup is enabled, but the backup folder is missing or not specified.")
            Exit Sub
        End If
        Config.PlaySounds = chkSaveSound.Checked
        Config.AutoOpen = chkAutoOpen.Checked
        Config.ColorPrinting = chkColorPrinting.Checked
        Config.LateShading = chkColorBackground.Checked
        Config.AutoUpdate = chkAutoUpdate.Checked
        Config.USDates = rbUSDates.Checked
        Config.ManagePaymentNotes = chkPmtNotes.Checked
        ' Reads Tag rather than Text because Text carries the "Default Directory: " prefix.
        Config.DefaultOpenDirectory = CStr(lblOpenDir.Tag)
        Config.AutoRecalcStatements = chkAutoRecalc.Checked
        Config.AutoSaveStatements = chkSaveStatements.Checked
        Config.CacheSize = nmCacheSize.Value

        ' The index-to-checkbox pairing must match the one in frmSettings_Load, or columns would
        ' swap after a save and reopen.
        Config.ColumnShow(0) = chkAccountNumber.Checked
        Config.ColumnShow(1) = chkLockStatus.Checked
        Config.ColumnShow(2) = chkBorrowerName.Checked
        Config.ColumnShow(3) = chkLenderName.Checked
        Config.ColumnShow(4) = chkLoanBalance.Checked
        Config.ColumnShow(5) = chkRegularPayment.Checked
        Config.ColumnShow(6) = chkLoanStatus.Checked
        Config.ColumnShow(7) = chkLoanType.Checked
        Config.ColumnShow(8) = chkInterestRate.Checked
        Config.ColumnShow(9) = chkMaturationDate.Checked
        Config.ColumnShow(10) = chkNextPaymentDue.Checked
        Config.ColumnShow(11) = chkAmountDue.Checked
        Config.ColumnShow(12) = chkCustom1.Checked 'Custom1 
        Config.ColumnShow(13) = chkCustom2.Checked 'Custom2
        Config.AutoBackup = chkAutoBackup.Checked
        Config.AutoBackupFile = lblAutoBackupFile.Text
        Config.AutoBackupSchedule = cmbAutoBackupSchedule.SelectedIndex
        Config.AutoBackupCopyCount = nmCopyCount.Value
        Config.AccrualMethod = rbAccrual.Checked

        Config.Write(False)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Mirrors btnOK_Click field by field, so both methods must change together.
    ''' </summary>
    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        chkSaveSound.Checked = Config.PlaySounds
        chkAutoOpen.Checked = Config.AutoOpen
        chkColorPrinting.Checked = Config.ColorPrinting
        chkColorBackground.Checked = Config.LateShading
        chkAutoUpdate.Checked = Config.AutoUpdate
        rbUSDates.Checked = Config.USDates
        ' Setting both radio buttons explicitly makes the pair reflect the stored flag whatever
        ' the designer default is.
        rbUKDates.Checked = Not Config.USDates
        chkPmtNotes.Checked = Config.ManagePaymentNotes
        lblOpenDir.Text = "Default Directory: " & Config.DefaultOpenDirectory
        lblOpenDir.Tag = CStr(Config.DefaultOpenDirectory)
        chkAutoRecalc.Checked = Config.AutoRecalcStatements
        chkSaveStatements.Checked = Config.AutoSaveStatements
        nmCacheSize.Value = CDec(Config.CacheSize)

        chkAccountNumber.Checked = Config.ColumnShow(0)
        chkLockStatus.Checked = Config.ColumnShow(1)
        chkBorrowerName.Checked = Config.ColumnShow(2)
        chkLenderName.Checked = Config.ColumnShow(3)
        chkLoanBalance.Checked = Config.ColumnShow(4)
        chkRegularPayment.Checked = Config.ColumnShow(5)
        chkLoanStatus.Checked = Config.ColumnShow(6)
        chkLoanType.Checked = Config.ColumnShow(7)
        chkInterestRate.Checked = Config.ColumnShow(8)
        chkMaturationDate.Checked = Config.ColumnShow(9)
        chkNextPaymentDue.Checked = Config.ColumnShow(10)
        chkAmountDue.Checked = Config.ColumnShow(11)
        chkCustom1.Checked = Config.ColumnShow(12)
        chkCustom2.Checked = Config.ColumnShow(13)

        ' Casts Owner to frmMain, so the dialog must be shown with a frmMain owner. When no
        ' portfolio is loaded, the custom checkboxes keep their designer captions.
        If Not IsNothing(CType(Me.Owner, frmMain).pfl) Then
            chkCustom1.Text = CType(Me.Owner, frmMain).pfl.CustomField(MLP2.MLP2ObjectTypes.Loan, 1)
            chkCustom2.Text = CType(Me.Owner, frmMain).pfl.CustomField(MLP2.MLP2ObjectTypes.Loan, 2)
        End If

        ' Setting Checked here raises chkAutoBackup_CheckedChanged before the label below has been
        ' filled from Config.
        chkAutoBackup.Checked = Config.AutoBackup

        ' BeginUpdate and EndUpdate suspend redraw while the list is rebuilt. The stored schedule
        ' is used directly as an index into these names, so a stored 0 selects the first.
        cmbAutoBackupSchedule.BeginUpdate()
        cmbAutoBackupSchedule.Items.Clear()
        cmbAutoBackupSchedule.Items.AddRange(Config.EnumNames(GetType(AutoBackupSchedules)))
        cmbAutoBackupSchedule.SelectedIndex = Config.AutoBackupSchedule
        cmbAutoBackupSchedule.EndUpdate()
        nmCopyCount.Value = Config.AutoBackupCopyCount

        If Len(Config.AutoBackupFile) > 0 Then
            lblAutoBackupFile.Text = Config.AutoBackupFile
        Else
            lblAutoBackupFile.Text = NOFILE_MSG
        End If
        rbAccrual.Checked = Config.AccrualMethod
        rbCash.Checked = Not Config.AccrualMethod
    End Sub

    Private Sub chkAutoBackup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAutoBackup.CheckedChanged
        ' A label shorter than 3 characters, or showing the placeholder, counts as no folder, so
        ' checking the box opens the folder picker at once.
        If chkAutoBackup.Checked And (Len(lblAutoBackupFile.Text) < 3 Or lblAutoBackupFile.Text = NOFILE_MSG) Then btnAutoBackupFile_Click(sender, e)
    End Sub

    Private Sub btnAutoBackupFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAutoBackupFile.Click
        Dim dlg As New FolderBrowserDialog
        dlg.RootFolder = Environment.SpecialFolder.MyComputer
        ' Starts from the saved folder, not the label, so a folder picked earlier in this session
        ' is not preselected.
        dlg.SelectedPath = Config.AutoBackupFile

        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            lblAutoBackupFile.Text = dlg.SelectedPath
        Else
            ' Unchecking raises CheckedChanged again, but with Checked False it does not reopen
            ' the picker.
            If Len(lblAutoBackupFile.Text) < 3 Or lblAutoBackupFile.Text = NOFILE_MSG Then chkAutoBackup.Checked = False
        End If
    End Sub

    Private Sub btnOpenDirDefault_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpenDirDefault.Click
        ' Sets both Tag and Text so that OK saves the plain path while the label shows the prefix.
        lblOpenDir.Tag = (Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Moneylender Portfolios")
        lblOpenDir.Text = "Default Directory: " & Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Moneylender Portfolios"
    End Sub

    Private Sub btnOpenDirBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpenDirBrowse.Click
        Dim dlg As New FolderBrowserDialog
        ' Tag holds the unprefixed path. If the dialog is cancelled, both Tag and Text stay as
        ' they were.
        dlg.SelectedPath = CStr(lblOpenDir.Tag)

        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            lblOpenDir.Text = "Default Directory: " & dlg.SelectedPath
            lblOpenDir.Tag = dlg.SelectedPath
        End If
    End Sub
#End Region

End Class
