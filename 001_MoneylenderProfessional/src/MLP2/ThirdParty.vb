' Namespace MLP2 holds a third-party record, such as a payee, with name, company, phone, email,
' physical and mailing address, notes and custom fields. InitializeFields registers these fields,
' and the constructor calls it. ToString picks a single display name, choosing the payable-to name
' first, then the company, then a "Last, First" form. CompareWith sorts records alphabetically by
' that display name, so any change to ToString also changes the sort order.
Namespace MLP2
Public Class ThirdParty
    Inherits LoanObject
    Public Sub New(Optional Offset As Long = 0, Optional ObjectID As Long = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.ThirdParty

        InitializeFields()
    End Sub

    Public Overrides Sub InitializeFields()

        AddField("FirstName", MLP2BaseDataTypes.TextDataType, 50)
        AddField("MiddleName", MLP2BaseDataTypes.TextDataType, 50)
        AddField("LastName", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Company", MLP2BaseDataTypes.TextDataType, 150)

        'new stuff
        AddField("PayableTo", MLP2BaseDataTypes.TextDataType, 150)

        AddField("DayPhone", MLP2BaseDataTypes.TextDataType, 50)
        AddField("EveningPhone", MLP2BaseDataTypes.TextDataType, 50)
        AddField("OtherPhone", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Fax", MLP2BaseDataTypes.TextDataType, 50)
        AddField("EmailAddress", MLP2BaseDataTypes.TextDataType, 50)

        AddField("PhysicalAddress", MLP2BaseDataTypes.TextDataType, 80)
        AddField("PhysicalAddress2", MLP2BaseDataTypes.TextDataType, 50)
        AddField("PhysicalCity", MLP2BaseDataTypes.TextDataType, 80)
        AddField("PhysicalState", MLP2BaseDataTypes.TextDataType, 50)
        AddField("PhysicalCountry", MLP2BaseDataTypes.TextDataType, 50)
        AddField("PhysicalPostalCode", MLP2BaseDataTypes.TextDataType, 30)

        AddField("MailingAddress", MLP2BaseDataTypes.TextDataType, 80)
        AddField("MailingAddress2", MLP2BaseDataTypes.TextDataType, 50)
        AddField("MailingCity", MLP2BaseDataTypes.TextDataType, 80)
        AddField("MailingState", MLP2BaseDataTypes.TextDataType, 50)
        AddField("MailingCountry", MLP2BaseDataTypes.TextDataType, 50)
        AddField("MailingPostalCode", MLP2BaseDataTypes.TextDataType, 30)

        AddField("Notes", MLP2BaseDataTypes.TextDataType, 500)

        'custom fields
        AddField("Custom1", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom2", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom3", MLP2BaseDataTypes.TextDataType, 50)
        AddField("Custom4", MLP2BaseDataTypes.TextDataType, 50)

    End Sub

    Public Overrides ReadOnly Property ToString As String
        Get
            Dim sRet As String
            ' With PayableTo and Company empty, a LastName of "Smith" and a FirstName of "Ann"
            ' give "Smith, Ann". An empty LastName gives "Ann" alone, because the comma is added
            ' only when sRet already holds text.
            If Len(Me("PayableTo")) > 0 Then
                sRet = Me("PayableTo") 'priority #1
            ElseIf Len(Me("Company")) > 0 Then
                sRet = Me("Company") 'priority #2
            Else
                sRet = Me("LastName")
                If Len(Me("FirstName")) > 0 Then
                    If Len(sRet) > 0 Then sRet = sRet & ", "
                    sRet = sRet + Me("FirstName")
                End If
            End If

            Return sRet

        End Get
    End Property

    Friend Overrides Function CompareWith(obj As Object) As Integer
        ' If the argument is not a LoanObject, the method returns 0 and treats the two as equal
        ' instead of failing.
        Dim other As LoanObject = TryCast(obj, LoanObject)
        If other Is Nothing Then Return 0
        ' The strings are compared with the relational operators, so the order follows the
        ' project's Option Compare setting.
        If Me.ToString > other.ToString Then Return 1
        If Me.ToString < other.ToString Then Return -1

        Return 0
    End Function

End Class
End Namespace
