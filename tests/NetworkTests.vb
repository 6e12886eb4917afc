Imports System.Net
Imports System.Reflection
Imports NUnit.Framework
Imports Moneylender_Professional
Imports Moneylender_Professional.MLP2

''' <summary>
''' A network portfolio on this machine only: a FilePortfolio published on a free port, and a
''' client connecting to 127.0.0.1 as a user saved in the portfolio. The server answers on its own
''' threads. Every dialog is answered, and after 30 seconds the server stops, so a client waiting
''' on the socket fails instead of hanging.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class NetworkTests

    Private tmrBound As Threading.Timer

    ''' <summary>A portfolio with loan A1 and the user bob / pw1 (Normal), published.</summary>
    Private Function Publish(ByRef ln As Loan) As FilePortfolio
        Dim lnd As Lender = Nothing
        Dim pf As FilePortfolio = ModelTests.NewPortfolioWithLender(lnd)
        ln = ModelTests.SmallLoan("A1")
        ln("LenderID") = lnd.ObjectID
        pf.LoanObject(0, MLP2ObjectTypes.Loan, True) = ln
        Dim usr As New User(0, 0)
        usr("LoginID") = "bob"
        usr("Password") = "pw1"
        usr("AuthorizationLevel") = UserAuthorityTypes.Normal
        pf.LoanObject(0, MLP2ObjectTypes.User, True) = usr
        Dim tl As New Sockets.TcpListener(IPAddress.Loopback, 0)
        tl.Start()
        pf.phHeader.PortNumber = CType(tl.LocalEndpoint, IPEndPoint).Port
        tl.Stop()
        pf.OpenSocket()
        tmrBound = New Threading.Timer(Sub() pf.CloseSocket(), Nothing, 30000, Threading.Timeout.Infinite)
        Return pf
    End Function

    <TearDown>
    Public Sub StopBound()
        If Not IsNothing(tmrBound) Then tmrBound.Dispose()
    End Sub

    Private Shared Sub Click(ByVal f As frmMain, ByVal svHandler As String)
        GetType(frmMain).GetMethod(svHandler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(f, {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>File > Connect to Network Portfolio: 127.0.0.1, the port, bob / pw1, then "Login succeeded".</summary>
    Private Shared Sub Connect(ByVal f As frmMain, ByVal pf As FilePortfolio)
        f.Show()
        Application.DoEvents()
        TestSupport.AnswerDialogs(Of Form)(
            Sub(dlg)
                If TypeOf dlg Is frmNetworkConnection Then
                    With DirectCast(dlg, frmNetworkConnection)
                        .IPAddress = IPAddress.Loopback
                        .Port = pf.PortNumber
                        .LoginID = "bob"
                        .Password = "pw1"
                    End With
                End If
                dlg.DialogResult = DialogResult.OK
            End Sub,
            Sub() Click(f, "mnuConnectNetwork_Click"))
    End Sub

    ''' <summary>
    ''' File > Connect to Network Portfolio on 127.0.0.1 lists the published loan; a payment saved
    ''' through Loan > New Payment travels over the socket into the server's file.
    ''' </summary>
    <Test>
    Public Sub SecondWindowListsTheLoansAndSavesAPaymentIntoTheFile()
        Dim ln As Loan = Nothing
        Dim pf As FilePortfolio = Publish(ln)
        Dim f As New frmMain
        Try
            Connect(f, pf)
            Assert.That(f.pfl, Iz.InstanceOf(GetType(NetworkPortfolio)))
            Assert.That(f.pfl.Permission, Iz.EqualTo(UserAuthorityTypes.Normal))
            Assert.That(f.lvLoans.Items.Count, Iz.EqualTo(1))
            Assert.That(f.lvLoans.Items(0).Text, Iz.EqualTo("A1"))
            ' Network Usage lists the connected user.
            Assert.That(DirectCast(pf.colUsers(1), NetworkUser).Usr("LoginID"), Iz.EqualTo("bob"))

            f.lvLoans.Items(0).Selected = True
            Dim colShown As New List(Of String)
            TestSupport.AnswerDialogs(Of Form)(
                Sub(dlg)
                    colShown.Add(dlg.GetType.Name)
                    If TypeOf dlg Is frmPayments Then
                        DirectCast(dlg, frmPayments).nmPayment.Value = 106.62D
                        DirectCast(dlg, frmPayments).btnOK.PerformClick()
                    Else
                        dlg.DialogResult = DialogResult.OK
                    End If
                End Sub,
                Sub() Click(f, "mnuNewPayment_Click"))
            Assert.That(colShown, Iz.EqualTo({"frmPayments"}))
        Finally
            TestSupport.AnswerDialogs(Of Form)(Sub(dlg) dlg.DialogResult = DialogResult.OK, AddressOf f.Close)
        End Try
        Assert.That(pf.colUsers.Count, Iz.EqualTo(0))
        Dim svFile As String = pf.FileName
        pf.Close()

        Dim pf2 As New FilePortfolio With {.FileName = svFile}
        Assert.That(pf2.Open(), Iz.True)
        Dim aPayments() As LoanObject = pf2.SortSubindexRecords(MLP2ObjectTypes.Payment, 1, ln.ObjectID)
        Assert.That(aPayments.Length, Iz.EqualTo(1))
        Assert.That(aPayments(0)("Amount"), Iz.EqualTo(106.62))
        Assert.That(pf2.Locked(ln.ObjectID, MLP2ObjectTypes.Loan), Iz.False)
        pf2.Close()
    End Sub

    ''' <summary>
    ''' A wrong password is refused: the client asks again (frmLogin), Cancel leaves it closed, and
    ''' the right password given there logs in.
    ''' </summary>
    <Test>
    Public Sub WrongPasswordIsRefusedAndTheRightOneAskedForAgain()
        Dim ln As Loan = Nothing
        Dim pf As FilePortfolio = Publish(ln)
        Try
            Dim np As New NetworkPortfolio With {.IPAddress = IPAddress.Loopback, .Port = pf.PortNumber, .LoginID = "bob", .Password = "pw2"}
            Dim colShown As New List(Of String)
            TestSupport.AnswerDialogs(Of Form)(
                Sub(dlg)
                    colShown.Add(dlg.GetType.Name)
                    dlg.DialogResult = DialogResult.Cancel
                End Sub,
                Sub() Assert.That(np.Open(), Iz.False))
            Assert.That(colShown, Iz.EqualTo({"frmLogin"}))
            Assert.That(np.ConnectionState, Iz.Not.EqualTo(ConnectionState.Open))
            Assert.That(pf.colUsers.Count, Iz.EqualTo(0))

            Dim np2 As New NetworkPortfolio With {.IPAddress = IPAddress.Loopback, .Port = pf.PortNumber, .LoginID = "BOB", .Password = "pw2"}
            TestSupport.AnswerDialogs(Of Form)(
                Sub(dlg)
                    If TypeOf dlg Is frmLogin Then DirectCast(dlg, frmLogin).Password = "pw1"
                    dlg.DialogResult = DialogResult.OK
                End Sub,
                Sub()
                    Assert.That(np2.Open(), Iz.True)
                    Assert.That(np2.ConnectionState, Iz.EqualTo(ConnectionState.Open))
                    Assert.That(np2.SortRecords(MLP2ObjectTypes.Loan)(0)("AccountNumber"), Iz.EqualTo("A1"))
                    np2.Close()
                End Sub)
        Finally
            pf.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A server that stops: the client's next command ends in the program's message,
    ''' ConnectionAborted closes the portfolio, and the error that ends the command is let go, so
    ''' the window stays open.
    ''' </summary>
    <Test>
    Public Sub StoppedServerEndsInTheMessageAndClosesThePortfolio()
        Dim ln As Loan = Nothing
        Dim pf As FilePortfolio = Publish(ln)
        Dim f As New frmMain
        Try
            Connect(f, pf)
            pf.CloseSocket()
            f.lvLoans.Items(0).Selected = True
            Dim exEnd As Exception = Nothing
            Dim colShown As New List(Of String)
            TestSupport.AnswerDialogs(Of Form)(
                Sub(dlg)
                    colShown.Add(dlg.GetType.Name)
                    dlg.DialogResult = DialogResult.OK
                End Sub,
                Sub()
                    Try
                        Click(f, "mnuNewPayment_Click")
                    Catch ex As TargetInvocationException
                        exEnd = ex.InnerException
                    End Try
                End Sub)
            ' The window's message loop hands an error that ends a command to ThreadException.
            If Not IsNothing(exEnd) Then Application.OnThreadException(exEnd)
            Application.DoEvents()
            Assert.That(colShown, Iz.EqualTo({"MessageBoxForm"}))
            Assert.That(f.pfl, Iz.Null)
            Assert.That(f.Visible, Iz.True)
            Assert.That(f.Text, Iz.EqualTo("Moneylender Professional"))
        Finally
            TestSupport.AnswerDialogs(Of Form)(Sub(dlg) dlg.DialogResult = DialogResult.OK, AddressOf f.Close)
            pf.Close()
        End Try
    End Sub

    ''' <summary>Configure Portfolio Users > New: a user saved with only login and password is kept, read-only.</summary>
    <Test>
    Public Sub NewUserSavedWithoutPickingAPermissionIsReadOnly()
        Dim pf As FilePortfolio = ModelTests.NewPortfolio()
        Dim f As New frmMain With {.pfl = pf}
        Try
            f.Show()
            TestSupport.AnswerDialogs(Of frmUser)(
                Sub(u)
                    u.txtLoginID.Text = "al"
                    u.txtPassword.Text = "pw"
                    u.btnOK.PerformClick()
                End Sub, Sub() TestSupport.AnswerDialogs(Of frmManageUsers)(
                    Sub(m)
                        m.btnNew.PerformClick()
                        m.btnClose.PerformClick()
                    End Sub, Sub() Click(f, "mnuManageUsers_Click")))
            Assert.That(CType(pf.SortRecords(MLP2ObjectTypes.User).Single()("AuthorizationLevel"), UserAuthorityTypes), Iz.EqualTo(UserAuthorityTypes.ReadOnlyNormal))
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>The tray icon's "Open Moneylender Pro" brings the minimized window back.</summary>
    <Test>
    Public Sub TrayOpenItemRestoresTheMinimizedWindow()
        Using f As New frmMain With {.WindowState = FormWindowState.Minimized}
            f.mnuOpenMPL.PerformClick()
            Assert.That(f.WindowState, Iz.Not.EqualTo(FormWindowState.Minimized))
        End Using
    End Sub

    ''' <summary>
    ''' A connection that sends a malformed address and drops leaves the server listening: the
    ''' next client is still answered.
    ''' </summary>
    <Test>
    Public Sub MalformedGreetingLeavesTheServerListening()
        Dim ln As Loan = Nothing
        Dim pf As FilePortfolio = Publish(ln)
        Try
            Using tcBad As New Sockets.TcpClient
                tcBad.Connect(IPAddress.Loopback, pf.PortNumber)
                Dim bwBad As New IO.BinaryWriter(tcBad.GetStream)
                bwBad.Write(CByte(NetworkRequestType.ConfirmPresence))
                bwBad.Write("not an address")
            End Using
            Using tc As New Sockets.TcpClient With {.ReceiveTimeout = 10000}
                tc.Connect(IPAddress.Loopback, pf.PortNumber)
                Dim bw As New IO.BinaryWriter(tc.GetStream)
                bw.Write(CByte(NetworkRequestType.ConfirmPresence))
                bw.Write(IPAddress.Loopback.ToString)
                Assert.That(New IO.BinaryReader(tc.GetStream).ReadString(), Iz.EqualTo("MLP2_DranoVio"))
            End Using
        Finally
            pf.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A client that logs in again from the same address, as after a crash without a proper
    ''' close, is served on its new connection, and only it is listed.
    ''' </summary>
    <Test>
    Public Sub SecondLoginFromTheSameAddressIsServed()
        Dim ln As Loan = Nothing
        Dim pf As FilePortfolio = Publish(ln)
        Dim np1 As New NetworkPortfolio With {.IPAddress = IPAddress.Loopback, .Port = pf.PortNumber, .LoginID = "bob", .Password = "pw1"}
        Dim np2 As New NetworkPortfolio With {.IPAddress = IPAddress.Loopback, .Port = pf.PortNumber, .LoginID = "bob", .Password = "pw1"}
        Try
            TestSupport.AnswerDialogs(Of Form)(Sub(dlg) dlg.DialogResult = DialogResult.OK,
                Sub()
                    Assert.That(np1.Open(), Iz.True)
                    Assert.That(np2.Open(), Iz.True)
                End Sub)
            Dim tRead As Threading.Tasks.Task(Of LoanObject) = Threading.Tasks.Task.Run(Function() np2(ln.ObjectID, MLP2ObjectTypes.Loan))
            Assert.That(tRead.Wait(10000), Iz.True)
            Assert.That(tRead.Result("AccountNumber"), Iz.EqualTo("A1"))
            Threading.Thread.Sleep(500)
            Assert.That(pf.colUsers.Count, Iz.EqualTo(1))
        Finally
            np2.Close()
            pf.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A wrong password, and the host gone before the login is asked again: the client says no
    ''' portfolio is there and the open fails, with no error.
    ''' </summary>
    <Test>
    Public Sub HostGoneBeforeTheLoginIsAskedAgainFailsTheOpen()
        Dim ln As Loan = Nothing
        Dim pf As FilePortfolio = Publish(ln)
        Dim np As New NetworkPortfolio With {.IPAddress = IPAddress.Loopback, .Port = pf.PortNumber, .LoginID = "bob", .Password = "pw2"}
        Dim colShown As New List(Of String)
        TestSupport.AnswerDialogs(Of Form)(
            Sub(dlg)
                colShown.Add(dlg.GetType.Name)
                If TypeOf dlg Is frmLogin Then pf.CloseSocket()
                dlg.DialogResult = DialogResult.OK
            End Sub,
            Sub() Assert.That(np.Open(), Iz.False))
        Assert.That(colShown, Iz.EqualTo({"frmLogin", "MessageBoxForm"}))
        Assert.That(np.ConnectionState, Iz.Not.EqualTo(ConnectionState.Open))
    End Sub
End Class
