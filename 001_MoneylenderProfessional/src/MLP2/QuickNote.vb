' A dated note on a loan, with a short description, template ID and two longer text fields,
' ordered by date and then by description. ReadWithinRange fills the object from a binary stream
' and reports whether its NoteDate lies after dt1 and on or before dt2.
Imports System.IO

Namespace MLP2

Public Class QuickNote
    Inherits LoanObject

    Public Sub New()
        otType = MLP2ObjectTypes.QuickNote
        InitializeFields()
    End Sub

    Friend Overrides Function CompareWith(ByVal obj As Object) As Integer
        If (Me("NoteDate") = obj("NoteDate")) Then
            CompareWith = CStr(Me("ShortDesc")).CompareTo(obj("ShortDesc"))
        Else
            CompareWith = CDate(Me("NoteDate")).CompareTo(obj("NoteDate"))
        End If
    End Function

    Public Overrides Sub InitializeFields()

        AddField("LoanID", MLP2BaseDataTypes.LongDataType)
        AddField("TemplateID", MLP2BaseDataTypes.LongDataType)
        AddField("NoteDate", MLP2BaseDataTypes.DateTimeDataType)
        AddField("ShortDesc", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Field1", MLP2BaseDataTypes.TextDataType, 3000)
        AddField("Field2", MLP2BaseDataTypes.TextDataType, 500)

    End Sub
    Public Overrides ReadOnly Property ToString() As String
        Get
            ToString = FormatDateTime(Me("NoteDate"), DateFormat.ShortDate) & " - " & Me("ShortDesc")
        End Get
    End Property

    ''' <summary>
    ''' Reads the ID, type byte and deleted flag, then each field in registration order. It returns
    ''' False as soon as NoteDate falls outside the range, leaving later fields unread; a note dated
    ''' exactly dt1 gives False and one dated exactly dt2 gives True.
    ''' </summary>
    Public Function ReadWithinRange(br As BinaryReader, dt1 As Date, dt2 As Date) As Boolean

        nvObjectID = br.ReadInt64
        otType = CType(br.ReadByte, MLP2ObjectTypes)
        bDeleted = br.ReadBoolean

        SyncLock colFields
            Dim nvEnumerator As IEnumerator = colFields.GetEnumerator
            Dim nvField As LoanField
            nvEnumerator.Reset()

            Do While nvEnumerator.MoveNext
                nvField = CType(nvEnumerator.Current, LoanField)
                nvField.Read(br, False)

                If nvField.Name = "NoteDate" Then
                    If Not ((nvField.Value > dt1) And (nvField.Value <= dt2)) Then
                        Return False
                    End If
                    ReadWithinRange = True
                End If
            Loop
        End SyncLock

    End Function
End Class

End Namespace
