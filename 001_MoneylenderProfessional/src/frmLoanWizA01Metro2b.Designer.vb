Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoanWizA01Metro2b
    Inherits frmLoanWizTemplate

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbAccountStatus As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbSpecialComment As System.Windows.Forms.ComboBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbAccountStatus = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbSpecialComment = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Name = "btnCancel"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(11, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(118, 22)
        Me.Label4.TabIndex = 108
        Me.Label4.Text = "Account Status:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbAccountStatus
        '
        Me.cmbAccountStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAccountStatus.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.cmbAccountStatus.Items.AddRange(New Object() {"Current or closed account (Moneylender will determine the best reporting code)", "05 - Account transferred to another office", "88 - Claim filed with government for insured portion of balance on defaulted loan", "89 - Dee received in lieu of foreclosure on a defaulted mortgage", "93 - Account assigned to internal collections", "94 - Foreclosure/credit grantor sold collateral to settle defaulted mortgage", "95 - Voluntary Surrender", "96 - Merchandise was repossessed, there may be a balance due", "97 - Unpaid balance reported as a losss by the credit grantor (charge-off)", "DA - Delete entire account (for reasons other than fraud)", "DF - Delete entire account due to confirmed fraud (fraud investigation completed)"})
        Me.cmbAccountStatus.Location = New System.Drawing.Point(11, 122)
        Me.cmbAccountStatus.Name = "cmbAccountStatus"
        Me.cmbAccountStatus.Size = New System.Drawing.Size(421, 22)
        Me.cmbAccountStatus.TabIndex = 107
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(422, 62)
        Me.Label2.TabIndex = 109
        Me.Label2.Text = "Additional settings to use with Metro2 reports.  If you set Account Status to ""C" & _
            "urrent or closed account"" moneylender will determine the status based on payment" & _
            " history and whether the loan is open, closed, or charged off."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(11, 172)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(132, 22)
        Me.Label1.TabIndex = 111
        Me.Label1.Text = "Special Comment:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSpecialComment
        '
        Me.cmbSpecialComment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpecialComment.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.cmbSpecialComment.Items.AddRange(New Object() {"Remove any previously reported Special Comment Code.", "B - Account payments managed by financial counseling program.", "C - Paid by Co-maker or Guarantor.", "H - Loan assumed by another party.", "I - Election of remedy.", "M - Account closed at credit grantor's request.", "O - Account transferred to another lender.", "S - Special handling. Contact credit grantor for additional information.", "V - Adjustment pending.", "AB - Debt being paid through insurance.", "AC - Paying under a partial payment agreement.", "AG - Simple interest loan.", "AH - Purchased by another lender.", "AI - Recalled to active military duty.", "AJ - Payroll deduction.", "AL - Student loan permanently assigned to government.", "AM - Account payments assured by wage garnishment.", "AN - Account acquired by FDIC/NCUA.", "AO - Voluntarily surrendered - then redeemed.", "AP - Credit Line suspended.", "AS - Account closed due to refinance.", "AT - Account closed due to transfer.", "AU - Account paid in full for less than the full balance.", "AV - First payment never received.", "AW - Affected by natural or declared disaster.", "AX - Account paid from collateral.", "AZ - Redeemed repossession.", "BA - Transferred to Recovery.", "BB - Full termination/status pending.", "BC - Full termination/obligation satisfied.", "BD - Full termination/balance owing.", "BE - Early termination/status pending.", "BF - Early termination/obligation satisfied.", "BG - Early termination/balance owing.", "BH - Early termination/insurance loss.", "BI - Involuntary repossession.", "BJ - Involuntary repossession/obligation satisfied.", "BK - Involuntary repossession/balance owing.", "BL - Credit card lost or stolen.", "BN - Paid by company which originally sold the merchandise.", "BO - Foreclosure proceedings started.", "BP - Paid through insurance.", "BS - Prepaid lease.", "BT - Principal deferred/Interest payment only.", "CH - Guaranteed/Insured", "CS - Used by Child Support Agencies only when reporting delinquent or collection accou" & _
                    "nts. (No actual comment displays.)"})
        Me.cmbSpecialComment.Location = New System.Drawing.Point(11, 194)
        Me.cmbSpecialComment.Name = "cmbSpecialComment"
        Me.cmbSpecialComment.Size = New System.Drawing.Size(421, 22)
        Me.cmbSpecialComment.TabIndex = 110
        '
        'frmLoanWizA01Metro2b
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbSpecialComment)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbAccountStatus)
        Me.Name = "frmLoanWizA01Metro2b"
        Me.Title = "Metro2 Reporting Information (Part 2)"
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.cmbAccountStatus, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.cmbSpecialComment, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
