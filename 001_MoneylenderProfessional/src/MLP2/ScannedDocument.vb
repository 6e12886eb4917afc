Namespace MLP2
Public MustInherit Class ScannedDocument
    Inherits LoanObject


    ''' <summary>
    ''' Each concrete document type supplies its own rendering onto g, offset by nvLeft and nvTop.
    ''' </summary>
    Public MustOverride Sub Draw(ByVal g As Graphics, ByVal nvLeft As Single, ByVal nvTop As Single)

    Public Sub New()
    End Sub

    Friend Overrides Function CompareWith(ByVal obj As Object) As Integer
        With DirectCast(obj, ScannedDocument)
            ' Sorted by date, with ties broken by title. DirectCast throws if obj is not a
            ' ScannedDocument.
            Dim ib As Integer = CDate(Me("DocumentDate")).CompareTo(CDate(.Item("DocumentDate")))
            If ib = 0 Then
                ib = Me("Title").CompareTo(.Item("Title"))
            End If

            ' A negative result means this document sorts before obj, and zero means the date and
            ' title both match.
            Return ib
        End With

    End Function

    ''' <summary>
    ''' The field names registered here are the keys that CompareWith and ToString read through the
    ''' default indexer, so renaming one means changing those lookups too.
    ''' </summary>
    Public Overrides Sub InitializeFields()

        AddField("LoanID", MLP2BaseDataTypes.LongDataType)
        AddField("DocumentType", MLP2BaseDataTypes.ByteType)
        AddField("Title", MLP2BaseDataTypes.TextDataType, 80)
        AddField("DocumentDate", MLP2BaseDataTypes.DateTimeDataType)

    End Sub

    ''' <summary>
    ''' The text is the short date, a spaced hyphen, then the title.
    ''' </summary>
    Overrides ReadOnly Property ToString() As String
        Get
            ' Short date format follows the current culture.
            Return FormatDateTime(Me("DocumentDate"), DateFormat.ShortDate) & " - " & Me("Title")
        End Get
    End Property
End Class
End Namespace
