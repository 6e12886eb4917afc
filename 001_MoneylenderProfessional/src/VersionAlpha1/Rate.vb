Imports Moneylender_Professional.MLP2

Namespace VersionAlpha1

    ''' <summary>
    ''' Rate holds a LoanID, an EffectiveDate, a Double Rate and two 50-length text fields, all
    ''' registered through AddField and read through the default indexer.
    ''' </summary>
    Public Class Rate
        Inherits LoanObject

        ''' <summary>
        ''' Same pattern as Payment: the ID and type are set, then InitializeFields registers the
        ''' fields; Offset is not read.
        ''' </summary>
        Public Sub New(Optional ByVal Offset As Long = 0, Optional ByVal ObjectID As Long = 0)
            nvObjectID = ObjectID
            otType = MLP2ObjectTypes.Rate

            InitializeFields()
        End Sub

        ''' <summary>
        ''' EffectiveDate and Rate must keep these names, because ToString and CompareWith look them
        ''' up.
        ''' </summary>
        Public Overrides Sub InitializeFields()
            AddField("LoanID", MLP2BaseDataTypes.LongDataType)
            AddField("EffectiveDate", MLP2BaseDataTypes.DateTimeDataType)
            AddField("Rate", MLP2BaseDataTypes.DoubleDataType)
            AddField("Custom1", MLP2BaseDataTypes.TextDataType, 50)
            AddField("Custom2", MLP2BaseDataTypes.TextDataType, 50)

        End Sub

        Public Overrides ReadOnly Property ToString() As String
            Get
                Dim ret As String

                ' The rate is shown as stored with only "%" appended. For example, 6.5 with a
                ' RatePrecision of 3 gives "6.500%".
                ret = FormatDateTime(Me("EffectiveDate"), DateFormat.ShortDate) & " - " & FormatNumber(Me("Rate"), MLP2.Config.RatePrecision) & "%"

                Return ret
            End Get
        End Property

        ''' <summary>
        ''' Orders by EffectiveDate, then Rate. obj must expose both fields through its default
        ''' indexer.
        ''' </summary>
        Friend Overrides Function CompareWith(ByVal obj As Object) As Integer
            ' Example: two entries with the same EffectiveDate and rates 5 and 6.5 fall through to
            ' the Rate test, so the first sorts before the second with -1.
            If Me("EffectiveDate") > obj("EffectiveDate") Then
                Return 1
            ElseIf Me("EffectiveDate") < obj("EffectiveDate") Then
                Return -1
            ElseIf Me("Rate") > obj("Rate") Then
                Return 1
            ElseIf Me("Rate") < obj("Rate") Then
                Return -1
            Else
                Return 0
            End If
        End Function
    End Class

End Namespace
