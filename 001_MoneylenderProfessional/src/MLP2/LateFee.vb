' LateFee is a loan record object holding an effective date and an Amount that is either a
' percentage or a currency value, as the IsPercent byte field selects. The IsPercent property
' exposes that byte as a Boolean, ToString formats Amount to match, and CompareWith orders fees by
' date and then by amount.
Namespace MLP2
Public Class LateFee
    Inherits LoanObject
    Public Sub New(Optional ByVal Offset As Long = 0, Optional ByVal ObjectID As Long = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.LateFee
        InitializeFields()
    End Sub
    Public Overrides Sub InitializeFields()
        AddField("LoanID", MLP2BaseDataTypes.LongDataType)
        AddField("EffectiveDate", MLP2BaseDataTypes.DateTimeDataType)
        AddField("Amount", MLP2BaseDataTypes.DoubleDataType)
        AddField("IsPercent", MLP2BaseDataTypes.ByteType)
    End Sub
    ''' <summary>
    ''' Stored as 1 or 0. The getter treats only 1 as True, so any other byte value reads as False.
    ''' </summary>
    Public Property IsPercent() As Boolean
        Get
            Return Me.Item("IsPercent") = 1
        End Get
        Set(Value As Boolean)
            If Value Then
                Me.Item("IsPercent") = 1
            Else
                Me.Item("IsPercent") = 0
            End If
        End Set
    End Property
    Public Overrides ReadOnly Property ToString() As String
        Get
            Return FormatDateTime(Me.Item("EffectiveDate"), DateFormat.ShortDate) & " - " & _
                IIf(Me.IsPercent, FormatNumber(Me.Item("Amount"), Config.RatePrecision) & "%", Config.CurrencyChar & FormatNumber(Me.Item("Amount"), Config.CurrencyPrecision))
        End Get
    End Property
    ''' <summary>
    ''' obj is read late-bound by field name, so it must offer EffectiveDate and Amount. Equal dates
    ''' put the smaller Amount first, whatever IsPercent is on either fee.
    ''' </summary>
    Friend Overrides Function CompareWith(obj As Object) As Integer
        If Item("EffectiveDate") > obj("EffectiveDate") Then
            CompareWith = 1
        ElseIf Item("EffectiveDate") < obj("EffectiveDate") Then
            CompareWith = -1
        ElseIf Item("Amount") > obj("Amount") Then
            CompareWith = 1
        ElseIf Item("Amount") < obj("Amount") Then
            CompareWith = -1
        Else
            CompareWith = 0
        End If
    End Function
End Class
End Namespace
