Namespace MLP1
Class Borrower
    Inherits SubObject
    ''' <summary>
    ''' Every text field starts as an empty string, so Write never passes Nothing to
    ''' BinaryWriter.Write and the CSV exports always have a value to quote.
    ''' </summary>
    Friend FirstName As String = ""
    Friend MiddleName As String = ""
    Friend LastName As String = ""
    Friend Company As String = ""
    Friend DayPhone As String = ""
    Friend EveningPhone As String = ""
    Friend Fax As String = ""
    Friend Address As String = ""
    Friend Address2 As String = ""
    Friend City As String = ""
    Friend State As String = ""
    Friend Country As String = ""
    Friend PostalCode As String = ""
    Friend Email As String = ""
    Friend Website As String = ""
    Friend SSN As String = ""
    Friend CreditScore As Int32 = 0
    Friend CCNumber As String = ""
    Friend CCExpiration As String = ""
    Friend CCSecurity As String = ""
    Friend CCName As String = ""
    Friend Notes As String = ""
    Friend Picture As New SimpleImage(88, 88)
    ''' <summary>
    ''' This borrower owns its loans, and they are serialized last. Each Loan in this collection is
    ''' written inside this borrower's record.
    ''' </summary>
    Friend Loans As New SyncCollection(Me, TW_MLPClassTypes.Loan)

    Friend Sub New()
        Loans.nvType = TW_MLPClassTypes.Loan
    End Sub

    ''' <summary>
    ''' The binary record has no field tags, so Read must visit fields in exactly this order:
    ''' sixteen strings, CreditScore as a 4-byte Int32, five more strings, then the picture, then
    ''' the loans. Adding, removing or reordering a field means changing both methods in step, and
    ''' it shifts everything that follows in files already saved.
    ''' </summary>
    Friend Overrides Sub Write(ByVal bw As System.IO.BinaryWriter)
        bw.Write(FirstName)
        bw.Write(MiddleName)
        bw.Write(LastName)
        bw.Write(Company)
        bw.Write(DayPhone)
        bw.Write(EveningPhone)
        bw.Write(Fax)
        bw.Write(Address)
        bw.Write(Address2)
        bw.Write(City)
        bw.Write(State)
        bw.Write(Country)
        bw.Write(PostalCode)
        bw.Write(Email)
        bw.Write(Website)
        bw.Write(SSN)
        bw.Write(CreditScore)
        bw.Write(CCNumber)
        bw.Write(CCExpiration)
        bw.Write(CCSecurity)
        bw.Write(CCName)
        bw.Write(Notes)

        Picture.Write(bw)

        Loans.Write(bw)
    End Sub

    ''' <summary>
    ''' This mirrors Write step for step. Reading one field out of order misaligns every later
    ''' value, including the picture and all nested loans.
    ''' </summary>
    Friend Overrides Sub Read(ByVal br As System.IO.BinaryReader)
        FirstName = br.ReadString
        MiddleName = br.ReadString
        LastName = br.ReadString
        Company = br.ReadString
        DayPhone = br.ReadString
        EveningPhone = br.ReadString
        Fax = br.ReadString
        Address = br.ReadString
        Address2 = br.ReadString
        City = br.ReadString
        State = br.ReadString
        Country = br.ReadString
        PostalCode = br.ReadString
        Email = br.ReadString
        Website = br.ReadString
        SSN = br.ReadString
        CreditScore = br.ReadInt32
        CCNumber = br.ReadString
        CCExpiration = br.ReadString
        CCSecurity = br.ReadString
        CCName = br.ReadString
        Notes = br.ReadString

        Picture.Read(br)
        Loans.Read(br)
    End Sub

    ''' <summary>
    ''' This writes one CSV row with no header. Each value is wrapped in quotes and embedded quotes
    ''' are doubled, so Say "hi" becomes "Say ""hi""". The address fields are not part of this row,
    ''' and the row ends with CRLF.
    ''' </summary>
    Friend Sub WriteCSV(ByVal tw As IO.StringWriter)
        tw.Write("""" & Replace(FirstName, """", """""") & """,")
        tw.Write("""" & Replace(MiddleName, """", """""") & """,")
        tw.Write("""" & Replace(LastName, """", """""") & """,")
        tw.Write("""" & Replace(Company, """", """""") & """,")
        tw.Write("""" & Replace(DayPhone, """", """""") & """,")
        tw.Write("""" & Replace(EveningPhone, """", """""") & """,")
        tw.Write("""" & Replace(Fax, """", """""") & """,")
        tw.Write("""" & Replace(Email, """", """""") & """,")
        tw.Write("""" & Replace(Website, """", """""") & """,")
        tw.Write("""" & Replace(SSN, """", """""") & """,")
        ' CreditScore is numeric, so it is quoted without escaping. For example, 720 becomes
        ' "720".
        tw.Write("""" & CreditScore & """,")
        tw.Write("""" & Replace(CCNumber, """", """""") & """,")
        tw.Write("""" & Replace(CCExpiration, """", """""") & """,")
        tw.Write("""" & Replace(CCSecurity, """", """""") & """,")
        tw.Write("""" & Replace(CCName, """", """""") & """,")
        tw.Write("""" & Replace(Notes, """", """""") & """" & vbCrLf)
    End Sub

    ''' <summary>
    ''' This orders borrowers by last, then first, then middle name, ignoring case through UCase. It
    ''' returns Less when the other borrower sorts before this one. For example, if this is SMITH
    ''' and the other is jones, JONES &lt; SMITH gives Less. Identical names fall through to
    ''' Greater, so no equal result is ever produced.
    ''' </summary>
    Default Friend Overrides ReadOnly Property Compare(ByVal SecondValue As SubObject) As TWComparisonResult
        Get
            Dim e As Borrower = CType(SecondValue, Borrower)
            If UCase(e.LastName) < UCase(LastName) Then
                Return TWComparisonResult.Less
            ElseIf UCase(e.LastName) = UCase(LastName) And UCase(e.FirstName) < UCase(FirstName) Then
                Return TWComparisonResult.Less
            ElseIf UCase(e.LastName) = UCase(LastName) And UCase(e.FirstName) = UCase(FirstName) And UCase(e.MiddleName) < UCase(MiddleName) Then
                Return TWComparisonResult.Less
            Else
                Return TWComparisonResult.Greater
            End If
        End Get
    End Property

    Friend Overrides ReadOnly Property MLPType() As TW_MLPClassTypes
        Get
            Return TW_MLPClassTypes.Borrower
        End Get
    End Property
End Class
End Namespace
