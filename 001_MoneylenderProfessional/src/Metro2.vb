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

End Module
