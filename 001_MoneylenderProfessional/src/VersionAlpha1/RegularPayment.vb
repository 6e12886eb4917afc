' Represents one scheduled loan payment: the constructor stores the ID and type, then registers
' its four fields through the base class; payments are ordered by effective date, then by amount.
Namespace VersionAlpha1
Public Class RegularPayment
    Inherits LoanObject

    Public Sub New(Optional ByVal Offset As Long = 0, Optional ByVal ObjectID As Long = 0)
        MyBase.New()
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.RegularPayment
        Call InitializeFields()
    End Sub

    Friend Overrides Function CompareWith(ByVal obj As Object) As Integer
        Dim L1 As Date = obj("EffectiveDate")
        If Me("EffectiveDate") > L1 Then
            Return 1
        ElseIf Me("EffectiveDate") < L1 Then
            Return -1
        Else
            ' When the dates are equal, the amounts are compared as Double, so a payment of 100
            ' sorts before one of 250 on the same day.
            Return CDbl(Me("Amount")).CompareTo(CDbl(obj("Amount")))
        End If
    End Function

    Public Overrides Sub InitializeFields()
        MyBase.AddField("LoanID", MLP2BaseDataTypes.LongDataType)
        MyBase.AddField("EffectiveDate", MLP2BaseDataTypes.DateTimeDataType)
        MyBase.AddField("Amount", MLP2BaseDataTypes.DoubleDataType)
        MyBase.AddField("Custom1", MLP2BaseDataTypes.TextDataType, 50)
    End Sub

    Public Overrides ReadOnly Property ToString() As String
        Get
            ' Shows the short date, a dash, the configured currency symbol, then the amount at the
            ' configured precision.
            Return FormatDateTime(Me("EffectiveDate"), DateFormat.ShortDate) & " - " &
            MLP2.Config.CurrencyChar & FormatNumber(Me("Amount"), MLP2.Config.CurrencyPrecision)
        End Get
    End Property
End Class
End Namespace
