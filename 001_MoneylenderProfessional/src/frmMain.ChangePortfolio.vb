' Opens a portfolio for the main form, either from a local file or over a network connection, and
' then rebuilds the loan list view around it. For a local file, ChangePortfolio runs a chain of
' version-gated upgrade passes over the stored records before the form uses them. Every path ends
' at the same tail: menu enabling, StartAutoBackup, RefreshView and ToggleEnabledItems.
' RefreshHelper2 must run before rows are drawn. It saves the current column widths through
' SaveColumnWidths and then rebuilds the headers with SetColumnWidths. Both methods depend on the
' same 14 ColumnShow/ColumnWidths slots in MLP2.Config.
Imports System.Data.OleDb
Imports TWControls
Imports Microsoft.Office.Interop
Imports System.Net.Mail
Imports System.IO
Imports Moneylender_Professional.MLP2
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' svFileAddr is a file path when bIsNetwork is False. Otherwise it holds "address|port" or
    ''' "address|port|login|password" fields. The backup timer is stopped first so it cannot fire
    ''' while the old portfolio is closing or the new one is being upgraded. StartAutoBackup re-arms
    ''' it at the end.
    ''' </summary>
    Private Sub ChangePortfolio(ByVal bIsNetwork As Boolean, ByVal svFileAddr As String)
        tmrAutoBackup.Stop()
        tmrAutoBackup.Enabled = False
        ' The previous portfolio is closed only if it is open, so a first call with no portfolio
        ' loaded does nothing here.
        If Not IsNothing(pfl) Then
            If pfl.ConnectionState = ConnectionState.Open Then
                pfl.Close()
            End If
        End If
        If Not bIsNetwork Then 'local file system
            Dim pf As New MLP2.FilePortfolio
            pf.FileName = svFileAddr
            pf.Open()
            Me.pfl = pf
            ' The title shows only the text after the last backslash, so "C:\Data\Loans.mlp" gives
            ' "Loans.mlp". If there is no backslash, InStrRev returns 0 and Mid starts at 1, so
            ' the whole name is kept.
            Me.Text = "Moneylender Professional - " & Mid(DirectCast(pfl, MLP2.FilePortfolio).FileName, InStrRev(DirectCast(pfl, MLP2.FilePortfolio).FileName, "\") + 1)
            ProgressUpdate("Upgrading Portfolio", 5)
            Dim bOldSoundSetting As Boolean = MLP2.Config.PlaySounds
            MLP2.Config.PlaySounds = False
            'Any version that is <= to the version value in the IF statement will do the following upgrade
            '2.0.0.14 (and lower), upgrade
            If Me.pfl.phHeader.PortfolioVersion.CompareTo(New Version(2, 0, 0, 14)) <= 0 Then 'upgrade all loan records
                Dim ob As MLP2.LoanObject() = Me.pfl.SortRecords(MLP2.MLP2ObjectTypes.Loan)
                For n As Integer = 0 To UBound(ob)
                    ' Progress is the share of records done so far. With 4 loans the steps are 25,
                    ' 50, 75 and 100. If the array is empty, UBound is -1, the loop body never
                    ' runs and the division is never reached.
                    ProgressUpdate("Upgrading Portfolio - Loan Records", (100 / (UBound(ob) + 1)) * (n + 1))
                    ob(n)("AllowCarryover") = False
                    Me.pfl.LoanObject(ob(n).ObjectID, MLP2.MLP2ObjectTypes.Loan, True) = ob(n)
                Next
                ob = Nothing
            End If

            'Any version that is <= to the version value in the IF statement will do the following upgrade
            '2.0.0.15 (and lower), upgrade
            If Me.pfl.phHeader.PortfolioVersion.CompareTo(New Version(2, 0, 0, 15)) <= 0 Then
                ' Unlike the record passes, this header change is pushed with UpdateConfigData in
                ' the same block.
                Me.pfl.phHeader.StatementDelay = 14
                Me.pfl.UpdateConfigData()
            End If

            'Any version that is <= to the version value in the IF statement will do the following upgrade
            '2.0.0.20 (and lower), upgrade
            If Me.pfl.phHeader.PortfolioVersion.CompareTo(New Version(2, 0, 0, 20)) <= 0 Then
                ' Ten note-label header fields are filled with default names Note0–Note9, and
                ' ExtendedFields is switched off.
                Me.pfl.phHeader.LXNote0 = "Note0"
                Me.pfl.phHeader.LXNote1 = "Note1"
                Me.pfl.phHeader.LXNote2 = "Note2"
                Me.pfl.phHeader.LXNote3 = "Note3"
                Me.pfl.phHeader.LXNote4 = "Note4"
                Me.pfl.phHeader.LXNote5 = "Note5"
                Me.pfl.phHeader.LXNote6 = "Note6"
                Me.pfl.phHeader.LXNote7 = "Note7"
                Me.pfl.phHeader.LXNote8 = "Note8"
                Me.pfl.phHeader.LXNote9 = "Note9"
                Me.pfl.phHeader.ExtendedFields = False
            End If

            'Any version that is <= to the version value in the IF statement will do the following upgrade
            '2.0.0.23 (and lower), upgrade
            If Me.pfl.phHeader.PortfolioVersion.CompareTo(New Version(2, 0, 0, 23)) <= 0 Then
                Dim ob As MLP2.LoanObject() = Me.pfl.SortRecords(MLP2.MLP2ObjectTypes.Loan)
                For n As Integer = 0 To UBound(ob)
                    ProgressUpdate("Upgrading Portfolio - Per-Loan Interest Only Settings", (100 / (UBound(ob) + 1)) * (n + 1))
                    ob(n)("ForceIntOnly") = False
                    Me.pfl.LoanObject(ob(n).ObjectID, MLP2.MLP2ObjectTypes.Loan, True) = ob(n)
                Next
                ob = Nothing
            End If

            'Any version that is <= to the version value in the IF statement will do the following upgrade
            '2.0.0.28 (and lower), upgrade
            If Me.pfl.phHeader.PortfolioVersion.CompareTo(New Version(2, 0, 0, 28)) <= 0 Then
                Dim ob As MLP2.LoanObject() = Me.pfl.SortRecords(MLP2.MLP2ObjectTypes.Loan)
                For n As Integer = 0 To UBound(ob)
                    ProgressUpdate("Upgrading Portfolio - Initializing Points", (100 / (UBound(ob) + 1)) * (n + 1))
                    ob(n)("PointsPaid") = 0
                    Me.pfl.LoanObject(ob(n).ObjectID, MLP2.MLP2ObjectTypes.Loan, True) = ob(n)
                Next
                ob = Nothing
            End If

            'Any version that is <= to the version value in the IF statement will do the following upgrade
            '2.0.0.29 (and lower), upgrade
            If Me.pfl.phHeader.PortfolioVersion.CompareTo(New Version(2, 0, 0, 29)) <= 0 Then
                Dim ob As MLP2.LoanObject() = Me.pfl.SortRecords(MLP2.MLP2ObjectTypes.Loan)
                For n As Integer = 0 To UBound(ob)
                    ProgressUpdate("Upgrading Portfolio - LateFeeFirst", (100 / (UBound(ob) + 1)) * (n + 1))
                    ob(n)("LateFeeFirst") = False
                    Me.pfl.LoanObject(ob(n).ObjectID, MLP2.MLP2ObjectTypes.Loan, True) = ob(n)
                Next
                ob = Nothing
            End If

            'Any version that is <= to the version value in the IF statement will do the following upgrade
            '2.0.0.32 (and lower), upgrade
            If Me.pfl.phHeader.PortfolioVersion.CompareTo(New Version(2, 0, 0, 32)) <= 0 Then
                ' Payments with a negative amount become positive amounts of type
                ' Principal_Disbursal_Or_Adjustment, so -250 becomes 250 with the new type.
                ' Payments that are not negative are still written back, unchanged.
                Dim ob As MLP2.LoanObject() = Me.pfl.SortRecords(MLP2.MLP2ObjectTypes.Payment)
                For n As Integer = 0 To UBound(ob)
                    ProgressUpdate("Upgrading Portfolio - Adj Principal", (100 / (UBound(ob) + 1)) * (n + 1))
                    If ob(n)("Amount") < 0 Then
                        ob(n)("PrincipalOnly") = MLP2.PaymentTypes.Principal_Disbursal_Or_Adjustment
                        ob(n)("Amount") = -1 * ob(n)("Amount")
                    End If
                    Me.pfl.LoanObject(ob(n).ObjectID, MLP2.MLP2ObjectTypes.Payment, True) = ob(n)
                Next
                ob = Nothing
            End If

            'Any version that is <= to the version value in the IF statement will do the following upgrade
            '2.0.0.36 (and lower), upgrade
            If Me.pfl.phHeader.PortfolioVersion.CompareTo(New Version(2, 0, 0, 36)) <= 0 Then
                ' Two passes share this version gate: every payment has LateFeeWaived cleared,
                ' then every loan gets GracePeriod 255. Both write back using each record's own
                ' ObjectType.
                Dim ob As MLP2.LoanObject() = Me.pfl.SortRecords(MLP2.MLP2ObjectTypes.Payment)
                For n As Integer = 0 To UBound(ob)
                    ProgressUpdate("Upgrading Portfolio - Unwaiving Late Fees", (100 / (UBound(ob) + 1)) * (n + 1))
                    ob(n)("LateFeeWaived") = False
                    Me.pfl.LoanObject(ob(n).ObjectID, ob(n).ObjectType, True) = ob(n)
                Next
                ob = Nothing
                ob = Me.pfl.SortRecords(MLP2.MLP2ObjectTypes.Loan)
                For n As Integer = 0 To UBound(ob)
                    ProgressUpdate("Upgrading Portfolio - Defaulting Grace Periods", (100 / (UBound(ob) + 1)) * (n + 1))
                    ob(n)("GracePeriod") = 255
                    Me.pfl.LoanObject(ob(n).ObjectID, ob(n).ObjectType, True) = ob(n)
                Next
                ob = Nothing
            End If

            'Any version that is <= to the version value in the IF statement will do the following upgrade
            '2.0.0.39 (and lower), upgrade
            If Me.pfl.phHeader.PortfolioVersion.CompareTo(New Version(2, 0, 0, 39)) <= 0 Then
                Dim ob As MLP2.LoanObject() = Me.pfl.SortRecords(MLP2.MLP2ObjectTypes.Loan)
                For n As Integer = 0 To UBound(ob)
                    ProgressUpdate("Upgrading Portfolio - Converting Loan Modes", (100 / (UBound(ob) + 1)) * (n + 1))
                    ob(n)("ForceIntOnly") = MLP2.LoanModes.Normal
                    Me.pfl.LoanObject(ob(n).ObjectID, ob(n).ObjectType, True) = ob(n)
                Next
                ob = Nothing
                ob = Me.pfl.SortRecords(MLP2.MLP2ObjectTypes.RegularPayment)
                For n As Integer = 0 To UBound(ob)
                    ProgressUpdate("Upgrading Portfolio - Converting RP Loan Modes", (100 / (UBound(ob) + 1)) * (n + 1))
                    ob(n)("ForceIntOnly") = MLP2.LoanModes.Normal
                    Me.pfl.LoanObject(ob(n).ObjectID, ob(n).ObjectType, True) = ob(n)
                Next
                ob = Nothing
            End If

            'Any version that is <= to the version value in the IF statement will do the following upgrade
            '2.0.0.45 (and lower), upgrade
            If Me.pfl.phHeader.PortfolioVersion.CompareTo(New Version(2, 0, 0, 45)) <= 0 Then
                ' Each old association record is copied field by field into a new
                ' LenderAssociation2, with DiscountRatio set to 1. The new record is assigned
                ' under ID 0, and the old record is then marked with Delete and written back under
                ' its own ID and type.
                Dim ob As MLP2.LoanObject() = Me.pfl.SortRecords(MLP2.MLP2ObjectTypes.LenderAssociation)
                For n As Integer = 0 To UBound(ob)
                    ProgressUpdate("Upgrading Portfolio - Converting Lender Association Records", (100 / (UBound(ob) + 1)) * (n + 1))
                    Dim NewLA As New MLP2.LenderAssociation2(0, 0)
                    NewLA.Item("LoanID") = ob(n).Item("LoanID")
                    NewLA.Item("LenderID") = ob(n).Item("LenderID")
                    NewLA.Item("PercentInterest") = ob(n).Item("PercentInterest")
                    NewLA.Item("AssociatedDate") = ob(n).Item("AssociatedDate")
                    NewLA.Item("DissociatedDate") = ob(n).Item("DissociatedDate")
                    NewLA.Item("PricePaid") = ob(n).Item("PricePaid")
                    NewLA.Item("DiscountRatio") = 1
                    Me.pfl.LoanObject(0, MLP2.MLP2ObjectTypes.LenderAssociation2, True) = NewLA
                    ob(n).Delete()
                    Me.pfl.LoanObject(ob(n).ObjectID, ob(n).ObjectType, True) = ob(n)
                Next
                ob = Nothing
            End If

            'Any version that is <= to the version value in the IF statement will do the following upgrade
            '2.0.0.51 (and lower), upgrade
            If Me.pfl.phHeader.PortfolioVersion.CompareTo(New Version(2, 0, 0, 51)) <= 0 Then
                Dim ob As MLP2.LoanObject() = Me.pfl.SortRecords(MLP2.MLP2ObjectTypes.Payment)
                For n As Integer = 0 To UBound(ob)
                    ProgressUpdate("Upgrading Portfolio - Converting $0 Payments to Deferral Markers", (100 / (UBound(ob) + 1)) * (n + 1))
                    ' Only payments that are both zero-amount and Regular_Payment are retyped to
                    ' Deferral_Marker and written back; all others are left untouched.
                    If ob(n)("Amount") = 0 And ob(n)("PrincipalOnly") = MLP2.PaymentTypes.Regular_Payment Then
                        ob(n)("PrincipalOnly") = MLP2.PaymentTypes.Deferral_Marker
                        Me.pfl.LoanObject(ob(n).ObjectID, ob(n).ObjectType, True) = ob(n)
                    End If
                Next
                ob = Nothing
                ' Besides the records, this pass changes global config: payment-note management
                ' off and cache size 1500. It persists them with Config.Write(False) and then
                ' clears the portfolio's cache.
                MLP2.Config.ManagePaymentNotes = False
                MLP2.Config.CacheSize = 1500
                MLP2.Config.Write(False)
                Me.pfl.ClearCache()
            End If

            'Any version that is <= to the version value in the IF statement will do the following upgrade
            '2.0.0.58 (and lower), upgrade
            If Me.pfl.phHeader.PortfolioVersion.CompareTo(New Version(2, 0, 0, 58)) <= 0 Then
                Dim ob As MLP2.LoanObject() = Me.pfl.SortRecords(MLP2.MLP2ObjectTypes.Loan)
                For n As Integer = 0 To UBound(ob)
                    ProgressUpdate("Upgrading Portfolio - Converting Closed Boolean to Byte", (100 / (UBound(ob) + 1)) * (n + 1))
                    ' The old Closed value is mapped to the status enum: 0 becomes Open and any
                    ' other value becomes Unsatisfied.
                    If ob(n)("Closed") = 0 Then
                        ob(n)("Closed") = MLP2.LoanClosedStatuses.Open
                    Else
                        ob(n)("Closed") = MLP2.LoanClosedStatuses.Unsatisfied
                    End If
                    Me.pfl.LoanObject(ob(n).ObjectID, ob(n).ObjectType, True) = ob(n)
                Next
                ob = Nothing
            End If

            'Any version that is <= to the version value in the IF statement will do the following upgrade
            '2.0.0.85 (and lower), upgrade
            If Me.pfl.phHeader.PortfolioVersion.CompareTo(New Version(2, 0, 0, 85)) <= 0 Then
                Dim ob As MLP2.LoanObject() = Me.pfl.SortRecords(MLP2.MLP2ObjectTypes.Loan)
                For n As Integer = 0 To UBound(ob)
                    ProgressUpdate("Upgrading Portfolio - Setting Defaults for Metro2 Reports", (100 / (UBound(ob) + 1)) * (n + 1))
                    ' Both report code fields are seeded with a two-space string on every loan.
                    ob(n).Item("M2AccountStatusCode") = "  "
                    ob(n).Item("M2SpecialComment") = "  "
                    Me.pfl.LoanObject(ob(n).ObjectID, ob(n).ObjectType, True) = ob(n)
                Next
            End If

            'Any version that is < to the version value in the IF statement will do the following upgrade
            ' to versions >= 2.0.0.999 and < 2.0.1.4, upgrade. This will only apply to portfolios created in v2.0.1beta
            If Me.pfl.phHeader.PortfolioVersion.CompareTo(New Version(2, 0, 1, 4)) < 0 And Me.pfl.phHeader.PortfolioVersion.CompareTo(New Version(2, 0, 0, 999)) >= 0 Then
                ProgressUpdate("Repairing Portfolio which may be affected by a bug in MLP 2.0.1beta v2.0.1.3 and earlier.", 0)
                Dim bpf As MLP2.FilePortfolio = Me.pfl
                Dim fName As String = bpf.FileName
                ' ChangeExtension with Nothing strips the extension, so "C:\Data\Loans.mlp" gives
                ' "C:\Data\Loans_temp_beta_backup.mlp".
                Dim backupFile As String = Path.ChangeExtension(fName, Nothing) & "_temp_beta_backup.mlp"
                bpf.Backup(backupFile)
                bpf.Close()
                ' The original file and its companion .mlx file are kept under _beta_fix_backup
                ' names before the temp copy is moved into the original file name.
                File.Move(fName, Path.ChangeExtension(fName, Nothing) & "_beta_fix_backup.mlpbackup")
                File.Move(Path.ChangeExtension(fName, ".mlx"), Path.ChangeExtension(fName, Nothing) & "_beta_fix_backup.mlxbackup")
                File.Delete(fName)
                File.Move(backupFile, fName)
                File.Delete(Path.ChangeExtension(backupFile, ".mlx"))
                bpf = New MLP2.FilePortfolio
                bpf.FileName = fName
                bpf.Open()
                Me.pfl = bpf
            End If
            'Any version that is < to the version value in the IF statement will do the following upgrade
            ' to versions < 2.0.1.22, upgrade.
            If Me.pfl.phHeader.PortfolioVersion.CompareTo(New Version(2, 0, 1, 22)) < 0 Then
                ' Only the header property is set here; no UpdateConfigData call follows in this
                ' block.
                Me.pfl.phHeader.ShowBorrowerSSN = True
            End If

            MLP2.Config.PlaySounds = bOldSoundSetting
            ProgressUpdate("Upgrading Portfolio Complete", 0)
            ' The file path is remembered as the last portfolio; the network branch stores
            ' "address|port" instead, without login fields.
            MLP2.Config.LastCompany = DirectCast(pfl, MLP2.FilePortfolio).FileName
        Else 'network connection
            ' With two fields the connection uses the ANONYMOUS login and an empty password. With
            ' more than two fields, the third and fourth fields supply the login and password.
            Dim Parts As String() = Split(svFileAddr, "|")
            Dim Pf As New MLP2.NetworkPortfolio
            ' ConnectionAborted is wired to the close-portfolio menu handler before Open is
            ' attempted, so a dropped connection closes the portfolio through the normal menu
            ' path.
            AddHandler Pf.ConnectionAborted, AddressOf mnuClosePortfolio_Click
            Pf.IPAddress = Net.IPAddress.Parse(Parts(0))
            Pf.Port = CInt(Parts(1))
            If Parts.Length > 2 Then
                Pf.LoginID = Parts(2)
                Pf.Password = Parts(3)
            Else
                Pf.LoginID = "ANONYMOUS"
                Pf.Password = ""
            End If
            ' For a network portfolio, Open returns success as a Boolean. On failure pfl is
            ' cleared, and the tail below resets the title.
            If Pf.Open Then
                Me.pfl = Pf
                Me.Text = "Moneylender Professional - " & DirectCast(Me.pfl, MLP2.NetworkPortfolio).IPAddress.ToString & ":" & DirectCast(Me.pfl, MLP2.NetworkPortfolio).Port.ToString
                MLP2.Config.LastCompany = Pf.IPAddress.ToString & "|" & Pf.Port
            Else
                Me.pfl = Nothing
            End If
        End If

        ' A wrong password or a cancelled prompt leaves no portfolio, as a failed network open does.
        If Not IsNothing(pfl) AndAlso pfl.ConnectionState <> ConnectionState.Open Then pfl = Nothing
        ' These menu items are only enabled here; this method never disables them, so a failed
        ' open leaves their earlier state in place.
        If Not IsNothing(pfl) Then
            If pfl.ConnectionState = ConnectionState.Open Then
                mnuClosePortfolio.Enabled = True
                mnuBackupPortfolio.Enabled = True
                mnuChangePassword.Enabled = True
                ShowNetPublish()
            End If
        Else
            Me.Text = "Moneylender Professional"
        End If
        ' The refresh steps run on both success and failure, so the view and enabled items always
        ' match the current pfl, including Nothing.
        StartAutoBackup()
        RefreshView(False)
        ToggleEnabledItems()
    End Sub

    ''' <summary>
    ''' Restarts the auto-backup timer from config. The timer is always stopped first and the panel
    ''' shows "Auto-Backup Off" unless a local, open portfolio has AutoBackup switched on.
    ''' </summary>
    Private Sub StartAutoBackup()
        tmrAutoBackup.Stop()
        tmrAutoBackup.Enabled = False
        pnlBackup.Text = "Auto-Backup Off"
        If Not IsNothing(pfl) Then
            If Not pfl.IsNetwork Then
                If pfl.ConnectionState = ConnectionState.Open And MLP2.Config.AutoBackup Then
                    Select Case MLP2.Config.AutoBackupSchedule
                        Case MLP2.AutoBackupSchedules.Five_Minutes
                            ' Intervals are in milliseconds, for example Thirty_Minutes gives 30 ×
                            ' 60 × 1000 = 1,800,000. A schedule value matching no case keeps
                            ' whatever Interval the timer already had.
                            tmrAutoBackup.Interval = 5 * 60 * 1000
                        Case MLP2.AutoBackupSchedules.Ten_Minutes
                            tmrAutoBackup.Interval = 10 * 60 * 1000
                        Case MLP2.AutoBackupSchedules.Thirty_Minutes
                            tmrAutoBackup.Interval = 30 * 60 * 1000
                        Case MLP2.AutoBackupSchedules.One_Hour
                            tmrAutoBackup.Interval = 60 * 60 * 1000
                        Case MLP2.AutoBackupSchedules.Two_Hours
                            tmrAutoBackup.Interval = 120 * 60 * 1000
                        Case MLP2.AutoBackupSchedules.Six_Hours
                            tmrAutoBackup.Interval = 360 * 60 * 1000
                    End Select
                    tmrAutoBackup.Enabled = True
                    tmrAutoBackup.Start()
                    ' The status panel shows the schedule's display name from EnumToName.
                    pnlBackup.Text = MLP2.Config.EnumToName(MLP2.Config.AutoBackupSchedule)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the list view headers from the 14 config slots, adding only the columns whose
    ''' ColumnShow flag is set. The list view's column positions therefore skip hidden slots.
    ''' </summary>
    Private Sub SetColumnWidths()
        lvLoans.Columns.Clear()
        If MLP2.Config.ColumnShow(0) Then
            lvLoans.Columns.Add("Account Number", MLP2.Config.ColumnWidths(0), HorizontalAlignment.Left)
        End If
        If MLP2.Config.ColumnShow(1) Then
            lvLoans.Columns.Add("L", MLP2.Config.ColumnWidths(1), HorizontalAlignment.Center)
        End If
        If MLP2.Config.ColumnShow(2) Then
            lvLoans.Columns.Add("Borrower", MLP2.Config.ColumnWidths(2), HorizontalAlignment.Left)
        End If
        If MLP2.Config.ColumnShow(3) Then
            lvLoans.Columns.Add("Lender", MLP2.Config.ColumnWidths(3), HorizontalAlignment.Left)
        End If
        If MLP2.Config.ColumnShow(4) Then
            lvLoans.Columns.Add("Balance", MLP2.Config.ColumnWidths(4), HorizontalAlignment.Right)
        End If
        If MLP2.Config.ColumnShow(5) Then
            lvLoans.Columns.Add("Reg Pmt", MLP2.Config.ColumnWidths(5), HorizontalAlignment.Right)
        End If
        If MLP2.Config.ColumnShow(6) Then
            lvLoans.Columns.Add("Stat", MLP2.Config.ColumnWidths(6), HorizontalAlignment.Center)
        End If
        If MLP2.Config.ColumnShow(7) Then
            lvLoans.Columns.Add("Type", MLP2.Config.ColumnWidths(7), HorizontalAlignment.Center)
        End If
        If MLP2.Config.ColumnShow(8) Then
            lvLoans.Columns.Add("Rate", MLP2.Config.ColumnWidths(8), HorizontalAlignment.Right)
        End If
        If MLP2.Config.ColumnShow(9) Then
            lvLoans.Columns.Add("Matures", MLP2.Config.ColumnWidths(9), HorizontalAlignment.Left)
        End If
        If MLP2.Config.ColumnShow(10) Then
            lvLoans.Columns.Add("Next Pmt", MLP2.Config.ColumnWidths(10), HorizontalAlignment.Left)
        End If
        If MLP2.Config.ColumnShow(11) Then
            lvLoans.Columns.Add("Amt Due", MLP2.Config.ColumnWidths(11), HorizontalAlignment.Right)
        End If
        If MLP2.Config.ColumnShow(12) Then
            ' The two custom columns use the portfolio's custom field names for loans when one is
            ' loaded, and fixed "Custom1"/"Custom2" headers when none is.
            If IsNothing(pfl) Then
                lvLoans.Columns.Add("Custom1", MLP2.Config.ColumnWidths(12), HorizontalAlignment.Right)
            Else
                lvLoans.Columns.Add(pfl.CustomField(MLP2.MLP2ObjectTypes.Loan, 1), MLP2.Config.ColumnWidths(12), HorizontalAlignment.Right)
            End If
        End If
        If MLP2.Config.ColumnShow(13) Then
            If IsNothing(pfl) Then
                lvLoans.Columns.Add("Custom2", MLP2.Config.ColumnWidths(13), HorizontalAlignment.Right)
            Else
                lvLoans.Columns.Add(pfl.CustomField(MLP2.MLP2ObjectTypes.Loan, 2), MLP2.Config.ColumnWidths(13), HorizontalAlignment.Right)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies current widths back into config. The list view position n is mapped to config slot i
    ''' by counting only shown slots: with slot 1 hidden, list column 1 holds slot 2. This relies on
    ''' the columns still matching the ColumnShow flags used to build them.
    ''' </summary>
    Private Sub SaveColumnWidths()
        Console.WriteLine("Saving column widths...")
        Dim n As Integer = 0
        For i As Integer = 0 To 13
            If MLP2.Config.ColumnShow(i) Then
                MLP2.Config.ColumnWidths(i) = lvLoans.Columns.Item(n).Width
                n += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Counts open loans across all matches and draws each open loan. Closed loans are counted in
    ''' the total but drawn only while the show-closed toolbar button is pushed.
    ''' </summary>
    Private Sub RefreshHelper(ByVal Matches() As LoanObject)
        Dim OPChecker As Long = 0
        ProgressUpdate("Updating Display...", 0)
        Dim UB As Long = UBound(Matches)
        For n As Integer = 0 To UB
            ' With 200 matches, n = 49 reports "50 of 200" and 25 percent.
            ProgressUpdate("Adding loans to main display... (" & n + 1 & " of " & UB + 1 & ")", ((n + 1) * 100) / (UB + 1))
            Dim Cur As Loan = Matches(n)
            If Cur.Item("Closed") = LoanClosedStatuses.Open Then OPChecker += 1
            If tbbShowClosed.Pushed Or Cur.Item("Closed") = LoanClosedStatuses.Open Then
                DrawItem(-1, Cur)
            End If
        Next
        ' The summary reports open loans out of all matches, whether or not closed ones were
        ' drawn.
        ProgressUpdate("Refresh Complete - " & FormatNumber(OPChecker, 0) & " open loans / " & FormatNumber(UB + 1, 0) & " loans on file", 0)
    End Sub

    ''' <summary>
    ''' Clears the list and rebuilds its headers. The sorter is removed before clearing, and widths
    ''' are saved before SetColumnWidths runs Columns.Clear; otherwise the user's resized widths
    ''' would be lost. Passing bSkip = True skips the save.
    ''' </summary>
    Private Sub RefreshHelper2(Optional ByVal bSkip As Boolean = False)
        lvLoans.BeginUpdate()
        lvLoans.ListViewItemSorter = Nothing
        lvLoans.Sorting = SortOrder.None
        If Not bSkip Then SaveColumnWidths()
        lvLoans.Sorting = SortOrder.None
        lvLoans.Enabled = True
        lvLoans.Items.Clear()
        SetColumnWidths()
    End Sub

#Region "Actual Menu Items"
    ''' <summary>
    ''' Checks only the loans currently shown in the list view, using each item's Tag as its Loan.
    ''' Any LenderAssociation2 record whose lender cannot be loaded is deleted, and each removal is
    ''' added to the message box text.
    ''' </summary>
    Private Sub VerifyRecords()
        Me.Cursor = Cursors.WaitCursor
        Dim msg As String = "Verifying Records in portfolio..." & vbNewLine
        For n As Integer = 0 To lvLoans.Items.Count - 1
            Dim tmpLN As Loan = lvLoans.Items(n).Tag
            ' Associations are looked up through sub-index 1 keyed by the loan's ObjectID.
            Dim lnAssoc As LoanObject() = pfl.SortSubindexRecords(MLP2.MLP2ObjectTypes.LenderAssociation2, 1, tmpLN.ObjectID)
            For i As Integer = 0 To UBound(lnAssoc)
                If pfl.LoanObject(CLng(lnAssoc(i).Item("LenderID")), MLP2.MLP2ObjectTypes.Lender, True) Is Nothing Then
                    pfl.DeleteObject(lnAssoc(i).ObjectID, MLP2.MLP2ObjectTypes.LenderAssociation2)
                    msg += ("Removed multiple lender association from loan " + tmpLN("AccountNumber") + vbNewLine)
                End If
            Next
        Next
        msg += "Verification completed."
        Me.Cursor = Cursors.Default
        MsgBox(msg)
    End Sub
#End Region

    Private Sub mnuScanCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuScanCheck.Click

    End Sub

    Private Sub mnuARCurrentSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuARCurrentSelected.Click
    End Sub
End Class
