<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoanWiz2Principal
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
    Friend WithEvents lblPrincipal As System.Windows.Forms.Label
    Friend WithEvents nmPrincipal As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblRate As System.Windows.Forms.Label
    Friend WithEvents nmRate As System.Windows.Forms.NumericUpDown

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMsg = New System.Windows.Forms.Label
        Me.lblPrincipal = New System.Windows.Forms.Label
        Me.nmPrincipal = New System.Windows.Forms.NumericUpDown
        Me.lblRate = New System.Windows.Forms.Label
        Me.nmRate = New System.Windows.Forms.NumericUpDown
        CType(Me.nmPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nmRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMsg
        '
        Me.lblMsg.Location = New System.Drawing.Point(16, 66)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(411, 45)
        Me.lblMsg.TabIndex = 0
        Me.lblMsg.Text = "How much is being lent, and at what yearly interest rate?"
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblPrincipal
        '
        Me.lblPrincipal.Location = New System.Drawing.Point(60, 125)
        Me.lblPrincipal.Name = "lblPrincipal"
        Me.lblPrincipal.Size = New System.Drawing.Size(150, 22)
        Me.lblPrincipal.TabIndex = 1
        Me.lblPrincipal.Text = "&Principal:"
        Me.lblPrincipal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmPrincipal
        '
        Me.nmPrincipal.DecimalPlaces = 2
        Me.nmPrincipal.Location = New System.Drawing.Point(215, 125)
        Me.nmPrincipal.Maximum = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.nmPrincipal.Name = "nmPrincipal"
        Me.nmPrincipal.Size = New System.Drawing.Size(160, 22)
        Me.nmPrincipal.TabIndex = 2
        Me.nmPrincipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nmPrincipal.ThousandsSeparator = True
        '
        'lblRate
        '
        Me.lblRate.Location = New System.Drawing.Point(60, 155)
        Me.lblRate.Name = "lblRate"
        Me.lblRate.Size = New System.Drawing.Size(150, 22)
        Me.lblRate.TabIndex = 3
        Me.lblRate.Text = "Interest &Rate (%):"
        Me.lblRate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nmRate
        '
        Me.nmRate.DecimalPlaces = 3
        Me.nmRate.Location = New System.Drawing.Point(215, 155)
        Me.nmRate.Maximum = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.nmRate.Name = "nmRate"
        Me.nmRate.Size = New System.Drawing.Size(100, 22)
        Me.nmRate.TabIndex = 4
        Me.nmRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmLoanWiz2Principal
        '
        Me.AcceptButton = WizardButtons.NextButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.ClientSize = New System.Drawing.Size(442, 316)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.lblPrincipal)
        Me.Controls.Add(Me.nmPrincipal)
        Me.Controls.Add(Me.lblRate)
        Me.Controls.Add(Me.nmRate)
        Me.EnableFinish = ButtonEnableStates.Hidden
        Me.EnableNext = ButtonEnableStates.Disabled
        Me.Name = "frmLoanWiz2Principal"
        Me.Title = "Principal and Rates"
        CType(Me.nmPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nmRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
