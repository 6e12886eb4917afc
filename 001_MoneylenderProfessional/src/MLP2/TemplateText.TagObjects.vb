' Builds text values for document templates and the data objects those templates draw on. TagObj
' pairs a tag with its text, and PrecomputedTagObj gets its text from a delegate; the Compute
' functions take no arguments and return a String, matching that delegate's signature. The
' amortized summary reads a schedule from LoanCalculator and also fills the module's
' AmortizedTotal and AmortizedInterest. SimpleImage and GrayscaleImage pack a picture into a size
' header plus a byte block for BinaryReader/BinaryWriter storage, and PrintRecord, VoucherRecord
' and AccountingReport hold a loan's parties, package and ledger lines for printing.
Imports System.IO

Namespace MLP2
Partial Public Module TemplateText
    'this module generates textual output to be inserted into templates
    Private Class TagObj
        Public Name As String
        Public Tag As String
        Protected svValue As String
        Public Description As String
        ''' <summary>
        ''' Overridable so a subclass can produce the text when it is read rather than return the
        ''' stored field.
        ''' </summary>
        Public Overridable Property Value As String
            Get
                Return svValue
            End Get
            Set(sv As String)
                svValue = sv
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Tag whose text comes from a ComputeValueRoutine supplied through DefineDelegate instead of
    ''' being assigned.
    ''' </summary>
    Private Class PrecomputedTagObj
        Inherits TagObj
        Public Delegate Function ComputeValueRoutine() As String
        Private cvComper As ComputeValueRoutine
        Private bSet As Boolean = False
        ''' <summary>
        ''' Must be assigned before Value is read, because the getter calls the delegate while bSet
        ''' is False.
        ''' </summary>
        WriteOnly Property DefineDelegate() As ComputeValueRoutine
            Set(val As ComputeValueRoutine)
                cvComper = val
            End Set
        End Property
        Public Overrides Property Value As String
            Get
                ' The delegate's result is copied into svValue before it is returned, so the base
                ' field holds the latest computed text.
                If Not bSet Then
                    svValue = cvComper()
                End If
                Return svValue
            End Get
            Set(sv As String)
                bSet = False
            End Set
        End Property
    End Class

    'PRIVATE VARIABLES

    'PRIVATE COMPUTATIONAL ROUTINES

    Private Function ComputeAmortizedSummary() As String
        ' Both totals are cleared before the Try, so a failure part way through leaves them
        ' holding only the rows summed so far.
        AmortizedTotal = 0
        AmortizedInterest = 0
        Try
            Dim retString As String = ""
            ' The schedule is used column-wise: column 0 supplies payment dates, column 2 payment
            ' amounts and column 5 the amounts summed as interest, each indexed by payment number.
            Dim schedule() As Object = LoanCalculator.Amortize(pkg, False)
            If IsNothing(schedule) Then Return ""
            ' At least six columns are needed because column 5 is read below.
            If schedule.Length < 6 Then Return ""
            ' Even if a real payment equalled this value, the x > 1 test below keeps the first row
            ' from flushing an empty run.
            Dim nvBorrowerPmt As Double = -1.01 * 10 ^ -4 ' arbitrary number that won't match basic payments
            Dim nvCount As Integer = 0
            Dim beginDate As Date = Date.Today
            ' The loop goes one past the last usable index (Length - 1); that final pass never
            ' reads the schedule and only writes out the run still open.
            Dim lastPayment As Integer = schedule(0).Length
            Dim freq As String = EnumToName(CType(pkg.ln("PaymentFrequency"), PaymentSchedules)).ToLower
            ' Example with amounts 100, 100, 100, 50 at indexes 1-4 (lastPayment = 5): x=1 opens a
            ' run of 100, x=2 and x=3 raise the count to 3, x=4 writes "3 ... payments of 100.00
            ' beginning on" the index-1 date and opens a run of 50, and x=5 adds "One payment of
            ' 50.00 on" the index-4 date.
            For x As Integer = 1 To lastPayment
                Dim newPayment As Boolean = False
                If x = lastPayment Then
                    newPayment = True
                Else
                    ' Amounts are compared exactly as Doubles, so two payments that differ only by
                    ' a rounding fraction start separate runs.
                    If schedule(2)(x) <> nvBorrowerPmt Then
                        newPayment = x > 1
                    Else
                        newPayment = False
                    End If
                End If
                If newPayment Then
                    If retString.Length > 0 Then
                        retString &= vbNewLine
                    End If
                    ' A count of zero writes nothing; freq is the lower-cased name of the loan's
                    ' PaymentFrequency value.
                    If nvCount > 1 Then
                        retString &= nvCount.ToString & " " & freq & " payments of " & CurrencyChar & FormatNumber(nvBorrowerPmt, CurrencyPrecision) & " beginning on " & FormatDateTime(beginDate, DateFormat.GeneralDate)
                    ElseIf nvCount > 0 Then
                        retString &= "One payment of " & CurrencyChar & FormatNumber(nvBorrowerPmt, CurrencyPrecision) & " on " & FormatDateTime(beginDate, DateFormat.GeneralDate)
                    End If
                End If
                If x < lastPayment Then
                    If schedule(2)(x) <> nvBorrowerPmt Or x = 1 Then
                        nvCount = 1
                        nvBorrowerPmt = schedule(2)(x)
                        beginDate = schedule(0)(x)
                    Else
                        nvCount += 1
                    End If
                    ' Totals cover indexes 1 to lastPayment - 1, the same rows that are grouped
                    ' into runs; index 0 is skipped.
                    AmortizedTotal += schedule(2)(x)
                    AmortizedInterest += schedule(5)(x)
                End If
            Next
            Return retString
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Fee1 is the last element of fees, Fee2 the one before it, and so on back to Fee4.
    ''' </summary>
    Private Function ComputeRecentFee1Date() As String
        ' With too few fees the function reaches End Function without a Return and so returns
        ' Nothing; an empty array has UBound -1.
        If UBound(fees) >= 0 Then
            Return FormatDateTime(fees(UBound(fees))("DateCharged"), DateFormat.ShortDate)
        End If
    End Function
    Private Function ComputeRecentFee1Amount() As String
        If UBound(fees) >= 0 Then
            Return CurrencyChar & FormatNumber(fees(UBound(fees))("Amount"), CurrencyPrecision)
        End If
    End Function
    Private Function ComputeRecentFee1Custom1() As String
        If UBound(fees) >= 0 Then
            Return fees(UBound(fees))("Custom1")
        End If
    End Function
    Private Function ComputeRecentFee1Custom2() As String
        If UBound(fees) >= 0 Then
            Return fees(UBound(fees))("Custom2")
        End If
    End Function
    Private Function ComputeRecentFee1Custom3() As String
        If UBound(fees) >= 0 Then
            Return fees(UBound(fees))("Custom3")
        End If
    End Function
    Private Function ComputeRecentFee1Custom4() As String
        If UBound(fees) >= 0 Then
            Return fees(UBound(fees))("Custom4")
        End If
    End Function
    ''' <summary>
    ''' Fee2 functions need at least two fees (UBound &gt;= 1) and read the second-to-last element.
    ''' </summary>
    Private Function ComputeRecentFee2Date() As String
        If UBound(fees) >= 1 Then
            Return FormatDateTime(fees(UBound(fees) - 1)("DateCharged"), DateFormat.ShortDate)
        End If
    End Function
    Private Function ComputeRecentFee2Amount() As String
        If UBound(fees) >= 1 Then
            Return CurrencyChar & FormatNumber(fees(UBound(fees) - 1)("Amount"), CurrencyPrecision)
        End If
    End Function
    Private Function ComputeRecentFee2Custom1() As String
        If UBound(fees) >= 1 Then
            Return fees(UBound(fees) - 1)("Custom1")
        End If
    End Function
    Private Function ComputeRecentFee2Custom2() As String
        If UBound(fees) >= 1 Then
            Return fees(UBound(fees) - 1)("Custom2")
        End If
    End Function
    Private Function ComputeRecentFee2Custom3() As String
        If UBound(fees) >= 1 Then
            Return fees(UBound(fees) - 1)("Custom3")
        End If
    End Function
    Private Function ComputeRecentFee2Custom4() As String
        If UBound(fees) >= 1 Then
            Return fees(UBound(fees) - 1)("Custom4")
        End If
    End Function
    ''' <summary>
    ''' Fee3 functions need at least three fees and read UBound - 2.
    ''' </summary>
    Private Function ComputeRecentFee3Date() As String
        If UBound(fees) >= 2 Then
            Return FormatDateTime(fees(UBound(fees) - 2)("DateCharged"), DateFormat.ShortDate)
        End If
    End Function
    Private Function ComputeRecentFee3Amount() As String
        If UBound(fees) >= 2 Then
            Return CurrencyChar & FormatNumber(fees(UBound(fees) - 2)("Amount"), CurrencyPrecision)
        End If
    End Function
    Private Function ComputeRecentFee3Custom1() As String
        If UBound(fees) >= 2 Then
            Return fees(UBound(fees) - 2)("Custom1")
        End If
    End Function
    Private Function ComputeRecentFee3Custom2() As String
        If UBound(fees) >= 2 Then
            Return fees(UBound(fees) - 2)("Custom2")
        End If
    End Function
    Private Function ComputeRecentFee3Custom3() As String
        If UBound(fees) >= 2 Then
            Return fees(UBound(fees) - 2)("Custom3")
        End If
    End Function
    Private Function ComputeRecentFee3Custom4() As String
        If UBound(fees) >= 2 Then
            Return fees(UBound(fees) - 2)("Custom4")
        End If
    End Function
    ''' <summary>
    ''' Fee4 functions need at least four fees and read UBound - 3.
    ''' </summary>
    Private Function ComputeRecentFee4Date() As String
        If UBound(fees) >= 3 Then
            Return FormatDateTime(fees(UBound(fees) - 3)("DateCharged"), DateFormat.ShortDate)
        End If
    End Function
    Private Function ComputeRecentFee4Amount() As String
        If UBound(fees) >= 3 Then
            Return CurrencyChar & FormatNumber(fees(UBound(fees) - 3)("Amount"), CurrencyPrecision)
        End If
    End Function
    Private Function ComputeRecentFee4Custom1() As String
        If UBound(fees) >= 3 Then
            Return fees(UBound(fees) - 3)("Custom1")
        End If
    End Function
    Private Function ComputeRecentFee4Custom2() As String
        If UBound(fees) >= 3 Then
            Return fees(UBound(fees) - 3)("Custom2")
        End If
    End Function
    Private Function ComputeRecentFee4Custom3() As String
        If UBound(fees) >= 3 Then
            Return fees(UBound(fees) - 3)("Custom3")
        End If
    End Function
    Private Function ComputeRecentFee4Custom4() As String
        If UBound(fees) >= 3 Then
            Return fees(UBound(fees) - 3)("Custom4")
        End If
    End Function

