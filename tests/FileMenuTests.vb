Imports System.IO
Imports System.Reflection
Imports NUnit.Framework
Imports Moneylender_Professional
Imports Moneylender_Professional.MLP2

''' <summary>
''' The File menu's portfolio jobs, run through the main window's own handlers with their dialogs
''' answered as a user would: Mono's file dialogs are forms too (CommonDialog+DialogForm).
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class FileMenuTests

    Private f As frmMain

    <SetUp>
    Public Sub OpenMainWindow()
        Config.DefaultOpenDirectory = TestSupport.NewFolder()
        f = New frmMain
        f.Show()
    End Sub

    <TearDown>
    Public Sub CloseMainWindow()
        Config.AutoBackup = False
        f.Close()
    End Sub

    ''' <summary>
    ''' Runs a frmMain handler; each dialog it opens is answered: a file dialog with svFile, a
    ''' password prompt with svPassword (Nothing cancels it), anything else (settings, message) OK.
    ''' </summary>
    Private Sub Run(ByVal svHandler As String, Optional ByVal svFile As String = Nothing, Optional ByVal svPassword As String = Nothing)
        TestSupport.AnswerDialogs(Of Form)(
            Sub(d)
                If d.GetType.Name = "DialogForm" Then
                    d.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = svFile
                    d.Controls.OfType(Of Button).First(Function(b) b.Text = "Save" Or b.Text = "Open").PerformClick()
                ElseIf TypeOf d Is frmPassword Then
                    DirectCast(d, frmPassword).Password = svPassword
                    d.DialogResult = If(svPassword Is Nothing, DialogResult.Cancel, DialogResult.OK)
                ElseIf TypeOf d Is frmChangePassword Then
                    DirectCast(d, frmChangePassword).txtPassword.Text = svPassword
                    DirectCast(d, frmChangePassword).txtPassword2.Text = svPassword
                    DirectCast(d, frmChangePassword).btnOK.PerformClick()
                ElseIf TypeOf d Is frmPortfolioSettings Then
                    DirectCast(d, frmPortfolioSettings).btnOK.PerformClick()
                Else
                    d.DialogResult = DialogResult.OK
                End If
            End Sub,
            Sub() GetType(frmMain).GetMethod(svHandler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(f, {Nothing, EventArgs.Empty}))
    End Sub

    ''' <summary>A lender, a borrower and loan A1 with payments of 106.62 on 1 Feb and 1 Mar 2025.</summary>
    Private Shared Sub AddLoanWithPayments(ByVal pf As Portfolio)
        Dim lnd As New Lender(0, 0)
        lnd("Company") = "Len"
        pf.LoanObject(0, MLP2ObjectTypes.Lender, True) = lnd
        Dim bwr As New Borrower(0, 0)
        bwr("FirstName") = "Ann"
        bwr("LastName") = "Bee"
        pf.LoanObject(0, MLP2ObjectTypes.Borrower, True) = bwr
        Dim ln As Loan = ModelTests.SmallLoan("A1")
        ln("LenderID") = lnd.ObjectID
        ln("Borrower1") = bwr.ObjectID
        pf.LoanObject(0, MLP2ObjectTypes.Loan, True) = ln
        pf.LoanObject(0, MLP2ObjectTypes.Payment, True) = ModelTests.NewPayment(ln, 106.62, #2/1/2025#)
        pf.LoanObject(0, MLP2ObjectTypes.Payment, True) = ModelTests.NewPayment(ln, 106.62, #3/1/2025#)
    End Sub

    Private Shared Function PaymentCount(ByVal pf As Portfolio) As Integer
        Return pf.SortSubindexRecords(MLP2ObjectTypes.Payment, 1, pf.SortRecords(MLP2ObjectTypes.Loan)(0).ObjectID).Length
    End Function

    ''' <summary>
    ''' File > New Portfolio creates the file, Change Password and Close write it encrypted, and
    ''' Open Portfolio brings its records back with that password; a cancelled password leaves
    ''' no portfolio open.
    ''' </summary>
    <Test>
    Public Sub NewPortfolioIsClosedAndReopenedWithItsPassword()
        Dim svFile As String = Path.Combine(TestSupport.NewFolder(), "New.mlp")
        Run("mnuNewPortfolio_Click", svFile)
        Assert.That(f.pfl.ConnectionState, Iz.EqualTo(ConnectionState.Open))
        AddLoanWithPayments(f.pfl)
        Run("mnuChangePassword_Click", svPassword:="pw1")
        Run("mnuClosePortfolio_Click")
        Assert.That(f.pfl, Iz.Null)
        Assert.That(f.Text, Iz.EqualTo("Moneylender Professional"))
        Assert.That(File.Exists(svFile), Iz.True)

        Run("mnuOpenPortfolio_Click", svFile, Nothing)
        Assert.That(f.pfl, Iz.Null)
        Assert.That(f.lvLoans.Items.Count, Iz.EqualTo(0))

        Run("mnuOpenPortfolio_Click", svFile, "pw1")
        Assert.That(f.lvLoans.Items.Count, Iz.EqualTo(1))
        Assert.That(f.lvLoans.Items(0).Text, Iz.EqualTo("A1"))
        Assert.That(PaymentCount(f.pfl), Iz.EqualTo(2))
    End Sub

    ''' <summary>
    ''' At start (Settings > auto-open), a cancelled password prompt leaves no portfolio open, and
    ''' Exit leaves the portfolio's files as they were.
    ''' </summary>
    <Test>
    Public Sub CancelledPasswordAtStartOpensNothingAndLeavesTheFile()
        Dim pf As FilePortfolio = ModelTests.NewPortfolio()
        AddLoanWithPayments(pf)
        pf.Password = "pw1"
        pf.Close()
        Dim svIndex As String = Path.ChangeExtension(pf.FileName, "mlx")
        Dim aBefore()() As Byte = {File.ReadAllBytes(pf.FileName), File.ReadAllBytes(svIndex)}
        Config.AutoOpen = True
        Config.LastCompany = pf.FileName
        Dim g As New frmMain
        Try
            Assert.That(TestSupport.AnswerDialogs(Of frmPassword)(Sub(d) d.DialogResult = DialogResult.Cancel, Sub() g.Show()), Iz.EqualTo(1))
            Assert.That(g.pfl, Iz.Null)
            Assert.That(g.Text, Iz.EqualTo("Moneylender Professional"))
            g.Close()
        Finally
            Config.AutoOpen = False
        End Try
        Assert.That({File.ReadAllBytes(pf.FileName), File.ReadAllBytes(svIndex)}, Iz.EqualTo(aBefore))
    End Sub

    ''' <summary>
    ''' File > Backup Portfolio writes a copy that asks for the portfolio's password and opens with
    ''' the same records.
    ''' </summary>
    <Test>
    Public Sub BackupCopyOpensWithTheSameRecordsAndPassword()
        Dim svDir As String = TestSupport.NewFolder()
        Run("mnuNewPortfolio_Click", Path.Combine(svDir, "Live.mlp"))
        AddLoanWithPayments(f.pfl)
        Run("mnuChangePassword_Click", svPassword:="pw1")
        Run("mnuBackupPortfolio_Click", Path.Combine(svDir, "Copy.mlp"))

        Dim pf As New FilePortfolio
        pf.FileName = Path.Combine(svDir, "Copy.mlp")
        Dim bOpened As Boolean
        Assert.That(TestSupport.AnswerDialogs(Of frmPassword)(
            Sub(d)
                d.Password = "pw1"
                d.DialogResult = DialogResult.OK
            End Sub, Sub() bOpened = pf.Open()), Iz.EqualTo(1))
        Assert.That(bOpened, Iz.True)
        Assert.That(pf.SortRecords(MLP2ObjectTypes.Loan)(0)("AccountNumber"), Iz.EqualTo("A1"))
        Assert.That(PaymentCount(pf), Iz.EqualTo(2))
        pf.Close()
    End Sub

    ''' <summary>
    ''' An auto-backup tick writes a dated copy of the open portfolio and deletes the oldest
    ''' copies so that only the set number remain.
    ''' </summary>
    <Test>
    Public Sub AutoBackupKeepsOnlyTheSetNumberOfCopies()
        ' The tick joins its folder and files with "\", as the program does when run (README).
        Assume.That(Environment.GetEnvironmentVariable("MONO_IOMAP"), Iz.EqualTo("all"), "needs MONO_IOMAP=all")
        Dim svDir As String = TestSupport.NewFolder()
        Run("mnuNewPortfolio_Click", Path.Combine(TestSupport.NewFolder(), "Shop.mlp"))
        For i As Integer = 1 To 3
            File.WriteAllText(Path.Combine(svDir, "Shop (2020-01-0" & i & " 00-00-00).mlp"), "")
        Next
        Config.AutoBackup = True
        Config.AutoBackupFile = svDir
        Config.AutoBackupCopyCount = 2
        Run("tmrAutoBackup_Tick")

        Dim aFiles() As String = Directory.GetFiles(svDir, "Shop (*).mlp")
        Array.Sort(aFiles)
        Assert.That(aFiles.Length, Iz.EqualTo(2))
        Assert.That(Path.GetFileName(aFiles(0)), Iz.EqualTo("Shop (2020-01-03 00-00-00).mlp"))
        Assert.That(Path.GetFileName(aFiles(1)), Does.StartWith("Shop (" & Now.Year & "-"))
    End Sub

    ''' <summary>Portfolio > Portfolio Settings reopens with the currency chosen, and OK keeps it.</summary>
    <Test>
    Public Sub PortfolioSettingsKeepTheCurrencyChosen()
        Run("mnuNewPortfolio_Click", Path.Combine(TestSupport.NewFolder(), "Cur.mlp"))
        Dim svShown As String = ""
        For Each svPick As String In {"£ - Pounds", Nothing}
            TestSupport.AnswerDialogs(Of frmPortfolioSettings)(
                Sub(d)
                    svShown = d.cmbCurrency.Text
                    If svPick IsNot Nothing Then d.cmbCurrency.SelectedItem = svPick
                    d.btnOK.PerformClick()
                End Sub,
                Sub() GetType(frmMain).GetMethod("mnuPortfolioSettings_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {Nothing, EventArgs.Empty}))
        Next
        Assert.That(svShown, Iz.EqualTo("£ - Pounds"))
        Assert.That(f.pfl.phHeader.CurrencyCode, Iz.EqualTo(&HA3))
    End Sub

    ''' <summary>File > Export Payments writes one CSV row for each payment entered.</summary>
    <Test>
    Public Sub ExportPaymentsWritesThePaymentsEntered()
        Dim svCsv As String = Path.Combine(TestSupport.NewFolder(), "pay.csv")
        Run("mnuNewPortfolio_Click", Path.Combine(TestSupport.NewFolder(), "Pay.mlp"))
        AddLoanWithPayments(f.pfl)
        Run("mnuExportPayments_Click", svCsv)

        Dim aLines() As String = File.ReadAllLines(svCsv)
        Assert.That(aLines.Length, Iz.EqualTo(3))
        Assert.That(aLines(1), Does.StartWith("""A1"",""Bee, Ann"",""Regular Payment"",106.62,"))
        Assert.That(aLines(2), Does.Contain("""" & FormatDateTime(#3/1/2025#, DateFormat.ShortDate) & """"))
    End Sub

    ''' <summary>File > Export Payments doubles a quote inside a text field, so the row keeps its columns.</summary>
    <Test>
    Public Sub ExportPaymentsDoublesQuotesInText()
        Dim svCsv As String = Path.Combine(TestSupport.NewFolder(), "pay.csv")
        Run("mnuNewPortfolio_Click", Path.Combine(TestSupport.NewFolder(), "Quo.mlp"))
        AddLoanWithPayments(f.pfl)
        Dim pmt As LoanObject = f.pfl.SortSubindexRecords(MLP2ObjectTypes.Payment, 1, f.pfl.SortRecords(MLP2ObjectTypes.Loan)(0).ObjectID)(0)
        pmt("Description") = "2""x"
        f.pfl.LoanObject(pmt.ObjectID, MLP2ObjectTypes.Payment, True) = pmt
        Run("mnuExportPayments_Click", svCsv)

        Dim aLines() As String = File.ReadAllLines(svCsv)
        Assert.That(aLines.Where(Function(l) l.EndsWith(",""2""""x""")).Count, Iz.EqualTo(1))
    End Sub

    ''' <summary>
    ''' File > Open and Undelete Payments on a portfolio in a folder whose name holds ".mlp" writes
    ''' Shop_restored.mlp beside it and leaves the portfolio itself as it was.
    ''' </summary>
    <Test>
    Public Sub OpenAndUndeleteWritesTheCopyBesideThePortfolio()
        Dim svDir As String = Path.Combine(TestSupport.NewFolder(), "Old.mlp files")
        Directory.CreateDirectory(svDir)
        Dim pf As New FilePortfolio With {.FileName = Path.Combine(svDir, "Shop.mlp")}
        Assert.That(pf.Open(), Iz.True)
        AddLoanWithPayments(pf)
        pf.Close()
        Dim aBefore() As Byte = File.ReadAllBytes(pf.FileName)
        Run("mnuOpenUndelete_Click", pf.FileName)

        Assert.That(File.ReadAllBytes(pf.FileName), Iz.EqualTo(aBefore))
        Dim pf2 As New FilePortfolio With {.FileName = Path.Combine(svDir, "Shop_restored.mlp")}
        Assert.That(File.Exists(pf2.FileName), Iz.True)
        Assert.That(pf2.Open(), Iz.True)
        Assert.That(PaymentCount(pf2), Iz.EqualTo(2))
        pf2.Close()
    End Sub

    ''' <summary>
    ''' The repair dialog a damaged portfolio opens: SkipImage over a run of filler bytes that ends
    ''' the file stops at the end instead of reading past it.
    ''' </summary>
    <Test>
    Public Sub RepairSkipImageStopsAtTheEndOfTheFile()
        Dim svFile As String = Path.Combine(TestSupport.NewFolder(), "Bad.mlp")
        File.WriteAllBytes(svFile, New Byte() {1, 215, 215})
        Using fs As New FileStream(svFile, FileMode.Open), br As New BinaryReader(fs), d As New frmCorrectIndex(fs, br, 1, "Loan", 0, Nothing)
            GetType(frmCorrectIndex).GetMethod("Button6_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(d, {Nothing, EventArgs.Empty})
            Assert.That(d.nmPos.Value, Iz.EqualTo(3))
        End Using
    End Sub

    ''' <summary>
    ''' Portfolio Settings whose stored mortgage insurance account is no longer listed: OK still
    ''' saves the settings, and the stored account stays.
    ''' </summary>
    <Test>
    Public Sub PortfolioSettingsSaveWhenTheInsuranceAccountIsNotListed()
        Run("mnuNewPortfolio_Click", Path.Combine(TestSupport.NewFolder(), "Ins.mlp"))
        f.pfl.phHeader.Form1098MortgageInsuranceID = 99
        TestSupport.AnswerDialogs(Of frmPortfolioSettings)(
            Sub(d)
                d.cmbCurrency.SelectedItem = "£ - Pounds"
                d.btnOK.PerformClick()
            End Sub,
            Sub() GetType(frmMain).GetMethod("mnuPortfolioSettings_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {Nothing, EventArgs.Empty}))
        Assert.That(f.pfl.phHeader.CurrencyCode, Iz.EqualTo(&HA3))
        Assert.That(f.pfl.phHeader.Form1098MortgageInsuranceID, Iz.EqualTo(99))
    End Sub
End Class
