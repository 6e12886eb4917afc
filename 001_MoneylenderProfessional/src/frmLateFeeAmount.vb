' Dialog for editing a single late fee: it has a fixed or percent type, an amount and an effective
' date. Assigning LateFee copies the fee into the radio buttons, the numeric box and the date
' picker. Reading LateFee writes the current control values back into that held fee object and
' returns it. The radio handler sets how many decimal places the amount box shows, depending on
' the fee type.
Imports Moneylender_Professional.MLP2

Public Class frmLateFeeAmount

    Private _loan As Loan
    Private pfl As Portfolio
    Private fee As LateFee

    Public Property Loan() As Loan
        Get
            Return Me._loan
        End Get
        Set(value As Loan)
            Me._loan = value
        End Set
    End Property

    Public Property Portfolio() As Portfolio
        Get
            Return pfl
        End Get
        Set(value As Portfolio)
            pfl = value
        End Set
    End Property

    Public WriteOnly Property MinDate() As DateTime
        Set(value As DateTime)
            dtApplies.MinDate = value
        End Set
    End Property

    Public Property LateFee() As LateFee
        Get
            ' The getter changes the stored fee object itself, so each read reflects whatever the
            ' controls show at that moment.
            fee.IsPercent = rbPercent.Checked
            fee("Amount") = nmAmount.Value
            fee("EffectiveDate") = dtApplies.Value
            Return fee
        End Get
        Set(value As LateFee)
            fee = value
            ' Setting Checked raises the shared CheckedChanged handler, so the decimal places
            ' follow the fee type before the amount is assigned.
            If fee.IsPercent Then
                rbFixed.Checked = False
                rbPercent.Checked = True
            Else
                rbFixed.Checked = True
                rbPercent.Checked = False
            End If
            ' Maximum is raised first because NumericUpDown rejects a Value above Maximum, and its
            ' default of 100 could be lower than a fixed amount.
            nmAmount.Maximum = Decimal.MaxValue
            nmAmount.Value = fee("Amount")
            dtApplies.Value = fee("EffectiveDate")

        End Set
    End Property

    ''' <summary>
    ''' Both radio buttons route here; a fixed fee shows currency precision and a percent fee shows
    ''' rate precision.
    ''' </summary>
    Private Sub rbPercent_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbFixed.CheckedChanged, rbPercent.CheckedChanged
        If rbFixed.Checked Then
            nmAmount.DecimalPlaces = Config.CurrencyPrecision
        Else
            nmAmount.DecimalPlaces = Config.RatePrecision
        End If
    End Sub

End Class
