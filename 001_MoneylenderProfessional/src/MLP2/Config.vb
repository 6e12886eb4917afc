Imports System.IO
Imports System.Globalization

Namespace MLP2
''' <summary>
''' Values shared across the application. The user's preferences load on first use from one
''' settings file of key=value lines (see svFile) and are saved by Write; only the names in
''' asSaved are kept there. The per-portfolio values are copied in by Portfolio.UpdateConfigData.
''' </summary>
Public Module Config

#Region " Per-portfolio values (Portfolio.UpdateConfigData), defaults as in PortfolioHeader "
    Public CurrencyPrecision As Integer = 2
    Public CurrencyChar As Char = "$"c
    Public RatePrecision As Integer = 3
    Public AccountNumberFormatString As String = "00000000"
    Public NextAccountNumber As Integer = 0
    Public SupportsAutonumber As Boolean = False
    Public GracePeriod As Integer = 15
    Public StatementDelay As Integer = 14
    Public Metro2Enabled As Boolean = False
    Public InterestModifier As Double = 1 / 365
    Public LastNoticeTime As Date
    Public CompanyPreference As Boolean = False
    Public ShowBorrowerSSN As Boolean = True
    ' Set by forms around bulk network reads; never saved.
    Public NetworkOptimizeOverride As Boolean = False
#End Region

#Region " User preferences, kept in the settings file "
    ' Off by default: the beep goes through winmm.dll, which only Windows has.
    Public PlaySounds As Boolean = False
    Public AutoOpen As Boolean = False
    Public AutoUpdate As Boolean = False
    Public ColorPrinting As Boolean = True
    Public LateShading As Boolean = True
    Public USDates As Boolean = True
    Public AccrualMethod As Boolean = True
    Public ManagePaymentNotes As Boolean = False
    Public AutoRecalcStatements As Boolean = True
    Public AutoSaveStatements As Boolean = False
    Public CacheSize As Integer = 1500
    ' The 14 loan list columns, in the order of frmMain.SetColumnWidths.
    Public ColumnShow() As Boolean = {True, True, True, True, True, True, True, True, True, True, True, True, True, True}
    Public ColumnWidths() As Integer = {90, 20, 150, 150, 80, 80, 40, 60, 60, 75, 75, 80, 80, 80}
    Public AutoBackup As Boolean = False
    Public AutoBackupFile As String = ""
    Public AutoBackupSchedule As AutoBackupSchedules = AutoBackupSchedules.One_Hour
    Public AutoBackupCopyCount As Integer = 5
    Public DefaultOpenDirectory As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Moneylender Professional")
    Public DefaultTemplateFile As String = Path.Combine(Application.StartupPath, "Templates.mlp")
    Public LastCompany As String = ""
    Public LastWindowState As FormWindowState = FormWindowState.Normal
    Public LicenseKey As String = ""
    Public HardwareKey As String = ""
    ' Payment import mapping: column indexes into the sheet; IMPMT_Map1 holds an account number when
    ' IMPMT_Mapping is "Choose Loan...". A negative IMPMT_Applied picks a computed applied date.
    Public IMPMT_Headers As Boolean = True
    Public IMPMT_Mapping As String = "Account Number"
    Public IMPMT_Map1 As String = "0"
    Public IMPMT_Map2 As Integer = -1
    Public IMPMT_Amount As Integer = 1
    Public IMPMT_Recieved As Integer = 2
    Public IMPMT_Applied As Integer = -1
    Public IMPMT_Notes As Integer = -1
#End Region

    Private ReadOnly asSaved() As String = {"PlaySounds", "AutoOpen", "AutoUpdate", "ColorPrinting", "LateShading", "USDates", _
        "AccrualMethod", "ManagePaymentNotes", "AutoRecalcStatements", "AutoSaveStatements", "CacheSize", "ColumnShow", _
        "ColumnWidths", "AutoBackup", "AutoBackupFile", "AutoBackupSchedule", "AutoBackupCopyCount", "DefaultOpenDirectory", _
        "DefaultTemplateFile", "LastCompany", "LastWindowState", "LicenseKey", "HardwareKey", "IMPMT_Headers", "IMPMT_Mapping", _
        "IMPMT_Map1", "IMPMT_Map2", "IMPMT_Amount", "IMPMT_Recieved", "IMPMT_Applied", "IMPMT_Notes"}
    ' MLP_CONFIG_FILE, when set, points tests at their own file.
    Private ReadOnly svFile As String = If(Environment.GetEnvironmentVariable("MLP_CONFIG_FILE"), _
        Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Moneylender Professional", "mlp.config"))
    Private ReadOnly oLock As New Object
    Private svCheckedKeys As String
    Private bLicensed As Boolean = False

    ''' <summary>
    ''' Runs once, before the first use of any member, after the defaults above are set. A line
    ''' whose name is unknown or whose value does not parse leaves that default.
    ''' </summary>
    Sub New()
        If Not File.Exists(svFile) Then Exit Sub
        For Each svLine As String In File.ReadAllLines(svFile)
            Dim nvAt As Integer = svLine.IndexOf("="c)
            If nvAt < 1 OrElse Array.IndexOf(asSaved, svLine.Substring(0, nvAt)) < 0 Then Continue For
            Dim fi As Reflection.FieldInfo = GetType(Config).GetField(svLine.Substring(0, nvAt))
            Dim svValue As String = svLine.Substring(nvAt + 1)
            Try
                If fi.FieldType.IsArray Then
                    Dim arr As Array = fi.GetValue(Nothing), asParts() As String = svValue.Split(","c)
                    For i As Integer = 0 To Math.Min(arr.Length, asParts.Length) - 1
                        arr.SetValue(FromText(asParts(i), fi.FieldType.GetElementType), i)
                    Next
                Else
                    fi.SetValue(Nothing, FromText(svValue, fi.FieldType))
                End If
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is ArgumentException OrElse TypeOf ex Is OverflowException
            End Try
        Next
    End Sub

    Private Function FromText(ByVal svValue As String, ByVal t As Type) As Object
        If t.IsEnum Then Return [Enum].Parse(t, svValue)
        Return Convert.ChangeType(svValue, t, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Saves the user preferences to the settings file. With bShowErrors a failed save is shown in
    ''' a message box; otherwise the error goes to the caller.
    ''' </summary>
    Public Sub Write(Optional ByVal bShowErrors As Boolean = False)
        Dim sbText As New Text.StringBuilder
        For Each svName As String In asSaved
            Dim v As Object = GetType(Config).GetField(svName).GetValue(Nothing)
            If TypeOf v Is Array Then
                Dim asParts As New List(Of String)
                For Each o As Object In CType(v, Array)
                    asParts.Add(Convert.ToString(o, CultureInfo.InvariantCulture))
                Next
                v = String.Join(",", asParts.ToArray)
            End If
            sbText.AppendLine(svName & "=" & Convert.ToString(v, CultureInfo.InvariantCulture))
        Next
        Try
            SyncLock oLock
                Directory.CreateDirectory(Path.GetDirectoryName(svFile))
                File.WriteAllText(svFile, sbText.ToString)
            End SyncLock
        Catch ex As Exception When bShowErrors
            MsgBox("The settings could not be saved to " & svFile & ": " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

#Region " Product and licence "
    Public ReadOnly Property Title() As String
        Get
            Return "Moneylender Professional"
        End Get
    End Property

    Public ReadOnly Property ActivationVersion() As Decimal
        Get
            Return 2D
        End Get
    End Property

    ''' <summary>
    ''' The program's own version; portfolio and template headers are stamped with it.
    ''' </summary>
    Public ReadOnly Property AssemblyVersion() As Version
        Get
            Return Reflection.Assembly.GetExecutingAssembly().GetName().Version
        End Get
    End Property

    ''' <summary>
    ''' True unless BelreRo's activation check accepts the stored LicenseKey for this HardwareKey.
    ''' The check runs again only when either key has changed.
    ''' </summary>
    Public ReadOnly Property IsDemo() As Boolean
        Get
            SyncLock oLock
                If svCheckedKeys <> LicenseKey & "|" & HardwareKey Then
                    svCheckedKeys = LicenseKey & "|" & HardwareKey
                    bLicensed = New BelreRo.Activate().cak(LicenseKey, HardwareKey)
                End If
                Return Not bLicensed
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Template objects keep their full text when a demo shortens text fields.
    ''' </summary>
    Public Function isTO(ByVal lo As LoanObject) As Boolean
        Return TypeOf lo Is TemplateObject
    End Function
#End Region

#Region " Helpers "
    ''' <summary>
    ''' The name shown for an enum value: its member name with "_" as spaces, e.g. "One Hour".
    ''' </summary>
    Public Function EnumToName(ByVal Value As [Enum]) As String
        Return Value.ToString.Replace("_", " ")
    End Function

    ''' <summary>
    ''' The shown names of all members of EnumType, in value order, for filling combo boxes.
    ''' </summary>
    Public Function EnumNames(ByVal EnumType As Type) As String()
        Dim asNames() As String = [Enum].GetNames(EnumType)
        For i As Integer = 0 To UBound(asNames)
            asNames(i) = asNames(i).Replace("_", " ")
        Next
        Return asNames
    End Function

    ''' <summary>
    ''' The value of EnumType whose shown name is Name (boxed, of type EnumType).
    ''' </summary>
    Public Function NameToEnum(ByVal Name As String, ByVal EnumType As Type) As Object
        Return [Enum].Parse(EnumType, Name.Replace(" ", "_"))
    End Function

    Public Function MinDate(ByVal dtA As Date, ByVal dtB As Date) As Date
        If dtA < dtB Then Return dtA Else Return dtB
    End Function

    Public Function MaxDate(ByVal dtA As Date, ByVal dtB As Date) As Date
        If dtA > dtB Then Return dtA Else Return dtB
    End Function

    ''' <summary>
    ''' Gives ctl and every control inside it the font fnt.
    ''' </summary>
    Public Sub SetFormFonts(ByVal ctl As Control, ByVal fnt As Font)
        ctl.Font = fnt
        For Each c As Control In ctl.Controls
            SetFormFonts(c, fnt)
        Next
    End Sub
#End Region

End Module
End Namespace
