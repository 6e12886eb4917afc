Namespace VersionAlpha1
''' <summary>
''' Values shared across the application. FileHeaderLength here is separate from the 1024-byte
''' header of template definition files.
''' </summary>
Public Module Config
    ''' <summary>
    ''' The number of loan object types
    ''' </summary>
    ''' <remarks></remarks>
    Public Const LoanObjectTypeCount As Integer = 14

    ''' <summary>
    ''' The embedded file length
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FileHeaderLength As Long = 100000

    ''' <summary>
    ''' The String that locates at the beginning of every compressed file.
    ''' </summary>
    ''' <remarks></remarks>
    Public Const IDString As String = "MLP2_DranoVio"

    ''' <summary>
    ''' Default Password
    ''' </summary>
    ''' <remarks></remarks>
    Public Const DefaultPassword As String = "45vQrrkO8P7jOxBu"

    ''' <summary>
    ''' The number of columns
    ''' </summary>
    ''' <remarks></remarks>
    Public Const Total_Columns As Integer = 11

    ''' <summary>
    ''' The number of sizes available for boxes
    ''' </summary>
    ''' <remarks></remarks>
    Public Const CornerSize As Integer = 8

    ''' <summary>
    ''' The product title
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property Title() As String
        Get
            Return "Moneylender Professional"
        End Get
    End Property

    ''' <summary>
    ''' The product code
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property Code() As String
        Get
            Return "MLPR"
        End Get
    End Property

    ''' <summary>
    ''' The activation version
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property ActivationVersion() As Decimal
        Get
            Return 2D
        End Get
    End Property

    ''' <summary>
    ''' The version of MLP required to work with a file.
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property AssemblyVersion() As Version
        Get
            ' Returns a new Version on each call. Template definition headers store these four
            ' parts and are restamped with them whenever a file is opened.
            Return New System.Version(2, 0, 0, 5)
        End Get
    End Property
End Module
End Namespace
