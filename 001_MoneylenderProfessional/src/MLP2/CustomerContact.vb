' Namespace MLP2 holds a customer contact log entry that links a borrower, a loan and a user. The
' entry stores the customer name, the reason, the date, the details and the resolution. The
' constructor tags the type and registers the fields through InitializeFields, with the four
' custom text slots first. CompareWith orders entries by contact date and then by customer name.
Namespace MLP2
Public Class CustomerContact
    Inherits LoanObject
    Public Sub New(Optional Offset As Long = 0, Optional ObjectID As Long = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.CustomerContact

        InitializeFields()
    End Sub

    Public Overrides Sub InitializeFields()

        AddField("Custom1", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom2", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom3", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom4", MLP2BaseDataTypes.TextDataType, 50)

        AddField("BorrowerID", MLP2BaseDataTypes.LongDataType)
        AddField("LoanID", MLP2BaseDataTypes.LongDataType)
        AddField("UserID", MLP2BaseDataTypes.LongDataType)

        AddField("CustomerName", MLP2BaseDataTypes.TextDataType, 50)
        AddField("ReasonForContact", MLP2BaseDataTypes.TextDataType, 500)
        AddField("ContactDate", MLP2BaseDataTypes.DateTimeDataType)
        AddField("Details", MLP2BaseDataTypes.TextDataType, 500)
        AddField("Resolution", MLP2BaseDataTypes.TextDataType, 500)
    End Sub

    Public Overrides ReadOnly Property ToString As String
        Get

        End Get
    End Property

    ''' <summary>
    ''' Entries with the same ContactDate fall back to a comparison of CustomerName as text. The
    ''' result is 0 only when both values match.
    ''' </summary>
    Friend Overrides Function CompareWith(obj As Object) As Integer
        If Me("ContactDate") > obj("ContactDate") Then Return 1
        If Me("ContactDate") < obj("ContactDate") Then Return -1

        If Me("CustomerName") > obj("CustomerName") Then Return 1
        If Me("CustomerName") < obj("CustomerName") Then Return -1

        Return 0
    End Function
End Class
End Namespace
