<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoanWiz4Type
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
    Friend WithEvents rbFixedTerm As System.Windows.Forms.RadioButton
    Friend WithEvents rbFixedSchedule As System.Windows.Forms.RadioButton
    Friend WithEvents rbVariable As System.Windows.Forms.RadioButton
    Friend WithEvents rbFlexible As System.Windows.Forms.RadioButton
    Friend WithEvents rbUpFront As System.Windows.Forms.RadioButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMsg = New System.Windows.Forms.Label
        Me.rbFixedTerm = New System.Windows.Forms.RadioButton
        Me.rbFixedSchedule = New System.Windows.Forms.RadioButton
        Me.rbVariable = New System.Windows.Forms.RadioButton
        Me.rbFlexible = New System.Windows.Forms.RadioButton
        Me.rbUpFront = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'lblMsg
        '
        Me.lblMsg.Location = New System.Drawing.Point(16, 66)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(411, 30)
        Me.lblMsg.TabIndex = 0
        Me.lblMsg.Text = "How is this loan structured?"
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'rbFixedTerm
        '
        Me.rbFixedTerm.Location = New System.Drawing.Point(40, 105)
        Me.rbFixedTerm.Name = "rbFixedTerm"
        Me.rbFixedTerm.Size = New System.Drawing.Size(380, 22)
        Me.rbFixedTerm.TabIndex = 1
        Me.rbFixedTerm.Tag = MLP2.LoanTypes.Fixed_Term
        Me.rbFixedTerm.Text = "Fixed &Term"
        '
        'rbFixedSchedule
        '
        Me.rbFixedSchedule.Location = New System.Drawing.Point(40, 133)
        Me.rbFixedSchedule.Name = "rbFixedSchedule"
        Me.rbFixedSchedule.Size = New System.Drawing.Size(380, 22)
        Me.rbFixedSchedule.TabIndex = 2
        Me.rbFixedSchedule.Tag = MLP2.LoanTypes.Fixed_Schedule
        Me.rbFixedSchedule.Text = "Fixed &Schedule"
        '
        'rbVariable
        '
        Me.rbVariable.Location = New System.Drawing.Point(40, 161)
        Me.rbVariable.Name = "rbVariable"
        Me.rbVariable.Size = New System.Drawing.Size(380, 22)
        Me.rbVariable.TabIndex = 3
        Me.rbVariable.Tag = MLP2.LoanTypes.Variable
        Me.rbVariable.Text = "&Variable"
        '
        'rbFlexible
        '
        Me.rbFlexible.Location = New System.Drawing.Point(40, 189)
        Me.rbFlexible.Name = "rbFlexible"
        Me.rbFlexible.Size = New System.Drawing.Size(380, 22)
        Me.rbFlexible.TabIndex = 4
        Me.rbFlexible.Tag = MLP2.LoanTypes.FlexiblePayment
        Me.rbFlexible.Text = "F&lexible Payment"
        '
        'rbUpFront
        '
        Me.rbUpFront.Location = New System.Drawing.Point(40, 217)
        Me.rbUpFront.Name = "rbUpFront"
        Me.rbUpFront.Size = New System.Drawing.Size(380, 22)
        Me.rbUpFront.TabIndex = 5
        Me.rbUpFront.Tag = MLP2.LoanTypes.Interest_Up_Front
        Me.rbUpFront.Text = "Interest &Up Front"
        '
        'frmLoanWiz4Type
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.rbFixedTerm)
        Me.Controls.Add(Me.rbFixedSchedule)
        Me.Controls.Add(Me.rbVariable)
        Me.Controls.Add(Me.rbFlexible)
        Me.Controls.Add(Me.rbUpFront)
        Me.EnableFinish = ButtonEnableStates.Hidden
        Me.EnableNext = ButtonEnableStates.Disabled
        Me.Name = "frmLoanWiz4Type"
        Me.Title = "Structure"
        Me.ResumeLayout(False)

    End Sub

End Class
