Imports Moneylender_Professional.MLP2

Namespace VersionAlpha1
    ''' <summary>
    ''' Payment keeps its data in named, typed fields registered through AddField. It reads them
    ''' back through the default indexer as Me("Name"), so ToString and CompareWith depend on the
    ''' names declared in InitializeFields.
    ''' </summary>
    Public Class Payment
        Inherits LoanObject

        ''' <summary>
        ''' Offset is accepted but not read here. The object ID and type are set first, and
        ''' InitializeFields runs last, so every field exists before any indexer read.
        ''' </summary>
        Public Sub New(Optional ByVal Offset As Long = 0, Optional ByVal ObjectID As Long = 0)
            nvObjectID = ObjectID
            otType = MLP2ObjectTypes.Payment

            InitializeFields()
        End Sub

        ''' <summary>
        ''' The names added here are the keys that ToString and CompareWith look up, so renaming one
        ''' means changing those lookups too. The optional third argument, 50, is passed for every
        ''' text field.
        ''' </summary>
        Public Overrides Sub InitializeFields()
            AddField("LoanID", MLP2BaseDataTypes.LongDataType)
            AddField("Amount", MLP2BaseDataTypes.DoubleDataType)
            AddField("DateApplied", MLP2BaseDataTypes.DateTimeDataType)
            AddField("DateReceived", MLP2BaseDataTypes.DateTimeDataType)
            AddField("PrincipalOnly", MLP2BaseDataTypes.BooleanType)
            AddField("LateFeeCharged", MLP2BaseDataTypes.BooleanType)
            AddField("LateFeeAmount", MLP2BaseDataTypes.DoubleDataType)
            AddField("Number", MLP2BaseDataTypes.IntegerDataType)
            AddField("Description", MLP2BaseDataTypes.TextDataType, 50)
            AddField("Principal", MLP2BaseDataTypes.DoubleDataType)
            AddField("Interest", MLP2BaseDataTypes.DoubleDataType)
            AddField("ThirdParty", MLP2BaseDataTypes.DoubleDataType)
            AddField("FeesRepaid", MLP2BaseDataTypes.DoubleDataType)
            AddField("Rate", MLP2BaseDataTypes.DoubleDataType)
            AddField("Balance", MLP2BaseDataTypes.DoubleDataType)
            AddField("Custom1", MLP2BaseDataTypes.TextDataType, 50)
            AddField("Custom2", MLP2BaseDataTypes.TextDataType, 50)

        End Sub

        Public Overrides ReadOnly Property ToString() As String
            Get
                Dim ret As String

                ' Example: with CurrencyChar "$", CurrencyPrecision 2 and an Amount of 1234.5,
                ' this gives "<short date> - $1,234.50". The date form and digit grouping follow
                ' regional settings.
                ret = FormatDateTime(Me("DateApplied"), DateFormat.ShortDate) & " - " & MLP2.Config.CurrencyChar & FormatNumber(Me("Amount"), MLP2.Config.CurrencyPrecision)

                Return ret
            End Get
        End Property

        ''' <summary>
        ''' Orders by DateApplied, then DateReceived, then Amount. Payments that are equal on all
        ''' three return 0. obj is read through its default indexer, so it must carry these same
        ''' field names.
        ''' </summary>
        Friend Overrides Function CompareWith(ByVal obj As Object) As Integer
            ' obj is typed Object, so obj("...") is resolved at run time. Example: two payments
            ' share DateApplied and DateReceived, with Amount 100 against 250, so the Amount test
            ' returns -1.
            If Me("DateApplied") > obj("DateApplied") Then
                Return 1
            ElseIf Me("DateApplied") < obj("DateApplied") Then
                Return -1
            ElseIf Me("DateReceived") > obj("DateReceived") Then
                Return 1
            ElseIf Me("DateReceived") < obj("DateReceived") Then
                Return -1
            ElseIf Me("Amount") > obj("Amount") Then
                Return 1
            ElseIf Me("Amount") < obj("Amount") Then
                Return -1
            Else
                ' Reached only when DateApplied, DateReceived and Amount all compare equal.
                Return 0
            End If
        End Function
    End Class
End Namespace
