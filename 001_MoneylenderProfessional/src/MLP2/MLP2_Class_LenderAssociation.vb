' Two loan-to-lender link records with the same fields: loan, lender, share of interest, start and
' end dates and price paid. Both sort by AssociatedDate and break ties by PercentInterest, and
' both describe themselves as a date range followed by the percentage. They differ in where the
' discount lives: LenderAssociation1 keeps it in a private variable outside the field list, while
' LenderAssociation2 stores it in an extra DiscountRatio field.
Namespace MLP2

Public Class LenderAssociation1
    Inherits LoanObject

    ''' <summary>
    ''' Starts at -1 until DiscountPercent is set; since it is not registered with AddField, it is
    ''' held only in this instance, apart from the field values.
    ''' </summary>
    Private nvDiscount As Double = -1

    Public Sub New(Optional ByVal Offset As Long = 0, Optional ObjectID As Long = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.LenderAssociation
        InitializeFields()
    End Sub

    ''' <summary>
    ''' Two links starting on the same day at 10 and 12.5 percent compare as -1, so the 10 percent
    ''' link comes first; otherwise the earlier start date comes first.
    ''' </summary>
    Friend Overrides Function CompareWith(ByVal obj As Object) As Integer
        Dim Obj2 As LenderAssociation1 = CType(obj, LenderAssociation1)

        If (Me("AssociatedDate") = Obj2("AssociatedDate")) Then
            Return CDbl(Me("PercentInterest")).CompareTo(Obj2("PercentInterest"))
        End If

        Return CDate(Me("AssociatedDate")).CompareTo(Obj2("AssociatedDate"))
    End Function

    Public Property DiscountPercent() As Double
        Get
            DiscountPercent = nvDiscount
        End Get
        Set(ByVal Value As Double)
            nvDiscount = Value
        End Set
    End Property

    Public Overrides Sub InitializeFields()
        AddField("LoanID", MLP2BaseDataTypes.LongDataType)
        AddField("LenderID", MLP2BaseDataTypes.LongDataType)
        AddField("PercentInterest", MLP2BaseDataTypes.DoubleDataType)
        AddField("AssociatedDate", MLP2BaseDataTypes.DateTimeDataType)
        AddField("DissociatedDate", MLP2BaseDataTypes.DateTimeDataType)
        AddField("PricePaid", MLP2BaseDataTypes.DoubleDataType)
    End Sub
    Public Overrides ReadOnly Property ToString() As String
        Get
            ' Gives the short start date, " to ", the short end date, then the percentage to two
            ' decimals, so 25 percent ends in " - 25.00%".
            ToString = FormatDateTime(Me("AssociatedDate"), DateFormat.ShortDate) & " to " & FormatDateTime(Me("DissociatedDate"), DateFormat.ShortDate) & " - " & FormatNumber(Me("PercentInterest"), 2) & "%"
        End Get
    End Property

End Class

Public Class LenderAssociation2
    Inherits LoanObject

    Public Sub New(Optional ByVal Offset As Long = 0, Optional ObjectID As Long = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.LenderAssociation2
        InitializeFields()
    End Sub

    Friend Overrides Function CompareWith(ByVal obj As Object) As Integer
        Dim Obj2 As LenderAssociation2 = CType(obj, LenderAssociation2)

        If (Me("AssociatedDate") = Obj2("AssociatedDate")) Then
            Return CDbl(Me("PercentInterest")).CompareTo(Obj2("PercentInterest"))
        End If

        Return CDate(Me("AssociatedDate")).CompareTo(Obj2("AssociatedDate"))
    End Function

    Public Property DiscountPercent() As Double
        Get
            ' Read and written through the DiscountRatio field, so the discount is kept with the
            ' other field values rather than in a separate variable.
            DiscountPercent = Me("DiscountRatio")
        End Get
        Set(ByVal Value As Double)
            Me("DiscountRatio") = Value
        End Set
    End Property

    Public Overrides Sub InitializeFields()
        AddField("LoanID", MLP2BaseDataTypes.LongDataType)
        AddField("LenderID", MLP2BaseDataTypes.LongDataType)
        AddField("PercentInterest", MLP2BaseDataTypes.DoubleDataType)
        AddField("AssociatedDate", MLP2BaseDataTypes.DateTimeDataType)
        AddField("DissociatedDate", MLP2BaseDataTypes.DateTimeDataType)
        AddField("PricePaid", MLP2BaseDataTypes.DoubleDataType)
        AddField("DiscountRatio", MLP2BaseDataTypes.DoubleDataType)
    End Sub
    Public Overrides ReadOnly Property ToString() As String
        Get
            ToString = FormatDateTime(Me("AssociatedDate"), DateFormat.ShortDate) & " to " & FormatDateTime(Me("DissociatedDate"), DateFormat.ShortDate) & " - " & FormatNumber(Me("PercentInterest"), 2) & "%"
        End Get
    End Property

End Class
End Namespace