End Module

''' <summary>
''' Stores a picture at one byte per pixel, each byte a colour in a 6 x 6 x 6 cube (216 values),
''' behind a 16-byte header holding two sizes.
''' </summary>
Public Class SimpleImage
    'SimpleImage class
    '  Initialize with phsyial size of image
    '  Initialize from file or Image
    Private Const CLRMULT As Double = 255 / 5
    Protected BaseImage As Bitmap = Nothing
    ''' <summary>
    ''' PhysicalSize fixes the stored block length; ImageSize is the scaled picture inside it, no
    ''' wider or taller than PhysicalSize.
    ''' </summary>
    Protected PhysicalSize, ImageSize As Size
    ''' <summary>
    ''' Pixel bytes in column order; it may be shorter than the block, and missing bytes count as
    ''' 255.
    ''' </summary>
    Protected file() As Byte
    Public Sub New(X As Integer, Y As Integer)
        PhysicalSize = New Size(X, Y)
        ImageSize = New Size(X, Y)
        file = {}
    End Sub
    ''' <summary>
    ''' Reads the layout Write produces; both sides must use the same bOptimize, since with True no
    ''' pixel bytes are written or read.
    ''' </summary>
    Public Sub Read(br As BinaryReader, bOptimize As Boolean)
        PhysicalSize = New Size(br.ReadInt32, br.ReadInt32)
        ImageSize = New Size(br.ReadInt32, br.ReadInt32)
        file = {}
        If Not bOptimize Then
            ' Length is evaluated after PhysicalSize is replaced, so the byte count follows the
            ' header just read; an override changes it.
            file = br.ReadBytes(Length - 16)
        End If
        ' Clearing the cached bitmap makes the next Picture read rebuild it from the new bytes, or
        ' all white when bOptimize left file empty.
        BaseImage = Nothing
    End Sub
    Public Sub Write(bw As BinaryWriter, bOptimize As Boolean)
        bw.Write(PhysicalSize.Width)
        bw.Write(PhysicalSize.Height)
        bw.Write(ImageSize.Width)
        bw.Write(ImageSize.Height)
        If Not bOptimize Then
            ' Bounds of Length - 17 give Length - 16 elements, exactly the block size after the 16
            ' header bytes.
            Dim temparray(Length - 17) As Byte
            ' Bytes past the picture are written as 255, which reads back as white.
            For i As Integer = 0 To temparray.Length - 1
                temparray(i) = If(i < file.Length, file(i), CByte(255))
            Next
            bw.Write(temparray)

        End If
    End Sub
    Public Sub FromFile(svFile As String)
        Using bmp As New Bitmap(svFile)
            FromImage(bmp)
        End Using
    End Sub
    ''' <summary>
    ''' Scales the picture to fit the physical size, keeping its proportions, and stores it.
    ''' </summary>
    Public Sub FromImage(img As Bitmap)
        ' Example: physical 100 x 50 and a 400 x 100 source give min(0.25, 0.5) = 0.25, so
        ' ImageSize is 100 x 25.
        Dim nvScale As Double = Math.Min(PhysicalSize.Width / img.Width, PhysicalSize.Height / img.Height)
        ' Max(1, ...) keeps each side at least one pixel when the source is far larger than the
        ' physical size.
        ImageSize = New Size(Math.Max(1, CInt(img.Width * nvScale)), Math.Max(1, CInt(img.Height * nvScale)))
        BaseImage = New Bitmap(img, ImageSize)
        InitializeFile()
        ' Picture is decoded again from the stored bytes, so it shows what is kept.
        BaseImage = Nothing
    End Sub
    Public ReadOnly Property Picture() As Image
        Get
            If BaseImage Is Nothing Then InitializeImage()
            Return BaseImage
        End Get
    End Property
    ''' <summary>
    ''' Four Int32 header values (16 bytes) plus one byte per physical pixel; a 10 x 10 image takes
    ''' 116 bytes.
    ''' </summary>
    Public Overridable ReadOnly Property Length() As Integer
        Get
            Return 4 * 4 + PhysicalSize.Width * PhysicalSize.Height
        End Get
    End Property
    ''' <summary>
    ''' Splits the byte into base-6 digits for red, green and blue; 147 gives 4, 0, 3, which is
    ''' colour (204, 0, 153).
    ''' </summary>
    Private Function ByteToColor(by As Byte) As Color
        Dim x, y, z As Byte
        ' note that each color can be one of 6 values and there are 3 colors
        x = Math.Min(Math.Floor(by / 36), 5)
        by -= x * 36
        y = Math.Min(Math.Floor(by / 6), 5)
        by -= y * 6
        z = Math.Min(by, 5)
        ByteToColor = Color.FromArgb(255, x * CLRMULT, y * CLRMULT, z * CLRMULT)
    End Function
    Private Function ColorToByte(c As Color) As Byte
        Dim x, y, z As Byte
        ' Each channel is divided by 51 and rounded to a level 0-5; R 200, G 0, B 128 gives 4, 0,
        ' 3 and byte 4*36 + 0 + 3 = 147.
        x = c.R / CLRMULT : y = c.G / CLRMULT : z = c.B / CLRMULT
        ColorToByte = x * 36 + y * 6 + z
    End Function
    ''' <summary>
    ''' Fills file from BaseImage, one byte per pixel, column by column.
    ''' </summary>
    Protected Overridable Sub InitializeFile()
        ' A pixel at column x and row y goes to index x * Height + y, the index InitializeImage
        ' reads back.
        ReDim file(ImageSize.Width * ImageSize.Height - 1)
        For x As Integer = 0 To ImageSize.Width - 1
            For y As Integer = 0 To ImageSize.Height - 1
                file(x * ImageSize.Height + y) = ColorToByte(BaseImage.GetPixel(x, y))
            Next
        Next
    End Sub
    ''' <summary>
    ''' Builds BaseImage from file; a pixel with no stored byte is white.
    ''' </summary>
    Protected Overridable Sub InitializeImage()
        ' Rebuilds the bitmap at ImageSize, so it needs the header sizes to match the layout used
        ' when file was filled.
        BaseImage = New Bitmap(ImageSize.Width, ImageSize.Height)
        For x As Integer = 0 To ImageSize.Width - 1
            For y As Integer = 0 To ImageSize.Height - 1
                Dim i As Integer = x * ImageSize.Height + y
                BaseImage.SetPixel(x, y, ByteToColor(If(i < file.Length, file(i), CByte(255))))
            Next
        Next
    End Sub
End Class
''' <summary>
''' Stores four gray levels per pixel, two bits each, so one byte covers four vertically adjacent
''' pixels.
''' </summary>
Public Class GrayscaleImage : Inherits SimpleImage
    ' Each byte in memory can represent a point in 4 pixels
    Public Sub New(X As Integer, Y As Integer)
        MyBase.New(X, Y)
    End Sub
    Public Overrides ReadOnly Property Length() As Integer
        Get
            ' Ceiling gives a whole byte to a final group of fewer than four rows; physical 10 x
            ' 10 needs 10 * 3 + 16 = 46 bytes.
            Return 4 * 4 + PhysicalSize.Width * Math.Ceiling(PhysicalSize.Height / 4)
        End Get
    End Property

    ''' <summary>
    ''' Column by column, each byte holds four pixels going down; rows past the height are white.
    ''' </summary>
    Protected Overrides Sub InitializeFile()
        ' A column of height 10 uses three bytes: rows 0-3, 4-7 and 8-9 plus two padding rows.
        Dim nvRows As Integer = Math.Ceiling(ImageSize.Height / 4)
        Dim bools(3)() As Boolean
        ReDim file(ImageSize.Width * nvRows - 1)
        For x As Integer = 0 To ImageSize.Width - 1
            For r As Integer = 0 To nvRows - 1
                For i As Integer = 0 To 3
                    ' Padding rows get {True, True}, the white level, matching the 255 that Write
                    ' uses to fill the rest of the block.
                    bools(i) = If(r * 4 + i < ImageSize.Height, ColorToBools(BaseImage.GetPixel(x, r * 4 + i)), {True, True})
                Next
                file(x * nvRows + r) = BoolsToByte(bools(0), bools(1), bools(2), bools(3))
            Next
        Next
    End Sub

    Protected Overrides Sub InitializeImage()
        Dim nvRows As Integer = Math.Ceiling(ImageSize.Height / 4)
        BaseImage = New Bitmap(ImageSize.Width, ImageSize.Height)
        For x As Integer = 0 To ImageSize.Width - 1
            For r As Integer = 0 To nvRows - 1
                Dim n As Integer = x * nvRows + r
                Dim colors() As Color = ByteToColors(If(n < file.Length, file(n), CByte(255)))
                ' The bound stops at the real height; with height 10 the third group (r = 2) sets
                ' only rows 8 and 9.
                For i As Integer = 0 To Math.Min(3, ImageSize.Height - r * 4 - 1)
                    BaseImage.SetPixel(x, r * 4 + i, colors(i))
                Next
            Next
        Next
    End Sub
    Private Function ByteToColors(by As Byte) As Color()
        Dim colors(3) As Color
        Dim b1, b2 As Boolean
        ' Each Mod pair picks out two bits, lowest pair first; byte 27 decodes to white, 170 gray,
        ' 85 gray and black for rows 0-3.
        b1 = by Mod 2 >= 1 : b2 = by Mod 4 >= 2
        colors(0) = BoolsToColor(b1, b2)
        b1 = by Mod 8 >= 4 : b2 = by Mod 16 >= 8
        colors(1) = BoolsToColor(b1, b2)
        b1 = by Mod 32 >= 16 : b2 = by Mod 64 >= 32
        colors(2) = BoolsToColor(b1, b2)
        b1 = by Mod 128 >= 64 : b2 = by Mod 256 >= 128
        colors(3) = BoolsToColor(b1, b2)
        Return colors

    End Function
    ''' <summary>
    ''' b1 is the low bit and b2 the high bit, so the level is b1 + 2 * b2 and the gray value is 85
    ''' times that level.
    ''' </summary>
    Private Function BoolsToColor(b1 As Boolean, b2 As Boolean) As Color
        If b1 And b2 Then
            Return Color.FromArgb(255, 255, 255)
        ElseIf b2 Then
            Return Color.FromArgb(170, 170, 170)
        ElseIf b1 Then
            Return Color.FromArgb(85, 85, 85)
        Else
            Return Color.FromArgb(0, 0, 0)
        End If
    End Function
    Private Function ColorToBools(clr As Color) As Boolean()
        Dim bools(1) As Boolean
        ' R is converted to Integer first so the sum of three Bytes (up to 765) is done in
        ' Integer; a sum of 450 exceeds 381 and maps to the 170 gray level.
        Dim sum As Integer = CInt(clr.R) + clr.G + clr.B
        If sum > 636 Then
            bools(0) = True : bools(1) = True
        ElseIf sum > 381 Then
            bools(0) = False : bools(1) = True
        ElseIf sum > 128 Then
            bools(0) = True : bools(1) = False
        Else
            bools(0) = False : bools(1) = False
        End If
        Return bools

    End Function
    ''' <summary>
    ''' Pixel 1 goes in bits 0-1 and pixel 4 in bits 6-7, the order ByteToColors reads them.
    ''' </summary>
    Private Function BoolsToByte(b1() As Boolean, b2() As Boolean, b3() As Boolean, b4() As Boolean) As Byte
        Dim by As Byte = 0

        If b1(0) Then by += 1
        If b1(1) Then by += 2
        If b2(0) Then by += 4
        If b2(1) Then by += 8
        If b3(0) Then by += 16
        If b3(1) Then by += 32
        If b4(0) Then by += 64
        If b4(1) Then by += 128
        Return by
    End Function
End Class

''' <summary>
''' Gathers a loan's compute package, its lender and up to four borrowers so print code can read
''' them from one object.
''' </summary>
Public Class PrintRecord
    Public bwr(3) As Borrower
    Public lndr As Lender
    Public pkg As ComputePackage
    Public Sub New(pfl As Portfolio, ln As Loan)
        pkg = New ComputePackage(pfl, ln)
        lndr = pfl.LoanObject(CLng(ln("LenderID")), MLP2ObjectTypes.Lender, True)
        bwr(0) = pfl.LoanObject(CLng(ln("Borrower1")), MLP2ObjectTypes.Borrower, True)
        ' Borrower1 is loaded unconditionally; the other slots are loaded only for an ID above
        ' zero and otherwise stay Nothing.
        If ln("Borrower2") > 0 Then bwr(1) = pfl.LoanObject(CLng(ln("Borrower2")), MLP2ObjectTypes.Borrower, True)
        If ln("Borrower3") > 0 Then bwr(2) = pfl.LoanObject(CLng(ln("Borrower3")), MLP2ObjectTypes.Borrower, True)
        If ln("Borrower4") > 0 Then bwr(3) = pfl.LoanObject(CLng(ln("Borrower4")), MLP2ObjectTypes.Borrower, True)
    End Sub
    Public Sub New(pfl As Portfolio, ln As Loan, dtTarget As Date)
        Me.New(pfl, ln)
        ' The target date is set on the package before ComputeBalance runs on that same package.
        pkg.OverrideDate = dtTarget
        LoanCalculator.ComputeBalance(pkg, False)
    End Sub
    ''' <summary>
    ''' These properties read straight from pkg on every access, so they show the package's current
    ''' members.
    ''' </summary>
    Public ReadOnly Property ln() As Loan
        Get
            Return pkg.ln
        End Get
    End Property
    Public ReadOnly Property pmts() As LoanObject()
        Get
            Return pkg.Payments
        End Get
    End Property
    Public ReadOnly Property rates() As LoanObject()
        Get
            Return pkg.Rates
        End Get
    End Property
    Public ReadOnly Property fees() As LoanObject()
        Get
            Return pkg.AdditionalFees
        End Get
    End Property
    Public ReadOnly Property regpmt() As LoanObject()
        Get
            Return pkg.RegularPayments
        End Get
    End Property


End Class
''' <summary>
''' Adds a start date, end date and payment number that the constructor leaves at their defaults for
''' callers to fill in.
''' </summary>
Public Class VoucherRecord : Inherits PrintRecord
    Public dtStart, dtEnd As Date
    Public nvPmt As Integer
    Public Sub New(pfl As Portfolio, ln As Loan)
        MyBase.New(pfl, ln)
    End Sub
End Class

''' <summary>
''' One ledger line: a signed amount (charges positive, payments negative), the balance and the
''' amount due, with formatted text for each.
''' </summary>
Public Class AccountingReport
    Implements IComparable
    Private svDesc As String
    Private dtDate As Date
    Private nvAmt, nvBal, nvDue As Double
    Public Property Description() As String
        Get
            Return svDesc
        End Get
        Set(val As String)
            svDesc = val
        End Set
    End Property
    Public Property ChargeDate() As Date
        Get
            Return dtDate
        End Get
        Set(val As Date)
            dtDate = val
        End Set
    End Property
    Public Property Amount() As Double
        Get
            Return nvAmt
        End Get
        Set(val As Double)
            nvAmt = val
        End Set
    End Property
    Public Property Balance() As Double
        Get
            Return nvBal
        End Get
        Set(val As Double)
            nvBal = val
        End Set
    End Property
    Public Property AmountDue() As Double
        Get
            Return nvDue
        End Get
        Set(val As Double)
            nvDue = val
        End Set
    End Property
    Public ReadOnly Property DateString() As String
        Get
            Return FormatDateTime(dtDate, DateFormat.ShortDate)
        End Get
    End Property
    ''' <summary>
    ''' Zero and positive amounts appear here, negative ones in PayAmount as positive text, so each
    ''' line fills exactly one column.
    ''' </summary>
    Public ReadOnly Property ChargeAmount() As String
        Get
            If nvAmt >= 0 Then
                Return CurrencyChar & FormatNumber(nvAmt, CurrencyPrecision)
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property PayAmount() As String
        Get
            If nvAmt < 0 Then
                Return CurrencyChar & FormatNumber(-1 * nvAmt, CurrencyPrecision)
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property BalanceString() As String
        Get
            Return CurrencyChar & FormatNumber(nvBal, CurrencyPrecision)
        End Get
    End Property
    Public ReadOnly Property DueString() As String
        Get
            Return CurrencyChar & FormatNumber(nvDue, CurrencyPrecision)
        End Get
    End Property
    ''' <summary>
    ''' Sorts by date ascending; on the same date the larger amount comes first, so a charge of 50
    ''' precedes a payment of -30.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        CompareTo = 0
        ' obj is accessed late-bound, so it must expose ChargeDate and Amount members.
        If dtDate > obj.ChargeDate Then
            Return 1
        ElseIf dtDate < obj.ChargeDate Then
            Return -1
        ElseIf Amount > obj.Amount Then
            Return -1
        ElseIf Amount < obj.Amount Then
            Return 1
        End If
        Return 0
    End Function
End Class
End Namespace
