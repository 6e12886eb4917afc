Imports System.Net.NetworkInformation
Imports System.Security.Cryptography

''' <summary>
''' The activation controller: runs the wizard (Run), builds this computer's local key (lk) and
''' checks activation keys (cak).
''' </summary>
Public Class Activate

    Private svLicense As String = ""
    Private svHardware As String = ""
    Private svLocal As String = ""
    Private frmKey As frmCreateLocalKey

    ''' <summary>The address given on frmEmail.</summary>
    Public Property EmailAddress() As String

    ''' <summary>The activation key of a granted licence; "" until one is granted.</summary>
    Public ReadOnly Property LicenseKey() As String
        Get
            Return svLicense
        End Get
    End Property

    ''' <summary>The local key a licence was granted for; "" until one is granted.</summary>
    Public ReadOnly Property HardwareKey() As String
        Get
            Return svHardware
        End Get
    End Property

    ''' <summary>
    ''' Runs the wizard for svApplication. Returns True only when a licence was granted and
    ''' passed cak (LicenseKey and HardwareKey then hold it); False when the user leaves or runs
    ''' as a demo.
    ''' </summary>
    Public Function Run(ByVal svApplication As String) As Boolean
        Dim svc As New GardeDor.Activate
        Dim frmB As frmBegin = Nothing, frmE As frmEmail = Nothing, frmP As frmPassword = Nothing
        Dim frmA As frmAccount = Nothing, frmL As frmLicenses = Nothing, frmU As frmPurchase = Nothing
        Dim frmR As frmPrintReceipt = Nothing, frmAct As frmActivating = Nothing, frmPh As frmPhoneLocalKey = Nothing
        Dim usr As GardeDor.UserAccount = Nothing
        Dim trans As TWServer.TransactionData = Nothing
        Dim svActivation As String = ""
        Dim bOnline, bFailed As Boolean
        Dim stkBack As New Stack(Of Integer)
        Dim nStep As Integer = 0, nNext As Integer
        Dim dr As DialogResult

        ' Steps: 0 begin, 1 email, 2 password, 3 account, 4 licences, 5 purchase, 6 receipt,
        ' 7 activating online, 8 activating by phone. Back returns to the step shown before.
        Do
            ' Each step gets a new form: a closed dialog is built anew when shown again, and several
            ' of these forms add their controls in Load.
            Select Case nStep
                Case 0
                    frmB = New frmBegin
                    frmB.ApplicationName = svApplication
                Case 1
                    frmE = New frmEmail
                    frmE.Email = EmailAddress
                    frmE.btnPhone.Visible = Not bOnline
                Case 2
                    frmP = New frmPassword
                    frmP.Email = EmailAddress
                    AddHandler frmP.Load, Sub() frmP.Failed = bFailed
                Case 3
                    frmA = New frmAccount
                    frmA.User = usr
                Case 4
                    frmL = New frmLicenses
                    frmL.CurrentLicenses = svc.Licenses(EmailAddress)
                Case 5
                    frmU = New frmPurchase
                    frmU.Transaction = trans
                Case 6
                    frmR = New frmPrintReceipt
                    frmR.Transaction = trans
                    frmR.User = usr
                    frmR.Product = New GardeDor.Product With {.Name = svApplication}
                Case 7
                    frmAct = New frmActivating
                    AddHandler frmAct.Shown, Sub()
                                                 Dim svMessage As String = ""
                                                 frmAct.Refresh()
                                                 svActivation = svc.ActivateComputer(EmailAddress, svLocal, svMessage)
                                                 frmAct.Message = svMessage
                                             End Sub
                Case 8
                    frmPh = New frmPhoneLocalKey
                    frmPh.SetParent(Me)
                    frmPh.LocalKey = svLocal
            End Select
            dr = CType(Choose(nStep + 1, frmB, frmE, frmP, frmA, frmL, frmU, frmR, frmAct, frmPh), Form).ShowDialog()
            If dr = DialogResult.Retry Then
                nStep = stkBack.Pop()
            ElseIf dr = DialogResult.Cancel Then
                ' Cancel leaves; on frmBegin it is Run as Demo.
                Return False
            Else
                nNext = nStep
                Select Case nStep
                    Case 0
                        bOnline = CheckInternet()
                        nNext = 1
                    Case 1
                        EmailAddress = frmE.Email
                        If dr = DialogResult.Ignore AndAlso MakeLocalKey() Then
                            nNext = 8
                        ElseIf dr = DialogResult.OK AndAlso svc.AccountExists(EmailAddress) Then
                            bFailed = False
                            nNext = 2
                        ElseIf dr = DialogResult.OK Then
                            usr = New TWServer.UserAccount With {.Email = EmailAddress}
                            nNext = 3
                        End If
                    Case 2
                        usr = svc.SignIn(EmailAddress, frmP.Password)
                        bFailed = usr Is Nothing
                        If Not bFailed Then nNext = 4
                    Case 3
                        usr = frmA.User
                        svc.CreateAccount(usr)
                        nNext = 4
                    Case 4
                        If dr = DialogResult.Yes Then
                            trans = New TWServer.TransactionData With {.LicenseCount = frmL.NewLicenses}
                            svc.Quote(trans)
                            nNext = 5
                        ElseIf dr = DialogResult.Ignore AndAlso MakeLocalKey() Then
                            nNext = 7
                        End If
                    Case 5
                        ' When unpaid, the step is shown again with the reason.
                        trans = frmU.Transaction
                        If svc.Purchase(EmailAddress, trans) Then nNext = 6
                    Case 6
                        If MakeLocalKey() Then nNext = 7
                    Case 7
                        Return Granted(svActivation)
                    Case 8
                        Return Granted(frmPh.ActivationKey)
                End Select
                If nNext <> nStep Then
                    stkBack.Push(nStep)
                    nStep = nNext
                End If
            End If
        Loop
    End Function

    ''' <summary>
    ''' Shows frmInternetCheck while it looks for a network connection.
    ''' </summary>
    Private Function CheckInternet() As Boolean
        Dim frm As New frmInternetCheck
        frm.Show()
        frm.Refresh()
        CheckInternet = My.Computer.Network.IsAvailable
        frm.Close()
    End Function

    ''' <summary>
    ''' Builds the local key once, on frmCreateLocalKey's worker thread (lk). Returns False when
    ''' the user cancels before it is built.
    ''' </summary>
    Private Function MakeLocalKey() As Boolean
        If svLocal <> "" Then Return True
        frmKey = New frmCreateLocalKey
        frmKey.SetParent(Me)
        Return frmKey.ShowDialog() = DialogResult.OK
    End Function

    ''' <summary>
    ''' Builds this computer's local key from its network addresses, name, processor count and
    ''' system version: six groups of six upper-case letters joined by "-". Runs on
    ''' frmCreateLocalKey's worker thread and reports to it.
    ''' </summary>
    Public Sub lk()
        Dim aParts As New List(Of String)
        For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            aParts.Add(nic.GetPhysicalAddress().ToString())
        Next
        aParts.Sort()
        aParts.Add(Environment.MachineName)
        aParts.Add(CStr(Environment.ProcessorCount))
        aParts.Add(Environment.OSVersion.VersionString)
        Dim aHash() As Byte = SHA384.Create().ComputeHash(System.Text.Encoding.UTF8.GetBytes(Join(aParts.ToArray(), "|")))
        Dim svKey As String = ""
        frmKey.Max = 36
        For i As Integer = 0 To 35
            If i > 0 And i Mod 6 = 0 Then svKey &= "-"
            svKey &= Chr(65 + aHash(i) Mod 26)
            frmKey.Value = i + 1
        Next
        svLocal = svKey
        frmKey.Finished = True
    End Sub

    ''' <summary>
    ''' Checks activationKey against localKey by the vendor's key scheme. That scheme can't be had
    ''' here, so no key passes.
    ''' </summary>
    Public Function cak(ByVal activationKey As String, ByVal localKey As String) As Boolean
        Return False
    End Function

    Private Function Granted(ByVal svKey As String) As Boolean
        If Not cak(svKey, svLocal) Then Return False
        svLicense = svKey
        svHardware = svLocal
        Return True
    End Function
End Class
