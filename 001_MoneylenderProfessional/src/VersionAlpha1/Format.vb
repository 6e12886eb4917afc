Option Explicit On
Imports System.Text

Namespace VersionAlpha1

    ''' <summary>
    ''' Keeps the portfolio-wide settings and the custom-field labels, and moves them to and from a
    ''' binary stream in one fixed field order; Read and Write must list the fields in the same
    ''' order and widths, or every later field is read at the wrong position.
    ''' </summary>
    Public Class PortfolioHeader
        Public Const CompanyTag As String = "DranoVio"

        ''' <summary>
        ''' CurrentVersion, MaxLogins and ShowClosed are not part of the stream written by Write, so
        ''' a Read leaves them with whatever value InitializeValues or callers gave them.
        ''' </summary>
        Public CurrentVersion As String
        Public PortNumber As Integer
        Public NetworkAutoPublish As Boolean
        Public AllowAnonymousAccess As Boolean
        ''' <summary>
        ''' Stored as a single byte: Write casts it with CByte and Read assigns the raw byte back,
        ''' so its values must fit in 0 to 255.
        ''' </summary>
        Public AnonymousPermission As UserAuthorityTypes
        Public MaxLogins As Integer

        Public RatePrecision As Integer
        Public CurrencyPrecision As Integer
        Public CurrencyCode As Integer
        Public SupportsAutonumber As Boolean
        Public NextAccountNumber As Integer
        Public AccountNumberFormatString As String

        Public EnableMetro2 As Boolean
        Public ReportSecondaryBorrowers As Boolean

        ''' <summary>
        ''' Each custom-field label below takes a fixed 25-byte ASCII slot in the stream; longer
        ''' labels are cut to 25 characters on write, and the trailing NUL padding is trimmed on
        ''' read.
        ''' </summary>
        Public CFBorrower1 As String
        Public CFBorrower2 As String
        Public CFBorrower3 As String
        Public CFBorrower4 As String

        Public CFLender1 As String
        Public CFLender2 As String
        Public CFLender3 As String
        Public CFLender4 As String

        Public CFLoan1 As String
        Public CFLoan2 As String

        Public CFPayment1 As String
        Public CFPayment2 As String

        Public CFRate1 As String
        Public CFRate2 As String

        Public CFAdditionalFee1 As String
        Public CFAdditionalFee2 As String
        Public CFAdditionalFee3 As String
        Public CFAdditionalFee4 As String

        Public CFThirdParty1 As String
        Public CFThirdParty2 As String
        Public CFThirdParty3 As String
        Public CFThirdParty4 As String

        Public CFUser1 As String
        Public CFUser2 As String
        Public CFUser3 As String
        Public CFUser4 As String

        Public CFCustomerContact1 As String
        Public CFCustomerContact2 As String
        Public CFCustomerContact3 As String
        Public CFCustomerContact4 As String

        Public CFLoanCategory1 As String
        Public CFLoanCategory2 As String
        Public CFLoanCategory3 As String
        Public CFLoanCategory4 As String

        Public CFTemplate1 As String
        Public CFTemplate2 As String
        Public CFTemplate3 As String
        Public CFTemplate4 As String

        ''' <summary>
        ''' The 15 here is repeated in InitializeValues, which the constructor calls, so both places
        ''' must change together.
        ''' </summary>
        Public GracePeriod As Integer = 15
        Public AccrualMethod As Boolean = True
        Public InterestModifier As Byte
        Public ShowClosed As Boolean

        Public Sub New()
            InitializeValues()
        End Sub

        ''' <summary>
        ''' Restores defaults for every field except AllowAnonymousAccess, AnonymousPermission,
        ''' NetworkAutoPublish, MaxLogins, ShowClosed, EnableMetro2 and ReportSecondaryBorrowers,
        ''' which it leaves untouched; ResetAfterBadRead clears most of those separately.
        ''' </summary>
        Public Sub InitializeValues()
            ' FormatNumber with 4 gives four decimal places, so a version of 2.5 becomes "2.5000",
            ' with grouping and decimal separator taken from the current regional settings.
            CurrentVersion = FormatNumber(Config.ActivationVersion, 4)
            RatePrecision = 3
            CurrencyPrecision = 2
            CurrencyCode = 36
            SupportsAutonumber = False
            NextAccountNumber = 0
            PortNumber = 18000
            ' As a numeric format string, eight zeros pad a number to eight digits, so 42 formats
            ' as 00000042.
            AccountNumberFormatString = "00000000"

            CFBorrower1 = "Custom1"
            CFBorrower2 = "Custom2"
            CFBorrower3 = "Custom3"
            CFBorrower4 = "Custom4"

            CFLender1 = "Custom1"
            CFLender2 = "Custom2"
            CFLender3 = "Custom3"
            CFLender4 = "Custom4"

            CFLoan1 = "Custom1"
            CFLoan2 = "Custom2"

            CFPayment1 = "Custom1"
            CFPayment2 = "Custom2"

            CFRate1 = "Custom1"
            CFRate2 = "Custom2"

            CFAdditionalFee1 = "Custom1"
            CFAdditionalFee2 = "Custom2"
            CFAdditionalFee3 = "Custom3"
            CFAdditionalFee4 = "Custom4"

            CFThirdParty1 = "Custom1"
            CFThirdParty2 = "Custom2"
            CFThirdParty3 = "Custom3"
            CFThirdParty4 = "Custom4"

            CFUser1 = "Custom1"
            CFUser2 = "Custom2"
            CFUser3 = "Custom3"
            CFUser4 = "Custom4"

            CFCustomerContact1 = "Custom1"
            CFCustomerContact2 = "Custom2"
            CFCustomerContact3 = "Custom3"
            CFCustomerContact4 = "Custom4"

            CFLoanCategory1 = "Custom1"
            CFLoanCategory2 = "Custom2"
            CFLoanCategory3 = "Custom3"
            CFLoanCategory4 = "Custom4"

            CFTemplate1 = "Custom1"
            CFTemplate2 = "Custom2"
            CFTemplate3 = "Custom3"
            CFTemplate4 = "Custom4"

            GracePeriod = 15
            AccrualMethod = True
            InterestModifier = 1
        End Sub

        ''' <summary>
        ''' Set only by Read: False before any Read, True once the leading marker matches, and back
        ''' to False if the trailing marker is wrong or any field read throws.
        ''' </summary>
        Private bValid As Boolean
        Public ReadOnly Property FileValid() As Boolean
            Get
                Return bValid
            End Get
        End Property

        ''' <summary>
        ''' Expects exactly the layout Write produces: a 13-byte marker, the scalar settings, 38
        ''' label slots of 25 bytes each (950 bytes), the remaining flags and numbers, then the
        ''' marker again.
        ''' </summary>
        Public Sub Read(ByVal br As System.IO.BinaryReader)
            bValid = False
            Dim ascii As New ASCIIEncoding

            ' Len of the marker is 13, so exactly 13 bytes are compared; a short or foreign stream
            ' fails here, and the method returns with every field left as it was.
            If ascii.GetString(br.ReadBytes(Len("MLP2_DranoVio"))) = "MLP2_DranoVio" Then bValid = True
            If Not bValid Then Exit Sub

            ' Any exception from a truncated or malformed stream lands in the Catch, so callers
            ' see FileValid False instead of an exception, and fields read before the failure are
            ' overwritten by the reset.
            Try
                RatePrecision = br.ReadInt32
                CurrencyPrecision = br.ReadInt32
                CurrencyCode = br.ReadInt32
                SupportsAutonumber = br.ReadBoolean
                NextAccountNumber = br.ReadInt32
                ' ReadString expects the length-prefixed form that BinaryWriter.Write(String)
                ' emits, which is how Write stores this value.
                AccountNumberFormatString = br.ReadString
                AllowAnonymousAccess = br.ReadBoolean
                AnonymousPermission = br.ReadByte
                NetworkAutoPublish = br.ReadBoolean
                PortNumber = br.ReadInt32
                ' These two values go straight into the shared Config rather than into this
                ' object, and ResetAfterBadRead does not restore them, so a read that fails later
                ' still leaves them changed.
                Moneylender_Professional.MLP2.Config.AutoBackupSchedule = br.ReadByte
                Moneylender_Professional.MLP2.Config.AutoBackupFile = br.ReadString

                ' Each label is read as 25 raw bytes; "Custom1" was written as 7 characters plus
                ' 18 zero bytes, and TrimEnd(ChrW(0)) strips those zeros back to "Custom1".
                CFBorrower1 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFBorrower2 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFBorrower3 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFBorrower4 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))

                CFLender1 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFLender2 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFLender3 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFLender4 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))

                CFLoan1 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFLoan2 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))

                CFPayment1 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFPayment2 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))

                CFRate1 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFRate2 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))

                CFAdditionalFee1 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFAdditionalFee2 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFAdditionalFee3 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFAdditionalFee4 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))

                CFThirdParty1 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFThirdParty2 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFThirdParty3 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFThirdParty4 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))

                CFUser1 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFUser2 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFUser3 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFUser4 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))

                CFCustomerContact1 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFCustomerContact2 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFCustomerContact3 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFCustomerContact4 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))

                CFLoanCategory1 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFLoanCategory2 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFLoanCategory3 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFLoanCategory4 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))

                CFTemplate1 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFTemplate2 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFTemplate3 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))
                CFTemplate4 = ascii.GetString(br.ReadBytes(25)).TrimEnd(ChrW(0))

                EnableMetro2 = br.ReadBoolean
                ReportSecondaryBorrowers = br.ReadBoolean

                GracePeriod = br.ReadInt32
                AccrualMethod = br.ReadBoolean
                InterestModifier = br.ReadByte

                ' The trailing copy of the marker confirms the block was read with the expected
                ' field count and widths; if it does not match, every value just read is
                ' discarded.
                If Not ascii.GetString(br.ReadBytes(Len("MLP2_DranoVio"))) = "MLP2_DranoVio" Then
                    ResetAfterBadRead()
                End If
            Catch ex As Exception
                ResetAfterBadRead()
            End Try
        End Sub

        ''' <summary>
        ''' Marks the header invalid and restores defaults, also turning off the anonymous-access,
        ''' auto-publish and reporting flags that InitializeValues does not touch.
        ''' </summary>
        Private Sub ResetAfterBadRead()
            bValid = False
            InitializeValues()
            AllowAnonymousAccess = False
            ' Assigning Nothing to an enum gives its zero value.
            AnonymousPermission = Nothing
            NetworkAutoPublish = False
            EnableMetro2 = False
            ReportSecondaryBorrowers = False
        End Sub

        ''' <summary>
        ''' Writes the mirror image of Read; any field added here must be added to Read at the same
        ''' position, between the two markers.
        ''' </summary>
        Public Sub Write(ByVal bw As System.IO.BinaryWriter)
            Dim ascii As New ASCIIEncoding

            ' GetBytes yields the raw 13 bytes with no length prefix, which is what the
            ' fixed-length ReadBytes in Read expects.
            bw.Write(ascii.GetBytes("MLP2_DranoVio"))

            bw.Write(RatePrecision)
            bw.Write(CurrencyPrecision)
            bw.Write(CurrencyCode)
            bw.Write(SupportsAutonumber)
            bw.Write(NextAccountNumber)
            bw.Write(AccountNumberFormatString)
            bw.Write(AllowAnonymousAccess)
            bw.Write(CByte(AnonymousPermission))
            bw.Write(NetworkAutoPublish)
            bw.Write(PortNumber)
            ' Writes the shared Config backup settings, not fields of this object, at the position
            ' where Read restores them.
            bw.Write(CByte(Moneylender_Professional.MLP2.Config.AutoBackupSchedule))
            bw.Write(Moneylender_Professional.MLP2.Config.AutoBackupFile)

            Dim BBytes(25 - 1) As Byte
            ' A fresh zero-filled array for each label means a short label is padded with NULs
            ' instead of keeping bytes left over from the previous, longer label.
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ' Math.Min caps the copy at 25 characters, so a 30-character label loses its last 5;
            ' ASCIIEncoding writes non-ASCII characters as question marks.
            ascii.GetBytes(CFBorrower1, 0, Math.Min(25, Len(CFBorrower1)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFBorrower2, 0, Math.Min(25, Len(CFBorrower2)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFBorrower3, 0, Math.Min(25, Len(CFBorrower3)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFBorrower4, 0, Math.Min(25, Len(CFBorrower4)), BBytes, 0)
            bw.Write(BBytes)


            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFLender1, 0, Math.Min(25, Len(CFLender1)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFLender2, 0, Math.Min(25, Len(CFLender2)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFLender3, 0, Math.Min(25, Len(CFLender3)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFLender4, 0, Math.Min(25, Len(CFLender4)), BBytes, 0)
            bw.Write(BBytes)


            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFLoan1, 0, Math.Min(25, Len(CFLoan1)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFLoan2, 0, Math.Min(25, Len(CFLoan2)), BBytes, 0)
            bw.Write(BBytes)


            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFPayment1, 0, Math.Min(25, Len(CFPayment1)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFPayment2, 0, Math.Min(25, Len(CFPayment2)), BBytes, 0)
            bw.Write(BBytes)


            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFRate1, 0, Math.Min(25, Len(CFRate1)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFRate2, 0, Math.Min(25, Len(CFRate2)), BBytes, 0)
            bw.Write(BBytes)


            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFAdditionalFee1, 0, Math.Min(25, Len(CFAdditionalFee1)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFAdditionalFee2, 0, Math.Min(25, Len(CFAdditionalFee2)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFAdditionalFee3, 0, Math.Min(25, Len(CFAdditionalFee3)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFAdditionalFee4, 0, Math.Min(25, Len(CFAdditionalFee4)), BBytes, 0)
            bw.Write(BBytes)


            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFThirdParty1, 0, Math.Min(25, Len(CFThirdParty1)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFThirdParty2, 0, Math.Min(25, Len(CFThirdParty2)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFThirdParty3, 0, Math.Min(25, Len(CFThirdParty3)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFThirdParty4, 0, Math.Min(25, Len(CFThirdParty4)), BBytes, 0)
            bw.Write(BBytes)


            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFUser1, 0, Math.Min(25, Len(CFUser1)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFUser2, 0, Math.Min(25, Len(CFUser2)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFUser3, 0, Math.Min(25, Len(CFUser3)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFUser4, 0, Math.Min(25, Len(CFUser4)), BBytes, 0)
            bw.Write(BBytes)


            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFCustomerContact1, 0, Math.Min(25, Len(CFCustomerContact1)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFCustomerContact2, 0, Math.Min(25, Len(CFCustomerContact2)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFCustomerContact3, 0, Math.Min(25, Len(CFCustomerContact3)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFCustomerContact4, 0, Math.Min(25, Len(CFCustomerContact4)), BBytes, 0)
            bw.Write(BBytes)


            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFLoanCategory1, 0, Math.Min(25, Len(CFLoanCategory1)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFLoanCategory2, 0, Math.Min(25, Len(CFLoanCategory2)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFLoanCategory3, 0, Math.Min(25, Len(CFLoanCategory3)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFLoanCategory4, 0, Math.Min(25, Len(CFLoanCategory4)), BBytes, 0)
            bw.Write(BBytes)


            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFTemplate1, 0, Math.Min(25, Len(CFTemplate1)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFTemplate2, 0, Math.Min(25, Len(CFTemplate2)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFTemplate3, 0, Math.Min(25, Len(CFTemplate3)), BBytes, 0)
            bw.Write(BBytes)
            BBytes = Array.CreateInstance(GetType(Byte), 25)
            ascii.GetBytes(CFTemplate4, 0, Math.Min(25, Len(CFTemplate4)), BBytes, 0)
            bw.Write(BBytes)

            bw.Write(EnableMetro2)
            bw.Write(ReportSecondaryBorrowers)

            bw.Write(GracePeriod)
            bw.Write(AccrualMethod)
            bw.Write(InterestModifier)

            ' Closing marker; Read checks it to detect a layout mismatch.
            bw.Write(ascii.GetBytes("MLP2_DranoVio"))
        End Sub
        Private Function BytesString(ByVal br As System.IO.BinaryReader, ByVal count As Integer) As String
            Dim b(count - 1) As Byte
            b.Initialize()
            br.ReadBytes(25)
        End Function
    End Class

    ''' <summary>
    ''' Maps object IDs to stream offsets through parallel arrays indexed by position: ObjectID,
    ''' ObjectOffset and ObjectLockState are kept the same length, and each inner array of
    ''' SubIndexes holds one extra Int64 per entry at the same position.
    ''' </summary>
    Public Class IndexList
        Private p As Collection

        ''' <summary>
        ''' Declared with upper bound -1, so each starts as an empty array and GetUpperBound(0)
        ''' returns -1 until the first AddItem.
        ''' </summary>
        Public ObjectID(-1) As Int64
        Public ObjectOffset(-1) As Int64
        Public ObjectLockState(-1) As Boolean
        ''' <summary>
        ''' A running maximum of the IDs seen by AddItem and Read; RemoveItem never lowers it.
        ''' </summary>
        Public MaxID As Int64 = 0
        Public ObjectLength As Int64 = 0

        ''' <summary>
        ''' Jagged array: the outer index selects a sub-index column (0-based here, 1-based in the
        ''' public properties), and the inner index is the entry position shared with ObjectID.
        ''' </summary>
        Private SubIndexes(-1)() As Int64

        ''' <summary>
        ''' Appends one entry at the end; SubValues needs at least SubIndexCount values, one per
        ''' column in column order, and is not read when no columns exist. A duplicate ID is stored
        ''' again, and the ID lookups then find only the first copy.
        ''' </summary>
        Public Sub AddItem(ByVal ID As Int64, ByVal Offset As Int64, ByVal SubValues() As Int64)
            Dim SiIndex As Int64 = ObjectID.GetUpperBound(0) + 1

            ' ReDim Preserve copies each array into a new one a slot longer, so appending n items
            ' costs work that grows with n squared.
            ReDim Preserve ObjectID(SiIndex)
            ReDim Preserve ObjectOffset(SiIndex)
            ReDim Preserve ObjectLockState(SiIndex)

            ObjectID(SiIndex) = ID
            ObjectOffset(SiIndex) = Offset
            ObjectLockState(SiIndex) = False

            MaxID = Math.Max(MaxID, ID)

            If SubIndexes.GetUpperBound(0) >= 0 Then
                For lp As Integer = 0 To SubIndexes.GetUpperBound(0)
                    ReDim Preserve SubIndexes(lp)(SiIndex)
                    SubIndexes(lp)(SiIndex) = SubValues(lp)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Linear search by ID that returns the stored offset, or -1 when the ID is absent; with
        ''' IDs {5, 9} and offsets {100, 240}, list(9) gives 240 and list(7) gives -1.
        ''' </summary>
        Default Public ReadOnly Property GetOffset(ByVal ID As Int64) As Int64
            Get
                Dim i As Int64 = Array.IndexOf(ObjectID, ID)
                If i >= 0 Then
                    Return ObjectOffset(i)
                Else
                    Return -1
                End If
            End Get
        End Property
        ''' <summary>
        ''' Lock flags live only in memory: Write does not store them and Read resets each to False;
        ''' the getter returns False for an unknown ID, and setting the flag for one does nothing.
        ''' </summary>
        Public Property LockState(ByVal ID As Int64) As Boolean
            Get
                Dim i As Int64 = Array.IndexOf(ObjectID, ID)
                If i >= 0 Then
                    Return ObjectLockState(i)
                Else
                    Return False
                End If
            End Get
            Set(ByVal Value As Boolean)
                Dim i As Int64 = Array.IndexOf(ObjectID, ID)
                If i >= 0 Then
                    ObjectLockState(i) = Value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Layout: Int32 upper bound of the entries, Int32 upper bound of the columns, then each ID
        ''' and offset as an Int64 pair, then each column in full. Two entries with one column take
        ''' 4+4+2*16+2*8 = 56 bytes; an empty list writes -1 as its first value and skips the loops.
        ''' </summary>
        Public Sub Write(ByVal bw As System.IO.BinaryWriter)
            Dim lp As Integer
            ' GetUpperBound returns Integer, so both bounds are written as four-byte values,
            ' matching ReadInt32 in Read.
            bw.Write(ObjectID.GetUpperBound(0))
            bw.Write(SubIndexes.GetUpperBound(0))
            For lp = 0 To ObjectID.GetUpperBound(0)
                bw.Write(ObjectID(lp))
                bw.Write(ObjectOffset(lp))
            Next
            For lp = 0 To SubIndexes.GetUpperBound(0)
                Dim sp As Integer
                For sp = 0 To ObjectID.GetUpperBound(0)
                    bw.Write(SubIndexes(lp)(sp))
                Next
            Next
        End Sub
        ''' <summary>
        ''' Replaces the contents with the stream's entries; the upper bounds come first so every
        ''' array can be sized before the values arrive. MaxID is compared against its current value
        ''' rather than reset, so it never drops below what this instance already had.
        ''' </summary>
        Public Sub Read(ByVal br As System.IO.BinaryReader)
            Dim lp As Integer
            Dim UB1 As Integer = br.ReadInt32
            Dim UB2 As Integer = br.ReadInt32
            ReDim Preserve ObjectID(UB1)
            ReDim Preserve ObjectOffset(UB1)
            ReDim Preserve ObjectLockState(UB1)
            For lp = 0 To UB1
                ObjectID(lp) = br.ReadInt64
                ObjectOffset(lp) = br.ReadInt64
                ObjectLockState(lp) = False
                MaxID = Math.Max(MaxID, ObjectID(lp))
            Next
            ' The column count comes from the stream and replaces any count set earlier through
            ' SubIndexCount.
            ReDim SubIndexes(UB2)
            For lp = 0 To UB2
                ReDim SubIndexes(lp)(UB1)
                For sp As Integer = 0 To UB1
                    SubIndexes(lp)(sp) = br.ReadInt64
                Next
            Next
        End Sub
        ''' <summary>
        ''' Upper bound, not count: -1 when empty, so loops run from 0 to this value.
        ''' </summary>
        Public ReadOnly Property GetUpperBound As Int64
            Get
                Return UBound(ObjectID)
            End Get
        End Property
        ''' <summary>
        ''' Looks up by position rather than by ID, for walking entries 0 to GetUpperBound.
        ''' </summary>
        Public ReadOnly Property OffsetByIndex(ByVal nvIndex As Int64) As Int64
            Get
                Return ObjectOffset(nvIndex)
            End Get
        End Property

        ''' <summary>
        ''' nvSubIndex is 1-based, so column 1 is SubIndexes(0); the getter returns 0 for an unknown
        ''' ID.
        ''' </summary>
        Public Property SubIndex(ByVal nvSubIndex As Integer, ByVal ID As Int64) As Int64
            Get
                Dim i As Int64 = Array.IndexOf(ObjectID, ID)
                If i >= 0 Then
                    Return SubIndexes(nvSubIndex - 1)(i)
                Else
                    Return 0
                End If
            End Get
            Set(ByVal Value As Int64)
                Dim i As Int64 = Array.IndexOf(ObjectID, ID)
                SubIndexes(nvSubIndex - 1)(i) = Value
            End Set
        End Property
        ''' <summary>
        ''' Returns a two-row array with one column per match: row 0 holds the ID and row 1 the
        ''' offset. Matches grow the second dimension because ReDim Preserve can only resize the
        ''' last one. With no match, the result has upper bound -1 in dimension 2.
        ''' </summary>
        Public ReadOnly Property ReverseSubIndexToIDs(ByVal nvSubIndex As Integer, ByVal nvValue As Int64) As Int64(,)
            Get
                Dim Arr(1, -1) As Int64
                For lp As Integer = 0 To SubIndexes(nvSubIndex - 1).GetUpperBound(0)
                    If SubIndexes(nvSubIndex - 1)(lp) = nvValue Then
                        ' Grows by one column per match, so UBound(Arr, 2) is then the index of
                        ' the column being filled.
                        ReDim Preserve Arr(1, UBound(Arr, 2) + 1)
                        Arr(0, UBound(Arr, 2)) = ObjectID(lp)
                        Arr(1, UBound(Arr, 2)) = ObjectOffset(lp)
                    End If
                Next
                Return Arr
            End Get
        End Property

        ''' <summary>
        ''' Setting it replaces every column with an empty one. Columns stay aligned with ObjectID
        ''' only if it is set before the first AddItem, while all arrays are empty.
        ''' </summary>
        Public Property SubIndexCount As Integer
            Get
                Return SubIndexes.GetUpperBound(0) + 1
            End Get
            Set(ByVal Value As Integer)
                ReDim SubIndexes(Value - 1)
                For lp As Integer = 0 To Value - 1
                    ReDim SubIndexes(lp)(-1)
                Next
            End Set
        End Property

        ''' <summary>
        ''' Removes the entry at the ID's position from each parallel array. ObjectID is shrunk last
        ''' because ChangeArray sizes every new array from ObjectID's current upper bound.
        ''' </summary>
        Public Sub RemoveItem(ByVal ID As Int64)
            Dim FindPos As Int64 = Array.IndexOf(Me.ObjectID, ID)
            ChangeArray(Me.ObjectOffset, FindPos)
            ChangeArray(Me.ObjectLockState, FindPos)
            Dim sp As Integer
            For sp = 0 To SubIndexes.GetUpperBound(0)
                ChangeArray(SubIndexes(sp), FindPos)
            Next
            ChangeArray(Me.ObjectID, FindPos)
        End Sub
        ''' <summary>
        ''' Builds an array one shorter, copying pos items before the removed slot and ub - pos
        ''' items after it. With {5, 9, 12} and pos 1, ub is 2: the first copy takes 5 and the
        ''' second takes 12, giving {5, 12}.
        ''' </summary>
        Private Sub ChangeArray(ByRef arr() As Int64, ByVal pos As Integer)
            Dim ub As Integer = ObjectID.GetUpperBound(0)
            Dim NewArr(ub - 1) As Int64
            Array.Copy(arr, NewArr, pos)
            Array.Copy(arr, pos + 1, NewArr, pos, ub - pos)
            arr = NewArr
        End Sub
        ''' <summary>
        ''' Boolean twin of the Int64 overload, used for the lock flags, with the same reliance on
        ''' ObjectID's length.
        ''' </summary>
        Private Sub ChangeArray(ByRef arr() As Boolean, ByVal pos As Integer)
            Dim ub As Integer = ObjectID.GetUpperBound(0)
            Dim NewArr(ub - 1) As Boolean
            Array.Copy(arr, NewArr, pos)
            Array.Copy(arr, pos + 1, NewArr, pos, ub - pos)
            arr = NewArr
        End Sub
    End Class

End Namespace
