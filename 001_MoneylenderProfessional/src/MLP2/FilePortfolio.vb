Namespace MLP2

    Public Class FilePortfolio
        Inherits Portfolio
        Private Indexes(24) As IndexList
        Private ObjectLengths(24) As Long
        Private fs As System.IO.FileStream
        Private thdNet As System.Threading.Thread
        Private ip As System.Net.IPAddress
        Private tcp As System.Net.Sockets.TcpListener
        Public colUsers As New Collection
        Private svFileName As String
        Private svPassword As String
        Private svRuntimeName As String
        Private svIndexName As String
        Private bUndelete As Boolean = False

        Public Sub New()
            SyncLock Me
                ClearCache()
                ResetIndexes()
                SetLoanObjectLengths()
                Header = New PortfolioHeader
            End SyncLock
        End Sub

        Private Sub ResetIndexes()
            Dim i As Integer
            'This subroutine resets the indexes object, should be called
            'before the portfolio is opened or an index is created.
            For i = 0 To Indexes.GetUpperBound(0)
                Indexes(i) = New IndexList
            Next

            'Setup the Indexes object with the number of subindexes
            Indexes(0).SubIndexCount = 5
            Indexes(5).SubIndexCount = 2
            Indexes(8).SubIndexCount = 3
            Indexes(3).SubIndexCount = 1
            Indexes(4).SubIndexCount = 1
            Indexes(12).SubIndexCount = 1
            Indexes(11).SubIndexCount = 1
            Indexes(13).SubIndexCount = 1
            Indexes(10).SubIndexCount = 1
            Indexes(14).SubIndexCount = 1
            Indexes(15).SubIndexCount = 2
            Indexes(23).SubIndexCount = 2
            Indexes(16).SubIndexCount = 2
            Indexes(17).SubIndexCount = 2
            Indexes(18).SubIndexCount = 2
            Indexes(20).SubIndexCount = 2
            Indexes(19).SubIndexCount = 2
            Indexes(21).SubIndexCount = 2
            Indexes(22).SubIndexCount = 1
            Indexes(24).SubIndexCount = 1
        End Sub

        Public Overrides Function SortRecords(otType As MLP2ObjectTypes) As LoanObject()
            SyncLock Me
                Dim AllRecords(-1) As LoanObject
                Dim tmpObject As LoanObject
                Dim i As Integer
                Dim OffsetArray(-1) As Long
                Dim bSuccess As Boolean

                SortRecords = Nothing
                bSuccess = True

                'create arrays of appropriate size based on the number
                'of records of this type
                For i = 0 To Indexes(otType).GetUpperBound
                    tmpObject = CreateObjectInstance(otType)

                    'read the object from the file into the tmpObject
                    fs.Seek(Indexes(otType).OffsetByIndex(i), IO.SeekOrigin.Begin)
                    tmpObject.ReadAll(br, False)

                    'add the current loan object to the array of records
                    Dim nvNext As Integer = UBound(AllRecords) + 1
                    ReDim Preserve AllRecords(nvNext)
                    AllRecords(nvNext) = tmpObject

                    'if sorting loans, find out if the account number is a long
                    If otType = MLP2ObjectTypes.Loan And bSuccess Then
                        If IsNumeric(tmpObject("AccountNumber")) Then
                            ReDim Preserve OffsetArray(nvNext)
                            If Not Long.TryParse(tmpObject("AccountNumber"), OffsetArray(nvNext)) Then
                                bSuccess = False
                            End If
                        Else
                            bSuccess = False
                        End If
                    End If
                Next

                If otType = MLP2ObjectTypes.Loan And bSuccess Then
                    'sort the array numerically
                    Array.Sort(OffsetArray, AllRecords)
                Else
                    'sort the array accourding to IComparer
                    Array.Sort(AllRecords)
                End If

                Return AllRecords
            End SyncLock
        End Function

        Public Overrides Function SortSubindexRecords(otType As MLP2ObjectTypes, SubIndex As Integer, SubIndexObjectID As Long) As LoanObject()
            SyncLock Me
                Dim AllRecords(-1) As LoanObject
                Dim tmpObject As LoanObject
                Dim i As Integer
                Dim OffsetArray(,) As Long

                SortSubindexRecords = Nothing

                OffsetArray = Indexes(otType).ReverseSubIndexToIDs(SubIndex, SubIndexObjectID)
                For i = 0 To OffsetArray.GetUpperBound(1)
                    tmpObject = CreateObjectInstance(otType)
                    fs.Seek(OffsetArray(1, i), IO.SeekOrigin.Begin)
                    tmpObject.ReadAll(br, False)
                    ReDim Preserve AllRecords(UBound(AllRecords) + 1)
                    AllRecords(UBound(AllRecords)) = tmpObject
                Next

                Array.Sort(AllRecords)

                If Config.IsDemo And otType = MLP2ObjectTypes.Payment And UBound(AllRecords) > 2 Then
                    ReDim Preserve AllRecords(2)
                End If

                Return AllRecords
            End SyncLock
        End Function

        Public Overrides ReadOnly Property ConnectionState As System.Data.ConnectionState
            Get
                'the file portfolio JUST has an open filestream if it's open...
                If Not IsNothing(fs) Then
                    ConnectionState = Data.ConnectionState.Open
                Else
                    ConnectionState = Data.ConnectionState.Closed
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property IsNetwork As Boolean
            Get
                'Right now the FilePortfolio object is not used as a network object
                'but this may change in the future.
                IsNetwork = False
            End Get
        End Property

        Default Public Overrides Property handleLoanObject(ObjectID As Long, ObjectType As MLP2ObjectTypes) As LoanObject
            Get
                Dim Offset As Long
                Dim tmpObject As LoanObject
                SyncLock Me
                    'find offset of record by using the object indexes
                    Offset = Indexes(ObjectType)(ObjectID)

                    If Offset < 0 Then
                        Return Nothing
                    End If

                    'point the file stream at the desired position
                    fs.Seek(Offset, IO.SeekOrigin.Begin)

                    'create a new instance of the object type
                    tmpObject = CreateObjectInstance(ObjectType)

                    'tell the object what it's ID is
                    tmpObject.ObjectID = ObjectID

                    'read the object from the runtime file
                    tmpObject.ReadAll(br, False)

                    'return the object
                    Return tmpObject
                End SyncLock
            End Get
            Set(value As LoanObject)
                Dim NewOffset As Long
                SyncLock Me
                    If ObjectID = 0 Then
                        'find a good place to put the object on disk
                        NewOffset = Math.Max(fs.Length, 100000)
                        value.ObjectID = Indexes(ObjectType).MaxID + 1
                        'need to create a new index
                        Dim parms(Indexes(ObjectType).SubIndexCount - 1) As Long
                        For i As Integer = 0 To UBound(parms)
                            parms(i) = CType(value(i + 1), Long)
                        Next
                        Indexes(ObjectType).AddItem(value.ObjectID, NewOffset, parms)
                    End If
                    'point the filestream at the appropriate place
                    fs.Seek(Indexes(ObjectType)(value.ObjectID), IO.SeekOrigin.Begin)
                    'write the object
                    value.Write(bw, False)
                    'update the index objects
                    For i As Integer = 1 To Indexes(ObjectType).SubIndexCount
                        Indexes(ObjectType).SubIndex(i, value.ObjectID) = CType(value(i), Long)
                    Next
                    If Config.PlaySounds Then
                        SoundClass.SaveBeep()
                    End If
                End SyncLock
            End Set
        End Property

        Public Property ForceFindLoanObject(ObjectID As Long, ObjectType As MLP2ObjectTypes, bForceFind As Boolean) As LoanObject
            Get
                Dim Offset As Long
                Dim tmpObject As LoanObject
                SyncLock Me
                    'find offset of record by using the object indexes
                    Offset = Indexes(ObjectType)(ObjectID)

                    If Offset < 0 Then
                        Return Nothing
                    End If

                    'point the file stream at the desired position
                    fs.Seek(Offset, IO.SeekOrigin.Begin)

                    'create a new instance of the object type
                    tmpObject = CreateObjectInstance(ObjectType)

                    'tell the object what it's ID is
                    tmpObject.ObjectID = ObjectID

                    'read the object from the runtime file
                    tmpObject.ReadAll(br, False)

                    'return the object
                    Return tmpObject
                End SyncLock
            End Get
            Set(Value As LoanObject)
                Dim NewOffset As Long
                Dim Offset As Long
                SyncLock Me

                    NewOffset = Math.Max(fs.Length, 100000)
                    If ObjectID = 0 Then
                        Value.ObjectID = Indexes(ObjectType).MaxID + 1

                        'need to create a new index
                        Dim parms(Indexes(ObjectType).SubIndexCount - 1) As Long
                        For i As Integer = 0 To UBound(parms)
                            parms(i) = CType(Value(i + 1), Long)
                        Next
                        Indexes(ObjectType).AddItem(Value.ObjectID, NewOffset, parms)
                    End If

                    'find the offset of the object
                    Offset = Indexes(ObjectType)(Value.ObjectID)

                    'check for a bad index
                    If Offset < 0 Then
                        'all of the data is lost here, the object just is not in the data file
                        'create a new index
                        Offset = NewOffset
                        Dim parms(Indexes(ObjectType).SubIndexCount - 1) As Long
                        For i As Integer = 0 To UBound(parms)
                            parms(i) = CType(Value(i + 1), Long)
                        Next
                        Indexes(ObjectType).AddItem(Value.ObjectID, NewOffset, parms)
                    End If

                    'point the filestream at the appropriate place
                    fs.Seek(Offset, IO.SeekOrigin.Begin)
                    'write the object
                    Value.Write(bw, False)
                    'update the index objects
                    For i As Integer = 1 To Indexes(ObjectType).SubIndexCount
                        Indexes(ObjectType).SubIndex(i, Value.ObjectID) = CType(Value(i), Long)
                    Next
                    If Config.PlaySounds Then
                        SoundClass.SaveBeep()
                    End If
                End SyncLock
            End Set
        End Property

        Public Overrides Property Locked(ObjectID As Long, ObjectType As MLP2ObjectTypes) As Boolean
            Get
                Return Indexes(ObjectType).LockState(ObjectID)
            End Get
            Set(value As Boolean)
                Indexes(ObjectType).LockState(ObjectID) = value
            End Set
        End Property

        Public Overrides Function FindRecords(otType As MLP2ObjectTypes, svField As String, objMatch As String) As LoanObject()
            SyncLock Me
                Dim AllRecords() As LoanObject
                Dim AcceptedRecords() As LoanObject
                Dim Fields() As String
                Dim i As Integer
                Dim bMatch As Boolean

                AllRecords = SortRecords(otType)
                ReDim AcceptedRecords(-1)
                Fields = Split(svField, "|")
                FindRecords = Nothing
                For i = 0 To UBound(AllRecords)
                    With AllRecords(i)
                        bMatch = False
                        For j As Integer = 0 To UBound(Fields)
                            If InStr(.Item(Fields(j)), objMatch, CompareMethod.Text) > 0 Then bMatch = True
                        Next
                        If bMatch Then
                            ReDim Preserve AcceptedRecords(UBound(AcceptedRecords) + 1)
                            AcceptedRecords(UBound(AcceptedRecords)) = AllRecords(i)
                        End If
                    End With
                Next

                'sort the accepted records
                Array.Sort(AcceptedRecords)

                'return the result set
                FindRecords = AcceptedRecords
            End SyncLock
        End Function

        Public Property UndeletePayments As Boolean
            Get
                Return bUndelete
            End Get
            Set(value As Boolean)
                bUndelete = value
            End Set
        End Property

        Public Overrides Function Open() As Boolean
            SyncLock Me
                Dim bNeedsPassword As Boolean
                Dim bRestored As Boolean

                Open = False
                bRestored = False

                If Len(svFileName) <= 0 Then
                    Exit Function
                End If

                'password
                svPassword = "DEFAULT_PORTFOLIO_PASSWORD"

                fs = Nothing

                bNeedsPassword = True


                If bUndelete And System.IO.File.Exists(svFileName) Then
                    If System.IO.File.Exists(svIndexName) Then
                        System.IO.File.Delete(svIndexName)
                    End If
                Else
                    'An mlr file is sometimes left over if the program crashes.
                    If System.IO.File.Exists(svRuntimeName) Then
                        If MsgBox("This portfolio was not properly closed and may have unsaved data in a temporary file.  Click YES unless you're certain the runtime is corrupt. Do you wish to load the temporary file?", vbYesNo + vbCritical + vbQuestion, "Restore Portfolio?") = MsgBoxResult.Yes Then
                            fs = New IO.FileStream(svRuntimeName, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
                            bNeedsPassword = False
                            bRestored = True

                            'we want to mark the index as to be deleted.  If it's not deleted, 
                            'then closing a portfolio can take longer and longer to close the portfolio.
                            If System.IO.File.Exists(svIndexName) Then
                                System.IO.File.Delete(svIndexName)
                            End If
                        Else
                            'port the file off to a backup
                            Dim svNewBackup As String = svRuntimeName.Replace(".mlr", ".mlp_temp_backup")
                            If System.IO.File.Exists(svNewBackup) Then System.IO.File.Delete(svNewBackup)
                            System.IO.File.Copy(svRuntimeName, svNewBackup)
                            System.IO.File.SetAttributes(svNewBackup, IO.FileAttributes.Normal)

                            'remove the old mlr file
                            System.IO.File.Delete(svRuntimeName)

                            'mark the index as to be deleted
                            If System.IO.File.Exists(svIndexName) Then
                                System.IO.File.Delete(svIndexName)
                            End If
                        End If
                    End If

                    If Not System.IO.File.Exists(svFileName) And bNeedsPassword Then
                        'Create a new portfolio
                        If System.IO.File.Exists(svIndexName) Then
                            System.IO.File.Delete(svIndexName)
                        End If

                        fs = New IO.FileStream(svRuntimeName, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.None)
                        System.IO.File.SetAttributes(svRuntimeName, IO.FileAttributes.Hidden)
                        bNeedsPassword = False
                        bRestored = False
                    End If
                End If

                If bNeedsPassword Then
                    'decrypt the file
                    DecryptFile()
                    If IsNothing(fs) Then Exit Function
                    bRestored = True
                End If

                'set up binary reader and writer
                br = New IO.BinaryReader(fs)
                bw = New IO.BinaryWriter(fs)

                'if file decrypted ok, read header from file, else
                'assume header has already been set.
                If bRestored Then
                    fs.Seek(0, IO.SeekOrigin.Begin)
                    Header.Read(br)
                End If

                fs.Seek(0, IO.SeekOrigin.Begin)

                'do either the reading of the index or the verification of the index
                If System.IO.File.Exists(svIndexName) Then
                    Try
                        ReadIndex()
                    Catch ex As Exception
                        CreateIndex()
                    End Try
                Else
                    CreateIndex()
                End If

                'use the config file and the header to update the necessary constants
                '(I know this is bad practice, but the alternative is to hard code them)
                UpdateConfigData()

                'check whether or not the portfolio needs to be published to the network
                If Header.NetworkAutoPublish Then
                    OpenSocket()
                End If

                If Not bRestored Then
                    'write the header to disk
                    fs.Seek(0, IO.SeekOrigin.Begin)
                    Header.Write(bw)
                End If

                Open = True
            End SyncLock

        End Function

        Public Overrides Sub Close()
            SyncLock Me
                If SocketOpen Then CloseSocket()

                'update the index
                WriteIndex()

                'Update the header
                fs.Seek(0, IO.SeekOrigin.Begin)
                Header.Write(bw)
                EncryptFile()
                br.Close()
                bw.Close()
                fs.Close()
                br = Nothing
                bw = Nothing
                fs = Nothing

                'remove the runtime file
                System.IO.File.Delete(svRuntimeName)
            End SyncLock
        End Sub

        Public Overrides Sub DeleteObject(ObjectID As Long, ObjectType As MLP2ObjectTypes)
            SyncLock Me
                Dim NewOffset As Long
                NewOffset = Indexes(ObjectType)(ObjectID)
                If NewOffset > 0 Then
                    'deleted flag has a byte offset of 9.
                    fs.Seek(NewOffset + 9, IO.SeekOrigin.Begin)
                    bw.Write(True)
                End If
                Indexes(ObjectType).RemoveItem(ObjectID)
                SetObj(ObjectID, ObjectType, Nothing)
            End SyncLock
        End Sub


#Region "Sockets"
        Public ReadOnly Property IPAddress() As System.Net.IPAddress
            Get
                Return ip
            End Get
        End Property

        Public ReadOnly Property PortNumber() As Integer
            Get
                Return Convert.ToInt32(Header.PortNumber)
            End Get
        End Property

        Public ReadOnly Property SocketOpen() As Boolean
            Get
                'This property gets the state of the portfolio.
                If IsNothing(thdNet) Then
                    Return False
                ElseIf thdNet.ThreadState = Threading.ThreadState.Running Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

#End Region

        Public Property FileName() As String
            Get
                SyncLock Me
                    Return svFileName
                End SyncLock
            End Get
            Set(ByVal Value As String)
                SyncLock Me
                    svFileName = Value
                    svIndexName = Left(svFileName, InStrRev(svFileName, ".")) & "mlx"
                    svRuntimeName = Left(svFileName, InStrRev(svFileName, ".")) & "mlr"
                    svFileName = Left(svFileName, InStrRev(svFileName, ".")) & "mlp"
                End SyncLock
            End Set
        End Property

        Public Property Password() As String
            Get
                If svPassword = "DEFAULT_PORTFOLIO_PASSWORD" Then
                    Return ""
                Else
                    Return svPassword
                End If
            End Get
            Set(ByVal Value As String)
                svPassword = Value
            End Set
        End Property

        Public Sub Backup(svFile As String)
            SyncLock Me
                Dim AllRecords() As LoanObject
                Dim i, j As Integer
                Dim bTmp As Boolean
                Dim fr As FilePortfolio

                If System.IO.File.Exists(svFile) Then System.IO.File.Delete(svFile)

                'Copy the specified file to another portfolio file.
                bTmp = Config.PlaySounds
                Config.PlaySounds = False

                'set up the backup portfolio
                fr = New FilePortfolio
                fr.FileName = svFile
                fr.Open()
                ' Open resets the password to the default, so the copy's is set after it.
                fr.Password = svPassword
                fr.Header = Header
                fr.SaveHeader()

                'go through each type of loan object copying it to the backup
                'portfolio.
                For i = 0 To 24
                    AllRecords = SortRecords(i)
                    For j = 0 To UBound(AllRecords)
                        If bUndelete And i = MLP2ObjectTypes.Payment Then AllRecords(j).Undelete()
                        fr.ForceFindLoanObject(AllRecords(j).ObjectID, i, True) = AllRecords(j)
                    Next
                Next

                fr.Close()
                fr = Nothing
                Config.PlaySounds = bTmp
                SoundClass.SaveBeep()
            End SyncLock
        End Sub

        Public Sub OpenSocket()
            SyncLock Me
                If Not IsNothing(thdNet) Then
                    If thdNet.ThreadState = Threading.ThreadState.Running Then
                        thdNet.Abort()
                    End If
                End If

                colUsers = New Collection
                ip = System.Net.Dns.Resolve(System.Net.Dns.GetHostName()).AddressList(0)
                tcp = New Net.Sockets.TcpListener(Net.IPAddress.Any, Convert.ToInt32(Header.PortNumber))
                tcp.Start()
                thdNet = New Threading.Thread(AddressOf Listen)
                thdNet.Start()
            End SyncLock
        End Sub

        Public Sub CloseSocket()
            SyncLock Me
                Dim usr As NetworkUser

                For Each usr In colUsers
                    Try
                        usr.HandleCloseConnection()
                    Catch ex As Exception

                    End Try
                Next

                If Not IsNothing(thdNet) Then
                    If thdNet.ThreadState = Threading.ThreadState.Running Then
                        thdNet.Abort()
                        tcp.Stop()
                    End If
                End If

                colUsers = Nothing
                thdNet = Nothing
                tcp = Nothing
            End SyncLock
        End Sub

        Public Sub UnlockAll()
            Dim j As Integer
            For j = 0 To 24
                Indexes(j).UnlockAll()
            Next
        End Sub

        Private Sub DecryptFile()
            SyncLock Me
                Dim readfs As IO.FileStream
                Dim IV(15) As Byte
                Dim Key(15) As Byte
                Dim encStream As System.IO.Stream
                Dim aes As System.Security.Cryptography.RijndaelManaged
                Dim ascenc As System.Text.ASCIIEncoding
                Dim testarray(Len("MLP2_DranoVio") - 1) As Byte
                Dim nvRead As Integer
                Dim buffer() As Byte
                Dim bNeedsPassword As Boolean

                'open the file as input
                readfs = New IO.FileStream(svFileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)

                'set up the encryption
                aes = New System.Security.Cryptography.RijndaelManaged
                ascenc = New System.Text.ASCIIEncoding

                fs = Nothing

                bNeedsPassword = True
                While bNeedsPassword
                    For i As Integer = 0 To 15
                        Key(i) = Asc(Mid$(svPassword, i Mod Len(svPassword) + 1, 1))
                        IV(15 - i) = Key(i)
                    Next
                    encStream = New System.Security.Cryptography.CryptoStream(readfs, aes.CreateDecryptor(Key, IV), System.Security.Cryptography.CryptoStreamMode.Read)
                    readfs.Seek(0, 0)
                    encStream.Read(testarray, 0, Len("MLP2_DranoVio"))
                    If ascenc.GetString(testarray) = "MLP2_DranoVio" Then
                        bNeedsPassword = False
                    End If

                    If bNeedsPassword Then
                        'get the password
                        Dim frm As New frmPassword
                        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                            svPassword = frm.Password
                            If Len(svPassword) < 1 Then
                                'the default password
                                svPassword = "DEFAULT_PORTFOLIO_PASSWORD"
                            End If
                        Else
                            'exit with a failure to open
                            svOutput = "Unable to decrypt file, password incorrect"
                            readfs.Close()
                            encStream = Nothing
                            readfs = Nothing
                            Exit Sub
                        End If
                    End If
                End While

                'create the runtime file and make it hidden so that it cannot be played with
                fs = New IO.FileStream(svRuntimeName, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.None)
                System.IO.File.SetAttributes(svRuntimeName, IO.FileAttributes.Hidden)

                readfs.Seek(0, 0)
                fs.Seek(0, 0)
                encStream = New System.Security.Cryptography.CryptoStream(readfs, aes.CreateDecryptor(Key, IV), System.Security.Cryptography.CryptoStreamMode.Read)
                'buffer the file
                buffer = New Byte(1023) {}
                For i As Long = 0 To readfs.Length Step 1024
                    nvRead = encStream.Read(buffer, 0, 1024)
                    fs.Write(buffer, 0, nvRead)
                Next
                encStream.Close()
                readfs.Close()
                encStream = Nothing
                readfs = Nothing
            End SyncLock
        End Sub

        Private Sub EncryptFile()
            SyncLock Me
                Dim writeFileStream As IO.FileStream
                Dim IV(15) As Byte
                Dim Key(15) As Byte
                Dim encStream As System.IO.Stream
                Dim aes As System.Security.Cryptography.RijndaelManaged
                Dim ascenc As System.Text.ASCIIEncoding
                Dim buffer() As Byte
                Dim nvRead As Integer

                'open the encrypted output file
                writeFileStream = New IO.FileStream(svFileName, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
                ascenc = New System.Text.ASCIIEncoding

                'Set the key and IV for AES encryption based on the password provided
                For i As Integer = 0 To 15
                    Key(i) = Asc(Mid$(svPassword, i Mod Len(svPassword) + 1, 1))
                    IV(15 - i) = Key(i)
                Next

                'create the RijndaelManaged object
                aes = New System.Security.Cryptography.RijndaelManaged
                'set up the encryption stream
                encStream = New System.Security.Cryptography.CryptoStream(writeFileStream, aes.CreateEncryptor(Key, IV), System.Security.Cryptography.CryptoStreamMode.Write)

                fs.Seek(0, 0)
                writeFileStream.Seek(0, 0)
                'write the mlr file to the encrypted file
                buffer = New Byte(1023) {}

                For i As Long = 0 To fs.Length Step 1024
                    nvRead = fs.Read(buffer, 0, 1024)
                    encStream.Write(buffer, 0, nvRead)
                Next
                encStream.Close()
                writeFileStream.Close()
                encStream = Nothing
                writeFileStream = Nothing
            End SyncLock
        End Sub

        Private Sub Listen()
            'This subroutine waits for a new tcp connection and adds it into the collection of senders.

            Dim tc As System.Net.Sockets.TcpClient
            Dim net As System.Net.Sockets.NetworkStream
            Dim tbr As System.IO.BinaryReader
            Dim bw As System.IO.BinaryWriter
            Dim svuser As String
            Dim svpass As String
            Dim netuser As NetworkUser


            While 1
                tc = tcp.AcceptTcpClient
                Try
                    net = tc.GetStream
                    tbr = New System.IO.BinaryReader(net)
                    bw = New System.IO.BinaryWriter(net)

                    Dim packet As Byte = tbr.ReadByte()
                    Dim addr As System.Net.IPAddress = System.Net.IPAddress.Parse(tbr.ReadString())
                    tc.ReceiveBufferSize = 8000
                    tc.SendBufferSize = 8000
                    tc.NoDelay = True

                    If packet = NetworkRequestType.ConfirmPresence Then
                        bw.Write("MLP2_DranoVio")
                    End If

                    netuser = New NetworkUser
                    netuser.Address = addr
                    netuser.tcp = tc

                    Dim id As Byte = tbr.ReadByte()
                    addr = System.Net.IPAddress.Parse(tbr.ReadString())

                    If id = NetworkRequestType.Login Then 'if id = 0 then this tells us to register a new user

                        svuser = tbr.ReadString()
                        svpass = tbr.ReadString()
                        If svuser = "ANONYMOUS" Then
                            If Header.AllowAnonymousAccess Then
                                'create a new user
                                netuser.Usr = New User(0, 0)
                                netuser.Address = addr
                                Try
                                    colUsers.Add(netuser, netuser.Address.ToString)
                                Catch ex As Exception
                                    ReplaceUser(netuser)
                                End Try
                                netuser.Usr("AuthorizationLevel") = Header.AnonymousPermission
                                netuser.Usr("LoginID") = svuser
                                netuser.Usr("Password") = ""
                                netuser.Permission = netuser.Usr("AuthorizationLevel")
                                bw.Write(True)
                                netuser.Write(bw)
                                Header.Write(bw)
                            Else
                                bw.Write(False)
                                tc.Close()
                            End If
                        Else
                            'Find user and his permission levels
                            netuser.Usr = FindUser(svuser, svpass)
                            If IsNothing(netuser.Usr) Then
                                bw.Write(False)
                                tc.Close()
                            Else
                                netuser.Permission = netuser.Usr("AuthorizationLevel")
                                netuser.Address = addr
                                Try
                                    colUsers.Add(netuser, netuser.Address.ToString)
                                Catch ex As Exception
                                    ReplaceUser(netuser)
                                End Try
                                bw.Write(True)
                                netuser.Write(bw)
                                Header.Write(bw)
                            End If
                        End If
                    End If

                    If netuser.Permission > 9 Then
                        'Start Thread to read incoming write requests and add to collection
                        netuser.Thd = New Threading.Thread(AddressOf netuser.HandleRequests)
                        netuser.pfl = Me
                        netuser.Thd.Start()
                    End If
                Catch ex As Exception
                    tc.Close()
                End Try
            End While
        End Sub

        Private Sub ReplaceUser(newUser As NetworkUser)
            Dim key As String = newUser.Address.ToString
            Dim oldUser As NetworkUser = colUsers(key)
            colUsers.Remove(key)
            Try
                oldUser.HandleCloseConnection()
            Catch ex As Exception

            End Try
            colUsers.Add(newUser, key)
        End Sub

        Private Sub ReadIndex()
            Dim fsIndex As IO.FileStream
            Dim br As IO.BinaryReader
            Dim i As Byte

            SyncLock Me
                Try
                    fsIndex = New IO.FileStream(svIndexName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
                    br = New IO.BinaryReader(fsIndex)

                    For i = 0 To 24
                        Indexes(i).Read(br)
                    Next

                    br.Close()
                    fsIndex.Close()
                    br = Nothing
                    fsIndex = Nothing

                Catch ex As Exception
                    If Not IsNothing(fsIndex) Then fsIndex.Close()
                    'create the index
                    CreateIndex()
                End Try
            End SyncLock
        End Sub

        Private Function CreateIndex() As Boolean
            Dim lnLastPosition As Long
            Dim strObjectName As String
            Dim lnObjectLength As Long

            SyncLock Me
                'This subroutine creates a brand new index object for the file
                'by going through every record in the database, checking if it
                'is valid, and then adding it to the Indexes object.

                Dim OffsetAddress As Long
                Dim ObjectID As Long
                Dim ObjectType As Byte
                Dim ObjectOrigin As Byte
                Dim lnPosition As Long

                CreateIndex = False

                'check if the file is open
                If ConnectionState <> Data.ConnectionState.Open Then
                    'give an error and exit sub
                    Err.Raise(18004, "MLP2.Portfolio", "Attempted to Create Index on unopened Portfolio")
                End If

                'reset the Indexes object
                ResetIndexes()

                'loop through the file from the end of the header to the end of the file
                OffsetAddress = fs.Length
                lnPosition = 100000
                Dim maxvalue As Integer = [Enum].GetValues(GetType(MLP2ObjectTypes)).Length
                While lnPosition < OffsetAddress
                    Dim otCurrent As MLP2ObjectTypes

                    'seek at position 100000, this is where object data begins
                    fs.Seek(lnPosition, IO.SeekOrigin.Begin)

                    'If she looks like a shoe, walks like shoe, she probably a shoe
                    ObjectID = br.ReadInt64
                    ObjectType = br.ReadByte
                    If bUndelete And ObjectType = MLP2ObjectTypes.Payment Then
                        'this is because of a mess-up in the mlp3 conversion from T-SQL to this
                        ObjectOrigin = 0
                        br.ReadByte()
                    Else
                        ObjectOrigin = br.ReadByte
                    End If

                    'test the validity of this record
                    If ObjectType >= maxvalue Or _
                        ObjectID < 1 Or _
                        (ObjectOrigin <> 0 And ObjectOrigin <> 1 And ObjectOrigin <> &HFF) Then
                        'we need to fix the index
                        CreateIndex = True
                        If MsgBox("One of the records in this portfolio is bad, would you like to attempt to re-sync the records and continue?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            Dim frm As New frmCorrectIndex(fs, br, lnLastPosition, strObjectName, CInt(lnObjectLength), Indexes)
                            If frm.ShowDialog() = DialogResult.OK Then
                                lnPosition = frm.nvPosition
                                'rest the values after the Correct Index function
                                fs.Seek(lnPosition, IO.SeekOrigin.Begin)
                                ObjectID = br.ReadInt64
                                ObjectType = br.ReadByte
                                ObjectOrigin = br.ReadByte
                            Else
                                MsgBox("Could not detect a valid record.")
                                Exit While
                            End If
                        Else
                            ResetIndexes()
                            Exit While
                        End If
                    End If

                    If ObjectOrigin = 0 Then
                        'Not a deleted object, create a new array for sub-indexes
                        Dim parms(Indexes(ObjectType).SubIndexCount - 1) As Long

                        'load up the parameters.
                        For SubI As Integer = 0 To UBound(parms)
                            parms(SubI) = br.ReadInt64
                        Next

                        'add the entry into the corresponding index
                        Indexes(ObjectType).AddItem(ObjectID, lnPosition, parms)
                    Else
                        'This record was deleted, set the maximum recorded ID (incase the deleted object was the last item in the list)
                        Indexes(ObjectType).MaxID = Math.Max(Indexes(ObjectType).MaxID, ObjectID)
                    End If

                    lnLastPosition = lnPosition
                    otCurrent = CType(ObjectType, MLP2ObjectTypes)
                    strObjectName = [Enum].GetName(otCurrent.GetType(), otCurrent)
                    lnObjectLength = ObjectLengths(ObjectType)

                    'increment the cursor
                    Try
                        lnPosition += ObjectLengths(ObjectType)
                    Catch ex As Exception
                        Indexes(ObjectType).RemoveItem(ObjectID)
                        Exit While
                    End Try
                End While
            End SyncLock
        End Function

        Private Sub WriteIndex()
            'alright.  here's the thing.  every time the index changes, we're going to need
            'to write changes directly to the index.  Instead of writing just the changes to 
            'the object (this could be a potentially uphill task) we instead decide to write everything
            'in this version.  We'll change the way that we write in the next version.

            Dim fsIndex As IO.FileStream
            Dim bw As IO.BinaryWriter
            Dim i As Byte

            SyncLock Me
                fsIndex = New IO.FileStream(svIndexName, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
                bw = New IO.BinaryWriter(fsIndex)

                'write the indexes to file
                For i = 0 To 24
                    Indexes(i).Write(bw)
                Next

                bw.Close()
                fsIndex.Close()
                bw = Nothing
                fsIndex = Nothing
            End SyncLock
        End Sub

        Private Sub SetLoanObjectLengths()
            'this subroutine makes sure that we know what all the object lengths are for the various objects
            'we can then use this to advance any objects we come accross and are trying to correct.
            Dim tmpObject As LoanObject
            Dim i As Integer

            For i = 0 To 24
                tmpObject = CreateObjectInstance(i)
                ObjectLengths(i) = tmpObject.ByteLength
                tmpObject = Nothing
            Next
        End Sub

        Private Function FindUser(UserName As String, Password As String) As User
            SyncLock Me
                'This function is used to get a specific user object from the file if the
                'correct password is provided.

                Dim UserCollection() As LoanObject
                Dim CurrentUser As User
                Dim i As Long

                'collect all the users belonging to the current system (we store all user details
                'on the server, the same credentials should work for any portfolio file)
                UserCollection = SortRecords(MLP2ObjectTypes.User)

                'set all the names to upper case
                UserName = UCase(UserName)

                'find the user we're looking for (case insensitive).
                For i = 0 To UserCollection.GetUpperBound(0)
                    If UCase(UserCollection(i).Item("LoginID")) = UserName And
                    UserCollection(i).Item("Password") = Password Then
                        CurrentUser = UserCollection(i)
                        Exit For
                    End If
                Next

                Return CurrentUser
            End SyncLock
        End Function

        Public Overrides Function CalculateLoan(LoanID As Long) As Loan
            SyncLock Me
                Dim lnres As ComputePackage
                Dim ln As Loan

                'calculate the loan
                lnres = LoanCalculator.ComputeBalance(Me.LoanObject(LoanID, MLP2ObjectTypes.Loan, True), Me, True)

                ln = lnres.ln

                Return ln
            End SyncLock
        End Function

        Public ReadOnly Property ReportSecondaryBorrowers As Boolean
            Get
                Return Header.ReportSecondaryBorrowers
            End Get
        End Property

        Public ReadOnly Property EnableMetro2 As Boolean
            Get
                Return Header.EnableMetro2
            End Get
        End Property

        Public Overrides ReadOnly Property ConnectionString As String
            Get
                Return svFileName
            End Get
        End Property

        Public Sub CloseConnection(usr As NetworkUser)
            Dim ip As String = usr.Address.ToString
            Console.WriteLine("Closing connection: " & ip)
            Try
                If colUsers(ip) Is usr Then colUsers.Remove(ip)
            Catch ex As Exception

            End Try
        End Sub

        Public Overrides ReadOnly Property Permission As UserAuthorityTypes
            Get
                Return UserAuthorityTypes.Advanced
            End Get
        End Property

        Public Overrides Function GetCurrentQuickNotes(dtLastNotice As Date, dtCurrent As Date) As LoanObject()
            SyncLock Me
                Dim oTemp As QuickNote
                Dim oReturnArray(-1) As LoanObject
                Dim oType As MLP2ObjectTypes = MLP2ObjectTypes.QuickNote
                For iLoop As Integer = 0 To Indexes(oType).GetUpperBound
                    'Retrieve object
                    oTemp = New QuickNote
                    fs.Seek(Indexes(oType).OffsetByIndex(iLoop), IO.SeekOrigin.Begin)

                    'return the result if it is not nothing (signifies that the quicknote's datetime is within the appropriate range)
                    If oTemp.ReadWithinRange(br, dtLastNotice, dtCurrent) Then
                        ReDim Preserve oReturnArray(UBound(oReturnArray) + 1)
                        oReturnArray(UBound(oReturnArray)) = oTemp
                    End If
                    'This also avoids us needing to call:
                    'A) Call to sort method
                    'B) Create Array of appropriate size
                    'C) Find all necessary quick notes always
                    'All of which will take longer for every quicknote not in range
                Next
                'sort the necessary quicknotes
                Array.Sort(oReturnArray)
                'release the quicknotes for use
                Return oReturnArray
            End SyncLock
        End Function
    End Class
End Namespace
