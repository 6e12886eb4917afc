''' <summary>
''' Step 3 of the lender wizard: where the lender is located. Every field may be left blank.
''' </summary>
Public Class frmLenderWiz3PhysAddr
    Inherits frmLenderWizTemplate

    ''' <summary>
    ''' Copies every box, blank ones included, into the lender's physical address fields, so
    ''' clearing a box stores an empty value.
    ''' </summary>
    Protected Overrides Sub WriteData()
        lndr("PhysicalAddress") = txtAddress.Text
        lndr("PhysicalAddress2") = txtAddress2.Text
        lndr("PhysicalCity") = txtCity.Text
        lndr("PhysicalState") = txtState.Text
        lndr("PhysicalCountry") = txtCountry.Text
        lndr("PhysicalPostalCode") = txtPostalCode.Text
    End Sub

    ''' <summary>
    ''' Runs when Lender is set, before the base class verifies the page, loading the lender's
    ''' stored address into the boxes.
    ''' </summary>
    Private Sub frmLenderWiz3PhysAddr_Lender_Set() Handles Me.Lender_Set
        txtAddress.Text = CStr(lndr("PhysicalAddress"))
        txtAddress2.Text = CStr(lndr("PhysicalAddress2"))
        txtCity.Text = CStr(lndr("PhysicalCity"))
        txtState.Text = CStr(lndr("PhysicalState"))
        txtCountry.Text = CStr(lndr("PhysicalCountry"))
        txtPostalCode.Text = CStr(lndr("PhysicalPostalCode"))
    End Sub

    ''' <summary>
    ''' Selects all text on entry so typing replaces the old value; sender is late-bound, so each
    ''' handled box needs these members.
    ''' </summary>
    Private Sub SelectAllOnFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress.Enter, txtAddress2.Enter, txtCity.Enter, txtState.Enter, txtCountry.Enter, txtPostalCode.Enter
        sender.SelectionStart = 0
        sender.SelectionLength = Len(sender.Text)
    End Sub
End Class
