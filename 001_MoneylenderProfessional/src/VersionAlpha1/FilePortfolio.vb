Namespace VersionAlpha1
Public Class FilePortfolio
    Inherits Portfolio
    '
    ' The Portfolio class abstracts the data layer.  It implements a slightly
    ' decentralized framework in which the front end developer does not
    ' necessarily need to know the structure and implementation of the
    ' persistent data store.  If properly implemented, the persistent storage
    ' could easily be changed from a binary file to an Access database or even
    ' an online database with web services, without requiring many modifications
    ' to the front-end.  For example, instead of declaring new Portfolio objects,
    ' a developer might choose to declare an OnlinePortfolio called "pf" instead
    ' of the standard "Portfolio" called pf.  The OnlinePortfolio developer would
    ' implement OnlinePortfolio.Open and OnlinePortfolio.Close to open and close
    ' connections as well as new indexers (pf(Key, DataType) to request data from
    ' the web service.
    '

    '
    ' A system may have many Portfolio objects open and access them all
    ' simultaneously.  That means each Portfolio has its own instance of
    ' these data structures that are contained in the object.  These are
    ' instance level variables, not global variables.
    '
    '
    ' The IndexList is an in-memory representation of the data.
    ' List is the Data Access object that will access the
    ' Portfolio_File, Access file or Sql table and pull appropriate
    ' data.
    '
    Private Indexes(14) As IndexList
    ''' <summary>
    ''' Byte length of one record for each object type, taken from a fresh instance in
    ''' SetLoanObjectLengths; CreateIndex adds it to the current offset to step from one record to
    ''' the next, so records of a type must keep this fixed size.
    ''' </summary>
    Private ObjectLengths(14) As Long
    ''' <summary>
    ''' Working stream on the decrypted runtime copy of the portfolio; the br and bw readers and
    ''' writers are built over it in Open, and every record read and write seeks within it.
    ''' </summary>
    Private fs As System.IO.FileStream
    Private thdNet As System.Threading.Thread
    Private ip As System.Net.IPAddress
    Private tcp As System.Net.Sockets.TcpListener
    Public colUsers As New Collection
    ''' <summary>
    ''' svFileName, svIndexName and svRuntimeName share one base name and are set together by the
    ''' FileName setter, with the extensions mlp, mlx and mlr.
    ''' </summary>
    Private svFileName As String
    ''' <summary>
    ''' Never left empty by the Password setter or DecryptFile; an empty entry is swapped for a
    ''' built-in default key.
    ''' </summary>
    Private svPassword As String
    Private svRuntimeName As String
    Private svIndexName As String


    ''' <summary>
    ''' Builds the fifteen per-type indexes, one for each object type 0 to 14, and records each
    ''' type's size before any file is opened, because CreateIndex needs both.
    ''' </summary>
    Public Sub New()

        SyncLock Me
            Dim intLCV As Int32

            ' Initialize Indexes
            For intLCV = 0 To Indexes.GetUpperBound(0)
                Indexes(intLCV) = New IndexList
            Next
            ' The sub-index count is how many leading fields, value(1) onward, of each record are
            ' copied into its index entry; type 0 keeps five, type 8 three, type 5 two, and the
            ' types not set here keep the IndexList default.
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
            Call SetLoanObjectLengths()
            Header = New PortfolioHeader
        End SyncLock
    End Sub

    ''' <summary>
    ''' Loads every indexed record of one type by seeking to its stored offset and reading it, then
    ''' orders the result with Array.Sort, which relies on LoanObject's own comparison.
    ''' </summary>
    Public Overrides Function SortRecords(ByVal otType As MLP2ObjectTypes) As LoanObject()

        Dim obj2() As LoanObject = Nothing
        SyncLock Me
            Dim obj() As LoanObject = {}
            Dim l As Integer
            Dim m As LoanObject
            For l = 0 To Indexes(otType).GetUpperBound
                m = Me.CreateObjectInstance(otType)
                fs.Seek(Indexes(otType).OffsetByIndex(l), IO.SeekOrigin.Begin)
                m.ReadAll(br)
                ReDim Preserve obj(UBound(obj) + 1)
                obj(UBound(obj)) = m
            Next
            Array.Sort(obj)
            obj2 = obj
        End SyncLock
        Return obj2
    End Function

    Default Public Overrides Property LoanObject(ByVal ObjectID As Int64, ByVal ObjectType As MLP2ObjectTypes) As LoanObject
        Get
            SyncLock Me
                Dim lngIndex As Int64
                ' An ID missing from the index yields a negative offset, and Seek rejects negative
                ' positions, so the read is pointed at the end of the file instead.
                lngIndex = Indexes(ObjectType)(ObjectID)

                If lngIndex < 0 Then
                    lngIndex = fs.Length
                End If

                fs.Seek(lngIndex, IO.SeekOrigin.Begin)
                LoanObject = CreateObjectInstance(ObjectType)
                LoanObject.ObjectID = ObjectID
                LoanObject.ReadAll(br)
            End SyncLock
        End Get
        Set(ByVal value As LoanObject)
            SyncLock Me
                Dim lngNewIndex As Int64
                Dim lngSubIndexes() As Int64
                Dim intLCV As Int32
                ' An ObjectID of 0 marks a new record; any other ID overwrites the record already
                ' stored at its indexed offset.
                If ObjectID = 0 Then
                    ' Create new record
                    lngNewIndex = Math.Max(fs.Length, 100000)

                    ' The new ID is one above the highest ID of this type, so a maximum of 41
                    ' gives 42; it is written back into value so the caller sees the assigned ID.
                    value.ObjectID = Indexes(ObjectType).MaxID + 1

                    ReDim lngSubIndexes(Indexes(ObjectType).SubIndexCount - 1)
                    For intLCV = 0 To UBound(lngSubIndexes)
                        ' Default-property fields are numbered from 1, so slot 0 of the array
                        ' holds value(1).
                        lngSubIndexes(intLCV) = CLng(value(intLCV + 1))
                    Next intLCV

                    Indexes(ObjectType).AddItem(value.ObjectID, lngNewIndex, lngSubIndexes)

                End If

                ' Existing records are rewritten in place, so the written size must equal
                ' ObjectLengths for the type or the next record would be overwritten.
                fs.Seek(Indexes(ObjectType)(value.ObjectID), IO.SeekOrigin.Begin)
                value.Write(bw)

                Dim lngVals As Long
                ' Sub-index values are refreshed after every write, new or existing, so the index
                ' tracks changed field values.
                For intLCV = 1 To Indexes(ObjectType).SubIndexCount
                    lngVals = CType(value(intLCV), Int64)
                    Indexes(ObjectType).SubIndex(intLCV, value.ObjectID) = lngVals
                Next intLCV

            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' Returns False when no file name is set. A leftover hidden runtime file means the last
    ''' session did not reach Close; the user either resumes from it or discards it. Otherwise a
    ''' missing mlp file starts a new portfolio, and an existing one is decrypted into a new runtime
    ''' file. b stays True while decryption is still needed, and blnRuntime marks a stream whose
    ''' existing header must be read.
    ''' </summary>
    Public Overrides Function Open() As Boolean
        SyncLock Me
            Dim success As Boolean = False
            If Len(svFileName) > 0 Then
                ' The stored password is reset to the default key on every open; DecryptFile asks
                ' the user for another if the default does not decrypt the file.
                svPassword = "DefaultPortfolioKey"
                fs = Nothing
                Dim b As Boolean = True
                Dim blnRuntime As Boolean = False
                If IO.File.Exists(svRuntimeName) = True Then
                    If MsgBox("This portfolio was not properly closed and may have unsaved data in a temporary file.  Do you wish to load the temporary file?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "Restore Portfolio?") = MsgBoxResult.Yes Then
                        fs = New System.IO.FileStream(svRuntimeName, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
                        b = False
                        blnRuntime = True
                        If IO.File.Exists(svIndexName) = True Then
                            ' The saved index may not match a runtime file that was never closed,
                            ' so it is deleted, forcing CreateIndex to rebuild it by scanning.
                            IO.File.Delete(svIndexName)
                        End If
                    Else
                        IO.File.Delete(svRuntimeName)
                        If IO.File.Exists(svIndexName) = True Then
                            IO.File.Delete(svIndexName)
                        End If
                    End If
                End If

                If IO.File.Exists(svFileName) = False And b = True Then
                    If IO.File.Exists(svIndexName) = True Then
                        IO.File.Delete(svIndexName)
                    End If
                    fs = New System.IO.FileStream(svRuntimeName, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.None)
                    IO.File.SetAttributes(svRuntimeName, IO.FileAttributes.Hidden)
                    b = False
                    blnRuntime = False
                End If

                If b = True Then
                    DecryptFile()
                    If IsNothing(fs) = True Then
                        ' Leaving here returns the function's default of False; DecryptFile leaves
                        ' fs as Nothing when the password dialog is cancelled.
                        Exit Function
                    End If
                    blnRuntime = True
                End If

                br = New System.IO.BinaryReader(fs)
                bw = New System.IO.BinaryWriter(fs)

                If blnRuntime = True Then
                    fs.Seek(0, IO.SeekOrigin.Begin)
                    Header.Read(br)
                End If
                fs.Seek(0, IO.SeekOrigin.Begin)
                ' An index file that fails to read falls back to a full scan of the data file.
                If IO.File.Exists(svIndexName) Then
                    Try
                        ReadIndex()
                    Catch ex As Exception
                        CreateIndex()
                    End Try
                Else
                    CreateIndex()
                End If

                ' Only a newly created portfolio gets its header written now; in the other cases
                ' the header was just read from the file.
                If blnRuntime = False Then
                    fs.Seek(0, IO.SeekOrigin.Begin)
                    Header.Write(bw)
                End If
                success = True
            End If
            Return success
        End SyncLock
    End Function

    ''' <summary>
    ''' Order matters: the index and header must be written before EncryptFile, because it copies
    ''' the whole runtime stream into the mlp file. Deleting the runtime file last is what Open uses
    ''' to tell that the portfolio closed cleanly. Expects a successful Open, since fs, br and bw
    ''' must exist.
    ''' </summary>
    Public Overrides Sub Close()
        SyncLock Me
            WriteIndex()

            fs.Seek(0, IO.SeekOrigin.Begin)
            Header.Write(bw)
            EncryptFile()

            br.Close()
            bw.Close()
            fs.Close()

            br = Nothing
            bw = Nothing
            fs = Nothing

            IO.File.Delete(svRuntimeName)
        End SyncLock
    End Sub

    Property FileName() As String
        Get
            SyncLock Me
                Return svFileName
            End SyncLock
        End Get
        Set(ByVal value As String)
            SyncLock Me
                svFileName = value
                ' A name with no dot gets one appended, so both "loans" and "loans.dat" become
                ' "loans.mlp", with "loans.mlx" as the index and "loans.mlr" as the runtime file;
                ' only the text after the last dot is replaced.
                If InStrRev(svFileName, ".") = 0 Then svFileName = svFileName & "."
                svIndexName = Left(svFileName, InStrRev(svFileName, ".")) & "mlx"
                svRuntimeName = Left(svFileName, InStrRev(svFileName, ".")) & "mlr"
                svFileName = Left(svFileName, InStrRev(svFileName, ".")) & "mlp"
            End SyncLock
        End Set
    End Property

    Public Property Password() As String
        Get
            ' The built-in default key is reported as an empty password, matching the setter,
            ' which stores the default for empty input.
            If svPassword = "DefaultPortfolioKey" Then
                Return ""
            Else
                Return svPassword
            End If
        End Get
        Set(ByVal Value As String)
            svPassword = Value
            If Len(svPassword) < 1 Then svPassword = "DefaultPortfolioKey"
        End Set
    End Property

    ''' <summary>
    ''' Derives the key from the password and tests it by decrypting the first bytes of the mlp
    ''' file, which must equal a fixed marker text. On a mismatch it prompts for a new password and
    ''' tries again until the text matches or the dialog is cancelled. It then decrypts the whole
    ''' file into a new hidden runtime file, which becomes fs.
    ''' </summary>
    Private Sub DecryptFile()
        SyncLock Me
            Dim fsInput As New System.IO.FileStream(svFileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
            Dim cryptStream As System.IO.Stream
            Dim transform As New System.Security.Cryptography.RijndaelManaged
            Dim UE As New System.Text.ASCIIEncoding
            Dim key(15) As Byte
            Dim IV(15) As Byte

            Dim int As Int32
            Dim drEnd As Boolean = True
            Dim drX As Boolean
            Dim bytTestValue(Len("MLP2_DranoVio") - 1) As Byte

            fs = Nothing
            Do While drEnd = True
                For int = 0 To 15
                    ' The 16-byte key repeats the password characters cyclically, and the IV is
                    ' the same bytes in reverse. With "abc", the key is a,b,c,a,b,c,... and IV(15)
                    ' gets the first byte.
                    key(int) = CByte(Asc(Mid(svPassword, (int Mod Len(svPassword)) + 1, 1)))
                    IV(15 - int) = key(int)
                Next
                ' A new decrypting stream is needed on each attempt because the key changes with
                ' every password tried.
                cryptStream = New System.Security.Cryptography.CryptoStream(fsInput, transform.CreateDecryptor(key, IV), System.Security.Cryptography.CryptoStreamMode.Read)
                fsInput.Seek(0, IO.SeekOrigin.Begin)
                cryptStream.Read(bytTestValue, CInt(0), Len("MLP2_DranoVio"))
                If UE.GetString(bytTestValue) = "MLP2_DranoVio" Then
                    drEnd = False
                End If
                If drEnd = True Then
                    Dim frmX As New frmPassword
                    drX = frmX.ShowDialog = DialogResult.OK

                    If drX = True Then
                        svPassword = frmX.Password
                        If Len(svPassword) < 1 Then svPassword = "DefaultPortfolioKey"
                    Else
                        'form canceled
                        svOutput = "Unable to decrypt file, password incorrect"
                        fsInput.Close()
                        cryptStream = Nothing
                        fsInput = Nothing
                        Exit Sub
                    End If
                End If
            Loop
            ' FileMode.Create truncates any earlier runtime file before the decrypted content is
            ' copied in.
            fs = New System.IO.FileStream(svRuntimeName, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.None)
            IO.File.SetAttributes(svRuntimeName, IO.FileAttributes.Hidden)
            fsInput.Seek(0, IO.SeekOrigin.Begin)
            fs.Seek(0, IO.SeekOrigin.Begin)
            cryptStream = New System.Security.Cryptography.CryptoStream(fsInput, transform.CreateDecryptor(key, IV), System.Security.Cryptography.CryptoStreamMode.Read)
            Dim intRead As Integer
            Dim bytData(1023) As Byte
            ' The loop runs over the encrypted length in 1024-byte steps; once the decrypted data
            ' runs out, Read returns 0 and the remaining passes write nothing.
            For bPos As Int64 = 0 To fsInput.Length Step 1024
                intRead = cryptStream.Read(bytData, CInt(0), CInt(1024))
                fs.Write(bytData, 0, intRead)
            Next

            cryptStream.Close()
            fsInput.Close()
            cryptStream = Nothing
            fsInput = Nothing

        End SyncLock
    End Sub

    ''' <summary>
    ''' Rewrites the mlp file from scratch with the full runtime stream encrypted under the same
    ''' password-derived key and IV that DecryptFile builds, so the same password opens it again.
    ''' </summary>
    Private Sub EncryptFile()
        SyncLock Me
            Dim fsOutput As New System.IO.FileStream(svFileName, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            Dim UE As New System.Text.ASCIIEncoding
            Dim cryptStream As System.IO.Stream
            Dim int As Int32
            Dim key(15) As Byte
            Dim IV(15) As Byte

            For int = 0 To 15
                key(int) = CByte(Asc(Mid(svPassword, (int Mod Len(svPassword)) + 1, 1)))
                IV(15 - int) = key(int)
            Next

            Dim transform As New System.Security.Cryptography.RijndaelManaged
            cryptStream = New System.Security.Cryptography.CryptoStream(fsOutput, transform.CreateEncryptor(key, IV), System.Security.Cryptography.CryptoStreamMode.Write)
            fs.Seek(0, IO.SeekOrigin.Begin)
            fsOutput.Seek(0, IO.SeekOrigin.Begin)
            Dim intRead As Integer
            Dim bytData(1023) As Byte
            For bPos As Int64 = 0 To fs.Length Step 1024
                intRead = fs.Read(bytData, CInt(0), CInt(1024))
                cryptStream.Write(bytData, CInt(0), intRead)
            Next
            ' Closing the CryptoStream flushes the final padded block; without it, the end of the
            ' data would be lost.
            cryptStream.Close()
            fsOutput.Close()
            cryptStream = Nothing
            fsOutput = Nothing

        End SyncLock
    End Sub

    ''' <summary>
    ''' Reads the fifteen index lists in the same order, 0 to 14, that WriteIndex writes them. Local
    ''' fs and br shadow the fields, so the working stream is not moved.
    ''' </summary>
    Private Sub ReadIndex()
        SyncLock Me
            Dim fs As New IO.FileStream(svIndexName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
            Dim br As New IO.BinaryReader(fs)
            Dim objLCV As Byte

            Try
                For objLCV = 0 To 14
                    Indexes(objLCV).Read(br)
                Next
            Finally
                br.Close()
                fs.Close()
            End Try
            br = Nothing
            fs = Nothing
        End SyncLock
    End Sub

    ''' <summary>
    ''' Rebuilds the indexes by walking the data file record by record from offset 100000. Each
    ''' record begins with an Int64 ID, a type byte and a deleted flag, followed by its sub-index
    ''' values. Deleted records are left out of the index but still stepped over. A type-3 record at
    ''' 100000 puts the next record at 100000 plus ObjectLengths(3).
    ''' </summary>
    Private Sub CreateIndex()
        SyncLock Me
            Dim lngLength As Long
            Dim lngPosition As Long
            lngLength = fs.Length
            lngPosition = 100000
            Do While lngPosition < lngLength
                fs.Seek(lngPosition, IO.SeekOrigin.Begin)
                Dim lngID As Long
                Dim bytType As Byte
                Dim blnDeleted As Boolean
                lngID = br.ReadInt64
                bytType = br.ReadByte
                blnDeleted = br.ReadBoolean
                If Not blnDeleted Then
                    Dim lngSubIndexes(Indexes(bytType).SubIndexCount - 1) As Int64
                    For intLCV As Int32 = 0 To UBound(lngSubIndexes)
                        lngSubIndexes(intLCV) = br.ReadInt64
                    Next
                    Indexes(bytType).AddItem(lngID, lngPosition, lngSubIndexes)
                End If

                lngPosition += ObjectLengths(bytType)
            Loop
        End SyncLock
    End Sub

    ''' <summary>
    ''' FileMode.Create replaces the previous index file on every save.
    ''' </summary>
    Private Sub WriteIndex()
        SyncLock Me
            Dim fsIndex As New System.IO.FileStream(svIndexName, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            Dim bwIndex As New System.IO.BinaryWriter(fsIndex)
            Dim bytData As Byte
            For bytData = 0 To 14
                Indexes(bytData).Write(bwIndex)
            Next
            bwIndex.Close()
            fsIndex.Close()
            bwIndex = Nothing
            fsIndex = Nothing
        End SyncLock
    End Sub

    ''' <summary>
    ''' Uses one throwaway instance of each object type only to read its fixed ByteLength.
    ''' </summary>
    Private Sub SetLoanObjectLengths()
        Dim int As Integer
        Dim obj As LoanObject
        For int = 0 To 14
            obj = CreateObjectInstance(CType(int, MLP2ObjectTypes))
            ObjectLengths(int) = obj.ByteLength
            obj = Nothing
        Next
    End Sub

    ''' <summary>
    ''' The connection string is the normalized mlp path produced by the FileName setter.
    ''' </summary>
    Public Overrides ReadOnly Property ConnectionString() As String
        Get
            Dim ReturnValue As String = svFileName
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Copies every record of every type, in sorted order, into a new MLP2.FilePortfolio: each
    ''' record is cloned into a fresh instance from the target and stored through the target's
    ''' three-argument indexer. No file name is set on the new portfolio and it is not opened here.
    ''' </summary>
    Public Function UpgradePortfolio() As MLP2.FilePortfolio
        Dim pf As New MLP2.FilePortfolio
        Dim objLCV As Integer
        Dim intLCV As Long
        Dim obj() As LoanObject
        Dim objX As MLP2.LoanObject
        For objLCV = 0 To 14
            obj = SortRecords(CType(objLCV, MLP2ObjectTypes))
            For intLCV = 0 To UBound(obj)
                objX = pf.CreateObjectInstance(CType(objLCV, MLP2.MLP2ObjectTypes))
                obj(intLCV).Clone(objX)
                pf.LoanObject(objX.ObjectType, objX.ObjectType, True) = objX
            Next
        Next
        Return pf
    End Function

End Class
End Namespace
