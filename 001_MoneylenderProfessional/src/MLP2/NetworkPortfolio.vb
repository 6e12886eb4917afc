Namespace MLP2
Public Class NetworkPortfolio
    Inherits Portfolio

    ''' <summary>
    ''' Raised from OpenSocket when a request header cannot be written, after the login and
    ''' confirmation state have been cleared; the EventArgs argument is Nothing.
    ''' </summary>
    Public Event ConnectionAborted(ByVal sender As Object, ByVal args As EventArgs)
    Private tcp As Net.Sockets.TcpClient
    Private IP As Net.IPAddress
    Private uPort As Integer
    Private svLoginID As String
    Private svPassword As String
    ''' <summary>
    ''' Local host address, resolved in Open; it is sent after the request byte in the handshake and
    ''' in every request header.
    ''' </summary>
    Private MyAddr As System.Net.IPAddress
    ''' <summary>
    ''' Logged-in user returned by the server; it is set only after a successful login and supplies
    ''' Permission and PermissionLevel.
    ''' </summary>
    Private nu As NetworkUser
    ''' <summary>
    ''' True once ConnectSocket's handshake succeeds; it is reset by Close, by OpenSocket on a write
    ''' failure, and by changing the IP address or port.
    ''' </summary>
    Private bConfirmed As Boolean

    Public Overrides Sub Close()
        ' Exceptions from CloseSocket are swallowed so the state reset below always runs.
        Try ' This is a safe try block  If we cant close it, who really cares?
            Me.CloseSocket()
        Catch ex As Exception
        End Try
        Me.nu = Nothing
        Me.bConfirmed = False
    End Sub

    Public Overrides ReadOnly Property ConnectionState() As System.Data.ConnectionState
        Get
            ' Open needs both a confirmed socket and a logged-in user; a confirmed socket with no
            ' user, as after the login dialog is cancelled, reports Connecting.
            If (Me.bConfirmed = True And Not IsNothing(Me.nu) = True) Then
                Return Data.ConnectionState.Open
            ElseIf (Me.bConfirmed) Then
                Return Data.ConnectionState.Connecting
            Else
                Return Data.ConnectionState.Closed
            End If
        End Get
    End Property

    Public Overrides Sub DeleteObject(ByVal ObjectID As Long, ByVal ObjectType As MLP2ObjectTypes)
        ' Every request follows the same exchange: OpenSocket sends the request byte and local
        ' address, the arguments follow, and the server answers with a Boolean; on False, NetErr
        ' reads the error text that follows it.
        Me.OpenSocket(NetworkRequestType.Delete)
        Me.bw.Write(ObjectID)
        Me.bw.Write(CByte(ObjectType))
        Dim bSuccess As Boolean = Me.br.ReadBoolean
        If bSuccess = False Then 'We failed to Delete
            Me.NetErr()
            Return
        End If
        ' The cached entry is cleared only after the server confirms the delete.
        Me.SetObj(ObjectID, ObjectType, Nothing)
        If Config.PlaySounds Then SoundClass.SaveBeep()
    End Sub

    Public Overrides Function FindRecords(ByVal otType As MLP2ObjectTypes, ByVal svField As String, ByVal objMatch As String) As LoanObject()
        Me.OpenSocket(NetworkRequestType.FindRecords)
        Me.bw.Write(CByte(otType))
        Me.bw.Write(svField)
        Me.bw.Write(objMatch)
        Dim bSuccess As Boolean = Me.br.ReadBoolean
        If bSuccess Then
            Dim lCnt As Integer = Me.br.ReadInt32
            ' The server's count is used as the upper bound, so lCnt + 1 objects are read; for
            ' example, lCnt = 2 allocates indices 0 to 2 and reads three objects.
            Dim ret As LoanObject() = New LoanObject(lCnt) {}
            Dim pb As New frmNetProgress
            pb.Maximum = lCnt + 1
            pb.Show()
            For a As Integer = 0 To lCnt
                pb.Text = "Receiving Data (" & a + 1 & " of " & lCnt + 1 & ")"
                pb.Value = a + 1
                ret(a) = CreateObjectInstance(otType)
                ' Unlike the other list requests, this always passes True, whatever
                ' NetworkOptimizeOverride is set to.
                ret(a).ReadAll(br, True)
            Next
            pb.Hide()
            pb = Nothing
            Return ret
        Else
            Me.NetErr()
            Return Nothing
        End If
    End Function

    Public Overrides ReadOnly Property IsNetwork() As Boolean
        Get
            Return True
        End Get
    End Property

    Default Public Overrides Property handleLoanObject(ByVal ObjectID As Long, ByVal ObjectType As MLP2ObjectTypes) As LoanObject
        Get
            ' With the override on, the full request variant is sent and ReadAll gets False;
            ' otherwise it gets True. The request type and the ReadAll flag must stay paired, or
            ' the reader will fall out of step with what the server sends.
            If (Config.NetworkOptimizeOverride = True) Then
                Me.OpenSocket(NetworkRequestType.RequestFull)
            Else
                Me.OpenSocket(NetworkRequestType.Request)
            End If

            Me.bw.Write(ObjectID)
            Me.bw.Write(CByte(ObjectType))
            Dim bSuccess As Boolean = Me.br.ReadBoolean
            If bSuccess Then
                Dim lID As Long = Me.br.ReadInt64
                ' A negative ID after success means the server has no such object, and nothing
                ' more is read.
                If lID >= 0 Then
                    Dim loRet As LoanObject = CreateObjectInstance(ObjectType)
                    loRet.ReadAll(Me.br, Not Config.NetworkOptimizeOverride)
                    Return loRet
                Else
                    Return Nothing
                End If
            Else
                Me.NetErr()
                Return Nothing
            End If
        End Get

        Set(ByVal Value As LoanObject)
            ' Read-only users skip the save silently, with no network traffic and no message.
            If Me.Permission <> UserAuthorityTypes.ReadOnlyNormal Then
                Me.OpenSocket(NetworkRequestType.Update)
                Me.bw.Write(CByte(ObjectType))
                Value.Write(Me.bw, False)
                Dim bSuccess As Boolean = Me.br.ReadBoolean
                If Not bSuccess Then 'We failed to Save
                    Me.NetErr()
                    Return
                End If
                ' The server returns the stored ID, so a newly created object takes its
                ' server-assigned ID here.
                Value.ObjectID = Me.br.ReadInt64
                If Config.PlaySounds Then
                    SoundClass.SaveBeep()
                End If
            End If
        End Set
    End Property

    Public Overrides Property [Locked](ByVal ObjectID As Long, ByVal ObjectType As MLP2ObjectTypes) As Boolean
        Get
            ' IDs of zero or below are never sent to the server; they read as unlocked.
            If ObjectID <= 0 Then Return False
            Me.OpenSocket(NetworkRequestType.CheckLock)
            Me.bw.Write(ObjectID)
            Me.bw.Write(CByte(ObjectType))
            Dim bSuccess As Boolean = Me.br.ReadBoolean()
            If bSuccess = True Then
                Return Me.br.ReadBoolean
            Else
                Me.NetErr()
            End If
            ' After NetErr this returns Nothing, which for a Boolean is False, so a failed check
            ' also reads as unlocked.
            Return Nothing
        End Get
        Set(ByVal Value As Boolean)
            ' As with the getter, IDs of zero or below are ignored without contacting the server.
            If ObjectID <= 0 Then Return
            Me.OpenSocket(NetworkRequestType.Lock)
            Me.bw.Write(ObjectID)
            Me.bw.Write(CByte(ObjectType))
            Me.bw.Write(Value)
            Dim bSuccess As Boolean = Me.br.ReadBoolean()
            If bSuccess = True Then
                Return
            Else
                Me.NetErr()
            End If
        End Set
    End Property

    Public Overrides Function Open() As Boolean
        Dim bResult As Boolean = False
        ' Any earlier session is closed and the user cleared before the local address is resolved;
        ' the first address in the host's list is used.
        Me.CloseSocket()
        Me.nu = Nothing
        Me.MyAddr = System.Net.Dns.Resolve(System.Net.Dns.GetHostName()).AddressList(0)
        ' If the handshake fails, bConfirmed stays False and the method returns False without a
        ' login attempt.
        Me.bConfirmed = Me.ConnectSocket
        If Me.bConfirmed Then
            Me.OpenSocket(NetworkRequestType.Login)
            Me.bw.Write(Me.svLoginID)
            Me.bw.Write(Me.svPassword)
            Dim bSuccess As Boolean = Me.br.ReadBoolean
            ' Each failed login shows the login dialog. Each retry closes the socket, makes a
            ' fresh connection and handshake, and resends the credentials. Cancelling or failing
            ' to reconnect jumps to Bail and returns False.
            Do Until bSuccess = True
                Dim frm As New frmLogin
                frm.Username = Me.svLoginID
                frm.Password = Me.svPassword
                If frm.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    GoTo Bail
                End If
                Me.svPassword = frm.Password
                Me.svLoginID = frm.Username
                Me.CloseSocket()
                If Not Me.ConnectSocket() Then GoTo Bail
                Me.OpenSocket(NetworkRequestType.Login)
                Me.bw.Write(Me.svLoginID)
                Me.bw.Write(Me.svPassword)
                bSuccess = Me.br.ReadBoolean
            Loop


            If bSuccess Then
                ' After a successful login, the server sends the user record and then the
                ' portfolio header, and they must be read in that order.
                Me.nu = New NetworkUser
                Me.nu.Read(Me.br)
                Me.Header = New PortfolioHeader
                Me.Header.Read(Me.br)
                bResult = True
            Else
                Me.NetErr()
                bResult = False
            End If
        End If

        If bResult Then
            Me.UpdateConfigData()
            ' This runs only after a login succeeds, when nu has been set.
            MsgBox("Login succeeded.  Welcome " & Me.nu.Usr.ToString)
        End If
