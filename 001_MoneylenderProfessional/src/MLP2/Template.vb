' Namespace MLP2 holds a print layout template record. It stores a title, a description, spacing
' and offset values as doubles, voucher and paper type codes as bytes, and page width and height.
' The constructor registers these fields through InitializeFields. ToString shows the title alone,
' and CompareWith sorts templates by title and then by description.
Namespace MLP2
Public Class Template
    Inherits LoanObject
    Public Sub New(Optional Offset As Long = 0, Optional ObjectID As Long = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.Template

        InitializeFields()
    End Sub

    Public Overrides Sub InitializeFields()
        AddField("Title", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Description", MLP2BaseDataTypes.TextDataType, 467)
        AddField("VerticalSpacing", MLP2BaseDataTypes.DoubleDataType)
        AddField("HorizontalSpacing", MLP2BaseDataTypes.DoubleDataType)
        AddField("VerticalOffset", MLP2BaseDataTypes.DoubleDataType)
        AddField("HorizontalOffset", MLP2BaseDataTypes.DoubleDataType)
        AddField("VoucherType", MLP2BaseDataTypes.ByteType)
        AddField("PaperType", MLP2BaseDataTypes.ByteType)
        AddField("PageWidth", MLP2BaseDataTypes.LongDataType)
        AddField("PageHeight", MLP2BaseDataTypes.LongDataType)
    End Sub

    Public Overrides ReadOnly Property ToString As String
        Get
            Dim sRet As String = Me("Title")
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' When two templates share a title, the description decides the order, and the result is 0
    ''' only when both fields are equal.
    ''' </summary>
    Friend Overrides Function CompareWith(obj As Object) As Integer
        If Me("Title") > obj("Title") Then Return 1
        If Me("Title") < obj("Title") Then Return -1
        If Me("Description") > obj("Description") Then Return 1
        If Me("Description") < obj("Description") Then Return -1

        Return 0
    End Function
End Class
End Namespace
