<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoanWiz3Dates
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
    Friend WithEvents lblOpen As System.Windows.Forms.Label
    Friend WithEvents dtOpen As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblInterest As System.Windows.Forms.Label
    Friend WithEvents dtInterest As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblPayment As System.Windows.Forms.Label
    Friend WithEvents dtPayment As System.Windows.Forms.DateTimePicker

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMsg = New System.Windows.Forms.Label
        Me.lblOpen = New System.Windows.Forms.Label
        Me.dtOpen = New System.Windows.Forms.DateTimePicker
        Me.lblInterest = New System.Windows.Forms.Label
        Me.dtInterest = New System.Windows.Forms.DateTimePicker
        Me.lblPayment = New System.Windows.Forms.Label
        Me.dtPayment = New System.Windows.Forms.DateTimePicker
        Me.SuspendLayout()
        '
        'lblMsg
        '
        Me.lblMsg.Location = New System.Drawing.Point(16, 66)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(411, 45)
        Me.lblMsg.TabIndex = 0
        Me.lblMsg.Text = "When was the loan opened, when does interest begin, and when is the first payment due?"
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblOpen
        '
        Me.lblOpen.Location = New System.Drawing.Point(60, 125)
        Me.lblOpen.Name = "lblOpen"
        Me.lblOpen.Size = New System.Drawing.Size(150, 22)
        Me.lblOpen.TabIndex = 1
        Me.lblOpen.Text = "&Open Date:"
        Me.lblOpen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtOpen
        '
        Me.dtOpen.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtOpen.Location = New System.Drawing.Point(215, 125)
        Me.dtOpen.Name = "dtOpen"
        Me.dtOpen.Size = New System.Drawing.Size(111, 22)
        Me.dtOpen.TabIndex = 2
        '
        'lblInterest
        '
        Me.lblInterest.Location = New System.Drawing.Point(60, 155)
        Me.lblInterest.Name = "lblInterest"
        Me.lblInterest.Size = New System.Drawing.Size(150, 22)
        Me.lblInterest.TabIndex = 3
        Me.lblInterest.Text = "&Interest Begins:"
        Me.lblInterest.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtInterest
        '
        Me.dtInterest.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtInterest.Location = New System.Drawing.Point(215, 155)
        Me.dtInterest.Name = "dtInterest"
        Me.dtInterest.Size = New System.Drawing.Size(111, 22)
        Me.dtInterest.TabIndex = 4
        '
        'lblPayment
        '
        Me.lblPayment.Location = New System.Drawing.Point(60, 185)
        Me.lblPayment.Name = "lblPayment"
        Me.lblPayment.Size = New System.Drawing.Size(150, 22)
        Me.lblPayment.TabIndex = 5
        Me.lblPayment.Text = "&First Payment Due:"
        Me.lblPayment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtPayment
        '
        Me.dtPayment.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtPayment.Location = New System.Drawing.Point(215, 185)
        Me.dtPayment.Name = "dtPayment"
        Me.dtPayment.Size = New System.Drawing.Size(111, 22)
        Me.dtPayment.TabIndex = 6
        '
        'frmLoanWiz3Dates
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.lblOpen)
        Me.Controls.Add(Me.dtOpen)
        Me.Controls.Add(Me.lblInterest)
        Me.Controls.Add(Me.dtInterest)
        Me.Controls.Add(Me.lblPayment)
        Me.Controls.Add(Me.dtPayment)
        Me.EnableFinish = ButtonEnableStates.Hidden
        Me.Name = "frmLoanWiz3Dates"
        Me.Title = "Dates"
        Me.ResumeLayout(False)

    End Sub

End Class