Bail:
        Return bResult
    End Function

    Public Overrides Function SortRecords(ByVal otType As MLP2ObjectTypes) As LoanObject()
        ' The same pairing as in the indexer applies here: the full request variant goes with
        ' ReadAll False.
        If Config.NetworkOptimizeOverride = True Then
            Me.OpenSocket(NetworkRequestType.RequestManyFull)
        Else
            Me.OpenSocket(NetworkRequestType.RequestMany)
        End If

        Me.bw.Write(CByte(otType))
        Dim bSuccess As Boolean = Me.br.ReadBoolean
        If (bSuccess = True) Then
            Dim lCnt As Integer = Me.br.ReadInt32
            ' As in FindRecords, the count is an upper bound and lCnt + 1 records are read.
            Dim ret As LoanObject() = New LoanObject(lCnt) {}
            Dim pb As New frmNetProgress
            pb.Maximum = lCnt + 1
            pb.Show()
            For a As Integer = 0 To lCnt
                pb.Text = "Receiving Data (" & a + 1 & " of " & lCnt + 1 & ")"
                pb.Value = a + 1
                ret(a) = CreateObjectInstance(otType)
                ret(a).ReadAll(Me.br, Not Config.NetworkOptimizeOverride)
            Next
            pb.Hide()
            pb = Nothing
            Return ret
        Else
            Me.NetErr()
            Return Nothing
        End If
    End Function

    Public Overrides Function SortSubindexRecords(ByVal otType As MLP2ObjectTypes, ByVal SubIndex As Integer, ByVal SubIndexObjectID As Long) As LoanObject()
        If Config.NetworkOptimizeOverride = True Then
            Me.OpenSocket(NetworkRequestType.SubindexRequestFull)
        Else
            Me.OpenSocket(NetworkRequestType.SubindexRequest)
        End If

        Me.bw.Write(CByte(otType))
        ' Arguments are sent as object type byte, then parent ID as Int64, then sub-index as
        ' Int32; the server reads them in this order.
        Me.bw.Write(SubIndexObjectID)
        Me.bw.Write(SubIndex)
        Dim bSuccess As Boolean = Me.br.ReadBoolean
        If bSuccess Then
            Dim ret As LoanObject() = New LoanObject(Me.br.ReadInt32) {}
            For a As Integer = 0 To UBound(ret)
                ret(a) = CreateObjectInstance(otType)
                ret(a).ReadAll(Me.br, Not Config.NetworkOptimizeOverride)
            Next
            ' Truncation to three payments (indices 0 to 2) happens only after every record has
            ' been read, so the stream stays aligned for the next request.
            If Config.IsDemo And otType = MLP2ObjectTypes.Payment And UBound(ret) > 2 Then
                ReDim Preserve ret(2)
            End If
            Return ret
        Else
            Me.NetErr()
            Return Nothing
        End If
    End Function

    Public Overrides Function CalculateLoan(ByVal LoanID As Long) As Loan
        ' This reads nu directly, so it requires a completed login. Read-only users and failed
        ' requests get Nothing, the function's default return.
        If Me.nu.Permission <> UserAuthorityTypes.ReadOnlyNormal Then
            Me.OpenSocket(NetworkRequestType.Recalc)
            Me.bw.Write(LoanID)
            If Me.br.ReadBoolean Then
                CalculateLoan = CreateObjectInstance(MLP2ObjectTypes.Loan)
                CalculateLoan.ReadAll(Me.br, False)
            Else
                Me.NetErr()
            End If
        End If
    End Function

    Public Overrides ReadOnly Property ConnectionString() As String
        Get
            ' Fields are joined with pipes in this order: IP, port, login, password.
            Return Me.IP.ToString & "|" & Convert.ToString(Me.uPort) & "|" & Me.svLoginID & "|" & Me.svPassword
        End Get
    End Property

    Public Property IPAddress() As Net.IPAddress
        Get
            Return Me.IP
        End Get
        Set(ByVal Value As Net.IPAddress)
            Me.IP = Value
            ' Changing the endpoint drops confirmation, so ConnectionState reports Closed until
            ' Open is called again.
            Me.bConfirmed = False
        End Set
    End Property

    Public Property Port() As Integer
        Get
            Return Me.uPort
        End Get
        Set(ByVal Value As Integer)
            Me.uPort = Value
            Me.bConfirmed = False
        End Set
    End Property

    Public Property LoginID() As String
        Get
            Return Me.svLoginID
        End Get
        Set(ByVal Value As String)
            Me.svLoginID = Value
            ' Changing the credentials clears the user, so a confirmed connection reports
            ' Connecting until a new login.
            Me.nu = Nothing
        End Set
    End Property

    Public Property Password() As String
        Get
            Return Me.svPassword
        End Get
        Set(ByVal Value As String)
            Me.svPassword = Value
            Me.nu = Nothing
        End Set
    End Property

    Private Function ConnectSocket() As Boolean
        ' This returns False on a connect failure or a handshake mismatch; a mismatch leaves the
        ' client and streams in place.
        ConnectSocket = False
        Me.tcp = New Net.Sockets.TcpClient
        Me.tcp.ReceiveBufferSize = 8000
        Me.tcp.SendBufferSize = 8000
        Me.tcp.NoDelay = True
        Try
            ' On a failed connect, the user is shown NetFail and the client is disposed before
            ' returning.
            Me.tcp.Connect(Me.IP, Me.uPort)
        Catch ex As Exception
            Me.NetFail()
            Me.tcp.Close()
            Me.tcp = Nothing
            Exit Function
        End Try
        ' The reader and writer wrap the same network stream; CloseSocket disposes both.
        Me.br = New System.IO.BinaryReader(Me.tcp.GetStream)
        Me.bw = New System.IO.BinaryWriter(Me.tcp.GetStream)
        ' The handshake sends a fixed byte and the local address; it succeeds only if the server
        ' replies with the exact expected string.
        Me.bw.Write(CByte(10))
        Me.bw.Write(Me.MyAddr.ToString)
        If Me.br.ReadString = "MLP2_DranoVio" Then
            ConnectSocket = True
        End If
    End Function

    Private Sub CloseSocket()
        ' On an open session, the server is told to close first. If that write fails, the method
        ' returns at once, and OpenSocket has already cleared the state.
        If Me.ConnectionState = Data.ConnectionState.Open Then
            If Not Me.OpenSocket(NetworkRequestType.CloseConnection) Then Return
            Me.tcp.Close()
            Me.tcp = Nothing
        ElseIf Me.ConnectionState = Data.ConnectionState.Connecting Then
            Me.tcp.Close()
            Me.tcp = Nothing
        End If
        ' The reader and writer are released in every state, including Closed.
        If Not IsNothing(Me.bw) Then
            Me.bw.Close()
            Me.bw = Nothing
        End If
        If Not IsNothing(Me.br) Then
            Me.br.Close()
            Me.br = Nothing
        End If
    End Sub

    Private Sub NetErr()
        ' This must be called only right after the server has sent a False status, because it
        ' consumes the error string that follows; skipping it would leave that string unread for
        ' the next request.
        MsgBox(Me.br.ReadString, MsgBoxStyle.Information, "Network Error")
    End Sub

    Private Sub NetFail()
        MsgBox("Unable to detect a MLP Portfolio at the specified location.  Please check that you have entered the IP Address and Port Number of the host computer correctly and try again.  If you were already connected to this portfolio, it may have become offline.", MsgBoxStyle.Exclamation, "No Portfolio at That Address")
    End Sub

    Private Function OpenSocket(ByVal req As NetworkRequestType) As Boolean
        Try
            ' The request type byte and the local address form the header of every request.
            Me.bw.Write(CByte(req))
            Me.bw.Write(Me.MyAddr.ToString)
            OpenSocket = True
        Catch ex As Exception
            ' A write failure shows a message, drops the session state and raises
            ' ConnectionAborted, so ConnectionState then reports Closed.
            MessageBox.Show("Unable to communicate with the host computer.  Moneylender may have been closed.")
            Me.nu = Nothing
            Me.bConfirmed = False
            RaiseEvent ConnectionAborted(Me, Nothing)
            OpenSocket = False
        End Try
    End Function

    Public ReadOnly Property PermissionLevel() As UserAuthorityTypes
        Get
            ' This needs a logged-in user, because it reads nu without checking it.
            Return Me.nu.Permission
        End Get
    End Property

    Public Overrides ReadOnly Property Permission() As UserAuthorityTypes
        Get
            Return Me.nu.Permission
        End Get
    End Property

    Public Overrides Function GetCurrentQuickNotes(ByVal dtLastNotice As Date, ByVal dtCurrent As Date) As LoanObject()
        Me.OpenSocket(NetworkRequestType.GetCurrentQuicknotes)
        ' Dates are sent as strings from Date.ToString, so their format follows the client's
        ' current culture.
        Me.bw.Write(dtLastNotice.ToString)
        Me.bw.Write(dtCurrent.ToString)
        If Me.br.ReadBoolean Then
            Dim lType As MLP2ObjectTypes = MLP2ObjectTypes.QuickNote
            Dim lCnt As Integer = Me.br.ReadInt32
            ' As in the other list requests, lCnt is an upper bound, so lCnt + 1 quick notes are
            ' read.
            Dim Ret As LoanObject() = New LoanObject(lCnt) {}
            For a As Integer = 0 To lCnt
                Ret(a) = CreateObjectInstance(lType)
                Ret(a).ReadAll(Me.br, Not Config.NetworkOptimizeOverride)
            Next
            Return Ret
        Else
            Me.NetErr()
            Return Nothing
        End If
    End Function

    Public Sub New()
        MyBase.New()
        ' Each new portfolio starts with a cleared cache.
        Me.ClearCache()
    End Sub

End Class

End Namespace
