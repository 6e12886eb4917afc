' Rate is a loan record object holding a rate value that takes effect on a given date. ToString
' shows it as a short date and a percentage rounded to Config.RatePrecision, and CompareWith
' orders rates by date.
Namespace MLP2
Public Class Rate
    Inherits LoanObject
    Public Sub New(Optional ByVal Offset As Long = 0, Optional ByVal ObjectID As Long = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.Rate
        InitializeFields()
    End Sub
    Public Overrides Sub InitializeFields()
        AddField("LoanID", MLP2BaseDataTypes.LongDataType)
        AddField("EffectiveDate", MLP2BaseDataTypes.DateTimeDataType)
        AddField("Rate", MLP2BaseDataTypes.DoubleDataType)
        AddField("Custom1", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom2", MLP2BaseDataTypes.TextDataType, 50)
    End Sub
    Public Overrides ReadOnly Property ToString() As String
        Get
            Return FormatDateTime(CDate(Item("EffectiveDate")), DateFormat.ShortDate) + " - " & FormatNumber(Item("Rate"), Config.RatePrecision) & "%"
        End Get
    End Property
    ''' <summary>
    ''' Unlike Payment, this compares the full EffectiveDate value, time included. Equal dates put
    ''' the lower Rate first, and obj is read late-bound by field name.
    ''' </summary>
    Friend Overrides Function CompareWith(obj As Object) As Integer
        If Me.Item("EffectiveDate") > obj("EffectiveDate") Then
            CompareWith = 1
        ElseIf Me.Item("EffectiveDate") < obj("EffectiveDate") Then
            CompareWith = -1
        ElseIf Me.Item("Rate") > obj("Rate") Then
            CompareWith = 1
        ElseIf Me.Item("Rate") < obj("Rate") Then
            CompareWith = -1
        Else
            CompareWith = 0
        End If
    End Function
End Class
End Namespace
