Namespace MLP1
Public Module ConvertToMLP2

    Public MainWindow As frmMain

    ''' <summary>
    ''' Reads the v1 portfolio at svFile and writes each lender, borrower, loan, payment and rate
    ''' into pfl2, then recalculates each loan. Nothing happens unless pfl2 is open. The work runs
    ''' in two passes over the same v1 tree. The first pass only counts objects to size the progress
    ''' bar. The second pass converts them, and each stored object advances intComplete by one.
    ''' </summary>
    Public Sub UpgradeFile(ByVal svFile As String, ByVal pfl2 As MLP2.FilePortfolio)
        ' Holds the date interval that matches the loan's v2 payment frequency. It is set per loan
        ' in the Select below and reused for both the maturation date and the open date.
        Dim ivMLP2 As DateInterval
        ' If pfl2 is not open, the conversion is skipped entirely with no message and no cursor
        ' change.
        If pfl2.ConnectionState = ConnectionState.Open Then
            ' MainWindow must be assigned before this call, because every cursor change and
            ' progress update goes through it.
            MainWindow.Cursor = Cursors.WaitCursor
            Dim pfl As New Portfolio
            MainWindow.ProgressUpdate("Opening v1 Portfolio", 0)
            ' Read can return without loading anything, for example when the file is missing or
            ' the password prompt is cancelled; all counts below are then zero.
            PortfolioFile.Read(pfl, svFile)
            MainWindow.ProgressUpdate("Computing Size...", 1)
            'compute size of operation
            Dim intTotal As Double = pfl.Lenders.Count
            Dim oLend As Lender
            Dim oBorrower As Borrower
            Dim oLoan As Loan
            Dim oPayment As Payment
            Dim oRate As Rate
            Dim ieLenders As IEnumerator
            Dim ieBorrowers As IEnumerator
            Dim ieLoans As IEnumerator
            Dim ieItems As IEnumerator
            ieLenders = pfl.Lenders.GetEnumerator
            ieLenders.Reset()
            While ieLenders.MoveNext
                oLend = DirectCast(ieLenders.Current, Lender)
                intTotal = intTotal + oLend.Borrowers.Count
                ieBorrowers = oLend.Borrowers.GetEnumerator
                ieBorrowers.Reset()
                While ieBorrowers.MoveNext
                    oBorrower = DirectCast(ieBorrowers.Current, Borrower)
                    intTotal = intTotal + oBorrower.Loans.Count
                    ieLoans = oBorrower.Loans.GetEnumerator
                    ieLoans.Reset()
                    While ieLoans.MoveNext
                        oLoan = DirectCast(ieLoans.Current, Loan)
                        intTotal = intTotal + oLoan.Payments.Count
                        intTotal = intTotal + oLoan.Rates.Count
                    End While
                End While
            End While
            ' An empty portfolio would otherwise divide by zero in every progress percentage
            ' below.
            If intTotal = 0 Then intTotal = 1
            Dim intComplete As Double = 0
            'load portfolio
            Dim oMLP2Lend As MLP2.Lender
            Dim oMLP2Borrower As MLP2.Borrower
            Dim oMLP2Loan As MLP2.Loan
            Dim oMLP2Pay As MLP2.Payment
            Dim oMLP2Rate As MLP2.Rate

            ' The current sound setting is saved and sounds are turned off for the import; both
            ' are put back at the end of the method.
            Dim bolSound As Boolean = MLP2.Config.PlaySounds
            MLP2.Config.PlaySounds = False
            ' The percentage maps intComplete from 0..intTotal onto 2..97, leaving 0 and 1 for the
            ' opening steps and 100 for the end. Example: 6 of 15 done gives CInt(0.4 * 95) + 2 =
            ' 40.
            MainWindow.ProgressUpdate("Beginning Conversion", CInt((intComplete / intTotal) * 95.0) + 2)

            ' Only Version1Release files are converted. WashburnBeta and unrecognised files add no
            ' objects and never report 100, but they still restore the cursor and the sound
            ' setting below.
            Select Case PortfolioFile.VersionData
                Case TW_MLPFileVersions.Version1Release
                    ieLenders = pfl.Lenders.GetEnumerator
                    ieLenders.Reset()
                    While ieLenders.MoveNext
                        oLend = DirectCast(ieLenders.Current, Lender)
                        ' Fields are filled by name through the default indexer before the lender
                        ' is stored.
                        oMLP2Lend = New MLP2.Lender(0, 0)
                        MainWindow.ProgressUpdate("Reading Lender: " & oLend.Company, CInt((intComplete / intTotal) * 95.0) + 2)
                        oMLP2Lend("Company") = oLend.Company
                        oMLP2Lend("Fax") = oLend.Fax
                        oMLP2Lend("PayableTo") = oLend.PayableTo
                        oMLP2Lend("ServicePhone") = oLend.ServicePhone
                        ' The v1 website has no named v2 field, so it is kept in Custom1.
                        oMLP2Lend("Custom1") = oLend.Website
                        oMLP2Lend("EmailAddress") = oLend.Email
                        ' The single v1 address fills both the mailing and the physical address
                        ' sets, here and for borrowers.
                        oMLP2Lend("MailingAddress") = oLend.Address
                        oMLP2Lend("MailingAddress2") = oLend.Address2
                        oMLP2Lend("MailingCity") = oLend.City
                        oMLP2Lend("MailingState") = oLend.State
                        oMLP2Lend("MailingCountry") = oLend.Country
                        oMLP2Lend("MailingPostalCode") = oLend.PostalCode
                        oMLP2Lend("PhysicalAddress") = oLend.Address
                        oMLP2Lend("PhysicalAddress2") = oLend.Address2
                        oMLP2Lend("PhysicalCity") = oLend.City
                        oMLP2Lend("PhysicalState") = oLend.State
                        oMLP2Lend("PhysicalCountry") = oLend.Country
                        oMLP2Lend("PhysicalPostalCode") = oLend.PostalCode
                        ' The v1 logo picture is loaded into the raw value of the Logo field.
                        oMLP2Lend.Field("Logo").RawValue.FromImage(oLend.Logo.Picture)

                        ' The lender is stored before its borrowers are walked, because each
                        ' converted loan reads oMLP2Lend.ObjectID as its LenderID.
                        pfl2.LoanObject(0, MLP2.MLP2ObjectTypes.Lender, True) = oMLP2Lend
                        intComplete = intComplete + 1
                        ieBorrowers = oLend.Borrowers.GetEnumerator
                        ieBorrowers.Reset()
                        While ieBorrowers.MoveNext
                            oBorrower = DirectCast(ieBorrowers.Current, Borrower)
                            oMLP2Borrower = New MLP2.Borrower(0, 0)
                            MainWindow.ProgressUpdate("Reading Borrower: " & oBorrower.LastName, CInt((intComplete / intTotal) * 95.0) + 2)
                            oMLP2Borrower("MailingAddress") = oBorrower.Address
                            oMLP2Borrower("MailingAddress2") = oBorrower.Address2
                            oMLP2Borrower("MailingCity") = oBorrower.City
                            oMLP2Borrower("MailingState") = oBorrower.State
                            oMLP2Borrower("MailingCountry") = oBorrower.Country
                            oMLP2Borrower("MailingPostalCode") = oBorrower.PostalCode
                            oMLP2Borrower("PhysicalAddress") = oBorrower.Address
                            oMLP2Borrower("PhysicalAddress2") = oBorrower.Address2
                            oMLP2Borrower("PhysicalCity") = oBorrower.City
                            oMLP2Borrower("PhysicalState") = oBorrower.State
                            oMLP2Borrower("PhysicalCountry") = oBorrower.Country
                            oMLP2Borrower("PhysicalPostalCode") = oBorrower.PostalCode
                            oMLP2Borrower("CCExpiration") = oBorrower.CCExpiration
                            oMLP2Borrower("CCName") = oBorrower.CCName
                            oMLP2Borrower("CCNumber") = oBorrower.CCNumber
                            oMLP2Borrower("CCSecurity") = oBorrower.CCSecurity
                            oMLP2Borrower("Company") = oBorrower.Company
                            oMLP2Borrower("CreditScore") = oBorrower.CreditScore
                            oMLP2Borrower("DayPhone") = oBorrower.DayPhone
                            oMLP2Borrower("EmailAddress") = oBorrower.Email
                            oMLP2Borrower("EveningPhone") = oBorrower.EveningPhone
                            oMLP2Borrower("Fax") = oBorrower.Fax
                            oMLP2Borrower("FirstName") = oBorrower.FirstName
                            oMLP2Borrower("LastName") = oBorrower.LastName
                            oMLP2Borrower("MiddleName") = oBorrower.MiddleName
                            oMLP2Borrower("SSN") = oBorrower.SSN
                            ' IsSSN is always set to True, so the v1 SSN value is treated as an
                            ' SSN.
                            oMLP2Borrower("IsSSN") = True
                            oMLP2Borrower("Custom1") = oBorrower.Website
                            oMLP2Borrower.Field("Picture").RawValue.FromImage(oBorrower.Picture.Picture)
                            ' The borrower is stored here, before its loans, because each loan
                            ' reads oMLP2Borrower.ObjectID into Borrower1.
                            pfl2.LoanObject(0, MLP2.MLP2ObjectTypes.Borrower, True) = oMLP2Borrower
                            intComplete = intComplete + 1
                            ieLoans = oBorrower.Loans.GetEnumerator
                            ieLoans.Reset()
                            While ieLoans.MoveNext
                                oLoan = DirectCast(ieLoans.Current, Loan)
                                oMLP2Loan = New MLP2.Loan(0)
                                MainWindow.ProgressUpdate("Reading Loan: " & oLoan.AccountID, CInt((intComplete / intTotal) * 95.0) + 2)
                                oMLP2Loan("Borrower1") = oMLP2Borrower.ObjectID
                                oMLP2Loan("LenderID") = oMLP2Lend.ObjectID
                                oMLP2Loan("AccountNumber") = oLoan.AccountID
                                'closed balances
                                If oLoan.Closed Then
                                    oMLP2Loan("Closed") = MLP2.LoanClosedStatuses.Satisfied
                                Else
                                    oMLP2Loan("Closed") = MLP2.LoanClosedStatuses.Open
                                End If
                                oMLP2Loan("CompoundWithPayment") = oLoan.CompoundWithPayment
                                ' Maps v1 interval and count pairs onto v2 schedules. Any other
                                ' pair, such as Day with a count of 7 or Month with a count of 4,
                                ' falls back to Monthly.
                                If oLoan.CompoundInterval = DateInterval.Day And oLoan.CompoundIntervalCount = 1 Then
                                    oMLP2Loan("CompoundFrequency") = MLP2.PaymentSchedules.Daily
                                ElseIf oLoan.CompoundInterval = DateInterval.WeekOfYear And oLoan.CompoundIntervalCount = 1 Then
                                    oMLP2Loan("CompoundFrequency") = MLP2.PaymentSchedules.Weekly
                                ElseIf oLoan.CompoundInterval = DateInterval.WeekOfYear And oLoan.CompoundIntervalCount = 2 Then
                                    oMLP2Loan("CompoundFrequency") = MLP2.PaymentSchedules.Biweekly
                                ElseIf oLoan.CompoundInterval = DateInterval.Month And oLoan.CompoundIntervalCount = 1 Then
                                    oMLP2Loan("CompoundFrequency") = MLP2.PaymentSchedules.Monthly
                                ElseIf oLoan.CompoundInterval = DateInterval.Month And oLoan.CompoundIntervalCount = 2 Then
                                    oMLP2Loan("CompoundFrequency") = MLP2.PaymentSchedules.Bimonthly
                                ElseIf oLoan.CompoundInterval = DateInterval.Month And oLoan.CompoundIntervalCount = 3 Then
                                    oMLP2Loan("CompoundFrequency") = MLP2.PaymentSchedules.Quarterly
                                ElseIf oLoan.CompoundInterval = DateInterval.Month And oLoan.CompoundIntervalCount = 6 Then
                                    oMLP2Loan("CompoundFrequency") = MLP2.PaymentSchedules.Semiannually
                                ElseIf oLoan.CompoundInterval = DateInterval.Year And oLoan.CompoundIntervalCount = 1 Then
                                    oMLP2Loan("CompoundFrequency") = MLP2.PaymentSchedules.Anually
                                Else
                                    oMLP2Loan("CompoundFrequency") = MLP2.PaymentSchedules.Monthly
                                End If
                                ' Uses the same mapping and the same Monthly fallback for the
                                ' payment schedule.
                                If oLoan.PaymentInterval = DateInterval.Day And oLoan.PaymentIntervalCount = 1 Then
                                    oMLP2Loan("PaymentFrequency") = MLP2.PaymentSchedules.Daily
                                ElseIf oLoan.PaymentInterval = DateInterval.WeekOfYear And oLoan.PaymentIntervalCount = 1 Then
                                    oMLP2Loan("PaymentFrequency") = MLP2.PaymentSchedules.Weekly
                                ElseIf oLoan.PaymentInterval = DateInterval.WeekOfYear And oLoan.PaymentIntervalCount = 2 Then
                                    oMLP2Loan("PaymentFrequency") = MLP2.PaymentSchedules.Biweekly
                                ElseIf oLoan.PaymentInterval = DateInterval.Month And oLoan.PaymentIntervalCount = 1 Then
                                    oMLP2Loan("PaymentFrequency") = MLP2.PaymentSchedules.Monthly
                                ElseIf oLoan.PaymentInterval = DateInterval.Month And oLoan.PaymentIntervalCount = 2 Then
                                    oMLP2Loan("PaymentFrequency") = MLP2.PaymentSchedules.Bimonthly
                                ElseIf oLoan.PaymentInterval = DateInterval.Month And oLoan.PaymentIntervalCount = 3 Then
                                    oMLP2Loan("PaymentFrequency") = MLP2.PaymentSchedules.Quarterly
                                ElseIf oLoan.PaymentInterval = DateInterval.Month And oLoan.PaymentIntervalCount = 6 Then
                                    oMLP2Loan("PaymentFrequency") = MLP2.PaymentSchedules.Semiannually
                                ElseIf oLoan.PaymentInterval = DateInterval.Year And oLoan.PaymentIntervalCount = 1 Then
                                    oMLP2Loan("PaymentFrequency") = MLP2.PaymentSchedules.Anually
                                Else
                                    oMLP2Loan("PaymentFrequency") = MLP2.PaymentSchedules.Monthly
                                End If
                                ' When interest compounds with each payment, the compound
                                ' frequency is overwritten with the payment frequency. The mapping
                                ' above therefore survives only when CompoundWithPayment is False.
                                If oLoan.CompoundWithPayment = True Then
                                    oMLP2Loan("CompoundFrequency") = oMLP2Loan("PaymentFrequency")
                                End If
                                oMLP2Loan("FirstPayment") = oLoan.FirstPayment
                                oMLP2Loan("LateFee") = oLoan.LateFee
                                ' v1 late fees are always carried over as a fixed amount, not a
                                ' percentage.
                                oMLP2Loan("LateFeeIsPercent") = False
                                ' A PaymentStyle other than these three leaves LoanType unset.
                                Select Case oLoan.PaymentStyle
                                    Case PaymentStyle.FixedFrequency
                                        oMLP2Loan("LoanType") = MLP2.LoanTypes.Fixed_Schedule
                                    Case PaymentStyle.FixedTerm
                                        oMLP2Loan("LoanType") = MLP2.LoanTypes.Fixed_Term
                                    Case PaymentStyle.Variable
                                        oMLP2Loan("LoanType") = MLP2.LoanTypes.Variable
                                End Select
                                oMLP2Loan("Principal") = oLoan.Principal
                                oMLP2Loan("RegularPayment") = oLoan.RegularPayment
                                oMLP2Loan("SeparateLateFees") = oLoan.SeparateLateFees
                                oMLP2Loan("PaymentCount") = oLoan.PaymentCount
                                'get maturation date
                                'convert payment interval to date interval
                                Dim intpayintv As Single = 1
                                Select Case CType(oMLP2Loan("PaymentFrequency"), MLP2.PaymentSchedules)
                                    Case MLP2.PaymentSchedules.Anually
                                        ivMLP2 = DateInterval.Year
                                        intpayintv = 1
                                    Case MLP2.PaymentSchedules.Bimonthly
                                        ivMLP2 = DateInterval.Month
                                        intpayintv = 2
                                    Case MLP2.PaymentSchedules.Biweekly
                                        ivMLP2 = DateInterval.WeekOfYear
                                        intpayintv = 2
                                    Case MLP2.PaymentSchedules.Daily
                                        ivMLP2 = DateInterval.Day
                                        intpayintv = 1
                                    Case MLP2.PaymentSchedules.Monthly
                                        ivMLP2 = DateInterval.Month
                                        intpayintv = 1
                                    Case MLP2.PaymentSchedules.Quarterly
                                        ivMLP2 = DateInterval.Month
                                        intpayintv = 3
                                    Case MLP2.PaymentSchedules.Semiannually
                                        ivMLP2 = DateInterval.Month
                                        intpayintv = 6
                                    Case MLP2.PaymentSchedules.Semimonthly
                                        ivMLP2 = DateInterval.Month
                                        intpayintv = 0.5
                                    Case MLP2.PaymentSchedules.Weekly
                                        ivMLP2 = DateInterval.WeekOfYear
                                        intpayintv = 1
                                End Select
                                ' The maturation date is the date of the last payment, which is
                                ' the first payment plus PaymentCount - 1 intervals. Example:
                                ' Monthly with 12 payments starting 1 Mar gives DateAdd(Month, 11,
                                ' ...) = 1 Feb of the next year. A PaymentCount of 0 moves the
                                ' date one interval before the first payment.
                                oMLP2Loan("MaturationDate") = DateAdd(ivMLP2, intpayintv * (oMLP2Loan("PaymentCount") - 1), oMLP2Loan("FirstPayment"))
                                ' DateAdd drops half months; DueDate puts even-numbered semimonthly payments 15 days on.
                                If intpayintv = 0.5 And (oMLP2Loan("PaymentCount") - 1) Mod 2 = 1 Then oMLP2Loan("MaturationDate") = DateAdd(DateInterval.Day, 15, oMLP2Loan("MaturationDate"))
                                'close date
                                If oLoan.Closed = True Then
                                    oMLP2Loan("CloseDate") = oMLP2Loan("MaturationDate")
                                End If
                                ' With compounding on payment, the open date is placed exactly one
                                ' payment interval before the first payment; otherwise the v1 open
                                ' date is kept. Example: Monthly with a first payment on 15 Apr
                                ' gives an open date of 15 Mar.
                                If oMLP2Loan("CompoundWithPayment") Then
                                    oMLP2Loan("OpenDate") = DateAdd(ivMLP2, -1 * intpayintv, oLoan.FirstPayment)
                                Else
                                    oMLP2Loan("OpenDate") = oLoan.OpenDate
                                End If
                                ' Interest starts accruing on the open date.
                                oMLP2Loan("FirstInterest") = oMLP2Loan("OpenDate")

                                ' The loan is stored before its payments and rates, which are
                                ' created from oMLP2Loan.NewPayment and NewRate.
                                pfl2.LoanObject(0, MLP2.MLP2ObjectTypes.Loan, True) = oMLP2Loan
                                intComplete = intComplete + 1
                                'payments
                                ieItems = oLoan.Payments.GetEnumerator
                                ieItems.Reset()
                                While ieItems.MoveNext
                                    oPayment = DirectCast(ieItems.Current, Payment)
                                    oMLP2Pay = oMLP2Loan.NewPayment
                                    MainWindow.ProgressUpdate("Reading Payment: " & FormatDateTime(oPayment.DateApplied, DateFormat.ShortDate), CInt((intComplete / intTotal) * 95.0) + 2)
                                    ' A negative v1 amount is stored as a positive principal
                                    ' disbursal or adjustment. Example: -500 becomes Amount 500 of
                                    ' type Principal_Disbursal_Or_Adjustment.
                                    If oPayment.Amount < 0 Then
                                        oMLP2Pay("Amount") = -oPayment.Amount
                                        oMLP2Pay("PrincipalOnly") = MLP2.PaymentTypes.Principal_Disbursal_Or_Adjustment
                                    Else
                                        oMLP2Pay("Amount") = oPayment.Amount
                                        oMLP2Pay("PrincipalOnly") = MLP2.PaymentTypes.Regular_Payment
                                    End If
                                    oMLP2Pay("DateApplied") = oPayment.DateApplied
                                    oMLP2Pay("DateReceived") = oPayment.DateArrived
                                    ' A late fee is marked as charged whenever the v1 payment was
                                    ' not on time.
                                    oMLP2Pay("LateFeeCharged") = Not oPayment.OnTime
                                    oMLP2Pay("Description") = oPayment.Text
                                    pfl2.LoanObject(0, MLP2.MLP2ObjectTypes.Payment, True) = oMLP2Pay
                                    intComplete = intComplete + 1
                                End While
                                'rates (the first rate is the loan's initial rate)
                                ieItems = oLoan.Rates.GetEnumerator
                                ieItems.Reset()
                                ' The first v1 rate only sets InitialRate and creates no rate
                                ' record; each later rate becomes a rate record. Both cases
                                ' advance intComplete, which matches the Rates.Count used in the
                                ' counting pass. An empty rate list leaves InitialRate unset.
                                If ieItems.MoveNext Then
                                    oRate = DirectCast(ieItems.Current, Rate)
                                    oMLP2Loan("InitialRate") = oRate.Rate
                                    intComplete = intComplete + 1
                                End If
                                While ieItems.MoveNext
                                    oRate = DirectCast(ieItems.Current, Rate)
                                    oMLP2Rate = oMLP2Loan.NewRate
                                    MainWindow.ProgressUpdate("Reading Rate: " & FormatDateTime(oRate.EffectiveDate, DateFormat.ShortDate), CInt((intComplete / intTotal) * 95.0) + 2)
                                    oMLP2Rate("EffectiveDate") = oRate.EffectiveDate
                                    oMLP2Rate("Rate") = oRate.Rate
                                    pfl2.LoanObject(0, MLP2.MLP2ObjectTypes.Rate, True) = oMLP2Rate
                                    intComplete = intComplete + 1
                                End While
                                MainWindow.ProgressUpdate("Calculating Loan", CInt((intComplete / intTotal) * 95.0) + 2)
                                ' The loan is stored again under its own ObjectID so that
                                ' InitialRate, set after the first store, is saved before the
                                ' calculation runs.
                                pfl2.LoanObject(oMLP2Loan.ObjectID, MLP2.MLP2ObjectTypes.Loan, True) = oMLP2Loan
                                ' IgnoreProgress is raised only around CalculateLoan and cleared
                                ' right after. The wait cursor is set again before the next loan
                                ' is read.
                                MainWindow.IgnoreProgress = True
                                pfl2.CalculateLoan(oMLP2Loan.ObjectID)
                                MainWindow.Cursor = Cursors.WaitCursor
                                MainWindow.IgnoreProgress = False
                            End While
                        End While
                    End While
                    ' This is the only path that reports 100.
                    MainWindow.ProgressUpdate("Import Complete", 100)
            End Select
            MainWindow.Cursor = Cursors.Default
            MLP2.Config.PlaySounds = bolSound
            ' The save beep plays only if sounds were on before the import, since the saved
            ' setting has just been restored.
            If MLP2.Config.PlaySounds Then MLP2.SoundClass.SaveBeep()
        End If
    End Sub

End Module

End Namespace
