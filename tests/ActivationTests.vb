Imports System.IO
Imports System.Reflection
Imports NUnit.Framework
Imports BelreRo
Imports Moneylender_Professional
Imports Moneylender_Professional.MLP2

<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ActivationTests

    ''' <summary>
    ''' Runs File > Activate from a main window, answering each wizard form it shows with answer
    ''' (DialogResult.None: not yet). frmCreateLocalKey closes itself. Afterwards the program must
    ''' still be a demo. Returns the names of the forms answered, in order.
    ''' </summary>
    Private Shared Function Walk(ByVal answer As Func(Of Form, DialogResult)) As List(Of String)
        Dim aSeen As New List(Of String)
        Dim hsDone As New HashSet(Of Form)
        Dim f As New frmMain
        f.Show()
        Application.DoEvents()
        TestSupport.AnswerDialogs(Of Form)(
            Sub(frm)
                If hsDone.Contains(frm) OrElse TypeOf frm Is frmCreateLocalKey Then Exit Sub
                Dim dr As DialogResult = answer(frm)
                If dr = DialogResult.None Then Exit Sub
                hsDone.Add(frm)
                aSeen.Add(frm.GetType.Name)
                frm.DialogResult = dr
            End Sub,
            Sub() GetType(frmMain).GetMethod("mnuActivate_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {Nothing, EventArgs.Empty}))
        Assert.That(Config.IsDemo, Iz.True)
        Assert.That(Config.LicenseKey, Iz.EqualTo(""))
        Assert.That(f.mnuActivate.Visible, Iz.True)
        f.Close()
        Return aSeen
    End Function

    ''' <summary>Fills frmAccount's required boxes; returns whether Next is enabled.</summary>
    Private Shared Function FillAccount(ByVal f As frmAccount, ByVal svPassword As String, ByVal svPassword2 As String) As Boolean
        f.txtFirstName.Text = "Ann"
        f.txtLastName.Text = "Lee"
        f.txtPhone.Text = "555-0101"
        f.txtPassword.Text = svPassword
        f.txtPassword2.Text = svPassword2
        Return f.NextEnabled
    End Function

    ''' <summary>Fills frmPurchase's card boxes; returns whether Next is enabled.</summary>
    Private Shared Function FillCard(ByVal f As frmPurchase, ByVal svCard As String, ByVal nYear As Integer, Optional ByVal nMonth As Integer = 0) As Boolean
        f.txtCCNo.Text = svCard
        f.txtCode.Text = "123"
        f.cmbYear.SelectedIndex = nYear
        f.cmbMonth.SelectedIndex = nMonth
        Return f.NextEnabled
    End Function

    Private Shared Function NewEmail() As String
        Return "a" & Guid.NewGuid.ToString("N").Substring(0, 8) & "@example.com"
    End Function

    ''' <summary>
    ''' File > Activate: Run as Demo leaves at once; a new account's purchase ends unpaid with the
    ''' reason on frmPurchase; the same account's sign-in is refused on frmPassword.
    ''' </summary>
    <Test>
    Public Sub FileActivateEndsWhereTheServiceRefusesAndTheProgramStaysADemo()
        Dim svEmail As String = NewEmail(), svReason As String = ""
        Assert.That(Walk(Function(frm) DialogResult.Cancel), Iz.EqualTo({"frmBegin"}))

        Assert.That(Walk(Function(frm)
                             Select Case frm.GetType.Name
                                 Case "frmBegin" : Return DialogResult.OK
                                 Case "frmEmail" : DirectCast(frm, frmEmail).Email = svEmail : Return DialogResult.OK
                                 Case "frmAccount" : Return If(FillAccount(DirectCast(frm, frmAccount), "secret1", "secret1"), DialogResult.OK, DialogResult.Cancel)
                                 Case "frmLicenses" : DirectCast(frm, frmLicenses).NewLicenses = 2 : Return DialogResult.Yes
                                 Case "frmPurchase"
                                     Dim fp As frmPurchase = DirectCast(frm, frmPurchase)
                                     svReason = fp.lblMessage.Text
                                     If svReason <> "" Then Return DialogResult.Cancel
                                     Return If(FillCard(fp, "4111111111111111", 1), DialogResult.OK, DialogResult.Cancel)
                             End Select
                             Return DialogResult.Cancel
                         End Function), Iz.EqualTo({"frmBegin", "frmEmail", "frmAccount", "frmLicenses", "frmPurchase", "frmPurchase"}))
        Assert.That(svReason, Does.Contain("not approved"))

        Assert.That(Walk(Function(frm)
                             Select Case frm.GetType.Name
                                 Case "frmBegin" : Return DialogResult.OK
                                 Case "frmEmail" : DirectCast(frm, frmEmail).Email = svEmail : Return DialogResult.OK
                                 Case "frmPassword"
                                     Dim fpw As BelreRo.frmPassword = DirectCast(frm, BelreRo.frmPassword)
                                     svReason = fpw.lblInvalid.Text
                                     If svReason <> "" Then Return DialogResult.Cancel
                                     fpw.txtPassword.Text = "secret1"
                                     Return DialogResult.OK
                             End Select
                             Return DialogResult.Cancel
                         End Function), Iz.EqualTo({"frmBegin", "frmEmail", "frmPassword", "frmPassword"}))
        Assert.That(svReason, Does.Contain("incorrect"))
    End Sub

    ''' <summary>
    ''' Even a purchase the test itself has paid goes on through the receipt and the local key only
    ''' to the activation server's refusal.
    ''' </summary>
    <Test>
    Public Sub PaidPurchaseReachesActivationWhichIsRefused()
        Dim svEmail As String = NewEmail(), svMessage As String = ""
        GardeDor.Activate.Paid = True
        Try
            Assert.That(Walk(Function(frm)
                                 Select Case frm.GetType.Name
                                     Case "frmBegin", "frmPrintReceipt" : Return DialogResult.OK
                                     Case "frmEmail" : DirectCast(frm, frmEmail).Email = svEmail : Return DialogResult.OK
                                     Case "frmAccount" : FillAccount(DirectCast(frm, frmAccount), "secret1", "secret1") : Return DialogResult.OK
                                     Case "frmLicenses" : Return DialogResult.Yes
                                     Case "frmPurchase" : FillCard(DirectCast(frm, frmPurchase), "4111111111111111", 1) : Return DialogResult.OK
                                     Case "frmActivating"
                                         ' The answer arrives when Next is enabled.
                                         If Not DirectCast(frm, frmActivating).NextEnabled Then Return DialogResult.None
                                         svMessage = DirectCast(frm, frmActivating).lblMessage.Text
                                         Return DialogResult.OK
                                 End Select
                                 Return DialogResult.Cancel
                             End Function), Iz.EqualTo({"frmBegin", "frmEmail", "frmAccount", "frmLicenses", "frmPurchase", "frmPrintReceipt", "frmActivating"}))
        Finally
            GardeDor.Activate.Paid = False
        End Try
        Assert.That(svMessage, Does.Contain("refused"))
    End Sub

    ''' <summary>
    ''' Activation by phone shows this computer's local key (six groups of six capitals) and reads
    ''' the activation key typed into its six boxes as one key.
    ''' </summary>
    <Test>
    Public Sub PhoneActivationShowsTheLocalKeyAndReadsTheTypedKey()
        Dim svLocal As String = "", svKey As String = ""
        Assert.That(Walk(Function(frm)
                             Select Case frm.GetType.Name
                                 Case "frmBegin" : Return DialogResult.OK
                                 Case "frmEmail" : DirectCast(frm, frmEmail).Email = NewEmail() : Return DialogResult.Ignore
                                 Case "frmPhoneLocalKey"
                                     Dim fph As frmPhoneLocalKey = DirectCast(frm, frmPhoneLocalKey)
                                     svLocal = Join({fph.txtKey1.Text, fph.txtKey2.Text, fph.txtKey3.Text, fph.txtKey4.Text, fph.txtKey5.Text, fph.txtKey6.Text}, "-")
                                     For Each txt As TextBox In {fph.txtActive1, fph.txtActive2, fph.txtActive3, fph.txtActive4, fph.txtActive5, fph.txtActive6}
                                         txt.Text = "QWERTY"
                                     Next
                                     svKey = fph.ActivationKey
                             End Select
                             Return DialogResult.Cancel
                         End Function), Iz.EqualTo({"frmBegin", "frmEmail", "frmPhoneLocalKey"}))
        Assert.That(svLocal, Does.Match("^([A-Z]{6}-){5}[A-Z]{6}$"))
        Assert.That(svKey, Iz.EqualTo("QWERTY-QWERTY-QWERTY-QWERTY-QWERTY-QWERTY"))
    End Sub

    ''' <summary>
    ''' Entries the forms check keep Next off: a short or mismatched password on frmAccount, a
    ''' card number too short or an expiry month already begun on frmPurchase.
    ''' </summary>
    <Test>
    Public Sub InvalidEntriesKeepNextDisabled()
        Dim fa As New frmAccount With {.User = New TWServer.UserAccount With {.Email = "a@example.com"}}
        fa.Show()
        Assert.That(FillAccount(fa, "abc", "abc"), Iz.False)
        Assert.That(FillAccount(fa, "secret1", "secret2"), Iz.False)
        Assert.That(FillAccount(fa, "secret1", "secret1"), Iz.True)
        fa.Close()

        Dim fp As New frmPurchase With {.Transaction = New TWServer.TransactionData With {.LicenseCount = 1}}
        fp.Show()
        Assert.That(FillCard(fp, "4111111111", 1), Iz.False)
        Assert.That(FillCard(fp, "4111111111111111", 0, Today.Month - 1), Iz.False)
        Assert.That(FillCard(fp, "4111111111111111", 1), Iz.True)
        fp.Close()
    End Sub

    ''' <summary>
    ''' An update placed in the update folder (BELRERO_UPDATES): nothing arrives while it is not
    ''' newer than the program; a newer one arrives beside the program as NAME.new, for AppRun to
    ''' apply (AppRunTests).
    ''' </summary>
    <Test>
    Public Sub NewerUpdateArrivesAsNewFiles()
        Dim svUpdates As String = TestSupport.NewFolder(), svInstall As String = TestSupport.NewFolder()
        File.WriteAllText(Path.Combine(svUpdates, "BelreRo.dll"), "new")
        File.WriteAllText(Path.Combine(svUpdates, "notes.txt"), "2.0.2")
        Environment.SetEnvironmentVariable("BELRERO_UPDATES", svUpdates)
        Try
            File.WriteAllText(Path.Combine(svUpdates, "version.txt"), Config.AssemblyVersion.ToString)
            Assert.That(New ApplicationUpdate().CheckAndDownload("Moneylender Professional|MLPR|2.0000", Config.AssemblyVersion, svInstall, "000000000000000"), Iz.False)
            Assert.That(Directory.GetFiles(svInstall, "*.new"), Iz.Empty)
            File.WriteAllText(Path.Combine(svUpdates, "version.txt"), "2.0.2.0")
            Assert.That(New ApplicationUpdate().CheckAndDownload("Moneylender Professional|MLPR|2.0000", Config.AssemblyVersion, svInstall, "000000000000000"), Iz.True)
        Finally
            Environment.SetEnvironmentVariable("BELRERO_UPDATES", Nothing)
        End Try
        Assert.That(File.ReadAllText(Path.Combine(svInstall, "BelreRo.dll.new")), Iz.EqualTo("new"))
        Assert.That(File.ReadAllText(Path.Combine(svInstall, "notes.txt.new")), Iz.EqualTo("2.0.2"))
    End Sub
End Class
