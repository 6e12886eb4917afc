' Borrower is a loan record object whose named fields hold names, company, SSN, phone, addresses,
' card, employer, picture and M2 code data. The constructor runs InitializeFields first and then
' seeds M2ConsumerTransactionType with "1" and IsSSN with True. ToString builds a display key from
' names, company and, when configuration allows, SSN. CompareWith sorts borrowers by that key, and
' FormattedName gives a shorter name that never shows SSN. NoteChange advances
' M2ConsumerTransactionType as N, A or S changes are reported.
Namespace MLP2
Public Class Borrower
    Inherits LoanObject
    ''' <summary>
    ''' ObjectID goes to nvObjectID and the type is set to Borrower before the fields are declared;
    ''' a default ObjectID of 0 is stored as it is.
    ''' </summary>
    Public Sub New(Optional ByVal Offset As Long = 0, Optional ByVal ObjectID As Long = 0)
        nvObjectID = ObjectID
        otType = MLP2ObjectTypes.Borrower
        InitializeFields()
        ' Starting at "1" puts a new borrower at the first state of the NoteChange table, with no
        ' change letter counted yet.
        Me.Item("M2ConsumerTransactionType") = "1"
        Me.Item("IsSSN") = True
    End Sub
    ''' <summary>
    ''' The names declared here are the keys every other member reads through Item, so renaming a
    ''' field means changing each Item lookup that uses that name. Text fields pass a size as the
    ''' third argument, and Picture passes a System.Drawing.Size of 80 by 80.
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

        AddField("M2ConsumerTransactionType", MLP2BaseDataTypes.TextDataType, 1) ' A
        AddField("M2ECOACode", MLP2BaseDataTypes.TextDataType, 1) ' A
        AddField("M2ConsumerInformationIndicator", MLP2BaseDataTypes.TextDataType, 2) ' N2
        AddField("M2CountryCode", MLP2BaseDataTypes.TextDataType, 2) ' a2
        AddField("M2StateCode", MLP2BaseDataTypes.TextDataType, 2) ' A2
        AddField("M2AddressIndicator", MLP2BaseDataTypes.TextDataType, 1) ' N1
        AddField("M2ResidenceCode", MLP2BaseDataTypes.TextDataType, 1) 'A1

        AddField("EmployerName", MLP2BaseDataTypes.TextDataType, 30)
        AddField("EmployerAddress", MLP2BaseDataTypes.TextDataType, 80)
        AddField("EmployerAddress2", MLP2BaseDataTypes.TextDataType, 50)
        AddField("EmployerCity", MLP2BaseDataTypes.TextDataType, 80)
        AddField("EmployerState", MLP2BaseDataTypes.TextDataType, 50)
        AddField("EmployerStateCode", MLP2BaseDataTypes.TextDataType, 2)
        AddField("EmployerPostalCode", MLP2BaseDataTypes.TextDataType, 30)
        AddField("EmployerCountry", MLP2BaseDataTypes.TextDataType, 50)
        AddField("EmployerCountryCode", MLP2BaseDataTypes.TextDataType, 2)
        AddField("Occupation", MLP2BaseDataTypes.TextDataType, 18) ' AN18

        AddField("IsSSN", MLP2BaseDataTypes.BooleanType) ' Flag for exports
        AddField("DOB", MLP2BaseDataTypes.DateTimeDataType)

        AddField("Picture", MLP2BaseDataTypes.ImageType, New System.Drawing.Size(80, 80))


    End Sub

    ''' <summary>
    ''' Each of LastName, FirstName, Company and SSN counts as present only when its value is
    ''' non-empty. Config.CompanyPreference decides whether Company or the names lead the key.
    ''' </summary>
    Public Overrides ReadOnly Property ToString() As String
        Get
            ' blnShowSSN is always True here, so SSN joins the key only when SSN is non-empty and
            ' Config.ShowBorrowerSSN is set.
            Dim blnShowSSN As Boolean = True
            Dim strKey As String
            Dim blnLastname As Boolean = False
            Dim blnFirstName As Boolean = False
            Dim blnCompanyKnown As Boolean = False
            Dim blnSSN As Boolean = False
            If Len(Me.Item("LastName")) > 0 Then blnLastname = True
            If Len(Me.Item("FirstName")) > 0 Then blnFirstName = True
            If Len(Me.Item("Company")) > 0 Then blnCompanyKnown = True
            If Len(Me.Item("SSN")) > 0 Then blnSSN = blnShowSSN And Config.ShowBorrowerSSN

            ' When Company leads, an allowed SSN wins over the names. For example, Company "Acme"
            ' with SSN hidden, LastName "Smith" and an empty FirstName gives "Acme - Smith".
            If Config.CompanyPreference And blnCompanyKnown Then
                If blnSSN Then
                    strKey = Me.Item("Company") & " - " & Me.Item("SSN")
                Else
                    If blnLastname Then
                        If blnFirstName Then
                            strKey = Me.Item("Company") & " - " & Me.Item("LastName") & ", " & Me.Item("FirstName")
                        Else
                            strKey = Me.Item("Company") & " - " & Me.Item("LastName")
                        End If
                    Else
                        If blnFirstName Then
                            strKey = Me.Item("Company") & " - " & Me.Item("FirstName")
                        Else
                            strKey = Me.Item("Company")
                        End If
                    End If
                End If
            Else
                ' When names lead, Company wins over SSN as the suffix. LastName "Smith",
                ' FirstName "Jo" and Company "Acme" give "Smith, Jo - Acme" even when SSN is
                ' allowed.
                If blnLastname Then
                    If blnFirstName Then
                        If blnCompanyKnown Then
                            strKey = Me.Item("LastName") & ", " & Me.Item("FirstName") & " - " & Me.Item("Company")
                        ElseIf blnSSN Then
                            strKey = Me.Item("LastName") & ", " & Me.Item("FirstName") & " - " & Me.Item("SSN")
                        Else
                            strKey = Me.Item("LastName") & ", " & Me.Item("FirstName")
                        End If
                    Else
                        If blnCompanyKnown Then
                            strKey = Me.Item("LastName") & " - " & Me.Item("Company")
                        ElseIf blnSSN Then
                            strKey = Me.Item("LastName") & " - " & Me.Item("SSN")
                        Else
                            strKey = Me.Item("LastName")
                        End If
                    End If
                Else
                    If blnFirstName Then
                        If blnCompanyKnown Then
                            strKey = Me.Item("FirstName") & " - " & Me.Item("Company")
                        ElseIf blnSSN Then
                            strKey = Me.Item("FirstName") & " - " & Me.Item("SSN")
                        Else
                            strKey = Me.Item("FirstName")
                        End If
                    Else
                        ' With both names empty the key falls back to Company and then SSN. If all
                        ' four values are empty it becomes "N/A", so the key is never an empty
                        ' string.
                        If blnCompanyKnown Then
                            If blnSSN Then
                                strKey = Me.Item("Company") & " - " & Me.Item("SSN")
                            Else
                                strKey = Me.Item("Company")
                            End If
                        ElseIf blnSSN Then
                            strKey = Me.Item("SSN")
                        Else
                            strKey = "N/A"
                        End If
                    End If
                End If
            End If

            Return strKey
        End Get
    End Property

    ''' <summary>
    ''' Records which of the letters N, A and S have been reported, in any order. One letter moves
    ''' "1" to "2", "3" or "5". Two distinct letters reach "6" (N and A), "8" (N and S) or "9" (A
    ''' and S), and all three reach "A". For example, S and then N goes from "1" to "5" to "8". A
    ''' letter already counted, any other character, or a current value outside this table leaves
    ''' the code unchanged.
    ''' </summary>
    Sub NoteChange(ByVal svField As Char)

        Select Case Me.Item("M2ConsumerTransactionType")
            Case "1"
                If svField = "N"c Then Me.Item("M2ConsumerTransactionType") = "2"
                If svField = "A"c Then Me.Item("M2ConsumerTransactionType") = "3"
                If svField = "S"c Then Me.Item("M2ConsumerTransactionType") = "5"
            Case "2"
                If svField = "A"c Then Me.Item("M2ConsumerTransactionType") = "6"
                If svField = "S"c Then Me.Item("M2ConsumerTransactionType") = "8"
            Case "3"
                If svField = "N"c Then Me.Item("M2ConsumerTransactionType") = "6"
                If svField = "S"c Then Me.Item("M2ConsumerTransactionType") = "9"
            Case "5"
                If svField = "N"c Then Me.Item("M2ConsumerTransactionType") = "8"
                If svField = "A"c Then Me.Item("M2ConsumerTransactionType") = "9"
            Case "6"
                If svField = "S"c Then Me.Item("M2ConsumerTransactionType") = "A"
            Case "8"
                If svField = "A"c Then Me.Item("M2ConsumerTransactionType") = "A"
            Case "9"
                If svField = "N"c Then Me.Item("M2ConsumerTransactionType") = "A"
        End Select
    End Sub

    ''' <summary>
    ''' Orders borrowers by their ToString keys using VB string comparison. If obj is not a
    ''' LoanObject, Nothing included, strOther stays this object's own key and the result is 0. The
    ''' keys depend on Config settings, so the order can change when CompanyPreference or
    ''' ShowBorrowerSSN change.
    ''' </summary>
    Friend Overrides Function CompareWith(obj As Object) As Integer
        Dim strOther As String = ToString
        If TypeOf obj Is LoanObject Then strOther = CType(obj, LoanObject).ToString
        If ToString > strOther Then
            CompareWith = 1
        ElseIf ToString < strOther Then
            CompareWith = -1
        Else : CompareWith = 0
        End If
    End Function
    ''' <summary>
    ''' With CompanyPreference set and a non-empty Company, the result is Company alone. Otherwise
    ''' FirstName "Jo" and LastName "Smith" give "Smith, Jo" when LastNameFirst is set and "Jo
    ''' Smith" when it is not. The separator is added only when both names exist.
    ''' </summary>
    Public Function FormattedName(Optional ByVal LastNameFirst As Boolean = False) As String
        Dim blnFirstName As Boolean
        Dim blnLastName As Boolean
        Dim blnCompany As Boolean

        If Len(Me.Item("FirstName")) > 0 Then blnFirstName = True

        If Len(Me.Item("LastName")) > 0 Then blnLastName = True

        If Len(Me.Item("Company")) > 0 Then blnCompany = True

        FormattedName = ""

        If Config.CompanyPreference And blnCompany Then
            FormattedName = FormattedName + Me.Item("Company")
        Else
            If LastNameFirst Then
                If blnLastName Then FormattedName = FormattedName + Me.Item("LastName")
                If blnFirstName And blnLastName Then FormattedName = FormattedName + ", "
                If blnFirstName Then FormattedName = FormattedName + Me.Item("FirstName")
            Else
                If blnFirstName Then FormattedName = FormattedName + Me.Item("FirstName")
                If blnFirstName And blnLastName Then FormattedName = FormattedName + " "
                If blnLastName Then FormattedName = FormattedName + Me.Item("LastName")
            End If
            ' Company serves as a fallback only when both names are empty; if all three are empty
            ' the result is an empty string.
            If Not (blnFirstName Or blnLastName) And blnCompany Then
                FormattedName = FormattedName + Me.Item("Company")
            End If
        End If

    End Function
End Class
End Namespace
