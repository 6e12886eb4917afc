''' <summary>
''' This class represents a template definition file, an encrypted file containing multiple MLP2 template objects of varies
''' types.
''' </summary>
''' <remarks></remarks>
Public Class TemplateDefinitionFile
    ''' <summary>
    ''' Arrays declared with this bound have five slots, 0 to 4, one for each template object type
    ''' that ObjToIndex maps.
    ''' </summary>
    Const nvIndexCount As Integer = 4
    Const svCrypto As String = "KAlqy#2cvoHt1QCB"
    Const svCrypto2 As String = "%R&fcpYHllh%lq4s"
    ''' <summary>
    ''' WriteHeader writes this tag as ASCII at offset 0, and ReadHeader compares against it. A
    ''' mismatch makes opening fail.
    ''' </summary>
    Const svFileTag As String = "DranoVio Template Definition File"
    ''' <summary>
    ''' This is the plain size of the header region. Object records start after its encrypted
    ''' length, and the setter never places a record below this offset.
    ''' </summary>
    Const nvFileHeaderLength As Integer = 1024

    Private svName As String
    Private svFullPath As String
    ''' <summary>
    ''' There is one IndexList per object type. It maps each object ID to its file offset and stores
    ''' that object's sub-index values.
    ''' </summary>
    Private Indexes(nvIndexCount) As MLP2.IndexList
    ''' <summary>
    ''' This holds the encrypted size of one record of each type, filled by Initialize. Records of a
    ''' type share one length, so the file is walked by adding this value to the current offset.
    ''' </summary>
    Private ObjectLengths(nvIndexCount) As Long
    Private es As TWData.EncryptedStream
    ''' <summary>
    ''' This is the offset where the next new record goes. It starts just past the encrypted header
    ''' and grows by one record length for each record scanned or written.
    ''' </summary>
    Private NextObjectLocation As Long
    Private verTemplateFile As Version


    ''' <summary>
    ''' The file is opened, or created, during construction. If Initialize fails, it closes the
    ''' stream before rethrowing.
    ''' </summary>
    Public Sub New(svPath As String)
        FullPath = svPath
        Initialize()
    End Sub

    ''' <summary>
    ''' Every accessor reads or writes through es, so the instance cannot be used after this call.
    ''' </summary>
    Public Sub Close()
        es.Close()

    End Sub

    Public Property FullPath() As String
        Get
            Return svFullPath
        End Get
        Set(value As String)
            svFullPath = value

            ' Name is the text after the last backslash. When there is no backslash, InStrRev
            ' returns 0 and Name is the whole path. For example, "C:\T\a.tdf" gives "a.tdf".
            If Len(svFullPath) > 0 Then
                svName = Mid(svFullPath, InStrRev(svFullPath, "\") + 1)
            Else
                svName = ""
            End If
        End Set
    End Property

    Public ReadOnly Property Name As String
        Get
            Return svName
        End Get
    End Property

    ''' <summary>
    ''' Reading looks up the offset of ObjectID in its type's index and decrypts one fixed-length
    ''' record there. Writing stores the record, and an ObjectID of 0 means a new ID is assigned.
    ''' </summary>
    Default Public Property DataObject(ObjectID As Long, ObjectType As MLP2.MLP2ObjectTypes) As MLP2.LoanObject
        Get
            SyncLock Me
                Dim lLoc As Long

                lLoc = Indexes(ObjToIndex(ObjectType))(ObjectID)
                ' A negative offset from the index is treated as an absent object.
                If lLoc < 0 Then
                    'The Data object does not exist
                    Return Nothing
                Else
                    Dim obj As MLP2.LoanObject

                    ' The blank instance provides ByteLength, so exactly one record's bytes are
                    ' collected for ReadAll to fill.
                    obj = CreateObjectInstance(ObjectType)
                    obj.ObjectID = ObjectID

                    obj.ReadAll(es.CollectData(New TWData.FileLocation(lLoc, obj.ByteLength)), False)
                    Return obj

                End If

            End SyncLock
        End Get
        Set(value As MLP2.LoanObject)
            SyncLock Me
                Dim l As Long
                Dim nvIndex As Integer
                Dim lNewSpot As Long

                ' The new location is taken before any index change. An existing object keeps its
                ' own offset.
                nvIndex = ObjToIndex(ObjectType)

                'Get the  location
                lNewSpot = Math.Max(NextObjectLocation, nvFileHeaderLength)


                'Queue Index Change
                If ObjectID = 0 Then
                    ' A new ID is one past the highest known ID. Initialize also counts deleted
                    ' records into MaxID, so with IDs 1 to 3 where 3 is deleted, the next ID is
                    ' still 4.
                    value.ObjectID = Indexes(nvIndex).MaxID + 1
                    'Create a blank subindex array for a new field
                    Dim asub(Indexes(nvIndex).SubIndexCount - 1) As Long

                    For j As Integer = 0 To UBound(asub)
                        ' Slot j of the sub-index array holds Item(j + 1), because the object's
                        ' sub-index items are numbered from 1.
                        asub(j) = value.Item(j + 1)
                    Next


                    'Add the item
                    Indexes(nvIndex).AddItem(value.ObjectID, lNewSpot, asub)

                End If

                ' For an existing ID this is its stored offset, so the record is overwritten in
                ' place. For a new ID it is lNewSpot.
                l = Indexes(nvIndex)(value.ObjectID)


                'Assume the data object and write
                Dim loc As New TWData.FileLocation(l, value.ByteLength)
                Dim brWrite As System.IO.BinaryWriter

                ' The writer covers only this location. The bytes are committed by the FlushData
                ' call on the same location below.
                brWrite = es.AssignData(loc)

                'Write
                value.Write(brWrite, False)

                'Flush
                es.FlushData(loc)


                ' This refreshes the index's sub-index values from the object, so SubIndexObjects
                ' sees changes to existing objects too. The variable l is reused here as the
                ' counter.
                For l = 1 To Indexes(nvIndex).SubIndexCount
                    Indexes(nvIndex).SubIndex(l, value.ObjectID) = value.Item(CInt(l))
                Next

                'Tweak NextObject
                NextObjectLocation += ObjectLengths(ObjToIndex(ObjectType))

            End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' One fixed-length record is decrypted for each index entry of the type. The results are
    ''' sorted with Array.Sort, which relies on the objects' own comparison.
    ''' </summary>
    Public ReadOnly Property DataObjects(ObjectType As MLP2.MLP2ObjectTypes) As MLP2.LoanObject()
        Get
            SyncLock Me
                'Get the  of logic
                Dim nvIndex As Integer = ObjToIndex(ObjectType)

                Dim asNew() As MLP2.LoanObject = {}

                DataObjects = Nothing

                'Iterate through the main index
                'Go through the object lookup
                For l As Integer = 0 To Indexes(nvIndex).GetUpperBound
                    ' The array grows by one each pass. Starting from {}, whose upper bound is -1,
                    ' the first pass gives n = 0.
                    Dim n As Integer = UBound(asNew) + 1
                    ReDim Preserve asNew(n)
                    asNew(n) = CreateObjectInstance(ObjectType)

                    'Create the file Location object
                    asNew(n).ReadAll(es.CollectData(New  _
                                                    TWData.FileLocation(Indexes(nvIndex).ObjectOffset(l),  _
                                                                            asNew(n).ByteLength)), False)
                Next

                'Sort the object
                Array.Sort(asNew)

                DataObjects = asNew
            End SyncLock

        End Get
    End Property

    ''' <summary>
    ''' This returns the objects of a type whose value in the given sub-index equals ObjectID,
    ''' sorted the same way as DataObjects.
    ''' </summary>
    Public ReadOnly Property SubIndexObjects(ObjectType As MLP2.MLP2ObjectTypes, SubIndex As Integer, ObjectID As Integer) As MLP2.LoanObject()
        Get
            SyncLock Me
                Dim nvIndex As Integer = ObjToIndex(ObjectType)

                ' Row 1 of this two-dimensional result supplies the file offsets read below. The
                ' second dimension runs over the matches.
                Dim alID(,) As Long = Indexes(nvIndex).ReverseSubIndexToIDs(SubIndex, ObjectID)
                Dim asNew() As MLP2.LoanObject = {}

                SubIndexObjects = Nothing

                'Iterate through the main index
                'Go through the object lookup
                For l As Integer = 0 To UBound(alID, 2)
                    Dim n As Integer = UBound(asNew) + 1
                    ReDim Preserve asNew(n)
                    asNew(n) = CreateObjectInstance(ObjectType)

                    'Create the file Location object
                    asNew(n).ReadAll(es.CollectData(New  _
                                                    TWData.FileLocation(alID(1, l),  _
                                                                            asNew(n).ByteLength)), False)
                Next

                'Sort the object
                Array.Sort(asNew)

                SubIndexObjects = asNew
            End SyncLock

        End Get
    End Property

    ''' <summary>
    ''' This builds the empty indexes and computes record sizes before opening the stream. For a
    ''' non-empty file, it then checks the header and scans records in order to rebuild the indexes.
    ''' The header is rewritten with the current version in both cases.
    ''' </summary>
    Private Sub Initialize()
        SyncLock Me
            'Create new index objects
            For nvIndex As Integer = 0 To nvIndexCount
                Indexes(nvIndex) = New MLP2.IndexList
            Next

            ' Four of the five types carry one sub-index. The Template slot, index 0, keeps the
            ' IndexList default.
            Indexes(ObjToIndex(MLP2.MLP2ObjectTypes.TemplateImage)).SubIndexCount = 1
            Indexes(ObjToIndex(MLP2.MLP2ObjectTypes.TemplateLongText)).SubIndexCount = 1
            Indexes(ObjToIndex(MLP2.MLP2ObjectTypes.TemplateShape)).SubIndexCount = 1
            Indexes(ObjToIndex(MLP2.MLP2ObjectTypes.TemplateTextBox)).SubIndexCount = 1


            'Third, get the object lengths
            Dim x As MLP2.LoanObject
            For nvIndex As Integer = 0 To nvIndexCount
                ' The record size of each type comes from a blank instance's ByteLength, converted
                ' to its encrypted length.
                x = CreateObjectInstance(IndexToObj(nvIndex))

                Dim lObject As New TWData.FileLocation(0, x.ByteLength)

                ObjectLengths(nvIndex) = lObject.EncryptedLength
                x = Nothing
            Next

            'The file should be empty at this point
            NextObjectLocation = (New TWData.FileLocation(0, nvFileHeaderLength)).EncryptedLength

            'Open the stream, intializing in the process
            es = New TWData.EncryptedStream(svFullPath, svCrypto, svCrypto2)
            Try

                ' A zero-length source is a new file, so only the header is written.
                If es.SourceLength > 0 Then
                    'Get the header values

                    ReadHeader()

                    'load the template index
                    'Index Variables
                    Dim lID As Long

                    'Get the position where the object info will go.
                    Dim lMaxLength As Long
                    lMaxLength = es.SourceLength

                    ' Each record begins with an Int64 ID, a type byte, a deleted flag and, for
                    ' live records, one Int64 per sub-index. The next record starts ObjectLengths
                    ' of that type further on.
                    Do While NextObjectLocation < lMaxLength

                        Dim nvIndex As Byte
                        'Read the current objects meta data
                        Dim flPointer As New TWData.FileLocation(NextObjectLocation, 0)
                        Try
                            ' Any failure while reading a record ends the scan. The indexes keep
                            ' every record read before it.
                            Dim brRead As System.IO.BinaryReader = es.CollectData(flPointer)

                            'Read the Object ID
                            lID = brRead.ReadInt64

                            'Read the object type
                            nvIndex = ObjToIndex(brRead.ReadByte)

                            'Read the Deleted Flag
                            If Not brRead.ReadBoolean Then
                                'Read the sub index values
                                Dim aSubIndex(Indexes(nvIndex).SubIndexCount - 1) As Long

                                For i As Integer = 0 To UBound(aSubIndex)
                                    aSubIndex(i) = brRead.ReadInt64
                                Next

                                Indexes(nvIndex).AddItem(lID, NextObjectLocation, aSubIndex)
                            Else
                                ' Deleted records are left out of the index, but they still raise
                                ' MaxID so their IDs are not handed out again.
                                Indexes(nvIndex).MaxID = Math.Max(Indexes(nvIndex).MaxID, lID)
                            End If
                        Catch ex As Exception
                            Exit Do
                        End Try

                        Try
                            NextObjectLocation += ObjectLengths(nvIndex)


                            'Assume a corrupt file if we couldn't read past the if statement
                        Catch ex As Exception
                            Indexes(nvIndex).RemoveItem(lID)
                            Exit Do

                        End Try

                    Loop

                    'Reconcile the file version with the software version.
                    verTemplateFile.CompareTo(MLP2.Config.AssemblyVersion)
                End If

                'Write back the header
                WriteHeader()
            Catch
                ' The stream is closed before the exception is rethrown, so a failed open does not
                ' leave the file held.
                es.Close()
                Throw
            End Try
        End SyncLock

    End Sub


    ''' <summary>
    ''' The header holds the tag followed by four Int32 version parts, in the order Major, Minor,
    ''' Build, Revision, matching WriteHeader.
    ''' </summary>
    Private Sub ReadHeader()
        Dim brHeader As System.IO.BinaryReader
        Dim asAscii As New System.Text.ASCIIEncoding

        brHeader = es.CollectData(New TWData.FileLocation(0, nvFileHeaderLength))
        'Read the first bytes, and see if they match the signature
        Dim bytHeaderBuffer() As Byte
        ' The length of the tag equals its byte count because ASCII uses one byte per character.
        bytHeaderBuffer = brHeader.ReadBytes(Len(svFileTag))

        If asAscii.GetString(bytHeaderBuffer) <> svFileTag Then
            'Return the incorrect file type error
            Err.Raise(10, Me, "File could not be recognized as a valid Monelyneder Template Definition File")
        Else

            'Version Checking.
            verTemplateFile = New Version(brHeader.ReadInt32, brHeader.ReadInt32, brHeader.ReadInt32, brHeader.ReadInt32)

        End If


    End Sub

    ''' <summary>
    ''' The signature is always rewritten, and the version stored is the running assembly version
    ''' rather than the one read from the file.
    ''' </summary>
    Private Sub WriteHeader()
        Dim flLoc As New TWData.FileLocation(0, nvFileHeaderLength)
        Dim bwHeader As System.IO.BinaryWriter
        Dim asAscii As New System.Text.ASCIIEncoding
        Dim bytHeaderBuffer() As Byte

        bwHeader = es.AssignData(flLoc)

        'Write the signature
        bytHeaderBuffer = asAscii.GetBytes(svFileTag)
        bwHeader.Write(bytHeaderBuffer)

        'Write the Version Data
        bwHeader.Write(MLP2.Config.AssemblyVersion.Major)
        bwHeader.Write(MLP2.Config.AssemblyVersion.Minor)
        bwHeader.Write(MLP2.Config.AssemblyVersion.Build)
        bwHeader.Write(MLP2.Config.AssemblyVersion.Revision)

        es.FlushData(flLoc)

    End Sub

    ''' <summary>
    ''' Maps the five template types to slots 0 to 4. Any other type matches no case and returns the
    ''' Integer default, 0.
    ''' </summary>
    Private Function ObjToIndex(ByVal nvObj As MLP2.MLP2ObjectTypes) As Integer
        Select Case nvObj
            Case MLP2.MLP2ObjectTypes.Template
                ObjToIndex = 0
            Case MLP2.MLP2ObjectTypes.TemplateImage
                Return 1
            Case MLP2.MLP2ObjectTypes.TemplateLongText
                Return 2
            Case MLP2.MLP2ObjectTypes.TemplateShape
                Return 3
            Case MLP2.MLP2ObjectTypes.TemplateTextBox
                Return 4
        End Select
    End Function

    ''' <summary>
    ''' This is the inverse of ObjToIndex. Initialize uses it to create a blank instance for each
    ''' slot.
    ''' </summary>
    Private Function IndexToObj(ByVal nvIndex As Integer) As MLP2.MLP2ObjectTypes
        Select Case nvIndex
            Case 0
                Return MLP2.MLP2ObjectTypes.Template
            Case 1
                Return MLP2.MLP2ObjectTypes.TemplateImage
            Case 2
                Return MLP2.MLP2ObjectTypes.TemplateLongText
            Case 3
                Return MLP2.MLP2ObjectTypes.TemplateShape
            Case 4
                Return MLP2.MLP2ObjectTypes.TemplateTextBox
        End Select
    End Function


    ''' <summary>
    ''' Returns a blank instance with zero IDs. Only the five template types are handled, so any
    ''' other type returns Nothing.
    ''' </summary>
    Public Function CreateObjectInstance(ByVal ObjectType As MLP2.MLP2ObjectTypes) As MLP2.LoanObject

        Select Case ObjectType
            Case MLP2.MLP2ObjectTypes.Template
                Return New MLP2.Template(0, 0)

            Case MLP2.MLP2ObjectTypes.TemplateImage
                Return New MLP2.TemplateImage(0)

            Case MLP2.MLP2ObjectTypes.TemplateLongText
                Return New MLP2.TemplateLongText(0)

            Case MLP2.MLP2ObjectTypes.TemplateShape
                Return New MLP2.TemplateShape(0)

            Case MLP2.MLP2ObjectTypes.TemplateTextBox
                Return New MLP2.TemplateTextBox(0)


        End Select
    End Function


End Class
