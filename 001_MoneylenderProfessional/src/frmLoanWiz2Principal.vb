''' <summary>
''' Step 2 of the loan wizard: the principal and the initial interest rate. The rate is the
''' loan's InitialRate field, in percent; later rate changes are separate Rate records.
''' </summary>
Public Class frmLoanWiz2Principal
    Inherits frmLoanWizTemplate

    Public WriteOnly Property CurrencyCharacter() As String
        Set(ByVal Value As String)
            lblPrincipal.Text = "&Principal (" & Value & "):"
        End Set
    End Property

    Public WriteOnly Property CurrencyPrecision() As Integer
        Set(ByVal Value As Integer)
            nmPrincipal.DecimalPlaces = Value
        End Set
    End Property

    Public WriteOnly Property RatePrecision() As Integer
        Set(ByVal Value As Integer)
            nmRate.DecimalPlaces = Value
        End Set
    End Property

    Private Sub frmLoanWiz2Principal_Loan_Set() Handles Me.Loan_Set
        ' Negative stored values show as 0; a new loan with Principal 0 leaves Next disabled until
        ' a positive amount is entered.
        nmPrincipal.Value = Math.Max(CDec(ln("Principal")), 0)
        nmRate.Value = Math.Max(CDec(ln("InitialRate")), 0)
    End Sub

    ''' <summary>
    ''' Leave also rechecks, because text typed into a NumericUpDown reaches Value only once the
    ''' control commits it.
    ''' </summary>
    Private Sub nmPrincipal_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nmPrincipal.ValueChanged, nmPrincipal.Leave
        VerifyDialog()
    End Sub

    Private Sub nmPrincipal_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles nmPrincipal.KeyUp
        ' And binds tighter than Or, so this tests two ranges: digits 1 to 9 on the main row or
        ' the keypad. Any such key makes the typed amount nonzero, so Next is enabled before Value
        ' catches up.
        If e.KeyCode >= Keys.D1 And e.KeyCode <= Keys.D9 Or e.KeyCode >= Keys.NumPad1 And e.KeyCode <= Keys.NumPad9 Then
            EnableNext = ButtonEnableStates.Enabled
        End If
    End Sub

    Protected Overrides Sub VerifyDialog()
        ' Only the principal is checked; a rate of 0 is accepted.
        If nmPrincipal.Value > 0 Then
            EnableNext = ButtonEnableStates.Enabled
        Else
            EnableNext = ButtonEnableStates.Disabled
        End If
    End Sub

    Protected Overrides Sub WriteData()
        ln("Principal") = nmPrincipal.Value
        ln("InitialRate") = nmRate.Value
    End Sub

    Private Sub SelectAllOnFocusNM(ByVal sender As Object, ByVal e As System.EventArgs) Handles nmPrincipal.Enter, nmRate.Enter
        ' sender is Object, so Select and Text are late-bound; selecting everything lets typing
        ' replace the whole value.
        sender.Select(0, Len(sender.Text))
    End Sub
End Class
