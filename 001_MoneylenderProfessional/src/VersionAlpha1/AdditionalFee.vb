' Defines a loan fee record as a LoanObject. The constructor sets the object type and declares its
' typed fields. ToString builds a one-line label from the date, amount and description, and
' CompareWith orders fees by charge date and then by amount.
Imports Moneylender_Professional.MLP2

Namespace VersionAlpha1
    Public Class AdditionalFee
        Inherits LoanObject

        Public Sub New(Optional ByVal Offset As Long = 0, Optional ByVal ObjectID As Long = 0)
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
            AddField("SplitDescription", MLP2BaseDataTypes.TextDataType, 40)

            AddField("Custom1", MLP2BaseDataTypes.TextDataType, 50)
            AddField("Custom2", MLP2BaseDataTypes.TextDataType, 50)
            AddField("Custom3", MLP2BaseDataTypes.TextDataType, 50)
            AddField("Custom4", MLP2BaseDataTypes.TextDataType, 50)

        End Sub

        Public Overrides ReadOnly Property ToString() As String
            Get
                Dim ret As String

                ' The label is the short-format date, then the configured currency character, then
                ' the amount rounded to CurrencyPrecision digits. The outer Trim removes the
                ' trailing space that is left when SplitDescription is empty.
                ret = Trim(FormatDateTime(Me("DateCharged"), DateFormat.ShortDate) & " - " & MLP2.Config.CurrencyChar & FormatNumber(Me("Amount"), MLP2.Config.CurrencyPrecision) & " " & Trim(Me("SplitDescription")))

                Return ret
            End Get
        End Property

        ''' <summary>
        ''' Fees are sorted by DateCharged, and Amount is checked only when the dates are equal. Two
        ''' fees with the same day and amount compare as 0. The other object is read late-bound
        ''' through its default indexer.
        ''' </summary>
        Friend Overrides Function CompareWith(ByVal obj As Object) As Integer
            If Me("DateCharged") > obj("DateCharged") Then
                Return 1
            ElseIf Me("DateCharged") < obj("DateCharged") Then
                Return -1
            ElseIf Me("Amount") > obj("Amount") Then
                Return 1
            ElseIf Me("Amount") < obj("Amount") Then
                Return -1
            Else
                Return 0
            End If
        End Function
    End Class
End Namespace
