' Defines a loan-attached notes record made of a loan ID and ten free-text slots, whose maximum
' lengths drop from 5000 for the first to 500 for the next four and 50 for the last five. The
' constructor stores the object ID and type tag before building the fields.
Namespace MLP2

Public Class ExtendedLoanNotes
    Inherits LoanObject

    Public Sub New(Optional ByVal Offset As Long = 0, Optional ObjectID As Long = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.ExtendedLoanNotes
        InitializeFields()
    End Sub

    Public Overrides Sub InitializeFields()
        AddField("LoanID", MLP2BaseDataTypes.LongDataType)

        AddField("Note0", MLP2BaseDataTypes.TextDataType, 5000)
        AddField("Note1", MLP2BaseDataTypes.TextDataType, 500)
        AddField("Note2", MLP2BaseDataTypes.TextDataType, 500)
        AddField("Note3", MLP2BaseDataTypes.TextDataType, 500)
        AddField("Note4", MLP2BaseDataTypes.TextDataType, 500)
        AddField("Note5", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Note6", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Note7", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Note8", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Note9", MLP2BaseDataTypes.TextDataType, 50)


    End Sub
    Public Overrides ReadOnly Property ToString() As String
        Get
            ' The loan ID is appended straight after the label text, so loan 42 reads "Extended
            ' Notes For42".
            ToString = "Extended Notes For" & CType(Me("LoanID"), String)
        End Get
    End Property

    Friend Overrides Function CompareWith(ByVal obj As Object) As Integer
        Return 0    ' sort by loan ID - no change, so return 0
    End Function
End Class

End Namespace
