' Payment is a loan record object holding one payment's amount, its applied and received dates,
' and its split into principal, interest, third-party and fee parts. It also holds late-fee
' details, a number, a description, and the rate and balance fields. ToString shows the applied
' date with the amount, and CompareWith orders payments by date.
Namespace MLP2
Public Class Payment
    Inherits LoanObject
    Public Sub New(Optional ByVal Offset As Long = 0, Optional ByVal ObjectID As Long = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.Payment
        InitializeFields()
    End Sub
    Public Overrides Sub InitializeFields()
        AddField("LoanID", MLP2BaseDataTypes.LongDataType)
        AddField("Amount", MLP2BaseDataTypes.DoubleDataType)
        AddField("DateApplied", MLP2BaseDataTypes.DateTimeDataType)
        AddField("DateReceived", MLP2BaseDataTypes.DateTimeDataType)
        AddField("PrincipalOnly", MLP2BaseDataTypes.ByteType)
        AddField("LateFeeCharged", MLP2BaseDataTypes.BooleanType)
        AddField("LateFeeAmount", MLP2BaseDataTypes.DoubleDataType)
        AddField("Number", MLP2BaseDataTypes.IntegerDataType)
        AddField("Description", MLP2BaseDataTypes.TextDataType, 49)
        AddField("LateFeeWaived", MLP2BaseDataTypes.BooleanType)
        AddField("Principal", MLP2BaseDataTypes.DoubleDataType)
        AddField("Interest", MLP2BaseDataTypes.DoubleDataType)
        AddField("ThirdParty", MLP2BaseDataTypes.DoubleDataType)
        AddField("FeesRepaid", MLP2BaseDataTypes.DoubleDataType) ' total fee portion of payment
        AddField("Rate", MLP2BaseDataTypes.DoubleDataType)
        AddField("Balance", MLP2BaseDataTypes.DoubleDataType)
        AddField("Custom1", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom2", MLP2BaseDataTypes.TextDataType, 50)
    End Sub
    ''' <summary>
    ''' The result is a short date, " - ", Config.CurrencyChar and Amount rounded to
    ''' Config.CurrencyPrecision decimal places.
    ''' </summary>
    Public Overrides ReadOnly Property ToString() As String
        Get
            Return FormatDateTime(CDate(Item("DateApplied")), DateFormat.ShortDate) + " - " & Config.CurrencyChar & FormatNumber(Item("Amount"), Config.CurrencyPrecision)
        End Get
    End Property
    ''' <summary>
    ''' Only the calendar date of DateApplied is compared, then that of DateReceived, then Amount,
    ''' so the time of day never affects the order. For example, two payments applied on the same
    ''' day at 9:00 and at 17:00 tie on DateApplied and are ordered by DateReceived. obj is read
    ''' late-bound and must expose these fields as dates.
    ''' </summary>
    Friend Overrides Function CompareWith(obj As Object) As Integer
        If Me.Item("DateApplied").Date > obj("DateApplied").Date Then
            CompareWith = 1
        ElseIf Me.Item("DateApplied").Date < obj("DateApplied").Date Then
            CompareWith = -1
        ElseIf Me.Item("DateReceived").Date > obj("DateReceived").Date Then
            CompareWith = 1
        ElseIf Me.Item("DateReceived").Date < obj("DateReceived").Date Then
            CompareWith = -1
        ElseIf Me.Item("Amount") > obj("Amount") Then
            CompareWith = 1
        ElseIf Me.Item("Amount") < obj("Amount") Then
            CompareWith = -1
        Else
            CompareWith = 0
        End If
    End Function
End Class
End Namespace
