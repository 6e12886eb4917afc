' Defines an abstract portfolio whose derived classes supply opening, closing, object reads and
' writes, deletes, searches and sorted record lists, while this base class adds shared behavior on
' top. Callers reach objects through the LoanObject property, which puts a small
' most-recently-used cache in front of the derived handleLoanObject. The protected Header feeds
' the custom field labels, the settings dialog and the Config values. SaveHeader writes Header to
' the start of the bw stream and then calls UpdateConfigData, so Config matches what was saved.
' ClearCache must run before the cache is used, because it creates the cache arrays.
Imports System.IO

Namespace MLP2
Public MustInherit Class Portfolio

#Region "Properties"
    Public MustOverride ReadOnly Property IsNetwork As Boolean
    Public MustOverride ReadOnly Property ConnectionState As ConnectionState
    Public MustOverride ReadOnly Property Permission As UserAuthorityTypes
#End Region


    ''' <summary>
    ''' Settings record shared with derived classes. SaveHeader writes it at offset 0 of bw's
    ''' stream, and CustomField and UpdateConfigData read from it.
    ''' </summary>
    Protected Header As PortfolioHeader
    Protected br As BinaryReader
    ''' <summary>
    ''' Reader and writer are left for derived classes to assign; SaveHeader uses bw directly, so it
    ''' needs bw set first.
    ''' </summary>
    Protected bw As BinaryWriter
    Public MustOverride Function CalculateLoan(ByVal LoanID As Long) As Loan

#Region "New Methods"
    Public MustOverride Sub Close()
    Public MustOverride Function Open() As Boolean
