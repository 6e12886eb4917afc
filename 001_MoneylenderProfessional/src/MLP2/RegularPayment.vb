' A scheduled payment amount for a loan taking effect on a given date, ordered by date and then by
' amount.
Namespace MLP2


Public Class RegularPayment
    Inherits LoanObject

    Public Sub New(Optional ByVal Offset As Long = 0, Optional ObjectID As Long = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.RegularPayment
        InitializeFields()
    End Sub

    ''' <summary>
    ''' Payments on the same effective date fall back to comparing amounts, so 100 sorts before 250.
    ''' </summary>
    Friend Overrides Function CompareWith(ByVal obj As Object) As Integer
        Dim obj2 As Date

        obj2 = obj("EffectiveDate")

        If (Me("EffectiveDate") > obj2) Then
            Return 1
        ElseIf (Me("EffectiveDate") < obj2) Then
            Return -1
        Else
            Return Me("Amount").CompareTo(obj("Amount"))
        End If
    End Function

    Public Overrides Sub InitializeFields()
        AddField("LoanID", MLP2BaseDataTypes.LongDataType)
        AddField("EffectiveDate", MLP2BaseDataTypes.DateTimeDataType)
        AddField("Amount", MLP2BaseDataTypes.DoubleDataType)
        AddField("Custom1", MLP2BaseDataTypes.TextDataType, 49)
        AddField("ForceIntOnly", MLP2BaseDataTypes.ByteType)

    End Sub

    Public Overrides ReadOnly Property ToString() As String
        Get
            ' The currency symbol and number of decimals come from Config, so the same payment
            ' shows differently when those settings change.
            ToString = FormatDateTime(Me("EffectiveDate"), DateFormat.ShortDate) & " - " & Config.CurrencyChar & FormatNumber(Me("Amount"), Config.CurrencyPrecision)
        End Get
    End Property

End Class
End Namespace
