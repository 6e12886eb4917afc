' Namespace MLP2 holds the record for an extra fee charged against a loan, which can be tied to a
' third party. The constructor sets the ID and object type and then calls InitializeFields, which
' registers each typed field through AddField. Values are then read through the default indexer by
' field name. ToString builds a one-line label from the charge date, the amount in the configured
' currency and the split description. CompareWith sorts fees by charge date and then by amount.
Namespace MLP2
Public Class AdditionalFee
    Inherits LoanObject

    ''' <summary>
    ''' The ID and type tag are set before InitializeFields runs, so the full field set exists as
    ''' soon as the object is built.
    ''' </summary>
    Public Sub New(Optional Offset As Long = 0, Optional ObjectID As Long = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.AdditionalFee

        InitializeFields()
    End Sub

    Public Overrides Sub InitializeFields()
        AddField("ThirdPartyID", MLP2BaseDataTypes.LongDataType)
        AddField("LoanID", MLP2BaseDataTypes.LongDataType)
        AddField("Amount", MLP2BaseDataTypes.DoubleDataType)
        AddField("DateCharged", MLP2BaseDataTypes.DateTimeDataType)
        AddField("AccountNumber", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Separate", MLP2BaseDataTypes.BooleanType)

        'new
        AddField("SplitDescription", MLP2BaseDataTypes.TextDataType, 40)

        'custom fields
        AddField("Custom1", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom2", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom3", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom4", MLP2BaseDataTypes.TextDataType, 50)
    End Sub

    Public Overrides ReadOnly Property ToString As String
        Get
            ' For an amount of 12.5 with a precision of 2 and an empty SplitDescription, the label
            ' is the short date, " - ", the currency character and "12.50". The space that would
            ' trail it is removed by the outer Trim.
            Dim sReturnString As String = Trim(FormatDateTime(Me("DateCharged"), DateFormat.ShortDate) + " - " + Config.CurrencyChar + FormatNumber(Me("Amount"), Config.CurrencyPrecision) + " " + Trim(Me("SplitDescription")))
            Return sReturnString
        End Get
    End Property

    ''' <summary>
    ''' The charge date decides the order and the amount only breaks ties, so 0 means both values
    ''' are equal. The fields of obj are read late-bound through its default indexer.
    ''' </summary>
    Friend Overrides Function CompareWith(obj As Object) As Integer
        If Me("DateCharged") > obj("DateCharged") Then Return 1
        If Me("DateCharged") < obj("DateCharged") Then Return -1
        If Me("Amount") > obj("Amount") Then Return 1
        If Me("Amount") < obj("Amount") Then Return -1

        Return 0
    End Function

End Class
End Namespace