#End Region

    ''' <summary>
    ''' Derived classes fill this in; the Output property exposes it read-only.
    ''' </summary>
    Protected svOutput As String
    Public ReadOnly Property Output As String
        Get
            Output = svOutput
        End Get
    End Property

#Region "Data Read Routines"
    'Read routines

    'New handlers
    Default Public MustOverride Property handleLoanObject(ByVal ObjectID As Long, ByVal ObjectType As MLP2ObjectTypes) As LoanObject
    Public MustOverride Property Locked(ByVal ObjectID As Long, ByVal ObjectType As MLP2ObjectTypes) As Boolean
    Public MustOverride Sub DeleteObject(ByVal ObjectID As Long, ByVal ObjectType As MLP2ObjectTypes)
    Public MustOverride ReadOnly Property ConnectionString As String

#End Region

    ''' <summary>
    ''' Orders LoanObjects on several fields in turn, reading each field through the object's string
    ''' indexer; Array.Sort uses it in SortSubindexRecords.
    ''' </summary>
    Private Class LoanObjectComparer
        Implements IComparer
        Private CompareFields As String()
        Public Sub New(fields As String)
            FieldList = fields
        End Sub

        ''' <summary>
        ''' Holds the field names as an array split on "|"; reading the property joins them back
        ''' with "|".
        ''' </summary>
        Public Property FieldList As String
            Get
                FieldList = Join(CompareFields, "|")
            End Get
            Set(value As String)
                CompareFields = Split(value, "|")
            End Set
        End Property

        ''' <summary>
        ''' The first field whose values differ decides the result, and later fields are not read.
        ''' For example, with fields "A|B", if x has A=1, B=5 and y has A=1, B=3, then A ties and B
        ''' gives 5 &gt; 3, so the result is 1. If every field ties, the result is 0.
        ''' </summary>
        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Dim LoanX As LoanObject = CType(x, LoanObject)
            Dim LoanY As LoanObject = CType(y, LoanObject)

            Compare = 0
            For i As Integer = 0 To UBound(CompareFields)
                If LoanX(CompareFields(i)) > LoanY(CompareFields(i)) Then
                    Compare = 1
                    Exit For
                ElseIf LoanX(CompareFields(i)) < LoanY(CompareFields(i)) Then
                    Compare = -1
                    Exit For
                End If
            Next
        End Function
    End Class

    Public MustOverride Function FindRecords(ByVal otType As MLP2ObjectTypes, ByVal svField As String, ByVal objMatch As String) As LoanObject()

    Public MustOverride Function SortRecords(ByVal otType As MLP2ObjectTypes) As LoanObject()

    ''' <summary>
    ''' Sorts on a single field. It takes the derived class's record list, reads each record's field
    ''' value into a parallel key array, and sorts both together.
    ''' </summary>
    Public Function SortRecords(ByVal otType As MLP2ObjectTypes, ByVal svFieldName As String) As LoanObject()
        Dim Result As LoanObject() = SortRecords(otType)
        Dim SortValues(UBound(Result)) As Object
        For i As Integer = 0 To UBound(Result)
            SortValues(i) = Result(i)(svFieldName)
        Next
        ' Array.Sort with a keys array reorders Result in step with SortValues, comparing the keys
        ' with the default comparer. The values of the field must therefore be comparable with
        ' each other. The sort is not stable, so records with equal keys may come out in any
        ' order.
        Array.Sort(SortValues, Result)
        SortRecords = Result
    End Function

    Public MustOverride Function SortSubindexRecords(ByVal otType As MLP2ObjectTypes, ByVal SubIndex As Integer, ByVal SubIndexObjectID As Long) As LoanObject()

    ''' <summary>
    ''' Sorts the derived class's sub-index records on several "|"-separated fields through
    ''' LoanObjectComparer. Records that tie on every field have no guaranteed order.
    ''' </summary>
    Public Function SortSubindexRecords(otType As MLP2ObjectTypes, SubIndex As Integer, SubIndexObjectID As Long, svFieldNames As String) As LoanObject()
        Dim Return_Records As LoanObject() = SortSubindexRecords(otType, SubIndex, SubIndexObjectID)
        Dim LIC As New LoanObjectComparer(svFieldNames)
        Array.Sort(Return_Records, LIC)
        Return Return_Records
    End Function

    Public MustOverride Function GetCurrentQuickNotes(ByVal dtLastNotice As Date, ByVal dtCurrent As Date) As LoanObject()

    ''' <summary>
    ''' Returns the label stored in Header for a numbered custom field of an object type. Borrower,
    ''' Lender, ThirdParty, User and AdditionalFee take 1 to 4, while Loan, Payment and Rate take 1
    ''' and 2. Any other type or number leaves the result unassigned, so the property returns
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property CustomField(ByVal ltType As MLP2ObjectTypes, ByVal nvFieldNum As Integer) As String
        Get
            Select Case ltType
                Case MLP2ObjectTypes.Borrower
                    Select Case nvFieldNum
                        Case 1
                            CustomField = Header.CFBorrower1
                        Case 2
                            CustomField = Header.CFBorrower2
                        Case 3
                            CustomField = Header.CFBorrower3
                        Case 4
                            CustomField = Header.CFBorrower4
                    End Select
                Case MLP2ObjectTypes.Lender
                    Select Case nvFieldNum
                        Case 1
                            CustomField = Header.CFLender1
                        Case 2
                            CustomField = Header.CFLender2
                        Case 3
                            CustomField = Header.CFLender3
                        Case 4
                            CustomField = Header.CFLender4
                    End Select
                Case MLP2ObjectTypes.Loan
                    Select Case nvFieldNum
                        Case 1
                            CustomField = Header.CFLoan1
                        Case 2
                            CustomField = Header.CFLoan2
                    End Select
                Case MLP2ObjectTypes.Payment
                    Select Case nvFieldNum
                        Case 1
                            CustomField = Header.CFPayment1
                        Case 2
                            CustomField = Header.CFPayment2
                    End Select
                Case MLP2ObjectTypes.Rate
                    Select Case nvFieldNum
                        Case 1
                            CustomField = Header.CFRate1
                        Case 2
                            CustomField = Header.CFRate2
                    End Select
                Case MLP2ObjectTypes.ThirdParty
                    Select Case nvFieldNum
                        Case 1
                            CustomField = Header.CFThirdParty1
                        Case 2
                            CustomField = Header.CFThirdParty2
                        Case 3
                            CustomField = Header.CFThirdParty3
                        Case 4
                            CustomField = Header.CFThirdParty4
                    End Select
                Case MLP2ObjectTypes.User
                    Select Case nvFieldNum
                        Case 1
                            CustomField = Header.CFUser1
                        Case 2
                            CustomField = Header.CFUser2
                        Case 3
                            CustomField = Header.CFUser3
                        Case 4
                            CustomField = Header.CFUser4
                    End Select
                Case MLP2ObjectTypes.AdditionalFee
                    Select Case nvFieldNum
                        Case 1
                            CustomField = Header.CFAdditionalFee1
                        Case 2
                            CustomField = Header.CFAdditionalFee2
                        Case 3
                            CustomField = Header.CFAdditionalFee3
                        Case 4
                            CustomField = Header.CFAdditionalFee4
                    End Select
                ' Extended loan notes are numbered from 0 to 9, unlike the 1-based fields above,
                ' and they return straight from the property.
                Case MLP2ObjectTypes.ExtendedLoanNotes
                    Select Case nvFieldNum
                        Case 0
                            Return Header.LXNote0
                        Case 1
                            Return Header.LXNote1
                        Case 2
                            Return Header.LXNote2
                        Case 3
                            Return Header.LXNote3
                        Case 4
                            Return Header.LXNote4
                        Case 5
                            Return Header.LXNote5
                        Case 6
                            Return Header.LXNote6
                        Case 7
                            Return Header.LXNote7
                        Case 8
                            Return Header.LXNote8
                        Case 9
                            Return Header.LXNote9
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Copies the header's currency, rate, account numbering, timing and display settings into
    ''' Config. SaveHeader calls it after each save, so the Config values follow the saved header.
    ''' </summary>
    Public Sub UpdateConfigData()
        'Update constants
        Config.CurrencyPrecision = Header.CurrencyPrecision
        ' The header stores the currency symbol as a numeric character code, and ChrW turns it
        ' into the character.
        Config.CurrencyChar = ChrW(Header.CurrencyCode)
        Config.RatePrecision = Header.RatePrecision
        Config.AccountNumberFormatString = Header.AccountNumberFormatString
        Config.NextAccountNumber = Header.NextAccountNumber
        Config.SupportsAutonumber = Header.SupportsAutonumber
        Config.GracePeriod = Header.GracePeriod
        Config.StatementDelay = Header.StatementDelay
        Config.Metro2Enabled = Header.EnableMetro2

        ' Maps the stored code to a divisor: 0 gives 1/360, 1 gives 1/365, 2 gives 1/366, 3 gives
        ' 1/336 and 4 gives 1/365.25. For example, code 1 sets about 0.0027397. Any other code
        ' leaves Config.InterestModifier at its previous value.
        Select Case Header.InterestModifier
            Case 0
                Config.InterestModifier = 1 / 360
            Case 1
                Config.InterestModifier = 1 / 365
            Case 2
                Config.InterestModifier = 1 / 366
            Case 3
                Config.InterestModifier = 1 / 336
            Case 4
                Config.InterestModifier = 1 / 365.25
        End Select

        Config.LastNoticeTime = Header.LastNoticeTime
        Config.CompanyPreference = Header.PreferBorrowerCompany
        Config.ShowBorrowerSSN = Header.ShowBorrowerSSN
    End Sub

    ''' <summary>
    ''' Opens the settings dialog on this portfolio and its header. Only when the user confirms with
    ''' OK is the header written out and Config refreshed.
    ''' </summary>
    Public Sub ShowSettings()
        Dim frmPortfolio As New frmPortfolioSettings
        frmPortfolio.Portfolio = Me
        frmPortfolio.Header = Header
        If frmPortfolio.ShowDialog() = DialogResult.OK Then
            'Save header
            SaveHeader()
        End If
        ' The form is disposed whether or not the user confirmed.
        frmPortfolio.Dispose()
    End Sub

    ''' <summary>
    ''' Rewinds the writer to the start of the stream, because the header occupies the beginning of
    ''' the file, and then overwrites it there.
    ''' </summary>
    Protected Sub SaveHeader()
        bw.BaseStream.Seek(0, SeekOrigin.Begin)
        Header.Write(bw)
        ' Refreshes Config after writing, so settings changed in the dialog take effect without
        ' reopening the portfolio.
        UpdateConfigData()
    End Sub

    ''' <summary>
    ''' Builds an empty object of the requested type with zero IDs, for example as a blank record
    ''' before it is filled in. Any type not listed returns Nothing.
    ''' </summary>
    Public Function CreateObjectInstance(ObjectType As MLP2ObjectTypes) As LoanObject
        Select Case ObjectType
            Case MLP2ObjectTypes.AdditionalFee
                CreateObjectInstance = New AdditionalFee(0, 0)
            Case MLP2ObjectTypes.Borrower
                CreateObjectInstance = New Borrower(0, 0)
            Case MLP2ObjectTypes.CustomerContact
                CreateObjectInstance = New CustomerContact(0, 0)
            Case MLP2ObjectTypes.Lender
                CreateObjectInstance = New Lender(0, 0)
            Case MLP2ObjectTypes.Loan
                CreateObjectInstance = New Loan(0)
            Case MLP2ObjectTypes.Payment
                CreateObjectInstance = New Payment(0, 0)
            Case MLP2ObjectTypes.Rate
                CreateObjectInstance = New Rate(0, 0)
            Case MLP2ObjectTypes.Template
                CreateObjectInstance = New Template(0, 0)
            Case MLP2ObjectTypes.TemplateImage
                CreateObjectInstance = New TemplateImage(0)
            Case MLP2ObjectTypes.TemplateLongText
                CreateObjectInstance = New TemplateLongText(0)
            Case MLP2ObjectTypes.TemplateShape
                CreateObjectInstance = New TemplateShape(0)
            Case MLP2ObjectTypes.TemplateTextBox
                CreateObjectInstance = New TemplateTextBox(0)
            Case MLP2ObjectTypes.ThirdParty
                CreateObjectInstance = New ThirdParty(0, 0)
            Case MLP2ObjectTypes.User
                CreateObjectInstance = New User(0, 0)
            Case MLP2ObjectTypes.RegularPayment
                CreateObjectInstance = New RegularPayment(0, 0)
            Case MLP2ObjectTypes.LenderAssociation
                CreateObjectInstance = New LenderAssociation1(0, 0)
            Case MLP2ObjectTypes.LenderAssociation2
                CreateObjectInstance = New LenderAssociation2(0, 0)
            Case MLP2ObjectTypes.CheckImage
                CreateObjectInstance = New CheckImage
            Case MLP2ObjectTypes.DocLetterImage
                CreateObjectInstance = New DocLetterImage
            Case MLP2ObjectTypes.DocLandscapeImage
                CreateObjectInstance = New DocLandscapeImage
            Case MLP2ObjectTypes.DocLegal13Image
                CreateObjectInstance = New DocLegal13Image
            Case MLP2ObjectTypes.DocLegal14Image
                CreateObjectInstance = New DocLegal14Image
            Case MLP2ObjectTypes.QuickNote
                CreateObjectInstance = New QuickNote
            Case MLP2ObjectTypes.ExtendedLoanNotes
                CreateObjectInstance = New ExtendedLoanNotes(0, 0)
            Case MLP2ObjectTypes.LateFee
                CreateObjectInstance = New LateFee(0, 0)
        End Select
    End Function

    ReadOnly Property phHeader() As PortfolioHeader
        Get
            phHeader = Header
        End Get
    End Property

    ''' <summary>
    ''' Cached access to objects. With bUseCache, a cache hit is returned and moved to the front of
    ''' the cache; on a miss, the object is fetched through handleLoanObject and added at the front.
    ''' The setter writes through handleLoanObject and then updates the cache entry keyed by the
    ''' value's own ObjectID, not by the ObjectID argument.
    ''' </summary>
    Public Overloads Property LoanObject(ByVal ObjectID As Long, ByVal ObjectType As MLP2ObjectTypes, Optional bUseCache As Boolean = True) As LoanObject
        Get
            If bUseCache Then
                '1. Check and see if the object is loaded
                LoanObject = GetObj(ObjectID, ObjectType)
                '2. If the object is not cached or in the right state, retrieve it try to cache it
                If IsNothing(LoanObject) Then
                    LoanObject = handleLoanObject(ObjectID, ObjectType)
                    AddObj(ObjectID, ObjectType, LoanObject)
                End If
            Else
                ' Bypassing the cache still fetches fresh data, and it adds that data as a new
                ' front entry even if an entry for the same ID and type already exists. GetObj
                ' finds the front entry first, so later reads see this fresh copy.
                LoanObject = handleLoanObject(ObjectID, ObjectType)
                AddObj(ObjectID, ObjectType, LoanObject)
            End If
        End Get
        Set(Value As LoanObject)
            handleLoanObject(ObjectID, ObjectType) = Value
            ' A cached copy read earlier would otherwise be served stale after this write.
            SetObj(Value.ObjectID, ObjectType, Value)
        End Set
    End Property

