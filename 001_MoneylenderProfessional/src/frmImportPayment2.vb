''' <summary>
''' Second page of the payment import: lists the sheets read from the workbook so the user picks
''' the one holding the payments. Table is the chosen sheet's index in conn.Tables.
''' </summary>
Public Class frmImportPayment2

    Private dsConn As DataSet

    Public Sub New(ByVal pfl As MLP2.Portfolio)
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Setting the workbook lists its sheets, each with its row count, and selects the first.
    ''' </summary>
    Public Property conn() As DataSet
        Get
            Return dsConn
        End Get
        Set(ByVal Value As DataSet)
            dsConn = Value
            lstSheets.BeginUpdate()
            lstSheets.Items.Clear()
            For i As Integer = 0 To dsConn.Tables.Count - 1
                lstSheets.Items.Add(dsConn.Tables(i).TableName & " (" & dsConn.Tables(i).Rows.Count & " rows)")
            Next
            lstSheets.EndUpdate()
            If lstSheets.Items.Count > 0 Then lstSheets.SelectedIndex = 0
            VerifyDialog()
        End Set
    End Property

    ''' <summary>-1 when no sheet is chosen; Next stays disabled until one is.</summary>
    Public ReadOnly Property Table() As Integer
        Get
            Return lstSheets.SelectedIndex
        End Get
    End Property

    Protected Overrides Sub VerifyDialog()
        EnableNext = If(lstSheets.SelectedIndex >= 0, ButtonEnableStates.Enabled, ButtonEnableStates.Disabled)
    End Sub

    Private Sub lstSheets_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSheets.SelectedIndexChanged
        VerifyDialog()
    End Sub

End Class
