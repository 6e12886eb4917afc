''' <summary>
''' Code lists of the Metro 2 credit reporting format, as AccountType items whose Name reads
''' "code - meaning" (the borrower wizard's Metro 2 page lists them), and the lookups that turn a
''' loan's stored code into its meaning for template tags. The lists are built on first use.
''' </summary>
Public Module Metro2

    Public ReadOnly colTransTypes As List(Of AccountType) = MakeList("1", "New account or new borrower", "2", "Name change", "3", "Address change", "5", "Social Security number change", "6", "Name and address change", "8", "Name and Social Security number change", "9", "Address and Social Security number change", "A", "Name, address and Social Security number change")

    Public ReadOnly colECOACodes As List(Of AccountType) = MakeList("1", "Individual", "2", "Joint contractual liability", "3", "Authorized user", "5", "Co-maker", "7", "Maker", "T", "Association with account terminated", "W", "Business/commercial", "X", "Deceased", "Z", "Delete consumer")

    Public ReadOnly colCII As List(Of AccountType) = MakeList("A", "Petition for Chapter 7 bankruptcy", "B", "Petition for Chapter 11 bankruptcy", "C", "Petition for Chapter 12 bankruptcy", "D", "Petition for Chapter 13 bankruptcy",
        "E", "Discharged through Chapter 7 bankruptcy", "F", "Discharged through Chapter 11 bankruptcy", "G", "Discharged through Chapter 12 bankruptcy", "H", "Discharged/completed through Chapter 13 bankruptcy",
        "I", "Chapter 7 bankruptcy dismissed", "J", "Chapter 11 bankruptcy dismissed", "K", "Chapter 12 bankruptcy dismissed", "L", "Chapter 13 bankruptcy dismissed",
        "M", "Chapter 7 bankruptcy withdrawn", "N", "Chapter 11 bankruptcy withdrawn", "O", "Chapter 12 bankruptcy withdrawn", "P", "Chapter 13 bankruptcy withdrawn",
        "Q", "Remove previously reported bankruptcy indicator", "R", "Reaffirmation of debt", "S", "Remove previously reported reaffirmation of debt", "T", "Credit grantor cannot locate consumer",
        "U", "Consumer now located", "V", "Chapter 7 reaffirmation of debt rescinded", "Z", "Bankruptcy - undesignated chapter", "1A", "Lease assumption", "2A", "Personal receivership")

    Public ReadOnly colAddressIndicators As List(Of AccountType) = MakeList("C", "Confirmed/verified address", "Y", "Known to be address of primary consumer", "N", "Not confirmed address", "M", "Military address", "S", "Secondary address",
        "B", "Business address - not consumer's residence", "U", "Non-deliverable address/returned mail", "D", "Data reporter's default address", "P", "Bill payer service - not consumer's residence")

    Public ReadOnly colResidenceCodes As List(Of AccountType) = MakeList("O", "Owns", "R", "Rents")

    Public ReadOnly colCountries As List(Of AccountType) = MakeList("US", "United States", "CA", "Canada", "MX", "Mexico", "AU", "Australia", "BR", "Brazil", "CN", "China", "CO", "Colombia", "DE", "Germany", "DO", "Dominican Republic",
        "ES", "Spain", "FR", "France", "GB", "United Kingdom", "GT", "Guatemala", "IE", "Ireland", "IN", "India", "IT", "Italy", "JM", "Jamaica", "JP", "Japan", "KR", "South Korea",
        "NL", "Netherlands", "NZ", "New Zealand", "PH", "Philippines", "PT", "Portugal", "SV", "El Salvador")

    Public ReadOnly colStates As List(Of AccountType) = MakeList("AL", "Alabama", "AK", "Alaska", "AZ", "Arizona", "AR", "Arkansas", "CA", "California", "CO", "Colorado", "CT", "Connecticut", "DE", "Delaware",
        "DC", "District of Columbia", "FL", "Florida", "GA", "Georgia", "HI", "Hawaii", "ID", "Idaho", "IL", "Illinois", "IN", "Indiana", "IA", "Iowa", "KS", "Kansas", "KY", "Kentucky",
        "LA", "Louisiana", "ME", "Maine", "MD", "Maryland", "MA", "Massachusetts", "MI", "Michigan", "MN", "Minnesota", "MS", "Mississippi", "MO", "Missouri", "MT", "Montana",
        "NE", "Nebraska", "NV", "Nevada", "NH", "New Hampshire", "NJ", "New Jersey", "NM", "New Mexico", "NY", "New York", "NC", "North Carolina", "ND", "North Dakota", "OH", "Ohio",
        "OK", "Oklahoma", "OR", "Oregon", "PA", "Pennsylvania", "RI", "Rhode Island", "SC", "South Carolina", "SD", "South Dakota", "TN", "Tennessee", "TX", "Texas", "UT", "Utah",
        "VT", "Vermont", "VA", "Virginia", "WA", "Washington", "WV", "West Virginia", "WI", "Wisconsin", "WY", "Wyoming",
        "AS", "American Samoa", "GU", "Guam", "MP", "Northern Mariana Islands", "PR", "Puerto Rico", "VI", "U.S. Virgin Islands", "AA", "Armed Forces Americas", "AE", "Armed Forces Europe", "AP", "Armed Forces Pacific")

    ' The three lists below hold the codes the loan wizard's Metro 2 pages store.
    Private ReadOnly colAcctTypes As List(Of AccountType) = MakeList("00", "Auto", "01", "Unsecured", "02", "Secured", "03", "Partially Secured", "04", "Home Improvement", "05", "Federal Housing Administration (FHA) Home Improvement Loan",
        "06", "Installment Sales Contract", "07", "Charge Account", "08", "Real Estate - Specific Type Unknown", "0A", "Time Share Loan", "0C", "Debt Purchaser (a.k.a. Factoring Company)", "0F", "Construction Loan",
        "0G", "Flexible Spending Credit Card", "10", "Business Loan", "11", "Recreational Merchandise", "12", "Education Loan", "13", "Lease (Non-auto)", "15", "Line of Credit", "17", "Manufactured Housing",
        "18", "Credit Card", "19", "Federal Housing Administration (FHA) Real Estate Mortgage Loan", "1C", "Household Goods", "20", "Note Loan", "22", "Secured by Household Goods",
        "23", "Secured by Household Goods and Other Collateral", "25", "Veteran's Administration (VA) Real Estate Mortgage Loan", "26", "Conventional Real Estate Mortgage", "29", "Rental Agreement",
        "2A", "Secured Credit Card", "2C", "Farmer's Home Administration (FmHA) Real Estate Mortgage Loan", "34", "Debt Counseling Service", "37", "Combined Credit Plan", "3A", "Auto Lease", "43", "Debit Card",
        "47", "Credit Line Secured", "48", "Collection Agency/Attorney", "4D", "Telecommunications / Cellular", "50", "Family Support", "5A", "Real Estate - Junior Liens and Non-Purchase Money First",
        "5B", "Second Mortgage", "65", "Government Unsecured Guaranteed Loan", "66", "Government Secured Guaranteed Loan", "67", "Government Unsecured Direct Loan", "68", "Government Secured Direct Loan",
        "69", "Government Grant", "6A", "Commercial Installment Loan", "6B", "Commercial Mortgage Loan", "6D", "Home Equity", "70", "Government Overpayment", "71", "Government Fine",
        "72", "Government Fee for Services", "73", "Government Employee Advance", "74", "Government Miscellaneous Debt", "75", "Government Benefit", "77", "Returned Check", "7A", "Commercial Line of Credit",
        "7B", "Agricultural", "89", "Home Equity Line of Credit", "8A", "Business Credit Card", "8B", "Deposit Related", "90", "Medical Debt", "91", "Debt Consolidation", "92", "Utility Company",
        "93", "Child Support", "95", "Attorney Fees", "9A", "Secured Home Improvement", "9B", "Business Line Personally Guaranteed")

    Private ReadOnly colStatusCodes As List(Of AccountType) = MakeList("05", "Account transferred to another office", "88", "Claim filed with government for insured portion of balance on defaulted loan",
        "89", "Deed received in lieu of foreclosure on a defaulted mortgage", "93", "Account assigned to internal collections", "94", "Foreclosure/credit grantor sold collateral to settle defaulted mortgage",
        "95", "Voluntary surrender", "96", "Merchandise was repossessed, there may be a balance due", "97", "Unpaid balance reported as a loss by the credit grantor (charge-off)",
        "DA", "Delete entire account (for reasons other than fraud)", "DF", "Delete entire account due to confirmed fraud (fraud investigation completed)")

    Private ReadOnly colComments As List(Of AccountType) = MakeList("B", "Account payments managed by financial counseling program", "C", "Paid by co-maker or guarantor", "H", "Loan assumed by another party",
        "I", "Election of remedy", "M", "Account closed at credit grantor's request", "O", "Account transferred to another lender", "S", "Special handling. Contact credit grantor for additional information",
        "V", "Adjustment pending", "AB", "Debt being paid through insurance", "AC", "Paying under a partial payment agreement", "AG", "Simple interest loan", "AH", "Purchased by another lender",
        "AI", "Recalled to active military duty", "AJ", "Payroll deduction", "AL", "Student loan permanently assigned to government", "AM", "Account payments assured by wage garnishment",
        "AN", "Account acquired by FDIC/NCUA", "AO", "Voluntarily surrendered - then redeemed", "AP", "Credit line suspended", "AS", "Account closed due to refinance", "AT", "Account closed due to transfer",
        "AU", "Account paid in full for less than the full balance", "AV", "First payment never received", "AW", "Affected by natural or declared disaster", "AX", "Account paid from collateral",
        "AZ", "Redeemed repossession", "BA", "Transferred to recovery", "BB", "Full termination/status pending", "BC", "Full termination/obligation satisfied", "BD", "Full termination/balance owing",
        "BE", "Early termination/status pending", "BF", "Early termination/obligation satisfied", "BG", "Early termination/balance owing", "BH", "Early termination/insurance loss",
        "BI", "Involuntary repossession", "BJ", "Involuntary repossession/obligation satisfied", "BK", "Involuntary repossession/balance owing", "BL", "Credit card lost or stolen",
        "BN", "Paid by company which originally sold the merchandise", "BO", "Foreclosure proceedings started", "BP", "Paid through insurance", "BS", "Prepaid lease",
        "BT", "Principal deferred/interest payment only", "CH", "Guaranteed/insured", "CS", "Child support agency account (no comment displays)")

    ''' <summary>Pairs of code and meaning, e.g. "O", "Owns" gives the item "O - Owns".</summary>
    Private Function MakeList(ByVal ParamArray svPairs() As String) As List(Of AccountType)
        Dim col As New List(Of AccountType)
        For i As Integer = 0 To UBound(svPairs) - 1 Step 2
            col.Add(New AccountType With {.Code = svPairs(i), .Name = svPairs(i) & " - " & svPairs(i + 1)})
        Next
        Return col
    End Function

    ''' <summary>
    ''' The meaning of a stored code. Stored codes may carry a trailing space ("B "), a blank code
    ''' gives "", and a code not in the list is returned as it is.
    ''' </summary>
    Private Function CodeMeaning(ByVal col As List(Of AccountType), ByVal vCode As Object) As String
        Dim svCode As String = Trim(CStr(vCode))
        For Each r As AccountType In col
            If r.Code = svCode Then Return Mid(r.Name, Len(svCode) + 4)
        Next
        Return svCode
    End Function

    Public Function AcctTypeToString(ByVal vCode As Object) As String
        Return CodeMeaning(colAcctTypes, vCode)
    End Function

    Public Function StatusCodeToString(ByVal vCode As Object) As String
        Return CodeMeaning(colStatusCodes, vCode)
    End Function

    Public Function CommentToString(ByVal vCode As Object) As String
        Return CodeMeaning(colComments, vCode)
    End Function

    ''' <summary>
    ''' Writes the portfolio's Metro 2 file: records of 426 characters, each starting with its
    ''' record descriptor word (its length, "0426") and ending a line. First a header record (from
    ''' the first reported loan's lender), then one base segment per loan that has its Metro 2
    ''' portfolio and account types, a lender and a first borrower, followed, when the portfolio
    ''' reports secondary borrowers, by a 100-character J1 segment for each of the loan's other
    ''' borrowers (making that record 526, 626 or 726 long), then a trailer record with the counts.
    ''' Alphanumeric fields are upper case, left-justified and blank-filled; numeric fields are
    ''' right-justified and zero-filled, amounts in whole dollars and dates as MMDDYYYY. Fields the
    ''' program does not store are blank or zero.
    ''' </summary>
    Public Sub WriteReport(ByVal pfl As MLP2.Portfolio, ByVal svFile As String)
        Dim colRecs As New List(Of String)
        Dim colCount As New Dictionary(Of String, Integer)
        Dim lndr As MLP2.Lender = Nothing
        For Each ln As MLP2.Loan In pfl.SortRecords(MLP2.MLP2ObjectTypes.Loan)
            Dim bw As MLP2.Borrower = pfl.LoanObject(CLng(ln("Borrower1")), MLP2.MLP2ObjectTypes.Borrower, True)
            Dim lnd As MLP2.Lender = pfl.LoanObject(CLng(ln("LenderID")), MLP2.MLP2ObjectTypes.Lender, True)
            If Len(Trim(ln("M2AccountType"))) < 2 Or Len(Trim(ln("M2PortfolioType"))) < 1 Or IsNothing(bw) Or IsNothing(lnd) Then Continue For
            If IsNothing(lndr) Then lndr = lnd
            Dim svStatus As String = AccountStatus(ln)
            ' The mailing address, or the physical one when no mailing address is given.
            Dim svAddr As String = IIf(Len(Trim(bw("MailingAddress"))) > 0, "Mailing", "Physical")
            Dim bDelinquent As Boolean = svStatus <> "11" And svStatus <> "13"
            Dim svRec As String = "1" & Format(Now, "MMddyyyyHHmmss") & "0" & AlphanumericField(lnd("M2IDNumber"), 20) &
                AlphanumericField(IIf(Len(Trim(ln("Cycle"))) > 0, ln("Cycle"), lnd("M2CycleCode")), 2) & AlphanumericField(ln("AccountNumber"), 30) &
                AlphanumericField(ln("M2PortfolioType"), 1) & AlphanumericField(ln("M2AccountType"), 2) & DateField(ln("OpenDate")) &
                AmountField(IIf(ln("LoanType") = MLP2.LoanTypes.Variable, ln("Principal"), 0)) & AmountField(ln("Principal")) &
                IIf(ln("LoanType") = MLP2.LoanTypes.Variable, "LOC", NumericField(ln("PaymentCount"), 3)) &
                IIf(ln("M2IsDeferred"), "D", Mid(" WBEMLQSY", ln("PaymentFrequency") + 1, 1)) &
                AmountField(ln("RegularPayment")) & AmountField(ln("M2PaymentReceived")) & svStatus & AlphanumericField(ln("M2PaymentRating"), 1) &
                AlphanumericField(ln("M2HistoryProfile"), 24) & AlphanumericField(ln("M2SpecialComment"), 2) & AlphanumericField(ln("M2ComplianceCondition"), 2) &
                AmountField(ln("Balance")) & AmountField(ln("AmountPastDue")) & AmountField(ln("ChargeOffAmount")) & DateField(ln("ComputationDate")) &
                IIf(bDelinquent, DateField(ln("M2FirstDelinquency")), DateField(Nothing)) &
                IIf(ln("Closed") <> MLP2.LoanClosedStatuses.Open, DateField(ln("CloseDate")), DateField(Nothing)) &
                IIf(ln("M2PaymentReceived") > 0, DateField(ln("MostRecentPayment")), DateField(Nothing)) & Space(17) &
                AlphanumericField(bw("M2ConsumerTransactionType"), 1) & ConsumerFields(bw, "B", colCount) & AlphanumericField(bw("M2CountryCode"), 2) &
                AlphanumericField(bw(svAddr & "Address"), 32) & AlphanumericField(bw(svAddr & "Address2"), 32) & AlphanumericField(bw(svAddr & "City"), 20) &
                AlphanumericField(bw("M2StateCode"), 2) & AlphanumericField(Replace(bw(svAddr & "PostalCode"), "-", ""), 9) &
                AlphanumericField(bw("M2AddressIndicator"), 1) & AlphanumericField(bw("M2ResidenceCode"), 1)
            colCount("S" & svStatus) = If(colCount.ContainsKey("S" & svStatus), colCount("S" & svStatus), 0) + 1
            ' Secondary borrowers, when the portfolio reports them, follow in J1 segments (same address).
            If TypeOf pfl Is MLP2.FilePortfolio AndAlso CType(pfl, MLP2.FilePortfolio).ReportSecondaryBorrowers Then
                For Each svField As String In New String() {"Borrower2", "Borrower3", "Borrower4"}
                    Dim bj As MLP2.Borrower = pfl.LoanObject(CLng(ln(svField)), MLP2.MLP2ObjectTypes.Borrower, True)
                    If Not IsNothing(bj) Then svRec &= "J1" & " " & ConsumerFields(bj, "J1", colCount) & " "
                Next
            End If
            colRecs.Add(NumericField(Len(svRec) + 4, 4) & svRec)
        Next
        If IsNothing(lndr) Then lndr = New MLP2.Lender
        colRecs.Insert(0, "0426" & "HEADER" & AlphanumericField(lndr("M2CycleCode"), 2) & AlphanumericField(lndr("InnovisID"), 10) & AlphanumericField(lndr("EquifaxID"), 10) &
            AlphanumericField(lndr("ExperianID"), 5) & AlphanumericField(lndr("TransUnionID"), 10) & DateField(lndr("M2ActivityDate")) & DateField(Today) & DateField(Nothing) & DateField(Nothing) &
            AlphanumericField(lndr.ToString, 40) & AlphanumericField(Join(New String() {lndr("MailingAddress"), lndr("MailingAddress2"), lndr("MailingCity"), lndr("MailingState"), lndr("MailingPostalCode")}), 96) &
            NumericField(lndr("ServicePhone"), 10) & Space(40 + 5 + 10 + 146))
        ' Trailer counts in the format's order; keys never counted here (other segments, block count) give zeros.
        Dim svTrailer As String = "0426" & "TRAILER" & NumericField(colRecs.Count - 1, 9) & Space(9)
        For Each svKey As String In Split("SDF J1 J2 BLK SDA S05 S11 S13 S61 S62 S63 S64 S65 S71 S78 S80 S82 S83 S84 S88 S89 S93 S94 S95 S96 S97 EZ N1 K1 K2 K3 K4 L1 SSN BSSN J1SSN J2SSN DOB BDOB J1DOB J2DOB TEL")
            svTrailer &= NumericField(If(colCount.ContainsKey(svKey), colCount(svKey), 0), 9)
        Next
        colRecs.Add(svTrailer & Space(19))
        IO.File.WriteAllText(svFile, Join(colRecs.ToArray, vbCrLf) & vbCrLf, Text.Encoding.ASCII)
    End Sub

    ''' <summary>
    ''' The consumer part of a base or J1 segment, surname to consumer information indicator (96
    ''' characters), counted for the trailer: the segment (svSegment, "B" or "J1"), the ECOA code,
    ''' and the SSN, date of birth and telephone where given, SSN and date of birth also by segment.
    ''' </summary>
    Private Function ConsumerFields(ByVal bw As MLP2.Borrower, ByVal svSegment As String, ByVal colCount As Dictionary(Of String, Integer)) As String
        Dim svSSN As String = NumericField(bw("SSN"), 9), svPhone As String = NumericField(bw("DayPhone"), 10)
        Dim svDOB As String = IIf(CDate(bw("DOB")) < Today, DateField(bw("DOB")), DateField(Nothing))
        ' The name is the company's when the portfolio prefers borrower companies and one is given.
        Dim bCo As Boolean = MLP2.Config.CompanyPreference And Len(Trim(bw("Company"))) > 0
        For Each svKey As String In New String() {svSegment, "E" & Trim(bw("M2ECOACode")), IIf(Val(svSSN) > 0, "SSN", ""), IIf(Val(svSSN) > 0, svSegment & "SSN", ""),
                IIf(Val(svDOB) > 0, "DOB", ""), IIf(Val(svDOB) > 0, svSegment & "DOB", ""), IIf(Val(svPhone) > 0, "TEL", "")}
            colCount(svKey) = If(colCount.ContainsKey(svKey), colCount(svKey), 0) + 1
        Next
        Return AlphanumericField(IIf(bCo, bw("Company"), bw("LastName")), 25) & AlphanumericField(IIf(bCo, "", bw("FirstName")), 20) &
            AlphanumericField(IIf(bCo, "", bw("MiddleName")), 20) & " " & svSSN & svDOB & svPhone &
            AlphanumericField(bw("M2ECOACode"), 1) & AlphanumericField(bw("M2ConsumerInformationIndicator"), 2)
    End Function

    ''' <summary>The loan's stored status code, else 13 once satisfied, else 11 or the delinquency code of its status.</summary>
    Private Function AccountStatus(ByVal ln As MLP2.Loan) As String
        If Len(Trim(ln("M2AccountStatusCode"))) > 0 Then Return Trim(ln("M2AccountStatusCode"))
        If ln("Closed") = MLP2.LoanClosedStatuses.Satisfied Then Return "13"
        Return Split("11 11 71 78 80 82 83 84 84")(ln.Status)
    End Function

    ''' <summary>Alphanumeric field: upper case, left-justified, blank-filled, cut to nvLen.</summary>
    Private Function AlphanumericField(ByVal v As Object, ByVal nvLen As Integer) As String
        Return UCase(Left(CStr(v) & Space(nvLen), nvLen))
    End Function

    ''' <summary>Numeric field: the digits of v, right-justified, zero-filled, the last nvLen kept.</summary>
    Private Function NumericField(ByVal v As Object, ByVal nvLen As Integer) As String
        Return Right(New String("0"c, nvLen) & Text.RegularExpressions.Regex.Replace(CStr(v), "\D", ""), nvLen)
    End Function

    ''' <summary>Amount in whole dollars (cents dropped), nine digits; below zero gives zero.</summary>
    Private Function AmountField(ByVal v As Object) As String
        Return NumericField(Fix(Math.Max(0, CDbl(v))), 9)
    End Function

    ''' <summary>Date as MMDDYYYY; no date gives zeros.</summary>
    Private Function DateField(ByVal v As Object) As String
        If IsDate(v) AndAlso CDate(v).Year > 1900 Then Return Format(CDate(v), "MMddyyyy")
        Return "00000000"
    End Function

End Module