#Region "Object Cache"
    ''' <summary>
    ''' Three parallel arrays form one cache: slot i holds an ID, its object type and the object.
    ''' Slot 0 is the most recently used and slot CacheSize is the least recently used.
    ''' </summary>
    Private CacheSize As Integer
    Private cacheID() As Long
    Private cacheType() As MLP2ObjectTypes
    Private cacheObjects() As LoanObject

    ''' <summary>
    ''' ReDim with an upper bound of CacheSize gives CacheSize + 1 slots. For example, a
    ''' Config.CacheSize of 3 gives slots 0 to 3. Calling this also drops every cached object.
    ''' </summary>
    Public Sub ClearCache()
        CacheSize = Config.CacheSize
        ReDim cacheID(CacheSize)
        ReDim cacheType(CacheSize)
        ReDim cacheObjects(CacheSize)
    End Sub

    ''' <summary>
    ''' Finds an entry matching both the ID and the type. Array.IndexOf only matches IDs, so the
    ''' loop keeps searching past entries whose ID matches but whose type does not. A hit is moved
    ''' to the front; a miss returns Nothing.
    ''' </summary>
    Private Function GetObj(ObjectID As Long, objType As MLP2ObjectTypes) As LoanObject
        Dim index As Integer
        GetObj = Nothing
        index = Array.IndexOf(cacheID, ObjectID)
        While index >= 0
            If cacheType(index) = objType Then
                GetObj = cacheObjects(index)
                MoveObj(index)
                Exit While
            End If
            ' Starting after the current index finds the next slot with the same ID. When no slot
            ' is left, IndexOf returns -1 and the loop ends.
            index = Array.IndexOf(cacheID, ObjectID, index + 1)
        End While
        Return GetObj
    End Function

    ''' <summary>
    ''' Replaces a matching entry in place without changing its position. If no entry matches, the
    ''' value is added at the front.
    ''' </summary>
    Protected Sub SetObj(ObjectID As Long, objType As MLP2ObjectTypes, Value As LoanObject)
        Dim index As Integer
        index = Array.IndexOf(cacheID, ObjectID)
        While index >= 0
            If cacheType(index) = objType Then
                cacheObjects(index) = Value
                Exit While
            End If
            index = Array.IndexOf(cacheID, ObjectID, index + 1)
        End While
        ' The loop ends with index at -1 only when no slot matched, because a match exits with
        ' index at 0 or above.
        If index < 0 Then AddObj(ObjectID, objType, Value)
    End Sub

    ''' <summary>
    ''' Moves one entry to slot 0 and shifts the entries in front of it back by one, so the order of
    ''' the other entries is kept. For example, [A, B, C] with C hit at index 2 becomes [C, A, B].
    ''' An index of 0 leaves the cache as it is.
    ''' </summary>
    Private Sub MoveObj(index As Integer)
        Dim lngID As Long = cacheID(index)
        Dim objType As MLP2ObjectTypes = cacheType(index)
        Dim Obj As LoanObject = cacheObjects(index)
        For i As Integer = index - 1 To 0 Step -1
            cacheID(i + 1) = cacheID(i)
            cacheType(i + 1) = cacheType(i)
            cacheObjects(i + 1) = cacheObjects(i)
        Next
        cacheID(0) = lngID
        cacheType(0) = objType
        cacheObjects(0) = Obj
    End Sub

    ''' <summary>
    ''' Shifts every slot back by one and puts the new entry at slot 0, so the entry in the last
    ''' slot (CacheSize) is dropped. For example, with slots [A, B, C, D], adding E gives [E, A, B,
    ''' C] and D is evicted.
    ''' </summary>
    Private Sub AddObj(ObjectID As Long, objType As MLP2ObjectTypes, Value As LoanObject)
        For i As Integer = CacheSize - 1 To 0 Step -1
            cacheID(i + 1) = cacheID(i)
            cacheType(i + 1) = cacheType(i)
            cacheObjects(i + 1) = cacheObjects(i)
        Next
        cacheID(0) = ObjectID
        cacheType(0) = objType
        cacheObjects(0) = Value
    End Sub
#End Region
End Class
End Namespace
