''' <summary>
''' Last page of the payment import: maps the sheet's columns to the payment values and says how
''' rows find their loans. The choices are kept in the Config.IMPMT_* settings, which
''' Wizards.ImportPayments reads. Finish imports, Back goes back to the choice of sheet.
''' </summary>
Public Class frmImportPayment3

    Private pfl As MLP2.Portfolio
    Private tbl As DataTable

    Public Property Portfolio() As MLP2.Portfolio
        Get
            Return pfl
        End Get
        Set(ByVal Value As MLP2.Portfolio)
            pfl = Value
        End Set
    End Property

    Public Property table() As DataTable
        Get
            Return tbl
        End Get
        Set(ByVal Value As DataTable)
            tbl = Value
        End Set
    End Property

    ''' <summary>
    ''' cmbApplied starts with the three computed choices, stored as -1, -2 and -3; its columns
    ''' follow. cmbNotes and cmbMap2 start with "(None)", stored as -1.
    ''' </summary>
    Private Sub frmImportPayment3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim nvApplied As Integer = MLP2.Config.IMPMT_Applied

        chkHeaders.Checked = MLP2.Config.IMPMT_Headers
        ' Choosing the mode fills the lists through its handler.
        cmbMapping.SelectedIndex = Math.Max(0, cmbMapping.Items.IndexOf(MLP2.Config.IMPMT_Mapping))
        If cmbMapping.SelectedIndex = 2 Then
            SelectIndex(cmbMap1, cmbMap1.Items.IndexOf(MLP2.Config.IMPMT_Map1))
        Else
            SelectIndex(cmbMap1, Val(MLP2.Config.IMPMT_Map1))
        End If
        SelectIndex(cmbMap2, MLP2.Config.IMPMT_Map2 + 1)
        SelectIndex(cmbAmount, MLP2.Config.IMPMT_Amount)
        SelectIndex(cmbReceived, MLP2.Config.IMPMT_Recieved)
        SelectIndex(cmbApplied, If(nvApplied < 0, -nvApplied - 1, nvApplied + 3))
        SelectIndex(cmbNotes, MLP2.Config.IMPMT_Notes + 1)
        VerifyDialog()
    End Sub

    ''' <summary>An index the list does not have, e.g. a column of another sheet, is skipped.</summary>
    Private Sub SelectIndex(ByVal cmb As ComboBox, ByVal nvIndex As Integer)
        If nvIndex >= 0 And nvIndex < cmb.Items.Count Then cmb.SelectedIndex = nvIndex
    End Sub

    ''' <summary>
    ''' Fills the lists with the sheet's columns, named by the header row or, without one, by
    ''' number and first value, e.g. "Col3 (125.00)". Choices already made are kept.
    ''' </summary>
    Private Sub LoadColumns()
        If IsNothing(tbl) Then Exit Sub
        Dim svCols(tbl.Columns.Count - 1) As String
        For i As Integer = 0 To tbl.Columns.Count - 1
            If tbl.Rows.Count = 0 Then
                svCols(i) = "Col" & (i + 1).ToString
            ElseIf chkHeaders.Checked Then
                svCols(i) = tbl.Rows(0)(i).ToString
            Else
                svCols(i) = "Col" & (i + 1).ToString & " (" & tbl.Rows(0)(i).ToString & ")"
            End If
        Next
        FillList(cmbAmount, New String() {}, svCols)
        FillList(cmbReceived, New String() {}, svCols)
        FillList(cmbApplied, New String() {"Same as the date received", "Due date matching the date received", "Next due date in turn"}, svCols)
        FillList(cmbNotes, New String() {"(None)"}, svCols)
        FillList(cmbMap2, New String() {"(None)"}, svCols)
        If cmbMapping.SelectedIndex = 2 Then
            ' Choose Loan... sends every row to one loan, picked here by account number.
            Dim vln() As MLP2.LoanObject = pfl.SortRecords(MLP2.MLP2ObjectTypes.Loan)
            Dim svAccounts(UBound(vln)) As String
            For i As Integer = 0 To UBound(vln)
                svAccounts(i) = CStr(vln(i)("AccountNumber"))
            Next
            FillList(cmbMap1, New String() {}, svAccounts)
        Else
            FillList(cmbMap1, New String() {}, svCols)
        End If
    End Sub

    Private Sub FillList(ByVal cmb As ComboBox, ByVal svFirst() As String, ByVal svItems() As String)
        Dim nvIndex As Integer = cmb.SelectedIndex
        cmb.BeginUpdate()
        cmb.Items.Clear()
        cmb.Items.AddRange(svFirst)
        cmb.Items.AddRange(svItems)
        If nvIndex < cmb.Items.Count Then cmb.SelectedIndex = nvIndex
        cmb.EndUpdate()
    End Sub

    Private Sub chkHeaders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHeaders.CheckedChanged
        LoadColumns()
    End Sub

    ''' <summary>
    ''' The first list holds an account number column, a last name column or a loan, by mode, so
    ''' its choice is cleared when the mode changes. Only the name mode uses the second list.
    ''' </summary>
    Private Sub cmbMapping_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMapping.SelectedIndexChanged
        lblMap1.Text = New String() {"Account number column:", "Last name column:", "Loan:"}(Math.Max(0, cmbMapping.SelectedIndex))
        cmbMap2.Enabled = (cmbMapping.SelectedIndex = 1)
        cmbMap1.SelectedIndex = -1
        LoadColumns()
        VerifyDialog()
    End Sub

    Private Sub Choice_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMap1.SelectedIndexChanged, cmbAmount.SelectedIndexChanged, cmbReceived.SelectedIndexChanged, cmbApplied.SelectedIndexChanged
        VerifyDialog()
    End Sub

    ''' <summary>Finish needs the loan key, the amount, the date received and the date applied.</summary>
    Protected Overrides Sub VerifyDialog()
        Dim bReady As Boolean = cmbMap1.SelectedIndex >= 0 And cmbAmount.SelectedIndex >= 0 And cmbReceived.SelectedIndex >= 0 And cmbApplied.SelectedIndex >= 0
        EnableFinish = If(bReady, ButtonEnableStates.Enabled, ButtonEnableStates.Disabled)
    End Sub

    Protected Overrides Sub WriteData()
        MLP2.Config.IMPMT_Headers = chkHeaders.Checked
        MLP2.Config.IMPMT_Mapping = cmbMapping.Text
        If cmbMapping.SelectedIndex = 2 Then
            MLP2.Config.IMPMT_Map1 = cmbMap1.Text
        Else
            MLP2.Config.IMPMT_Map1 = CStr(cmbMap1.SelectedIndex)
        End If
        MLP2.Config.IMPMT_Map2 = Math.Max(0, cmbMap2.SelectedIndex) - 1
        MLP2.Config.IMPMT_Amount = cmbAmount.SelectedIndex
        MLP2.Config.IMPMT_Recieved = cmbReceived.SelectedIndex
        MLP2.Config.IMPMT_Applied = If(cmbApplied.SelectedIndex < 3, -(cmbApplied.SelectedIndex + 1), cmbApplied.SelectedIndex - 3)
        MLP2.Config.IMPMT_Notes = Math.Max(0, cmbNotes.SelectedIndex) - 1
    End Sub

End Class
