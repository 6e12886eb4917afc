' Holds the portfolio-wide settings kept at the head of a portfolio file and moves them to and
' from a binary stream. InitializeValues supplies defaults and is called by the constructor, by
' Read when a mid-stream marker does not match, and by Read's exception handler. Write emits a
' fixed sequence: a 13-byte ASCII marker, settings, fixed 25-byte label slots, the running
' assembly's version between two more markers, then every later field unconditionally. Read walks
' the same sequence but uses the stored version to decide whether each later block exists, so
' older files load with current values for absent fields. FileValid exposes the outcome.
Imports System.IO, System.Text
Imports Moneylender_Professional.MLP2

Namespace MLP2
Public Class PortfolioHeader

    ''' <summary>
    ''' Its text matches the tail of the marker, but Read and Write spell the marker out in full and
    ''' do not use this constant.
    ''' </summary>
    Public Const CompanyTag As String = "DranoVio"

    ''' <summary>
    ''' Set from Config.ActivationVersion in InitializeValues; it is not part of the layout that
    ''' Read and Write move.
    ''' </summary>
    Public CurrentVersion As String                  'Version of program that created this database
    Public PortNumber As Integer                     'Aware of each other if on same port number
    Public NetworkAutoPublish As Boolean             'Automatically send updates to other instances on this computer without prompting user
    Public AllowAnonymousAccess As Boolean                                       'Allow access for clients who do not supply a valid user key
    ''' <summary>
    ''' Stored as a single byte, so its enum values must fit in 0 to 255 to survive a write and
    ''' read.
    ''' </summary>
    Public AnonymousPermission As UserAuthorityTypes 'Permissions for anonymous socket data
    Public MaxLogins As Integer

    Public RatePrecision As Integer                                             'Default values for new portfolios  
    Public CurrencyPrecision As Integer                                         'No longer just default, cannot be changed later (too much interdependency)
    Public CurrencyCode As Integer                                              'Currency code that will be displayed: 36 for Dollars
    Public SupportsAutonumber As Boolean                                        'Does the database supports an auto-number field
    Public NextAccountNumber As Integer                                         'Where the next account number comes from
    ''' <summary>
    ''' Stored as a length-prefixed string, so unlike the label fields it has no 25-character limit.
    ''' </summary>
    Public AccountNumberFormatString As String
    Public EnableMetro2 As Boolean                                              'Whether to enable Metro2 data
    Public ReportSecondaryBorrowers As Boolean                                  'Whether coborrowers are neglected or reported
    Public PreferBorrowerCompany As Boolean                                     'Borrower.Company field assumed to be name of borrower for these database reports

    ''' <summary>
    ''' Each label occupies a fixed 25-byte ASCII slot: Write truncates longer text to 25 characters
    ''' and zero-pads shorter text, and Read stops at the first zero byte. Characters outside ASCII
    ''' are written as '?' by ASCIIEncoding.
    ''' </summary>
    Public CFBorrower1, CFBorrower2, CFBorrower3, CFBorrower4 As String
    Public CFLender1, CFLender2, CFLender3, CFLender4 As String
    Public CFLoan1, CFLoan2 As String
    Public CFPayment1, CFPayment2 As String
    Public CFRate1, CFRate2 As String
    Public CFAdditionalFee1, CFAdditionalFee2, CFAdditionalFee3, CFAdditionalFee4 As String
    Public CFThirdParty1, CFThirdParty2, CFThirdParty3, CFThirdParty4 As String
    Public CFUser1, CFUser2, CFUser3, CFUser4 As String
    Public CFCustomerContact1, CFCustomerContact2, CFCustomerContact3, CFCustomerContact4 As String
    Public CFLoanCategory1, CFLoanCategory2, CFLoanCategory3, CFLoanCategory4 As String
    Public CFTemplate1, CFTemplate2, CFTemplate3, CFTemplate4 As String

    ''' <summary>
    ''' Same 25-byte slot format as the CF labels, written through CustomLabel.
    ''' </summary>
    Public LXNote0, LXNote1, LXNote2, LXNote3, LXNote4, LXNote5, LXNote6, LXNote7, LXNote8, LXNote9 As String

    Public GracePeriod As Integer = 15                                            '(signed) for days until late fee started
    ''' <summary>
    ''' InitializeValues resets neither this nor DelayType, so after a reset they keep whatever they
    ''' last held, starting from these initializers.
    ''' </summary>
    Public StatementDelay As Integer = 14
    Public DelayType As DelayModes = DelayModes.After_Last_Payment                'Days to delay grace period for statements
    Public AccrualMethod As Boolean = True                       'Negative amorts always new accrual
    Public InterestModifier As Byte
    Public ExtendedFields As Boolean

    Public ShowClosed As Boolean 'Show closed loans this session only

    ''' <summary>
    ''' After Read it holds the version stored in the file and gates the optional blocks; Write
    ''' never writes this field but stamps Config.AssemblyVersion instead.
    ''' </summary>
    Public PortfolioVersion As Version
    ''' <summary>
    ''' Only Read assigns this, and only to True, when the stored version is below the running
    ''' assembly's.
    ''' </summary>
    Public OlderVersion As Boolean

    ''' <summary>
    ''' Stored as Int64 ticks and rebuilt with New Date(ticks), so the DateTimeKind is not kept.
    ''' </summary>
    Public LastNoticeTime As Date

    Public ControlReport As Boolean

    Public OriginationField As Byte
    Public OriginationValue As String
    Public SettlementValue As String
    Public DefaultField As Byte
    Public DefaultValue As String
    Public DisbursementField As Byte
    Public FeeGroup As Byte
    Public FeeDetail As Byte
    Public PaymentDetail As Byte
    Public Refinance As String
    ''' <summary>
    ''' Template loan whose twelve named values follow PreferBorrowerCompany in the stream; Read
    ''' always replaces it with a fresh Loan(0) before filling it.
    ''' </summary>
    Public DefaultLoan As Loan

    Public ShowBorrowerSSN As Boolean

    Public Form1098AddressSource As Form1098AddressSources
    Public Form1098MortgageDate As Form1098OriginationDates
    Public Form1098MortgageInsuranceID As Long

    ''' <summary>
    ''' Backing value for FileValid; only Read changes it.
    ''' </summary>
    Private bValid As Boolean

    Public Sub New()
        InitializeValues()
    End Sub

    ''' <summary>
    ''' Restores defaults for most settings and every label. AllowAnonymousAccess,
    ''' NetworkAutoPublish, MaxLogins, EnableMetro2, ReportSecondaryBorrowers,
    ''' PreferBorrowerCompany, StatementDelay, DelayType, ShowClosed and OlderVersion are left
    ''' untouched.
    ''' </summary>
    Public Sub InitializeValues()
        ' FormatNumber with 4 decimal places, so 2.5 becomes "2.5000" under the current culture's
        ' separators.
        CurrentVersion = FormatNumber(Config.ActivationVersion, 4)
        RatePrecision = 3
        CurrencyPrecision = 2
        CurrencyCode = 36 'Dollar
        SupportsAutonumber = False
        NextAccountNumber = 0
        PortNumber = 18000
        AccountNumberFormatString = "00000000" '8 digits
        AnonymousPermission = UserAuthorityTypes.Normal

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

        LXNote0 = "Note0"
        LXNote1 = "Note1"
        LXNote2 = "Note2"
        LXNote3 = "Note3"
        LXNote4 = "Note4"
        LXNote5 = "Note5"
        LXNote6 = "Note6"
        LXNote7 = "Note7"
        LXNote8 = "Note8"
        LXNote9 = "Note9"

        ExtendedFields = False
        GracePeriod = 15
        AccrualMethod = True
        InterestModifier = 1
        LastNoticeTime = Now()
        ' A reset therefore makes the header look as if it came from the running build, which
        ' affects Read's version gates.
        PortfolioVersion = Config.AssemblyVersion
        ControlReport = False

        OriginationField = 2
        OriginationValue = "orig"
        SettlementValue = "settle"
        DefaultField = 2
        DefaultValue = "default"
        DisbursementField = 2
        FeeGroup = 2
        FeeDetail = 1
        PaymentDetail = 1
        Refinance = "refi"
        DefaultLoan = New Loan(0)
        ShowBorrowerSSN = True

        Form1098AddressSource = Form1098AddressSources.BorrowerPhysicalAddress
        Form1098MortgageDate = Form1098OriginationDates.LoanCreationDate
        Form1098MortgageInsuranceID = 0

    End Sub

    ''' <summary>
    ''' The leading marker sets this flag, and a caught exception clears it. A later marker mismatch
    ''' leaves it as it was.
    ''' </summary>
    Public ReadOnly Property FileValid() As Boolean
        Get      'State variable possibly valuable for other parts of program
            Return bValid
        End Get
    End Property

    ''' <summary>
    ''' Expects the reader at the header's first byte and consumes fields in the order Write
    ''' produces them. The leading marker read sits outside the Try, so a failure there reaches the
    ''' caller.
    ''' </summary>
    Public Sub Read(ByVal br As BinaryReader)
        bValid = False 'Presumption of guilt
        Dim e As New ASCIIEncoding

        ' The marker is 13 characters, so 13 bytes are consumed whether or not they match; on a
        ' mismatch reading still goes on with bValid False.
        If e.GetString(br.ReadBytes(Len("MLP2_DranoVio"))) = "MLP2_DranoVio" Then
            bValid = True
        End If

        ' Any exception inside, such as EndOfStreamException from a truncated stream, sends
        ' control to the handler, which replaces the partly read values with defaults.
        Try     'Previous versions crashed here
            RatePrecision = br.ReadInt32
            CurrencyPrecision = br.ReadInt32
            CurrencyCode = br.ReadInt32
            SupportsAutonumber = br.ReadBoolean
            NextAccountNumber = br.ReadInt32
            AccountNumberFormatString = br.ReadString
            AllowAnonymousAccess = br.ReadBoolean
            ' The raw byte is assigned straight to the enum.
            AnonymousPermission = br.ReadByte()
            NetworkAutoPublish = br.ReadBoolean
            PortNumber = br.ReadInt32
            ' Consumes the backup schedule byte and backup file string that Write takes from
            ' Config; skipping them keeps the following fields aligned.
            br.ReadByte()
            br.ReadString()

            ' Thirty-eight label slots follow, 25 bytes each (950 bytes in all), in the same group
            ' order as Write.
            CFBorrower1 = BytesString(br, 25)
            CFBorrower2 = BytesString(br, 25)
            CFBorrower3 = BytesString(br, 25)
            CFBorrower4 = BytesString(br, 25)

            CFLender1 = BytesString(br, 25)
            CFLender2 = BytesString(br, 25)
            CFLender3 = BytesString(br, 25)
            CFLender4 = BytesString(br, 25)

            CFLoan1 = BytesString(br, 25)
            CFLoan2 = BytesString(br, 25)

            CFPayment1 = BytesString(br, 25)
            CFPayment2 = BytesString(br, 25)

            CFRate1 = BytesString(br, 25)
            CFRate2 = BytesString(br, 25)

            CFAdditionalFee1 = BytesString(br, 25)
            CFAdditionalFee2 = BytesString(br, 25)
            CFAdditionalFee3 = BytesString(br, 25)
            CFAdditionalFee4 = BytesString(br, 25)

            CFThirdParty1 = BytesString(br, 25)
            CFThirdParty2 = BytesString(br, 25)
            CFThirdParty3 = BytesString(br, 25)
            CFThirdParty4 = BytesString(br, 25)

            CFUser1 = BytesString(br, 25)
            CFUser2 = BytesString(br, 25)
            CFUser3 = BytesString(br, 25)
            CFUser4 = BytesString(br, 25)

            CFCustomerContact1 = BytesString(br, 25)
            CFCustomerContact2 = BytesString(br, 25)
            CFCustomerContact3 = BytesString(br, 25)
            CFCustomerContact4 = BytesString(br, 25)

            CFLoanCategory1 = BytesString(br, 25)
            CFLoanCategory2 = BytesString(br, 25)
            CFLoanCategory3 = BytesString(br, 25)
            CFLoanCategory4 = BytesString(br, 25)

            CFTemplate1 = BytesString(br, 25)
            CFTemplate2 = BytesString(br, 25)
            CFTemplate3 = BytesString(br, 25)
            CFTemplate4 = BytesString(br, 25)

            EnableMetro2 = br.ReadBoolean
            ReportSecondaryBorrowers = br.ReadBoolean()

            GracePeriod = br.ReadInt32
            AccrualMethod = br.ReadBoolean
            InterestModifier = br.ReadByte
            ' A mismatch resets to defaults but reading continues, so the fields read before it
            ' are lost while later ones still overwrite their defaults.
            If e.GetString(br.ReadBytes(Len("MLP2_DranoVio"))) <> "MLP2_DranoVio" Then
                InitializeValues()
            End If
            ' Four Int32 values in Major, Minor, Build, Revision order, matching Write; New
            ' Version throws on a negative component, which lands in the Catch.
            PortfolioVersion = New Version(br.ReadInt32, br.ReadInt32, br.ReadInt32, br.ReadInt32)
            If PortfolioVersion.CompareTo(Config.AssemblyVersion) < 0 Then OlderVersion = True

            StatementDelay = br.ReadInt32

            ' A mismatch here also resets PortfolioVersion to Config.AssemblyVersion, and nothing
            ' reads it again, so the version gates below are then judged against the running build
            ' instead of the file.
            If e.GetString(br.ReadBytes(Len("MLP2_DranoVio"))) <> "MLP2_DranoVio" Then
                InitializeValues()
            End If

            ' Ten more 25-byte slots, 250 bytes, in the order CustomLabel writes them.
            LXNote0 = BytesString(br, 25)
            LXNote1 = BytesString(br, 25)
            LXNote2 = BytesString(br, 25)
            LXNote3 = BytesString(br, 25)
            LXNote4 = BytesString(br, 25)
            LXNote5 = BytesString(br, 25)
            LXNote6 = BytesString(br, 25)
            LXNote7 = BytesString(br, 25)
            LXNote8 = BytesString(br, 25)
            LXNote9 = BytesString(br, 25)

            ExtendedFields = br.ReadBoolean
            If PortfolioVersion.CompareTo(New Version(2, 0, 0, 28)) > 0 Then
                LastNoticeTime = New Date(br.ReadInt64)
            End If
            If PortfolioVersion.CompareTo(New Version(2, 0, 0, 45)) > 0 Then
                DelayType = br.ReadByte()
            End If

            If PortfolioVersion.CompareTo(New Version(2, 0, 0, 69)) > 0 Then
                ControlReport = br.ReadBoolean
                OriginationField = br.ReadByte
                OriginationValue = br.ReadString
                SettlementValue = br.ReadString
                DefaultField = br.ReadByte
                DefaultValue = br.ReadString
                DisbursementField = br.ReadByte
                FeeGroup = br.ReadByte
                FeeDetail = br.ReadByte
                PaymentDetail = br.ReadByte
                Refinance = br.ReadString
            End If

            ' Unlike the other gates, an absent flag is set explicitly to False rather than left
            ' as it was.
            If PortfolioVersion.CompareTo(New Version(2, 0, 0, 100)) > 0 Then
                PreferBorrowerCompany = br.ReadBoolean
            Else
                PreferBorrowerCompany = False
            End If

            DefaultLoan = New Loan(0)
            If PortfolioVersion.CompareTo(New Version(2, 0, 0, 118)) > 0 Then
                ' The read types must match Write's conversions one for one: Byte, Boolean,
                ' Boolean, Double, Boolean, Int32, Byte, Double, Boolean, Byte, Byte, Byte.
                DefaultLoan("LoanType") = br.ReadByte
                DefaultLoan("AllowCarryover") = br.ReadBoolean
                DefaultLoan("LateFeeFirst") = br.ReadBoolean()
                DefaultLoan("InitialRate") = br.ReadDouble
                DefaultLoan("SimpleInterest") = br.ReadBoolean
                DefaultLoan("PaymentCount") = br.ReadInt32
                DefaultLoan("PaymentFrequency") = br.ReadByte
                DefaultLoan("LateFee") = br.ReadDouble
                DefaultLoan("LateFeeIsPercent") = br.ReadBoolean
                DefaultLoan("CompoundWithPayment") = br.ReadByte
                DefaultLoan("InterestType") = br.ReadByte
                DefaultLoan("CompoundFrequency") = br.ReadByte

            End If

            ShowBorrowerSSN = br.ReadBoolean

            If PortfolioVersion.CompareTo(New Version(2, 0, 1, 28)) > 0 Then
                Form1098AddressSource = br.ReadByte
                Form1098MortgageDate = br.ReadByte
                Form1098MortgageInsuranceID = br.ReadInt64
            End If

        Catch ex As Exception
            ' The stream is left wherever the failure occurred; only the field values are reset.
            InitializeValues() 'If there is some more important crash upstream
            bValid = False
        End Try

    End Sub

    ''' <summary>
    ''' Writes every block regardless of PortfolioVersion and stamps Config.AssemblyVersion as the
    ''' stored version.
    ''' </summary>
    Public Sub Write(ByVal bw As BinaryWriter)

        Dim e As New ASCIIEncoding
        bw.Write(e.GetBytes("MLP2_DranoVio"))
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

        ' Backup settings are taken from Config here; Read skips these two values.
        bw.Write(CByte(Config.AutoBackupSchedule))
        bw.Write(Config.AutoBackupFile)

        ' ReDim without Preserve gives a fresh zeroed array before each label, so a short label is
        ' zero-padded: "Custom1" fills bytes 0 to 6 and leaves 18 zeros, while a 30-character
        ' label keeps only its first 25 characters.
        Dim b(24) As Byte

        ReDim b(24)
        ' The count is in characters; ASCII uses one byte per character, so at most 25 bytes land
        ' in the 25-byte array.
        e.GetBytes(CFBorrower1, 0, Math.Min(25, Len(CFBorrower1)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFBorrower2, 0, Math.Min(25, Len(CFBorrower2)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFBorrower3, 0, Math.Min(25, Len(CFBorrower3)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFBorrower4, 0, Math.Min(25, Len(CFBorrower4)), b, 0)
        bw.Write(b)

        ReDim b(24)
        e.GetBytes(CFLender1, 0, Math.Min(25, Len(CFLender1)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFLender2, 0, Math.Min(25, Len(CFLender2)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFLender3, 0, Math.Min(25, Len(CFLender3)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFLender4, 0, Math.Min(25, Len(CFLender4)), b, 0)
        bw.Write(b)

        ReDim b(24)
        e.GetBytes(CFLoan1, 0, Math.Min(25, Len(CFLoan1)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFLoan2, 0, Math.Min(25, Len(CFLoan2)), b, 0)
        bw.Write(b)

        ReDim b(24)
        e.GetBytes(CFPayment1, 0, Math.Min(25, Len(CFPayment1)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFPayment2, 0, Math.Min(25, Len(CFPayment2)), b, 0)
        bw.Write(b)

        ReDim b(24)
        e.GetBytes(CFRate1, 0, Math.Min(25, Len(CFRate1)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFRate2, 0, Math.Min(25, Len(CFRate2)), b, 0)
        bw.Write(b)

        ReDim b(24)
        e.GetBytes(CFAdditionalFee1, 0, Math.Min(25, Len(CFAdditionalFee1)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFAdditionalFee2, 0, Math.Min(25, Len(CFAdditionalFee2)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFAdditionalFee3, 0, Math.Min(25, Len(CFAdditionalFee3)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFAdditionalFee4, 0, Math.Min(25, Len(CFAdditionalFee4)), b, 0)
        bw.Write(b)

        ReDim b(24)
        e.GetBytes(CFThirdParty1, 0, Math.Min(25, Len(CFThirdParty1)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFThirdParty2, 0, Math.Min(25, Len(CFThirdParty2)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFThirdParty3, 0, Math.Min(25, Len(CFThirdParty3)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFThirdParty4, 0, Math.Min(25, Len(CFThirdParty4)), b, 0)
        bw.Write(b)

        ReDim b(24)
        e.GetBytes(CFUser1, 0, Math.Min(25, Len(CFUser1)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFUser2, 0, Math.Min(25, Len(CFUser2)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFUser3, 0, Math.Min(25, Len(CFUser3)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFUser4, 0, Math.Min(25, Len(CFUser4)), b, 0)
        bw.Write(b)

        ReDim b(24)
        e.GetBytes(CFCustomerContact1, 0, Math.Min(25, Len(CFCustomerContact1)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFCustomerContact2, 0, Math.Min(25, Len(CFCustomerContact2)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFCustomerContact3, 0, Math.Min(25, Len(CFCustomerContact3)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFCustomerContact4, 0, Math.Min(25, Len(CFCustomerContact4)), b, 0)
        bw.Write(b)

        ReDim b(24)
        e.GetBytes(CFLoanCategory1, 0, Math.Min(25, Len(CFLoanCategory1)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFLoanCategory2, 0, Math.Min(25, Len(CFLoanCategory2)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFLoanCategory3, 0, Math.Min(25, Len(CFLoanCategory3)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFLoanCategory4, 0, Math.Min(25, Len(CFLoanCategory4)), b, 0)
        bw.Write(b)

        ReDim b(24)
        e.GetBytes(CFTemplate1, 0, Math.Min(25, Len(CFTemplate1)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFTemplate2, 0, Math.Min(25, Len(CFTemplate2)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFTemplate3, 0, Math.Min(25, Len(CFTemplate3)), b, 0)
        bw.Write(b)
        ReDim b(24)
        e.GetBytes(CFTemplate4, 0, Math.Min(25, Len(CFTemplate4)), b, 0)
        bw.Write(b)

        bw.Write(EnableMetro2)
        bw.Write(ReportSecondaryBorrowers)
        bw.Write(GracePeriod)
        bw.Write(AccrualMethod)
        bw.Write(InterestModifier)
        ' The second marker is followed by the version Read compares against its gates.
        bw.Write(e.GetBytes("MLP2_DranoVio"))
        bw.Write(Config.AssemblyVersion.Major)
        bw.Write(Config.AssemblyVersion.Minor)
        bw.Write(Config.AssemblyVersion.Build)
        bw.Write(Config.AssemblyVersion.Revision)
        bw.Write(StatementDelay)
        ' Third marker, checked by Read before the note labels.
        bw.Write(e.GetBytes("MLP2_DranoVio"))

        ' Same 25-byte zero-padded encoding as the inline blocks above.
        bw.Write(CustomLabel(LXNote0))
        bw.Write(CustomLabel(LXNote1))
        bw.Write(CustomLabel(LXNote2))
        bw.Write(CustomLabel(LXNote3))
        bw.Write(CustomLabel(LXNote4))
        bw.Write(CustomLabel(LXNote5))
        bw.Write(CustomLabel(LXNote6))
        bw.Write(CustomLabel(LXNote7))
        bw.Write(CustomLabel(LXNote8))
        bw.Write(CustomLabel(LXNote9))

        bw.Write(ExtendedFields)
        ' Ticks keep full precision, and Read rebuilds the Date from them.
        bw.Write(LastNoticeTime.Ticks)

        bw.Write(CByte(DelayType))

        bw.Write(ControlReport)
        bw.Write(OriginationField)
        bw.Write(OriginationValue)
        bw.Write(SettlementValue)
        bw.Write(DefaultField)
        bw.Write(DefaultValue)
        bw.Write(DisbursementField)
        bw.Write(FeeGroup)
        bw.Write(FeeDetail)
        bw.Write(PaymentDetail)
        bw.Write(Refinance)
        bw.Write(PreferBorrowerCompany)

        ' The conversions fix each slot's width to match Read; a value that cannot convert throws
        ' out of Write, which has no Try.
        bw.Write(CByte(DefaultLoan("LoanType")))
        bw.Write(CBool(DefaultLoan("AllowCarryover")))
        bw.Write(CBool(DefaultLoan("LateFeeFirst")))
        bw.Write(CDbl(DefaultLoan("InitialRate")))
        bw.Write(CBool(DefaultLoan("SimpleInterest")))
        bw.Write(CInt(DefaultLoan("PaymentCount")))
        bw.Write(CByte(DefaultLoan("PaymentFrequency")))
        bw.Write(CDbl(DefaultLoan("LateFee")))
        bw.Write(CBool(DefaultLoan("LateFeeIsPercent")))
        bw.Write(CByte(DefaultLoan("CompoundWithPayment")))
        bw.Write(CByte(DefaultLoan("InterestType")))
        bw.Write(CByte(DefaultLoan("CompoundFrequency")))

        bw.Write(ShowBorrowerSSN)

        bw.Write(CByte(Form1098AddressSource))
        bw.Write(CByte(Form1098MortgageDate))
        bw.Write(Form1098MortgageInsuranceID)

    End Sub

    ''' <summary>
    ''' Reads count bytes and builds a string up to the first zero byte; as Byte is unsigned, the
    ''' &lt;= 0 test is true only for zero. Bytes 65, 66, 0, 67 yield "AB". A short stream returns
    ''' fewer bytes and the loop is bounded by UBound; an empty array gives UBound -1 and an empty
    ''' result. Chr maps values above 127 through the current code page.
    ''' </summary>
    Private Function BytesString(ByVal br As BinaryReader, ByVal count As Integer) As String
        Dim b() As Byte = br.ReadBytes(count)
        Dim result As String = ""
        For i As Integer = 0 To UBound(b)
            If b(i) <= 0 Then Exit For
            result &= Chr(b(i))
        Next

        Return result
    End Function

    ''' <summary>
    ''' Returns a fresh zeroed 25-byte array holding at most the first 25 characters of svLabel as
    ''' ASCII, the same slot format BytesString reads back.
    ''' </summary>
    Private Function CustomLabel(ByVal svLabel As String) As Byte()
        Dim b(24) As Byte
        Dim e As New ASCIIEncoding

        e.GetBytes(svLabel, 0, Math.Min(25, Len(svLabel)), b, 0)

        Return b

    End Function

End Class
End Namespace
