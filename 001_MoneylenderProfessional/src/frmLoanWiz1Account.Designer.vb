<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoanWiz1Account
    Inherits frmLoanWizTemplate

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents lblAccountNumber As System.Windows.Forms.Label
    Friend WithEvents txtAccountNumber As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMsg = New System.Windows.Forms.Label
        Me.lblAccountNumber = New System.Windows.Forms.Label
        Me.txtAccountNumber = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'lblMsg
        '
        Me.lblMsg.Location = New System.Drawing.Point(16, 66)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(411, 45)
        Me.lblMsg.TabIndex = 0
        Me.lblMsg.Text = "Please enter the account number that identifies this loan."
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblAccountNumber
        '
        Me.lblAccountNumber.Location = New System.Drawing.Point(40, 125)
        Me.lblAccountNumber.Name = "lblAccountNumber"
        Me.lblAccountNumber.Size = New System.Drawing.Size(135, 22)
        Me.lblAccountNumber.TabIndex = 1
        Me.lblAccountNumber.Text = "&Account Number:"
        Me.lblAccountNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAccountNumber
        '
        Me.txtAccountNumber.Location = New System.Drawing.Point(180, 125)
        Me.txtAccountNumber.MaxLength = 50
        Me.txtAccountNumber.Name = "txtAccountNumber"
        Me.txtAccountNumber.Size = New System.Drawing.Size(200, 22)
        Me.txtAccountNumber.TabIndex = 2
        '
        'frmLoanWiz1Account
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.lblAccountNumber)
        Me.Controls.Add(Me.txtAccountNumber)
        Me.EnableBack = False
        Me.EnableFinish = ButtonEnableStates.Hidden
        Me.EnableNext = ButtonEnableStates.Disabled
        Me.Name = "frmLoanWiz1Account"
        Me.Title = "Account Number"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
