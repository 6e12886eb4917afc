' Splits a loan payment, a bare amount, or a lender total among the lenders associated with a loan
' on a given date. Each of the three functions returns one LenderShare per association active on
' that date, plus one extra share for a default lender when the associations' percentages total
' less than 100. All three use the same steps: keep associations inside an inclusive date window,
' scale each money field by PercentInterest, round to the configured currency precision, and give
' the default lender whatever percentage is left.
Partial Public Module Reporting

    ''' <summary>
    ''' Reads the payment's Amount, Balance, ThirdParty, Interest, FeesRepaid and Principal fields,
    ''' with ThirdParty going to Fees and FeesRepaid to LateFees; the payment date comes from the
    ''' field named by svDateField.
    ''' </summary>
    Private Function ConvertToShares(la() As MLP2.LoanObject, pmt As MLP2.Payment, nvDefaultLenderID As Long) As LenderShare()
        ' Starts empty so UBound returns -1 and the first share lands at index 0; each match grows
        ' the array by one with ReDim Preserve, which keeps the shares already added.
        Dim lsa() As LenderShare = {}
        Dim dblPercent, dblAccountedPercent As Double
        Dim dblAccountedAmt As Double
        Dim lindex As Integer
        Dim i As Integer
        Dim percent As Double

        dblAccountedPercent = 0
        dblAccountedAmt = 0
        ' An empty association array gives UBound -1, so the loop is skipped and the default
        ' lender later receives 100 percent.
        For i = 0 To UBound(la)
            ' Both date bounds are inclusive, so an association that starts or ends on the payment
            ' date still counts.
            If la(i)("AssociatedDate") <= pmt(svDateField) And la(i)("DissociatedDate") >= pmt(svDateField) Then
                percent = CDbl(la(i)("PercentInterest"))
                dblAccountedPercent += percent
                lindex = UBound(lsa) + 1
                ReDim Preserve lsa(lindex)
                lsa(lindex) = New LenderShare
                lsa(lindex).Amount = Math.Round((pmt("Amount") * percent) / 100, MLP2.Config.CurrencyPrecision)
                ' Rounded amounts are summed, not raw ones, so the remainder given to the default
                ' lender absorbs every rounding difference in Amount.
                dblAccountedAmt += lsa(lindex).Amount
                lsa(lindex).Balance = Math.Round((pmt("Balance") * percent) / 100, MLP2.Config.CurrencyPrecision)
                lsa(lindex).Fees = Math.Round((pmt("ThirdParty") * percent) / 100, MLP2.Config.CurrencyPrecision)
                lsa(lindex).Interest = Math.Round((pmt("Interest") * percent) / 100, MLP2.Config.CurrencyPrecision)
                lsa(lindex).LateFees = Math.Round((pmt("FeesRepaid") * percent) / 100, MLP2.Config.CurrencyPrecision)
                lsa(lindex).Principal = Math.Round((pmt("Principal") * percent) / 100, MLP2.Config.CurrencyPrecision)
                lsa(lindex).ID = la(i)("LenderID")
            End If
        Next

        ' No extra share is added once the percentages reach or pass 100. Example: Amount 100.00
        ' with two associations at 33.333 percent each gives 33.33 twice and 66.666 percent
        ' accounted, so the default lender gets 33.334 percent and an Amount of 100 - 66.66 =
        ' 33.34.
        If dblAccountedPercent < 100 Then
            dblPercent = 100 - dblAccountedPercent

            lindex = UBound(lsa) + 1
            ReDim Preserve lsa(lindex)
            lsa(lindex) = New LenderShare

            ' Amount is an unrounded remainder, so the shares' Amounts total exactly the payment
            ' Amount; the other fields use the leftover percentage and are rounded separately, so
            ' their totals can differ from the source by rounding.
            lsa(lindex).Amount = pmt("Amount") - dblAccountedAmt
            lsa(lindex).Balance = Math.Round((pmt("Balance") * dblPercent) / 100, MLP2.Config.CurrencyPrecision)
            lsa(lindex).Fees = Math.Round((pmt("ThirdParty") * dblPercent) / 100, MLP2.Config.CurrencyPrecision)
            lsa(lindex).Interest = Math.Round((pmt("Interest") * dblPercent) / 100, MLP2.Config.CurrencyPrecision)
            lsa(lindex).LateFees = Math.Round((pmt("FeesRepaid") * dblPercent) / 100, MLP2.Config.CurrencyPrecision)
            lsa(lindex).Principal = Math.Round((pmt("Principal") * dblPercent) / 100, MLP2.Config.CurrencyPrecision)

            lsa(lindex).ID = nvDefaultLenderID
        End If

        Return lsa
    End Function

    ''' <summary>
    ''' Applies the same split to a single figure: each money field of a share is the same
    ''' percentage of nvAmt, and dtPaid takes the place of the payment date in the date window.
    ''' </summary>
    Private Function ConvertAmountToShares(la() As MLP2.LoanObject, nvAmt As Double, nvDefaultLenderID As Long, dtPaid As Date) As LenderShare()
        Dim lsa() As LenderShare = {}
        Dim dblPercent, dblAccountedPercent As Double
        Dim dblAccountedAmt As Double
        Dim lindex As Integer
        Dim i As Integer
        Dim percent As Double

        dblAccountedPercent = 0
        dblAccountedAmt = 0
        For i = 0 To UBound(la)
            If la(i)("AssociatedDate") <= dtPaid And la(i)("DissociatedDate") >= dtPaid Then
                percent = CDbl(la(i)("PercentInterest"))
                dblAccountedPercent += percent
                lindex = UBound(lsa) + 1
                ReDim Preserve lsa(lindex)
                lsa(lindex) = New LenderShare
                lsa(lindex).Amount = Math.Round((nvAmt * percent) / 100, MLP2.Config.CurrencyPrecision)
                dblAccountedAmt += lsa(lindex).Amount
                lsa(lindex).Balance = Math.Round((nvAmt * percent) / 100, MLP2.Config.CurrencyPrecision)
                lsa(lindex).Fees = Math.Round((nvAmt * percent) / 100, MLP2.Config.CurrencyPrecision)
                lsa(lindex).Interest = Math.Round((nvAmt * percent) / 100, MLP2.Config.CurrencyPrecision)
                lsa(lindex).LateFees = Math.Round((nvAmt * percent) / 100, MLP2.Config.CurrencyPrecision)
                lsa(lindex).Principal = Math.Round((nvAmt * percent) / 100, MLP2.Config.CurrencyPrecision)
                lsa(lindex).ID = la(i)("LenderID")
            End If
        Next

        If dblAccountedPercent < 100 Then
            dblPercent = 100 - dblAccountedPercent

            lindex = UBound(lsa) + 1
            ReDim Preserve lsa(lindex)
            lsa(lindex) = New LenderShare

            ' The default lender's Amount is nvAmt minus the rounded shares already assigned,
            ' which makes the Amounts add up to nvAmt.
            lsa(lindex).Amount = nvAmt - dblAccountedAmt
            lsa(lindex).Balance = Math.Round((nvAmt * dblPercent) / 100, MLP2.Config.CurrencyPrecision)
            lsa(lindex).Fees = Math.Round((nvAmt * dblPercent) / 100, MLP2.Config.CurrencyPrecision)
            lsa(lindex).Interest = Math.Round((nvAmt * dblPercent) / 100, MLP2.Config.CurrencyPrecision)
            lsa(lindex).LateFees = Math.Round((nvAmt * dblPercent) / 100, MLP2.Config.CurrencyPrecision)
            lsa(lindex).Principal = Math.Round((nvAmt * dblPercent) / 100, MLP2.Config.CurrencyPrecision)

            lsa(lindex).ID = nvDefaultLenderID
        End If

        Return lsa
    End Function

    ''' <summary>
    ''' Splits a LenderTotal, mapping TotalPaid to Amount and the like-named totals to the other
    ''' fields, and also copies each association's discount percentage into DiscountRatio.
    ''' </summary>
    Private Function ConvertLTToShares(la() As MLP2.LoanObject, lt As LenderTotal, nvDefaultLenderID As Long, dtPaid As Date) As LenderShare()
        Dim lsa() As LenderShare = {}
        Dim dblPercent, dblAccountedPercent As Double
        Dim dblAccountedAmt As Double
        Dim lindex As Integer
        Dim i As Integer
        Dim percent As Double

        dblAccountedPercent = 0
        dblAccountedAmt = 0
        For i = 0 To UBound(la)
            If la(i)("AssociatedDate") <= dtPaid And la(i)("DissociatedDate") >= dtPaid Then
                percent = CDbl(la(i)("PercentInterest"))
                dblAccountedPercent += percent
                lindex = UBound(lsa) + 1
                ReDim Preserve lsa(lindex)
                lsa(lindex) = New LenderShare
                lsa(lindex).Amount = Math.Round((lt.TotalPaid * percent) / 100, MLP2.Config.CurrencyPrecision)
                dblAccountedAmt += lsa(lindex).Amount
                lsa(lindex).Balance = Math.Round((lt.Balance * percent) / 100, MLP2.Config.CurrencyPrecision)
                lsa(lindex).Fees = Math.Round((lt.Fees * percent) / 100, MLP2.Config.CurrencyPrecision)
                lsa(lindex).Interest = Math.Round((lt.Interest * percent) / 100, MLP2.Config.CurrencyPrecision)
                lsa(lindex).LateFees = Math.Round((lt.LateFees * percent) / 100, MLP2.Config.CurrencyPrecision)
                lsa(lindex).Principal = Math.Round((lt.Principal * percent) / 100, MLP2.Config.CurrencyPrecision)
                ' This conversion requires each matching element of la to be convertible to
                ' MLP2.LenderAssociation2.
                lsa(lindex).DiscountRatio = CType(la(i), MLP2.LenderAssociation2).DiscountPercent
                lsa(lindex).ID = la(i)("LenderID")
            End If
        Next

        If dblAccountedPercent < 100 Then
            dblPercent = 100 - dblAccountedPercent

            lindex = UBound(lsa) + 1
            ReDim Preserve lsa(lindex)
            lsa(lindex) = New LenderShare

            ' The default share's DiscountRatio is not set here; its Amount is lt.TotalPaid minus
            ' the rounded shares already assigned.
            lsa(lindex).Amount = lt.TotalPaid - dblAccountedAmt
            lsa(lindex).Balance = Math.Round((lt.Balance * dblPercent) / 100, MLP2.Config.CurrencyPrecision)
            lsa(lindex).Fees = Math.Round((lt.Fees * dblPercent) / 100, MLP2.Config.CurrencyPrecision)
            lsa(lindex).Interest = Math.Round((lt.Interest * dblPercent) / 100, MLP2.Config.CurrencyPrecision)
            lsa(lindex).LateFees = Math.Round((lt.LateFees * dblPercent) / 100, MLP2.Config.CurrencyPrecision)
            lsa(lindex).Principal = Math.Round((lt.Principal * dblPercent) / 100, MLP2.Config.CurrencyPrecision)

            lsa(lindex).ID = nvDefaultLenderID
        End If

        Return lsa
    End Function

End Module
