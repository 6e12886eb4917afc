Imports System.Net.Sockets
Imports System.Net

Namespace MLP2

''' <summary>
''' Serves one connected client: HandleRequests reads requests from the TCP stream and dispatches
''' them to handlers, which read the rest of the request and reply on the same stream, most of them
''' while holding the lock on the shared portfolio.
''' </summary>
Public Class NetworkUser
	Public Address As IPAddress
	Public Permission As UserAuthorityTypes
	Public Usr As User
	Public Thd As Threading.Thread
	Public LastHandledRequest As NetworkRequestType = NetworkRequestType.Login
	Private bConnectionOpen As Boolean = True

	Private ltcp As TcpClient
	''' <summary>
	''' Assign this before calling HandleRequests, because setting it is what creates the reader and
	''' writer over the connection's stream.
	''' </summary>
	Public Property tcp As TcpClient
		Get
			Return ltcp
		End Get
		Set(value As TcpClient)
			ltcp = value
			nbr = New IO.BinaryReader(ltcp.GetStream)
			nbw = New IO.BinaryWriter(ltcp.GetStream)
		End Set
	End Property

	Private nbr As IO.BinaryReader
	Private nbw As IO.BinaryWriter

	Public pfl As FilePortfolio

	''' <summary>
	''' Mirrors Write: the address as a string, the permission byte, then the user record.
	''' </summary>
	Public Sub Read(br As IO.BinaryReader)
		Dim strIP$ = br.ReadString
		Address = IPAddress.Parse(strIP)
		Permission = br.ReadByte
		Usr = New User(0, 0)
		Usr.ReadAll(br, False)
	End Sub

	Public Sub Write(bw As IO.BinaryWriter)
		bw.Write(Address.ToString)
		bw.Write(Permission)
		Usr.Write(bw, False)
	End Sub

	''' <summary>
	''' Runs until the connection closes. Each request is a type byte and a string, followed by a
	''' payload specific to its handler; most replies start with a Boolean, and a False is followed
	''' by a message string.
	''' </summary>
	Public Sub HandleRequests()
		Dim RequestType As NetworkRequestType
		Do While bConnectionOpen
			Try
				' A failed read, such as a dropped client, closes the connection here.
				RequestType = nbr.ReadByte
			Catch ex As Exception
				HandleCloseConnection()
			End Try
			If IsNothing(nbr.BaseStream) Then Exit Do
			' Every request carries this string after the type byte, so it has to be consumed
			' before the handler reads its own payload.
			Dim UserName = nbr.ReadString
			Try
				Dim IPAddress = System.Net.IPAddress.Parse(UserName)
			Catch
			End Try

			' The type is recorded before dispatch, so it is kept even if the handler then fails.
			LastHandledRequest = RequestType
			Try
				' Only Delete requires Advanced permission; Recalc and Update are refused only to
				' ReadOnlyNormal, and every other request has no permission check.
				Select Case RequestType
					Case NetworkRequestType.Delete
						If Permission = UserAuthorityTypes.Advanced Then
							HandleDelete()
						Else
							nbw.Write(False)
							nbw.Write("You do not have permission to delete records.")
						End If
					Case NetworkRequestType.Lock
						HandleLock()
					Case NetworkRequestType.Recalc
						If Permission <> UserAuthorityTypes.ReadOnlyNormal Then
							HandleRecalc()
						Else
							nbw.Write(False)
							nbw.Write("You do not have permission to recalculate loans.")
						End If
					Case NetworkRequestType.Request
						HandleRequest()
					Case NetworkRequestType.RequestFull
						HandleRequestFull()
					Case NetworkRequestType.RequestMany
						HandleRequestMany()
					Case NetworkRequestType.RequestManyFull
						HandleRequestManyFull()
					Case NetworkRequestType.Update
						If Permission <> UserAuthorityTypes.ReadOnlyNormal Then
							HandleUpdate()
						Else
							nbw.Write(False)
							nbw.Write("You do not have permission to update records.")
						End If
					Case NetworkRequestType.ConfirmPresence
						HandleConfirm()
					Case NetworkRequestType.SubindexRequest
						HandleSubindexRequest()
					Case NetworkRequestType.SubindexRequestFull
						HandleSubindexRequestFull()
					Case NetworkRequestType.CheckLock
						HandleCheckLock()
					Case NetworkRequestType.CloseConnection
						HandleCloseConnection()
						' Leaves at once so that nothing is read from the closed reader.
						Exit Sub
					Case NetworkRequestType.FindRecords
						HandleFindRecords()
					Case NetworkRequestType.GetCurrentQuicknotes
						HandleRequestCurrentQuicknotes()
				End Select
			Catch ex As Exception
				HandleCloseConnection()
			End Try
		Loop
	End Sub

	''' <summary>
	''' The payload is an Int64 ID and a type byte; an object that is locked is not deleted.
	''' </summary>
	Private Sub HandleDelete()
		SyncLock pfl
			Dim nvID As Int64 = nbr.ReadInt64
			Dim Type As MLP2ObjectTypes = nbr.ReadByte
			If pfl.Locked(nvID, Type) = False Then
				pfl.DeleteObject(nvID, Type)
				nbw.Write(True)
			Else
				nbw.Write(False)
				nbw.Write("This object is currently locked and cannot be deleted.")
			End If
		End SyncLock
	End Sub

	Private Sub HandleLock()
		SyncLock pfl
			Dim nvID As Int64 = nbr.ReadInt64
			Dim Type As MLP2ObjectTypes = nbr.ReadByte
			Dim bLock As Boolean = nbr.ReadBoolean
			' Only a lock request on an object that is already locked is refused: if a locked
			' object receives bLock False it is unlocked and the reply is True.
			If pfl.Locked(nvID, Type) And bLock Then
				nbw.Write(False)
				nbw.Write("This object is already locked.")
			Else
				pfl.Locked(nvID, Type) = bLock
				nbw.Write(True)
			End If
		End SyncLock
	End Sub

	Private Sub HandleRecalc()
		SyncLock pfl
			Dim nvID As Int64 = nbr.ReadInt64
			' On success the reply is True followed by the recalculated loan, written with
			' bOptimize False.
			Dim ln As Loan = DirectCast(pfl.LoanObject(nvID, MLP2ObjectTypes.Loan, True), Loan)
			If IsNothing(ln) Then
				nbw.Write(False)
				nbw.Write("This loan could not be found.")
				Exit Sub
			End If
			pfl.CalculateLoan(ln.ObjectID)
			nbw.Write(True)
			ln.Write(nbw, False)
		End SyncLock
	End Sub

	Private Sub HandleRequest()
		SyncLock pfl
			Dim nvID As Int64 = nbr.ReadInt64
			Dim Type As MLP2ObjectTypes = nbr.ReadByte
			' True is sent even when nothing is found; an ID of -1 then tells the client no object
			' follows.
			nbw.Write(True)
			Dim obj As LoanObject = pfl.LoanObject(nvID, Type, True)
			If IsNothing(obj) Then
				nbw.Write(CLng(-1))
				Exit Sub
			End If
			nbw.Write(obj.ObjectID)
			' Written with bOptimize True, whereas HandleRequestFull passes False.
			obj.Write(nbw, True)
		End SyncLock
	End Sub


	Private Sub HandleRequestFull()
		SyncLock pfl
			Dim nvID As Int64 = nbr.ReadInt64
			Dim Type As MLP2ObjectTypes = nbr.ReadByte
			nbw.Write(True)
			Dim obj As LoanObject = pfl.LoanObject(nvID, Type, True)
			If IsNothing(obj) Then
				nbw.Write(CLng(-1))
				Exit Sub
			End If
			nbw.Write(obj.ObjectID)
			obj.Write(nbw, False)
		End SyncLock
	End Sub

	Private Sub HandleRequestMany()
		SyncLock pfl
			Dim Type As MLP2ObjectTypes = nbr.ReadByte
			Dim objects() As LoanObject = pfl.SortRecords(Type)
			nbw.Write(True)
			' UBound, not a count, is sent: for 3 objects the client receives 2 and should read 3
			' records, and -1 means none.
			nbw.Write(UBound(objects))
			For n As Integer = 0 To UBound(objects)
				objects(n).Write(nbw, True)
			Next
		End SyncLock
	End Sub

	Private Sub HandleRequestManyFull()
		SyncLock pfl
			Dim Type As MLP2ObjectTypes = nbr.ReadByte
			Dim objects() As LoanObject = pfl.SortRecords(Type)
			nbw.Write(True)
			nbw.Write(UBound(objects))
			For n As Integer = 0 To UBound(objects)
				objects(n).Write(nbw, False)
			Next
		End SyncLock
	End Sub

	''' <summary>
	''' Reads a whole object from the client and stores it under the ObjectID it carries, replacing
	''' any stored object with that ID; the reply is True and that ID.
	''' </summary>
	Private Sub HandleUpdate()
		SyncLock pfl
			Dim Type As MLP2ObjectTypes = nbr.ReadByte
			Dim obj As LoanObject = pfl.CreateObjectInstance(Type)
			obj.ReadAll(nbr, False)
			pfl.LoanObject(obj.ObjectID, obj.ObjectType, True) = obj
			nbw.Write(True)
			nbw.Write(obj.ObjectID)
		End SyncLock
	End Sub

	Private Sub HandleConfirm()
		' The reply is a fixed string with no leading Boolean.
		nbw.Write("MLP2_DranoVio")
	End Sub

	Private Sub HandleSubindexRequest()
		SyncLock pfl
			Dim Type As MLP2ObjectTypes = nbr.ReadByte
			' The payload order is the type byte, an Int64 master ID, then an Int32 subindex; the
			' reply counts records by UBound, as in HandleRequestMany.
			Dim Master As Long = nbr.ReadInt64
			Dim Sincludex As Integer = nbr.ReadInt32
			Dim objects() As LoanObject = pfl.SortSubindexRecords(Type, Sincludex, Master)
			nbw.Write(True)
			nbw.Write(UBound(objects))
			For n As Integer = 0 To UBound(objects)
				objects(n).Write(nbw, True)
			Next
		End SyncLock
	End Sub

	Private Sub HandleSubindexRequestFull()
		SyncLock pfl
			Dim Type As MLP2ObjectTypes = nbr.ReadByte
			Dim Master As Long = nbr.ReadInt64
			Dim Sincludex As Integer = nbr.ReadInt32
			Dim objects() As LoanObject = pfl.SortSubindexRecords(Type, Sincludex, Master)
			nbw.Write(True)
			nbw.Write(UBound(objects))
			For n As Integer = 0 To UBound(objects)
				objects(n).Write(nbw, False)
			Next
		End SyncLock
	End Sub

	''' <summary>
	''' The reply is True followed by the object's current lock flag.
	''' </summary>
	Private Sub HandleCheckLock()
		Dim nbID As Long = nbr.ReadInt64
		Dim nvType As MLP2ObjectTypes = nbr.ReadByte
		nbw.Write(True)
		nbw.Write(pfl.Locked(nbID, nvType))
	End Sub

	''' <summary>
	''' Clearing bConnectionOpen ends the HandleRequests loop. Errors while closing the streams are
	''' ignored so that the portfolio is always told the connection has gone.
	''' </summary>
	Public Sub HandleCloseConnection()
		Console.WriteLine("Close Connection: " & Me.Address.ToString())
		bConnectionOpen = False
		Try
			nbr.Close()
			nbw.Close()
			ltcp.Close()
		Catch ex As Exception

		End Try
		ltcp = Nothing
		pfl.CloseConnection(Me)
		Console.WriteLine("Connection Closed: " & Me.Address.ToString())
	End Sub

	Private Sub HandleFindRecords()
		SyncLock pfl
			Dim Type As MLP2ObjectTypes = nbr.ReadByte
			' Both the criteria and the search text are passed on to the portfolio without change,
			' and the result is counted by UBound.
			Dim strCriteria$ = nbr.ReadString
			Dim strFindWhat$ = nbr.ReadString
			Dim records() As LoanObject = pfl.FindRecords(Type, strCriteria, strFindWhat)
			nbw.Write(True)
			nbw.Write(UBound(records))
			For n As Integer = 0 To UBound(records)
				records(n).Write(nbw, True)
			Next
		End SyncLock
	End Sub

	Private Sub HandleRequestCurrentQuicknotes()
		SyncLock pfl
			' The client sends both dates as strings, which are converted to Date implicitly using
			' the current culture's date format.
			Dim dtStart As Date = nbr.ReadString
			Dim dtEnd As Date = nbr.ReadString
			Dim QuickNotes() As LoanObject = pfl.GetCurrentQuickNotes(dtStart, dtEnd)
			nbw.Write(True)
			nbw.Write(UBound(QuickNotes))
			For n As Integer = 0 To UBound(QuickNotes)
				QuickNotes(n).Write(nbw, False)
			Next
		End SyncLock
	End Sub

End Class

End Namespace
