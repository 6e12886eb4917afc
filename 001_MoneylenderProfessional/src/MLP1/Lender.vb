Imports System.IO
Namespace MLP1
Class Lender
    Inherits SubObject
    Friend PayableTo As String = ""
    Friend Company As String = ""
    Friend ServicePhone As String = ""
    Friend Fax As String = ""
    Friend Address As String = ""
    Friend Address2 As String = ""
    Friend City As String = ""
    Friend State As String = ""
    Friend Country As String = ""
    Friend PostalCode As String = ""
    Friend Email As String = ""
    Friend Website As String = ""
    Friend Notes As String = ""
    Friend Logo As New SimpleImage(200, 75)
    Friend Borrowers As New SyncCollection(Me, TW_MLPClassTypes.Borrower)

    Friend Sub New()
    End Sub

    ''' <summary>
    ''' Company is written before PayableTo even though it is declared after it. Read keeps the same
    ''' order: thirteen strings, then the logo, then the borrowers, each of which writes its own
    ''' loans.
    ''' </summary>
    Friend Overrides Sub Write(ByVal bw As System.IO.BinaryWriter)
        bw.Write(Company)
        bw.Write(PayableTo)
        bw.Write(ServicePhone)
        bw.Write(Fax)
        bw.Write(Address)
        bw.Write(Address2)
        bw.Write(City)
        bw.Write(State)
        bw.Write(Country)
        bw.Write(PostalCode)
        bw.Write(Email)
        bw.Write(Website)
        bw.Write(Notes)
        Logo.Write(bw)
        Borrowers.Write(bw)
    End Sub

    ''' <summary>
    ''' This must match Write's order exactly, including Company coming before PayableTo.
    ''' </summary>
    Friend Overrides Sub Read(ByVal br As System.IO.BinaryReader)
        Company = br.ReadString
        PayableTo = br.ReadString
        ServicePhone = br.ReadString
        Fax = br.ReadString
        Address = br.ReadString
        Address2 = br.ReadString
        City = br.ReadString
        State = br.ReadString
        Country = br.ReadString
        PostalCode = br.ReadString
        Email = br.ReadString
        Website = br.ReadString
        Notes = br.ReadString
        Logo.Read(br)
        Borrowers.Read(br)

    End Sub

    ''' <summary>
    ''' This orders lenders by company name, ignoring case. Equal names return Greater, never an
    ''' equal result.
    ''' </summary>
    Default Friend Overrides ReadOnly Property Compare(ByVal SecondValue As SubObject) As TWComparisonResult
        Get
            If UCase(CType(SecondValue, Lender).Company) < UCase(Company) Then
                Return TWComparisonResult.Less
            Else
                Return TWComparisonResult.Greater
            End If
        End Get
    End Property

    Friend Overrides ReadOnly Property MLPType() As TW_MLPClassTypes
        Get
            Return TW_MLPClassTypes.Lender
        End Get
    End Property

    ''' <summary>
    ''' This exports one row per borrower to svFile, replacing any existing file. Any runtime error,
    ''' including failure to open the file, jumps to Failed. The user sees a message box and no
    ''' exception reaches the caller.
    ''' </summary>
    Friend Sub WriteContactCSV(ByVal svFile As String)
        On Error GoTo Failed
        Dim fs As New FileStream(svFile, FileMode.Create, FileAccess.Write, FileShare.None)
        Dim tw As New StreamWriter(fs)

        ' This is a 17-column header. Unlike Borrower.WriteCSV it starts with last name, includes
        ' the address fields, and leaves out SSN and card data. Each data row below must keep this
        ' same column order.
        tw.Write("""Last Name"",")
        tw.Write("""First Name"",")
        tw.Write("""Middle Name"",")
        tw.Write("""Address"",")
        tw.Write("""Address2"",")
        tw.Write("""City"",")
        tw.Write("""State"",")
        tw.Write("""Postal Code"",")
        tw.Write("""Country"",")
        tw.Write("""Company"",")
        tw.Write("""Day Phone"",")
        tw.Write("""Evening Phone"",")
        tw.Write("""Fax"",")
        tw.Write("""Email"",")
        tw.Write("""Website"",")
        tw.Write("""Credit Score"",")
        tw.Write("""Notes""" & vbCrLf)

        ' The collection's SyncRoot stays locked for the whole export, so other code that locks
        ' the same root cannot change the borrower list mid-enumeration.
        SyncLock Borrowers.SyncRoot
            Dim e As IEnumerator = Borrowers.GetEnumerator
            ' Reset puts the enumerator before the first element, so the first MoveNext lands on
            ' the first borrower.
            e.Reset()
            Do While e.MoveNext
                With CType(e.Current, Borrower)
                    tw.Write("""" & Replace(.LastName, """", """""") & """,")
                    tw.Write("""" & Replace(.FirstName, """", """""") & """,")
                    tw.Write("""" & Replace(.MiddleName, """", """""") & """,")
                    tw.Write("""" & Replace(.Address, """", """""") & """,")
                    tw.Write("""" & Replace(.Address2, """", """""") & """,")
                    tw.Write("""" & Replace(.City, """", """""") & """,")
                    tw.Write("""" & Replace(.State, """", """""") & """,")
                    tw.Write("""" & Replace(.PostalCode, """", """""") & """,")
                    tw.Write("""" & Replace(.Country, """", """""") & """,")

                    tw.Write("""" & Replace(.Company, """", """""") & """,")
                    tw.Write("""" & Replace(.DayPhone, """", """""") & """,")
                    tw.Write("""" & Replace(.EveningPhone, """", """""") & """,")
                    tw.Write("""" & Replace(.Fax, """", """""") & """,")
                    tw.Write("""" & Replace(.Email, """", """""") & """,")
                    tw.Write("""" & Replace(.Website, """", """""") & """,")
                    ' CreditScore is an Int32 that Replace turns into text. It holds no quotes, so
                    ' a score of 650 is written as "650".
                    tw.Write("""" & Replace(.CreditScore, """", """""") & """,")
                    tw.Write("""" & Replace(.Notes, """", """""") & """" & vbCrLf)
                End With
            Loop
        End SyncLock

        ' The StreamWriter is closed first so its buffered text is flushed into fs before the file
        ' stream itself is closed.
        tw.Close()
        fs.Close()
        MsgBox("Contacts Exported to CSV")
        ' Exit Sub keeps the success path from falling through into the Failed label's error
        ' message.
        Exit Sub
Failed:
        MsgBox("Unable to create CSV file, please be sure the file is not write protected or in use by another program!")
    End Sub

    ''' <summary>
    ''' This writes a 13-column M2 layout with one row per borrower. Only the loan at Item(1) feeds
    ''' the account and loan columns. A borrower with no loans gets an empty quoted field ("") for
    ''' the account number and each of the six loan columns.
    ''' </summary>
    Friend Sub WriteContactM2CSV(ByVal svFile As String)
        On Error GoTo Failed
        Dim fs As New FileStream(svFile, FileMode.Create, FileAccess.Write, FileShare.None)
        Dim tw As New StreamWriter(fs)

        tw.Write("""Account Number"",")
        tw.Write("""Customer Last Name"",")
        tw.Write("""Customer First Name"",")
        tw.Write("""Customer St Address"",")
        tw.Write("""Customer City"",")
        tw.Write("""Customer State"",")
        tw.Write("""Customer Zip Code"",")
        tw.Write("""Account Date Open"",")
        tw.Write("""High / Original Credit"",")
        tw.Write("""Current Balance"",")
        tw.Write("""Terms Duration"",")
        tw.Write("""Sched Monthly Payment"",")
        tw.Write("""Billing Date""" & vbCrLf)

        SyncLock Borrowers.SyncRoot
            Dim e As IEnumerator = Borrowers.GetEnumerator
            e.Reset()
            Do While e.MoveNext
                With CType(e.Current, Borrower)
                    Dim l As Loan
                    ' Count is checked first so Item(1) is read only when at least one loan
                    ' exists. Otherwise l is set to Nothing, and every loan column below takes the
                    ' empty branch.
                    If .Loans.Count > 0 Then
                        l = CType(.Loans.Item(1), Loan)
                    Else
                        l = Nothing
                    End If
                    If IsNothing(l) Then
                        ' The literal """""" is two quote characters, so the output is "", an
                        ' empty quoted field, followed by the separator.
                        tw.Write("""""" & ",")
                    Else
                        tw.Write("""" & Replace(l.AccountID, """", """""") & """,")
                    End If
                    tw.Write("""" & Replace(.LastName, """", """""") & """,")
                    tw.Write("""" & Replace(.FirstName, """", """""") & """,")
                    tw.Write("""" & Replace(.Address, """", """""") & """,")
                    tw.Write("""" & Replace(.City, """", """""") & """,")
                    tw.Write("""" & Replace(.State, """", """""") & """,")
                    tw.Write("""" & Replace(.PostalCode, """", """""") & """,")
                    If IsNothing(l) Then
                        tw.Write("""""" & ",")
                    Else
                        tw.Write("""" & FormatDateTime(l.OpenDate, DateFormat.ShortDate) & """,")
                    End If
                    If IsNothing(l) Then
                        tw.Write("""""" & ",")
                    Else
                        ' FormatNumber follows the current regional settings. Under en-US, 12500
                        ' gives 12,500.00, and the surrounding quotes keep its comma from
                        ' splitting the column.
                        tw.Write("""" & FormatNumber(l.Principal) & """,")
                    End If
                    If IsNothing(l) Then
                        tw.Write("""""" & ",")
                    Else
                        tw.Write("""" & FormatNumber(l.Balance) & """,")
                    End If
                    If IsNothing(l) Then
                        tw.Write("""""" & ",")
                    Else
                        ' Terms Duration is given in months. For example, 2 years and 6 months
                        ' gives 2 * 12 + 6 = 30.
                        tw.Write("""" & (l.TermYears * 12 + l.TermMonths) & """,")
                    End If
                    If IsNothing(l) Then
                        tw.Write("""""" & ",")
                    Else
                        tw.Write("""" & FormatNumber(l.RegularPayment) & """,")
                    End If
                    If IsNothing(l) Then
                        tw.Write("""""" & vbCrLf)
                    Else
                        ' The Billing Date column takes the loan's FirstPayment date, in the
                        ' current culture's short date format.
                        tw.Write("""" & FormatDateTime(l.FirstPayment, DateFormat.ShortDate) & """" & vbCrLf)
                    End If

                End With
            Loop
        End SyncLock

        tw.Close()
        fs.Close()
        MsgBox("Contacts Exported to M2 Formatted CSV")
        Exit Sub
Failed:
        MsgBox("Unable to create M2 CSV file, please be sure the file is not write protected or in use by another program!")

    End Sub
End Class
End Namespace
