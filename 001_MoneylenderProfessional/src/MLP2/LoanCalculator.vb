' Replays a loan's history from its open date, posting disbursals, third-party and late fees,
' interest, payments due and payments period by period into a ComputePackage, then copies the
' resulting totals onto the loan record. ComputeBalance finds the next unpaid due date, sets the
' module-wide snapshot target dtCur, and hands the package to one walk chosen by loan type and
' compounding. Each walk repeats a similar round per period and lets ManageDueAmounts snapshot the
' loan fields when a period reaches the target. Totals live in pairs on the package, slot 0
' assessed and slot 1 repaid, while slot 2 of the interest and regular-payment arrays holds the
' rate or payment last looked up, so each lookup must come before the steps that read it. Amortize
' and AmortizeToRecords project a schedule forward instead, and MainWindow must be set before fees
' are applied or records saved.
Namespace MLP2
Public Module LoanCalculator

#Region "Public Subs and Functions"

    ''' <summary>
    ''' Main form, set only through MainWindow. SaveRecords and ApplyFee both go through frm.pfl, so
    ''' computing a loan that has a third-party fee, or saving one, raises a null reference until it
    ''' is set.
    ''' </summary>
    Private frm As frmMain
    ''' <summary>
    ''' Target date for the loan-field snapshot. ComputeBalance and ComputeFlexible set it before
    ''' each walk, ComputeSeparateSchedule may move it forward to a due date, and ManageDueAmounts
    ''' compares each period against it. Being module-level, it is shared by every call and keeps
    ''' its value between them.
    ''' </summary>
    Private dtCur As Date

    ''' <summary>
    ''' Appends one report row to pkg.arRpt. The caller passes the running balance, and the row's
    ''' AmountDue is worked out here from unpaid regular payments plus unpaid late and third-party
    ''' fees, floored at 0. E.g. 300 due with 200 paid, 25 late fees unpaid and no other fees: 300 −
    ''' 200 + 25 = 125.
    ''' </summary>
    Private Sub AddTransaction(svDesc As String, dtDate As Date, nvAmount As Double, nvBalance As Double, pkg As ComputePackage)

        Dim tmpTransaction As New AccountingReport
        ' UBound of an empty array is −1, so the first row lands at index 0. arRpt has to exist as
        ' an array before the first call, because UBound of Nothing throws.
        Dim index As Integer = UBound(pkg.arRpt) + 1

        With tmpTransaction

            .Amount = nvAmount
            ' Only the day is kept; the time of day is dropped.
            .ChargeDate = dtDate.Date
            .Description = svDesc
            .Balance = nvBalance
            .AmountDue = Math.Max(pkg.nvRegPmtDue(0) - pkg.nvRegPmtDue(1) + pkg.nvLateFees(0) - pkg.nvLateFees(1) + pkg.nvTPFees(0) - pkg.nvTPFees(1), 0)

        End With

        ' ReDim Preserve grows the array by one slot and keeps the earlier rows.
        ReDim Preserve pkg.arRpt(index)

        pkg.arRpt(index) = tmpTransaction

    End Sub

    ''' <summary>
    ''' Convenience overload: wraps the loan and its portfolio in a new ComputePackage, then runs
    ''' the full computation on it.
    ''' </summary>
    Public Function ComputeBalance(ln As Loan, pfl As Portfolio, bSave As Boolean) As ComputePackage

        Return ComputeBalance(New ComputePackage(pfl, ln), bSave)

    End Function

    ''' <summary>
    ''' Replays one loan up to today and returns the same package, now holding the totals, report
    ''' rows and snapshotted loan fields. Steps: find the next unpaid due date, choose the snapshot
    ''' target dtCur, run one walk chosen by loan type, settle a satisfied loan, optionally save,
    ''' then add bundle records.
    ''' </summary>
    Public Function ComputeBalance(pkg As ComputePackage, bSave As Boolean) As ComputePackage

        ' Must run first, because the target logic below and several walks compare against the
        ' NextPayment field it sets.
        SetNextPayment(pkg)

        pkg.ln("ComputationDate") = Today

        ' The opening row carries the principal as its balance and 0 as its amount.
        AddTransaction("Account Opened", pkg.ln("OpenDate"), 0, pkg.ln("Principal"), pkg)

        ' Initial target. After_Last_Payment looks back StatementDelay days from today;
        ' Before_Next_Payment looks for the last due date whose statement window has already
        ' opened.
        Select Case pkg.DelayMode

            Case DelayModes.After_Last_Payment

                ' The look-back is a plain day count: a StatementDelay of 5 on the 20th gives the
                ' 15th.
                dtCur = Config.MinDate(DateAdd(DateInterval.Day, -Config.StatementDelay, Today), pkg.ln("MaturationDate"))

            Case DelayModes.Before_Next_Payment

                Dim count As Integer = 0

                ' count stops at the first due date that, less StatementDelay, is not before
                ' today, and the target is the due date before it. E.g. monthly from Jan 10, delay
                ' 5, today Feb 7: Dec 10, Jan 10 and Feb 10 all give dates before Feb 7, Mar 10
                ' gives Mar 5, so count ends at 3 and dtCur is DueDate(2), Feb 10.
                Do While DueDate(count, pkg.ln).AddDays(-Config.StatementDelay) < Today

                    count += 1

                Loop

                dtCur = DueDate(count - 1, pkg.ln)

        End Select

        ' A target before the next unpaid due date is raised to it, so at this point the snapshot
        ' never lands before NextPayment.
        If pkg.ln("NextPayment") >= dtCur Then

            dtCur = pkg.ln("NextPayment")

        End If

        ' An override date, then an arrears date, replace whatever target was chosen above; the
        ' arrears date wins when both are present.
        If pkg.bDateOverride Then

            dtCur = pkg.OverrideDate

        End If

        If Not IsNothing(pkg.ArrearsDate) Then

            dtCur = pkg.ArrearsDate

        End If

        ' Walk selection, first match wins: Interest_Up_Front; Fixed_Term loans compounding with
        ' payments; FlexiblePayment loans whatever their compounding; other loans compounding with
        ' payments; and all the rest, which compound on a separate schedule.
        If CType(pkg.ln("LoanType"), LoanTypes) = LoanTypes.Interest_Up_Front Then

            ComputeUpFront(pkg)

        ElseIf pkg.ln("CompoundWithPayment") And pkg.ln("LoanType") = LoanTypes.Fixed_Term Then

            ComputeAmortized(pkg)

        ElseIf pkg.ln("LoanType") = LoanTypes.FlexiblePayment Then

            ComputeFlexible(pkg)

        ElseIf pkg.ln("CompoundWithPayment") Then

            ' This path replaces any override or arrears date chosen above with today minus
            ' StatementDelay. Its walk reads no dtCur; it stops at an override date itself.
            dtCur = DateAdd(DateInterval.Day, -Config.StatementDelay, Today)

            ComputeWithVariablePayments(pkg)

        Else

            ' GetCycleDate(2, f, Today) is today plus one period of f, so this compares period
            ' lengths. Compounding at least as often as payments (e.g. daily against monthly)
            ' steps by interest period; otherwise (e.g. quarterly compounding with monthly
            ' payments) the walk steps by payment period and charges the interest dates inside
            ' each.
            If GetCycleDate(2, CType(pkg.ln("CompoundFrequency"), PaymentSchedules), Today) <= GetCycleDate(2, CType(pkg.ln("PaymentFrequency"), PaymentSchedules), Today) Then

                ComputeSeparateSchedule(pkg)

            Else

                ComputeSeparateSchedulePaymentSchedule(pkg)

            End If

            ' Variable loans overwrite the snapshot: nothing past due, and the regular payment in
            ' effect today as the amount due. GetRegularPayment also updates bIntOnlyMode and
            ' nvRegPmtDue(2) on the way.
            If CType(pkg.ln("LoanType"), LoanTypes) = LoanTypes.Variable Then

                pkg.ln("AmountPastDue") = 0

                pkg.ln("AmountDue") = GetRegularPayment(Today, pkg)

            End If

        End If

        ' Runs after every walk. Walks that left early through CheckBalanceAsOfDate skipped their
        ' own call, so for them this is the only one.
        AdjustClosedLoan(pkg)

        If bSave Then

            ' Writes payments, the lender and the loan back through frm, so MainWindow must
            ' already be set.
            SaveRecords(pkg)

        End If

        ' The result is the package itself; the bundle steps below only add records to it.
        ComputeBalance = pkg

        If pkg.bun Then

            ' With a bundle attached: the principal dated FirstInterest into TotalPaid, the
            ' disbursement field when it holds a number, and the charge-off amount on the close
            ' date for any loan that is not open.
            pkg.bundle.AddRecord(pkg.ln("Principal"), pkg.ln("FirstInterest"), pkg.bundle.TotalPaid)

            If IsNumeric(pkg.ln(pkg.bundle.LoanDisbursementField)) Then

                pkg.bundle.AddRecord(pkg.ln(pkg.bundle.LoanDisbursementField), pkg.ln("FirstInterest"), pkg.bundle.Disbursements)

            End If

            If Not pkg.ln("Closed") = LoanClosedStatuses.Open Then

                pkg.bundle.AddRecord(pkg.ln("ChargeOffAmount"), pkg.ln("CloseDate"), pkg.bundle.WriteOff)

            End If

        End If

    End Function

    ''' <summary>
    ''' Walk for Fixed_Term loans compounding with payments: one period per due date from
    ''' FirstInterest, with an optional stub first when the loan opened before interest starts. Each
    ''' period posts fees, disbursals, interest, the payment due and payments, then offers
    ''' ManageDueAmounts a snapshot. It stops at PaymentCount, maturation, a close date or a
    ''' balance-as-of date.
    ''' </summary>
    Private Sub ComputeAmortized(pkg As ComputePackage)

        ' A Date set to Nothing holds Date.MinValue. Boxed into the Object parameters below it is
        ' not Nothing, so those calls use a range starting at the minimum date rather than their
        ' open-start branch.
        Dim dtInitialStop As Date = Nothing

        ' Stub from OpenDate to FirstInterest: disbursals in [OpenDate, FirstInterest), and every
        ' fee and payment on or before FirstInterest through the open-start branches. No interest
        ' is charged for it.
        If pkg.ln("OpenDate") < pkg.ln("FirstInterest") Then

            pkg.dtFirst = pkg.ln("OpenDate")

            pkg.dtLast = pkg.ln("FirstInterest")

            ResetAnnualStats(pkg.dtLast, pkg)

            GetPrincipalAdded(pkg.dtFirst, pkg.dtLast, pkg)

            ApplyFees(Nothing, pkg.dtLast, pkg)

            ApplyPayments(Nothing, pkg.dtLast, pkg)

            ManageDueAmounts(pkg.dtFirst, pkg.dtLast, dtCur, pkg)

            ' Later ranges start after this date, so nothing the stub applied is applied a second
            ' time.
            dtInitialStop = pkg.dtLast

        End If

        ' First period. Fees and disbursals run from the stub's end, or the minimum date, to the
        ' first due date.
        pkg.dtFirst = dtInitialStop

        pkg.dtLast = DueDate(1, pkg.ln)

        ResetAnnualStats(pkg.dtLast, pkg)

        ApplyFees(pkg.dtFirst, pkg.dtLast, pkg)

        GetPrincipalAdded(pkg.dtFirst, pkg.dtLast, pkg)

        ' Called for its side effects: it sets nvRegPmtDue(2), which ApplyRegularPaymentDue adds
        ' below, and bIntOnlyMode.
        GetRegularPayment(pkg.dtLast, pkg)

        ' Interest for the first period is measured from FirstInterest, whatever the stub covered.
        pkg.dtFirst = pkg.ln("FirstInterest")

        Dim iSchedule As Single() = GetInterestSchedule(pkg.ln)

        ' When FirstInterest plus one interest period misses the first due date, the first period
        ' is irregular and charged by the day. E.g. monthly, FirstInterest Mar 1, first due Apr
        ' 15: Mar 1 plus a month is Apr 1, so interest runs daily over 45 days.
        If DateAdd(CType(iSchedule(0), DateInterval), iSchedule(1), pkg.dtFirst).Date <> pkg.dtLast.Date Then

            ComputeInterest(pkg, True)

        Else

            ComputeInterest(pkg)

        End If

        ' The payment due is added before payments are applied, so a payment in the period counts
        ' against it.
        ApplyRegularPaymentDue(pkg)

        ' Payments after the stub up to the first due date; True allows a missing-payment late fee
        ' once today is past the grace period.
        ApplyPayments(dtInitialStop, pkg.dtLast, pkg, True)

        ManageDueAmounts(pkg.dtFirst, pkg.dtLast, dtCur, pkg)

        ' Each later period runs from the previous due date to due date number count. With a
        ' PaymentCount below 2 the loop body never runs.
        For count As Integer = 2 To pkg.ln("PaymentCount")

            pkg.dtFirst = pkg.dtLast

            pkg.dtLast = DueDate(count, pkg.ln)

            ' Checked before this period's steps, so a balance-as-of date records the balance
            ' through the previous due date and the walk ends without its trailing steps or
            ' AdjustClosedLoan.
            If CheckBalanceAsOfDate(pkg) Then Exit Sub

            ApplyFees(pkg.dtFirst, pkg.dtLast, pkg)

            GetPrincipalAdded(pkg.dtFirst, pkg.dtLast, pkg)

            GetRegularPayment(pkg.dtLast, pkg)

            ResetAnnualStats(pkg.dtLast, pkg)

            ' A loan that is not open stops once a period ends on or after its close date, before
            ' any interest is charged for that period.
            If pkg.ln("Closed") <> LoanClosedStatuses.Open AndAlso pkg.dtLast >= pkg.ln("CloseDate") Then Exit For

            ' A period crossing maturation is cut to end there and charged by the day. E.g.
            ' monthly with maturation Jun 15: Jun 1 to Jul 1 becomes Jun 1 to Jun 15, 14 days, and
            ' the next period, starting on maturation, ends the walk.
            If pkg.dtLast > pkg.ln("MaturationDate") Then

                pkg.dtLast = pkg.ln("MaturationDate")

                ComputeInterest(pkg, True)

            ElseIf pkg.dtFirst >= pkg.ln("MaturationDate") Then

                Exit For

            Else

                ComputeInterest(pkg)

            End If

            ApplyRegularPaymentDue(pkg)

            ApplyPayments(pkg.dtFirst, pkg.dtLast, pkg, True)

            ManageDueAmounts(pkg.dtFirst, pkg.dtLast, dtCur, pkg)

        Next

        ' Tail: fees and payments dated after the last period end, open-ended. ManageDueAmounts
        ' then snapshots only when the target is on or after the last due date.
        pkg.dtFirst = pkg.dtLast

        ApplyFees(pkg.dtFirst, Nothing, pkg)

        ApplyPayments(pkg.dtFirst, Nothing, pkg)

        ManageDueAmounts(pkg.dtFirst, Nothing, dtCur, pkg)

        AdjustClosedLoan(pkg)

    End Sub

    ''' <summary>
    ''' Walk for loans whose interest compounds at least as often as payments fall due. After the
    ''' stub and a lead-in up to FirstInterest, each step covers one compounding period: disbursals,
    ''' every due date reached, fees, payments, a possible snapshot, then interest on what is left.
    ''' The last, possibly short, period is handled after the loop.
    ''' </summary>
    Private Sub ComputeSeparateSchedule(pkg As ComputePackage)

        ' True when a due date fell inside the current period; passed to ApplyPayments to allow a
        ' missing-payment late fee, then cleared for the next period.
        Dim pmtInRange As Boolean
        Dim dtInitialStop As Date = Nothing

        ' Stub as in ComputeAmortized: fees, payments and disbursals before FirstInterest, with no
        ' interest.
        If pkg.ln("OpenDate") < pkg.ln("FirstInterest") Then

            pkg.dtFirst = pkg.ln("OpenDate")

            pkg.dtLast = pkg.ln("FirstInterest")

            ResetAnnualStats(pkg.dtLast, pkg)

            GetPrincipalAdded(pkg.dtFirst, pkg.dtLast, pkg)

            ApplyFees(Nothing, pkg.dtLast, pkg)

            ApplyPayments(Nothing, pkg.dtLast, pkg)

            ManageDueAmounts(pkg.dtFirst, pkg.dtLast, dtCur, pkg)

            dtInitialStop = pkg.dtLast

        End If

        ' Lead-in up to FirstInterest. After a stub this window runs from FirstInterest to itself
        ' and posts nothing, though ManageDueAmounts still snapshots when the target is exactly
        ' FirstInterest. Without a stub it starts at the minimum date and takes what is dated up
        ' to FirstInterest.
        pkg.dtFirst = dtInitialStop

        pkg.dtLast = pkg.ln("FirstInterest")

        ResetAnnualStats(pkg.dtLast, pkg)

        GetPrincipalAdded(pkg.dtFirst, pkg.dtLast, pkg)

        ApplyFees(dtInitialStop, pkg.dtLast, pkg)

        ApplyPayments(dtInitialStop, pkg.dtLast, pkg)

        ManageDueAmounts(pkg.dtFirst, pkg.dtLast, dtCur, pkg)

        ' Cycle 1 of GetCycleDate is the start date itself, so the first compounding period ends
        ' at cycle 2.
        Dim intCycle As Integer = 2
        Dim intPayCycle As Integer = 1

        pkg.dtFirst = pkg.dtLast

        pkg.dtLast = GetCycleDate(intCycle, pkg.ln("CompoundFrequency"), pkg.ln("FirstInterest"))

        ' Next due date to post, and the due date posted last, which starts at OpenDate before any
        ' is posted.
        Dim dtCurrentPayment As Date = DueDate(intPayCycle, pkg.ln)
        Dim dtPrevious As Date = pkg.ln("OpenDate")

        Do While pkg.dtLast < pkg.ln("MaturationDate")

            ' bShiftForward counts disbursals in (dtFirst, dtLast], so one dated on a period end
            ' joins the period it ends.
            GetPrincipalAdded(pkg.dtFirst, pkg.dtLast, pkg, True)

            GetRegularPayment(pkg.dtLast, pkg)

            ResetAnnualStats(pkg.dtLast, pkg)

            ' Posts a payment due for each due date on or before this period's end. E.g. daily
            ' compounding with monthly payments: most periods post none, and the one ending on a
            ' due date posts one.
            Do While dtCurrentPayment <= pkg.dtLast

                ' And binds tighter than OrElse, so this reads pmtInRange OrElse (after dtFirst
                ' And on or before dtLast); the loop condition already ensures the second half.
                pmtInRange = pmtInRange OrElse dtCurrentPayment > pkg.dtFirst And dtCurrentPayment <= pkg.dtLast

                GetRegularPayment(dtCurrentPayment, pkg)

                ApplyRegularPaymentDue(pkg)

                ' A target strictly between the previous due date and this one moves forward to
                ' this due date.
                If dtCur < dtCurrentPayment And dtCur > dtPrevious Then dtCur = dtCurrentPayment

                dtPrevious = dtCurrentPayment

                intPayCycle += 1

                dtCurrentPayment = DueDate(intPayCycle, pkg.ln)

            Loop

            ApplyFees(pkg.dtFirst, pkg.dtLast, pkg)

            ApplyPayments(pkg.dtFirst, pkg.dtLast, pkg, pmtInRange)

            ManageDueAmounts(pkg.dtFirst, pkg.dtLast, dtCur, pkg)

            ' Interest comes last in the period, after its payments and the snapshot, on the
            ' balance the payments left.
            ComputeInterest(pkg)

            intCycle += 1

            pkg.dtFirst = pkg.dtLast

            pkg.dtLast = GetCycleDate(intCycle, pkg.ln("CompoundFrequency"), pkg.ln("FirstInterest"))

            pmtInRange = False

            ' Checked after moving to the next period, so the recorded balance covers everything
            ' through the previous period end.
            If CheckBalanceAsOfDate(pkg) Then Exit Sub

            ' A loan that is not open leaves the loop once the next period would end after its
            ' close date.
            If pkg.ln("Closed") <> LoanClosedStatuses.Open AndAlso pkg.dtLast > pkg.ln("CloseDate") Then Exit Do

        Loop

        ' Final period up to maturation: a full period when the compounding date lands on it,
        ' otherwise cut back and charged by the day. E.g. monthly from Jan 1 with maturation Jun
        ' 15: the loop ends on Jun 1 to Jul 1, which becomes Jun 1 to Jun 15.
        If pkg.dtLast.Date = pkg.ln("MaturationDate").Date Then

            ComputeInterest(pkg)

        Else

            pkg.dtLast = pkg.ln("MaturationDate")

            ComputeInterest(pkg, True)

        End If

        ' Tail after the last period end, open-ended, as in ComputeAmortized.
        ApplyFees(pkg.dtFirst, Nothing, pkg)

        ApplyPayments(pkg.dtFirst, Nothing, pkg)

        ManageDueAmounts(pkg.dtFirst, Nothing, dtCur, pkg)

        AdjustClosedLoan(pkg)

    End Sub

    ''' <summary>
    ''' Walk for loans whose payments fall due more often than interest compounds. Each step covers
    ''' one payment period from the previous period end to the next due date; inside it, interest is
    ''' charged for every compounding date reached through ComputeInterestForDate, which takes its
    ''' own from and to dates, and then the payment due, fees and payments are posted.
    ''' </summary>
    Private Sub ComputeSeparateSchedulePaymentSchedule(pkg As ComputePackage)

        Dim pmtInRange As Boolean
        Dim dtInitialStop As Date = Nothing

        If pkg.ln("OpenDate") < pkg.ln("FirstInterest") Then

            pkg.dtFirst = pkg.ln("OpenDate")

            pkg.dtLast = pkg.ln("FirstInterest")

            ResetAnnualStats(pkg.dtLast, pkg)

            GetPrincipalAdded(pkg.dtFirst, pkg.dtLast, pkg)

            ApplyFees(Nothing, pkg.dtLast, pkg)

            ApplyPayments(Nothing, pkg.dtLast, pkg)

            ManageDueAmounts(pkg.dtFirst, pkg.dtLast, dtCur, pkg)

            dtInitialStop = pkg.dtLast

        End If

        ' Lead-in up to FirstInterest, the same as in ComputeSeparateSchedule.
        pkg.dtFirst = dtInitialStop

        pkg.dtLast = pkg.ln("FirstInterest")

        ResetAnnualStats(pkg.dtLast, pkg)

        GetPrincipalAdded(pkg.dtFirst, pkg.dtLast, pkg)

        ApplyFees(dtInitialStop, pkg.dtLast, pkg)

        ApplyPayments(dtInitialStop, pkg.dtLast, pkg)

        ManageDueAmounts(pkg.dtFirst, pkg.dtLast, dtCur, pkg)

        Dim intPayCycle As Integer = 1
        Dim intCycle As Integer = 2

        pkg.dtFirst = pkg.dtLast

        ' Cycle 1 counted from FirstPayment is the first due date, so the first period runs from
        ' FirstInterest to it.
        pkg.dtLast = GetCycleDate(intPayCycle, pkg.ln("PaymentFrequency"), pkg.ln("FirstPayment"))

        ' Next compounding date to charge, one period after FirstInterest, and the last one
        ' charged, which opens the first interest window.
        Dim dtCurrentInterest As Date = GetCycleDate(intCycle, pkg.ln("CompoundFrequency"), pkg.ln("FirstInterest"))
        Dim dtPrevious As Date = pkg.ln("FirstInterest")

        Do While pkg.dtLast < pkg.ln("MaturationDate")

            GetPrincipalAdded(pkg.dtFirst, pkg.dtLast, pkg, True)

            GetRegularPayment(pkg.dtLast, pkg)

            ResetAnnualStats(pkg.dtLast, pkg)

            ' Interest for every compounding date up to this due date is charged before this
            ' period's payments. E.g. quarterly compounding with monthly payments charges in one
            ' period out of three.
            Do While dtCurrentInterest <= pkg.dtLast

                ComputeInterestForDate(pkg, dtCurrentInterest, dtPrevious)

                dtPrevious = dtCurrentInterest

                intCycle += 1

                dtCurrentInterest = GetCycleDate(intCycle, pkg.ln("CompoundFrequency"), pkg.ln("FirstInterest"))

            Loop

            ' And binds tighter than Or. The due date for this cycle is normally dtLast itself, so
            ' this is True whenever it falls after dtFirst.
            pmtInRange = DueDate(intPayCycle, pkg.ln) > pkg.dtFirst And DueDate(intPayCycle, pkg.ln) <= pkg.dtLast Or pmtInRange

            ' Repeated after the interest loop: in Interest_Is_Amount_Due mode the regular payment
            ' is the unpaid interest, which that loop has just raised.
            GetRegularPayment(pkg.dtLast, pkg)

            ApplyRegularPaymentDue(pkg)

            ApplyFees(pkg.dtFirst, pkg.dtLast, pkg)

            ApplyPayments(pkg.dtFirst, pkg.dtLast, pkg, pmtInRange)

            ManageDueAmounts(pkg.dtFirst, pkg.dtLast, dtCur, pkg)

            intPayCycle += 1

            pkg.dtFirst = pkg.dtLast

            pkg.dtLast = GetCycleDate(intPayCycle, pkg.ln("PaymentFrequency"), pkg.ln("FirstPayment"))

            pmtInRange = False

            ' Checked after the move, as in ComputeSeparateSchedule.
            If CheckBalanceAsOfDate(pkg) Then Exit Sub

            If pkg.ln("Closed") <> LoanClosedStatuses.Open AndAlso pkg.dtLast > pkg.ln("CloseDate") Then Exit Do

        Loop

        ' Final period up to maturation, handled as in ComputeSeparateSchedule.
        If (pkg.dtLast.Date = pkg.ln("MaturationDate").Date) Then

            ComputeInterest(pkg)

        Else

            pkg.dtLast = pkg.ln("MaturationDate")

            ComputeInterest(pkg, True)

        End If

        ApplyFees(pkg.dtFirst, Nothing, pkg)

        ApplyPayments(pkg.dtFirst, Nothing, pkg)

        ManageDueAmounts(pkg.dtFirst, Nothing, dtCur, pkg)

        AdjustClosedLoan(pkg)

    End Sub

    ''' <summary>
    ''' Walk for FlexiblePayment loans by compounding period. It sets its own target, one payment
    ''' cycle later than ComputeBalance's, and applies each payment once, by date received, right
    ''' after any fees due up to its applied date. Interest is charged at the start of each step, on
    ''' the balance the previous step left.
    ''' </summary>
    Private Sub ComputeFlexible(pkg As ComputePackage)

        If pkg.DelayMode = DelayModes.After_Last_Payment Then

            ' ComputeBalance's targets moved one payment cycle later by AddACycle. E.g. a Feb 10
            ' target with monthly payments becomes Mar 10.
            dtCur = AddACycle(Config.MinDate(DateAdd(DateInterval.Day, -Config.StatementDelay, Today), pkg.ln("MaturationDate")), pkg.ln)

        ElseIf pkg.DelayMode = DelayModes.Before_Next_Payment Then

            Dim count As Integer = 0

            Do While DueDate(count, pkg.ln).AddDays(-Config.StatementDelay) < Today

                count += 1

            Loop

            dtCur = AddACycle(DueDate(count - 1, pkg.ln), pkg.ln)

        End If

        ' This block always runs and moves the target to NextPayment or to the last due date
        ' before it. An override or arrears date is set again after it, as in ComputeBalance.
        If pkg.ln("NextPayment") >= dtCur Then

            dtCur = pkg.ln("NextPayment")

        Else

            ' Otherwise the target falls to the last due date strictly before it. E.g. due dates
            ' on the 10th and a target of Mar 14: count stops at Apr 10 and the target becomes Mar
            ' 10; a target of exactly Mar 10 becomes Feb 10.
            Dim count As Integer = 0

            Do While DueDate(count, pkg.ln) < dtCur

                count += 1

            Loop

            dtCur = DueDate(count - 1, pkg.ln)

        End If

        If pkg.bDateOverride Then

            dtCur = pkg.OverrideDate

        End If

        If Not IsNothing(pkg.ArrearsDate) Then

            dtCur = pkg.ArrearsDate

        End If

        Dim dtInitialStop As Date = Nothing

        If pkg.ln("OpenDate") < pkg.ln("FirstInterest") Then

            pkg.dtFirst = pkg.ln("OpenDate")

            pkg.dtLast = pkg.ln("FirstInterest")

            ' Checked before the stub, so a balance-as-of date before FirstInterest records the
            ' balance before anything is posted.
            If CheckBalanceAsOfDate(pkg) Then Exit Sub

            ResetAnnualStats(pkg.dtLast, pkg)

            GetPrincipalAdded(pkg.dtFirst, pkg.dtLast, pkg)

            ApplyFees(Nothing, pkg.dtLast, pkg)

            ApplyPayments(Nothing, pkg.dtLast, pkg)

            ManageDueAmounts(pkg.dtFirst, pkg.dtLast, dtCur, pkg)

            dtInitialStop = pkg.dtLast

        End If

        ' An empty fee list has an upper bound of -1, which declares a zero-length flag array. The
        ' flags mark fees and payments already applied, so each is applied once. Fees the stub
        ' above took start out marked; payments it took are marked below and not applied again.
        Dim afees(UBound(pkg.AdditionalFees)) As Boolean

        afees.Initialize()

        For x As Integer = 0 To UBound(pkg.AdditionalFees)

            ' dtInitialStop <> Nothing compares against Date.MinValue, so it is True exactly when
            ' the stub ran.
            afees(x) = dtInitialStop <> Nothing AndAlso pkg.AdditionalFees(x)("DateCharged").Date <= dtInitialStop.Date

        Next

        Dim pmts(UBound(pkg.Payments)) As Boolean

        pmts.Initialize()

        ' After a stub this window starts at its end, so no disbursal is added twice.
        pkg.dtFirst = Config.MaxDate(pkg.ln("OpenDate"), dtInitialStop)

        ' Window for the lead-in up to FirstInterest.
        pkg.dtLast = pkg.ln("FirstInterest")

        ResetAnnualStats(pkg.dtLast, pkg)

        ' Payments received by FirstInterest. After a stub they were applied there already and are
        ' only flagged; otherwise the fees up to each payment's applied date are charged, then the
        ' payment.
        For x As Integer = 0 To UBound(pkg.Payments)

            If Not pmts(x) AndAlso pkg.Payments(x)("DateReceived").Date <= pkg.dtLast Then

                pmts(x) = True

                If dtInitialStop <> Nothing Then Continue For

                ' ApplyFees2 stops at the first unflagged fee dated after its target, so
                ' AdditionalFees must be in DateCharged order.
                ApplyFees2(pkg.Payments(x)("DateApplied").Date, pkg, afees)

                ApplyPayment(pkg.Payments(x), pkg)

            End If

        Next

        ' Remaining fees up to FirstInterest, then disbursals in [dtFirst, FirstInterest).
        ApplyFees2(pkg.dtLast, pkg, afees)

        GetPrincipalAdded(pkg.dtFirst, pkg.dtLast, pkg)

        ManageDueAmounts(pkg.dtFirst, pkg.dtLast, dtCur, pkg)

        ' Here intPayCycle counts compounding cycles, starting at 2 because cycle 1 is
        ' FirstInterest; intDueNumber counts the due dates already posted.
        Dim intPayCycle As Integer = 2
        Dim intCycle As Integer = 1

        pkg.dtFirst = pkg.dtLast

        pkg.dtLast = GetCycleDate(intPayCycle, pkg.ln("CompoundFrequency"), pkg.ln("FirstInterest"))

        Dim intDueNumber As Integer = 0
        Dim dtDue As Date = DueDate(intCycle, pkg.ln)
        Dim dtPrevious As Date = pkg.ln("OpenDate")

        Do While pkg.dtLast < pkg.ln("MaturationDate")

            ' Disbursals in (dtFirst, dtLast], as in the other walks.
            GetPrincipalAdded(pkg.dtFirst, pkg.dtLast, pkg, True)

            GetRegularPayment(pkg.dtLast, pkg)

            ResetAnnualStats(pkg.dtLast, pkg)

            ' Interest first, on the balance left by the previous step, before this step's
            ' payments.
            ComputeInterest(pkg)

            ' One payment due per due date reached by this step's end. E.g. daily compounding with
            ' dues on the 10th: only the step ending on the 10th posts one; a step spanning two
            ' due dates posts two.
            Do While pkg.dtLast >= DueDate(intDueNumber + 1, pkg.ln)

                intDueNumber += 1

                ApplyRegularPaymentDue(pkg)

            Loop

            ' Each payment received by this step's end and not yet flagged: fees up to its applied
            ' date, then the payment. The flags keep later steps and the lead-in from applying it
            ' again.
            For x As Integer = 0 To UBound(pkg.Payments)

                If Not pmts(x) AndAlso pkg.Payments(x)("DateReceived").Date <= pkg.dtLast Then

                    pmts(x) = True

                    ApplyFees2(pkg.Payments(x)("DateApplied").Date, pkg, afees)

                    ApplyPayment(pkg.Payments(x), pkg)

                End If

            Next

            ' Any fees still unflagged up to this step's end.
            ApplyFees2(pkg.dtLast, pkg, afees)

            ManageDueAmounts(pkg.dtFirst, pkg.dtLast, dtCur, pkg)

            ' The close test comes before the move here, so a loan that is not open stops after
            ' the step that passes its close date.
            If pkg.ln("Closed") <> LoanClosedStatuses.Open AndAlso pkg.dtLast > pkg.ln("CloseDate") Then Exit Do

            intPayCycle += 1

            pkg.dtFirst = pkg.dtLast

            pkg.dtLast = GetCycleDate(intPayCycle, pkg.ln("CompoundFrequency"), pkg.ln("FirstInterest"))

            ' Checked after the move, so the recorded balance covers everything through the
            ' previous step end.
            If CheckBalanceAsOfDate(pkg) Then Exit Sub

        Loop

        ' Final stretch up to maturation, full or cut back and charged by the day.
        If pkg.dtLast.Date = pkg.ln("MaturationDate").Date Then

            ComputeInterest(pkg)

        Else

            pkg.dtLast = pkg.ln("MaturationDate")

            ComputeInterest(pkg, True)

        End If

        ' Tail: fees and payments after the last step end. Unlike the other walks,
        ' ManageDueAmounts gets the maturation date as the end, so a target inside this last
        ' stretch is snapshotted as an ordinary period.
        ApplyFees(pkg.dtFirst, Nothing, pkg)

        ApplyPayments(pkg.dtFirst, Nothing, pkg)

        ManageDueAmounts(pkg.dtFirst, pkg.dtLast, dtCur, pkg)

        AdjustClosedLoan(pkg)

    End Sub

    ''' <summary>
    ''' Walk for Interest_Up_Front loans. The whole finance charge is posted once at opening: every
    ''' regular payment added up, less the opening principal. Each due date then only posts the
    ''' payment due, fees and payments, with no further interest.
    ''' </summary>
    Private Sub ComputeUpFront(pkg As ComputePackage)

        ' E.g. a computed payment of 90 over 12 payments gives 1080; with 1000 in nvBalance(0) the
        ' precomputed interest is 80.
        Dim nvRegPmt As Double = ComputeRegularPayment(pkg.ln("InitialRate"), pkg.ln("Principal"), pkg.ln("PaymentCount"),
                                                       pkg.ln("CompoundFrequency"), pkg.ln("PaymentFrequency"),
                                                       pkg.ln("InterestType")) * pkg.ln("PaymentCount")

        pkg.nvInterest(0) = Math.Round(nvRegPmt - pkg.nvBalance(0), Config.CurrencyPrecision)

        ' dtLast at OpenDate makes the opening calls take every fee and payment up to opening, and
        ' the first period start there.
        pkg.dtLast = pkg.ln("OpenDate")

        AddTransaction("Precomputed Interest", pkg.ln("OpenDate"), pkg.nvInterest(0), CurrentBalance(pkg), pkg)

        ResetAnnualStats(pkg.dtLast, pkg)

        ApplyFees(Nothing, pkg.dtLast, pkg)

        ApplyPayments(Nothing, pkg.dtLast, pkg)

        ManageDueAmounts(pkg.dtFirst, pkg.dtLast, dtCur, pkg)

        ' One period per due date through PaymentCount; a balance-as-of date ends it early.
        For count As Integer = 1 To pkg.ln("PaymentCount")

            pkg.dtFirst = pkg.dtLast

            pkg.dtLast = DueDate(count, pkg.ln)

            If CheckBalanceAsOfDate(pkg) Then Exit Sub

            GetRegularPayment(pkg.dtLast, pkg)

            ApplyRegularPaymentDue(pkg)

            ResetAnnualStats(pkg.dtLast, pkg)

            ApplyFees(pkg.dtFirst, pkg.dtLast, pkg)

            ApplyPayments(pkg.dtFirst, pkg.dtLast, pkg, True)

            ManageDueAmounts(pkg.dtFirst, pkg.dtLast, dtCur, pkg)

        Next

        AdjustClosedLoan(pkg)

    End Sub

    ''' <summary>
    ''' Walk for loans compounding with payments that reach the variable-payment branch: each
    ''' recorded payment's applied date ends a period, and interest is charged by the day between
    ''' consecutive payments. Payments are taken in array order, so they must be in date order.
    ''' </summary>
    Private Sub ComputeWithVariablePayments(pkg As ComputePackage)

        pkg.dtFirst = pkg.ln("OpenDate")

        ResetAnnualStats(pkg.dtLast, pkg)

        ' Fees and payments on or before the open date come before any interest.
        ApplyFees(Nothing, pkg.dtFirst, pkg)

        GetPrincipalAdded(pkg.dtFirst, pkg.dtLast, pkg)

        ApplyPayments(Nothing, pkg.dtFirst, pkg)

        SetCurrentCycleValues(pkg)

        For pmtCount As Long = 0 To UBound(pkg.Payments)

            ' The period ends on this payment's applied date.
            pkg.dtLast = pkg.Payments(pmtCount)("DateApplied")

            ' Figured as of an override date, the loan takes no payment applied after it.
            If pkg.bDateOverride AndAlso pkg.dtLast > pkg.OverrideDate Then Exit For

            ApplyFees(pkg.dtFirst, pkg.dtLast, pkg)

            GetPrincipalAdded(pkg.dtFirst, pkg.dtLast, pkg)

            GetRegularPayment(pkg.dtLast, pkg)

            ResetAnnualStats(pkg.dtLast, pkg)

            ' Always by the day: days since the previous payment × InterestModifier × rate × base.
            ComputeInterest(pkg, True)

            ApplyRegularPaymentDue(pkg)

            ' Takes payments applied in (dtFirst, dtLast], this one and any others of the same
            ' day. A later payment on that same date then meets an empty window, so none is
            ' applied twice.
            ApplyPayments(pkg.dtFirst, pkg.dtLast, pkg, True)

            ' Snapshot after every payment; what the last payment processed leaves is what stays
            ' on the loan.
            SetCurrentCycleValues(pkg)

            pkg.dtFirst = pkg.dtLast

            If CheckBalanceAsOfDate(pkg) Then Exit Sub

        Next

        AdjustClosedLoan(pkg)

    End Sub

    ''' <summary>
    ''' Charges interest for the window from pkg.dtFirst to pkg.dtLast and posts it to
    ''' nvInterest(0), the report and the bundle. Forced interest-only mode charges the current
    ''' regular payment as interest. Otherwise the base is the initial principal, for simple
    ''' interest the unpaid principal, or else unpaid principal plus unpaid interest and late fees,
    ''' which makes interest compound.
    ''' </summary>
    Private Sub ComputeInterest(pkg As ComputePackage, Optional bForceDaily As Boolean = False)

        Dim nvPrincipal As Double
        Dim nvInterest As Double

        If pkg.bIntOnlyMode = LoanModes.Forced_Interest_Only Then

            nvInterest = pkg.nvRegPmtDue(2)

            pkg.nvInterest(0) += nvInterest

            AddTransaction("Finance Charge", pkg.dtLast, nvInterest, pkg.nvBalance(0) - pkg.nvBalance(1) + pkg.nvTPFees(0) - pkg.nvTPFees(1) + pkg.nvInterest(0) - pkg.nvInterest(1) + pkg.nvLateFees(0) - pkg.nvLateFees(1), pkg)

            If pkg.bun Then

                pkg.bundle.AddRecord(nvInterest, pkg.dtLast, pkg.bundle.RegularInterest)

            End If

        Else

            If pkg.ln("InterestType") = InterestTypes.Percent_of_Initial_Principal Then

                nvPrincipal = pkg.ln("Principal")

            ElseIf pkg.ln("SimpleInterest") Then

                nvPrincipal = pkg.nvBalance(0) - pkg.nvBalance(1)

            Else

                nvPrincipal = pkg.nvBalance(0) - pkg.nvBalance(1) + pkg.nvInterest(0) - pkg.nvInterest(1) + pkg.nvLateFees(0) - pkg.nvLateFees(1)

            End If

            ' Rate in effect the day before the period end, so a change dated on the end date
            ' first applies to the next period. GetRate also leaves it in nvInterest(2), which
            ' ApplyPayment stamps on payments.
            GetRate(DateAdd(DateInterval.Day, -1, pkg.dtLast), pkg)

            If pkg.ln("InterestType") = InterestTypes.Annual_Rate Then

                ' Daily: days × InterestModifier × rate × base. Otherwise one period's share of
                ' the annual rate, e.g. monthly at 12% on 1000: 1/12 × 0.12 × 1000 = 10.00.
                If bForceDaily Then

                    nvInterest = Math.Round(Config.InterestModifier * DateDiff(DateInterval.Day, pkg.dtFirst, pkg.dtLast) * pkg.nvInterest(2) * nvPrincipal, Config.CurrencyPrecision)

                Else

                    nvInterest = Math.Round(GetPeriodicModifier(pkg.ln) * pkg.nvInterest(2) * nvPrincipal, Config.CurrencyPrecision)

                End If

            Else

                ' Percent types take the rate as the whole charge for the period, e.g. 5% on 1000
                ' is 50.00.
                nvInterest = Math.Round(pkg.nvInterest(2) * nvPrincipal, Config.CurrencyPrecision)

            End If

            ' With daily compounding and SkipInt31, a day ending on the 31st gets no interest; the
            ' amount is computed but nothing is posted.
            If Not (pkg.ln("CompoundFrequency") = PaymentSchedules.Daily And pkg.ln("SkipInt31") And pkg.dtLast.Day = 31) Then

                pkg.nvInterest(0) += nvInterest

                If pkg.bun Then
                    ' The bundle splits interest by whether the rate record in force is marked as
                    ' default.
                    If pkg.InDefault Then pkg.bundle.AddRecord(nvInterest, pkg.dtLast, pkg.bundle.DefaultInterest) Else pkg.bundle.AddRecord(nvInterest, pkg.dtLast, pkg.bundle.RegularInterest)
                End If

                ' Running balance for the row: unpaid principal, fees, interest and late fees
                ' after this charge.
                AddTransaction("Finance Charge", pkg.dtLast, nvInterest, pkg.nvBalance(0) - pkg.nvBalance(1) + pkg.nvTPFees(0) - pkg.nvTPFees(1) + pkg.nvInterest(0) - pkg.nvInterest(1) + pkg.nvLateFees(0) - pkg.nvLateFees(1), pkg)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same rules as ComputeInterest, for an explicit window from dtPrev to dtCur, leaving
    ''' pkg.dtFirst and pkg.dtLast as the payment-stepped walk set them. The dtCur parameter hides
    ''' the module's dtCur.
    ''' </summary>
    Private Sub ComputeInterestForDate(pkg As ComputePackage, dtCur As Date, dtPrev As Date, Optional bForceDaily As Boolean = False)

        Dim nvPrincipal As Double
        Dim nvInterest As Double

        If pkg.bIntOnlyMode = LoanModes.Forced_Interest_Only Then

            nvInterest = pkg.nvRegPmtDue(2)

            pkg.nvInterest(0) += nvInterest

            AddTransaction("Finance Charge", dtCur, nvInterest, pkg.nvBalance(0) - pkg.nvBalance(1) + pkg.nvTPFees(0) - pkg.nvTPFees(1) + pkg.nvInterest(0) - pkg.nvInterest(1) + pkg.nvLateFees(0) - pkg.nvLateFees(1), pkg)

            If pkg.bun Then

                pkg.bundle.AddRecord(nvInterest, dtCur, pkg.bundle.RegularInterest)

            End If

        Else

            If pkg.ln("InterestType") = InterestTypes.Percent_of_Initial_Principal Then

                nvPrincipal = pkg.ln("Principal")

            ElseIf pkg.ln("SimpleInterest") Then

                nvPrincipal = pkg.nvBalance(0) - pkg.nvBalance(1)

            Else

                nvPrincipal = pkg.nvBalance(0) - pkg.nvBalance(1) + pkg.nvInterest(0) - pkg.nvInterest(1) + pkg.nvLateFees(0) - pkg.nvLateFees(1)

            End If

            GetRate(DateAdd(DateInterval.Day, -1, dtCur), pkg)

            If pkg.ln("InterestType") = InterestTypes.Annual_Rate Then

                If bForceDaily Then

                    nvInterest = Math.Round(Config.InterestModifier * DateDiff(DateInterval.Day, dtPrev, dtCur) * pkg.nvInterest(2) * nvPrincipal, Config.CurrencyPrecision)

                Else

                    nvInterest = Math.Round(GetPeriodicModifier(pkg.ln) * pkg.nvInterest(2) * nvPrincipal, Config.CurrencyPrecision)

                End If

            Else

                nvInterest = Math.Round(pkg.nvInterest(2) * nvPrincipal, Config.CurrencyPrecision)

            End If

            If Not (pkg.ln("CompoundFrequency") = PaymentSchedules.Daily And pkg.ln("SkipInt31") And dtCur.Day = 31) Then

                pkg.nvInterest(0) += nvInterest

                If pkg.bun Then
                    If pkg.InDefault Then pkg.bundle.AddRecord(nvInterest, dtCur, pkg.bundle.DefaultInterest) Else pkg.bundle.AddRecord(nvInterest, dtCur, pkg.bundle.RegularInterest)
                End If

                AddTransaction("Finance Charge", dtCur, nvInterest, pkg.nvBalance(0) - pkg.nvBalance(1) + pkg.nvTPFees(0) - pkg.nvTPFees(1) + pkg.nvInterest(0) - pkg.nvInterest(1) + pkg.nvLateFees(0) - pkg.nvLateFees(1), pkg)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Sets NextPayment and NextPaymentNumber to the first due date with no counting payment
    ''' applied exactly on it, then derives the first-delinquency date. Only a payment dated on the
    ''' due date itself fills it; an early or late payment does not.
    ''' </summary>
    Private Sub SetNextPayment(pkg As ComputePackage)

        If pkg.ln("CompoundWithPayment") Then

            Dim pmtCount As Integer = 1
            Dim dueD As Date = DueDate(pmtCount, pkg.ln)
            Dim found As Boolean = False

            ' Compounding with payments: principal-only payments do not fill a due date, and the
            ' search stops before maturation.
            Do While dueD < pkg.ln("MaturationDate")

                Dim loaded As Boolean = False

                For X As Integer = 0 To UBound(pkg.Payments)

                    If pkg.Payments(X)("DateApplied").Date = dueD And Reporting.PaymentCounts(pkg.Payments(X)) AndAlso pkg.Payments(X)("PrincipalOnly") <> PaymentTypes.Principal_Payment Then

                        loaded = True

                    End If

                Next

                If Not loaded Then

                    pkg.ln("NextPayment") = dueD

                    pkg.ln("NextPaymentNumber") = pmtCount

                    found = True

                    Exit Do

                Else

                    pmtCount += 1

                    dueD = DueDate(pmtCount, pkg.ln)

                End If

            Loop

            ' Every due date before maturation is filled: maturation becomes NextPayment, numbered
            ' one past the last filled due date.
            If Not found Then

                pkg.ln("NextPayment") = pkg.ln("MaturationDate")

                pkg.ln("NextPaymentNumber") = pmtCount

            ElseIf pkg.ln("NextPayment") > pkg.ln("MaturationDate") Then

                pkg.ln("NextPayment") = pkg.ln("MaturationDate")

            End If

        Else

            Dim pmtCount As Integer = 1
            Dim dueD As Date = DueDate(pmtCount, pkg.ln)

            ' Other loans: any counting payment fills a due date, and a due date on maturation is
            ' included. If all are filled, NextPayment keeps its earlier value and only the cap
            ' below applies.
            Do While dueD <= pkg.ln("MaturationDate")

                Dim loaded As Boolean = False

                For X As Integer = 0 To UBound(pkg.Payments)

                    If pkg.Payments(X)("DateApplied").Date = dueD And Reporting.PaymentCounts(pkg.Payments(X)) Then

                        loaded = True

                    End If

                Next

                If Not loaded Then

                    pkg.ln("NextPayment") = dueD

                    pkg.ln("NextPaymentNumber") = pmtCount

                    Exit Do

                Else

                    pmtCount += 1

                    dueD = DueDate(pmtCount, pkg.ln)

                End If

            Loop

            If pkg.ln("NextPayment") > pkg.ln("MaturationDate") Then

                pkg.ln("NextPayment") = pkg.ln("MaturationDate")

            End If

        End If

        ' Thirty or more days past NextPayment: first delinquency is 30 days after it; otherwise
        ' the maturation date is stored. E.g. NextPayment Jan 1 and today Feb 5: 35 days, so Jan
        ' 31.
        If DateDiff(DateInterval.Day, pkg.ln("NextPayment"), Today) >= 30 Then

            pkg.ln("M2FirstDelinquency") = DateAdd(DateInterval.Day, 30, pkg.ln("NextPayment"))

        Else

            pkg.ln("M2FirstDelinquency") = pkg.ln("MaturationDate")

        End If

    End Sub

    ''' <summary>
    ''' dtLast is Object so Nothing can mean open-ended. A period containing dtTarget, meaning
    ''' (dtFirst, dtLast], snapshots the loan fields. A period ending before dtTarget records the
    ''' past-due amount, and each such period overwrites the last. Returns True when the period
    ''' reaches the target.
    ''' A period of no days on dtTarget (an interest start that is also the first due date or the
    ''' open date) snapshots them too, as no other period contains that date.
    ''' </summary>
    Private Function ManageDueAmounts(dtFirst As Date, dtLast As Object, dtTarget As Date, pkg As ComputePackage) As Boolean

        ' Set True when the period holds the target or reaches past it.
        Dim bNeg1 As Boolean = False

        ' Trailing call: snapshot only when the target is on or after the last due date.
        If IsNothing(dtLast) Then

            If dtTarget >= DueDate(pkg.ln("PaymentCount"), pkg.ln) Then

                SetCurrentCycleValues(pkg)

            End If

        ElseIf dtFirst < dtTarget And dtLast >= dtTarget Or dtFirst = dtTarget And dtLast = dtTarget Then

            ' In Interest_Is_Amount_Due mode the RegularPayment field becomes the due added since
            ' the last snapshot, and nvRegularCounted moves up to the current due total. E.g. a
            ' due total of 30 with 20 counted before: RegularPayment 10, counted 30.
            If pkg.bIntOnlyMode = LoanModes.Interest_Is_Amount_Due Then

                pkg.ln("RegularPayment") = pkg.nvRegPmtDue(0) - pkg.nvRegPmtDue(1) - pkg.nvRegularCounted

                pkg.nvRegularCounted = pkg.nvRegPmtDue(0) - pkg.nvRegPmtDue(1)

            End If

            SetCurrentCycleValues(pkg)

            bNeg1 = True

        ElseIf dtLast < dtTarget Then

            ' Period ended before the target: past due is what is still unpaid of the regular
            ' amounts due so far. In Interest_Is_Amount_Due mode that is the due total after the
            ' same RegularPayment update.
            If pkg.bIntOnlyMode = LoanModes.Interest_Is_Amount_Due Then

                pkg.ln("RegularPayment") = pkg.nvRegPmtDue(0) - pkg.nvRegPmtDue(1) - pkg.nvRegularCounted

                pkg.nvRegularCounted = pkg.nvRegPmtDue(0) - pkg.nvRegPmtDue(1)

                pkg.ln("AmountPastDue") = pkg.nvRegularCounted

            Else

                pkg.ln("AmountPastDue") = pkg.nvRegPmtDue(0) - pkg.nvRegPmtDue(1)

            End If

        ElseIf dtLast >= dtTarget Then

            bNeg1 = True

        End If

        ' Payoff quotes are refreshed after every period, whichever branch ran.
        ProcessPayoff(dtFirst, dtLast, pkg)

        Return bNeg1

    End Function

    ''' <summary>
    ''' Year-to-date paid and regular amounts restart when the period end moves into a later year; a
    ''' date in the same or an earlier year changes nothing. ComputePrepaymentPenalty reads the two
    ''' as its yearly allowance.
    ''' </summary>
    Private Sub ResetAnnualStats(dtlast As Date, pkg As ComputePackage)

        If dtlast.Year > pkg.nvThisYear Then

            ' The year is kept as a number and compared with each period end's year.
            pkg.nvThisYear = dtlast.Year
            pkg.nvPaidThisYear = 0
            pkg.nvRegularThisYear = 0

        End If

    End Sub

    ''' <summary>
    ''' Copies the running totals onto the loan fields. AmountDue is TotalDue capped at the payoff
    ''' figure (balance plus a previewed full-payoff penalty) and floored at 0, and AmountPastDue is
    ''' then capped at AmountDue. E.g. TotalDue 500 on a balance of 300 with no penalty: AmountDue
    ''' 300.
    ''' </summary>
    Private Sub SetCurrentCycleValues(pkg As ComputePackage)

        Dim nvCurBalance As Double = CurrentBalance(pkg)

        ' The penalty preview passes bApplyToLoan False, so nothing is posted.
        pkg.ln("AmountDue") = Math.Max(Math.Min(TotalDue(pkg),
                                        nvCurBalance + ComputePrepaymentPenalty(False, False, nvCurBalance, pkg.dtLast, pkg)), 0)

        pkg.ln("AmountPastDue") = Math.Min(pkg.ln("AmountPastDue"), pkg.ln("AmountDue"))

        pkg.ln("LateFees") = pkg.nvLateFees(0) - pkg.nvLateFees(1)

        pkg.ln("ThirdPartyFees") = pkg.nvTPFees(0) - pkg.nvTPFees(1)

        pkg.ln("Balance") = pkg.nvBalance(0) - pkg.nvBalance(1)

        SetLoanTotals(pkg)

        ' An arrears date after NextPayment builds the arrears summary; the days figure is the gap
        ' from NextPayment, at least 0. E.g. NextPayment Mar 1 and arrears date Apr 15 give 45
        ' days.
        If Not IsNothing(pkg.ArrearsDate) Then

            If pkg.ArrearsDate > pkg.ln("NextPayment") Then

                Dim at As New Reporting.ArrearsTotal

                at.Account = pkg.ln("AccountNumber")

                at.Borrower = CType(pkg.pfl.LoanObject(pkg.ln("Borrower1"), MLP2ObjectTypes.Borrower, True), Borrower).ToString

                at.Status = Math.Max(0L, DateDiff(DateInterval.Day, pkg.ln("NextPayment"), pkg.ArrearsDate)) & " days"

                at.Balance = pkg.ln("Balance")

                at.OtherFees = pkg.ln("ThirdPartyFees")

                at.LateFees = pkg.ln("LateFees")

                at.Interest = pkg.nvInterest(0) - pkg.nvInterest(1)

                at.TotalDue = pkg.ln("AmountDue")

                pkg.ArrearsTotal = at

            End If

        End If

    End Sub

    ''' <summary>
    ''' Repaid figures come from slot 1 of each pair and assessed figures from slot 0.
    ''' </summary>
    Private Sub SetLoanTotals(pkg As ComputePackage)

        pkg.ln("PrincipalRepaid") = pkg.nvBalance(1)

        pkg.ln("InterestRepaid") = pkg.nvInterest(1)

        pkg.ln("InterestAssessed") = pkg.nvInterest(0)

        pkg.ln("LateFeesAssessed") = pkg.nvLateFees(0)

        pkg.ln("ThirdPartyFeesAssessed") = pkg.nvTPFees(0)

    End Sub

    ''' <summary>
    ''' Amount owed now. Normally unpaid third-party and late fees plus the unpaid regular amount;
    ''' once the period end reaches maturation or the last due date, the whole current balance
    ''' replaces all of it, fees included. Never below 0.
    ''' </summary>
    Public Function TotalDue(pkg As ComputePackage) As Double

        TotalDue = 0

        TotalDue += pkg.nvTPFees(0) - pkg.nvTPFees(1)

        TotalDue += pkg.nvLateFees(0) - pkg.nvLateFees(1)

        If pkg.dtLast >= pkg.ln("MaturationDate") OrElse pkg.ln.DueDate(pkg.ln("PaymentCount")) <= pkg.dtLast Then

            TotalDue = CurrentBalance(pkg)

        ElseIf pkg.bIntOnlyMode = LoanModes.Interest_Is_Amount_Due Then

            ' Here, as with carryover below, only the unpaid part of the due total counts, so an
            ' earlier overpayment lowers it.
            TotalDue += (pkg.nvRegPmtDue(0) - pkg.nvRegPmtDue(1))

        ElseIf pkg.ln("AllowCarryover") Then

            TotalDue += (pkg.nvRegPmtDue(0) - pkg.nvRegPmtDue(1))

        Else

            ' Without carryover at least one full regular payment is due even after overpaying.
            ' E.g. regular 200 with the due total overpaid by 50: 200 counts. GetRegularPayment
            ' also resets nvRegPmtDue(2) and bIntOnlyMode for pkg.dtLast.
            TotalDue += Math.Max(GetRegularPayment(pkg.dtLast, pkg), pkg.nvRegPmtDue(0) - pkg.nvRegPmtDue(1))

        End If

        TotalDue = Math.Max(0, TotalDue)

    End Function

    ''' <summary>
    ''' Everything still owed: slot 0 minus slot 1 of principal, third-party fees, interest and late
    ''' fees.
    ''' </summary>
    Private Function CurrentBalance(pkg As ComputePackage) As Double

        Return pkg.nvBalance(0) - pkg.nvBalance(1) + pkg.nvTPFees(0) - pkg.nvTPFees(1) + pkg.nvInterest(0) - pkg.nvInterest(1) + pkg.nvLateFees(0) - pkg.nvLateFees(1)

    End Function

    ''' <summary>
    ''' Writes back every payment with the split ApplyPayment put on it, the lender with today's
    ''' activity date, and then the loan. Sounds are off for the payment and lender writes and
    ''' restored just before the loan write.
    ''' </summary>
    Private Sub SaveRecords(pkg As ComputePackage)

        Dim PlaySounds As Boolean = Config.PlaySounds

        Config.PlaySounds = False

        For X As Integer = 0 To UBound(pkg.Payments)

            frm.pfl.LoanObject(pkg.Payments(X).ObjectID, pkg.Payments(X).ObjectType, True) = pkg.Payments(X)

        Next

        ' Here ln is the lender record, not the loan.
        Dim ln As Lender = pkg.pfl.LoanObject(pkg.ln("LenderID"), MLP2ObjectTypes.Lender, True)

        ln("M2ActivityDate") = Today

        frm.pfl.LoanObject(ln.ObjectID, ln.ObjectType, True) = ln

        Config.PlaySounds = PlaySounds

        frm.pfl.LoanObject(pkg.ln.ObjectID, pkg.ln.ObjectType, True) = pkg.ln

    End Sub

    ''' <summary>
    ''' Adds this period's regular payment to the due total and a Payment Due row. The amount comes
    ''' from nvRegPmtDue(2), so GetRegularPayment must run first for the same date.
    ''' </summary>
    Private Sub ApplyRegularPaymentDue(pkg As ComputePackage)

        If pkg.bIntOnlyMode = LoanModes.Interest_Is_Amount_Due Then

            ' Interest_Is_Amount_Due: the due total is reset to unpaid interest and nothing counts
            ' as paid against it.
            pkg.nvRegPmtDue(0) = pkg.nvInterest(0) - pkg.nvInterest(1)

            pkg.nvRegPmtDue(1) = 0

            ' The year-to-date regular amount grows by the due not yet counted by
            ' ManageDueAmounts.
            pkg.nvRegularThisYear += (pkg.nvRegPmtDue(0) - pkg.nvRegPmtDue(1)) - pkg.nvRegularCounted

            AddTransaction("Payment Due", pkg.dtLast, 0, CurrentBalance(pkg), pkg)

        ElseIf pkg.ln("LoanType") = LoanTypes.FlexiblePayment And Not pkg.ln("AllowCarryover") Then

            pkg.nvRegPmtDue(0) += pkg.nvRegPmtDue(2)

            pkg.nvRegularThisYear += pkg.nvRegPmtDue(2)

            ' FlexiblePayment without carryover: paid-to-due is capped at the new due total, so an
            ' overpayment is not carried forward. E.g. 300 due with 450 paid leaves 300 paid.
            pkg.nvRegPmtDue(1) = Math.Min(pkg.nvRegPmtDue(1), pkg.nvRegPmtDue(0))

            AddTransaction("Payment Due", pkg.dtLast, 0, CurrentBalance(pkg), pkg)

        Else

            pkg.nvRegPmtDue(0) += pkg.nvRegPmtDue(2)

            pkg.nvRegularThisYear += pkg.nvRegPmtDue(2)

            AddTransaction("Payment Due", pkg.dtLast, 0, CurrentBalance(pkg), pkg)

        End If

    End Sub

    ''' <summary>
    ''' For each lender association dated by the period end with no discount yet (a negative
    ''' DiscountPercent), sets the discount to price paid over its share of unpaid principal, at
    ''' most 1. E.g. 450 paid for 50% of 1000: 450 / 500 = 0.9. Once set, it is not recomputed in
    ''' later periods.
    ''' </summary>
    Private Sub AssociateLenders(pkg As ComputePackage)

        If Not IsNothing(pkg.LenderAssociations) Then

            For x As Integer = 0 To UBound(pkg.LenderAssociations)

                With CType(pkg.LenderAssociations(x), LenderAssociation2)

                    If .DiscountPercent < 0 AndAlso .Item("AssociatedDate") <= pkg.dtLast Then

                        .DiscountPercent = Math.Min(1, .Item("PricePaid") / ((pkg.nvBalance(0) - pkg.nvBalance(1)) * .Item("PercentInterest") / 100))

                    End If

                End With

            Next

        End If

    End Sub

    ''' <summary>
    ''' Only Satisfied loans change. Leftover principal is cleared so the loan ends with none
    ''' unpaid: by posting one interest-adjustment payment in a control-report portfolio, otherwise
    ''' by moving amounts between the interest, late-fee and principal parts of regular payments,
    ''' newest first. The totals are recopied to the loan at the end.
    ''' </summary>
    Private Sub AdjustClosedLoan(pkg As ComputePackage)

        If pkg.ln("Closed") = LoanClosedStatuses.Satisfied Then

            Dim princVal As Double = pkg.nvBalance(0) - pkg.nvBalance(1)

            If pkg.pfl.phHeader.ControlReport Then  'Set Interest Fields to 0 and use loan Settlement.

                ' Leftover interest joins leftover principal, and the sum is rounded to currency
                ' precision.
                princVal += pkg.nvInterest(0) - pkg.nvInterest(1)

                princVal = Math.Round(princVal, Config.CurrencyPrecision)

                If princVal <> 0 Then

                    ' Dated a day before the last principal payment, or a day before the close
                    ' date when there is none.
                    Dim last As Payment = pkg.Payments.LastOrDefault(Function(pp As Payment) DirectCast(pp("PrincipalOnly"), PaymentTypes) = PaymentTypes.Principal_Payment)
                    Dim dtAdjust As Date
                    Dim adj As Payment

                    If Not IsNothing(last) Then
                        dtAdjust = CType(last("DateApplied"), Date).AddDays(-1D)
                    Else
                        dtAdjust = CType(pkg.ln("CloseDate"), Date).AddDays(-1D)
                    End If

                    ' The adjustment is for minus the leftover, tagged with the portfolio's
                    ' settlement value in its origination field, and is stored in the portfolio.
                    adj = New Payment(0, 0)
                    adj("LoanID") = pkg.ln.ObjectID
                    adj("Amount") = -1D * princVal
                    adj("DateApplied") = dtAdjust
                    adj("DateReceived") = dtAdjust
                    adj("PrincipalOnly") = PaymentTypes.Interest_Adjustment
                    adj("Description") = ""
                    adj("Custom" & pkg.pfl.phHeader.OriginationField) = pkg.pfl.phHeader.SettlementValue
                    pkg.pfl.LoanObject(0, MLP2ObjectTypes.Payment, True) = adj
                    ' Repaid principal rises by the leftover while assessed and repaid interest
                    ' both fall by it. E.g. 50 principal left and no unpaid interest: principal
                    ' repaid +50, interest assessed −50 and interest repaid −50.
                    pkg.nvBalance(1) += princVal
                    pkg.nvInterest(0) -= princVal
                    pkg.nvInterest(1) -= princVal
                End If

            Else

                ' Unpaid principal left: it is taken from the interest part, then the late-fee
                ' part, of regular payments, newest first, until none remains. E.g. 30 left and
                ' the newest payment holds 20 interest and 15 late fees: 20 and then 10 move to
                ' principal, leaving 5 in fees.
                If princVal > 0 Then

                    For ny As Integer = pkg.Payments.Length - 1 To 0 Step -1

                        If princVal <= 0 Then Exit For

                        With CType(pkg.Payments(ny), Payment)

                            If .Item("PrincipalOnly") = PaymentTypes.Regular_Payment Then

                                Dim fees As Double = .Item("Interest")

                                If fees >= princVal Then

                                    pkg.nvBalance(1) += princVal

                                    pkg.nvInterest(1) -= princVal

                                    .Item("Principal") += princVal

                                    .Item("Interest") -= princVal

                                    .Item("Balance") = 0

                                    princVal = 0

                                ElseIf fees < princVal Then

                                    pkg.nvBalance(1) += fees

                                    pkg.nvInterest(1) -= fees

                                    .Item("Principal") += fees

                                    .Item("Balance") = 0

                                    .Item("Interest") = 0

                                    princVal -= fees

                                End If

                                ' Runs even after interest covered everything; with princVal at 0
                                ' it moves nothing.
                                fees = .Item("FeesRepaid")

                                If fees >= princVal Then

                                    pkg.nvBalance(1) += princVal

                                    pkg.nvLateFees(1) -= princVal

                                    .Item("Principal") += princVal

                                    .Item("FeesRepaid") -= princVal

                                    princVal = 0

                                ElseIf fees < princVal Then

                                    pkg.nvBalance(1) += fees

                                    pkg.nvLateFees(1) -= fees

                                    .Item("Principal") += fees

                                    .Item("FeesRepaid") -= fees

                                    princVal -= fees

                                End If

                            End If

                        End With

                    Next

                ElseIf princVal < 0 Then

                    ' Principal overpaid: the excess moves from the principal part to the interest
                    ' part of regular payments, newest first.
                    princVal *= -1

                    For nx As Integer = pkg.Payments.Length - 1 To 0 Step -1

                        If princVal <= 0 Then Exit For

                        With CType(pkg.Payments(nx), Payment)

                            If .Item("PrincipalOnly") = PaymentTypes.Regular_Payment Then

                                Dim princ As Double = .Item("Principal")

                                If princ >= princVal Then

                                    pkg.nvBalance(1) -= princVal

                                    pkg.nvInterest(1) += princVal

                                    .Item("Interest") += princVal

                                    .Item("Principal") -= princVal

                                    .Item("Balance") = 0

                                    princVal = 0

                                ElseIf princ < princVal Then

                                    pkg.nvBalance(1) -= princ

                                    pkg.nvInterest(1) += princ

                                    .Item("Interest") += princ

                                    .Item("Principal") -= princ

                                    .Item("Balance") = 0

                                    princVal -= princ

                                End If

                            End If

                        End With

                    Next

                End If

            End If

            SetLoanTotals(pkg)

        End If

    End Sub

    ''' <summary>
    ''' Date of payment number n, FirstPayment being number 1, with the time of day dropped. Each
    ''' date is counted from FirstPayment, so month steps clamp without drifting: monthly from Jan
    ''' 31 gives Feb 28 or 29, then Mar 31.
    ''' </summary>
    Friend Function DueDate(PaymentNumber As Integer, ln As Loan) As Date

        Select Case CType(ln("PaymentFrequency"), PaymentSchedules)

            Case PaymentSchedules.Anually

                DueDate = DateAdd(DateInterval.Year, PaymentNumber - 1, ln("FirstPayment"))

            Case PaymentSchedules.Bimonthly

                DueDate = DateAdd(DateInterval.Month, (PaymentNumber - 1) * 2, ln("FirstPayment"))

            Case PaymentSchedules.Biweekly

                DueDate = DateAdd(DateInterval.WeekOfYear, (PaymentNumber - 1) * 2, ln("FirstPayment"))

            Case PaymentSchedules.Daily

                DueDate = DateAdd(DateInterval.Day, PaymentNumber - 1, ln("FirstPayment"))

            Case PaymentSchedules.Monthly

                DueDate = DateAdd(DateInterval.Month, PaymentNumber - 1, ln("FirstPayment"))

            Case PaymentSchedules.Quarterly

                DueDate = DateAdd(DateInterval.Quarter, PaymentNumber - 1, ln("FirstPayment"))

            Case PaymentSchedules.Semiannually

                DueDate = DateAdd(DateInterval.Month, (PaymentNumber - 1) * 6, ln("FirstPayment"))

            Case PaymentSchedules.Semimonthly

                ' Semimonthly pairs: odd numbers fall on the FirstPayment day of each month, even
                ' numbers 15 days after. E.g. from Jan 1: 1 is Jan 1, 2 is Jan 16, 3 is Feb 1.
                Return DateAdd(DateInterval.Day, ((PaymentNumber - 1) Mod 2) * 15,
                               DateAdd(DateInterval.Month, Math.Floor((PaymentNumber - 1) / 2), ln("FirstPayment"))).Date

            Case PaymentSchedules.Weekly

                DueDate = DateAdd(DateInterval.WeekOfYear, PaymentNumber - 1, ln("FirstPayment"))

        End Select

        Return DueDate.Date

    End Function

    ''' <summary>
    ''' Date of interest period n. Compounding with payments, it follows the payment schedule
    ''' numbered like DueDate. Otherwise it follows CompoundFrequency from FirstInterest with number
    ''' 0 as FirstInterest itself, so number 1 is one period after it.
    ''' </summary>
    Friend Function InterestDate(InterestNumber As Integer, ln As Loan) As Date

        Dim pf As PaymentSchedules = ln("PaymentFrequency")
        Dim firstpmt As Date = ln("FirstPayment")
        Dim multiplier As Integer = 1

        If Not ln("CompoundWithPayment") Then

            pf = CType(ln("CompoundFrequency"), PaymentSchedules)
            firstpmt = ln("FirstInterest")
            multiplier = 0

        End If

        Select Case pf

            Case PaymentSchedules.Anually

                InterestDate = DateAdd(DateInterval.Year, InterestNumber - multiplier, firstpmt)

            Case PaymentSchedules.Bimonthly

                InterestDate = DateAdd(DateInterval.Month, (InterestNumber - multiplier) * 2, firstpmt)

            Case PaymentSchedules.Biweekly

                InterestDate = DateAdd(DateInterval.WeekOfYear, (InterestNumber - multiplier) * 2, firstpmt)

            Case PaymentSchedules.Daily

                InterestDate = DateAdd(DateInterval.Day, InterestNumber - multiplier, firstpmt)

            Case PaymentSchedules.Monthly

                InterestDate = DateAdd(DateInterval.Month, InterestNumber - multiplier, firstpmt)

            Case PaymentSchedules.Quarterly

                InterestDate = DateAdd(DateInterval.Quarter, InterestNumber - multiplier, firstpmt)

            Case PaymentSchedules.Semiannually

                InterestDate = DateAdd(DateInterval.Month, (InterestNumber - multiplier) * 6, firstpmt)

            Case PaymentSchedules.Semimonthly

                InterestDate = DateAdd(DateInterval.Day, ((InterestNumber - multiplier) Mod 2) * 15,
                               DateAdd(DateInterval.Month, Math.Floor((InterestNumber - multiplier) / 2), firstpmt))

            Case PaymentSchedules.Weekly

                InterestDate = DateAdd(DateInterval.WeekOfYear, InterestNumber - multiplier, firstpmt)

        End Select

        Return InterestDate.Date

    End Function

    ''' <summary>
    ''' Rate for dtRate as a fraction, also stored in nvInterest(2). With a bundle, the default flag
    ''' lands in pkg.InDefault through the ByRef argument.
    ''' </summary>
    Friend Function GetRate(dtRate As Date, pkg As ComputePackage) As Double

        Dim rate As Double

        If pkg.bun Then

            rate = GetRate(dtRate, pkg.ln("InitialRate"), pkg.Rates, pkg.InDefault, pkg.bundle.RateField, pkg.bundle.RateDefaultMarker)

        Else

            rate = GetRate(dtRate, pkg.ln("InitialRate"), pkg.Rates)

        End If

        pkg.nvInterest(2) = rate

        Return rate

    End Function

    ''' <summary>
    ''' Starts from the initial percent and keeps the last record in array order dated on or before
    ''' dtRate, so records must be in date order for the latest to win. E.g. initial 12, records of
    ''' 10 from Jan 1 and 9 from Jun 1, dtRate Mar 1: 0.10. inDefault is True if any applicable
    ''' record, not just the one kept, holds controlValue.
    ''' </summary>
    Friend Function GetRate(dtRate As Date, nvInitial As Double, rts As LoanObject(), Optional ByRef inDefault As Boolean = False, Optional controlfield As String = Nothing, Optional controlValue As String = Nothing) As Double

        inDefault = False

        Dim rate As Double = nvInitial / 100

        For z As Integer = 0 To UBound(rts)

            If rts(z)("EffectiveDate") <= dtRate Then

                rate = rts(z)("Rate") / 100

                If Not IsNothing(controlfield) Then

                    If rts(z)(controlfield) = controlValue Then

                        inDefault = True

                    End If

                End If

            End If

        Next

        Return rate

    End Function

    ''' <summary>
    ''' Regular payment for dtPmt, from the last schedule record dated on or before it, else the
    ''' loan's RegularPayment. It also sets bIntOnlyMode from that record and stores the result in
    ''' nvRegPmtDue(2), which ApplyRegularPaymentDue and GetLateFeeAmount read. In
    ''' Interest_Is_Amount_Due mode the result is the unpaid interest instead.
    ''' </summary>
    Friend Function GetRegularPayment(dtPmt As Date, pkg As ComputePackage) As Double

        GetRegularPayment = pkg.ln("RegularPayment")

        pkg.bIntOnlyMode = pkg.ln("ForceIntOnly")

        For X As Integer = 0 To UBound(pkg.RegularPayments)

            If pkg.RegularPayments(X)("EffectiveDate").Date <= dtPmt.Date Then

                GetRegularPayment = pkg.RegularPayments(X)("Amount")

                pkg.bIntOnlyMode = pkg.RegularPayments(X)("ForceIntOnly")

            End If

        Next

        If pkg.bIntOnlyMode = LoanModes.Interest_Is_Amount_Due Then

            GetRegularPayment = pkg.nvInterest(0) - pkg.nvInterest(1)

        End If

        pkg.nvRegPmtDue(2) = GetRegularPayment

    End Function

    ''' <summary>
    ''' Version without side effects: the amount only, by the same last-record rule.
    ''' </summary>
    Friend Function GetRegularPayment(dtPmt As Date, nvInitial As Double, regpmts As LoanObject()) As Double

        GetRegularPayment = nvInitial

        For X As Integer = 0 To UBound(regpmts)

            If regpmts(X)("EffectiveDate").Date <= dtPmt.Date Then

                GetRegularPayment = regpmts(X)("Amount")

            End If

        Next

    End Function

    ''' <summary>
    ''' Mode in force on dtPmt by the same last-record rule, without touching a package.
    ''' </summary>
    Friend Function GetLoanMode(dtPmt As Date, nvInitial As LoanModes, regpmts As LoanObject()) As LoanModes

        GetLoanMode = nvInitial

        For X As Integer = 0 To UBound(regpmts)

            If regpmts(X)("EffectiveDate").Date <= dtPmt.Date Then

                GetLoanMode = CType(regpmts(X)("ForceIntOnly"), LoanModes)

            End If

        Next

    End Function

    ''' <summary>
    ''' Must be set before any computation that applies a fee or saves.
    ''' </summary>
    Public WriteOnly Property MainWindow() As frmMain
        Set(value As frmMain)
            frm = value
        End Set
    End Property

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Adds disbursal or adjustment payments in the window to nvBalance(0), posts a row for each
    ''' and returns their sum. The window is [dtFirst, dtLast), or (dtFirst, dtLast] with
    ''' bShiftForward. E.g. a disbursal on the 10th in a window from the 1st to the 10th counts only
    ''' with bShiftForward.
    ''' </summary>
    Private Function GetPrincipalAdded(dtFirst As Date, dtLast As Date, pkg As ComputePackage, Optional bShiftForward As Boolean = False, Optional bNoTotal As Boolean = False) As Double

        Dim nvPrincipal As Double = 0

        For X As Integer = 0 To UBound(pkg.Payments)

            If bShiftForward Then

                If pkg.Payments(X)("PrincipalOnly") = PaymentTypes.Principal_Disbursal_Or_Adjustment And pkg.Payments(X)("DateApplied") <= dtLast And pkg.Payments(X)("DateApplied") > dtFirst Then

                    nvPrincipal += pkg.Payments(X)("Amount")
                    pkg.nvBalance(0) += pkg.Payments(X)("Amount")

                    AddTransaction("Principal Adjustment", pkg.Payments(X)("DateApplied"),
                                   pkg.Payments(X)("Amount"), CurrentBalance(pkg), pkg)

                End If

            ElseIf pkg.Payments(X)("PrincipalOnly") = PaymentTypes.Principal_Disbursal_Or_Adjustment And pkg.Payments(X)("DateApplied") < dtLast And pkg.Payments(X)("DateApplied") >= dtFirst Then

                nvPrincipal += pkg.Payments(X)("Amount")
                pkg.nvBalance(0) += pkg.Payments(X)("Amount")

                AddTransaction("Principal Adjustment", pkg.Payments(X)("DateApplied"),
                               pkg.Payments(X)("Amount"), CurrentBalance(pkg), pkg)

            End If

        Next

        ' While the window ends no later than NextPayment, the TotalDue field tracks the current
        ' balance; bNoTotal skips this.
        If pkg.ln("NextPayment") >= dtLast And Not bNoTotal Then

            pkg.ln("TotalDue") = CurrentBalance(pkg)

        End If

        ' Lender discounts are refreshed after every window.
        Call AssociateLenders(pkg)

        Return nvPrincipal

    End Function

    ''' <summary>
    ''' Sum of interest adjustments applied from dtInclusiveFirst through dtInclusiveLast, both
    ''' whole days included, since the end test is before the following midnight. Unlike
    ''' GetPrincipalAdded it changes nothing on the package.
    ''' </summary>
    Private Function GetInterestAdded(dtInclusiveFirst As Date, dtInclusiveLast As Date, pkg As ComputePackage) As Double

        Dim nvInterest As Double = 0
        Dim dtTarget As Date = dtInclusiveLast.Date.AddDays(1)

        For X As Integer = 0 To UBound(pkg.Payments)

            If pkg.Payments(X)("PrincipalOnly") = PaymentTypes.Interest_Adjustment And pkg.Payments(X)("DateApplied") < dtTarget And pkg.Payments(X)("DateApplied") >= dtInclusiveFirst Then

                nvInterest += pkg.Payments(X)("Amount")

            End If

        Next

        Return nvInterest

    End Function

    ''' <summary>
    ''' Share of the annual rate charged per interest period, for the payment frequency when
    ''' compounding with payments or with bForcePmt, else the compound frequency. Day-based
    ''' schedules use InterestModifier per day (7 or 14 days for weekly and biweekly); month-based
    ''' ones use fractions of a year, e.g. monthly 1/12. Percent_of_Outstanding_Principal gives 1;
    ''' other types fall through and return 0.
    ''' </summary>
    Public Function GetPeriodicModifier(ln As Loan, Optional bForcePmt As Boolean = False) As Double

        If ln("InterestType") = InterestTypes.Annual_Rate Then

            Dim basis As Double, pf As PaymentSchedules

            If ln("CompoundWithPayment") Or bForcePmt Then

                pf = ln("PaymentFrequency")

            Else

                pf = ln("CompoundFrequency")

            End If

            basis = 1

            Select Case pf

                Case PaymentSchedules.Anually

                    Return basis

                Case PaymentSchedules.Bimonthly

                    Return basis / 6

                Case PaymentSchedules.Biweekly

                    Return basis * 14 * Config.InterestModifier

                Case PaymentSchedules.Daily

                    Return basis * Config.InterestModifier

                Case PaymentSchedules.Monthly

                    Return basis / 12

                Case PaymentSchedules.Quarterly

                    Return basis / 4

                Case PaymentSchedules.Semiannually

                    Return basis / 2

                Case PaymentSchedules.Semimonthly

                    Return basis / 24

                Case PaymentSchedules.Weekly

                    Return basis * 7 * Config.InterestModifier

            End Select

        ElseIf ln("InterestType") = InterestTypes.Percent_of_Outstanding_Principal Then

            Return 1

        End If

    End Function

    ''' <summary>
    ''' A balance-as-of date is requested when GetBalanceAtDate is past Nothing, the minimum date.
    ''' Once the period end passes it, the current balance is stored and True tells the walk to
    ''' stop.
    ''' </summary>
    Private Function CheckBalanceAsOfDate(pkg As ComputePackage) As Boolean

        If pkg.GetBalanceAtDate > Nothing AndAlso pkg.dtLast > pkg.GetBalanceAtDate Then

            pkg.BalanceAtDate = CurrentBalance(pkg)

            Return True

        Else

            Return False

        End If

    End Function

#End Region

#Region "Public Amortizing Functions and Classes"

    ''' <summary>
    ''' Projected schedule as ten parallel columns in WriteToArray order, each with one entry per
    ''' row.
    ''' </summary>
    Friend Function Amortize(pkg As ComputePackage, Optional bOverrideIntOnly As Boolean = False) As Object()()

        Dim result As AmortizationOutputRecord()

        If pkg.ln("CompoundWithPayment") Then

            result = AmortizeOnPaymentSchedule(pkg, bOverrideIntOnly)

        Else

            result = AmortizeOnSeparateSchedule(pkg, bOverrideIntOnly)

        End If

        ' VB array bounds are inclusive: ten columns, 0 to 9.
        Dim pmtArray(9)() As Object

        For i As Integer = 0 To UBound(pmtArray)

            ReDim pmtArray(i)(result.Length - 1)

        Next

        For i As Integer = 0 To UBound(result)

            result(i).WriteToArray(pmtArray, i)

        Next

        Return pmtArray

    End Function

    ''' <summary>
    ''' The same projection, kept as records.
    ''' </summary>
    Friend Function AmortizeToRecords(pkg As ComputePackage, Optional bOverrideIntOnly As Boolean = False) As AmortizationOutputRecord()

        Dim result As AmortizationOutputRecord()

        If pkg.ln("CompoundWithPayment") Then

            result = AmortizeOnPaymentSchedule(pkg, bOverrideIntOnly)

        Else

            result = AmortizeOnSeparateSchedule(pkg, bOverrideIntOnly)

        End If

        Return result

    End Function

    ''' <summary>
    ''' Projects a schedule with one interest charge per payment. Row 0 is FirstInterest with the
    ''' opening balance and each later row a due date. Rows stop at PaymentCount, at the last due
    ''' date whose successor falls after maturation, or early once a regular payment would clear the
    ''' balance, and the last row pays everything off. It calls the package versions of
    ''' GetRegularPayment, GetPrincipalAdded and GetRate, so the package changes too.
    ''' </summary>
    Private Function AmortizeOnPaymentSchedule(pkg As ComputePackage, Optional bOverrideIntOnly As Boolean = False) As AmortizationOutputRecord()

        ' PaymentCount + 1 rows, since bounds are inclusive and row 0 is the starting point.
        Dim aor(pkg.ln("PaymentCount")) As AmortizationOutputRecord
        Dim stop_pmt As Integer = UBound(aor)
        Dim nvBasis As Double
        Dim nvDaysPastDue As Double

        For X As Integer = 0 To UBound(aor)

            aor(X) = New AmortizationOutputRecord

            If X > 0 Then

                aor(X).PaymentDate = DueDate(X, pkg.ln)

                Dim lastpmt As Boolean = X = pkg.ln("PaymentCount")

                ' A due date whose successor falls after maturation is the last row.
                If Not lastpmt AndAlso DueDate(X + 1, pkg.ln) > pkg.ln("MaturationDate") Then

                    lastpmt = True

                End If

                If lastpmt Then

                    stop_pmt = X

                    Exit For

                End If

            Else

                aor(X).PaymentDate = pkg.ln("FirstInterest")

            End If

        Next

        If UBound(aor) > stop_pmt Then

            ReDim Preserve aor(stop_pmt)

        End If

        nvBasis = GetPeriodicModifier(pkg.ln)

        ' Both branches start from principal; compound loans add fees charged before the first
        ' payment date.
        If pkg.ln("SimpleInterest") Then

            aor(0).ResultingBalance = pkg.ln("Principal")

        Else

            aor(0).ResultingBalance = pkg.ln("Principal")

            For Each pp As AdditionalFee In pkg.AdditionalFees

                If pp.Item("DateCharged").Date < pkg.ln("FirstPayment").Date Then

                    aor(0).ResultingBalance += pp.Item("Amount")

                End If

            Next

        End If

        aor(0).InterestToDate = 0
        aor(0).PrincipalToDate = 0

        nvDaysPastDue = 0

        For X As Integer = 1 To stop_pmt

            ' The For bound is read once, so this test is what ends the loop after stop_pmt
            ' shrinks.
            If X > stop_pmt Then

                Exit For

            End If

            ' Also sets bIntOnlyMode, read just below.
            aor(X).RegularPaymentAmount = Math.Round(GetRegularPayment(aor(X).PaymentDate, pkg), Config.CurrencyPrecision)

            ' Disbursals between rows join the interest base. bNoTotal leaves TotalDue alone, but
            ' they are still added to nvBalance(0) with a report row.
            Dim pa As Double = GetPrincipalAdded(aor(X - 1).PaymentDate, aor(X).PaymentDate, pkg, , True)

            Dim nvRate As Double = GetRate(aor(X).PaymentDate, pkg)

            ' Forced interest-only rows charge the whole regular payment as interest, unless
            ' bOverrideIntOnly.
            If pkg.bIntOnlyMode = LoanModes.Forced_Interest_Only And Not bOverrideIntOnly Then

                aor(X).InterestThisPayment = aor(X).RegularPaymentAmount

            ElseIf pkg.ln("InterestType") = InterestTypes.Percent_of_Outstanding_Principal Then

                aor(X).InterestThisPayment = Math.Round(nvRate * (aor(X - 1).ResultingBalance + pa), Config.CurrencyPrecision)

            ElseIf pkg.ln("InterestType") = InterestTypes.Percent_of_Initial_Principal Then

                aor(X).InterestThisPayment = Math.Round(nvRate * aor(0).ResultingBalance, Config.CurrencyPrecision)

            ElseIf X = 1 And pkg.ln("FirstInterest").Date <> DueDate(0, pkg.ln) Then

                Dim nvAdj As Double
                nvAdj = Config.InterestModifier * DateDiff(DateInterval.Day, pkg.ln("FirstInterest"), aor(X).PaymentDate)
                aor(X).InterestThisPayment = Math.Round(nvAdj * nvRate * (aor(X - 1).ResultingBalance + pa), Config.CurrencyPrecision)

            Else

                aor(X).InterestThisPayment = Math.Round(nvBasis * nvRate * (aor(X - 1).ResultingBalance + pa), Config.CurrencyPrecision)

            End If

            ' Interest adjustments dated in the row, from OpenDate for the first row, else from
            ' the day after the previous row.
            aor(X).InterestThisPayment += GetInterestAdded(IIf(X = 1, pkg.ln("OpenDate"), aor(X - 1).PaymentDate.AddDays(1)), aor(X).PaymentDate, pkg)

            aor(X).InterestToDate = aor(X).InterestThisPayment + aor(X - 1).InterestToDate

            ' The last row pays the remaining balance plus its interest, leaving 0.
            If X = stop_pmt Then

                aor(X).RegularPaymentAmount = aor(X - 1).ResultingBalance + aor(X).InterestThisPayment

            Else

                ' A regular payment larger than what is owed ends the schedule here. E.g. 150
                ' left, 1.50 interest and a payment of 200: the row pays 151.50 and becomes the
                ' last.
                If aor(X).RegularPaymentAmount > aor(X - 1).ResultingBalance + aor(X).InterestThisPayment Then

                    stop_pmt = X
                    aor(X).RegularPaymentAmount = aor(X - 1).ResultingBalance + aor(X).InterestThisPayment

                End If

            End If

            ' The balance is not rounded; the principal figures below are.
            aor(X).ResultingBalance = aor(X - 1).ResultingBalance + aor(X).InterestThisPayment - aor(X).RegularPaymentAmount

            aor(X).PrincipalThisPayment = Math.Round(aor(X).RegularPaymentAmount - aor(X).InterestThisPayment, Config.CurrencyPrecision)

            aor(X).PrincipalToDate = Math.Round(aor(X).PrincipalThisPayment + aor(X - 1).PrincipalToDate, Config.CurrencyPrecision)

            ' The after-this-date columns describe the next payment, so they go on the row before;
            ' on the last row they are 0.
            If X = stop_pmt Then

                aor(X - 1).ActualRegularPaymentAfterThisDate = aor(X).RegularPaymentAmount

                aor(X - 1).AmortizedInterestOnlyPaymentAfterThisDate = aor(X).RegularPaymentAmount

                aor(X - 1).AmortizedRegularPaymentAfterThisDate = aor(X).RegularPaymentAmount

                aor(X).ActualRegularPaymentAfterThisDate = 0

                aor(X).AmortizedInterestOnlyPaymentAfterThisDate = 0

                aor(X).AmortizedRegularPaymentAfterThisDate = 0

            Else

                Dim nvBalance, nvStops

                nvBalance = aor(X - 1).ResultingBalance + pa

                ' Payments left, this one included. E.g. 12 planned, row 3: 10.
                nvStops = stop_pmt - X + 1

                ' Re-amortizes the balance at this row's rate over the payments left, using the
                ' payment frequency for both schedules.
                aor(X - 1).AmortizedRegularPaymentAfterThisDate = ComputeRegularPayment(nvRate * 100, nvBalance, nvStops, pkg.ln("PaymentFrequency"),
                                                                                               pkg.ln("PaymentFrequency"), pkg.ln("InterestType"))

                aor(X - 1).AmortizedInterestOnlyPaymentAfterThisDate = aor(X).InterestThisPayment

                ' At the NextPayment row, the gap between the loan's actual Balance and the
                ' projected one is kept; from there on the actual payment is re-amortized with the
                ' gap included.
                If aor(X).PaymentDate = pkg.ln("NextPayment") Then

                    nvDaysPastDue = pkg.ln("Balance") - aor(X - 1).ResultingBalance

                End If

                If nvDaysPastDue = 0 Then

                    aor(X - 1).ActualRegularPaymentAfterThisDate = aor(X - 1).AmortizedRegularPaymentAfterThisDate

                Else

                    aor(X - 1).ActualRegularPaymentAfterThisDate = ComputeRegularPayment(nvRate * 100, nvBalance + nvDaysPastDue, nvStops, pkg.ln("PaymentFrequency"),
                                                                                                 pkg.ln("PaymentFrequency"), pkg.ln("InterestType"))

                End If

            End If

        Next

        If aor.GetUpperBound(0) > stop_pmt Then

            ReDim Preserve aor(stop_pmt)

        End If

        Return aor

    End Function

    ''' <summary>
    ''' The same projection, except each row sums one charge per compounding date up to its due
    ''' date, and re-amortization uses CompoundFrequency.
    ''' </summary>
    Private Function AmortizeOnSeparateSchedule(pkg As ComputePackage, Optional bOverrideIntOnly As Boolean = False) As AmortizationOutputRecord()

        Dim aor(pkg.ln("PaymentCount")) As AmortizationOutputRecord
        Dim stop_pmt As Integer = UBound(aor)
        Dim nvBasis As Double
        Dim nvDaysPastDue As Double

        For X As Integer = 0 To UBound(aor)

            aor(X) = New AmortizationOutputRecord

            If X > 0 Then

                aor(X).PaymentDate = DueDate(X, pkg.ln)

                Dim lastpmt As Boolean = X = pkg.ln("PaymentCount")

                If Not lastpmt AndAlso DueDate(X + 1, pkg.ln) > pkg.ln("MaturationDate") Then

                    lastpmt = True

                End If

                If lastpmt Then

                    stop_pmt = X

                    Exit For

                End If

            Else

                aor(X).PaymentDate = pkg.ln("FirstInterest")

            End If

        Next

        If UBound(aor) > stop_pmt Then

            ReDim Preserve aor(stop_pmt)

        End If

        nvBasis = GetPeriodicModifier(pkg.ln)

        If pkg.ln("SimpleInterest") Then

            aor(0).ResultingBalance = pkg.ln("Principal")

        Else

            aor(0).ResultingBalance = pkg.ln("Principal")

            For Each pp As AdditionalFee In pkg.AdditionalFees

                If pp.Item("DateCharged").Date < pkg.ln("FirstPayment").Date Then

                    aor(0).ResultingBalance += pp.Item("Amount")

                End If

            Next

        End If

        aor(0).InterestToDate = 0
        aor(0).PrincipalToDate = 0

        nvDaysPastDue = 0

        ' Carries across rows so each compounding date is charged once.
        Dim iInterestCycle As Integer = 1

        For X As Integer = 1 To stop_pmt

            If X > stop_pmt Then

                Exit For

            End If

            aor(X).RegularPaymentAmount = Math.Round(GetRegularPayment(aor(X).PaymentDate, pkg), Config.CurrencyPrecision)

            Dim pa As Double = GetPrincipalAdded(aor(X - 1).PaymentDate, aor(X).PaymentDate, pkg, , True)

            aor(X).InterestThisPayment = 0

            Dim dtInterestCycle As Date = InterestDate(iInterestCycle, pkg.ln)

            ' After the loop this holds the rate of the last date charged, or of the next date
            ' when none fell in the row; re-amortization uses it.
            Dim nvRate As Double = GetRate(dtInterestCycle, pkg)

            ' Each charge uses the balance at the start of the row, so nothing compounds within
            ' it. E.g. monthly compounding with quarterly payments: three charges on one balance.
            Do While dtInterestCycle <= aor(X).PaymentDate

                nvRate = GetRate(dtInterestCycle, pkg)

                If pkg.ln("InterestType") = InterestTypes.Percent_of_Outstanding_Principal Then

                    aor(X).InterestThisPayment += Math.Round(nvRate * (aor(X - 1).ResultingBalance + pa), Config.CurrencyPrecision)

                ElseIf pkg.ln("InterestType") = InterestTypes.Percent_of_Initial_Principal Then

                    aor(X).InterestThisPayment += Math.Round(nvRate * aor(0).ResultingBalance, Config.CurrencyPrecision)

                Else

                    aor(X).InterestThisPayment += Math.Round(nvBasis * nvRate * (aor(X - 1).ResultingBalance + pa), Config.CurrencyPrecision)

                End If

                iInterestCycle += 1

                dtInterestCycle = InterestDate(iInterestCycle, pkg.ln)

            Loop

            aor(X).InterestThisPayment += GetInterestAdded(IIf(X = 1, pkg.ln("OpenDate"), aor(X - 1).PaymentDate.AddDays(1)), aor(X).PaymentDate, pkg)

            aor(X).InterestToDate = aor(X).InterestThisPayment + aor(X - 1).InterestToDate

            If X = stop_pmt Then

                aor(X).RegularPaymentAmount = aor(X - 1).ResultingBalance + aor(X).InterestThisPayment

            Else

                If aor(X).RegularPaymentAmount > aor(X - 1).ResultingBalance + aor(X).InterestThisPayment Then

                    stop_pmt = X
                    aor(X).RegularPaymentAmount = aor(X - 1).ResultingBalance + aor(X).InterestThisPayment

                End If

            End If

            aor(X).ResultingBalance = aor(X - 1).ResultingBalance + aor(X).InterestThisPayment - aor(X).RegularPaymentAmount

            aor(X).PrincipalThisPayment = Math.Round(aor(X).RegularPaymentAmount - aor(X).InterestThisPayment, Config.CurrencyPrecision)

            aor(X).PrincipalToDate = Math.Round(aor(X).PrincipalThisPayment + aor(X - 1).PrincipalToDate, Config.CurrencyPrecision)

            If X = stop_pmt Then

                aor(X - 1).ActualRegularPaymentAfterThisDate = aor(X).RegularPaymentAmount

                aor(X - 1).AmortizedInterestOnlyPaymentAfterThisDate = aor(X).RegularPaymentAmount

                aor(X - 1).AmortizedRegularPaymentAfterThisDate = aor(X).RegularPaymentAmount

                aor(X).ActualRegularPaymentAfterThisDate = 0

                aor(X).AmortizedInterestOnlyPaymentAfterThisDate = 0

                aor(X).AmortizedRegularPaymentAfterThisDate = 0

            Else

                Dim nvBalance, nvStops

                nvBalance = aor(X - 1).ResultingBalance + pa

                nvStops = stop_pmt - X + 1

                aor(X - 1).AmortizedRegularPaymentAfterThisDate = ComputeRegularPayment(nvRate * 100, nvBalance, nvStops, pkg.ln("CompoundFrequency"),
                                                                                               pkg.ln("PaymentFrequency"), pkg.ln("InterestType"))

                aor(X - 1).AmortizedInterestOnlyPaymentAfterThisDate = aor(X).InterestThisPayment

                If aor(X).PaymentDate = pkg.ln("NextPayment") Then

                    nvDaysPastDue = pkg.ln("Balance") - aor(X - 1).ResultingBalance

                End If

                If nvDaysPastDue = 0 Then

                    aor(X - 1).ActualRegularPaymentAfterThisDate = aor(X - 1).AmortizedRegularPaymentAfterThisDate

                Else

                    aor(X - 1).ActualRegularPaymentAfterThisDate = ComputeRegularPayment(nvRate * 100, nvBalance + nvDaysPastDue, nvStops, pkg.ln("CompoundFrequency"),
                                                                                                 pkg.ln("PaymentFrequency"), pkg.ln("InterestType"))

                End If

            End If

        Next

        If aor.GetUpperBound(0) > stop_pmt Then

            ReDim Preserve aor(stop_pmt)

        End If

        Return aor

    End Function

    ''' <summary>
    ''' One schedule row; WriteToArray and GetFromArray map its ten fields to columns 0 to 9 in
    ''' declaration order.
    ''' </summary>
    Public Class AmortizationOutputRecord
        Public PaymentDate As Date
        Public ResultingBalance As Double
        Public RegularPaymentAmount As Double
        Public InterestToDate As Double
        Public PrincipalToDate As Double
        Public InterestThisPayment As Double
        Public PrincipalThisPayment As Double
        Public AmortizedRegularPaymentAfterThisDate As Double
        Public AmortizedInterestOnlyPaymentAfterThisDate As Double
        Public ActualRegularPaymentAfterThisDate As Double
        Public Sub WriteToArray(AmortizationOutput()() As Object, atIndex As Integer)
            AmortizationOutput(0)(atIndex) = PaymentDate
            AmortizationOutput(1)(atIndex) = ResultingBalance
            AmortizationOutput(2)(atIndex) = RegularPaymentAmount
            AmortizationOutput(3)(atIndex) = InterestToDate
            AmortizationOutput(4)(atIndex) = PrincipalToDate
            AmortizationOutput(5)(atIndex) = InterestThisPayment
            AmortizationOutput(6)(atIndex) = PrincipalThisPayment
            AmortizationOutput(7)(atIndex) = AmortizedRegularPaymentAfterThisDate
            AmortizationOutput(8)(atIndex) = AmortizedInterestOnlyPaymentAfterThisDate
            AmortizationOutput(9)(atIndex) = ActualRegularPaymentAfterThisDate
        End Sub
        Public Sub GetFromArray(AmortizationOutput()() As Object, atIndex As Integer)
            PaymentDate = AmortizationOutput(0)(atIndex)
            ResultingBalance = AmortizationOutput(1)(atIndex)
            RegularPaymentAmount = AmortizationOutput(2)(atIndex)
            InterestToDate = AmortizationOutput(3)(atIndex)
            PrincipalToDate = AmortizationOutput(4)(atIndex)
            InterestThisPayment = AmortizationOutput(5)(atIndex)
            PrincipalThisPayment = AmortizationOutput(6)(atIndex)
            AmortizedRegularPaymentAfterThisDate = AmortizationOutput(7)(atIndex)
            AmortizedInterestOnlyPaymentAfterThisDate = AmortizationOutput(8)(atIndex)
            ActualRegularPaymentAfterThisDate = AmortizationOutput(9)(atIndex)
        End Sub
    End Class

#End Region

#Region "Tertiary Subs"

    ''' <summary>
    ''' Charges third-party fees by DateCharged day. A Nothing start takes all up to dtLast, a
    ''' Nothing end all after dtFirst, else (dtFirst, dtLast]. Only a literal Nothing takes the open
    ''' branches; a Date variable holding Nothing arrives boxed as the minimum date.
    ''' </summary>
    Private Sub ApplyFees(dtFirst As Object, dtLast As Object, pkg As ComputePackage)

        If UBound(pkg.AdditionalFees) >= 0 Then

            If IsNothing(dtFirst) Then

                dtLast = dtLast.Date

                For X As Integer = 0 To UBound(pkg.AdditionalFees)

                    If pkg.AdditionalFees(X)("DateCharged").Date <= dtLast Then

                        ApplyFee(pkg.AdditionalFees(X), pkg)

                    End If

                Next

            ElseIf IsNothing(dtLast) Then

                dtFirst = dtFirst.Date

                For X As Integer = 0 To UBound(pkg.AdditionalFees)

                    If pkg.AdditionalFees(X)("DateCharged").Date > dtFirst Then

                        ApplyFee(pkg.AdditionalFees(X), pkg)

                    End If

                Next

            Else

                dtLast = dtLast.Date

                dtFirst = dtFirst.Date

                For X As Integer = 0 To UBound(pkg.AdditionalFees)

                    If pkg.AdditionalFees(X)("DateCharged").Date <= dtLast And pkg.AdditionalFees(X)("DateCharged").Date > dtFirst Then

                        ApplyFee(pkg.AdditionalFees(X), pkg)

                    End If

                Next

            End If

        End If

    End Sub

    ''' <summary>
    ''' Charges each unflagged fee dated on or before dtTarget and flags it. It stops at the first
    ''' unflagged fee dated later, so fees must be in DateCharged order, and arFees must be as long
    ''' as AdditionalFees.
    ''' </summary>
    Private Sub ApplyFees2(dtTarget As Date, pkg As ComputePackage, arFees() As Boolean)

        For X As Integer = 0 To UBound(pkg.AdditionalFees)

            If Not arFees(X) Then

                If pkg.AdditionalFees(X)("DateCharged").Date <= dtTarget.Date Then

                    arFees(X) = True

                    ApplyFee(pkg.AdditionalFees(X), pkg)

                Else

                    Exit For

                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Adds a third-party fee to nvTPFees(0), labels its row with the third party's name through
    ''' frm, and adds it to the bundle when there is one.
    ''' </summary>
    Private Sub ApplyFee(fee As AdditionalFee, pkg As ComputePackage)

        pkg.nvTPFees(0) += fee.Item("Amount")

        AddTransaction("Charge: " & frm.pfl.LoanObject(fee.Item("ThirdPartyID"), MLP2ObjectTypes.ThirdParty, True).ToString, fee.Item("DateCharged"),
                           fee.Item("Amount"), CurrentBalance(pkg), pkg)

        If pkg.bun Then

            pkg.bundle.AddFee(fee.Item("Amount"), fee.Item("DateCharged"), fee.Item(pkg.bundle.FeeItemizeField), fee.Item(pkg.bundle.FeeGroupField))

        End If

    End Sub

    ''' <summary>
    ''' Applies each payment in the window, with the same Nothing conventions as ApplyFees, by
    ''' DateReceived for FlexiblePayment loans and DateApplied otherwise. With bLateFee it may
    ''' charge a missing-payment late fee. It sets no return value, so callers get False.
    ''' </summary>
    Private Function ApplyPayments(dtFirst As Object, dtLast As Object, pkg As ComputePackage, Optional bLateFee As Boolean = False) As Boolean

        Dim pmtCountsForLateFees As Boolean = False
        Dim dteField As String = "DateApplied"

        ' Restarts for each window; ApplyPayment adds to it so later payments in the window see
        ' what earlier ones put toward the regular payment.
        pkg.nvRegularThisCycle = 0

        If pkg.ln("LoanType") = LoanTypes.FlexiblePayment Then

            dteField = "DateReceived"

        End If

        If UBound(pkg.Payments) >= 0 Then

            If IsNothing(dtFirst) Then

                For X As Integer = 0 To UBound(pkg.Payments)

                    If pkg.Payments(X)(dteField).Date <= dtLast.Date Then

                        ApplyPayment(pkg.Payments(X), pkg)

                        ' A principal payment or a negative amount does not count as making the
                        ' payment.
                        If pkg.Payments(X)("PrincipalOnly") <> PaymentTypes.Principal_Payment And pkg.Payments(X)("Amount") >= 0 Then

                            pmtCountsForLateFees = True

                        End If

                    End If

                Next

            ElseIf IsNothing(dtLast) Then

                For X As Integer = 0 To UBound(pkg.Payments)

                    If pkg.Payments(X)(dteField).Date > dtFirst.Date Then

                        ApplyPayment(pkg.Payments(X), pkg)

                        If pkg.Payments(X)("PrincipalOnly") <> PaymentTypes.Principal_Payment And pkg.Payments(X)("Amount") >= 0 Then

                            pmtCountsForLateFees = True

                        End If

                    End If

                Next

            Else

                For X As Integer = 0 To UBound(pkg.Payments)

                    If pkg.Payments(X)(dteField).Date <= dtLast.Date And pkg.Payments(X)(dteField).Date > dtFirst.Date Then

                        ApplyPayment(pkg.Payments(X), pkg)

                        If pkg.Payments(X)("PrincipalOnly") <> PaymentTypes.Principal_Payment And pkg.Payments(X)("Amount") >= 0 Then

                            pmtCountsForLateFees = True

                        End If

                    End If

                Next

            End If

        End If

        If bLateFee Then

            ' Missing-payment fee at pkg.dtLast when today is past dtLast plus GracePeriod and no
            ' counting payment fell in the window. E.g. due Mar 10, grace 5, today Mar 16 and none
            ' received: charged.
            If Not pmtCountsForLateFees And Today > DateAdd(DateInterval.Day, pkg.ln.GracePeriod, dtLast) And dteField = "DateApplied" Then

                Dim lf As Double = GetLateFeeAmount(pkg.dtLast, pkg)

                pkg.nvLateFees(0) += lf

                AddTransaction("Late Fee (Missing Payment)", pkg.dtLast, lf, pkg.nvBalance(0) - pkg.nvBalance(1) + pkg.nvTPFees(0) - pkg.nvTPFees(1) + pkg.nvInterest(0) - pkg.nvInterest(1) + pkg.nvLateFees(0) - pkg.nvLateFees(1), pkg)

            ElseIf dteField = "DateReceived" And Today > DateAdd(DateInterval.Day, pkg.ln.GracePeriod, dtLast) Then

                pmtCountsForLateFees = False
                For pmtCount As Integer = 0 To UBound(pkg.Payments)

                    Dim da As Date = pkg.Payments(pmtCount)("DateApplied").Date

                    If da <= dtLast.Date And da > dtFirst.Date And pkg.Payments(pmtCount)("Amount") >= 0 And pkg.Payments(pmtCount)("PrincipalOnly") <> PaymentTypes.Principal_Payment Then

                        pmtCountsForLateFees = True

                    End If

                Next

                If Not pmtCountsForLateFees Then

                    Dim lf As Double = GetLateFeeAmount(pkg.dtLast, pkg)

                    pkg.nvLateFees(0) += lf

                    AddTransaction("Late Fee (Missing Payment)", pkg.dtLast, lf, pkg.nvBalance(0) - pkg.nvBalance(1) + pkg.nvTPFees(0) - pkg.nvTPFees(1) + pkg.nvInterest(0) - pkg.nvInterest(1) + pkg.nvLateFees(0) - pkg.nvLateFees(1), pkg)

                End If

            End If

        End If

    End Function

    ''' <summary>
    ''' Posts one payment. With a bundle it is recorded by kind. The current rate is stamped on it,
    ''' then, unless it was received after the arrears date, it is split by type and the split
    ''' written onto the payment and into the package totals.
    ''' </summary>
    Private Sub ApplyPayment(pmt As Payment, pkg As ComputePackage)

        If pkg.bun Then

            If pmt("PrincipalOnly") = PaymentTypes.Principal_Disbursal_Or_Adjustment Then

                If pmt(pkg.bundle.PmtMasterField) = pkg.bundle.PmtOrigVal Then

                    pkg.bundle.AddListRecord(pmt("Amount"), pmt("DateApplied"), pmt(pkg.bundle.PmtItemizeField), pkg.bundle.OriginationFees)

                ElseIf pmt(pkg.bundle.PmtMasterField) = pkg.bundle.PmtSettlVal Then

                    pkg.bundle.AddRecord(pmt("Amount") * -1, pmt("DateApplied"), pkg.bundle.SettlementCredit)

                ElseIf pmt("Amount") >= 0 Then

                    pkg.bundle.AddRecord(pmt("Amount"), pmt("DateApplied"), pkg.bundle.SubsequentAdvances)

                Else

                    pkg.bundle.AddRecord(-1 * pmt("Amount"), pmt("DateApplied"), pkg.bundle.CreditPrincipal)

                End If

            ElseIf pmt("PrincipalOnly") = PaymentTypes.Interest_Adjustment Then

                If pmt(pkg.bundle.PmtMasterField) = pkg.bundle.PmtSettlVal Then

                    pkg.bundle.AddRecord(pmt("Amount") * -1, pmt("DateApplied"), pkg.bundle.SettlementCredit)

                ElseIf pmt("Amount") >= 0 Then

                    pkg.bundle.AddRecord(pmt("Amount"), pmt("DateApplied"), pkg.bundle.AdjustedInterest)

                Else

                    pkg.bundle.AddRecord(-1 * pmt("Amount"), pmt("DateApplied"), pkg.bundle.CreditInterest)

                End If

            ElseIf pmt("PrincipalOnly") = PaymentTypes.Regular_Payment Or
                pmt("PrincipalOnly") = PaymentTypes.Interest_Only_Payment Or
                pmt("PrincipalOnly") = PaymentTypes.Principal_Payment Or
                pmt("PrincipalOnly") = PaymentTypes.Interest_Strict Then

                If pmt(pkg.bundle.PmtMasterField) = pkg.bundle.PmtSettlVal Then

                    pkg.bundle.AddRecord(pmt("Amount"), pmt("DateApplied"), pkg.bundle.Settlement)

                ElseIf pmt(pkg.bundle.PmtMasterField) = pkg.bundle.PmtRefiVal Then

                    pkg.bundle.AddRecord(pmt("Amount"), pmt("DateApplied"), pkg.bundle.Refinance)

                Else

                    pkg.bundle.AddListRecord(pmt("Amount"), pmt("DateApplied"), pmt(pkg.bundle.PmtItemizeField), pkg.bundle.Payments)

                End If

            End If

        End If

        ' Rate as a percent, from nvInterest(2) as GetRate last left it.
        pmt("Rate") = pkg.nvInterest(2) * 100

        ' A payment received after the arrears date changes no totals and keeps its split fields
        ' as they were.
        If IsNothing(pkg.ArrearsDate) OrElse Not pmt("DateReceived") > pkg.ArrearsDate.Date Then

            ' Disbursals were already added to nvBalance(0) by GetPrincipalAdded, so nothing is
            ' posted here.
            If pmt("PrincipalOnly") = PaymentTypes.Principal_Disbursal_Or_Adjustment Then

            ElseIf pmt("PrincipalOnly") = PaymentTypes.Amount_Due_Adjustment Then

                pmt("Interest") = 0

                pmt("ThirdParty") = 0
                pmt("Principal") = 0
                pmt("FeesRepaid") = 0

                ' Adjusts the due total directly; a negative amount lowers it.
                pkg.nvRegPmtDue(0) += pmt("Amount")

                AddTransaction("Amount Due Adjustment", pmt("DateApplied"),
                               pmt("Amount"), CurrentBalance(pkg), pkg)

            ElseIf pmt("PrincipalOnly") = PaymentTypes.Interest_Adjustment Then

                pmt("Interest") = 0

                pmt("ThirdParty") = 0
                pmt("Principal") = 0
                pmt("FeesRepaid") = 0

                pkg.nvInterest(0) += pmt("Amount")

                AddTransaction("Interest Adjustment", pmt("DateApplied"),
                               pmt("Amount"), CurrentBalance(pkg), pkg)

            ElseIf pmt("PrincipalOnly") = PaymentTypes.Principal_Payment Then

                ' Principal payment: all of it reduces principal. A prepayment penalty is posted
                ' first, the full-payoff kind when the payment exceeds everything owed, else the
                ' partial kind.
                pkg.nvPaidThisYear += pmt("Amount")

                If CurrentBalance(pkg) < pmt("Amount") Then

                    ComputePrepaymentPenalty(False, True, pmt("Amount"), pmt("DateApplied"), pkg)

                Else

                    ComputePrepaymentPenalty(True, True, pmt("Amount"), pmt("DateApplied"), pkg)

                End If

                pmt("Interest") = 0

                pmt("ThirdParty") = 0
                pmt("FeesRepaid") = 0

                pmt("Principal") = pmt("Amount")

                pkg.nvBalance(1) += pmt("Amount")

                AddTransaction("Principal Payment", pmt("DateApplied"),
                               -1 * pmt("Amount"), CurrentBalance(pkg), pkg)

            ElseIf pmt("PrincipalOnly") = PaymentTypes.Deferral_Marker Then

                pmt("Interest") = 0

                pmt("ThirdParty") = 0
                pmt("Principal") = 0
                pmt("FeesRepaid") = 0

                AssessLateFee(pmt, pkg)

                ' A deferral counts the regular payment as met without money: paid-to-due rises by
                ' it, never by a negative amount.
                pkg.nvRegPmtDue(1) += Math.Max(GetRegularPayment(pmt("DateApplied"), pkg), 0)

                AddTransaction("Payment Deferral", pmt("DateApplied"),
                               -1 * pmt("Amount"), CurrentBalance(pkg), pkg)

            ElseIf pmt("PrincipalOnly") = PaymentTypes.Interest_Only_Payment Then

                Dim pid As Double
                Dim ptp As Double
                Dim plf As Double
                Dim tmp As Double
                Dim rega As Double

                ' Interest-only payment: third-party fees first, then late fees, then the rest
                ' counts as interest and toward the due total; none reaches principal.
                AssessLateFee(pmt, pkg)

                pid = pkg.nvInterest(0) - pkg.nvInterest(1)
                ptp = pkg.nvTPFees(0) - pkg.nvTPFees(1)
                plf = pkg.nvLateFees(0) - pkg.nvLateFees(1)

                tmp = pmt("Amount")

                If tmp > ptp Then

                    pmt("ThirdParty") = ptp
                    pkg.nvTPFees(1) += ptp
                    tmp -= ptp

                Else

                    pmt("ThirdParty") = tmp
                    pkg.nvTPFees(1) += tmp
                    tmp = 0

                End If

                rega = GetRegularPayment(pmt("DateApplied"), pkg)

                ' LateFeeFirst pays late fees ahead of everything else. Otherwise they get only
                ' what exceeds the regular payment. E.g. 120 paid, regular 100, 30 late fees: 20
                ' to fees and 100 left.
                If pkg.ln("LateFeeFirst") Then

                    If tmp > plf Then

                        pmt("FeesRepaid") = plf
                        pkg.nvLateFees(1) += plf
                        tmp -= plf

                    Else

                        pmt("FeesRepaid") = tmp
                        pkg.nvLateFees(1) += tmp
                        tmp = 0

                    End If

                Else

                    If tmp > plf + rega Then

                        pmt("FeesRepaid") = plf
                        tmp -= plf
                        pkg.nvLateFees(1) += plf

                    ElseIf tmp > rega Then

                        pmt("FeesRepaid") = tmp - rega
                        pkg.nvLateFees(1) += tmp - rega
                        tmp = rega

                    Else

                        pmt("FeesRepaid") = 0

                    End If

                End If

                ' With carryover, or for a FlexiblePayment loan, all of it counts toward the due
                ' total; otherwise only up to what is still due. E.g. 60 still due and 100 left:
                ' 60.
                If pkg.ln("AllowCarryover") Then

                    pkg.nvRegPmtDue(1) += tmp

                ElseIf pkg.ln("LoanType") = LoanTypes.FlexiblePayment Then

                    pkg.nvRegPmtDue(1) += tmp

                Else

                    pkg.nvRegPmtDue(1) += Math.Max(Math.Min(pkg.nvRegPmtDue(0) - pkg.nvRegPmtDue(1), tmp), 0)

                End If

                pkg.nvPaidThisYear += tmp

                pmt("Interest") = tmp

                pkg.nvInterest(1) += tmp

                tmp = 0

                pmt("Principal") = 0

                AddTransaction("Interest Only Payment", pmt("DateApplied"),
                               -1 * pmt("Amount"), CurrentBalance(pkg), pkg)

            ElseIf pmt("PrincipalOnly") = PaymentTypes.Interest_Strict Then

                ' Interest_Strict: the whole amount is booked as interest, with no fees,
                ' principal, due-total credit or penalty.
                Dim tmp As Double

                Dim pid As Double
                Dim ptp As Double
                Dim plf As Double

                AssessLateFee(pmt, pkg)

                pid = pkg.nvInterest(0) - pkg.nvInterest(1)
                ptp = pkg.nvTPFees(0) - pkg.nvTPFees(1)
                plf = pkg.nvLateFees(0) - pkg.nvLateFees(1)

                tmp = pmt("Amount")

                pkg.nvPaidThisYear += pmt("Amount")

                pmt("Interest") = pmt("Amount")
                pkg.nvInterest(1) += pmt("Amount")

                pmt("ThirdParty") = 0
                pmt("Principal") = 0
                pmt("FeesRepaid") = 0

                AddTransaction("Interest Only Payment", pmt("DateApplied"),
                               -1 * pmt("Amount"), CurrentBalance(pkg), pkg)

            Else   ' Regular, Principal, or Dynamic Loan

                ' Regular payment: third-party fees, then late fees, due-total credit, any
                ' prepayment penalty, interest, and principal last.
                Dim pid As Double
                Dim ptp As Double
                Dim plf As Double

                Dim tmp As Double

                AssessLateFee(pmt, pkg)

                pid = pkg.nvInterest(0) - pkg.nvInterest(1)
                ptp = pkg.nvTPFees(0) - pkg.nvTPFees(1)
                plf = pkg.nvLateFees(0) - pkg.nvLateFees(1)

                tmp = pmt("Amount")

                If tmp > ptp Then

                    pmt("ThirdParty") = ptp
                    pkg.nvTPFees(1) += ptp
                    tmp -= ptp

                Else

                    pmt("ThirdParty") = tmp
                    pkg.nvTPFees(1) += tmp
                    tmp = 0

                End If

                ' What earlier payments in this window put toward the regular payment, so partial
                ' payments add up before late fees take any. E.g. regular 100, 25 late fees, 60
                ' earlier and 70 now: 130 > 125, so all 25 go to fees and 45 remain.
                Dim reg_cur As Double = pkg.nvRegularThisCycle

                pkg.nvRegularThisCycle += tmp

                Dim rega As Double = GetRegularPayment(pmt("DateApplied"), pkg)

                If pkg.ln("LateFeeFirst") Then

                    If tmp > plf Then

                        pmt("FeesRepaid") = plf
                        pkg.nvLateFees(1) += plf
                        tmp -= plf

                    Else

                        pmt("FeesRepaid") = tmp
                        pkg.nvLateFees(1) += tmp
                        tmp = 0

                    End If

                Else

                    If tmp + reg_cur > plf + rega Then

                        pmt("FeesRepaid") = plf
                        tmp -= plf
                        pkg.nvLateFees(1) += plf

                    ElseIf tmp + reg_cur > rega Then

                        ' Only the excess over the regular payment, and no more than this payment,
                        ' goes to late fees. E.g. regular 100, 25 fees, 60 earlier and 50 now: 110
                        ' is not above 125, so 10 go to fees.
                        Dim due As Double = Math.Min(tmp, tmp + reg_cur - rega)

                        pmt("FeesRepaid") = due
                        pkg.nvLateFees(1) += due
                        tmp -= due

                    Else

                        pmt("FeesRepaid") = 0

                    End If

                End If

                If pkg.ln("AllowCarryover") Then

                    pkg.nvRegPmtDue(1) += tmp

                ElseIf pkg.ln("LoanType") = LoanTypes.FlexiblePayment Then

                    pkg.nvRegPmtDue(1) += tmp

                Else

                    pkg.nvRegPmtDue(1) += Math.Max(Math.Min(pkg.nvRegPmtDue(0) - pkg.nvRegPmtDue(1), tmp), 0)

                End If

                Dim interest_paid As Double

                ' Interest taken is capped at what is unpaid.
                If tmp > pid Then

                    interest_paid = pid

                Else

                    interest_paid = tmp

                End If

                pkg.nvPaidThisYear += tmp

                ' A posted penalty is added to interest_paid, so it is taken from the payment
                ' ahead of principal. The full-payoff kind applies when the payment exceeds
                ' everything still owed.
                If CurrentBalance(pkg) < pmt("Amount") Then

                    interest_paid += ComputePrepaymentPenalty(False, True, pmt("Amount"), pmt("DateApplied"), pkg)

                Else

                    interest_paid += ComputePrepaymentPenalty(True, True, pmt("Amount"), pmt("DateApplied"), pkg)

                End If

                If tmp > interest_paid Then

                    pmt("Interest") = interest_paid

                    pkg.nvInterest(1) += interest_paid

                    tmp -= interest_paid

                Else

                    pmt("Interest") = tmp

                    pkg.nvInterest(1) += tmp

                    tmp = 0

                End If

                ' Whatever is left reduces principal.
                If tmp > 0 Then

                    pmt("Principal") = tmp

                    pkg.nvBalance(1) += tmp

                Else

                    pmt("Principal") = 0

                End If

                AddTransaction("Payment", pmt("DateApplied"),
                               -1 * pmt("Amount"), CurrentBalance(pkg), pkg)

            End If

            ' Unpaid principal after this payment.
            pmt("Balance") = pkg.nvBalance(0) - pkg.nvBalance(1)

            ' Tracks the latest positive payment by received date.
            If pmt("DateReceived") > pkg.ln("MostRecentPayment") And pmt("Amount") > 0 Then

                pkg.ln("MostRecentPayment") = pmt("DateReceived")

                pkg.ln("M2PaymentReceived") = pmt("Amount")

            End If

        End If

    End Sub

    ''' <summary>
    ''' Late fee when a payment is received more than GracePeriod days after its applied date and is
    ''' not waived; otherwise the flag and amount are cleared. E.g. applied Mar 10, received Mar 18,
    ''' grace 5: 8 &gt; 5, charged.
    ''' </summary>
    Private Sub AssessLateFee(ByRef pmt As Payment, pkg As ComputePackage)

        If DateDiff(DateInterval.Day, pmt("DateApplied"), pmt("DateReceived")) > pkg.ln.GracePeriod And Not pmt("LateFeeWaived") Then

            pmt("LateFeeCharged") = True

            pmt("LateFeeAmount") = GetLateFeeAmount(pmt("DateApplied"), pkg)

            pkg.nvLateFees(0) += pmt("LateFeeAmount")

            AddTransaction("Late Fee", pmt("DateApplied"), pmt("LateFeeAmount"), pkg.nvBalance(0) - pkg.nvBalance(1) + pkg.nvTPFees(0) - pkg.nvTPFees(1) + pkg.nvInterest(0) - pkg.nvInterest(1) + pkg.nvLateFees(0) - pkg.nvLateFees(1), pkg)

            If pkg.bun Then

                pkg.bundle.AddRecord(pmt("LateFeeAmount"), pmt("DateApplied"), pkg.bundle.LateFees)

            End If

        Else

            pmt("LateFeeCharged") = False

            pmt("LateFeeAmount") = 0

        End If

    End Sub

    ''' <summary>
    ''' Late fee in force on feeDate, from the last LateFees record dated on or before it, else the
    ''' loan's own settings. A percent fee applies to the current regular payment in nvRegPmtDue(2),
    ''' or in Interest_Is_Amount_Due mode to unpaid interest floored at 0. E.g. 5% of 200 is 10.00.
    ''' </summary>
    Public Function GetLateFeeAmount(feeDate As Date, pkg As ComputePackage) As Double

        Dim lfee As Double = pkg.ln("LateFee"), pct As Boolean = pkg.ln("LateFeeIsPercent")
        Dim dueAmt As Double

        For x As Integer = 0 To UBound(pkg.LateFees)

            With CType(pkg.LateFees(x), LateFee)

                If .Item("EffectiveDate").Date <= feeDate.Date Then

                    lfee = .Item("Amount")

                    pct = .IsPercent

                End If

            End With

        Next

        dueAmt = pkg.nvRegPmtDue(2)

        If pkg.bIntOnlyMode = LoanModes.Interest_Is_Amount_Due Then

            dueAmt = Math.Max(pkg.nvInterest(0) - pkg.nvInterest(1), 0)

        End If

        Return ComputeLateFee2(dueAmt, lfee, pct)

    End Function

    ''' <summary>
    ''' Same lookup, but in Interest_Is_Amount_Due mode the base is the loan's RegularPayment field,
    ''' which ManageDueAmounts sets to the due added since its last snapshot.
    ''' </summary>
    Public Function GetLateFeeAmountForTemplateTag(feeDate As Date, pkg As ComputePackage) As Double

        Dim lfee As Double = pkg.ln("LateFee"), pct As Boolean = pkg.ln("LateFeeIsPercent")
        Dim dueAmt As Double

        For x As Integer = 0 To UBound(pkg.LateFees)

            With CType(pkg.LateFees(x), LateFee)

                If .Item("EffectiveDate").Date <= feeDate.Date Then

                    lfee = .Item("Amount")

                    pct = .IsPercent

                End If

            End With

        Next

        dueAmt = pkg.nvRegPmtDue(2)

        If pkg.bIntOnlyMode = LoanModes.Interest_Is_Amount_Due Then

            dueAmt = pkg.ln("RegularPayment")

        End If

        Return ComputeLateFee2(dueAmt, lfee, pct)

    End Function

    ''' <summary>
    ''' Date of cycle n counting dtFirst as cycle 1, for any start and frequency; unlike DueDate it
    ''' keeps the time of day. A frequency not listed returns the minimum date.
    ''' </summary>
    Private Function GetCycleDate(nvCycle As Integer, psFrequency As PaymentSchedules, dtFirst As Date) As Date

        Select Case psFrequency

            Case PaymentSchedules.Anually

                Return DateAdd(DateInterval.Year, nvCycle - 1, dtFirst)

            Case PaymentSchedules.Bimonthly

                Return DateAdd(DateInterval.Month, (nvCycle - 1) * 2, dtFirst)

            Case PaymentSchedules.Biweekly

                Return DateAdd(DateInterval.WeekOfYear, (nvCycle - 1) * 2, dtFirst)

            Case PaymentSchedules.Daily

                Return DateAdd(DateInterval.Day, nvCycle - 1, dtFirst)

            Case PaymentSchedules.Monthly

                Return DateAdd(DateInterval.Month, nvCycle - 1, dtFirst)

            Case PaymentSchedules.Quarterly

                Return DateAdd(DateInterval.Month, (nvCycle - 1) * 3, dtFirst)

            Case PaymentSchedules.Semiannually

                Return DateAdd(DateInterval.Month, (nvCycle - 1) * 6, dtFirst)

            Case PaymentSchedules.Semimonthly

                Return DateAdd(DateInterval.Day, ((nvCycle - 1) Mod 2) * 15,
                               DateAdd(DateInterval.Month, Math.Floor((nvCycle - 1) / 2), dtFirst))

            Case PaymentSchedules.Weekly

                Return DateAdd(DateInterval.WeekOfYear, nvCycle - 1, dtFirst)

        End Select

    End Function

    ''' <summary>
    ''' Number of the first due date on or after dtTarget. E.g. monthly from Jan 10 with a target of
    ''' Mar 1: 3, for Mar 10. The count has no limit at maturation.
    ''' </summary>
    Private Function GetCycleNumber(pkg As ComputePackage, dtTarget As Date) As Integer

        Dim nvCurrentCycle As Integer = 1

        Do While DueDate(nvCurrentCycle, pkg.ln) < dtTarget

            nvCurrentCycle += 1
        Loop

        Return nvCurrentCycle

    End Function

    ''' <summary>
    ''' Interval and count of one interest period for the schedule in use, as two Singles; the
    ''' caller casts the first back to DateInterval.
    ''' </summary>
    Private Function GetInterestSchedule(ln As Loan) As Single()

        Dim ResultArray(1) As Single
        Dim pf As PaymentSchedules

        If ln("CompoundWithPayment") Then

            pf = ln("PaymentFrequency")

        Else

            pf = ln("CompoundFrequency")

        End If

        Select Case pf

            Case PaymentSchedules.Anually

                ResultArray(0) = DateInterval.Year
                ResultArray(1) = 1

            Case PaymentSchedules.Bimonthly

                ResultArray(0) = DateInterval.Month
                ResultArray(1) = 2

            Case PaymentSchedules.Biweekly

                ResultArray(0) = DateInterval.WeekOfYear
                ResultArray(1) = 0.5

            Case PaymentSchedules.Daily

                ResultArray(0) = DateInterval.Day
                ResultArray(1) = 1

            Case PaymentSchedules.Monthly

                ResultArray(0) = DateInterval.Month
                ResultArray(1) = 1

            Case PaymentSchedules.Quarterly

                ResultArray(0) = DateInterval.Month
                ResultArray(1) = 3

            Case PaymentSchedules.Semiannually

                ResultArray(0) = DateInterval.Month
                ResultArray(1) = 6

            Case PaymentSchedules.Semimonthly

                ResultArray(0) = DateInterval.Month
                ResultArray(1) = 0.5

            Case PaymentSchedules.Weekly

                ResultArray(0) = DateInterval.WeekOfYear
                ResultArray(1) = 1

        End Select

        Return ResultArray

    End Function

    ''' <summary>
    ''' Compounding periods per payment period: periods per year of cf over those of pf, with
    ''' day-based schedules at 1/InterestModifier days per year. E.g. monthly cf and quarterly pf:
    ''' 12 / 4 = 3. An unlisted cf gives 0.
    ''' </summary>
    Public Function CompareFrequencies(cf As PaymentSchedules, pf As PaymentSchedules) As Double

        Dim nvBasis As Double = 0

        Select Case cf

            Case PaymentSchedules.Daily

                nvBasis = 1 / Config.InterestModifier

            Case PaymentSchedules.Weekly

                nvBasis = 1 / Config.InterestModifier / 7

            Case PaymentSchedules.Biweekly

                nvBasis = 1 / Config.InterestModifier / 14

            Case PaymentSchedules.Semimonthly

                nvBasis = 24

            Case PaymentSchedules.Monthly

                nvBasis = 12

            Case PaymentSchedules.Bimonthly

                nvBasis = 6

            Case PaymentSchedules.Quarterly

                nvBasis = 4

            Case PaymentSchedules.Semiannually

                nvBasis = 2

            Case PaymentSchedules.Anually

                nvBasis = 1

        End Select

        Select Case pf

            Case PaymentSchedules.Daily

                nvBasis *= Config.InterestModifier

            Case PaymentSchedules.Weekly

                nvBasis /= (1 / (Config.InterestModifier * 7))

            Case PaymentSchedules.Biweekly

                nvBasis /= (1 / (Config.InterestModifier * 14))

            Case PaymentSchedules.Semimonthly

                nvBasis /= 24

            Case PaymentSchedules.Monthly

                nvBasis /= 12

            Case PaymentSchedules.Bimonthly

                nvBasis /= 6

            Case PaymentSchedules.Quarterly

                nvBasis /= 4

            Case PaymentSchedules.Semiannually

                nvBasis /= 2

            Case PaymentSchedules.Anually

                nvBasis /= 1

        End Select

        Return nvBasis

    End Function

    ''' <summary>
    ''' Interest for one payment period: one compounding period's interest for annual rates, or rate
    ''' × principal for percent types, times CompareFrequencies. E.g. 12% annual on 1000 with
    ''' monthly compounding and quarterly payments: 10 × 3 = 30.00. A rate of 0 or below gives 0.
    ''' </summary>
    Public Function ComputeInterestOnlyPayment(nvRate As Double, nvPrincipal As Double, cf As PaymentSchedules, pf As PaymentSchedules, it As InterestTypes) As Double

        Dim nvPMT As Double = 0

        If nvRate > 0 Then

            Select Case it

                Case InterestTypes.Percent_of_Initial_Principal, InterestTypes.Percent_of_Outstanding_Principal

                    nvPMT = nvPrincipal * nvRate / 100

                Case InterestTypes.Annual_Rate

                    Select Case cf

                        Case PaymentSchedules.Daily

                            nvPMT = nvPrincipal * nvRate / 100 * Config.InterestModifier

                        Case PaymentSchedules.Weekly

                            nvPMT = nvPrincipal * nvRate / 100 * 7 * Config.InterestModifier

                        Case PaymentSchedules.Biweekly

                            nvPMT = nvPrincipal * nvRate / 100 * 14 * Config.InterestModifier

                        Case PaymentSchedules.Semimonthly

                            nvPMT = nvPrincipal * nvRate / 100 / 24

                        Case PaymentSchedules.Monthly

                            nvPMT = nvPrincipal * nvRate / 100 / 12

                        Case PaymentSchedules.Bimonthly

                            nvPMT = nvPrincipal * nvRate / 100 / 6

                        Case PaymentSchedules.Quarterly

                            nvPMT = nvPrincipal * nvRate / 100 / 4

                        Case PaymentSchedules.Semiannually

                            nvPMT = nvPrincipal * nvRate / 100 / 2

                        Case PaymentSchedules.Anually

                            nvPMT = nvPrincipal * nvRate / 100

                    End Select

            End Select

            nvPMT *= CompareFrequencies(cf, pf)

        Else

            nvPMT = 0

        End If

        Return Math.Round(nvPMT, Config.CurrencyPrecision)

    End Function

    ''' <summary>
    ''' Level payment over nvPaymentCount payments, rounded. Annual rates use the annuity formula at
    ''' the per-payment-period rate; Percent_of_Outstanding_Principal uses the rate itself per
    ''' period; Percent_of_Initial_Principal adds rate × CompareFrequencies × principal per payment
    ''' to an equal share of principal. A rate of 0 or below gives principal / count, and an
    ''' unlisted type returns −1.
    ''' </summary>
    Public Function ComputeRegularPayment(nvRate As Double, nvPrincipal As Double, nvPaymentCount As Integer, cs As PaymentSchedules, ps As PaymentSchedules, it As InterestTypes) As Double

        Dim nvCompoundedPrincipal As Double = nvPrincipal
        Dim driver As Double = nvRate / 100
        Dim stops As Integer = nvPaymentCount
        Dim nvPMT As Double = -1
        Dim divisor As Double

        If driver > 0 Then

            Dim splitter As Double = CompareFrequencies(cs, ps)
            Dim p As Double

            Select Case it

                Case InterestTypes.Annual_Rate

                    Select Case ps

                        Case PaymentSchedules.Daily

                            divisor = driver * Config.InterestModifier

                        Case PaymentSchedules.Weekly

                            divisor = driver * Config.InterestModifier * 7

                        Case PaymentSchedules.Biweekly

                            divisor = driver * Config.InterestModifier * 14

                        Case PaymentSchedules.Semimonthly

                            divisor = driver / 24

                        Case PaymentSchedules.Monthly

                            divisor = driver / 12

                        Case PaymentSchedules.Bimonthly

                            divisor = driver / 6

                        Case PaymentSchedules.Quarterly

                            divisor = driver / 4

                        Case PaymentSchedules.Semiannually

                            divisor = driver / 2

                        Case PaymentSchedules.Anually

                            divisor = driver

                    End Select

                    p = 1 + divisor

                    ' E.g. 1000 at 12% monthly over 12: divisor 0.01 and 1.01^12 ≈ 1.126825, so
                    ' 1000 × 1.126825 × 0.01 / 0.126825 ≈ 88.85.
                    nvPMT = (nvCompoundedPrincipal * p ^ stops * divisor) / (p ^ stops - 1)

                Case InterestTypes.Percent_of_Outstanding_Principal

                    divisor = driver

                    p = 1 + divisor

                    nvPMT = (nvCompoundedPrincipal * p ^ stops * divisor) / (p ^ stops - 1)

                Case InterestTypes.Percent_of_Initial_Principal

                    ' E.g. 1000 at 5% with splitter 1 over 10 payments: (500 + 1000) / 10 = 150.
                    nvPMT = (nvPrincipal * driver * splitter * stops + nvPrincipal) / stops

            End Select

        Else

            nvPMT = nvPrincipal / stops

        End If

        Return Math.Round(nvPMT, Config.CurrencyPrecision)

    End Function

    ''' <summary>
    ''' Percent of the given payment or a flat amount, rounded. E.g. 5% of 250 is 12.50.
    ''' </summary>
    Public Function ComputeLateFee2(nvRegularPayment As Double, nvLateFee As Double, bIsPercent As Boolean) As Double

        If bIsPercent Then

            Return Math.Round(nvRegularPayment * nvLateFee / 100, Config.CurrencyPrecision)

        Else

            Return Math.Round(nvLateFee, Config.CurrencyPrecision)

        End If

    End Function

    ''' <summary>
    ''' Prepayment penalty for one payment. bPart picks the partial-prepayment settings; otherwise
    ''' the full-payoff settings, whose allowance is everything owed and which add daily interest
    ''' from the period end to the applied date. The penalty applies while enabled, not expired, and
    ''' when the allowance exceeds the free percent of principal. A positive result is posted as
    ''' interest only with bApplyToLoan.
    ''' </summary>
    Private Function ComputePrepaymentPenalty(bPart As Boolean, bApplyToLoan As Boolean, nvCurrentPaid As Double, dtApplied As Date, pkg As ComputePackage) As Double

        Dim nvBal As Double = pkg.nvBalance(0) - pkg.nvBalance(1)
        ' Partial allowance: this year's payments beyond this year's regular amounts.
        Dim nvAvailablePrepayment As Double = pkg.nvPaidThisYear - pkg.nvRegularThisYear
        Dim nvCurrentBalance As Double = CurrentBalance(pkg)
        Dim nvPrepaymentAmount As Double = 0
        Dim nvInterest As Double = 0
        Dim pp_fields As Boolean
        Dim pp_type As PrepaymentPenaltyTypes
        Dim pp_expires As Date
        Dim pp_variable As Double
        Dim pp_percent As Double
        Dim tp As Loan = pkg.ln

        If bPart Then

            pp_fields = tp("PenaltyPartEnabled")
            pp_type = tp("PenaltyPartMethod")
            pp_expires = tp("PenaltyPartExpires")
            pp_variable = tp("PenaltyPartVariable")
            pp_percent = tp("PenaltyPartPercent")

        Else

            pp_fields = tp("PenaltyFullEnabled")
            pp_type = tp("PenaltyFullMethod")
            pp_expires = tp("PenaltyFullExpires")
            pp_variable = tp("PenaltyFullVariable")
            pp_percent = tp("PenaltyFullPercent")

            nvAvailablePrepayment = nvCurrentBalance

            ' Added below whether or not a penalty is enabled; negative when dtApplied is before
            ' pkg.dtLast.
            nvInterest = Config.InterestModifier * GetRate(dtApplied, pkg) * nvBal * DateDiff(DateInterval.Day, pkg.dtLast, dtApplied)

        End If

        If pp_fields And pp_expires >= dtApplied And
            pp_percent * tp("Principal") / 100 < nvAvailablePrepayment Then

            ' Penalized part: the payment, capped at the allowance above the free percent. E.g.
            ' principal 10000, free 20% (2000), allowance 3500, payment 2500: min(2500, 1500) =
            ' 1500.
            Dim pp_prepayment_amount As Double = (Math.Min(nvCurrentPaid, nvAvailablePrepayment - pp_percent * tp("Principal") / 100))

            Select Case pp_type 'Method

                Case PrepaymentPenaltyTypes.Fixed_Cash_Amount

                    nvPrepaymentAmount = pp_variable

                Case PrepaymentPenaltyTypes.Interest_for_X_Days

                    nvPrepaymentAmount = pp_variable * Config.InterestModifier * GetRate(dtApplied, pkg) * pp_prepayment_amount

                Case PrepaymentPenaltyTypes.Interest_for_X_Interest_Periods

                    nvPrepaymentAmount = pp_variable * GetPeriodicModifier(tp) *
                        GetRate(dtApplied, pkg) * pp_prepayment_amount

                Case PrepaymentPenaltyTypes.Percent_of_Outstanding_Principal

                    nvPrepaymentAmount = pp_variable * nvBal / 100

                Case PrepaymentPenaltyTypes.Percent_of_Excess_Payments

                    nvPrepaymentAmount = pp_variable * pp_prepayment_amount / 100

                ' Rule of 78s: total finance charge (payments × regular payment − principal) times
                ' the 78s fraction, less interest already assessed; the accrued daily interest is
                ' dropped.
                Case PrepaymentPenaltyTypes.Rule_of_78s

                    pp_prepayment_amount = tp("PaymentCount") * tp("RegularPayment")
                    pp_prepayment_amount -= tp("Principal")
                    pp_prepayment_amount *= Get78sFraction(tp("PaymentCount"), dtApplied, pkg)

                    nvPrepaymentAmount = pp_prepayment_amount - pkg.nvInterest(0)

                    nvInterest = 0D

            End Select

            ' Only a penalty posted to the loan uses up this year's excess. A preview call, such as
            ' the payoff figure in SetCurrentCycleValues, leaves nvPaidThisYear as it is.
            If bApplyToLoan Then pkg.nvPaidThisYear -= pp_prepayment_amount

        End If

        nvPrepaymentAmount += nvInterest

        nvPrepaymentAmount = Math.Round(nvPrepaymentAmount, Config.CurrencyPrecision)

        If nvPrepaymentAmount > 0 And bApplyToLoan Then

            pkg.nvInterest(0) += nvPrepaymentAmount

            Call AddTransaction("Prepayment/Payoff Charge", dtApplied, nvPrepaymentAmount, CurrentBalance(pkg), pkg)

        End If

        Return nvPrepaymentAmount

    End Function

    ''' <summary>
    ''' For each payoff date after the period end: balance plus a previewed full-payoff penalty,
    ''' less payments dated after pkg.dtLast, plus fees charged between the period end and the
    ''' payoff date. Each period rewrites the quote, so the last one ending before the date sets it.
    ''' </summary>
    Private Sub ProcessPayoff(dtFirst As Date, dtLast As Object, pkg As ComputePackage)

        If Not IsNothing(dtLast) Then

            Dim nvCurrentBalance As Double = CurrentBalance(pkg)

            If pkg.bPayoff Then

                For i As Integer = 0 To UBound(pkg.dtPayoff)

                    Dim ts As Date = pkg.dtPayoff(i).Date

                    If ts > dtLast Then

                        pkg.nvPayoff(i) = nvCurrentBalance + ComputePrepaymentPenalty(False, False, nvCurrentBalance, ts, pkg) - FuturePayments(pkg)

                        For q As Integer = 0 To pkg.AdditionalFees.Length - 1

                            Dim dChg As Date = pkg.AdditionalFees(q).Item("DateCharged")

                            dChg = dChg.Date

                            If dChg > dtLast And dChg <= ts Then pkg.nvPayoff(i) += pkg.AdditionalFees(q).Item("Amount")

                        Next

                    End If

                Next

            End If

        End If


    End Sub

    ''' <summary>
    ''' Payments dated after pkg.dtLast, by DateReceived for FlexiblePayment loans, leaving out
    ''' due-total adjustments and disbursals.
    ''' </summary>
    Private Function FuturePayments(pkg As ComputePackage) As Double

        Dim nvCurrentBalance As Double = 0

        For i As Integer = 0 To UBound(pkg.Payments)

            Dim dteFieldName As String = "DateApplied"
            If pkg.ln("LoanType") = LoanTypes.FlexiblePayment Then dteFieldName = "DateReceived"

            If pkg.Payments(i).Item(dteFieldName) > pkg.dtLast And
               pkg.Payments(i).Item("PrincipalOnly") <> PaymentTypes.Amount_Due_Adjustment And
               pkg.Payments(i).Item("PrincipalOnly") <> PaymentTypes.Principal_Disbursal_Or_Adjustment Then

                nvCurrentBalance += pkg.Payments(i)("Amount")

            End If

        Next

        Return nvCurrentBalance

    End Function

    ''' <summary>
    ''' Sum-of-digits fraction: the top k + 1 digits of 1..n over their total, k being the cycle
    ''' number of dtApplies. E.g. n 12 (total 78) and k 2: 12 + 11 + 10 = 33, so 33/78.
    ''' </summary>
    Private Function Get78sFraction(nvTotalPayments As Integer, dtApplies As Date, pkg As ComputePackage) As Single

        Dim nvPossibleBalance As Single = 0, nvPossibleBalanceSoFar As Single = 0

        For i As Integer = 1 To nvTotalPayments

            nvPossibleBalance += i

        Next

        For i As Integer = nvTotalPayments To nvTotalPayments - GetCycleNumber(pkg, dtApplies) Step -1

            nvPossibleBalanceSoFar += i

        Next

        Return nvPossibleBalanceSoFar / nvPossibleBalance

    End Function

    ''' <summary>
    ''' One payment cycle later, time dropped. Semimonthly adds a flat 15 days, unlike DueDate's
    ''' month-anchored pairs.
    ''' </summary>
    Public Function AddACycle(StartingDate As Date, ln As Loan) As Date

        Select Case CType(ln("PaymentFrequency"), PaymentSchedules)

            Case PaymentSchedules.Anually

                AddACycle = DateAdd(DateInterval.Year, 1, StartingDate)

            Case PaymentSchedules.Bimonthly

                AddACycle = DateAdd(DateInterval.Month, 2, StartingDate)

            Case PaymentSchedules.Biweekly

                AddACycle = DateAdd(DateInterval.WeekOfYear, 2, StartingDate)

            Case PaymentSchedules.Daily

                AddACycle = DateAdd(DateInterval.Day, 1, StartingDate)

            Case PaymentSchedules.Monthly

                AddACycle = DateAdd(DateInterval.Month, 1, StartingDate)

            Case PaymentSchedules.Quarterly

                AddACycle = DateAdd(DateInterval.Quarter, 1, StartingDate)

            Case PaymentSchedules.Semiannually

                AddACycle = DateAdd(DateInterval.Month, 6, StartingDate)

            Case PaymentSchedules.Semimonthly

                AddACycle = DateAdd(DateInterval.Day, 15, StartingDate)

            Case PaymentSchedules.Weekly

                AddACycle = DateAdd(DateInterval.WeekOfYear, 1, StartingDate)

        End Select

        AddACycle = AddACycle.Date

    End Function

    ''' <summary>
    ''' One payment cycle earlier, mirroring AddACycle, with semimonthly taking a flat 15 days off.
    ''' </summary>
    Public Function SubtractACycle(StartingDate As Date, ln As Loan) As Date

        Select Case CType(ln("PaymentFrequency"), PaymentSchedules)

            Case PaymentSchedules.Anually

                SubtractACycle = DateAdd(DateInterval.Year, -1, StartingDate)

            Case PaymentSchedules.Bimonthly

                SubtractACycle = DateAdd(DateInterval.Month, -2, StartingDate)

            Case PaymentSchedules.Biweekly

                SubtractACycle = DateAdd(DateInterval.WeekOfYear, -2, StartingDate)

            Case PaymentSchedules.Daily

                SubtractACycle = DateAdd(DateInterval.Day, -1, StartingDate)

            Case PaymentSchedules.Monthly

                SubtractACycle = DateAdd(DateInterval.Month, -1, StartingDate)

            Case PaymentSchedules.Quarterly

                SubtractACycle = DateAdd(DateInterval.Quarter, -1, StartingDate)

            Case PaymentSchedules.Semiannually

                SubtractACycle = DateAdd(DateInterval.Month, -6, StartingDate)

            Case PaymentSchedules.Semimonthly

                SubtractACycle = DateAdd(DateInterval.Day, -15, StartingDate)

            Case PaymentSchedules.Weekly

                SubtractACycle = DateAdd(DateInterval.WeekOfYear, -1, StartingDate)

        End Select

        SubtractACycle = SubtractACycle.Date

    End Function

#End Region

End Module
End Namespace
