' Models a borrower as a LoanObject. Its constructor declares contact, employer, card, M2
' reporting and picture fields, then sets two defaults. ToString builds a display label from
' whichever name, company and SSN fields are filled in. CompareWith sorts borrowers by that label,
' so changing the label also changes the sort order. NoteChange keeps M2ConsumerTransactionType as
' a running code of which note letters (N, A or S) have been applied, moving from single-letter
' codes to pair codes and then to "A".
Namespace VersionAlpha1
    Public Class Borrower
        Inherits LoanObject

        ''' <summary>
        ''' The defaults are written after InitializeFields, so they land on fields it has just
        ''' declared. A new borrower starts with transaction code "1" and IsSSN set to True.
        ''' </summary>
        Public Sub New(Optional ByVal Offset As Long = 0, Optional ByVal ObjectID As Long = 0)
            nvObjectID = ObjectID
            otType = MLP2ObjectTypes.Borrower

            InitializeFields()

            'Initialize default value for M2 stuff
            Me.Value("M2ConsumerTransactionType") = "1"
            Me.Value("IsSSN") = True
        End Sub

        ''' <summary>
        ''' The number after each text type is the field's size argument, while Picture takes an 80
        ''' by 80 Size instead. The M2 code fields are one or two characters wide.
        ''' </summary>
        Public Overrides Sub InitializeFields()
            AddField("FirstName", MLP2BaseDataTypes.TextDataType, 50)
            AddField("MiddleName", MLP2BaseDataTypes.TextDataType, 50)
            AddField("LastName", MLP2BaseDataTypes.TextDataType, 50)
            AddField("Company", MLP2BaseDataTypes.TextDataType, 150)
            AddField("SSN", MLP2BaseDataTypes.TextDataType, 15)
            AddField("EmailAddress", MLP2BaseDataTypes.TextDataType, 50)
            AddField("DayPhone", MLP2BaseDataTypes.TextDataType, 50)
            AddField("EveningPhone", MLP2BaseDataTypes.TextDataType, 50)
            AddField("OtherPhone", MLP2BaseDataTypes.TextDataType, 50)
            AddField("Fax", MLP2BaseDataTypes.TextDataType, 50)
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
            AddField("CreditScore", MLP2BaseDataTypes.IntegerDataType)
            AddField("CCNumber", MLP2BaseDataTypes.TextDataType, 16)
            AddField("CCExpiration", MLP2BaseDataTypes.TextDataType, 6)
            AddField("CCSecurity", MLP2BaseDataTypes.TextDataType, 4)
            AddField("CCName", MLP2BaseDataTypes.TextDataType, 50)
            AddField("Custom1", MLP2BaseDataTypes.TextDataType, 50)
            AddField("Custom2", MLP2BaseDataTypes.TextDataType, 50)
            AddField("Custom3", MLP2BaseDataTypes.TextDataType, 50)
            AddField("Custom4", MLP2BaseDataTypes.TextDataType, 50)
            AddField("Notes", MLP2BaseDataTypes.TextDataType, 500)

            AddField("M2ConsumerTransactionType", MLP2BaseDataTypes.TextDataType, 1)
            AddField("M2ECOACode", MLP2BaseDataTypes.TextDataType, 1)
            AddField("M2ConsumerInformationIndicator", MLP2BaseDataTypes.TextDataType, 2)
            AddField("M2CountryCode", MLP2BaseDataTypes.TextDataType, 2)
            AddField("M2StateCode", MLP2BaseDataTypes.TextDataType, 2)
            AddField("M2AddressIndicator", MLP2BaseDataTypes.TextDataType, 1)
            AddField("M2ResidenceCode", MLP2BaseDataTypes.TextDataType, 1)

            AddField("EmployerName", MLP2BaseDataTypes.TextDataType, 30)
            AddField("EmployerAddress", MLP2BaseDataTypes.TextDataType, 80)
            AddField("EmployerAddress2", MLP2BaseDataTypes.TextDataType, 50)
            AddField("EmployerCity", MLP2BaseDataTypes.TextDataType, 80)
            AddField("EmployerState", MLP2BaseDataTypes.TextDataType, 50)
            AddField("EmployerStateCode", MLP2BaseDataTypes.TextDataType, 2)
            AddField("EmployerPostalCode", MLP2BaseDataTypes.TextDataType, 30)
            AddField("EmployerCountry", MLP2BaseDataTypes.TextDataType, 50)
            AddField("EmployerCountryCode", MLP2BaseDataTypes.TextDataType, 2)
            AddField("Occupation", MLP2BaseDataTypes.TextDataType, 18)

            AddField("IsSSN", MLP2BaseDataTypes.BooleanType)
            AddField("DOB", MLP2BaseDataTypes.DateTimeDataType)
            AddField("Picture", MLP2BaseDataTypes.ImageType, New Size(80, 80))
        End Sub

        ''' <summary>
        ''' Priority goes last name, then first name, then company, then SSN. A name is followed by
        ''' the company if one is set, otherwise by the SSN. MiddleName is never used. Example:
        ''' LastName "B", FirstName "A", Company "C" gives "B, A - C". With Company empty and SSN
        ''' "S" it gives "B, A - S". With only SSN set it gives "S", and with all four empty it
        ''' gives "N/A".
        ''' </summary>
        Public Overrides ReadOnly Property ToString() As String
            Get
                Dim ret As String
                Dim isFirstName, isLastName, isCompany, isSSN As Boolean

                isFirstName = False
                isLastName = False
                isSSN = False
                isCompany = False

                ' Len returns 0 for Nothing as well as for an empty string, so either counts as
                ' unset. A value made only of spaces counts as set.
                If Len(Me("LastName")) > 0 Then isLastName = True
                If Len(Me("FirstName")) > 0 Then isFirstName = True
                If Len(Me("Company")) > 0 Then isCompany = True
                If Len(Me("SSN")) > 0 Then isSSN = True

                If isLastName Then
                    'if the first name is also filled in, put it in
                    If isFirstName Then
                        If isCompany Then
                            ret = Me("LastName") & ", " & Me("FirstName") & " - " & Me("Company")
                        ElseIf isSSN Then
                            ret = Me("LastName") & ", " & Me("FirstName") & " - " & Me("SSN")
                        Else
                            ret = Me("LastName") & ", " & Me("FirstName")

                        End If

                    ElseIf isCompany Then
                        ret = Me("LastName") & " - " & Me("Company")
                    ElseIf isSSN Then
                        ret = Me("LastName") & " - " & Me("SSN")
                    Else
                        ret = Me("LastName")
                    End If
                ElseIf isFirstName Then
                    If isCompany Then
                        ret = Me("FirstName") & " - " & Me("Company")
                    ElseIf isSSN Then
                        ret = Me("FirstName") & " - " & Me("SSN")
                    Else
                        ret = Me("FirstName")
                    End If
                ElseIf isCompany Then
                    If isSSN Then
                        ret = Me("Company") & " - " & Me("SSN")
                    Else
                        ret = Me("Company")
                    End If
                ElseIf isSSN Then
                    ret = Me("SSN")
                Else
                    ret = "N/A"
                End If

                Return ret
            End Get
        End Property

        'Purpose is to set the note data type in Borrower data
        Public Sub NoteChange(ByVal svField As Char)
            'Update M2 code for borrower
            Select Case Me("M2ConsumerTransactionType")
                ' Code "1", the constructor's default, stays "1" whatever the note is. The
                ' transitions below only take effect once the code holds some other value.
                Case "1"
                    'Do nothing
                Case "2"
                    ' The single-letter states are "2" for N seen, "3" for A and "5" for S. A
                    ' second, different letter moves to a pair code: "6" for N and A, "8" for N
                    ' and S, "9" for A and S. A repeat of the letter already held matches no If
                    ' and leaves the code unchanged.
                    If svField = "A" Then Me("M2ConsumerTransactionType") = "6" : Exit Sub
                    If svField = "S" Then Me("M2ConsumerTransactionType") = "8" : Exit Sub
                Case "3"
                    If svField = "N" Then Me("M2ConsumerTransactionType") = "6" : Exit Sub
                    If svField = "S" Then Me("M2ConsumerTransactionType") = "9" : Exit Sub
                Case "5"
                    If svField = "N" Then Me("M2ConsumerTransactionType") = "8" : Exit Sub
                    If svField = "A" Then Me("M2ConsumerTransactionType") = "9" : Exit Sub
                Case "6"
                    ' Each pair state accepts only its missing letter, which moves it to "A".
                    ' Example: notes N, S, A applied to an empty code give "2", then "8", then
                    ' "A".
                    If svField = "S" Then Me("M2ConsumerTransactionType") = "A" : Exit Sub
                Case "8"
                    If svField = "A" Then Me("M2ConsumerTransactionType") = "A" : Exit Sub
                Case "9"
                    If svField = "N" Then Me("M2ConsumerTransactionType") = "A" : Exit Sub
                ' Any other value, including empty and "4", takes the first note: N gives "2", A
                ' gives "3" and S gives "5". An unrecognised svField changes nothing.
                Case Else
                    If svField = "N" Then Me("M2ConsumerTransactionType") = "2" : Exit Sub
                    If svField = "A" Then Me("M2ConsumerTransactionType") = "3" : Exit Sub
                    If svField = "S" Then Me("M2ConsumerTransactionType") = "5" : Exit Sub

            End Select
        End Sub

        ''' <summary>
        ''' The other object's label comes through TryCast. An argument that is not a LoanObject
        ''' takes this object's own label and so compares as 0. The &gt; and &lt; operators compare
        ''' strings under the project's Option Compare setting. ToString is rebuilt on every call.
        ''' </summary>
        Friend Overrides Function CompareWith(ByVal obj As Object) As Integer
            'used for sorting, compares this object with another
            'Borrower data; we use the ToString property for this
            Dim other As LoanObject = TryCast(obj, LoanObject)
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
