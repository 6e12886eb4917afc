''' <summary>
''' Last step of the lender wizard, shown only when Metro2 is enabled: the numbers that identify
''' the lender to the credit bureaus. Every field may be left blank.
''' </summary>
Public Class frmLenderWiz6Metro2IDs
    Inherits frmLenderWizTemplate

    Protected Overrides Sub WriteData()
        lndr("M2IDNumber") = txtM2IDNumber.Text
        lndr("M2OldIDNumber") = txtM2OldIDNumber.Text
        lndr("M2CycleCode") = txtM2CycleCode.Text
        lndr("InnovisID") = txtInnovisID.Text
        lndr("EquifaxID") = txtEquifaxID.Text
        lndr("ExperianID") = txtExperianID.Text
        lndr("TransUnionID") = txtTransUnionID.Text
    End Sub

    Private Sub frmLenderWiz6Metro2IDs_Lender_Set() Handles Me.Lender_Set
        txtM2IDNumber.Text = CStr(lndr("M2IDNumber"))
        txtM2OldIDNumber.Text = CStr(lndr("M2OldIDNumber"))
        txtM2CycleCode.Text = CStr(lndr("M2CycleCode"))
        txtInnovisID.Text = CStr(lndr("InnovisID"))
        txtEquifaxID.Text = CStr(lndr("EquifaxID"))
        txtExperianID.Text = CStr(lndr("ExperianID"))
        txtTransUnionID.Text = CStr(lndr("TransUnionID"))
    End Sub

    Private Sub SelectAllOnFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtM2IDNumber.Enter, txtM2OldIDNumber.Enter, _
            txtM2CycleCode.Enter, txtInnovisID.Enter, txtEquifaxID.Enter, txtExperianID.Enter, txtTransUnionID.Enter
        sender.SelectionStart = 0
        sender.SelectionLength = Len(sender.Text)
    End Sub
End Class
