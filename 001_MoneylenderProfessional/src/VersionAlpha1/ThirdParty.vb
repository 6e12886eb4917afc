' Models a third party on a loan as a LoanObject with name, company, payee, contact, address,
' notes and custom text fields. ToString picks one display label from those fields, and
' CompareWith sorts third parties by that label alone. Two parties with the same label therefore
' compare as equal even if their other fields differ.
Namespace VersionAlpha1
    Public Class ThirdParty
        Inherits LoanObject

        ''' <summary>
        ''' ObjectID is stored and the type tag is set before InitializeFields declares the fields.
        ''' </summary>
        Public Sub New(Optional ByVal Offset As Long = 0, Optional ByVal ObjectID As Long = 0)
            nvObjectID = ObjectID
            otType = MLP2ObjectTypes.ThirdParty

            InitializeFields()
        End Sub

        Public Overrides Sub InitializeFields()
            AddField("FirstName", MLP2BaseDataTypes.TextDataType, 50)
            AddField("MiddleName", MLP2BaseDataTypes.TextDataType, 50)
            AddField("LastName", MLP2BaseDataTypes.TextDataType, 50)
            AddField("Company", MLP2BaseDataTypes.TextDataType, 150)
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

            AddField("Custom1", MLP2BaseDataTypes.TextDataType, 50)
            AddField("Custom2", MLP2BaseDataTypes.TextDataType, 50)
            AddField("Custom3", MLP2BaseDataTypes.TextDataType, 50)
            AddField("Custom4", MLP2BaseDataTypes.TextDataType, 50)
        End Sub

        Public Overrides ReadOnly Property ToString() As String
            Get
                Dim ret As String

                ' PayableTo takes precedence over Company, and Company over the person's name.
                ' Example: with PayableTo and Company empty, LastName "B" and FirstName "A" give
                ' "B, A". The comma is added only when both names are present. A first name "A"
                ' alone gives "A", and when all four are empty the result is whatever LastName
                ' holds.
                If Len(Me("PayableTo")) > 0 Then
                    ret = Me("PayableTo")
                ElseIf Len(Me("Company")) > 0 Then
                    ret = Me("company")
                Else
                    ret = Me("LastName")
                    If Len(Me("FirstName")) > 0 Then
                        If Len(ret) > 0 Then ret = ret & ", "
                        ret = ret + Me("FirstName")
                    End If
                End If

                Return ret
            End Get
        End Property

        Friend Overrides Function CompareWith(ByVal obj As Object) As Integer


            'Typically, we'd be checking against the SSN, but for third parties, the key is the ToString property
            Dim other As LoanObject = TryCast(obj, LoanObject)
            ' If obj is not a LoanObject, its label defaults to this object's own label and the
            ' result is 0. Otherwise the two labels compare as strings under the project's Option
            ' Compare setting.
            Dim otherText As String = Me.ToString
            If other IsNot Nothing Then otherText = other.ToString

            If Me.ToString > otherText Then
                Return 1
            ElseIf Me.ToString < otherText Then
                Return -1
            Else : Return 0
            End If
        End Function
    End Class
End Namespace
