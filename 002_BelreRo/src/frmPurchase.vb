''' <summary>
''' Collects a card number, security code and expiry month and year, and lets the inherited Next
''' control turn on only when all three pass their checks. Each input's change handler sets its own
''' flag and then calls ValidateForm, which combines the three flags into NextEnabled. The
''' Transaction setter stores the record it is given and shows its message, license count and
''' amounts. The getter writes the current card fields onto that stored record and returns it.
''' </summary>
Public Class frmPurchase
    Inherits BelreRo.frmWelcome

    Dim bCCNo As Boolean = False
    Dim bCode As Boolean = False
    Dim bDate As Boolean = False
    Dim trans As TWServer.TransactionData
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub frmPurchase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim n As Integer
        cmbYear.Items.Clear()
        ' Offers the current year plus the next 20 years, which is 21 entries.
        For n = 0 To 20
            cmbYear.Items.Add(CStr(Today.Year + n))
        Next
        cmbMonth.Items.Clear()
        cmbMonth.Items.Add("01 - January")
        cmbMonth.Items.Add("02 - February")
        cmbMonth.Items.Add("03 - March")
        cmbMonth.Items.Add("04 - April")
        cmbMonth.Items.Add("05 - May")
        cmbMonth.Items.Add("06 - June")
        cmbMonth.Items.Add("07 - July")
        cmbMonth.Items.Add("08 - August")
        cmbMonth.Items.Add("09 - September")
        cmbMonth.Items.Add("10 - October")
        cmbMonth.Items.Add("11 - November")
        cmbMonth.Items.Add("12 - December")
        ' Setting these indexes raises the date handler, so bDate is worked out here. Month 01 of
        ' the current year is never later than today, so bDate starts False.
        cmbYear.SelectedIndex = 0
        cmbMonth.SelectedIndex = 0
    End Sub

    Private Sub txtCCNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCCNo.TextChanged
        ' Needs at least 15 characters that IsNumeric accepts.
        If IsNumeric(txtCCNo.Text) And Len(txtCCNo.Text) > 14 Then
            bCCNo = True
        Else
            bCCNo = False
        End If
        ValidateForm()
    End Sub

    Private Sub ValidateForm()
        NextEnabled = bCCNo And bCode And bDate
    End Sub

    Private Sub txtCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCode.TextChanged
        If IsNumeric(txtCode.Text) And Len(txtCode.Text) >= 3 Then
            bCode = True
        Else
            bCode = False
        End If
        ValidateForm()
    End Sub


    Private Sub cmbMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbYear.SelectedIndexChanged, cmbMonth.SelectedIndexChanged
        If IsNumeric(Mid(cmbMonth.Text, 1, 2)) Then
            ' Compares the first day of the chosen month with today. The current month therefore
            ' fails, and only a later month passes.
            If CDate("#" & Mid(cmbMonth.Text, 1, 2) & "/01/" & cmbYear.Text & "#") > Today.Date Then
                bDate = True
            Else
                bDate = False
            End If
        Else
            bDate = False
        End If
        ValidateForm()
    End Sub

    Public Property Transaction() As TWServer.TransactionData
        Get
            trans.CardNumber = txtCCNo.Text
            ' Builds the two-digit month followed by the year text, for example "03" and then the
            ' year.
            trans.ExpirationDate = Mid(cmbMonth.Text, 1, 2) & cmbYear.Text
            trans.CardCode = txtCode.Text
            Return (trans)
        End Get
        Set(ByVal Value As TWServer.TransactionData)
            trans = Value
            lblMessage.Text = trans.ResponseReasonText
            txtLicenses.Text = CStr(trans.LicenseCount)
            txtPrice.Text = "US$" & FormatNumber(trans.Amount)
            txtTax.Text = "US$" & FormatNumber(trans.Tax)
            txtTotal.Text = "US$" & FormatNumber(trans.TotalCharge)
        End Set
    End Property


End Class
